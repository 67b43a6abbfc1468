' Reads and writes the CSIEDA netlist text format on top of the _Format base class. Convert skips
' input up to the first .SIGNALNAME line. It then keeps the current signal name from each
' .SIGNALNAME line and writes one "signal ref tan" record to ConvertOut for every .NODE line that
' follows. Bad lines are logged to ConvertEOut and counted in ConvertErr. Comment lines starting
' with * are ignored. PutDatas writes a list of pin rows in the same quoted layout. Sample
' produces the help listing.
Option Strict Off
Option Explicit On
Public Class CSIEDA
    Inherits _Format

    ''' <summary>
    ''' Control moves between labels: LopStart finds the first .SIGNALNAME, LopEDA reads each later
    ''' line, and LopSig handles .SIGNALNAME and .NODE lines. Every error path writes a message and
    ''' returns to LopEDA, so conversion continues after bad lines.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        On Error GoTo Err_Renamed
        Dim st, buf As String

        Dim recCount As Integer
        Dim recFlag As Short

        Dim sig, ref, tan As String


        Dim LDAT As Short
        ConvertData = 0
        ConvertErr = 0
        recFlag = 0
        Dim p As Short

        Dim OUTdata As String


        st = "CADNES,CSIEDA netlist"
        ConvertOut.WriteLine(st)

LopStart:
        ' GetRecode sets LDAT when input is exhausted; recFlag picks the message for an input with
        ' no non-empty lines at all versus one with no .SIGNALNAME.
        st = Inputs.GetRecode(LDAT) 'Read Next Line
        If LDAT Then
            If recFlag = 0 Then
                MsgBox((Common.UpgradeUtility.ResourcesGetString(2336)), MsgBoxStyle.OkOnly, (Common.UpgradeUtility.ResourcesGetString(1562)))
            Else
                MsgBox("Invalid CSI EDA Forma", MsgBoxStyle.OkOnly, (Common.UpgradeUtility.ResourcesGetString(1562)))
            End If
            Return False
        End If
        OUTdata = st
        If st = "" Then GoTo LopStart
        recFlag = 1
        recCount += 1

        st = Tabsp(st)
        If st = "" Then GoTo LopStart

        ' Lines before the first .SIGNALNAME, including the comment header and any .PART lines,
        ' are skipped. The matching line is handed to LopSig without reading another line.
        If Left(st, 11) = ".SIGNALNAME" Then GoTo LopSig
        GoTo LopStart


LopEDA:
        ' Unlike the CSI reader, end of input here counts as success, which fits PutDatas writing
        ' no end marker.
        st = Inputs.GetRecode(LDAT) 'Read Next Line
        If LDAT Then
            Return True
        End If
        OUTdata = st
        If st = "" Then GoTo LopEDA
        recCount += 1
        st = Tabsp(st)
        If st = "" Then GoTo LopEDA
        ' The end marker is checked before the comment rule because it also starts with *.
        If st = "* End of Netlist" Then
            Return True
        End If
        If Left(st, 1) = "*" Then GoTo LopEDA

LopSig:
        If Left(st, 11) = ".SIGNALNAME" Then
            ' Takes the text between the first two double quotes: .SIGNALNAME "#IC5_5" gives sig
            ' "#IC5_5". A missing or final lone quote goes to Err2, and an empty name is reported
            ' through Err3.
            p = InStr(st, Chr(34))
            If p < 1 Or p = Len(st) Then
                GoTo Err2
            End If
            sig = Right(st, Len(st) - p)
            p = InStr(sig, Chr(34))
            If p < 1 Then
                GoTo Err2
            End If
            sig = Trim(Left(sig, p - 1))
            If sig = "" Then
                st = (Common.UpgradeUtility.ResourcesGetString(3099)) + " " + Str(recCount)
                GoTo Err3
            End If

            ' A name containing a space falls out of the If chain and reaches Err2. The sig
            ' variable has already been replaced, so later .NODE lines use that name.
            If InStr(sig, " ") <= 0 Then
                GoTo LopEDA
            End If

        ElseIf Left(st, 5) = ".NODE" Then
            ref = "" : tan = ""

            ' Worked trace for .NODE "IC5" "5": after the first quote st is IC5" "5", so p=4 and
            ' ref is IC5. The rest trims to "5", then to 5", so tan is 5. The record written is
            ' "#IC5_5 IC5 5".
            p = InStr(st, Chr(34))
            If p < 1 Or p = Len(st) Then
                GoTo Err5
            End If
            st = Right(st, Len(st) - p)
            p = InStr(st, Chr(34))
            If p < 1 Or p = Len(st) Then

                GoTo Err5
            End If
            ' An empty quoted ref ("" as the first field) is reported with the current signal
            ' name, using a carriage return to start the record count on a new line.
            If p = 1 Then

                st = (Common.UpgradeUtility.ResourcesGetString(6292)) + " SIG.= " + sig + Chr(13) & Str(recCount)
                GoTo Err3
            Else
                ref = Left(st, p - 1)
            End If

            st = Right(st, Len(st) - p)
            st = Trim(st)

            p = InStr(st, Chr(34))
            If p < 1 Or p = Len(st) Then

                GoTo Err5
            End If
            st = Right(st, Len(st) - p)
            p = InStr(st, Chr(34))
            If p < 1 Then
                GoTo Err5
            End If

            If p = 1 Then

                st = (Common.UpgradeUtility.ResourcesGetString(5444)) + " REF= " + ref + Chr(13) & Str(recCount)
                GoTo Err3
            Else
                tan = Left(st, p - 1)
            End If
            ' These messages already include the raw line, so they jump straight to Err4 instead
            ' of Err3, which would append it a second time.
            If InStr(ref, " ") > 0 Then

                st = (Common.UpgradeUtility.ResourcesGetString(8475)) + " " + Str(recCount) + "<-->" + OUTdata + Chr(13) + " REF= " + ref
                GoTo Err4
            End If
            If InStr(tan, " ") > 0 Then

                st = (Common.UpgradeUtility.ResourcesGetString(8476)) + " " + Str(recCount) + "<-->" + OUTdata + Chr(13) + " REF = " + ref + " PIN = (" + tan + ")"
                GoTo Err4
            End If

            buf = sig + " " + ref + " " + tan
            ConvertOut.WriteLine(buf)
            ConvertData += 1
            GoTo LopEDA


        Else
            ' Any other non-comment line after the first .SIGNALNAME, such as .PART, is logged as
            ' an error.
            GoTo Err5
        End If


