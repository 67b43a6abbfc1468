''' <summary>
''' Converts between the internal pin list and a netlist in which a "*net NAME" line starts each
''' net, "+ REF.PIN" lines add its nodes, and "*End" closes the list. Convert skips everything
''' before the first "*net" line and then loops from S1. At S2 it classifies each line: net lines
''' update netname, and node lines are split at the first dot and written as "net ref pin" to
''' ConvertOut. The ER1/ER2/ER3/S5 tail logs rejected lines to ConvertEOut before returning to S1.
''' PutDatas writes the same layout from PINLIST records, and its header lines fall in the part that
''' Convert skips.
''' </summary>
Public Class Unnon5
  Inherits _Format
  Public Overrides Sub Initialize()
    FormatName = Common.UpgradeUtility.ResourcesGetString(2870) + "5"
    FormatIndex = 48
  End Sub

  Public Overrides Function Convert() As Boolean
    On Error GoTo ERROR_PROC
    Dim j As Short
    Dim ist As Integer
    Dim FINE, REFR, PINN As String
    Dim netname As String = ""
    ' A nonzero ok after GetRecode stops the conversion. i only marks whether a nonempty line has
    ' been seen, so the empty-input message is shown only when nothing was read.
    Dim i, ok, ff As Short
    Dim saverec, wrrec As String

    ist = 0
    i = 0
    ok = 0
    ConvertData = 0
    ConvertErr = 0
    wrrec = "CADNES,UNKNOW 5/PELRANO netlist"
    ConvertOut.WriteLine(wrrec)

    ' Lines before the first "*net" are discarded, and that net line enters the dispatcher at S2
    ' without being read again.
    Do
S0:
      wrrec = GetRecode(ok)
      If ok Then
        If i = 0 Then
          MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        End If
        Return False
      End If
      saverec = wrrec
      If wrrec = "" Then GoTo S0
      i = 1
      ist = ist + 1
      wrrec = Tabsp(wrrec)
      If wrrec = "" Then GoTo S0
      If Strings.Left(wrrec, 4) = "*net" Then GoTo S2
    Loop
S1:
    ' Once past the first net line, running out of input ends the conversion without a message.
    wrrec = GetRecode(ok)
    If ok Then
      Return False
    End If
    saverec = wrrec
    If wrrec = "" Then GoTo S1
    ist = ist + 1
    wrrec = Tabsp(wrrec)
    If wrrec = "" Then GoTo S1
S2:
    ' Both capitalisations of the end marker stop the conversion.
    If Strings.Left(wrrec, 4) = "*End" Or Strings.Left(wrrec, 4) = "*END" Then
      Return False
    End If

    If Strings.Left(wrrec, 4) = "*net" Then
      ' For "*net SIG001", ff=5 and the trimmed rest is "SIG001". A name containing a space is
      ' reported, but netname already holds it and later nodes use it.
      ff = InStr(wrrec, " ")
      If ff < 1 Then
        GoTo ER1
      End If
      If Len(wrrec) = ff Then
        GoTo ER1
      End If
      netname = Trim(Strings.Right(wrrec, Len(wrrec) - ff))
      If InStr(netname, " ") > 0 Then
        wrrec = Common.UpgradeUtility.ResourcesGetString(8474) & " " & Str(ist)
        GoTo ER2
      End If
      GoTo S1
    End If

    ' A line that is neither a net line nor a node line is reported through S5.
    If Strings.Left(wrrec, 2) <> "+ " Then
      GoTo S5
    End If

    If Len(wrrec) = 2 Then
      GoTo ER1
    End If
    wrrec = Strings.Trim(Strings.Right(wrrec, Len(wrrec) - 2))
    If wrrec = "" Then
      GoTo S5
    End If

    ' The reference ends at the first dot: "C3.2" gives j=3, REFR="C3" and PINN="2", written as
    ' "SIG001 C3 2". A line with no dot, or one that ends in a dot, goes to ER1.
    j = InStr(wrrec, ".")
    If j < 1 Then
      GoTo ER1
    End If
    If Len(wrrec) = j Then
      GoTo ER1
    End If
    REFR = Trim(Strings.Left(wrrec, j - 1))
    PINN = Trim(Strings.Right(wrrec, Len(wrrec) - j))
    FINE = netname & " " & REFR & " " & PINN
    ConvertOut.WriteLine(FINE)
    ConvertData = ConvertData + 1
    If InStr(REFR, " ") > 0 Then
      wrrec = Common.UpgradeUtility.ResourcesGetString(8475) & " " & Str(ist) & "<-->" & saverec & vbCr & " REF= " & REFR
      GoTo ER3
    End If
    If InStr(PINN, " ") > 0 Then
      wrrec = Common.UpgradeUtility.ResourcesGetString(8476) & " " & Str(ist) & "<-->" & saverec & vbCr & " REF = " & REFR & " PIN = (" & PINN & ")"
      GoTo ER3
    End If
    GoTo S1
' ER1 and S5 set their message and fall into ER2, which appends the raw line. The header is
' written only before the first error, and all paths resume at S1.
ER1:
    wrrec = Common.UpgradeUtility.ResourcesGetString(11117) & " " & Str(ist)
ER2:
    wrrec = wrrec & "<-->" & saverec
ER3:
    If ConvertErr = 0 Then
      ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
      ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "UNKNOW 5")
      ConvertEOut.WriteLine(" ")
    End If
    ConvertEOut.WriteLine(wrrec)
    ConvertErr = ConvertErr + 1
    GoTo S1
S5:
    wrrec = Common.UpgradeUtility.ResourcesGetString(11118) & " " & Str(ist)
    GoTo ER2
' This point is reached only through On Error, so the function returns False.
ERROR_PROC:
    wrrec = "Net input of UNKNOW 5 format" & ErrorToString()
    MsgBox(wrrec, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
  End Function

  Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean
    On Error GoTo LocalErr
    Dim k As Integer

    Dim netname As String = ""
    Dim FINE As String = ""
    Dim SIGN, REFR, PINN As String

    ' The timestamp line is a fixed string, not the current time.
    ConvertOut.WriteLine("*PCBoards Netlist Version 8.0: Format 1.0")
    ConvertOut.WriteLine("*timestamp: netlist 1355933349")

    For k = 0 To data.Count - 1
      SIGN = Trim(data(k).Sig)
      REFR = Trim(data(k).Ref)
      PINN = Trim(data(k).Tan)
      ' A "*net" line is written whenever Sig differs from the previous record, so records must be
      ' grouped by signal, and a signal split into two runs gets two net lines. Leading records
      ' with an empty Sig get no net line, because netname starts empty.
      If SIGN <> netname Then
        ConvertOut.WriteLine("*net " & SIGN)
        netname = SIGN
      End If
      FINE = "+ " & REFR & "." & PINN
      ConvertOut.WriteLine(FINE)
    Next

    ConvertOut.WriteLine("*End")

    Exit Function
LocalErr:
    MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "エラ－")
  End Function

  ''' <summary>
  ''' The list holds Title, then a template block with placeholder labels, then a filled example in
  ''' the form PutDatas writes and Convert reads.
  ''' </summary>
  Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
    Dim lst As New List(Of String)
    lst.Add(Title)
    lst.Add("")
    lst.Add("")
    lst.Add(Strings.Space(10) & "*PCBoards Netlist Version 8.0: Format 1.0")
    lst.Add(Strings.Space(10) & "*timestamp: netlist 1355933349")
    lst.Add(Strings.Space(10) & "*net 信号名")
    lst.Add(Strings.Space(10) & "+ 参照名.端子番号")
    lst.Add(Strings.Space(10) & "+ 参照名.端子番号")
    lst.Add(Strings.Space(10) & "*net 信号名")
    lst.Add(Strings.Space(10) & "+ 参照名.端子番号")
    lst.Add(Strings.Space(10) & "+ 参照名.端子番号")
    lst.Add(Strings.Space(10) & "+ 参照名.端子番号")
    lst.Add(Strings.Space(15) & "・")
    lst.Add(Strings.Space(15) & "・")
    lst.Add(Strings.Space(10) & "*End")
    lst.Add("")
    lst.Add("")
    lst.Add(Strings.Space(10) & "*PCBoards Netlist Version 8.0: Format 1.0")
    lst.Add(Strings.Space(10) & "*timestamp: netlist 1355933349")
    lst.Add(Strings.Space(10) & "*net SIG001")
    lst.Add(Strings.Space(10) & "+ C3.2")
    lst.Add(Strings.Space(10) & "+ R1.2")
    lst.Add(Strings.Space(10) & "+ Z1.2")
    lst.Add(Strings.Space(10) & "*net 5V")
    lst.Add(Strings.Space(10) & "+ Z2.2")
    lst.Add(Strings.Space(10) & "+ Z3.2")
    lst.Add(Strings.Space(15) & "・")
    lst.Add(Strings.Space(15) & "・")
    lst.Add(Strings.Space(10) & "*End")
    Return lst
  End Function

End Class
