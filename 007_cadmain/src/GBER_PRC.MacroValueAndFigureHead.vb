' Evaluates short arithmetic strings and walks a record table backward. AMVal splits its argument
' into up to ten operands and a string of operators, replacing a "$n" operand with entry n-1 of
' ads. It then applies X and / before + and -. TpGet starts at a TF_DT index and follows ST links
' and earlier entries until it reaches a HEAD entry. AMVal reports trapped errors in a message
' box, and TpGet returns -2 for them.
Option Strict Off
Option Explicit On

Imports DataSetLibrary.FilePackage
Imports Viewer
Imports Common
Imports GberNum
Imports Microsoft.Office.Interop.Excel

Partial Friend Class GBER_PRC
	Inherits System.Windows.Forms.Form

	Private Function AMVal(ByVal ARG As String) As Single
		
		Dim w0 As String
		Dim it As Integer
		Dim i As Integer
		Dim st As String
		Dim ip As Integer
		Dim sign As Integer
		Dim pm As String
		Dim jt As Integer
		Dim jpos(9) As Integer
		Dim TMPV(9) As Single
		Dim bf As Byte ' ﾋｰﾄﾞ項の'$"の指定があったことを示す -- CHA
		On Error GoTo ErrorHandler
		
		ip = 0
		jt = 0
		st = ""
		sign = 1
		pm = ""
		bf = 0
		For i = 1 To Len(ARG)
			w0 = Mid(ARG, i, 1)
			''ある文字まで
			If w0 = "$" Then
				ip = 1
				bf = 0
				''数字の取り込み
			ElseIf w0 = "1" Or w0 = "2" Or w0 = "3" Or w0 = "4" Or w0 = "5" Or w0 = "6" Or w0 = "7" Or w0 = "8" Or w0 = "9" Or w0 = "0" Or w0 = "." Then 
				st = st & w0
				bf = 0
			Else
				''数字格納
				If Len(st) > 0 Then
					If ip > 0 Then
						' After "$", the digits are a one-based index, so "$3" reads ads(2).
						TMPV(jt) = ads(CInt(st) - 1) * sign
						ip = 0
						sign = 1
					Else
						TMPV(jt) = CSng(st) * sign
						sign = 1
					End If
					st = ""
					jt = jt + 1
				End If
				' A minus counts as a sign only at the start or right after an operator, so "3X-2"
				' gives the operands 3 and -2 with one operator.
				If w0 = "-" And (i = 1 Or bf = 1) Then
					sign = -1
					bf = 0
					''演算子
				ElseIf w0 = "+" Or w0 = "-" Or w0 = "X" Or w0 = "/" Then 
					pm = pm & w0
					bf = 1
				End If
			End If
		Next i
		If Len(st) > 0 Then
			''最終数値
			If ip > 0 Then
				TMPV(jt) = ads(CInt(st) - 1) * sign
			Else
				TMPV(jt) = CSng(st) * sign
			End If
		End If
		jt = Len(pm)
		''計算
		If jt > 0 Then
			If jt = 1 Then
				''演算子が１つ
				AMVal = TMPV(0)
				If pm = "+" Then
					AMVal = AMVal + TMPV(1)
				ElseIf pm = "-" Then 
					AMVal = AMVal - TMPV(1)
				ElseIf pm = "X" Then 
					AMVal = AMVal * TMPV(1)
				Else
					AMVal = AMVal / TMPV(1)
				End If
			Else
				''演算子が複数
				For i = 0 To 9
					jpos(i) = 0 ' 演算子の位置
				Next i
				ip = 0
				' Operator it sits between TMPV(it-1) and TMPV(it). X and / fold TMPV(it) into the
				' operand after the latest + or -, or into TMPV(0) if there is none yet. For
				' "2+3X4", TMPV(1) becomes 12 and the loop below gives 2+12=14.
				For it = 1 To jt
					w0 = Mid(pm, it, 1)
					If w0 = "X" Or w0 = "/" Then
						If ip = 0 Then
							sign = 0
							''その前の数値
						Else
							sign = jpos(ip - 1)
						End If
						If w0 = "X" Then
							TMPV(sign) = TMPV(sign) * TMPV(it)
						Else
							TMPV(sign) = TMPV(sign) / TMPV(it)
						End If
					Else
						jpos(ip) = it
						ip = ip + 1
					End If
				Next it
				''加減演算
				For i = 0 To ip - 1
					If Mid(pm, jpos(i), 1) = "+" Then
						TMPV(0) = TMPV(0) + TMPV(jpos(i))
					Else
						TMPV(0) = TMPV(0) - TMPV(jpos(i))
					End If
				Next i
				AMVal = TMPV(0)
			End If
		Else
			AMVal = TMPV(0)
		End If
		Exit Function
		
ErrorHandler: 
		        
        MsgBox("AMVal Error", , "Gerber INN")
		Exit Function
	End Function
	
	
	
	
	Private Sub V1_Scroll() Handles V1.Scroll

        If MIR_JIKU.Visible = True Or Txt0.Visible = True Then Exit Sub 'ﾐﾗｰ軸選択中の時
	End Sub
	
	
	
	Private Function TpGet(ByVal p As Single) As Single
		
		Dim nn As Single
		On Error GoTo ErrorHandler
		
		TpGet = -1
        ' An entry with flg 0 gives -1.
        If BoadFileModule.TF_DT(CInt(p)).flg = 0 Then Exit Function
		
        If BoadFileModule.TF_DT(CInt(p)).RID = 1 Or BoadFileModule.TF_DT(CInt(p)).RID = 2 Then
			''REMARK、HEAD
			TpGet = p
			Exit Function
		End If
		
		nn = p
' ST entries (IID 10) jump to R(0), and other entries step back one until RID is 2. An index
' outside the table raises an error, which returns -2.
TpGet_1: 
        If BoadFileModule.TF_DT(CInt(nn)).flg = 1 Then
            If BoadFileModule.TF_DT(CInt(nn)).IID = 10 Then
                ''ST
                nn = BoadFileModule.TF_DT(CInt(nn)).R(0)
                GoTo TpGet_1
                ''HED
            ElseIf BoadFileModule.TF_DT(CInt(nn)).RID = 2 Then 
                TpGet = nn
                Exit Function
            End If
        End If
		
		nn = nn - 1
		GoTo TpGet_1
		
ErrorHandler: 
		TpGet = -2
		Exit Function
	End Function
End Class
