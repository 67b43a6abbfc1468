' Reads a job directory laid out as matrix, misc and steps\<step> folders, and shows which layer,
' drill and rout entries of the chosen step have feature data. It also turns net tables into net
' records on the active board file. ODBBRead checks the job root and hands the matrix file and the
' misc folder to MatrixRead and MiscRead. StepRead resets the form's six-row layer, drill and rout
' grids and sets Flg on the entries of LayerData, DrillData and RoutData found under the step.
' MakeNet walks the nets through SntTbl, the component tables and the pin tables and adds one
' record per pin. Dsp_SouNameCmb and Dsp_RSouNameCmb move one shared combo box between six rows
' each, with windex and windex2 tracking the row it currently sits on.
Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "

#End Region

#Region "ODB部品"
    ''' <summary>
    ''' Moves the shared layer-name combo box onto row index (0 to 5) of the layer grid. Before
    ''' moving, it commits the entry chosen for the row it is leaving, so windex must name the row
    ''' the combo sits on, or be negative when it sits on none.
    ''' </summary>
    Private Sub Dsp_SouNameCmb(ByVal index As Integer)
        Dim Lno As Integer
        Dim Slayer As String
        If (index < 0) Or (index > 5) Then
            Exit Sub
        End If
        ' Reselecting the current row returns early, so the text being edited is not overwritten
        ' by the default text below.
        If windex = index Then Exit Sub
        '前の前のデータを保存
        If windex >= 0 Then
            ' Only text from which StrSep extracts a field different from the whole string is
            ' committed; text that StrSep leaves whole does not change the row.
            Slayer = StrSep(SouNameCmb.Text, ":", 1)
            If Slayer <> SouNameCmb.Text Then
                Slayer = StrSep(SouNameCmb.Text, ":", 1)
                ' CInt needs the trimmed field to be numeric; this Sub has no error handler, so a
                ' non-numeric field raises to the caller.
                Lno = CInt(Trim(Slayer))
                ' Visible rows are offset by the scroll bar: row 2 with LayerVS.Value 4 writes
                ' LayerData(6).Lno.
                LayerData(windex + LayerVS.Value).Lno = Lno
                Set_SouName(windex, SouNameCmb.Text)
            End If
        End If
        ' Places the combo over the label of the chosen row so that it edits that cell in place.
        Select Case index
            Case 0
                SouNameCmb.Top = SouName_0.Top
                SouNameCmb.Left = SouName_0.Left
            Case 1
                SouNameCmb.Top = SouName_1.Top
                SouNameCmb.Left = SouName_1.Left
            Case 2
                SouNameCmb.Top = SouName_2.Top
                SouNameCmb.Left = SouName_2.Left
            Case 3
                SouNameCmb.Top = SouName_3.Top
                SouNameCmb.Left = SouName_3.Left
            Case 4
                SouNameCmb.Top = SouName_4.Top
                SouNameCmb.Left = SouName_4.Left
            Case 5
                SouNameCmb.Top = SouName_5.Top
                SouNameCmb.Left = SouName_5.Left
        End Select
        ' windex is updated before the text is reset, so the next call saves into this row.
        windex = index
        SouNameCmb.Text = Common.UpgradeUtility.ResourcesGetString(9720)
        SouNameCmb.Visible = True
    End Sub
    ''' <summary>
    ''' Same pattern as Dsp_SouNameCmb for the rout grid, using SouNameCmb2, windex2, RLayerVS and
    ''' RoutData(...).Rno.
    ''' </summary>
    Private Sub Dsp_RSouNameCmb(ByVal index As Integer)
        Dim Lno As Integer
        Dim Slayer As String
        If (index < 0) Or (index > 5) Then
            Exit Sub
        End If
        If windex2 = index Then Exit Sub
        '前の前のデータを保存
        If windex2 >= 0 Then
            Slayer = StrSep(SouNameCmb2.Text, ":", 1)
            If Slayer <> SouNameCmb2.Text Then
                Slayer = StrSep(SouNameCmb2.Text, ":", 1)
                Lno = CInt(Trim(Slayer))
                ' Row 0 with RLayerVS.Value 3 writes RoutData(3).Rno.
                RoutData(windex2 + RLayerVS.Value).Rno = Lno
                Set_RSouName(windex2, SouNameCmb2.Text)
            End If
        End If
        Select Case index
            Case 0
                SouNameCmb2.Top = RSouName_0.Top
                SouNameCmb2.Left = RSouName_0.Left
            Case 1
                SouNameCmb2.Top = RSouName_1.Top
                SouNameCmb2.Left = RSouName_1.Left
            Case 2
                SouNameCmb2.Top = RSouName_2.Top
                SouNameCmb2.Left = RSouName_2.Left
            Case 3
                SouNameCmb2.Top = RSouName_3.Top
                SouNameCmb2.Left = RSouName_3.Left
            Case 4
                SouNameCmb2.Top = RSouName_4.Top
                SouNameCmb2.Left = RSouName_4.Left
            Case 5
                SouNameCmb2.Top = RSouName_5.Top
                SouNameCmb2.Left = RSouName_5.Left
        End Select
        windex2 = index
        SouNameCmb2.Text = Common.UpgradeUtility.ResourcesGetString(9720)
        SouNameCmb2.Visible = True
    End Sub
    ''' <summary>
    ''' Returns 0 when FName is a folder whose matrix\matrix file MatrixRead accepts and whose
    ''' optional misc folder MiscRead accepts. A missing required path, a negative reader result, or
    ''' any runtime error caught by On Error gives -1. flg is passed straight to MatrixRead.
    ''' </summary>
    Private Function ODBBRead(ByVal FName As String, ByVal flg As Integer) As Integer
        Dim F As String

        Dim BrdFile As DataSetLibrary.FilePackage.BoardFile = DataSetLibrary.DataSet.ActiveBoardFile()
        On Error GoTo ODBBReadERR

        If System.IO.Directory.Exists(FName) = False Then
            Return (-1)
        End If

        'matrix
        F = FName & "\matrix"
        If System.IO.Directory.Exists(F) = False Then
            Return (-1)
        End If
        F = F & "\matrix"
        If System.IO.File.Exists(F) = False Then
            Return (-1)
        End If
        If MatrixRead(F, flg) < 0 Then
            Return (-1)
        End If

        'misc
        F = FName & "\misc"
        ' The misc folder is optional: if it is absent, reading continues, but if it is present
        ' and fails to read, the whole read fails.
        If System.IO.Directory.Exists(F) = True Then
            If MiscRead(F) < 0 Then
                Return (-1)
            End If
        End If

        ' Picks a name under the system folder by PCnt: resource 9721 for 1, resource 9722 for 2,
        ' otherwise the count followed by resource 9723, so PCnt 4 gives "4" plus that text.
        F = Common.PathUtility.SYS_DIR
        Select Case PCnt
            Case 1
                F = F & "\" & Common.UpgradeUtility.ResourcesGetString(9721)
            Case 2
                F = F & "\" & Common.UpgradeUtility.ResourcesGetString(9722)
            Case Else
                F = F & "\" & CStr(PCnt) & Common.UpgradeUtility.ResourcesGetString(9723)
        End Select

        Return (0)
