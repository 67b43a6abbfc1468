' Converts a PADS LOGIC netlist read through Inputs into CADNES "signal ref pin" lines on
' ConvertOut. Records are skipped until *CONNECTION*. In that section each *SIGNAL* record sets
' the current signal, quoted records are ignored, and every other record is scanned for tokens
' that contain a dot, each of which becomes one output line. *NETNAMES* sends control back to
' searching for another *CONNECTION*, while *END* or the end of input ends the run. An error is
' logged to ConvertEOut under a one-time header and replaces the current signal with a numbered
' placeholder. PutDatas writes nothing.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class PADSLOGIC
    Inherits net._Format

    Public Overrides Function Convert() As Boolean
        '   Structure PADS LOGIC   Netlist Ver 4.3
        On Error GoTo ErrorHandler

        ' 変数の定義
        Dim RecordCount As Long, i, DataCount As Integer, ErrCount As Integer
        ' ConnectionFlag becomes 1 after the first non-blank record, so the format message at end
        ' of input appears only when no non-blank record was read at all.
        Dim ConnectionFlag As Integer
        Dim PinCount As Integer, CommaCount, Sheet As Short

        Dim OriginalPelts, Reference, PeltNo, DataRecord As String
        Dim BackupPelts As String
        ' NumberLine numbers the placeholder signal names E1, E2 and so on that are assigned after
        ' each error.
        Dim NumberLine As Integer
        Dim Recs, Rec As String
        '
        RecordCount = 0
        ConvertData = 0 : ConvertErr = 0
        ConnectionFlag = 0
        '
        ' ヘッダー skip
        Recs = "CADNES,PADS LOGIC netlist"
        ConvertOut.WriteLine(Recs)
        '
        NumberLine = 1
        OriginalPelts = ""
        '
ResetStart:
        Recs = Inputs.GetRecode(ErrCount)
        If ErrCount Then
            If ConnectionFlag <> 0 Then Convert = False : Exit Function
            MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            Convert = False
            Exit Function
        End If
        Rec = Recs
        '
        If Recs = "" Then GoTo ResetStart
        RecordCount = RecordCount + 1
        Recs = NetDef.Tabsp(Recs)
        If Recs = "" Then GoTo ResetStart
        '
        ConnectionFlag = 1
        ' *END* before *CONNECTION* returns False.
        If Left(Recs, 5) = "*END*" Or Left(Recs, 5) = "*End*" Then
            Convert = False
            Exit Function
        End If
        '
        If Left(Recs, 12) <> "*CONNECTION*" Then GoTo ResetStart
        '
        ' Name line
NextName:
        Recs = Inputs.GetRecode(ErrCount)
        If ErrCount Then Exit Function
        Rec = Recs
        '
        If Recs = "" Then GoTo NextName
        RecordCount = RecordCount + 1
        Recs = NetDef.Tabsp(Recs)
        If Recs = "" Then GoTo NextName
        '
        If Left(Recs, 5) = "*END*" Or Left(Recs, 5) = "*End*" Then
            Convert = False
            Exit Function
        End If
        '
        If Left(Recs, 10) = "*NETNAMES*" Then GoTo ResetStart
        '
        ' Peltの判断
        If Left(Recs, 1) = Chr(34) Then GoTo NextName
        '
        If Left(Recs, 8) = "*SIGNAL*" Then
            If Len(Recs) < 10 Then GoTo SignalSingleError
            Recs = Right(Recs, Len(Recs) - 8)
            Recs = Trim(Recs)
            If Recs = "" Then GoTo SignalSingleError
            PinCount = InStr(Recs, " ")
            If PinCount < 1 Then
                OriginalPelts = Recs
                GoTo NextName
            End If
            OriginalPelts = Left(Recs, PinCount - 1) : GoTo NextName
        End If
        '
        ' データ処理