' Err2 and Err5 set the message and Err3 appends the raw line. Err4 writes the file-name and date
' header only while ConvertErr is zero, so the header appears once before the first logged error.
Err2:
        st = (Common.UpgradeUtility.ResourcesGetString(8474)) + " " + Str(recCount)

Err3:

        st = (st + "<-->" + OUTdata)
Err4:
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate())
            ConvertEOut.WriteLine((Common.UpgradeUtility.ResourcesGetString(2395)) + "CSI EDA")
            ConvertEOut.WriteLine("")
        End If
        ConvertEOut.WriteLine(st)
        ConvertErr += 1
        GoTo LopEDA

Err5:
        st = (Common.UpgradeUtility.ResourcesGetString(11118)) + " " + Str(recCount)
        GoTo Err3

Err_Renamed:
        ' Runtime errors land here; the cursor is reset before the message box and the conversion
        ' reports failure.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        st = "Net input of CSI EDA format: " + ErrorToString()
        MsgBox(st, MsgBoxStyle.OkOnly, (Common.UpgradeUtility.ResourcesGetString(1562)))
        Return False

    End Function
    Public Overrides Sub Initialize()
        ' Identifies this format through the base-class FormatName and FormatIndex fields.
        FormatName = "CSIEDA Standard"
        FormatIndex = 34
    End Sub
    '-----------------------------------------------------------------------------*

    Public Overrides Function PutDatas(ByVal data As List(Of Common.PINLIST)) As Boolean
        ' Writes a fixed comment header, then one .SIGNALNAME line each time the trimmed Sig
        ' changes from the previous row, and one quoted .NODE line per row. Rows of one signal
        ' that are not adjacent get separate .SIGNALNAME lines.
        On Error GoTo Err_Renamed
        Dim jj As Integer
        Dim sig, ref As String
        Dim st, re, sc, tan As String
        st = ""
        sig = ""

        ' Every header line starts with *, so Convert treats all of them as comments. The date
        ' line is filled from SetDate.
        ConvertOut.WriteLine("* CSIEDA Standard Netlist Format 5.0.0")
        ConvertOut.WriteLine("* Schematic Name : ")
        ConvertOut.WriteLine("* Date Time: " & SetDate())
        ConvertOut.WriteLine("*********************************************")
        ConvertOut.WriteLine("* Part List")
        ConvertOut.WriteLine("*********************************************")
        ConvertOut.WriteLine("* Net List")
        ConvertOut.WriteLine("*********************************************")
        ConvertOut.WriteLine("* Netname Merge")
        ConvertOut.WriteLine("*********************************************")
        ConvertOut.WriteLine("* Warning list")
        ConvertOut.WriteLine("*********************************************")
        Dim strData As String
        ConvertOut.WriteLine("**************************")

        For jj = 0 To data.Count - 1
            With data(jj)
                strData = Trim(.Sig)
            End With
            If strData <> sig Then
                sig = strData
                sc = UCase(strData)
                ConvertOut.WriteLine(".SIGNALNAME " & Chr(34) & strData & Chr(34))
            End If
            With data(jj)
                strData = Trim(.Ref)
            End With
            re = strData
            With data(jj)
                strData = Trim(.Tan)
            End With
            tan = strData
            ' Ref and tan are quoted as written; Convert later rejects either one if it contains a
            ' space.
            st = ".NODE " & Chr(34) & re & Chr(34) & " " & Chr(34) & tan & Chr(34)
            ConvertOut.WriteLine(st)
        Next jj
        ' Nothing is written after the last .NODE line; Convert treats end of input as a normal
        ' finish.
        Return True

