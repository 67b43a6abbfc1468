' Helpers for the DXF import form. Two text filters strip AutoCAD formatting codes from TEXT and
' MTEXT strings, keep escaped backslashes and braces, and return an empty string when any kept
' character fails MOJI_CHECK. OtherRead clears the shared SecId and DataId when the group pair in
' Buff closes a section. LimitCheck tests a point against the drawing limits and uses the shared
' LimitOff so that the user is asked only once. DxfTPos turns a polyline bulge into an arc center,
' radius, start and end angles, and intermediate points, working in integer units scaled by DLN.
Option Strict Off
Option Explicit On

Imports Common.Declare_Nclstd
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Friend Class frmDXF
	Inherits System.Windows.Forms.Form
	
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'      DXF 各設定文字の抽出
	'
	'
	'       戻り値 : String                 変換後の文字列
	'       引き数 : (I) str                文字列
	'
	Private Function DxfTextSet(ByVal str As String) As String
		
		Dim l_lBf As Integer
		Dim l_lP, l_lRC As Integer
		
		Dim s As String
		
		' Any runtime error inside the loop jumps to ERR_検査, so the caller gets an empty string
		' rather than a partial result.
		On Error GoTo ERR_検査
		
		s = ""
		' l_lP is a 1-based index into str, and every branch moves it forward, so the loop ends
		' once it passes Len(str).
		l_lP = 1
		Do While True
			If l_lP > Len(str) Then
				Exit Do
			End If
			
			If Mid(str, l_lP, 1) = "%" Then
				' A "%%" code drops both percent signs plus one of C, D, P, O, U or %. With any
				' other letter, only the two percent signs are dropped and the letter is handled
				' on the next pass. For example, "%%C12" gives "12".
				If Mid(str, l_lP, 2) = "%%" Then
					l_lP = l_lP + 2
					If Mid(str, l_lP, 1) = "C" Then
						l_lP = l_lP + 1
					ElseIf Mid(str, l_lP, 1) = "D" Then 
						l_lP = l_lP + 1
					ElseIf Mid(str, l_lP, 1) = "P" Then 
						l_lP = l_lP + 1
					ElseIf Mid(str, l_lP, 1) = "O" Then 
						l_lP = l_lP + 1
					ElseIf Mid(str, l_lP, 1) = "U" Then 
						l_lP = l_lP + 1
					ElseIf Mid(str, l_lP, 1) = "%" Then 
						l_lP = l_lP + 1
					End If
				Else
					' A single "%" that does not start a "%%" code is dropped and never copied.
					l_lP = l_lP + 1
				End If
			ElseIf Mid(str, l_lP, 1) = "\" Then 
				' These two seven-character Unicode escapes are removed completely, with nothing
				' put in their place.
				If Mid(str, l_lP, 7) = "\U+2205" Then 
					l_lP = l_lP + 7
				ElseIf Mid(str, l_lP, 7) = "\U+00B0" Then 
					l_lP = l_lP + 7
				Else
					l_lP = l_lP + 1
					' An escaped backslash or brace is kept as two characters, backslash plus the
					' character, so the result still carries the escape.
					If Mid(str, l_lP, 1) = "\" Or Mid(str, l_lP, 1) = "{" Or Mid(str, l_lP, 1) = "}" Then 
						s = s & "\"
						s = s & Mid(str, l_lP, 1)
						l_lP = l_lP + 1
					ElseIf Mid(str, l_lP, 1) = "~" Or Mid(str, l_lP, 1) = "O" Or Mid(str, l_lP, 1) = "o" Or Mid(str, l_lP, 1) = "L" Or Mid(str, l_lP, 1) = "l" Or Mid(str, l_lP, 1) = "P" Then 
						l_lP = l_lP + 1
					ElseIf Mid(str, l_lP, 1) = "C" Or Mid(str, l_lP, 1) = "f" Or Mid(str, l_lP, 1) = "H" Or Mid(str, l_lP, 1) = "S" Or Mid(str, l_lP, 1) = "T" Or Mid(str, l_lP, 1) = "Q" Or Mid(str, l_lP, 1) = "W" Or Mid(str, l_lP, 1) = "A" Then 
						l_lP = l_lP + 1
						' An argument switch is skipped up to and including the next ";". When
						' there is no ";", InStr returns 0 and l_lP becomes 1, so it is moved past
						' the end to stop the loop rather than rescan from the start. For example,
						' "\H2.5;AB" gives "AB".
						l_lP = InStr(l_lP, str, ";") + 1
						If l_lP = 1 Then l_lP = Len(str) + 1
					End If
				End If
			Else
				l_lBf = Asc(Mid(str, l_lP, 1))
				' l_lRC is reset to 3 before each call because the check's outcome is read back
				' from it. A -1 rejects the whole string, not just this character.
				l_lRC = 3
				Call MOJI_CHECK(l_lBf, l_lRC)
				If l_lRC = -1 Then 
					Return ""
				Else
					s = s & Mid(str, l_lP, 1)
					l_lP = l_lP + 1
				End If
			End If
		Loop 
		
		Return s
		
		'----- ERROR -----
