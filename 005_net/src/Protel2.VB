Option Strict Off
Option Explicit On

Imports Common

Public Class Protel2
	Inherits _Format
	
	Public Overrides Function Convert() As Boolean
		On Error GoTo ErrTrap
		
		Dim REdata As Short
		Dim I As Short
		Dim SWBL As Short
		Dim WData, WK, WREF As String
		Dim WKOM As String
		Dim ErrReadCount As Integer = 0
		Dim WORG1 As String
		Dim WONETN, Wtest, Wmsg As String
		
		'----- Convert Reset ------
		ConvertData = 0  'Convert Data Count
		ConvertErr = 0  'Convert Error Count
		SWBL = 0
        WONETN = ""
		
        WK = "CADNES,Protel 2 netlist"
        ConvertOut.WriteLine(WK)
		Do 
			WK = GetRecode(REdata)
			If REdata <> 0 Then
                MsgBox("NETS が無いか、ネットデ－タが有りません", MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
                Return False
			End If
			WORG1 = WK
            WK = Tabsp(WK)
            If WK = "" Then
                Continue Do
            End If
            ErrReadCount += 1
            If WK <> "NETS" And WK <> "Nets" Then
                Continue Do
            End If
            Do
                WK = GetRecode(REdata)
                If REdata <> 0 Then
                    Exit Function
                End If
                WORG1 = WK
                If WK = "" Then
                    Continue Do
                End If
                ErrReadCount += 1
                WK = Tabsp(WK)
                If WK = "" Then
                    Continue Do
                End If
                If SWBL = 1 Then
                    GoTo GETNet03
                End If
                WONETN = "" '----以下ネットの処理ーー
                I = InStr(WK, "=")
                If I < 1 Then
                    GoTo ERR01
                End If
                If I > 1 Then
                    WONETN = Trim(Left(WK, I - 1))
                    WONETN = Trim(WONETN)
                    If WONETN = "" Or Len(WK) = I Then
                        GoTo ERR01
                    End If
                    If InStr(WONETN, " ") > 0 Then
                        Wtest = UpgradeUtility.ResourcesGetString(8474) & " " & Str(ErrReadCount) & "<-->" & WORG1
                        If ConvertErr = 0 Then
                            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "Protel 2")
                            ConvertEOut.WriteLine(" ")
                        End If
                        ConvertEOut.WriteLine(Wtest)
                        ConvertErr = ConvertErr + 1
                    End If
                    WK = Right(WK, Len(WK) - I)
                    WK = Trim(WK)
                Else
                    GoTo ERR01
                End If
GETNet03:
                Do
                    WREF = ""
                    WData = ""
                    I = InStr(WK, "/")
                    If I < 1 Then
                        GoTo GETNet02
                    ElseIf I > 1 Then
                        WREF = Trim(Left(WK, I - 1))
                    Else
                        'ワーク1<==== SIG.=  /XX    ;
                        WK = UpgradeUtility.ResourcesGetString(6292) & " SIG.= " & WONETN & vbCr & Str(ErrReadCount)
                        GoTo GETNet01
                    End If
                    If WREF = "" Then
                        'ワーク1<==== SIG.=  /XX    ;
                        WK = UpgradeUtility.ResourcesGetString(6292) & " SIG.= " & WONETN & vbCr & Str(ErrReadCount)
                        GoTo GETNet01
                    End If
                    If Len(WK) = I Then
                        GoTo GETNet02
                    End If
                    WK = Right(WK, Len(WK) - I)
                    WK = Trim(WK)
                    I = InStr(WK, " ")
                    If I < 1 Then
                        I = InStr(WK, ";")
                        If I < 1 Then
                            WData = Trim(WK)
                            If WData = "" Then GoTo GETNet02
                            WK = ""
                        Else
                            WData = Trim(Left(WK, I - 1))
                            WK = Right(WK, Len(WK) - I)
                            WK = Trim(WK)
                        End If
                    Else
                        WData = Trim(Left(WK, I - 1))
                        WK = Right(WK, Len(WK) - I)
                        WK = Trim(WK)
                    End If
                    WData = Trim(WData)
                    If WData = "" Then
                        GoTo GETNet02
                    End If
                    WKOM = WONETN & " " & WREF & " " & WData
                    ConvertOut.WriteLine(WKOM)
                    ConvertData = ConvertData + 1
                    Wmsg = ""
                    If InStr(WREF, " ") > 0 Then
                        Wmsg = UpgradeUtility.ResourcesGetString(8475) & " " & Str(ErrReadCount)
                    End If
                    If InStr(WData, " ") > 0 Then
                        Wmsg = UpgradeUtility.ResourcesGetString(8476) & " " & Str(ErrReadCount)
                    End If
                    If Wmsg <> "" Then
                        Wmsg = Wmsg & "<-->" & WORG1
                        If ConvertErr = 0 Then
                            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "Protel 2")
                            ConvertEOut.WriteLine(" ")
                        End If
                        ConvertEOut.WriteLine(Wmsg)
                        ConvertErr = ConvertErr + 1
                    End If
                    If WK = ";" Then
                        SWBL = 0
                        GoTo GETNet11
                    End If
                Loop While WK <> ""
                SWBL = 1
                GoTo GETNet11