Err_Renamed:
        ' On a runtime error the message is shown and the function returns its default False.
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "CSIEDA エラ－")

    End Function
    ''' <summary>
    ''' Returns a title line followed by an annotated example CSIEDA file, each line indented ten
    ''' spaces. The Japanese notes and the .PART lines illustrate content that Convert skips.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Sample = New List(Of String)
        Sample.Add(Title()) : Sample.Add("")
        Sample.Add("")
        Sample.Add(Space(10) & "* CSIEDA Standard Netlist Format 5.0.0")
        Sample.Add(Space(10) & "* Schematic Name : XXXXXXX")
        Sample.Add(Space(10) & "* Date Time: 2004/02/26 10:35:20")
        Sample.Add(Space(10) & "*********************************************　　先頭が*はコメント行になります。")
        Sample.Add(Space(10) & "* Part List")
        Sample.Add(Space(10) & ".PART " & Chr(34) & "IC5" & Chr(34) & " " & Chr(34) & "LM2903DR" & Chr(34) & " " & Chr(34) & "AIC-SOP08040127," & Chr(34) & " " & Chr(34) & "" & Chr(34) & " " & Chr(34) & "" & Chr(34) & " " & Chr(34) & Chr(34))


        Sample.Add(Space(10) & ".UNIQUEIDOFPART " & Chr(34) & "IC5" & Chr(34) & " " & Chr(34) & "2" & Chr(34) & " " & Chr(34) & "000 aDvb2xU1O3" & Chr(34) & " " & Chr(34) & "001 eIAfL2cRLQ" & Chr(34))


        Sample.Add(Space(10) & ".PART " & Chr(34) & "IC7" & Chr(34) & " " & Chr(34) & "LM2903DR" & Chr(34) & " " & Chr(34) & "AIC-SOP08040127," & Chr(34) & " " & Chr(34) & "" & Chr(34) & " " & Chr(34) & "" & Chr(34) & " " & Chr(34) & Chr(34))


        Sample.Add(Space(10) & ".UNIQUEIDOFPART " & Chr(34) & "IC7" & Chr(34) & " " & Chr(34) & "2" & Chr(34) & " " & Chr(34) & "000 ryvn2GNtQf" & Chr(34) & " " & Chr(34) & "001 AUtyuDbDLs" & Chr(34))


        Sample.Add(Space(10) & "*********************************************")

        Sample.Add(Space(10) & "* Net List")
        Sample.Add(Space(10) & "*********************************************")
        Sample.Add(Space(10) & "* Netname Merge")
        Sample.Add(Space(10) & "*********************************************")
        Sample.Add(Space(10) & "* Warning list")
        Sample.Add(Space(10) & "*********************************************")
        Sample.Add(Space(10) & "**************************               2行目からここまでは必要ありません。")
        Sample.Add(Space(10) & ".SIGNALNAME " & Chr(34) & "信号名" & Chr(34))
        Sample.Add(Space(10) & ".NODE " & Chr(34) & "参照名" & Chr(34) & " " & Chr(34) & "端子番号" & Chr(34))
        Sample.Add(Space(10) & ".NODE " & Chr(34) & "参照名" & Chr(34) & " " & Chr(34) & "端子番号" & Chr(34))

        Sample.Add(Space(10) & ".SIGNALNAME " & Chr(34) & "#IC5_5" & Chr(34))
        Sample.Add(Space(10) & ".NODE " & Chr(34) & "IC5" & Chr(34) & " " & Chr(34) & "5" & Chr(34))
        Sample.Add(Space(10) & ".NODE " & Chr(34) & "35" & Chr(34) & " " & Chr(34) & "1" & Chr(34))
        Sample.Add(Space(10) & ".NODE " & Chr(34) & "C282" & Chr(34) & " " & Chr(34) & "2" & Chr(34))
        Sample.Add(Space(10) & ".NODE " & Chr(34) & "C285" & Chr(34) & " " & Chr(34) & "1" & Chr(34))

        Sample.Add(Space(10) & "**************************              コメント行になります。必要ありません。")
        Sample.Add(Space(10) & ".SIGNALNAME " & Chr(34) & "#IC5_6" & Chr(34))
        Sample.Add(Space(10) & ".NODE " & Chr(34) & "IC5" & Chr(34) & " " & Chr(34) & "6" & Chr(34))
        Sample.Add(Space(10) & ".NODE " & Chr(34) & "C283" & Chr(34) & " " & Chr(34) & "2" & Chr(34))
        Sample.Add(Space(10) & "**************************")

        Sample.Add(Space(10) & "* End of Netlist")
    End Function
End Class