ERR_検査: 
		
		'ｴﾗｰだったら異常終了
		
		'ERR処理
		Return ""
	End Function
	
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'      DXF 各設定文字の抽出(マルチテキスト用)
	'
	'
	'       戻り値 : String                 変換後の文字列
	'       引き数 : (I) str                文字列
	'
	Private Function DxfMTextSet(ByVal str As String) As String
		
		Dim l_lBf As Integer
		Dim l_lP, l_lRC As Integer
		
		Dim s As String
		
		On Error GoTo ERR_検査
		
		' Works like DxfTextSet except that "%%" codes are not recognised, so every percent sign
		' goes through MOJI_CHECK and is kept if accepted.
		s = ""
		l_lP = 1
		Do While True
			If l_lP > Len(str) Then
				Exit Do
			End If
			
			' A backslash as the very last character moves l_lP past the end, none of the branches
			' match, and the loop simply ends.
			If Mid(str, l_lP, 1) = "\" Then 
				If Mid(str, l_lP, 7) = "\U+2205" Then 
					l_lP = l_lP + 7
				ElseIf Mid(str, l_lP, 7) = "\U+00B0" Then 
					l_lP = l_lP + 7
				Else
					l_lP = l_lP + 1
					If Mid(str, l_lP, 1) = "\" Or Mid(str, l_lP, 1) = "{" Or Mid(str, l_lP, 1) = "}" Then 
						s = s & "\"
						s = s & Mid(str, l_lP, 1)
						l_lP = l_lP + 1
					ElseIf Mid(str, l_lP, 1) = "~" Or Mid(str, l_lP, 1) = "O" Or Mid(str, l_lP, 1) = "o" Or Mid(str, l_lP, 1) = "L" Or Mid(str, l_lP, 1) = "l" Or Mid(str, l_lP, 1) = "P" Then 
						l_lP = l_lP + 1
					ElseIf Mid(str, l_lP, 1) = "C" Or Mid(str, l_lP, 1) = "f" Or Mid(str, l_lP, 1) = "H" Or Mid(str, l_lP, 1) = "S" Or Mid(str, l_lP, 1) = "T" Or Mid(str, l_lP, 1) = "Q" Or Mid(str, l_lP, 1) = "W" Or Mid(str, l_lP, 1) = "A" Then 
						l_lP = l_lP + 1
						l_lP = InStr(l_lP, str, ";") + 1
						' With no closing ";", the rest of the string after the switch is
						' discarded.
						If l_lP = 1 Then l_lP = Len(str) + 1
					End If
				End If
			Else
				l_lBf = Asc(Mid(str, l_lP, 1))
				l_lRC = 3
				Call MOJI_CHECK(l_lBf, l_lRC)
				If l_lRC = -1 Then 
					Return ""
				Else
					s = s & Mid(str, l_lP, 1)
					l_lP = l_lP + 1
				End If
			End If
		Loop 
		
		Return s
		
		'----- ERROR -----
ERR_検査: 
		
		'ｴﾗｰだったら異常終了
		
		'ERR処理
		Return ""
	End Function
	
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'      その他系図形データ
	'
	'
	'       戻り値 :
	'       引き数 :
	'
	Private Sub OtherRead()
		
		' 2003.03.28
		' セクション終了を検出した時のセクションをIDとデータIDの初期化
		' の処理を組み込む。
		'
		On Error GoTo ERR_SET
		
		' Buff holds the current group code and value. A "0"/"ENDSEC" pair puts both IDs back to
		' 0, and any other pair leaves them unchanged.
		If Buff(0) = "0" And Buff(1) = "ENDSEC" Then 
			SecId = 0
			DataId = 0
		End If
		
		' 2003.03.28 End
		
		Return
		
