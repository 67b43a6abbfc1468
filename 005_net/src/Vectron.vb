' Converts a netlist whose lines hold a signal name followed by ref and terminal pairs into one
' "signal ref terminal" line per pair on ConvertOut. A trailing C on a line continues its pairs on
' the next line. The reccom flag carries this continuation state between input lines, and comp
' keeps the signal name across them. Malformed lines go to ConvertEOut, while ConvertData and
' ConvertErr count the results. PutDatas packs PINLIST records back into this layout, wrapping
' long signals with C.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports System.Environment
Imports Common
Public Class Vectron
	Inherits _Format
	
	Public Sub New()
		MyBase.New()
	End Sub
	
	Public Overrides Sub Initialize()
        FormatName = UpgradeUtility.ResourcesGetString(2443)
        FormatIndex = 7
    End Sub
	
	Public Overrides Function Convert() As Boolean
		On Error GoTo abend
		
		Dim buf As String
		Dim comp, readcom As String
		Dim term As String
		Dim dc3 As Short
		Dim total As Integer
		Dim L As Short
		Dim reccom As Short
		
		Dim pindataline, backtext As String
		
		Dim ret As Short
		
		total = 0
		ConvertData = 0
		ConvertErr = 0
		L = 0
		' reccom is 1 when the previous line ended with C; the next line then has no signal token,
		' and parsing jumps straight to the pairs.
		reccom = 0
		comp = ""

        backtext = "CADNES,VECTRON netlist"
        ConvertOut.WriteLine(backtext)

L1:
        backtext = Inputs.GetRecode(ret)
        If ret <> 0 Then
            If L = 0 Then Call MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            Exit Function
        End If
        pindataline = backtext
        If backtext = "" Then GoTo L1
        L = 1
        ' total counts every non-empty raw line and is the line number shown in error messages.
        total = total + 1
        backtext = NetDef.Tabsp(backtext)
        If backtext = "" Then GoTo L1

        If reccom <> 0 Then GoTo L10

        ' The first token is the signal name, kept in comp; a line with no space, and so no pairs,
        ' is an error.
        comp = ""
        dc3 = InStr(backtext, " ")
        If dc3 < 1 Then GoTo err_1
        If dc3 <= 1 Then GoTo err_1
        comp = Trim(Left(backtext, dc3 - 1))
        If Len(backtext) = dc3 Then GoTo err_1
        backtext = Right(backtext, Len(backtext) - dc3)
        backtext = Trim(backtext)

' Each pass takes one ref and terminal pair from the front of backtext. Example: "S0002 U3 1 R1 2
' C1 1" gives signal S0002 and three passes, writing "S0002 U3 1", "S0002 R1 2" and "S0002 C1 1".
L10:
        readcom = ""
        term = ""
        dc3 = InStr(backtext, " ")
        ' A single leftover token is a ref without a terminal and is reported together with that
        ' token.
        If dc3 < 1 Then
            backtext = UpgradeUtility.ResourcesGetString(5444) & " REF= " & backtext & Chr(13) & Str(total)
            GoTo err_3
        End If
        If dc3 <= 1 Then GoTo err_2
        readcom = Trim(Left(backtext, dc3 - 1))
        If Len(backtext) = dc3 Then GoTo err_2
        backtext = Right(backtext, Len(backtext) - dc3)
        backtext = Trim(backtext)

        dc3 = InStr(backtext, " ")
        If dc3 < 1 Then
            term = Trim(backtext)
            If term = "" Then GoTo err_2
            backtext = ""
        Else
            term = Trim(Left(backtext, dc3 - 1))
            If term = "" Then GoTo err_2
            backtext = Right(backtext, Len(backtext) - dc3)
            backtext = Trim(backtext)
        End If

        If InStr(comp, " ") > 0 Then GoTo err_1
        buf = comp & " " & readcom & " " & term
        ConvertOut.WriteLine(buf)
        ConvertData = ConvertData + 1

        ' An empty remainder ends the signal. Only C or c as the whole remainder marks a
        ' continuation, so a ref such as C1 is still read as a ref.
        If backtext = "" Then
            reccom = 0
            GoTo L1
        End If
        If (backtext = "C") Or (backtext = "c") Then
            reccom = 1
            GoTo L1
        End If
        GoTo L10