ODBBReadERR:
        Return (-1)
    End Function
    '指定された\feature\layerデータがあるかのチェック
    Private Function FeatureChk(ByVal FName As String, Optional ByVal sw As Short = 0) As Integer
        Dim ret As Integer

        ret = 0
        If System.IO.Directory.Exists(FName) = True Then
            If sw <> 9 Then
                If System.IO.File.Exists(FName & "\features") = True Then
                    ret = 1
                ElseIf System.IO.File.Exists(FName & "\features.z") = True Then
                    ret = 1
                End If
            Else
                If System.IO.File.Exists(FName & "\components") = True Then
                    ret = 1
                ElseIf System.IO.File.Exists(FName & "\components.z") = True Then
                    ret = 1
                End If
            End If
        End If
        Return (ret)

    End Function
    '指定された\feature\layerデータがあるかのチェック
    Private Function FeatureChk2(ByVal MName As String, ByVal sw As Short, Optional ByVal FName As String = "") As Integer
        Dim ret As Integer
        '同じ基板の各stepでチェック
        If SelectStep.Length = 0 Then Return (0)
        Dim lpath = Common.FileUtility.GetFilePathNY(MName)
        lpath = Common.FileUtility.GetFilePath(lpath)
        lpath = lpath & "steps\" & SelectStep & "\layers\" & FName
        lpath = LCase(lpath)
        ret = 0
        If sw <> 9 Then
            If System.IO.File.Exists(lpath & "\features") = True Then
                ret = 1
            ElseIf System.IO.File.Exists(lpath & "\features.z") = True Then
                ret = 1
            End If
        Else
            If System.IO.File.Exists(lpath & "\components") = True Then
                ret = 1
            ElseIf System.IO.File.Exists(lpath & "\components.z") = True Then
                ret = 1
            End If
        End If
        Return (ret)
    End Function
    ''' <summary>
    ''' Clears the grids and check boxes, then lists the layer, drill and rout entries that have
    ''' data under step FName of the job at InFld.Text. Returns 0, or -1 when the step folder is
    ''' missing, the user cancels the layer-count prompt, or a runtime error occurs. Controls
    ''' cleared before the failure stay cleared.
    ''' </summary>
    Private Function StepRead(ByVal FName As String) As Integer
        Dim Lex As String
        Dim lyr As Integer, F As String
        Dim lno, lcnt As Integer
        Dim ln As Integer

        On Error GoTo StepReadERR

        BoardCB.Enabled = False
        BoardCB.Checked = False
        GaikeiSouNameCmb.Enabled = False
        CompCB.Enabled = False
        CompCB.Checked = False
        CompPlnCmb.Enabled = False
        LayerCB.Enabled = False
        LayerCB.Checked = False
        ' Clears all six display rows of every grid so rows from a previously read step do not
        ' remain.
        For lno = 0 To 5 Step 1
            Set_Layer_CB(lno, False)
            Set_Layer_Name(lno, "")
            Set_Layer_Attr(lno, -1)
            Set_Layer_Poj(lno, 0)
            Set_SouName(lno, "")
            Set_DLayer_CB(lno, False)
            Set_DLayerName(lno, "")
            Set_Thr(lno, "")
            Set_RLayer_CB(lno, False)
            Set_RLayerName(lno, "")
            Set_Rout(lno, "")
        Next
        RoutCB.Enabled = False
        RoutCB.Checked = False
        '\steps\name\layers

        F = InFld.Text & "\steps\" & FName
        If System.IO.Directory.Exists(F) = False Then
            Return (-1)
        End If
        ' A step without a layers folder still succeeds, and only the netlist check runs.
        If System.IO.Directory.Exists(F & "\layers") = True Then
            F = F & "\layers\"
            '-------- layers -----
            lcnt = 0
            For lyr = 0 To LayerCnt - 1 Step 1
                If FeatureChk(F & LayerData(lyr).Name, LayerData(lyr).Attr) <> 0 Then
                    ' Found layers with these attributes get Flg 1; found layers with other
                    ' attributes are listed but their Flg is left alone. Nothing here sets Flg
                    ' back to 0, so flags from an earlier read persist.
                    Select Case LayerData(lyr).Attr
                        Case 0, 1, 2, 3, 4, 5, 8, 9
                            LayerData(lyr).Flg = 1
                    End Select
                    ' Rows are filled in the order the layers are found, with lcnt as the row
                    ' index.
                    Set_Layer_CB(lcnt, True)
                    Set_Layer_Name(lcnt, LayerData(lyr).Name)
                    Set_Layer_Attr(lcnt, LayerData(lyr).Attr)
                    Set_Layer_Poj(lcnt, LayerData(lyr).Poj)
                    lcnt = lcnt + 1
                End If
            Next
            If lcnt <> 0 Then
                If lcnt Mod 2 > 0 Then
                    lcnt = lcnt + 1
                End If
                ' This check runs only when a board file name is set and at least one layer was
                ' found. With PL_TBL(0).PNo 5, PCnt 4 passes silently and PCnt 6 prompts. Choosing
                ' Cancel returns -1 and leaves LayerCB unchecked.
                If DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME.Length > 0 Then
                    Dim Pltbl As Common.P_TBL_MODULE.P_TBL = DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(0)
                    If Pltbl.PNo - 1 <> PCnt Then
                        If MsgBox(Common.UpgradeUtility.ResourcesGetString(9724), MsgBoxStyle.OkCancel, Common.UpgradeUtility.ResourcesGetString(8206)) = MsgBoxResult.Cancel Then
                            Return (-1)
                        End If
                    End If

                End If
                LayerCB.Checked = True
                LayerCB.Enabled = True
            End If
            ' The component controls are enabled whenever CompFlg is positive, whether or not any
            ' layer was found, and the first plane entry is selected.
            If CompFlg > 0 Then
                If CompCB.Enabled = False Then
                    CompCB.Enabled = True
                End If
                CompCB.Checked = True
                If CompPlnCmb.Enabled = False Then
                    CompPlnCmb.Enabled = True
                End If
                CompPlnCmb.SelectedIndex = 0
            End If
            '-------- drill -----
            lcnt = 0
            ' Every drill entry with features gets Flg 1, but only the first six are shown; lcnt
            ' keeps counting past six.
            For lyr = 0 To DrillCnt - 1 Step 1
                If FeatureChk(F & DrillData(lyr).Name) <> 0 Then
                    DrillData(lyr).Flg = 1
                    If lcnt < 6 Then
                        Set_DLayer_CB(lcnt, True)
                        Set_DLayerName(lcnt, DrillData(lyr).Name)
                        Lex = ""
                        ' Pcnv(0).PNo holds the number of entries in Pcnv(1..n). With Lno 1 and
                        ' Lno2 4 both present the span reads "1 - 4"; with only Lno2 it reads "4";
                        ' with only Lno it reads "1 - "; with neither it is empty.
                        For ln = 1 To DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(0).PNo
                            If DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(ln).PNo = DrillData(lyr).Lno Then
                                Lex = CStr(DrillData(lyr).Lno) & " - "
                                Exit For
                            End If
                        Next
                        For ln = 1 To DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(0).PNo
                            If DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(ln).PNo = DrillData(lyr).Lno2 Then
                                Lex = Lex & CStr(DrillData(lyr).Lno2)
                                Exit For
                            End If
                        Next
                        Set_Thr(lcnt, Lex)
                    End If
                    lcnt = lcnt + 1
                End If
            Next
            ' The drill check box follows DrillCnt, not the number of drill layers actually found;
            ' the rout check box below works the same way.
            If DrillCnt <> 0 Then
                DrillCb.Checked = True
                DrillCb.Enabled = True
            End If
            '-------- rout -----
            lcnt = 0
            For lyr = 0 To RoutCnt - 1 Step 1
                If FeatureChk(F & RoutData(lyr).Name) <> 0 Then
                    RoutData(lyr).Flg = 1
                    If lcnt < 6 Then
                        Set_RLayer_CB(lcnt, True)
                        Set_RLayerName(lcnt, RoutData(lyr).Name)
                        ' Rout spans are not checked against Pcnv and always read "Lno - Lno2",
                        ' for example "1 - 2".
                        Lex = CStr(RoutData(lyr).Lno) & " - " & CStr(RoutData(lyr).Lno2)
                        Set_Rout(lcnt, Lex)
                    End If
                    lcnt = lcnt + 1
                End If
            Next
            If RoutCnt <> 0 Then
                RoutCB.Checked = True
                RoutCB.Enabled = True
            End If
        End If
        'netlists
        If System.IO.File.Exists(InFld.Text & "\steps\" & FName & "\netlists\cadnet\netlist") = True Then
            NetCb.Checked = True
        Else
            NetCb.Checked = False
        End If
        Return (0)
StepReadERR:

        Return (-1)

    End Function

    ''' <summary>
    ''' Appends net records to the active board file's Nets. It returns 0 on success or when there
    ''' is nothing to do, and -1 on a runtime error; records added before the error stay in Nets.
    ''' </summary>
    Private Function MakeNet() As Integer
        Dim NETPARA As Common.NETPARA_MODULE.NETPARA
        Dim i, lno, fno, key, knd, lcnt As Integer
        Dim TLayer As Short
        Dim CmpIDC As Integer
        On Error GoTo MakeNetErr

        ' The product is zero when any of the three counts is zero, and then no records are built.
        i = NetCnt * SntCnt * FidCnt
        If i = 0 Then
            Return (0)
        End If

        For fno = 0 To NetCnt - 1 Step 1

            ' For each net, only the first SntTbl entry whose NID equals the net index is
            ' processed; the Exit For at the end of the branch stops the scan.
            For key = 0 To SntCnt - 1 Step 1
                If SntTbl(key).NID = fno Then

                    NETPARA.Initialize()

                    NETPARA.SFLG = 1
                    NETPARA.SIG_String = NetName(fno)
                    '---------TOP-------
                    If SntTbl(key).Tb = 0 Then
                        ' CmpData(0).ID holds the entry count. The matching position is kept in
                        ' CmpIDC for the PkgID lookup of the pins.
                        For lno = 1 To CmpData(0).ID Step 1
                            If CmpData(lno).ID = SntTbl(key).Cmp Then
                                NETPARA.ref_String = CmpData(lno).Name

                                ' TSYU starts at -1. It becomes 0 if any FidTbl row of the
                                ' component has Kind 2. Otherwise it becomes the Lno of the first
                                ' Attr 0 or 1 layer named by a Kind 0 row. For example, a Kind 0
                                ' row naming a layer with Attr 1 and Lno 3 gives 3; with Attr 2 it
                                ' stays -1 and the search goes on.
                                TLayer = -1

                                '"FID 0R +"の対応
                                For knd = 0 To FidCnt - 1 Step 1
                                    If SntTbl(key).Cmp = FidTbl(knd).Cmp AndAlso FidTbl(knd).Kind = 2 Then
                                        TLayer = 0
                                        Exit For
                                    End If
                                Next
                                If TLayer <> 0 Then
                                    For knd = 0 To FidCnt - 1 Step 1
                                        If SntTbl(key).Cmp = FidTbl(knd).Cmp Then
                                            If FidTbl(knd).Kind = 0 Then
                                                For lcnt = 0 To LayerCnt - 1 Step 1
                                                    If LayerData(lcnt).Name = LayerName(FidTbl(knd).Layer) Then
                                                        If LayerData(lcnt).Attr = 0 Or LayerData(lcnt).Attr = 1 Then
                                                            TLayer = LayerData(lcnt).Lno
                                                        End If
                                                        ' The layer loop stops at the first name match,
                                                        ' whether or not that layer's Attr qualified.
                                                        Exit For
                                                    End If
                                                    If TLayer > 0 Then
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            If TLayer > 0 Then Exit For
                                        End If
                                    Next
                                End If
                                NETPARA.TSYU = TLayer
                                CmpIDC = lno
                                Exit For
                            End If
                        Next

                        ' Finds the component's first TopData row and takes the following rows
                        ' while CmpID stays the same. For example, rows 5 to 7 for component 12
                        ' followed by another component in row 8 give three records; rows of the
                        ' component that appear later are not reached.
                        For lno = 1 To TopData(0).PinNo Step 1
                            If TopData(lno).CmpID = SntTbl(key).Cmp Then
                                For knd = lno To TopData(0).PinNo Step 1
                                    If TopData(knd).CmpID <> SntTbl(key).Cmp Then
                                        Exit For
                                    End If
                                    NETPARA.X = TopData(knd).X
                                    NETPARA.Y = TopData(knd).Y
                                    ' The pin name comes from the PinTbl row whose package id and
                                    ' pin number both match.
                                    For lcnt = 0 To PinCnt - 1 Step 1
                                        '固定されたＮｏ．から、CmpData(lno).pkgidに変更
                                        If CmpData(CmpIDC).PkgID = PinTbl(lcnt).cmpid And PinTbl(lcnt).pinid = TopData(knd).PinNo Then
                                            NETPARA.TAN_String = PinTbl(lcnt).Name
                                            Exit For
                                        End If
                                    Next
                                    ' One record is added per pin, all carrying the same signal
                                    ' name, reference and TSYU.
                                    DataSetLibrary.DataSet.ActiveBoardFile().Nets.Add(NETPARA)

                                Next
                                Exit For
                            End If
                        Next

                    Else '--------------BOT--------------
                        ' Mirror of the top-side component and TSYU lookup, using CmpData2.
                        For lno = 1 To CmpData2(0).ID Step 1
                            If CmpData2(lno).ID = SntTbl(key).Cmp Then
                                NETPARA.ref_String = CmpData2(lno).Name

                                TLayer = -1

                                '"FID 0R +"の対応
                                For knd = 0 To FidCnt - 1 Step 1
                                    If SntTbl(key).Cmp = FidTbl(knd).Cmp AndAlso FidTbl(knd).Kind = 2 Then
                                        TLayer = 0
                                        Exit For
                                    End If
                                Next
                                If TLayer <> 0 Then
                                    For knd = 0 To FidCnt - 1 Step 1
                                        If SntTbl(key).Cmp = FidTbl(knd).Cmp Then
                                            If FidTbl(knd).Kind = 0 Then
                                                For lcnt = 0 To LayerCnt - 1 Step 1
                                                    If LayerData(lcnt).Name = LayerName(FidTbl(knd).Layer) Then
                                                        If LayerData(lcnt).Attr = 0 Or LayerData(lcnt).Attr = 1 Then
                                                            TLayer = LayerData(lcnt).Lno
                                                        End If
                                                        Exit For
                                                    End If
                                                    If TLayer > 0 Then
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            If TLayer > 0 Then Exit For
                                        End If
                                    Next
                                End If
                                NETPARA.TSYU = TLayer
                                CmpIDC = lno

                                Exit For
                            End If
                        Next
                        ' Mirror of the top-side pin walk, using TopData2, with the same
                        ' contiguous-row rule.
                        For lno = 1 To TopData2(0).PinNo Step 1
                            If TopData2(lno).CmpID = SntTbl(key).Cmp Then
                                For knd = lno To TopData2(0).PinNo Step 1
                                    If TopData2(knd).CmpID <> SntTbl(key).Cmp Then
                                        Exit For
                                    End If
                                    NETPARA.X = TopData2(knd).X
                                    NETPARA.Y = TopData2(knd).Y
                                    For lcnt = 0 To PinCnt - 1 Step 1
                                        '固定されたＮｏ．から、CmpData2(lno).pkgidに変更
                                        If CmpData2(CmpIDC).PkgID = PinTbl(lcnt).cmpid And PinTbl(lcnt).pinid = TopData2(knd).PinNo Then

                                            NETPARA.TAN_String = PinTbl(lcnt).Name

                                            Exit For
                                        End If
                                    Next
                                    DataSetLibrary.DataSet.ActiveBoardFile().Nets.Add(NETPARA)

                                Next
                                Exit For
                            End If
                        Next

                    End If
                    Exit For
                End If
            Next
        Next
        Return (0)
MakeNetErr:
        Return (-1)
    End Function
#End Region

End Class