ERR01:
                WK = UpgradeUtility.ResourcesGetString(11117) & " " & Str(ErrReadCount)
GETNet01:
                WK = WK & "<-->" & WORG1
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "Protel 2")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(WK)
                ConvertErr = ConvertErr + 1
                GoTo GETNet11
GETNet02:
                WK = UpgradeUtility.ResourcesGetString(11118) & " " & Str(ErrReadCount)
                GoTo GETNet01
GETNet11:
            Loop
		Loop 

ErrTrap: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        WK = "Net input of PROTEL 2 format " & ErrorToString()
        MsgBox(WK, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
		Convert = False
		Exit Function
		
	End Function
	
	Public Overrides Sub Initialize()
        FormatName = UpgradeUtility.ResourcesGetString(2433) & "2"
		FormatIndex = 37
	End Sub
	
	Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
		On Error GoTo ErrTrap
		Dim WREF, WTAN As String
        Dim I As Integer
        Dim WSN, WSIG As String
        Dim TWK As String
		
        '-----NET LIST の出力----------

        ConvertOut.WriteLine("BOARD = PROTEL.PCB;")
        ConvertOut.WriteLine("")
        ConvertOut.WriteLine("NETS")
        ConvertOut.WriteLine("")

        WSN = ""
		TWK = ""

		For I = 0 To data.Count - 1
			WSIG = Trim(data(I).Sig)
			WREF = Trim(data(I).Ref)
			WTAN = Trim(data(I).Tan)

			If WSIG <> WSN Then

				If TWK <> "" Then
                    ConvertOut.WriteLine(TWK & " ;")
				End If
				WSN = WSIG

				TWK = WSIG
				If Len(TWK) < 10 Then
					TWK = TWK & Space(10 - Len(TWK))
				End If
				TWK = TWK & "="
			End If

            TWK &= " " & WREF & "/" & WTAN

		Next I
		
		If TWK <> "" Then
            ConvertOut.WriteLine(TWK & " ;")
		End If
		Exit Function
		
ErrTrap: 
		MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "プロテル２ フォーマット出力エラ－")
		Exit Function
	End Function
	
	Public Overrides Function Sample() As List(Of String)
        Sample = New List(Of String)
        Sample.Add(Title())
		Sample.Add("")
		Sample.Add("")
        Sample.Add(Space(10) & "BOARD = PROTEL.PCB;")
        Sample.Add("")

        Sample.Add(Space(10) & "PARTS")
		Sample.Add(Space(10) & "C               = C1;" & "   % 1u")
		Sample.Add(Space(10) & "C               = C2;" & "   % 0.1u")
		Sample.Add(Space(10) & "C               = C3;" & "   % 0.01u")
        Sample.Add(Space(22) & "以上までは部品表で無くてもかまいません。")
        Sample.Add("")

        Sample.Add(Space(10) & "NETS        ネットデータの開始です。必ず必要です。")
		Sample.Add("")
		
        Sample.Add(Space(10) & "信号名 = 参照名/端子番号 参照名/端子番号 ;")
        Sample.Add(Space(15) & "・")
        Sample.Add(Space(15) & "・")
        Sample.Add(Space(15) & "・")
        Sample.Add(Space(10) & "信号名 = 参照名/端子番号 参照名/端子番号 参照名/端子番号 参照名/端子番号 ;")
        Sample.Add("")
        Sample.Add("")
        Sample.Add("")
        Sample.Add("")
        Sample.Add(Space(10) & "BOARD = PROTEL.PCB;")
        Sample.Add("")

        Sample.Add(Space(10) & "PARTS")
        Sample.Add(Space(10) & "C               = C1;" & "   % 1u")
        Sample.Add(Space(10) & "C               = C2;" & "   % 0.1u")
        Sample.Add(Space(10) & "C               = C3;" & "   % 0.01u")
        Sample.Add("")

        Sample.Add(Space(10) & "NETS")
        Sample.Add("")

        Sample.Add(Space(10) & "N00001    = R125/1 IC101/103 ;")
        Sample.Add(Space(10) & "N00002    = CN1/15 R504/2 R505/1 TP5/1 ;")
        Sample.Add(Space(10) & "N00003    = IC101/91 R237/1 ;")
        Sample.Add("")
        Sample.Add("")
		
    End Function
End Class