err_1:
        backtext = UpgradeUtility.ResourcesGetString(11117) + " " & Str(total)
err_3:
        backtext = backtext & "<-->" & pindataline
        ' The log header naming the input file and the format is written only before the first
        ' error of a run.
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "VECTRON")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(backtext)
        ConvertErr = ConvertErr + 1
        ' Any error clears the continuation flag, so the line after a failed continued line is
        ' parsed as if it started with a signal.
        reccom = 0
        GoTo L1
err_2:
        backtext = UpgradeUtility.ResourcesGetString(11118) + " " & Str(total)
        GoTo err_3

abend:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        backtext = "Net input of VECTRON format: " & ErrorToString
        Call MsgBox(backtext, , UpgradeUtility.ResourcesGetString(1562))
        Exit Function

    End Function
	
	Public Overrides Function Sample() As List(Of String)
		Dim buf As New List(Of String)
        buf.Add(Title)
        buf.Add("")
        buf.Add("")
        buf.Add(Space(10) & "信号名△△△△△△参照名△端子番号△参照名△端子番号△Ｃ")
        buf.Add(Space(10) & "△△△△△△△△△参照名△端子番号△参照名△端子番号")
        buf.Add(" ")
        buf.Add(Space(10) & "各項目の間に一つ以上の空白が必要です。")
        buf.Add(" ")
        buf.Add(Space(10) & "S0001 U19 20 R20 2")
        buf.Add(Space(10) & "S0002 U3 1 R1 2 C1 1")
        buf.Add(Space(10) & "VCC   R2 1 R1 1 R3 1 R4 1 R5 1 C")
        buf.Add(Space(10) & "      R6 1 R7 1")
        buf.Add(Space(10) & "GND   Q1 2 C1 2")
        Return buf
	End Function
	
    ''' <summary>
    ''' Consecutive records with the same signal are joined on one line, and a signal that appears
    ''' again after another one starts a new line, so the grouping depends on list order.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        On Error GoTo abend
        Dim buf As String = ""
        Dim line As String = ""
        Dim dc As Integer

        Dim sig As String
        Dim ref As String
        Dim term As String
        Dim l As String
        Dim total As Integer

        total = 0
        For dc = total To data.Count - 1
            sig = Trim(data(dc).Sig)
            ref = Trim(data(dc).Ref)
            term = Trim(data(dc).Tan)

            ' A new signal flushes the pending line and starts a new one with the signal padded to
            ' 10 characters, such as VCC plus 7 spaces, or followed by one space when the signal
            ' is 10 or longer.
            If sig <> buf Then
                buf = sig
                If line <> "" Then
                    ConvertOut.WriteLine(line)
                End If
                If Len(sig) < 10 Then
                    line = sig & New String(" ", 10 - Len(sig))
                Else
                    line = sig & " "
                End If
            End If
            l = ref & " " & term
            ' When the next pair would push the line over 70 characters, the line is ended with C
            ' and a new one starts with 10 spaces. A line still ending in a space, as a fresh
            ' signal or continuation line does, is never wrapped, so a single long pair is still
            ' written.
            If Len(line) + Len(l) > 70 And Right(line, 1) <> " " Then
                ConvertOut.WriteLine(line & " C")
                line = New String(" ", 10)
            End If
            ' Pairs are separated by one space, and the padded start already ends in one, so none
            ' is added there.
            If Not Right(line, 1) = " " Then
                line = line & " "
            End If
            line = line & l
        Next dc
        ' The last pending line is written after the loop; with an empty list this writes an empty
        ' line.
        ConvertOut.WriteLine(line)
        Exit Function
abend:
        MsgBox(ErrorToString, MsgBoxStyle.OkOnly, "VECTRON エラ－")
    End Function
End Class
