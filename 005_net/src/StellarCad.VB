Option Strict Off
Option Explicit On

Imports Common

Class StellarCad
	Inherits _Format
	Public Overrides Function Convert() As Boolean
		On Error GoTo ErrTrap

        Dim I As Short
		Dim REdata As Short
        Dim SIGN As String
		Dim RKOM, WKOM As String
		Dim ErrReadCount As Integer = 0
        Dim DMYITEM As String
        Dim WGG As String
		Dim WORG1, Wtest As String
		
		'----- Convert Reset ------
		ConvertData = 0  'Convert Data Count
		ConvertErr = 0  'Convert Error Count
		RKOM = "CADNES,STELLER_CAD netlist"
		ConvertOut.WriteLine(RKOM)
        SIGN = ""
Re_read:  '-------- next sentence -----
		RKOM = GetRecode(REdata)
		If REdata <> 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(2149), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            Return False
		End If
		WORG1 = RKOM
        RKOM = Tabsp(RKOM)
        If RKOM = "" Then GoTo Re_read
        ErrReadCount = ErrReadCount + 1
        If Not (RKOM.StartsWith("< SIGNAL CONNECTIONS")) Then GoTo Re_read

Re_readW:
        RKOM = GetRecode(REdata)
        If REdata <> 0 Then Exit Function
        WORG1 = RKOM
        If RKOM = "" Then GoTo Re_readW
        ErrReadCount = ErrReadCount + 1
        RKOM = Tabsp(RKOM)
        If RKOM = "" Then GoTo Re_readW
        If Len(RKOM) = 1 Then GoTo Re_readW
        If RKOM.StartsWith("STELLA CAD STATION") Then
            Return False
        End If
        If RKOM.StartsWith("(") Then
            I = InStr(RKOM, ")")
            If I = 0 Or I = Len(RKOM) Then GoTo ERR01
            RKOM = Right(RKOM, Len(RKOM) - I)
            RKOM = Trim(RKOM)
            I = InStr(RKOM, ":")
            If I < 2 Then GoTo ERR01
            If I > 1 Then
                SIGN = Trim(Left(RKOM, I - 1))
                If SIGN = "" Then
                    RKOM = UpgradeUtility.ResourcesGetString(3099) & " " & Str(ErrReadCount)
                    GoTo GETNet01
                End If
                If InStr(SIGN, " ") > 0 Then
                    Wtest = UpgradeUtility.ResourcesGetString(8474) & " " & Str(ErrReadCount) & "<-->" & WORG1
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "STELLER CAD")
                        ConvertEOut.WriteLine(" ")
                    End If
                    ConvertEOut.WriteLine(Wtest)
                    ConvertErr = ConvertErr + 1
                End If
                RKOM = Right(RKOM, Len(RKOM) - I)
                RKOM = Trim(RKOM)
            End If
        End If
        Do

            WGG = ""
            DMYITEM = ""
            I = InStr(RKOM, ".")
            If I < 1 Then
                GoTo GETNet03
            ElseIf I > 1 Then
                WGG = Trim(Left(RKOM, I - 1))
                If WGG = "" Then GoTo GETNet03
            Else
                GoTo GETNet03
            End If
            If Len(RKOM) = I Then
                RKOM = UpgradeUtility.ResourcesGetString(5444) & " REF= " & WGG & "  " & UpgradeUtility.ResourcesGetString(10117) & " = " & Str(ErrReadCount)
                GoTo GETNet01
            End If
            RKOM = Right(RKOM, Len(RKOM) - I)
            RKOM = Trim(RKOM)
            I = InStr(RKOM, " ")
            If I < 1 Then
                DMYITEM = Trim(RKOM)
                If DMYITEM = "" Then GoTo GETNet03
                RKOM = ""
            Else
                DMYITEM = Trim(Left(RKOM, I - 1))
                RKOM = Right(RKOM, Len(RKOM) - I)
                RKOM = Trim(RKOM)
            End If
            WKOM = SIGN & " " & WGG & " " & DMYITEM
            ConvertOut.WriteLine(WKOM)
            ConvertData = ConvertData + 1
            If InStr(WGG, " ") > 0 Then
                Wtest = UpgradeUtility.ResourcesGetString(8475) & " " & Str(ErrReadCount) & "<-->" & WORG1 & vbCr & " REF= " & WGG
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "STELLER CAD")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(Wtest)
                ConvertErr = ConvertErr + 1
            End If

            If InStr(DMYITEM, " ") > 0 Then
                Wtest = UpgradeUtility.ResourcesGetString(8476) & " " & Str(ErrReadCount) & "<-->" & WORG1 & vbCr & " REF = " & WGG & " PIN = (" & DMYITEM & ")"
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "STELLER CAD")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(Wtest)
                ConvertErr = ConvertErr + 1
            End If
        Loop While RKOM <> ""
        GoTo Re_readW

ERR01:
        RKOM = UpgradeUtility.ResourcesGetString(11117) & " " & Str(ErrReadCount)
GETNet01:
        RKOM = RKOM & "<-->" & WORG1
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "STELLER CAD")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(RKOM)
        ConvertErr = ConvertErr + 1
        GoTo Re_readW
