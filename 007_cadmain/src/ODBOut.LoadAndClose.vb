' Prepares the ODB output dialog. On load it fills labels, tooltips and fixed combo lists from
' localized resources, and rebuilds the profile and source combos from the board's active sources.
' It then empties the 51-entry layer and drill tables and either restores saved parameters from a
' file beside B_FILE_NAME with the extension ODP, or applies the defaults from ODBInit(True). The
' call order matters: combo items must exist before saved indexes are selected, and the tables
' must be cleared before ParaRead fills them. On close the user may write the parameters back to
' the same ODP file.
Option Strict Off
Option Explicit On

Imports cad_main有償版.My
Imports cad_main有償版.My.Resources
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

Partial Public Class ODBOut
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Combo item order fixes the meaning of each index. For example, UnitCmb index 0 is inch and 1
    ''' is millimeter, because Load assigns the saved Unit straight to SelectedIndex.
    ''' </summary>
    Private Sub InitializeStrings()
        Me.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODB_head)

        Label1.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_Poject)
        Label2.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_ProdutName)
        Label3.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_StepName)
        Label4.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_SourceVersion)
        ' The versions are the literal strings "7" and "8". Load picks one by
        ' IndexOf(CStr(VersNo)), so any other VersNo gives -1 and leaves nothing selected.
        VersCmb.Items.Clear()
        VersCmb.Items.Add("7")
        VersCmb.Items.Add("8")

        Label5.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_Unit)
        UnitCmb.Items.Clear()
        UnitCmb.Items.Add(Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_Inch))
        UnitCmb.Items.Add(Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_millimeter))
        Label6.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_SpaceCoordinate)
        Label7.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_output_path)

        FldRefBtn.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnRef)
        ToolTip1.SetToolTip(FldRefBtn, Common.UpgradeUtility.ResourcesGetString(ResID.btnRef))

        BrdSpBtn.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnBSet)
        ToolTip1.SetToolTip(BrdSpBtn, Common.UpgradeUtility.ResourcesGetString(ResID.btnBSet))
        NCSpBtn.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnNCSET)
        ToolTip1.SetToolTip(NCSpBtn, Common.UpgradeUtility.ResourcesGetString(ResID.btnNCSET))

        CompCB.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_ComponentSet)

        Label8.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_AttributeNamePlan)
        ' The saved CompPln value is used directly as an index into these three entries, in this
        ' order.
        CompPlnCmb.Items.Clear()
        CompPlnCmb.Items.Add(Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_SurfaceAD))
        CompPlnCmb.Items.Add(Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_BothSideAD))
        CompPlnCmb.Items.Add(Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_BackAD))

        Label9.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_AttributeNameStep)

        ' The saved CompSP value indexes these two entries directly: 0 is the current step and 1
        ' is all steps.
        CompSPCmb.Items.Clear()
        CompSPCmb.Items.Add(Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_Current))
        CompSPCmb.Items.Add(Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_AllStep))

        LayerCB.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_LayerSet)
        Label10.Text = Common.UpgradeUtility.ResourcesGetString(ResID.B_profil)
        Label11.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_layer)
        Label12.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_Att)
        AddBtn.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnAdd)
        UpdBtn.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnChange)
        DelBtn.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnDlt)

        LayerSetGB.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_LayerSetupData)
        Label18.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_layer)
        Label19.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_Att)
        ' These layer attribute names are fixed strings and are not looked up in the resources.
        LayerAttrCmb.Items.Clear()
        LayerAttrCmb.Items.Add("SIGNAL")
        LayerAttrCmb.Items.Add("POWER_GROUND")
        LayerAttrCmb.Items.Add("SOLDER_MASK")
        LayerAttrCmb.Items.Add("SOLDER_PASTE")
        LayerAttrCmb.Items.Add("SILK_SCREEN")
        LayerAttrCmb.Items.Add("ROUT")
        LayerAttrCmb.Items.Add("DOCUMENT")
        Label20.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_PosiNega)
        PNCmb.Items.Clear()
        PNCmb.Items.Add(Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_POSITIVE))
        PNCmb.Items.Add(Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_NEGATIVE))
        Label22.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_Source)
        LayerOK.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnOK)
        LayerCancel.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnCANCEL)
        AddSouBtn.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnAdd)
        DelSouBtn.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnDlt)

        Label13.Text = Common.UpgradeUtility.ResourcesGetString(ResID.B_profil)
        Label14.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_layer)
        Label15.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_DrillNo)

        NetCB.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_netlist)

        ExecBtn.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnDataOutPut)
        CancelBtn.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnCancel_2)
        ParaGetBtn.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnFileRead)
        ToolTip1.SetToolTip(ParaGetBtn, Common.UpgradeUtility.ResourcesGetString(ResID.btnFileRead))
        ParaPutBtn.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnFileWrite)
        ToolTip1.SetToolTip(ParaPutBtn, Common.UpgradeUtility.ResourcesGetString(ResID.btnFileWrite))
        RTLbl.Text = Common.UpgradeUtility.ResourcesGetString(ResID.B_rt)
        Label23.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBProfile)
        Label21.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_AttSource)
        Label29.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_Dlstep)
        DrillCB.Text = Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_DrillLayerset)
        ParaInitBtn.Text = Common.UpgradeUtility.ResourcesGetString(ResID.btnInit_2)
        ToolTip1.SetToolTip(ParaInitBtn, Common.UpgradeUtility.ResourcesGetString(ResID.btnInit_2))

    End Sub


    '******************************************************************************
    'Feature        : プロフィール等のコントロール状態初期化
    'Datetime       : 2009/12/9 09:37:15
    '*******************************************************************************
    Private Sub CotrolsInitialaize()
        Dim i As Short
        ' ODB_DIR is expected to end in a separator, and Left drops its last character for
        ' display. An empty ODB_DIR would give a length of -1, and Strings.Left raises
        ' ArgumentException for a negative length.
        OutFld.Text = Strings.Left(Common.PathUtility.ODB_DIR, (Common.PathUtility.ODB_DIR.Length - 1))  '終端の'\'を取除いて表示

        ProfileCmb.Items.Clear()
        SouNameCmb.Items.Clear()
        ' Walks source numbers 1 to SOU_NO_MAX through the SOU_NO_TOU mapping and skips any source
        ' whose TF_IX flg is 0. Each item reads "number:layer name", and Load parses the number
        ' before the colon to match ProfileSou.
        For i = 1 To FileLyoutModule.SOU_NO_MAX
            Dim j = FileLyoutModule.SOU_NO_TOU(CShort(i))
            If BoadFileModule.TF_IX(j).flg = 0 Then
            Else
                Dim s2 = CStr(j) & ":" & DataSet.Instance().Atr.GetLayerNameFromZNo(BoadFileModule.TF_IX(j).L_ZOK)
                ProfileCmb.Items.Add(s2)
                SouNameCmb.Items.Add(s2)
            End If
        Next

        ' Entries 0 to 50 of both tables are reset. Entry 0's Flg serves as the entry count, so
        ' after this the tables read as empty.
        For i = 0 To 50
            LayerData(i).Init()
            DrillData(i).init()
        Next

        NetList = New ArrayList()

        Pdct_Name = ""
        Step_Name = ""

        ' The RT label and its editor start hidden whichever branch Load takes.
        RTLbl.Visible = False
        RTSE.Visible = False

    End Sub


    ''' <summary>
    ''' Returns -1 when either index is negative or greater than the count in LayerData(0).Flg.
    ''' Otherwise it copies entry si over entry ci and returns 0. Example: with a count of 4, si = 5
    ''' returns -1 and nothing is copied.
    ''' </summary>
    Private Function LayerDataCopy(ByVal ci As Integer, ByVal si As Integer) As Integer
        Dim k As Integer

        If (si < 0) Or (ci < 0) Or (si > LayerData(0).Flg) Or _
            (ci > LayerData(0).Flg) Then
            LayerDataCopy = -1                  'INDEX?
            Exit Function
        End If
        LayerData(ci).Flg = LayerData(si).Flg
        LayerData(ci).Attr = LayerData(si).Attr
        LayerData(ci).Name = LayerData(si).Name
        LayerData(ci).Poj = LayerData(si).Poj
        ' SouSet(0) holds the number of sources, so the loop copies that count and entries 1
        ' through count. Target entries beyond the new count are left unchanged.
        For k = 0 To LayerData(si).SouSet(0)
            LayerData(ci).SouSet(k) = LayerData(si).SouSet(k)
        Next
        LayerDataCopy = 0
    End Function

    '**************************************************************************************
    '  機能      : Form_Unloadイベント処理(Form Unload Event Process)                       *
    '  返り値    : なし(void)                                                              *
    '**************************************************************************************
    Private Sub ODBOut_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' This runs after the form has already closed, so Cancel only skips the save and cannot
        ' keep the dialog open.
        If MsgBox(Common.UpgradeUtility.ResourcesGetString(ResID.ODBP_Write_file), MsgBoxStyle.OkCancel, Common.UpgradeUtility.ResourcesGetString(ResID.ODB_head)) = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        ' This is the same ODP path that ODBOut_Load checks and reads, so a saved file is restored
        ' the next time the form opens.
        ParaWrite(Common.FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "ODP"))
    End Sub


    Private Sub ODBOut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer
        ' Set before any control is populated below.
        IsInitialize = True
        InitializeStrings()
        ' Applied after all texts are assigned, so it covers the localized strings.
        SetCharset(Me)


        ' Must run before ParaRead so that the read fills freshly cleared tables and the profile
        ' combo already has its items.
        CotrolsInitialaize()


        If System.IO.File.Exists(FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "ODP")) Then
            ' Loads the base settings first; ParaRead then overwrites them with the values saved
            ' in the file.
            ODBInit(False)                     'PARA テーブルの初期化
            ParaRead(Common.FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "ODP"), False)

            PdctName.Text = Pdct_Name
            StepName.Text = Step_Name
            VersCmb.SelectedIndex = VersCmb.Items.IndexOf(CStr(VersNo))

            UnitCmb.SelectedIndex = Unit
            ' Both coordinates use the "##0.0##" format, so PS values 12.5 and 3 display as "12.5
            ' , 3.0".
            SpCoord.Text = Format(PS(0), "##0.0##") & " , " & Format(PS(1), "##0.0##")

            With Me.ProfileCmb
                For i = 0 To .Items.Count - 1
                    ' Takes the text before the colon as the source number. For "12:TOP", InStr
                    ' returns 3, Left keeps 2 characters, and "12" is compared with ProfileSou.
                    ' Every item contains a colon because CotrolsInitialaize builds them that way.
                    If (ProfileSou = CInt(Trim(Strings.Left(.Items(i).ToString, InStr(.Items(i).ToString, ":") - 1)))) Then
                        .SelectedIndex = i
                        Exit For
                    End If
                Next
            End With

            ' Any positive CompFlg counts as checked; zero or a negative value leaves the box
            ' clear.
            If CompFlg > 0 Then
                CompCB.Checked = True
            Else
                CompCB.Checked = False
            End If
            CompPlnCmb.SelectedIndex = CompPln
            CompSPCmb.SelectedIndex = CompSP

            If LayerFlg Then
                LayerCB.Checked = True
            Else
                LayerCB.Checked = False
            End If
            ' The list shows six rows, so the scroll range is count minus 6. A count of 10 gives a
            ' Maximum of 4, and a count of 6 or fewer disables scrolling.
            If LayerData(0).Flg > 6 Then
                LayerVS.Maximum = LayerData(0).Flg - 6
                LayerVS.Enabled = True
            Else
                LayerVS.Maximum = 0
                LayerVS.Enabled = False
            End If
            LayerVS.Value = 0
            LayerVS.Visible = True
            ' Set to -1 before LayerListDsp draws the rows.
            EdLNo = -1
            LayerListDsp()                          'layer list display
            If DrillFlg Then
                DrillCB.Checked = True
            Else
                DrillCB.Checked = False
            End If

            ' Same six-row scrolling rule as the layer list, applied to the drill table count in
            ' DrillData(0).Flg.
            If DrillData(0).Flg > 6 Then
                DLayerVS.Maximum = DrillData(0).Flg - 6
                DLayerVS.Enabled = True
            Else
                DLayerVS.Maximum = 0
                DLayerVS.Enabled = False
            End If
            DLayerVS.Value = 0
            DLayerVS.Visible = True
            DrillListDsp()
        Else
            ' With no saved file, the defaults come from ODBInit(True). A profile is preselected
            ' only when the default ProfileSou is positive, otherwise nothing is selected.
            ODBInit(True)                           'PARA テーブルの初期化
            If (ProfileSou > 0) Then
                With Me.ProfileCmb
                    For i = 0 To .Items.Count - 1
                        If (ProfileSou = CInt(Trim(Strings.Left(.Items(i).ToString, InStr(.Items(i).ToString, ":") - 1)))) Then
                            .SelectedIndex = i
                            Exit For
                        End If
                    Next
                End With
            End If
        End If

        With Me
            ' Centers the form on the primary screen. The division yields a Double that Option
            ' Strict Off converts implicitly to Integer.
            .Top = ((My.Computer.Screen.Bounds.Height - .Height) / 2)
            .Left = ((My.Computer.Screen.Bounds.Width - .Width) / 2)

        End With

    End Sub

End Class