DataLoop:
        PinCount = InStr(Recs, " ")
        If PinCount > 1 Then
            ' データ分析
            Reference = Trim(Left(Recs, PinCount - 1))
            Recs = Trim(Right(Recs, Len(Recs) - PinCount))
        Else
            Reference = Recs : Recs = ""
        End If
        '
        PinCount = InStr(Reference, ".")
        If PinCount < 1 Then
            If Recs = "" Then GoTo NextName
            GoTo DataLoop
        End If
        BackupPelts = "" : PeltNo = ""
        ' A trailing dot, as in "U1.", leaves no pin and is logged through MCommaErrorRead.
        If Len(Reference) = PinCount Then GoTo MCommaErrorRead
        BackupPelts = Trim(Left(Reference, PinCount - 1))
        Reference = Trim(Right(Reference, Len(Reference) - PinCount))
        If Reference = "" Then GoTo MCommaErrorRead
        PeltNo = Reference
        ' A second dot, as in "U1.5.2", leaves "5.2" as PeltNo and is logged with its own message.
        If InStr(PeltNo, ".") > 0 Then Recs = Common.UpgradeUtility.ResourcesGetString(6945) & Str(RecordCount) : GoTo MErrorRead
        If InStr(OriginalPelts, " ") > 0 Then GoTo SignalSingleError
        If InStr(BackupPelts, " ") > 0 OrElse InStr(PeltNo, " ") > 0 Then GoTo MCommaErrorRead
        '
        DataRecord = OriginalPelts & " " & BackupPelts & " " & PeltNo
        ConvertOut.WriteLine(DataRecord)
        ConvertData = ConvertData + 1
        If Recs <> "" Then GoTo DataLoop
        GoTo NextName
SignalSingleError:
        Recs = (Common.UpgradeUtility.ResourcesGetString(11117) & " " & Str(RecordCount))
MErrorRead:
        ' After logging, the current signal is replaced with a placeholder: the first error gives
        ' "E1" and the next gives "E2". Later pins under the same *SIGNAL* are written under that
        ' placeholder, and the rest of the failing record is dropped.
        Recs = Recs & "<-->" & Rec
        If ConvertErr = 0 Then ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate) : ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "PADS Logic") : ConvertEOut.WriteLine(" ")
        ConvertEOut.WriteLine(Recs)
        ConvertErr = ConvertErr + 1
        OriginalPelts = "E" & Trim(Str(NumberLine))
        NumberLine = NumberLine + 1
        GoTo NextName
MCommaErrorRead:
        Recs = (Common.UpgradeUtility.ResourcesGetString(6978) & Str(RecordCount))
        GoTo MErrorRead

        Exit Function
ErrorHandler:
        ' A runtime error shows a message and returns False.
        Recs = Common.UpgradeUtility.ResourcesGetString(1007) & " : " & ErrorToString()
        MsgBox(Recs, MsgBoxStyle.OkOnly, (Common.UpgradeUtility.ResourcesGetString(1570)))
        Convert = False
    End Function

    Public Overrides Sub Initialize()
        Me.FormatName = "PADS LOGIC"
        Me.FormatIndex = 51
    End Sub
    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean
        '    LOGIC   Netlist Ver 4.3     
        Return False
    End Function

    ''' <summary>
    ''' Display-only lines: the title, an annotated outline of the format and example records.
    ''' </summary>
    Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
        Dim lst As New List(Of String)
        lst.Add(Me.Title)
        lst.Add("")
        lst.Add("")
        lst.Add(Space(10) & "*PADS-LOGIC-V9.0-CP932*")
        lst.Add(Space(10) & "*SHT*   1 表示部 -1 $$$NONE")
        lst.Add(Space(10) & "*BUSSES*")
        lst.Add(Space(10) & "")
        lst.Add(Space(10) & "*OFFPAGE REFS*")
        lst.Add(Space(10) & "")
        lst.Add(Space(10) & "@@@O0    CHGND $GND_SYMS 2600   7400   0 0 2")
        lst.Add(Space(10) & "@@@O1    CHGND $GND_SYMS 3000   7400   0 0 2")
        lst.Add("")
        lst.Add(Space(10) & "*TIEDOTS*")
        lst.Add(Space(10) & "")
        lst.Add(Space(10) & "@@@D0    6600   7800")
        lst.Add(Space(10) & "@@@D1    5600   7800")
        lst.Add(Space(10) & "")
        lst.Add(Space(10) & "*CONNECTION*")
        lst.Add(Space(10) & "")
        lst.Add(Space(10) & "*SIGNAL* 信号名 XX X")
        lst.Add(Space(10) & "参照名.ピン番号    XXXXXX       X X")
        lst.Add(Space(10) & "" & Chr(34) + "xxxxxxxx" + Chr(34) & "          " & Common.UpgradeUtility.ResourcesGetString(10233))
        lst.Add(Space(10) & "11300  10500")
        lst.Add(Space(10) & "11500  10500")
        lst.Add(Space(10) & "XXXXXX   参照名.ピン番号　     X X")
        lst.Add(Space(10) & "11500  10500")
        lst.Add(Space(10) & "11500  8900")
        lst.Add(Space(10) & "")
        lst.Add(Space(10) & "*NETNAMES*")
        lst.Add(Space(10) & "")
        lst.Add(Space(10) & "*END*     OF ASCII OUTPUT FILE")
        Return lst
    End Function

End Class