GETNet03:
        RKOM = UpgradeUtility.ResourcesGetString(11118) & " " & Str(ErrReadCount)
        GoTo GETNet01
		
ErrTrap: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        RKOM = "Net input of STELLER CAD format " & ErrorToString()
        MsgBox(RKOM, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
		Convert = False
		Exit Function
	End Function
	
	Public Overrides Sub Initialize()
		FormatName = "STELLER CAD"
		FormatIndex = 60
	End Sub
	
	Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
		On Error GoTo ErrTrap

        Dim I As Integer
        Dim RODR As Short
        Dim AWK, WREF, WTAN, WSIG, WK As String
        Dim CPCT As Integer
        Dim TWK As String
		
		'-----NET LIST の出力----------
        RODR = 1
        CPCT = 0
        TWK = ""

        AWK = "STELLA CAD STATION   [ NET LIST ]       < '" & SetDate() & " > PAGE    1"
        ConvertOut.WriteLine(AWK)
        ConvertOut.WriteLine("   FILE : ' '")
        ConvertOut.WriteLine("")
        ConvertOut.WriteLine(" < SIGNAL CONNECTIONS >")
        ConvertOut.WriteLine("")

        AWK = ""

        For I = 0 To data.Count - 1
            WSIG = Trim(data(I).Sig)
            WREF = Trim(data(I).Ref)
            WTAN = Trim(data(I).Tan)


            If WSIG <> TWK Then

                TWK = WSIG

                If AWK <> "" Then
                    ConvertOut.WriteLine(AWK)
                End If
                WK = Str(RODR)
                If Len(WK) < 4 Then
                    WK = Space(4 - Len(WK)) & WK
                End If
                AWK = "   (" & WK & ") "
                WK = WSIG & ":"
                If Len(WK) < 12 Then
                    WK = WK & Space(12 - Len(WK))
                Else
                    WK = WK & " "
                End If
                AWK = AWK & WK
                RODR = RODR + 1
                CPCT = 1
            End If

            WK = WREF & "." & WTAN
            If Len(WK) < 12 Then
                WK = WK & Space(12 - Len(WK))
            Else
                WK = WK & " "
            End If
            CPCT = CPCT + 1
            If CPCT = 6 Then
                ConvertOut.WriteLine(AWK)
                AWK = New String(" "c, 10)
                CPCT = 1
            End If
            AWK = AWK & WK
        Next I
        If AWK <> "" Then
            ConvertOut.WriteLine(AWK)
        End If
        Exit Function

ErrTrap: 
		MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "Steller CAD ERROR")
		Exit Function
	End Function
	
	Public Overrides Function Sample() As List(Of String)
        Sample = New List(Of String)
        Sample.Add(Title())
		Sample.Add("")
		Sample.Add("")

        Sample.Add(Space(10) & "       STELLA CAD STATION   [ NET LIST ]       < '19.12.12 13:30:46 > PAGE    1")
        Sample.Add(Space(10) & "  FILE : 'XXXXXXXXXXXXX'")
        Sample.Add("")
        Sample.Add(Space(10) & "△ (   1) 信号名:参照名．端子番号△参照名．端子番号△参照名．端子番号△参照名．端子番号")
        Sample.Add(Space(10) & "△△△△参照名．端子番号△参照名．端子番号")
        Sample.Add(Space(10) & "△ (   2) 信号名:参照名．端子番号△参照名．端子番号△参照名．端子番号△参照名．端子番号")
        Sample.Add(Space(10) & "△△△△参照名．端子番号△参照名．端子番号△参照名．端子番号")
        Sample.Add(Space(10) & "       ・")
        Sample.Add(Space(10) & "       ・")
        Sample.Add(Space(10) & "       ・")
        Sample.Add(Space(10) & "       STELLA CAD STATION   [ NET LIST ]       < '19.12.12 13:30:46 > PAGE    2")
        Sample.Add("")
        Sample.Add("")
        Sample.Add("")
        Sample.Add(Space(10) & "       STELLA CAD STATION   [ NET LIST ]       < '19.12.12 13:30:46 > PAGE    1")
        Sample.Add(Space(10) & "  FILE : 'XXXXXXXXXXXXX'")
        Sample.Add("")
        Sample.Add(Space(10) & "  (   1) +2.5Vref:   C64.1       R126.2      U29.1       U29.3")
        Sample.Add(Space(10) & "         VR1.3       VR2.3")
        Sample.Add(Space(10) & "  (   2) +5VD:       C1.1        C5.1        C8.1        C10.1")
        Sample.Add(Space(10) & "  (   3) +12VA:      C3.1        C6.1        C20.2       C22.1")
        Sample.Add(Space(10) & "         C25.2       C26.2       C27.2       C28.2")
        Sample.Add(Space(10) & "  (   4) NetC2_1:    C2.1        U1.12")
        Sample.Add("")
        Sample.Add(Space(10) & "       STELLA CAD STATION   [ NET LIST ]       < '19.12.12 13:30:46 > PAGE    2")

    End Function
End Class
