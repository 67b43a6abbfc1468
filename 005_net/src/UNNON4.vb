''' <summary>
''' Reads a netlist text in which each NET_NAME line is followed by a quoted net name and then by
''' NODE_NAME lines that carry a reference and a pin. For each node it writes one "net ref pin" line
''' to ConvertOut, after a fixed header. Convert drives everything through labelled jumps: S1 scans
''' for NET_NAME or NODE_NAME, S3 finds the quoted name, S2 skips to the next NODE_NAME, and the
''' ER1/ER2/ER3/S5 tail logs a bad line to ConvertEOut and resumes at S1. netname persists across
''' NODE_NAME lines until the next NET_NAME replaces it. ist counts nonblank lines so that every
''' error message can cite a position. Sample returns the layout shown to users.
''' </summary>
Public Class Unnon4
  Inherits _Format
  Public Overrides Sub Initialize()
    FormatName = Common.UpgradeUtility.ResourcesGetString(2870) + "4"
    FormatIndex = 45
  End Sub

  Public Overrides Function Convert() As Boolean
    On Error GoTo ERROR_PROC
    Dim j, i As Short
    Dim ist As Integer
    Dim REFR As String
    Dim PINN As String
    ' A nonzero i after any GetRecode call ends the conversion. ist counts only nonblank lines and
    ' is the number quoted in every error message.
    i = 0
    ist = 0
    ConvertData = 0
    ConvertErr = 0

    Dim FINE, netname, wrrec, saverec As String

    ' The header is written before any input is read, so it appears even when no usable line
    ' follows.
    wrrec = "CADNES,UNKNOW 4 netlist"
    ConvertOut.WriteLine(wrrec)

    netname = ""
    While (1)
S1:
      wrrec = GetRecode(i)
      ' The message box appears only when input runs out before any nonblank line was read;
      ' otherwise running out of input just ends the conversion.
      If i Then
        If ist = 0 Then
          MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        End If
        Return False
      End If
      ' saverec keeps the record as read, before Tabsp rewrites it, so error messages can show the
      ' original line.
      saverec = wrrec
      wrrec = Tabsp(wrrec)
      If wrrec = "" Then GoTo S1
      ist = ist + 1
      If wrrec = "END." Then Return False
      ' A NODE_NAME line found here jumps straight to the node parsing below and reuses the
      ' current netname; any line other than an exact NET_NAME is ignored.
      If Strings.Left(wrrec, 9) <> "NODE_NAME" Then
        If wrrec <> "NET_NAME" Then GoTo S1
S3:
        wrrec = GetRecode(i)
        If i Then
          If ist = 0 Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
          End If
          Return False
        End If
        saverec = wrrec
        wrrec = Tabsp(wrrec)
        If wrrec = "" Then GoTo S3
        ist = ist + 1
        If wrrec = "END." Then Return False
        ' Only a line starting with an apostrophe is taken as the net name, and the lines before
        ' it are skipped; fewer than three characters cannot hold a name between two quotes.
        If Strings.Left(wrrec, 1) <> "'" Then GoTo S3
        j = Len(wrrec)
        If j < 3 Then
          GoTo S3
        End If
        ' For "'AD<0>'", j=7, so Right(6) gives "AD<0>'" and dropping its last character yields
        ' "AD<0>"; a remainder shorter than two characters is reported through ER1.
        netname = Trim(Strings.Right(wrrec, j - 1))
        If Len(netname) < 2 Then
          GoTo ER1
        End If
        netname = Strings.Left(netname, Len(netname) - 1)

        netname = Trim(netname)

        ' A space inside the net name is logged, but the name is still used for the nodes that
        ' follow.
        If InStr(netname, " ") > 0 Then
          wrrec = Common.UpgradeUtility.ResourcesGetString(8474) + " " + Str(ist) & "<-->" & saverec
          If ConvertErr = 0 Then
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "UNKNOW 4")
            ConvertEOut.WriteLine(" ")
          End If
          ConvertEOut.WriteLine(wrrec)
          ConvertErr = ConvertErr + 1
        End If


        REFR = ""
        PINN = ""
        ' Every line after the net name up to the next NODE_NAME, such as the quoted path and
        ' C_SIGNAL lines, is discarded.
        Do
S2:
          wrrec = GetRecode(i)
          If i Then
            If ist = 0 Then
              MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            End If
            Return False
          End If
          saverec = wrrec
          wrrec = Tabsp(wrrec)
          If wrrec = "" Then GoTo S2
          ist = ist + 1
          If wrrec = "END." Then Return False
        Loop Until (Strings.Left(wrrec, 9) = "NODE_NAME")
      End If
      ' This strips the nine-character NODE_NAME keyword: "NODE_NAME     IC1 D8" trims to "IC1
      ' D8", so j=4 and REFR="IC1"; the remainder "D8" has no space, so PINN="D8".
      wrrec = Strings.Right(wrrec, Len(wrrec) - 9)
      wrrec = Trim(wrrec)
      j = InStr(wrrec, " ")
      ' With no space, the reference has no pin after it, so the line is rejected through S5.
      If j < 1 Then
        GoTo S5
      End If
      If j <= 1 Then
        GoTo S5
      End If

      REFR = Trim(Strings.Left(wrrec, j - 1))
      If Len(wrrec) = j Then
        GoTo S5
      End If
      wrrec = Strings.Right(wrrec, Len(wrrec) - j)
      wrrec = Trim(wrrec)
      j = InStr(wrrec, " ")
      ' A further space inside the pin part means extra fields, and the line is rejected instead
      ' of being cut short.
      If j > 1 Then
        GoTo S5
      End If

      PINN = wrrec
      If PINN = "" Then
        GoTo S5
      End If
      ' With the example above, the output line is "AD<0> IC1 D8".
      FINE = netname & " " & REFR & " " & PINN

      ConvertOut.WriteLine(FINE)
      ConvertData = ConvertData + 1

      ' When no NET_NAME came first, the node has already been written with an empty net name;
      ' this entry only records that afterwards and then continues at S1.
      If netname = "" Then
        wrrec = Common.UpgradeUtility.ResourcesGetString(3099) + " " + Str(ist)
        wrrec = wrrec & "<-->" & saverec
        If ConvertErr = 0 Then
          ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
          ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "UNKNOW 4")
          ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(wrrec)
        ConvertErr = ConvertErr + 1
        GoTo S1
      End If


      If InStr(REFR, " ") > 0 Then
        wrrec = Common.UpgradeUtility.ResourcesGetString(8475) + " " + Str(ist) & "<-->" & saverec + vbCr + " REF= " & REFR
        GoTo ER3
      End If

      If InStr(PINN, " ") > 0 Then
        wrrec = Common.UpgradeUtility.ResourcesGetString(8476) + " " + Str(ist) & "<-->" & saverec + vbCr + " REF = " & REFR + " PIN = (" & PINN & ")"
        GoTo ER3
      End If
      GoTo S1

' In the error tail, ER1 and S5 set their own message and fall into ER2, which appends the raw
' line, while ER3 is entered directly when the message already contains it. The header with
' INFNAME and SetDate() is written only before the first error, and every path returns to S1.
ER1:
      wrrec = Common.UpgradeUtility.ResourcesGetString(11117) & " " & Str(ist)
ER2:
      wrrec = wrrec & "<-->" & saverec
ER3:
      If ConvertErr = 0 Then
        ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
        ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "UNKNOW 4")
        ConvertEOut.WriteLine(" ")
      End If
      ConvertEOut.WriteLine(wrrec)
      ConvertErr = ConvertErr + 1
      GoTo S1
S5:

      wrrec = Common.UpgradeUtility.ResourcesGetString(11118) & " " & Str(ist)
      GoTo ER2
    End While
' This point is reached only through On Error; the function then ends without assigning a result,
' so it yields False.
ERROR_PROC:
    wrrec = "NEt input of UNKNOW 4 format " & ErrorToString()
    MsgBox(wrrec, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
  End Function

  Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean
  End Function
  ''' <summary>
  ''' The list holds Title, then a template block with placeholder labels, then a filled example
  ''' whose NODE_NAME lines carry a reference and a pin in the form Convert splits.
  ''' </summary>
  Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
    Dim lst As New List(Of String)
    lst.Add(Title)
    lst.Add("")
    lst.Add("")
    lst.Add(Strings.Space(10) & "FILE_TYPE = EXPANDEDNETLIST;")
    lst.Add(Strings.Space(10) & "{ Packager-XL run on 28-Jul-2011 AT 18:50:38 }")
    lst.Add(Strings.Space(10) & "NET_NAME")
    lst.Add(Strings.Space(10) & "'信号名'")
    lst.Add(Strings.Space(10) & " '@PWB_LIB.MP133(SCH_1):AD'<0>:")
    lst.Add(Strings.Space(10) & " C_SIGNAL='@pwb_lib.mp133(sch_1):ad(0)';")
    lst.Add(Strings.Space(10) & "NODE_NAME     参照名△端子番号")
    lst.Add(Strings.Space(10) & " '@PWB_LIB.MP133(SCH_1):PAGE2_I7@IC.LPC11U1X(CHIPS)':")
    lst.Add(Strings.Space(10) & " 'TDI/PIO0_11/AD0/CT32B0_MAT3': CDS_PINID='\tdi/pio0_11/ad0/ct32b0_mat3\';")
    lst.Add(Strings.Space(10) & "NODE_NAME     参照名△端子番号")
    lst.Add(Strings.Space(10) & " '@PWB_LIB.MP133(SCH_1):PAGE3_I86@R.R(CHIPS)':")
    lst.Add(Strings.Space(10) & " 'A': CDS_PINID='A';")
    lst.Add(Strings.Space(10) & "NET_NAME")
    lst.Add(Strings.Space(10) & "'信号名'")
    lst.Add(Strings.Space(10) & " '@PWB_LIB.MP133(SCH_1):AD'<2>:")
    lst.Add(Strings.Space(10) & " C_SIGNAL='@pwb_lib.mp133(sch_1):ad(2)';")
    lst.Add(Strings.Space(20) & "・")
    lst.Add(Strings.Space(20) & "・")
    lst.Add(Strings.Space(10) & "END.")
    lst.Add("")
    lst.Add("")
    lst.Add("")
    lst.Add(Strings.Space(10) & "FILE_TYPE = EXPANDEDNETLIST;")
    lst.Add(Strings.Space(10) & "{ Packager-XL run on 28-Jul-2011 AT 18:50:38 }")
    lst.Add(Strings.Space(10) & "NET_NAME")
    lst.Add(Strings.Space(10) & "'AD<0>'")
    lst.Add(Strings.Space(10) & " '@PWB_LIB.MP133(SCH_1):AD'<0>:")
    lst.Add(Strings.Space(10) & " C_SIGNAL='@pwb_lib.mp133(sch_1):ad(0)';")
    lst.Add(Strings.Space(10) & "NODE_NAME     IC1 D8")
    lst.Add(Strings.Space(10) & " '@PWB_LIB.MP133(SCH_1):PAGE2_I7@IC.LPC11U1X(CHIPS)':")
    lst.Add(Strings.Space(10) & " 'TDI/PIO0_11/AD0/CT32B0_MAT3': CDS_PINID='\tdi/pio0_11/ad0/ct32b0_mat3\';")
    lst.Add(Strings.Space(10) & "NODE_NAME     R110 1")
    lst.Add(Strings.Space(10) & " '@PWB_LIB.MP133(SCH_1):PAGE3_I86@R.R(CHIPS)':")
    lst.Add(Strings.Space(10) & " 'A': CDS_PINID='A';")
    lst.Add(Strings.Space(10) & "NET_NAME")
    lst.Add(Strings.Space(10) & "'AD<2>'")
    lst.Add(Strings.Space(10) & " '@PWB_LIB.MP133(SCH_1):AD'<2>:")
    lst.Add(Strings.Space(10) & " C_SIGNAL='@pwb_lib.mp133(sch_1):ad(2)';")
    lst.Add(Strings.Space(20) & "・")
    lst.Add(Strings.Space(20) & "・")
    lst.Add(Strings.Space(10) & "END.")
    Return lst
  End Function
End Class
