' Fills in the visible captions and tooltips of the Netmain form's controls with localized text
' looked up by integer ID through Common.UpgradeUtility.ResourcesGetString. All the work happens
' in one straight pass through Netmain_InitString. It changes nothing but Text properties and
' ToolTip1 entries on controls of the same partial class. Many IDs are shared by several controls,
' so editing one resource string changes every caption that uses it. A few captions join resource
' text to fixed literal fragments, and those fragments are not translated. A failing statement is
' reported in a message box and skipped, and the pass then carries on.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form
#Region "Initialize Variable"

	''' <summary>
	''' Runs every assignment in order with no branching, so it must be called after the controls
	''' exist. A control that is not yet created makes its line fail, and the handler reports and
	''' skips that line. No assignment depends on another, so groups can be reordered. To caption a
	''' new control, add one Text or SetToolTip line with its resource ID.
	''' </summary>
	Private Sub Netmain_InitString()
		' Any run-time error in the body jumps to Err_renamed. The handler shows the error and
		' resumes at the next statement, so one failing assignment costs only that caption and not
		' the rest of the form.
		On Error GoTo Err_renamed
		' Sub for set string to control' caption depend on language version
		Me.Text = Common.UpgradeUtility.ResourcesGetString(2214)

		Fcopy.Text = Common.UpgradeUtility.ResourcesGetString(4760)

		' Indexed names such as Cmd17 are control arrays, so each element is captioned on its own
		' line.
		Cmd17(0).Text = Common.UpgradeUtility.ResourcesGetString(4359)
		Cmd17(1).Text = Common.UpgradeUtility.ResourcesGetString(5481)

		' Elements are set in descending index order here, which has no effect on the result. ID
		' 1487 is also used for Label13 and Label7(2).
		Label4(2).Text = Common.UpgradeUtility.ResourcesGetString(1449)
		Label4(1).Text = Common.UpgradeUtility.ResourcesGetString(1487)
		Label4(0).Text = Common.UpgradeUtility.ResourcesGetString(3806)

		F19.Text = Common.UpgradeUtility.ResourcesGetString(4298)

		Label1(5).Text = Common.UpgradeUtility.ResourcesGetString(3044)
		Label6(8).Text = Common.UpgradeUtility.ResourcesGetString(3040)
		Label1(4).Text = Common.UpgradeUtility.ResourcesGetString(3042)
		Label6(7).Text = Common.UpgradeUtility.ResourcesGetString(3030)

		F4.Text = Common.UpgradeUtility.ResourcesGetString(5716)
		Label6(4).Text = Common.UpgradeUtility.ResourcesGetString(3029)
		Label1(1).Text = Common.UpgradeUtility.ResourcesGetString(3041)
		Label6(0).Text = Common.UpgradeUtility.ResourcesGetString(3039)
		Label1(0).Text = Common.UpgradeUtility.ResourcesGetString(3043)


		F6.Text = Common.UpgradeUtility.ResourcesGetString(5720)
		Label3(5).Text = Common.UpgradeUtility.ResourcesGetString(3037)
		Label3(3).Text = Common.UpgradeUtility.ResourcesGetString(3036)
		Label6(1).Text = Common.UpgradeUtility.ResourcesGetString(3038)
		Label3(0).Text = Common.UpgradeUtility.ResourcesGetString(3028)

		SSCommand5.Text = Common.UpgradeUtility.ResourcesGetString(5480)

		F18.Text = Common.UpgradeUtility.ResourcesGetString(5014)

		' ID 4360 captions both SSCommand7(0) and SSCommand6(0), and ID 1828 captions the matching
		' element 1 of each group. The same 1828 is used by many other buttons on the form.
		SSCommand7(0).Text = Common.UpgradeUtility.ResourcesGetString(4360)

		' These three IDs (3086, 6286, 5419) come back later as the captions of labels L2, L3 and
		' L4, so those labels always read the same as these options. IDs 3086 and 5419 also
		' caption Opt8, Opt10 and Opt11.
		Opt5(0).Text = Common.UpgradeUtility.ResourcesGetString(3086)
		Opt5(1).Text = Common.UpgradeUtility.ResourcesGetString(6286)
		Opt5(2).Text = Common.UpgradeUtility.ResourcesGetString(5419)


		SSCommand7(1).Text = Common.UpgradeUtility.ResourcesGetString(1828)

		' Each label in this block has a partner in the next block whose ID is one lower. For
		' example, Label17(7) uses 709 and Label17(6) uses 708, and Label17(2) uses 6790 and
		' Label17(5) uses 6789.
		Label17(7).Text = Common.UpgradeUtility.ResourcesGetString(709)
		Label17(2).Text = Common.UpgradeUtility.ResourcesGetString(6790)
		Label17(1).Text = Common.UpgradeUtility.ResourcesGetString(6788)
		Label17(0).Text = Common.UpgradeUtility.ResourcesGetString(6792)

		Label15.Text = Common.UpgradeUtility.ResourcesGetString(5013)

		F17.Text = Common.UpgradeUtility.ResourcesGetString(2840)

		SSCommand6(0).Text = Common.UpgradeUtility.ResourcesGetString(4360)

		' This option group mirrors Opt5 but uses its own IDs (3088, 6289, 5420), so the two
		' groups can be translated separately.
		Opt3(0).Text = Common.UpgradeUtility.ResourcesGetString(3088)
		Opt3(1).Text = Common.UpgradeUtility.ResourcesGetString(6289)
		Opt3(2).Text = Common.UpgradeUtility.ResourcesGetString(5420)


		SSCommand6(1).Text = Common.UpgradeUtility.ResourcesGetString(1828)

		Label17(6).Text = Common.UpgradeUtility.ResourcesGetString(708)
		Label17(5).Text = Common.UpgradeUtility.ResourcesGetString(6789)
		Label17(4).Text = Common.UpgradeUtility.ResourcesGetString(6787)
		Label17(3).Text = Common.UpgradeUtility.ResourcesGetString(6791)


		' The same four IDs are used later by the Label7 array in matching positions. Label11 and
		' Label7(0) both use 4316, and Label14 and Label7(3) both use 1443.
		Label14.Text = Common.UpgradeUtility.ResourcesGetString(1443)
		Label13.Text = Common.UpgradeUtility.ResourcesGetString(1487)
		Label12.Text = Common.UpgradeUtility.ResourcesGetString(4328)
		Label11.Text = Common.UpgradeUtility.ResourcesGetString(4316)

		' ID 5764 also captions label L7, so this frame title and that label always match.
		F3.Text = Common.UpgradeUtility.ResourcesGetString(5764)

		Opt1(11).Text = Common.UpgradeUtility.ResourcesGetString(230)

		F10.Text = Common.UpgradeUtility.ResourcesGetString(5710)

		SSCommand2.Text = Common.UpgradeUtility.ResourcesGetString(1828)

		F9.Text = Common.UpgradeUtility.ResourcesGetString(5715)

		Label3(7).Text = Common.UpgradeUtility.ResourcesGetString(3032)
		Label3(2).Text = Common.UpgradeUtility.ResourcesGetString(3026)
		Label6(3).Text = Common.UpgradeUtility.ResourcesGetString(3035)

		F7.Text = Common.UpgradeUtility.ResourcesGetString(5719)

		Label3(6).Text = Common.UpgradeUtility.ResourcesGetString(3033)
		Label3(4).Text = Common.UpgradeUtility.ResourcesGetString(3031)
		Label3(1).Text = Common.UpgradeUtility.ResourcesGetString(3027)
		Label6(2).Text = Common.UpgradeUtility.ResourcesGetString(3034)

		F14.Text = Common.UpgradeUtility.ResourcesGetString(3253)
		' ToolTip1.SetToolTip attaches the hover text to one control. Calling it before or after
		' setting that control's Text gives the same result.
		ToolTip1.SetToolTip(Cmd12(0), Common.UpgradeUtility.ResourcesGetString(3255))
		Cmd12(0).Text = Common.UpgradeUtility.ResourcesGetString(5035)
		ToolTip1.SetToolTip(Cmd12(1), Common.UpgradeUtility.ResourcesGetString(3254))
		Cmd12(1).Text = Common.UpgradeUtility.ResourcesGetString(3247)

		F11.Text = Common.UpgradeUtility.ResourcesGetString(5760)
		ToolTip1.SetToolTip(Cmd11(1), Common.UpgradeUtility.ResourcesGetString(5554))
		Cmd11(1).Text = Common.UpgradeUtility.ResourcesGetString(5555)
		ToolTip1.SetToolTip(Cmd11(0), Common.UpgradeUtility.ResourcesGetString(5556))
		Cmd11(0).Text = Common.UpgradeUtility.ResourcesGetString(3262)
		ToolTip1.SetToolTip(Cmd11(2), Common.UpgradeUtility.ResourcesGetString(4979))
		Cmd11(2).Text = Common.UpgradeUtility.ResourcesGetString(4980)
		ToolTip1.SetToolTip(Cmd11(3), Common.UpgradeUtility.ResourcesGetString(4954))
		Cmd11(3).Text = Common.UpgradeUtility.ResourcesGetString(4955)

		' Cmd11(4) and Cmd11(5) get the same tooltip, ID 3700, but different captions.
		ToolTip1.SetToolTip(Cmd11(4), Common.UpgradeUtility.ResourcesGetString(3700))
		Cmd11(4).Text = Common.UpgradeUtility.ResourcesGetString(5112)
		ToolTip1.SetToolTip(Cmd11(5), Common.UpgradeUtility.ResourcesGetString(3700))
		Cmd11(5).Text = Common.UpgradeUtility.ResourcesGetString(3702)

		' Lb5(0) only gets a tooltip here; this method leaves its Text unchanged.
		ToolTip1.SetToolTip(Lb5(0), Common.UpgradeUtility.ResourcesGetString(3867))
		' Each of L1 to L7 gets both a caption and its own tooltip ID.
		L5.Text = Common.UpgradeUtility.ResourcesGetString(3178)
		ToolTip1.SetToolTip(L5, Common.UpgradeUtility.ResourcesGetString(4766))

		ToolTip1.SetToolTip(Lb7(0), Common.UpgradeUtility.ResourcesGetString(3861))
		L7.Text = Common.UpgradeUtility.ResourcesGetString(5764)
		ToolTip1.SetToolTip(L7, Common.UpgradeUtility.ResourcesGetString(4769))

		L6.Text = Common.UpgradeUtility.ResourcesGetString(8479)
		ToolTip1.SetToolTip(L6, Common.UpgradeUtility.ResourcesGetString(8484))


		L4.Text = Common.UpgradeUtility.ResourcesGetString(5419)
		ToolTip1.SetToolTip(L4, Common.UpgradeUtility.ResourcesGetString(4767))

		L3.Text = Common.UpgradeUtility.ResourcesGetString(6286)
		ToolTip1.SetToolTip(L3, Common.UpgradeUtility.ResourcesGetString(4762))

		L2.Text = Common.UpgradeUtility.ResourcesGetString(3086)
		ToolTip1.SetToolTip(L2, Common.UpgradeUtility.ResourcesGetString(4759))

		L1.Text = Common.UpgradeUtility.ResourcesGetString(5265)
		ToolTip1.SetToolTip(L1, Common.UpgradeUtility.ResourcesGetString(4770))

		F1.Text = Common.UpgradeUtility.ResourcesGetString(2129)
		ToolTip1.SetToolTip(Cmd13, Common.UpgradeUtility.ResourcesGetString(3701))
		Cmd13.Text = Common.UpgradeUtility.ResourcesGetString(2087)

		Cmd15.Text = Common.UpgradeUtility.ResourcesGetString(6210)

		ToolTip1.SetToolTip(Cmd14, Common.UpgradeUtility.ResourcesGetString(3131))
		Cmd14.Text = Common.UpgradeUtility.ResourcesGetString(3783)

		ToolTip1.SetToolTip(Cmd8, Common.UpgradeUtility.ResourcesGetString(5713))
		Cmd8.Text = Common.UpgradeUtility.ResourcesGetString(4999)

		ToolTip1.SetToolTip(Cmd9, Common.UpgradeUtility.ResourcesGetString(3708))
		Cmd9.Text = Common.UpgradeUtility.ResourcesGetString(3706)
		' Cmd7(0) takes its caption from ID 2840, the same ID as frame F17.
		ToolTip1.SetToolTip(Cmd7(0), Common.UpgradeUtility.ResourcesGetString(5712))
		Cmd7(0).Text = Common.UpgradeUtility.ResourcesGetString(2840)
		Cmd7(1).Text = Common.UpgradeUtility.ResourcesGetString(7884)
		ToolTip1.SetToolTip(Cmd7(1), Common.UpgradeUtility.ResourcesGetString(7885))


		Label5(0).Text = Common.UpgradeUtility.ResourcesGetString(7887)
		Label5(1).Text = Common.UpgradeUtility.ResourcesGetString(7888)

		F212.Text = Common.UpgradeUtility.ResourcesGetString(1905)

		F214.Text = Common.UpgradeUtility.ResourcesGetString(7889)
		F215.Text = Common.UpgradeUtility.ResourcesGetString(8406)
		F216.Text = Common.UpgradeUtility.ResourcesGetString(8407)

		Opt9(0).Text = Common.UpgradeUtility.ResourcesGetString(4947)
		Opt9(1).Text = Common.UpgradeUtility.ResourcesGetString(5107)

		' Label8(2) and Label8(3) get identical text from ID 7890.
		Label8(2).Text = Common.UpgradeUtility.ResourcesGetString(7890)
		Label8(3).Text = Common.UpgradeUtility.ResourcesGetString(7890)

		' Opt8, Opt10 and Opt11 are three option groups captioned with the same three IDs (3086,
		' 3806, 5419), so they always show the same choices.
		Opt8(0).Text = Common.UpgradeUtility.ResourcesGetString(3086)
		Opt8(1).Text = Common.UpgradeUtility.ResourcesGetString(3806)
		Opt8(2).Text = Common.UpgradeUtility.ResourcesGetString(5419)

		Opt10(0).Text = Common.UpgradeUtility.ResourcesGetString(3086)
		Opt10(1).Text = Common.UpgradeUtility.ResourcesGetString(3806)
		Opt10(2).Text = Common.UpgradeUtility.ResourcesGetString(5419)

		Opt11(0).Text = Common.UpgradeUtility.ResourcesGetString(3086)
		Opt11(1).Text = Common.UpgradeUtility.ResourcesGetString(3806)
		Opt11(2).Text = Common.UpgradeUtility.ResourcesGetString(5419)

		F213.Text = Common.UpgradeUtility.ResourcesGetString(7891)

		Label17(8).Text = Common.UpgradeUtility.ResourcesGetString(7892)
		Label17(9).Text = Common.UpgradeUtility.ResourcesGetString(7893)
		Label17(12).Text = Common.UpgradeUtility.ResourcesGetString(7894)
		Label17(15).Text = Common.UpgradeUtility.ResourcesGetString(7895)
		Label17(10).Text = Common.UpgradeUtility.ResourcesGetString(7896)
		Label17(11).Text = Common.UpgradeUtility.ResourcesGetString(7897)

		' Label7(0) to Label7(3) repeat the texts of Label11 to Label14 in the same order.
		Label7(0).Text = Common.UpgradeUtility.ResourcesGetString(4316)
		Label7(1).Text = Common.UpgradeUtility.ResourcesGetString(4328)
		Label7(2).Text = Common.UpgradeUtility.ResourcesGetString(1487)
		Label7(3).Text = Common.UpgradeUtility.ResourcesGetString(1443)

		Lb66(0).Text = Common.UpgradeUtility.ResourcesGetString(3726)
		Lb66(1).Text = Common.UpgradeUtility.ResourcesGetString(7898)

		' Cmd144(3) reuses ID 1828, and Cmd144(1) reuses 3788, the same ID that captions Cmd3.
		Cmd144(0).Text = Common.UpgradeUtility.ResourcesGetString(2273)
		Cmd144(1).Text = Common.UpgradeUtility.ResourcesGetString(3788)
		Cmd144(2).Text = Common.UpgradeUtility.ResourcesGetString(4361)
		Cmd144(3).Text = Common.UpgradeUtility.ResourcesGetString(1828)
		Cmd144(4).Text = Common.UpgradeUtility.ResourcesGetString(2283)

		F21.Text = Common.UpgradeUtility.ResourcesGetString(7886)

		ToolTip1.SetToolTip(Cmd10, Common.UpgradeUtility.ResourcesGetString(3267))

		Cmd10.Text = Common.UpgradeUtility.ResourcesGetString(3295)
		ToolTip1.SetToolTip(Cmd6(0), Common.UpgradeUtility.ResourcesGetString(3285))
		Cmd6(0).Text = Common.UpgradeUtility.ResourcesGetString(3260)
		Cmd6(3).Text = Common.UpgradeUtility.ResourcesGetString(3674)
		Cmd6(1).Text = Common.UpgradeUtility.ResourcesGetString(7200)
		ToolTip1.SetToolTip(Cmd6(1), Common.UpgradeUtility.ResourcesGetString(8632))
		' One caption, ID 4647, is shared by element 2 of Cmd6 and element 3 of both Cmd2 and
		' Cmd5.
		Cmd6(2).Text = Common.UpgradeUtility.ResourcesGetString(4647)
		Cmd2(3).Text = Common.UpgradeUtility.ResourcesGetString(4647)
		Cmd5(3).Text = Common.UpgradeUtility.ResourcesGetString(4647)

		Fpartdell.Text = Common.UpgradeUtility.ResourcesGetString(7200)
		Cmd18(0).Text = Common.UpgradeUtility.ResourcesGetString(4361)
		Cmd18(1).Text = Common.UpgradeUtility.ResourcesGetString(1828)

		' Label19(2) to Label19(5) build their captions from resource 8633 followed by a fixed
		' suffix. The suffix is not localized, so translators must word 8633 to read correctly
		' when it is followed directly by the literal text.
		Label19(0).Text = Common.UpgradeUtility.ResourcesGetString(8634)
		Label19(1).Text = Common.UpgradeUtility.ResourcesGetString(8635)
		' The caption is the resource text immediately followed by the characters ")  R1
		' R50". The spacing inside the literal is part of the displayed text.
		Label19(2).Text = Common.UpgradeUtility.ResourcesGetString(8633) & ")  R1                  R50"
		Label19(3).Text = Common.UpgradeUtility.ResourcesGetString(8633) & ")  R%"
		Label19(4).Text = Common.UpgradeUtility.ResourcesGetString(8633) & ")  R1                  50"
		Label19(5).Text = Common.UpgradeUtility.ResourcesGetString(8633) & ")  R26"

		ToolTip1.SetToolTip(Cmd5(0), Common.UpgradeUtility.ResourcesGetString(3282))
		' Cmd5(4) is captioned before Cmd5(0). Order does not matter because each statement
		' touches only its own control.
		Cmd5(4).Text = Common.UpgradeUtility.ResourcesGetString(8790)
		Cmd5(0).Text = Common.UpgradeUtility.ResourcesGetString(6494)

		Cmd5(1).Text = Common.UpgradeUtility.ResourcesGetString(7275)
		ToolTip1.SetToolTip(Cmd5(1), Common.UpgradeUtility.ResourcesGetString(7276))
		Cmd5(2).Text = Common.UpgradeUtility.ResourcesGetString(7880)
		ToolTip1.SetToolTip(Cmd5(2), Common.UpgradeUtility.ResourcesGetString(7881))

		ToolTip1.SetToolTip(Cmd4, Common.UpgradeUtility.ResourcesGetString(3284))
		Cmd4.Text = Common.UpgradeUtility.ResourcesGetString(2020)
		ToolTip1.SetToolTip(Cmd3, Common.UpgradeUtility.ResourcesGetString(5711))
		Cmd3.Text = Common.UpgradeUtility.ResourcesGetString(3788)
		ToolTip1.SetToolTip(Cmd2(1), Common.UpgradeUtility.ResourcesGetString(2943))
		' The caption is made from two lookups joined by literal parentheses. For example, pieces
		' "A" and "B" give "A(B)". Cmd2(5) shows only the first piece, and it shares tooltip ID
		' 2943 with this button.
		Cmd2(1).Text = Common.UpgradeUtility.ResourcesGetString(2187) & "(" & Common.UpgradeUtility.ResourcesGetString(9390) & ")"
		ToolTip1.SetToolTip(Cmd2(5), Common.UpgradeUtility.ResourcesGetString(2943))
		Cmd2(5).Text = Common.UpgradeUtility.ResourcesGetString(2187)
		Cmd2(4).Text = Common.UpgradeUtility.ResourcesGetString(9391)

		ToolTip1.SetToolTip(Cmd1, Common.UpgradeUtility.ResourcesGetString(2215))
		Cmd1.Text = Common.UpgradeUtility.ResourcesGetString(5478)

		ToolTip1.SetToolTip(Cmd16, Common.UpgradeUtility.ResourcesGetString(4761))
		Cmd16.Text = Common.UpgradeUtility.ResourcesGetString(6227)
		ToolTip1.SetToolTip(Cmd2(0), Common.UpgradeUtility.ResourcesGetString(8673))
		Cmd2(0).Text = Common.UpgradeUtility.ResourcesGetString(2942)

		F5.Text = Common.UpgradeUtility.ResourcesGetString(5717)
		Label2(1).Text = Common.UpgradeUtility.ResourcesGetString(6033)
		Label2(0).Text = Common.UpgradeUtility.ResourcesGetString(3045)


		Label9(0).Text = Common.UpgradeUtility.ResourcesGetString(8480)
		' The range "(1-250)" is a fixed literal appended to the translated text. If the accepted
		' range changes, this text and the "1-250" prefix on Label16(0) must be edited by hand.
		Label9(1).Text = Common.UpgradeUtility.ResourcesGetString(1876) & "(1-250)"

		Opt12(0).Text = Common.UpgradeUtility.ResourcesGetString(4981)
		Opt12(1).Text = Common.UpgradeUtility.ResourcesGetString(8481)
		Opt12(2).Text = Common.UpgradeUtility.ResourcesGetString(8482)


		ToolTip1.SetToolTip(Lb6(0), Common.UpgradeUtility.ResourcesGetString(8485))

		ToolTip1.SetToolTip(Lb8(0), Common.UpgradeUtility.ResourcesGetString(8525))

		' SSCommand8 reuses the common 4361 and 1828 captions for elements 0 and 1, which Cmd18,
		' Cmd144 and SSCommand10 also use.
		SSCommand8(0).Text = Common.UpgradeUtility.ResourcesGetString(4361)
		SSCommand8(1).Text = Common.UpgradeUtility.ResourcesGetString(1828)
		SSCommand8(2).Text = Common.UpgradeUtility.ResourcesGetString(8486)
		ToolTip1.SetToolTip(SSCommand8(2), Common.UpgradeUtility.ResourcesGetString(8491))
		SSCommand8(3).Text = Common.UpgradeUtility.ResourcesGetString(2378)

		OptPinW(0).Text = Common.UpgradeUtility.ResourcesGetString(8492)
		OptPinW(1).Text = Common.UpgradeUtility.ResourcesGetString(8493)

		F24.Text = Common.UpgradeUtility.ResourcesGetString(8490)

		SSCommand1(1).Text = Common.UpgradeUtility.ResourcesGetString(8494)
		ToolTip1.SetToolTip(SSCommand1(1), Common.UpgradeUtility.ResourcesGetString(8495))

		F25.Text = Common.UpgradeUtility.ResourcesGetString(8496)

		' Check1(0) shares ID 8481 with the option Opt12(1).
		Check1(0).Text = Common.UpgradeUtility.ResourcesGetString(8481)
		Check1(1).Text = Common.UpgradeUtility.ResourcesGetString(8500)

		SSCommand4(0).Text = Common.UpgradeUtility.ResourcesGetString(3799)
		SSCommand4(1).Text = Common.UpgradeUtility.ResourcesGetString(1828)

		' The literal "1-250,  0:" comes before the translated text, so that part of the caption
		' stays the same in every language.
		Label16(0).Text = "1-250,  0:" & Common.UpgradeUtility.ResourcesGetString(8502)
		Label16(1).Text = Common.UpgradeUtility.ResourcesGetString(8503)
		Label16(2).Text = Common.UpgradeUtility.ResourcesGetString(8504)
		Label16(3).Text = Common.UpgradeUtility.ResourcesGetString(8505)

		SSCommand9(0).Text = Common.UpgradeUtility.ResourcesGetString(3799)
		SSCommand9(1).Text = Common.UpgradeUtility.ResourcesGetString(1828)
		SSCommand9(2).Text = Common.UpgradeUtility.ResourcesGetString(3310)

		F27.Text = Common.UpgradeUtility.ResourcesGetString(8508)
		F28.Text = Common.UpgradeUtility.ResourcesGetString(8522)

		Label10(4).Text = Common.UpgradeUtility.ResourcesGetString(8518)
		ToolTip1.SetToolTip(List1, Common.UpgradeUtility.ResourcesGetString(8519))
		ToolTip1.SetToolTip(L8, Common.UpgradeUtility.ResourcesGetString(8523))

		SSCommand10(0).Text = Common.UpgradeUtility.ResourcesGetString(2374)
		SSCommand10(1).Text = Common.UpgradeUtility.ResourcesGetString(2378)
		SSCommand10(2).Text = Common.UpgradeUtility.ResourcesGetString(4361)
		SSCommand10(3).Text = Common.UpgradeUtility.ResourcesGetString(1828)

		BankFnm(1).Text = Common.UpgradeUtility.ResourcesGetString(8511)

		' Each of the first three PinSwapList entries has its own caption and tooltip. Element 0
		' reuses ID 8496, the title of frame F25, and element 2 reuses 8508, the title of F27.
		PinSwapList(0).Text = Common.UpgradeUtility.ResourcesGetString(8496)
		ToolTip1.SetToolTip(PinSwapList(0), Common.UpgradeUtility.ResourcesGetString(8497))
		PinSwapList(1).Text = Common.UpgradeUtility.ResourcesGetString(8506)
		ToolTip1.SetToolTip(PinSwapList(1), Common.UpgradeUtility.ResourcesGetString(8507))
		PinSwapList(2).Text = Common.UpgradeUtility.ResourcesGetString(8508)
		ToolTip1.SetToolTip(PinSwapList(2), Common.UpgradeUtility.ResourcesGetString(8509))
		PinSwapList(3).Text = Common.UpgradeUtility.ResourcesGetString(9119)

		Opt13(0).Text = Common.UpgradeUtility.ResourcesGetString(6161)
		Opt13(1).Text = Common.UpgradeUtility.ResourcesGetString(8578)
		' Each Label18 caption is a translated word followed by a fixed untranslated sample
		' ("ABC25", "ABC%", "EF").
		Label18(0).Text = Common.UpgradeUtility.ResourcesGetString(2095) & "  ABC25"
		Label18(1).Text = Common.UpgradeUtility.ResourcesGetString(4316) & "  ABC%"
		Label18(2).Text = Common.UpgradeUtility.ResourcesGetString(4328) & "  EF"
		'STT
		Cmd5(5).Text = Common.UpgradeUtility.ResourcesGetString(9337)

		Cmd5(6).Text = Common.UpgradeUtility.ResourcesGetString(10146)

		' The caption and the tooltip come from the same ID, so hovering shows the same text as
		' the caption.
		Opt6_0.Text = Common.UpgradeUtility.ResourcesGetString(9121) 'JUL/16,09
		ToolTip1.SetToolTip(Opt6_0, Common.UpgradeUtility.ResourcesGetString(9121))
		Opt6_1.Text = Common.UpgradeUtility.ResourcesGetString(9122) 'JUL/16,09
		ToolTip1.SetToolTip(Opt6_1, Common.UpgradeUtility.ResourcesGetString(9122))


		' FtestP and Cmd19 share ID 9526. The tooltip is set before the caption, which does not
		' matter.
		ToolTip1.SetToolTip(Cmd19, Common.UpgradeUtility.ResourcesGetString(9525))
		FtestP.Text = Common.UpgradeUtility.ResourcesGetString(9526)
		Label20.Text = Common.UpgradeUtility.ResourcesGetString(9527)
		Label21.Text = Common.UpgradeUtility.ResourcesGetString(9528)
		Label22.Text = Common.UpgradeUtility.ResourcesGetString(9529)
		Label23.Text = Common.UpgradeUtility.ResourcesGetString(9530)
		Cmd19.Text = Common.UpgradeUtility.ResourcesGetString(9526)
		' Cmd191 and Cmd192 reuse the shared 4361 and 1828 captions.
		Cmd191.Text = Common.UpgradeUtility.ResourcesGetString(4361)
		Cmd192.Text = Common.UpgradeUtility.ResourcesGetString(1828)

		F23.Text = Common.UpgradeUtility.ResourcesGetString(9444)
		Label10(0).Text = Common.UpgradeUtility.ResourcesGetString(9445)
		Label10(1).Text = Common.UpgradeUtility.ResourcesGetString(9446)
		Label10(2).Text = Common.UpgradeUtility.ResourcesGetString(9447)
		' Each tooltip is a fixed example list followed by the shared resource 11121. Only the
		' resource part changes with the language.
		ToolTip1.SetToolTip(Label8(0), "U1,U2" & Common.UpgradeUtility.ResourcesGetString(11121))
		ToolTip1.SetToolTip(Label8(1), "U8,U9,U10..." & Common.UpgradeUtility.ResourcesGetString(11121))
		ToolTip1.SetToolTip(Label8(4), "U1,U2,U3" & Common.UpgradeUtility.ResourcesGetString(11121))
		ToolTip1.SetToolTip(Label8(5), "U4,U5,U6..." & Common.UpgradeUtility.ResourcesGetString(11121))

		Button1.Text = Common.UpgradeUtility.ResourcesGetString(7561)

		Button2.Text = Common.UpgradeUtility.ResourcesGetString(10170)

		Cmd20.Text = Common.UpgradeUtility.ResourcesGetString(10174)

		' Leaves before the handler label so that a successful pass never shows the error box.
		Exit Sub
Err_renamed:
		' Err().Number and ErrorToString() both describe the error that was just raised, and
		' resource 1562 supplies the box title. The box is modal, so the pass waits for the user
		' to press OK.
		MsgBox("Netmain InitString Err= " & Err().Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
		' Resume Next continues with the statement after the one that failed. Each failing
		' statement therefore shows its own box, and if every lookup failed the user would see one
		' box per assignment.
		Resume Next
	End Sub

#End Region

End Class
