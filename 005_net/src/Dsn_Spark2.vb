' Reads the DesignSpark PCB 2 netlist, where each line holds a reference, then one signal name per
' pin in pin order, then a part name. Convert skips the two leading lines and collects a PINLIST
' for each connected pin. At the end of input it sorts them with Inputs.Pinsort and writes "signal
' reference pin" lines to ConvertOut. Bad lines are logged to ConvertEOut.
Imports Common

Public Class Dsn_Spark2

    Inherits _Format

    Overrides Function Convert() As Boolean

        Dim Signal As Short
        Dim j As Integer
        Dim GetSt As String
        Dim OutLine As String
        Dim Outlin As String
        Dim Ref As String
        Dim OrderRecode As Short
        ' Errline is the pin counter within a line, reset to 1 for each reference; InpLine counts
        ' input lines for messages, starting at 2 to cover the two skipped lines.
        Dim Errline As Short
        Dim Colon1 As Short
        Dim Tanl As String
        Dim Sig As String
        Dim InpLine As Integer
        Dim Pins As New List(Of PINLIST)
        Const Header As String = "CADNES,DESIGN SPARK PCB 2 netlist"


        On Error GoTo Errfile
        OrderRecode = 0
        InpLine = 2
        Errline = 0
        ConvertData = 0
        ConvertErr = 0
        Signal = 0
        OrderRecode = 0
        Pins.Clear()

        Ref = ""
        OutLine = Header
        ConvertOut.WriteLine(OutLine)
        ' The first two records are read and discarded; Signal is still 0 here, so reaching the
        ' end during them always shows the no-data message.
        GetSt = Inputs.GetRecode(OrderRecode)
        If OrderRecode Then
            If Signal = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            End If
            Exit Function
        End If
        GetSt = Inputs.GetRecode(OrderRecode)
        If OrderRecode Then
            If Signal = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            End If
            Exit Function
        End If
Nextdata:
        GetSt = Inputs.GetRecode(OrderRecode)
        If OrderRecode Then
            ' Pins are written only after all input is read, so the output follows Pinsort order
            ' rather than file order; ConvertData matches Pins.Count because both grow together.
            If ConvertData > 1 Then
                Inputs.Pinsort(Pins)
            End If
            For j = 0 To (ConvertData - 1)
                OutLine = Trim(Pins(j).Sig) & " " & Trim(Pins(j).Ref) & " " & Trim(Pins(j).Tan)
                ConvertOut.WriteLine(OutLine)

            Next
            Pins.Clear()
            Exit Function
        End If
        Outlin = GetSt

        If GetSt = "" Then
            GoTo Nextdata
        End If
        Signal = 1
        InpLine = InpLine + 1
        GetSt = NetDef.Tabsp(GetSt) '^I->" "変換
        If GetSt = "" Then
            GoTo Nextdata
        End If
        '部品名を抜き出す
        Colon1 = InStr(GetSt, " ")
        ' A line with no space has no reference to split off and is reported through Errettail1.
        If Colon1 < 1 Then GoTo Errettail1
        Ref = Trim(Microsoft.VisualBasic.Left(GetSt, Colon1 - 1))
        Errline = 1

        If Len(GetSt) = Colon1 Then
            GoTo Errettail1
        End If
        GetSt = Microsoft.VisualBasic.Right(GetSt, Len(GetSt) - Colon1)
        GetSt = Trim(GetSt)
SearchObjNo:
        '信号名を取り出す
        Colon1 = InStr(GetSt, " ")
        ' A token counts as a signal only when a space follows it, so the last token, the part
        ' name, is never read as one; e.g. "C1 S0005 S0006 27p" gives S0005 on pin 1 and S0006 on
        ' pin 2.
        If Colon1 < 1 Then GoTo Nextdata
        Sig = Trim(Microsoft.VisualBasic.Left(GetSt, Colon1 - 1))
        If Len(GetSt) = Colon1 Then
            GoTo Errettail2
        End If
        GetSt = Microsoft.VisualBasic.Right(GetSt, Len(GetSt) - Colon1)
        GetSt = Trim(GetSt)
        ' Names starting with "unconnected" are skipped but still use their pin number. For
        ' example, "U1 S0012 S0001 unconnected1 unconnected2 S0002 X" gives pins 1, 2 and 5 for
        ' S0012, S0001 and S0002.
        If Microsoft.VisualBasic.Left(Sig, 11) = "unconnected" Then
            Errline = Errline + 1
            GoTo SearchObjNo
        End If
        Tanl = Trim(Str(Errline))
        Errline = Errline + 1
        Pins.Add(New PINLIST(Sig, Ref, Tanl))
        ConvertData = ConvertData + 1
        If InStr(GetSt, " ") < 1 Then
            GoTo Nextdata
        End If

        GoTo SearchObjNo


' Errettail1 and Errettail2 set their messages and join at Errettail3, which writes the error-file
' header before the first error, logs the message with the raw line, and goes on to the next line.
Errettail1:
        OutLine = UpgradeUtility.ResourcesGetString(11117) + " " + Str(InpLine)
Errettail3:
        OutLine = OutLine + "<-->" & Outlin
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "DESIGN SPARK PCB 2")
            ConvertEOut.WriteLine("")
        End If
        ConvertEOut.WriteLine(OutLine)
        ConvertErr = ConvertErr + 1
        GoTo Nextdata


Errettail2:
        OutLine = UpgradeUtility.ResourcesGetString(11118) + " " + Str(InpLine)
        GoTo Errettail3

Errfile:
        MsgBox("Net input of DESIGN SPARK PCB 2 format: " & ErrorToString(), , UpgradeUtility.ResourcesGetString(1562))
        ' Resume Next continues with the statement after the one that failed, so conversion goes
        ' on after the message.
        Resume Next


    End Function

    Public Overrides Sub Initialize()
        FormatName = UpgradeUtility.ResourcesGetString(9082) & "2"
        FormatIndex = 50

    End Sub

    Public Overrides Function PutDatas(data As List(Of PINLIST)) As Boolean

    End Function

    ''' <summary>
    ''' Help lines: the title, the field layout including unconnected entries, and an example file.
    ''' </summary>
    Overrides Function Sample() As List(Of String)

        Dim data As New List(Of String)
        data.Add(Me.Title)
        data.Add("")
        data.Add("")

        data.Add(Space(10) & "C:\NET\SAMPLE.NET")
        data.Add(Space(10) & "* File created from design ""C:\NET\SAMPLE.NET"" using DesignSpark 16.0.7")
        data.Add(Space(10) & "参照名 信号名 信号名 ・・・・ 信号名 部品名")
        data.Add(Space(10) & "参照名 信号名  unconnected1 信号名 部品名")
        data.Add(Space(10) & "参照名 信号名 信号名 信号名 unconnected2 部品名")

        data.Add("")
        data.Add("")

        data.Add(Space(10) & "C:\NET\SAMPLE.NET")
        data.Add(Space(10) & "* File created from design ""C:\NET\SAMPLE.NET"" using DesignSpark 16.0.7")
        data.Add(Space(10) & "C1 S0005 S0006 27p")
        data.Add(Space(10) & "R1 S0005 S0009 20K")
        data.Add(Space(10) & "U1 S0012 S0001 unconnected1 unconnected2 S0002 XXXXXXXXXX")

        Return data
    End Function

End Class
