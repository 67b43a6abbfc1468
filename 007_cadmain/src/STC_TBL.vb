' Builds fixed-layout text lines describing code entries from BoadFileModule.DC_TBL, and moves the
' form to a chosen entry of BoadFileModule.ST_TABL. Both tables keep their entry count in element
' 0 and their entries from index 1. DCD_SET and HOLE_SET find a code by linear search and return
' early when it equals the code passed as already shown. POST resolves a stack code, fills the
' range labels and scroll bar, and shows that entry through DISP_STACK with HS_SKIPSW raised.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common
Imports DataSetLibrary.FilePackage
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class STC_TBL
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	Public WithEvents COPY As System.Windows.Forms.GroupBox
	Public WithEvents ADD_DEL As System.Windows.Forms.GroupBox
	Public WithEvents HS1 As System.Windows.Forms.HScrollBar
	Friend WithEvents ddl_HTYP As System.Windows.Forms.ComboBox
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Private components As System.ComponentModel.IContainer
#End Region

	Dim first_sw As Short

	Dim back_text As String


	Dim NOW_STCD As Short
	Dim PRC_SW As Short
	Dim HS_SKIPSW As Short

	Dim N_TYP_SW As Short
	Dim M_IND As Short
	Dim K_TYP As Short
	Dim IN_MAX As Short
	Dim GF_SW As Short
	Dim BST_TABL() As S_TBL_MODULE.S_TBL
	Dim STC_UPDATE_SW As Short
	Dim D_CODE_ADD_SW As Short

	''' <summary>
	''' DCD1 is ByRef, so the caller's last-shown code is updated here, and ms1 keeps its old text
	''' when the code is unchanged. On Error Resume Next means a failing statement, such as an
	''' out-of-range KEJ index, is skipped rather than raised.
	''' </summary>
	Private Sub DCD_SET(ByRef DCD As Short, ByRef DCD1 As Short, ByRef KEJ() As String, ByRef ms1 As String)
		Dim caHeight, caWidth As Double
		On Error Resume Next
		If DCD = DCD1 Then
			Exit Sub
		End If
		DCD1 = DCD
		Dim idx As Short
		Dim head, part As String
		Dim kind As Integer
		Dim capIndex As Short
		For idx = 1 To BoadFileModule.DC_TBL(0).cd
			If BoadFileModule.DC_TBL(idx).cd = DCD1 Then Exit For
		Next idx
		' The search ran past the count, so the code is absent; a resource message padded to 32
		' Shift-JIS bytes is returned.
		If idx > BoadFileModule.DC_TBL(0).cd Then
			ms1 = UpgradeUtility.ResourcesGetString(710)
			ms1 = ms1 & Space(32 - UpgradeUtility.GetSJisCodeBytes(ms1))
			Exit Sub
		End If
		' Both prefixes are 7 characters wide. For example, code 25 gives "D25" plus 4 spaces, and
		' codes of 10000 or more give "--- " plus 3 spaces.
		If DCD1 < 10000 Then
			head = "D" & CStr(DCD1) & Space(6 - Len(CStr(DCD1)))
		Else
			head = "--- " & Space(3)
		End If
		' The low four bits of typ select the KEJ label and the layout, while typ \ 16 controls
		' the parenthesised size. Kind 15 takes the Else branch.
		kind = BoadFileModule.DC_TBL(idx).typ Mod 16
		If kind <> 15 Then
			head = head & KEJ(kind)
			If BoadFileModule.DC_TBL(idx).R(0) = 0 Then
				part = "     "
			Else
				part = StringUtility.GDS_Z3(BoadFileModule.DC_TBL(idx).R(0))
			End If
			If BoadFileModule.DC_TBL(idx).typ = 0 Then
				ms1 = head & part & "            "
				Exit Sub
			End If
			' Example: typ 32 gives kind 0 and typ \ 16 = 2, so the text ends "(R3XR4)" when R(4)
			' > 0, or "(R3)" otherwise.
			If kind = 0 And BoadFileModule.DC_TBL(idx).typ > 0 Then
				head = head & part & "            "
				part = StringUtility.GDS_Z3(BoadFileModule.DC_TBL(idx).R(3))
				If BoadFileModule.DC_TBL(idx).typ \ 16 = 2 And BoadFileModule.DC_TBL(idx).R(4) > 0 Then
					part = part & "X" & StringUtility.GDS_Z3(BoadFileModule.DC_TBL(idx).R(4))
				End If
				head = head & "(" & part & ")"
				ms1 = head
				Exit Sub
			End If
			If BoadFileModule.DC_TBL(idx).R(1) = 0 Then
				part = "      "
			ElseIf kind = 8 Then
				part = part & "/" & Format(BoadFileModule.DC_TBL(idx).R(1), "#0") & "   "
			Else
				part = part & "/" & StringUtility.GDS_Z3(BoadFileModule.DC_TBL(idx).R(1))
			End If
			head = head & part
			' Kinds 1, 3 and 4 end after R(1). They append "(R3)" only when typ \ 16 and R(3) are
			' both nonzero.
			If kind = 1 Or kind = 3 Or kind = 4 Then
				If BoadFileModule.DC_TBL(idx).typ \ 16 = 0 Or BoadFileModule.DC_TBL(idx).R(3) = 0 Then
					ms1 = head
					Exit Sub
				End If
				part = "(" & StringUtility.GDS_Z3(BoadFileModule.DC_TBL(idx).R(3))
				If BoadFileModule.DC_TBL(idx).typ \ 16 = 2 And BoadFileModule.DC_TBL(idx).R(4) > 0 Then
					part = part & "X" & StringUtility.GDS_Z3(BoadFileModule.DC_TBL(idx).R(4)) & ")"
				Else
					part = part & ")"
				End If
				ms1 = head & part
				Exit Sub
			End If
			If BoadFileModule.DC_TBL(idx).R(2) = 0 Then
				part = "      "
			Else
				part = "/" & StringUtility.GDS_Z3(BoadFileModule.DC_TBL(idx).R(2))
			End If
			' When a size is present it replaces the "/R(2)" text entirely, because part is
			' reassigned.
			If BoadFileModule.DC_TBL(idx).typ \ 16 > 0 And BoadFileModule.DC_TBL(idx).R(3) > 0 Then
				part = "(" & StringUtility.GDS_Z3(BoadFileModule.DC_TBL(idx).R(3))
				If BoadFileModule.DC_TBL(idx).typ \ 16 = 2 And BoadFileModule.DC_TBL(idx).R(4) > 0 Then
					part = part & "X" & StringUtility.GDS_Z3(BoadFileModule.DC_TBL(idx).R(4)) & ")"
				Else
					part = part & ")"
				End If
			Else
				part = part & "     "
			End If
		Else
			head = head & KEJ(7)
			' The size comes from R(0) and is shown as width X height. A name is appended only
			' when R(0) matches a CAPMDTable NameNo.
			Declare_Nclstd.COM_GETCASIZE(CLng(BoadFileModule.DC_TBL(idx).R(0)), caWidth, caHeight)
			part = StringUtility.GDS_Z3(caHeight) & " "
			part = StringUtility.GDS_Z3(caWidth) & "X" & part
			For capIndex = 1 To CShort(DD_Data_MODULE.CAPMDTable(0).NameNo)
				If BoadFileModule.DC_TBL(idx).R(0) = DD_Data_MODULE.CAPMDTable(capIndex).NameNo Then
					part = part & DD_Data_MODULE.CAPMSet(0, CInt(DD_Data_MODULE.CAPMDTable(capIndex).MIndex))
					Exit For
				End If
			Next capIndex
		End If
		ms1 = head & part
	End Sub

	''' <summary>
	''' DCD1 is ByVal, so the assignment below changes only the local copy used for matching.
	''' </summary>
	Private Sub HOLE_SET(ByVal DCD As Integer, ByVal DCD1 As Integer, ByRef ms1 As String)
		On Error Resume Next
		If DCD = DCD1 Then
			Exit Sub
		End If
		DCD1 = DCD
		Dim idx As Integer
		For idx = 1 To BoadFileModule.DC_TBL(0).cd
			If BoadFileModule.DC_TBL(idx).cd = DCD1 Then
				' Codes above 9999 use resource 2484 with no D-number. Type 3 shows R(0)/R(1), and
				' other types show R(0) only.
				If DCD1 > 9999 Then
					If BoadFileModule.DC_TBL(idx).typ = 3 Then
						ms1 = UpgradeUtility.ResourcesGetString(2484) & StringUtility.GDS0(BoadFileModule.DC_TBL(idx).R(0)) & "/" & StringUtility.GDS0(BoadFileModule.DC_TBL(idx).R(1)) & " mm "
					Else
						ms1 = UpgradeUtility.ResourcesGetString(2484) & StringUtility.GDS0(BoadFileModule.DC_TBL(idx).R(0)) & " mm "
					End If
				Else
					If BoadFileModule.DC_TBL(idx).typ = 3 Then
						ms1 = "D" & CStr(DCD1) & Space(6 - Len(CStr(DCD1))) & UpgradeUtility.ResourcesGetString(4626) & StringUtility.GDS0(BoadFileModule.DC_TBL(idx).R(0)) & "/" & StringUtility.GDS0(BoadFileModule.DC_TBL(idx).R(1)) & " mm "
					Else
						ms1 = "D" & CStr(DCD1) & Space(6 - Len(CStr(DCD1))) & UpgradeUtility.ResourcesGetString(4626) & StringUtility.GDS0(BoadFileModule.DC_TBL(idx).R(0)) & " mm"
					End If
				End If
				' GetSJisCodeBytes counts bytes, so a double-byte character uses two of the 32
				' columns.
				ms1 = ms1 & Space(32 - UpgradeUtility.GetSJisCodeBytes(ms1))
				Exit Sub
			End If
		Next idx
		ms1 = UpgradeUtility.ResourcesGetString(710)
		ms1 = ms1 & Space(32 - UpgradeUtility.GetSJisCodeBytes(ms1))
	End Sub

	''' <summary>
	''' Searches from the last entry down to the first. An unknown SCD leaves idx at 0 and falls
	''' back to entry 1, and SCD is overwritten with that entry's code.
	''' </summary>
	Private Sub POST(ByRef SCD As Short)
		Dim idx As Short
		For idx = BoadFileModule.ST_TABL(0).SCD To 1 Step -1
			If SCD = BoadFileModule.ST_TABL(idx).SCD Then Exit For
		Next idx
		If idx = 0 Then idx = 1
		SCD = BoadFileModule.ST_TABL(idx).SCD
		Frame1.Text = UpgradeUtility.ResourcesGetString(2001)
		DIN(13).Text = " " & CStr(SCD)
		FR_TO(0).Text = CStr(BoadFileModule.ST_TABL(1).SCD)
		FR_TO(1).Text = CStr(BoadFileModule.ST_TABL(BoadFileModule.ST_TABL(0).SCD).SCD)
		' Adding LargeChange - 1 lets the user reach value count - 1, which maps to idx - 1. For
		' example, 5 entries with LargeChange 1 give Maximum 4.
		HS1.Maximum = (BoadFileModule.ST_TABL(0).SCD - 1 + HS1.LargeChange - 1)
		' HS_SKIPSW stays 1 while the scroll value changes and DISP_STACK runs, then returns to 0.
		HS_SKIPSW = 1
		HS1.Value = idx - 1
		DISP_STACK(idx)
		HS_SKIPSW = 0
		PRC_SW = 0
		ADD_DEL.Visible = False
		COPY.Visible = False
		Frame1.Enabled = True
	End Sub
End Class