ERR_SET: 
		
		' Errors are reported through the shared ErrId and ModId instead of being raised, so the
		' caller must check ErrId.
		ErrId = -1
		ModId = 105
		
	End Sub
	
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'      DXF 図面範囲チェック
	'
	'
	'       戻り値 :
	'       引き数 :
	'
	Private Function LimitCheck(ByVal wx As Double, ByVal wy As Double) As Boolean
		
		' The coordinates are narrowed to Single before comparison, so points lying within Single
		' rounding of a limit may compare as on the limit.
		Dim l_wx, l_wy As Single
		
		l_wx = wx
		l_wy = wy
		
		' Limits count as set only when none of the four bounds is at its ±32767 value. If even
		' one is at that value, the plain range test in the Else branch applies.
		If Not (DxfMinX = -32767) And Not (DxfMinY = -32767) And Not (DxfMaxX = 32767) And Not (DxfMaxY = 32767) Then 
			If l_wx < DxfMinX Or l_wx > DxfMaxX Or l_wy < DxfMinY Or l_wy > DxfMaxY Then 
				' LimitOff 0 means the user has not answered yet. Yes stores 1, so later outside
				' points return False without a prompt. No stores 2, so later outside points
				' return True.
				Select Case LimitOff
					Case 0
						If MsgBox(ResourcesGetString(9706), MsgBoxStyle.YesNo, ResourcesGetString(8280) & ResourcesGetString(8281)) = MsgBoxResult.Yes Then 
							LimitCheck = False
							LimitOff = 1
						Else
							LimitCheck = True
							LimitOff = 2
						End If
					Case 1
						LimitCheck = False
					Case Else
						LimitCheck = True
				End Select
			Else
				' A point inside limits that have been set always gives False, whatever LimitOff
				' holds.
				LimitCheck = False
			End If
		Else
			' With default limits, only points beyond ±32767 give True, and the user is never
			' asked.
			If l_wx < DxfMinX Or l_wx > DxfMaxX Or l_wy < DxfMinY Or l_wy > DxfMaxY Then 
				LimitCheck = True
			Else
				LimitCheck = False
			End If
		End If
		
	End Function
	
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'      ＣＡＤデータファイルの書き込み ==> パラメータファイル
	'
	'
	'       戻り値 :
	'       引き数 :
	'
	Private Sub ParaCmd1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ParaCmd1.Click
		
		Dim s As String
		
		Dim FileSys As Common.DialogUtility.SaveFileDialogEX
		FileSys = New Common.DialogUtility.SaveFileDialogEX
		
		With FileSys
			.Title = ResourcesGetString(2273)
			.DefaultExt = "DGP"
			' The dialog starts in the folder of B_FILE_NAME and proposes the same name with a DGP
			' extension. Cancel leaves without writing anything.
			.InitialDirectory = Common.FileUtility.GetFilePath(B_FILE_NAME)
			s = ResourcesGetString(8290)
			.Filter = s
			.FileName = Common.FileUtility.ChangeExtention(B_FILE_NAME, "DGP")
			If .ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
				Exit Sub
			End If
			s = .FileName
		End With
		
		If Len(s) > 0 Then 
			' Any non-zero result from GParaWrite is treated as failure and shown to the user.
			If GParaWrite(s) <> 0 Then 
				MsgBox(ResourcesGetString(3060), MsgBoxStyle.OkOnly, ResourcesGetString(8280) & ResourcesGetString(8282))
			End If
		End If
	End Sub
	
	Structure SunSet
		Dim Name As String
		Dim SunSP As Long
		Dim SunEP As Long
	End Structure
	
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'      DxfTPos
	'
	'      return    -1  ....Error!!
	'
	Private Function DxfTPos(ByVal sx As Double, ByVal sy As Double, ByVal ex As Double, ByVal EY As Double, ByVal val As Double, ByRef TX() As Double, ByRef ty() As Double, ByRef cx As Double, ByRef cy As Double, ByRef R As Double, ByRef SA As Double, ByRef EA As Double) As Integer
		
		Dim a1s, a2s As Long
		Dim a1e, a2e As Long
		Dim bq As Long
		Dim be As Double
		Dim i As Integer
		Dim ca As Double
		Dim l As Double
		Dim hx, hy As Double
		Dim wa1, wa2 As Double
		Dim wx, wy As Double
		
		On Error GoTo ExitRtn
		
		' TX and ty need at least two elements whenever the result can be 1 or 2.
		Const PAI As Double = System.Math.PI
		
		' In DXF, the bulge is the tangent of a quarter of the included angle, so ca is the signed
		' included angle. For example, bulge 1 gives π, a semicircle.
		ca = System.Math.Atan(val) * 4
		
		l = System.Math.Sqrt((sx - ex) * (sx - ex) + (sy - EY) * (sy - EY)) / 2
		
		' The radius comes from half the chord divided by the sine of half the angle. For example,
		' the chord (0,0)-(2,0) with bulge 0.5 gives ca ≈ 1.8546 and l = 1, so R = 1/0.8 = 1.25.
		R = System.Math.Abs(l / System.Math.Sin(ca / 2))
		
		hx = (sx + ex) / 2
		hy = (sy + EY) / 2
		
		i = 0
		
		' The tolerance is π/1000. Near a half circle (i = 1) or a full circle (i = 2), the center
		' is taken as the chord midpoint and the circle intersection is skipped.
		If Math.Abs(Math.Abs(ca) - PAI) < 0.0031415926535897933 Or Math.Abs(Math.Abs(ca) - 2 * PAI) < 0.0031415926535897933 Then
			wx = hx
			wy = hy
			If Math.Abs(Math.Abs(ca) - PAI) < 0.0031415926535897933 Then
				i = 1
			Else
				i = 2
			End If
		Else
			' The call passes full circles (0 to 2π) of radius R around the start and end points,
			' scaled by DLN and rounded to Long. The two points returned in a1s/a2s and a1e/a2e
			' are the candidate centers that the branches below choose between. Its return value
			' in bq is not used.
			bq = PSCcrsaa(CLng(sx * DLN), CLng(sy * DLN), CLng(R * DLN), 0, 2 * PAI, 0, CLng(ex * DLN), CLng(EY * DLN), CLng(R * DLN), 0, 2 * PAI, 0, a1e, a2e, a1s, a2s, wa1, wa2, SA, EA)
			
			' The candidate is chosen from the chord direction (vertical, horizontal, or one of
			' the diagonal quadrants), from whether the arc is under or over half a circle, and
			' from the bulge sign. Vertical and diagonal chords compare X, and horizontal chords
			' compare Y.
			If System.Math.Abs(ex - sx) < 0.00001 Then
				If EY > sy Then
					If System.Math.Abs(ca) < PAI Then
						If val > 0 Then
							If a1s < a1e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						Else
							If a1s > a1e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						End If
					Else
						If val > 0 Then
							If a1s > a1e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						Else
							If a1s < a1e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						End If
					End If
				Else
					If System.Math.Abs(ca) < PAI Then
						If val > 0 Then
							If a1s > a1e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						Else
							If a1s < a1e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						End If
					Else
						If val > 0 Then
							If a1s < a1e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						Else
							If a1s > a1e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						End If
					End If
				End If
			ElseIf System.Math.Abs(EY - sy) < 0.00001 Then 
				' Continuing the R = 1.25 example: the candidates are (1, ±0.75). With ex > sx, a
				' minor arc and a positive bulge, the candidate with the larger Y is taken, giving
				' the center (1, 0.75).
				If ex > sx Then
					If System.Math.Abs(ca) < PAI Then
						If val > 0 Then
							If a2s > a2e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						Else
							If a2s < a2e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						End If
					Else
						If val > 0 Then
							If a2s < a2e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						Else
							If a2s > a2e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						End If
					End If
				Else
					If System.Math.Abs(ca) < PAI Then
						If val > 0 Then
							If a2s < a2e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						Else
							If a2s > a2e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						End If
					Else
						If val > 0 Then
							If a2s > a2e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						Else
							If a2s < a2e Then
								wx = a1s / DLN
								wy = a2s / DLN
							Else
								wx = a1e / DLN
								wy = a2e / DLN
							End If
						End If
					End If
				End If
			ElseIf ex - sx > 0 And EY - sy > 0 Then 
				If System.Math.Abs(ca) < PAI Then
					If val > 0 Then
						If a1e > a1s Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					Else
						If a1s > a1e Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					End If
				Else
					If val > 0 Then
						If a1e < a1s Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					Else
						If a1s < a1e Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					End If
				End If
			ElseIf ex - sx > 0 And EY - sy < 0 Then 
				If System.Math.Abs(ca) < PAI Then
					If val > 0 Then
						If a1s > a1e Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					Else
						If a1s < a1e Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					End If
				Else
					If val > 0 Then
						If a1s < a1e Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					Else
						If a1s > a1e Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					End If
				End If
			ElseIf ex - sx < 0 And EY - sy > 0 Then 
				If System.Math.Abs(ca) < PAI Then
					If val > 0 Then
						If a1s < a1e Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					Else
						If a1s > a1e Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					End If
				Else
					If val > 0 Then
						If a1e < a1s Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					Else
						If a1e > a1s Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					End If
				End If
			Else
				If System.Math.Abs(ca) < PAI Then
					If val > 0 Then
						If a1s > a1e Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					Else
						If a1s < a1e Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					End If
				Else
					If val > 0 Then
						If a1s < a1e Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					Else
						If a1s > a1e Then
							wx = a1s / DLN
							wy = a2s / DLN
						Else
							wx = a1e / DLN
							wy = a2e / DLN
						End If
					End If
				End If
			End If
		End If
		
		' After this, a1s and a2s are reused to hold the chosen center in DLN units, rounded by
		' +0.5, for the arc point calls below.
		cx = wx
		cy = wy
		
		a1s = wx * DLN + 0.5
		a2s = wy * DLN + 0.5
		SA = PSCangle(wx, wy, sx, sy)
		EA = PSCangle(wx, wy, ex, EY)
		
		' For a half circle, TX/ty receive the chord ends, and PSCmvline then shifts them by R, to
		' the side given by the bulge sign (-1 when positive, 1 otherwise). The result is 1.
		If i > 0 Then
			If i = 1 Then
				TX(0) = sx
				ty(0) = sy
				TX(1) = ex
				ty(1) = EY
				If val > 0 Then
					Call PSCmvline(TX(0), ty(0), TX(1), ty(1), R, -1)
				Else
					Call PSCmvline(TX(0), ty(0), TX(1), ty(1), R, 1)
				End If
				Return 1
			Else
				TX(0) = sx
				ty(0) = sy
				' For a full circle, only TX(0) is filled, and Exit Function returns the default
				' 0, the same value as a minor arc.
				Exit Function
			End If
		Else
			' For an arc over half a circle, be is the middle angle, with π added when the plain
			' average falls outside the swept range. The arc is then split at be, and PSCarcthp is
			' called once per half to fill TX(0) and TX(1). The result is 2.
			If System.Math.Abs(ca) > PAI Then
				If ca > 0 Then
					If SA < EA Then
						be = (SA + EA) / 2
					Else
						be = (SA + EA) / 2 + PAI
					End If
				Else
					If SA > EA Then
						be = (SA + EA) / 2
					Else
						be = (SA + EA) / 2 + PAI
					End If
				End If
				bq = R * DLN + 0.5
				Call PSCarcthp(a1s, a2s, SA, be, bq, a1e, a2e)
				TX(0) = (a1e) / DLN
				ty(0) = (a2e) / DLN
				
				Call PSCarcthp(a1s, a2s, be, EA, bq, a1e, a2e)
				TX(1) = (a1e) / DLN
				ty(1) = (a2e) / DLN
				Return 2
			End If
			' bq now holds the radius in DLN units, and a minor arc fills only TX(0) and returns
			' 0.
			bq = R * DLN + 0.5
			Call PSCarcthp(a1s, a2s, SA, EA, bq, a1e, a2e)
			TX(0) = (a1e) / DLN
			ty(0) = (a2e) / DLN
			
			Return 0
		End If
		
' Any runtime error, including one raised inside the PSC helper calls, shows a message box and
' returns -1, and the ByRef outputs may already be partly written.
ExitRtn: 
		
		MsgBox("DxfTPos Error", MsgBoxStyle.OkOnly, "DxfTPos Error")
		Return -1
		
	End Function
End Class
