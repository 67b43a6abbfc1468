' Fills the text fields and tooltips of a form that shows the properties of a selected item. SetIP
' shows an impedance value and a tooltip for the thickness figures. GetDCSize turns an entry of
' DC_TBL into a size string. TFDTSet picks the transform record that it stores in the shared TFDT.
' TAN_NM_SET reads TFDT, so calling TFDTSet first makes the name it shows match the chosen record.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports System
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports cad_main有償版.Global_Data_MODULE
Imports cad_main有償版.DD_Data_MODULE
Imports cad_main有償版.Miracle1_Module
Imports Common
Imports Common.Declare_Nclstd
Imports Common.TFDATA_MODULE
Imports cad_main有償版.Button_Click2_MODULE
Imports cad_main有償版.Point_MODULE
Imports cad_main有償版.Data_MODULE
Partial Friend Class HOLE_OTHR
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで必要です。"
#End Region

	Public WithEvents _NA_6 As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Public WithEvents _LL_3 As System.Windows.Forms.Label
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents _LL_2 As System.Windows.Forms.Label
	Public WithEvents SSFrame3 As System.Windows.Forms.GroupBox
	Public WithEvents _Label3_3 As System.Windows.Forms.Label
	Public WithEvents _Label3_2 As System.Windows.Forms.Label
	Public WithEvents _Label3_1 As System.Windows.Forms.Label
	Public WithEvents Tani As System.Windows.Forms.Button
	Public WithEvents _IPokno_1 As System.Windows.Forms.Button
	Public WithEvents _IPokno_0 As System.Windows.Forms.Button
	Public WithEvents _Label12_6 As System.Windows.Forms.Label
	Public WithEvents _Label12_4 As System.Windows.Forms.Label
	Public WithEvents CheckIP As System.Windows.Forms.CheckBox
	Public WithEvents _Txt1_3 As System.Windows.Forms.TextBox
	Public WithEvents _Label12_5 As System.Windows.Forms.Label
	Public WithEvents _Txt1_2 As System.Windows.Forms.TextBox
	Public WithEvents _Label12_3 As System.Windows.Forms.Label
	Public WithEvents _Txt1_1 As System.Windows.Forms.TextBox
	Public WithEvents _Label12_2 As System.Windows.Forms.Label
	Public WithEvents _Txt1_0 As System.Windows.Forms.TextBox
	Public WithEvents _Label12_1 As System.Windows.Forms.Label
	Public WithEvents _Label12_0 As System.Windows.Forms.Label

	''' <summary>
	''' Copies each separately declared control into the arrays IPokno, NA, CL and Txt1 so later
	''' code can index them; this must run before any code uses those arrays.
	''' </summary>
	Private Sub InitializeControls()
		IPokno(0) = _IPokno_0
		IPokno(1) = _IPokno_1
		
		NA(0) = _NA_0
		NA(1) = _NA_1
		NA(2) = _NA_2
		NA(3) = _NA_3
		NA(4) = _NA_4
		NA(5) = _NA_5
		NA(6) = _NA_6
		NA(7) = _NA_7
		
		'	コントロール配列はVB.NETでは使用できないため一般ロジックに変更
		CL(0) = _CL_0
		CL(1) = _CL_1
		CL(2) = _CL_2
		CL(3) = _CL_3
		
		Txt1(0) = _Txt1_0
		Txt1(1) = _Txt1_1
		Txt1(2) = _Txt1_2
		Txt1(3) = _Txt1_3
	End Sub
	Private Sub SetIP()
		Dim IpWs As Double
		
		' When IPflg is 1 the impedance field is left blank rather than computed from wl.
		If IPflg = 1# Then
			zh(16).Text = ""
		Else
			
			zh(16).Text = " " & WidthToIp(wl, IpWs) & "Ω"
		End If
		
		Dim I As String
		' A nonzero IPMMflg shows IPH in micrometres, so IPH 0.035 gives "35μｍ"; otherwise it is
		' shown in millimetres with the 0.0## format.
		If IPMMflg <> 0 Then
			I = ResourcesGetString(1236) & Trim(Str(IPH * 1000#)) & "μｍ"
		Else
			I = ResourcesGetString(1236) & Trim(VB6.Format(IPH, "0.0##")) & "ｍｍ"
		End If
		
		ToolTip1.SetToolTip(LBL(6), ResourcesGetString(1842) & Trim(VB6.Format(IPer, "0.0##")) & I & ResourcesGetString(1235) & Trim(VB6.Format(IPt, "0.0##")) & "μｍ")
	End Sub
	Private Function GetDCSize(ByRef cd As Short) As String
		Dim I As Short
		Dim ii As Short
		Dim typ As Short
		Dim xx As Double
		Dim yy As Double
		
		GetDCSize = ""
		
		' Searches the table in order for a matching code; if none matches, ii ends at DC_TBL_MAX
		' + 1 and the result stays "".
		For ii = 1 To DC_TBL_MAX
			If DC_TBL(ii).cd = cd Then Exit For
		Next ii
		If ii <= DC_TBL_MAX Then
			typ = getPrtSts(DC_TBL(ii).typ)
			
			' After masking, type 15 gets its x,y pair from COM_GETCASIZE; types 1, 3, 4, 7 and 8
			' list R(0) and R(1); every other type lists R(0) alone. For example, a stored type of
			' 19 masks to 3 and gives two values.
			If typ <> 15 Then
				GetDCSize = FrmStr(DC_TBL(ii).R(0), 1)
				If typ = 1 Or typ = 3 Or typ = 4 Or typ = 7 Or typ = 8 Then
					GetDCSize = GetDCSize & "," & FrmStr(DC_TBL(ii).R(1), 1)
				End If
			Else
				Call COM_GETCASIZE(DC_TBL(ii).R(0), xx, yy)
				GetDCSize = FrmStr(xx, 1) & "," & FrmStr(yy, 1)
			End If
		End If
	End Function

	''' <summary>
	''' The base shape of an aperture type: the size variants 16 + n and 32 + n give n.
	''' </summary>
	Private Function getPrtSts(ByVal typ As Short) As Short
		Return typ And &HF
	End Function
	
	
	Private Sub TFDTSet(ByRef PP As Single)
		Dim jj As Single
		Dim bx, by As Double
		
		' A nonnegative PrtTyp starts from BTF_DT(PP), then moves and turns it by R(0), R(1) and
		' the angle R(2), in radians, taken from TF_DT(PrtTyp).
		If PData(0).PrtTyp >= 0# Then
			TFDT = BTF_DT(PP)
			With TF_DT(PData(0).PrtTyp)
				bx = .R(0)
			End With
			With TF_DT(PData(0).PrtTyp)
				by = .R(1)
			End With
			With TF_DT(PData(0).PrtTyp)
				jj = .R(2)
			End With
			Call TransformData(TFDT, bx, by, jj, Math.Cos(jj), Math.Sin(jj), 1#)
		Else
			With TF_DT(PP)
				' An entry with IID 9 redirects to the index held in its R(0); because PP is
				' ByRef, the caller sees the new index. Only one level of redirection is followed.
				If .IID = 9 Then PP = TF_DT(PP).R(0)
			End With
			TFDT = TF_DT(PP)
		End If
	End Sub
	Private Sub TAN_NM_SET()
		Dim a As String
		Dim jj As Single
		
		Call GETFIELD_TFDT(TFDT, WW1(0))
		
		a = ""
		' Reads at most eight character codes and stops at the first zero, so the name shown is
		' never longer than eight characters.
		For jj = 0 To 7
			If WW1(0).c(jj) = 0 Then Exit For
			a = a & VB.Chr(WW1(0).c(jj))
		Next jj
		
		zh(14).Text = "   " & a
	End Sub
End Class
