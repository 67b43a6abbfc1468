' Checks the active board's element table layer by layer, writes each finding to Error.txt and, in
' its correcting mode, writes repairs straight back into the board data. The module-level
' Check_Pcb builds a CheckPcb over the active board file and returns its result. The class method
' first repairs the back-links between record blocks and opens the report. It then passes a long
' list of ByRef working variables to Check_Pcb_Bord, which walks every used layer and checks each
' live element's identifier, layer, type, D-code, sequence marker (RID) and geometry. Every logged
' finding raises a shared flag that becomes the Boolean result, and Get_Type only supplies type
' names for the messages.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Common

Module CHECK_PCB_MODULE

    ''' <summary>
    ''' Returns True when the board pass logged at least one finding. TempCHK is handed on by
    ''' reference, and the class method sets the caller's variable to 0.
    ''' </summary>
    Public Function Check_Pcb(Optional ByRef TempCHK As Short = 0) As Boolean
        ' A new checker is built on every call, so the bounds its constructor reads always come
        ' from the board that is active at that moment.
        Dim pcbCheck As New CheckPcb(DataSetLibrary.DataSet.ActiveBoardFile)
        Return pcbCheck.Check_Pcb(TempCHK)
    End Function

    ''' <summary>
    ''' Holds the board being checked, two bounds taken from its first Bfix entry, and display
    ''' strings read from resources once per checker rather than once per message.
    ''' </summary>
    Public Class CheckPcb

        ''' <summary>
        ''' The board whose Tfix index and Tfdt records Check_Pcb_Bord reads and, in correcting
        ''' mode, rewrites.
        ''' </summary>
        Dim _file As DataSetLibrary.FilePackage.BoardFile

        ''' <summary>
        ''' Bounds the Cid values of type-17 elements. Play_P gets slots 0 to _CixEnd - 1, and a Cid
        ''' of 0 or of at least _CixEnd is reported and the element deleted.
        ''' </summary>
        Dim _CixEnd As Integer
        ''' <summary>
        ''' Limit for BF_IX(Cid).SP(...): a type-17 element whose referenced start position is at or
        ''' beyond this value is reported and deleted.
        ''' </summary>
        Dim _CdtEnd As Integer

        ''' <summary>
        ''' Placed before the element index at the end of many report lines.
        ''' </summary>
        Dim String1184 As String = UpgradeUtility.ResourcesGetString(1184)
        ''' <summary>
        ''' String1219 is appended to a type-17 element's text on layer 270, and String1220 is
        ''' appended on any other layer.
        ''' </summary>
        Dim String1219 As String = UpgradeUtility.ResourcesGetString(1219)
        Dim String1220 As String = UpgradeUtility.ResourcesGetString(1220)
        Dim String4088 As String = UpgradeUtility.ResourcesGetString(4088)
        Dim String7315 As String = UpgradeUtility.ResourcesGetString(7315)
        Dim String7316 As String = UpgradeUtility.ResourcesGetString(7316)
        Dim String7317 As String = UpgradeUtility.ResourcesGetString(7317)
        Dim String7318 As String = UpgradeUtility.ResourcesGetString(7318)
        ''' <summary>
        ''' Returned by Get_Type. The number in each name matches the type code, not the resource
        ''' id.
        ''' </summary>
        Dim StringType1 As String = UpgradeUtility.ResourcesGetString(5307)
        Dim StringType2 As String = UpgradeUtility.ResourcesGetString(2398)
        Dim StringType3 As String = UpgradeUtility.ResourcesGetString(3514)
        Dim StringType4 As String = UpgradeUtility.ResourcesGetString(3548)
        Dim StringType5 As String = UpgradeUtility.ResourcesGetString(3550)
        Dim StringType6 As String = UpgradeUtility.ResourcesGetString(4846)
        Dim StringType7 As String = UpgradeUtility.ResourcesGetString(4848)
        Dim StringType9 As String = UpgradeUtility.ResourcesGetString(5991)
        Dim StringType10 As String = UpgradeUtility.ResourcesGetString(6006)
        Dim StringType11 As String = UpgradeUtility.ResourcesGetString(2044)
        Dim StringType12 As String = UpgradeUtility.ResourcesGetString(6504)
        Dim StringType13 As String = UpgradeUtility.ResourcesGetString(2757)
        Dim StringType17 As String = UpgradeUtility.ResourcesGetString(6470)

        Dim AptChk2() As Short
        Dim AptChk2_NM() As String

        ''' <summary>
        ''' Stores the board and reads both bounds from the first Bfix entry. CInt rounds SP(0) and
        ''' EP(0) to Integer, and both values must fit that range.
        ''' </summary>
        Public Sub New(ByVal myFile As DataSetLibrary.FilePackage.BoardFile)
            _file = myFile
            _CixEnd = CInt(myFile.Bfix.GetAt(0).SP(0))
            _CdtEnd = CInt(myFile.Bfix.GetAt(0).EP(0))
        End Sub

        ''' <summary>
        ''' Runs the whole check in correcting mode. It repairs block back-links, writes the report
        ''' header, calls Check_Pcb_Bord, closes the report, shrinks the working arrays and returns
        ''' True if any finding was logged. Only in that case does it call UNDO_Reset. A runtime
        ''' error is shown in a message box, and execution continues with the statement after the
        ''' one that failed.
        ''' </summary>
        Public Function Check_Pcb(Optional ByRef TempCHK As Short = 0) As Boolean
            ' Many of these locals exist only to be passed ByRef to Check_Pcb_Bord. A_lay_P
            ' arrives there as ALay, the replacement layer for out-of-range type-1 elements on
            ' layer 273. Kstack is the replacement D-code for type-13 elements, and Errflg arrives
            ' as KakuDcd.
            Dim A_lay_P, B_lay_P, Errflg, Kstack As Short
            Dim Dsize() As Single = {}
            Dim Dsize2() As Single = {}
            Dim L1 As Boolean
            Dim Gai_Flg As Byte
            Dim GaiD As Check_GaiDcode
            Dim GaiMinMax As Structures_MODULE.MPnt
            Dim i As Short
            Dim j As Long
            Dim OFinfo As System.IO.FileInfo
            Dim Dummy() As String = {}
            Dim AATCH() As DCAPT_MODULE.DCAPT = {}
            Dim GoukakuList1 As List(Of String)
            Dim GoukakuList2 As List(Of String)
            Dim Ang() As Object
            Dim OutputFileName As String
            Dim Stack() As Byte = {}
            Dim D1() As Byte = {}
            Dim D2() As Byte = {}
            Dim C_F(255) As Byte
            Dim SelLay(320) As Byte
            GaiD.Initialize()
            Dim P_Dmy(255) As Byte
            Dim G_Chcw As New List(Of Short)
            Dim G_Chco As New List(Of Short)
            Dim Play_P() As Short = {}
            GoukakuList1 = New List(Of String)
            GoukakuList2 = New List(Of String)
            ' Check_Pcb_Bord sets slots 1, 3 and 4 when layer 1, 3 or 4 holds an element that
            ' reaches its aperture check. Slots 0 and 2 are not set there.
            Dim L3_Flg(4) As Byte
            Dim chkfile As System.IO.StreamWriter

            ' Setting the caller's flag to 0 makes Check_Pcb_Bord write its corrections into the
            ' board, and it lets the UNDO_Reset branch below run when findings exist.
            TempCHK = 0 'for MEMORY ELECT
            '2015/02/03　処理中にマウスカーソルを変更
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' From here on, any runtime error jumps to check_pcb_Err, which reports it and resumes
            ' after the failing statement.
            On Error GoTo check_pcb_Err

            For i = 0 To 4
                L3_Flg(i) = 0
            Next

            ' First pass over layers 1 to 255. For each live forward link (IID 9), the record just
            ' before the link target, if it is a back-link (IID 10), must point back to the
            ' element before the forward link. Example: TF_DT(199) is IID 9 with R(0) = 501, so
            ' TF_DT(500) must hold R(0) = 198, and any other value there is overwritten with 198.
            For i = 1 To 255
                If DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).flg <> 0 Then
                    j = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).SP
10:                 Do While j < DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).EP

                        Dim Nusi As Long
                        Dim Taba As Long
                        ' Deleted records (flg 0) are stepped over one at a time. Only live IID 9
                        ' records trigger the link repair and the jump.
                        Select Case DataSetLibrary.FilePackage.BoadFileModule.TF_DT(j).flg
                            Case 0
                            Case Else
                                If DataSetLibrary.FilePackage.BoadFileModule.TF_DT(j).IID = 9 Then

                                    ' Nusi is the last element before the forward link, and Taba
                                    ' is the record just ahead of the link target. A backward walk
                                    ' that meets the back-link at Taba jumps straight to Nusi.
                                    Nusi = j - 1
                                    Taba = DataSetLibrary.FilePackage.BoadFileModule.TF_DT(j).R(0) - 1

                                    If DataSetLibrary.FilePackage.BoadFileModule.TF_DT(Taba).IID = 10 Then

                                        If DataSetLibrary.FilePackage.BoadFileModule.TF_DT(Taba).R(0) <> Nusi Then
                                            ' The repair is written through the active board
                                            ' file's Tfdt, while the values checked above are read
                                            ' from TF_DT.
                                            DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.SetR(Taba, 0, CDbl(Nusi))
                                        End If
                                    End If
                                    ' Jumping to R(0) steps past the back-link at Taba, so the
                                    ' walk resumes at the target. Continue Do skips the j + 1
                                    ' step, which would otherwise skip the target itself.
                                    j = DataSetLibrary.FilePackage.BoadFileModule.TF_DT(j).R(0)
                                    Continue Do
                                End If
                        End Select

80:                     j = j + 1

                    Loop
                End If

190:        Next

            ' Both lists and the outline flag start empty, because Check_Pcb_Bord receives them by
            ' reference.
            G_Chcw.Clear()
            G_Chco.Clear()
            Gai_Flg = 0

            ' GaiMinMax starts inverted (minimum 9999, maximum -9999), so the first outline point
            ' Check_Pcb_Bord adds replaces both limits.
            GaiMinMax.Min.X = 9999 : GaiMinMax.Min.Y = 9999
            GaiMinMax.Max.X = -9999 : GaiMinMax.Max.Y = -9999

            OutputFileName = PathUtility.PUT_DIR & "Error.txt"
            OFinfo = New System.IO.FileInfo(OutputFileName)
            ' The report is overwritten on each run (append False) and written in code page 932,
            ' Japanese Shift JIS. It opens with a title line carrying SetDate, then the board file
            ' name, each followed by a blank line.
            chkfile = New System.IO.StreamWriter(OutputFileName, False, System.Text.Encoding.GetEncoding(932))
            chkfile.WriteLine(UpgradeUtility.ResourcesGetString(91) & "   " & SetDate)
            chkfile.WriteLine(" ")
            chkfile.WriteLine(UpgradeUtility.ResourcesGetString(275) & DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME)
            chkfile.WriteLine(" ")

            ' L1 is received as the Short parameter Eflg. Because the ByRef argument needs a type
            ' conversion, VB copies the value in and copies it back on return, so any Eflg = 1
            ' inside makes L1 True.
            L1 = False

            ' Arguments map by position: G_Chco becomes LineT, G_Chcw becomes StackT, P_Dmy
            ' becomes SigLay, L1 becomes Eflg, Errflg becomes KakuDcd and Dummy becomes Pname.
            ' Play_P is redimensioned inside. L3_Flg is passed ByVal, but it is an array
            ' reference, so changes to its slots are seen here.
            Check_Pcb_Bord(TempCHK, A_lay_P, B_lay_P, Play_P, G_Chco, G_Chcw, Dsize, Dsize2, P_Dmy, GaiMinMax, Gai_Flg, GaiD, chkfile, L1, Errflg, Stack, D1, D2, Kstack, Dummy, L3_Flg)

            '<<<2009/01/16 終了報告不具合対応　ファイルハンドリングを上位関数へ
            chkfile.Close()
            '>>>2009/01/16 終了報告不具合対応　ファイルハンドリングを上位関数へ

            ReDim Stack(0)
            ' These ReDim calls, with the one above, shrink the working arrays to a single element
            ' each once the pass is over.
            ReDim D1(0)
            ReDim D2(0)
            ReDim Dummy(0)

            ReDim Ang(0)
            ReDim_UTILITY.DoReDim(Of DCAPT_MODULE.DCAPT)(AATCH, 0, False)
            ' The distance arrays and both lists are emptied as well. Nothing after this point
            ' reads them.
            ReDim Dsize(0) : ReDim Dsize2(0)
            G_Chcw.Clear()
            G_Chco.Clear()

            ' True means at least one line was logged, whether or not the data was also corrected.
            ' UNDO_Reset runs only in that case and only when TempCHK is 0.
            If L1 Then
                Check_Pcb = True
                If TempCHK = 0 Then
                    UNDO_Reset()

                End If

            Else
                ' With no finding, the result is False and the undo state is left as it was.
                Check_Pcb = False
            End If
            '2015/02/03　カーソルを元に戻す
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Exit Function keeps the normal path from running into the error handler below.
            Exit Function

' If the error happens before the result is assigned, the function still returns its default,
' False.
check_pcb_Err:
            '2015/02/03　カーソルを元に戻す
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' The default cursor is shown while the modal box is up, and the wait cursor is
            ' restored before Resume Next continues after the failing statement.
            MsgBox("ERR=" & CStr(Err.Number) & " " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(4050))
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Resume Next
        End Function

        ''' <summary>
        ''' Walks layers 1-255 and 270-273, following block links, and checks each live element in a
        ''' fixed order. The checks cover identifier and layer rules per layer range, RID and type
        ''' ranges, D-code ranges and RID sequence state, then per-type geometry, IID-3 layer
        ''' consistency, coordinate ranges, outline extents and aperture use. With TempCHK = 0 many
        ''' findings are also corrected in place. Every logged finding sets Eflg to 1. Locals such
        ''' as RC, ist, Xd/Yd, Tp_On, SAVEDCODE, Out_data, myP, br, Leffx/Leffy and ix carry state
        ''' from one element to the next.
        ''' </summary>
        Private Sub Check_Pcb_Bord(ByRef TempCHK As Short, ByRef ALay As Short, ByRef Blay As Short, ByRef Play_P() As Short, ByRef LineT As List(Of Short), ByRef StackT As List(Of Short), ByRef Dsize() As Single, ByRef Dsize2() As Single, ByRef SigLay() As Byte, ByRef GaiMinMax As Structures_MODULE.MPnt, ByRef Gai_Flg As Byte, ByRef GaiD As Check_GaiDcode, ByRef streamCheck As System.IO.StreamWriter, ByRef Eflg As Short, ByRef KakuDcd As Short, ByRef Stack As Byte(), ByRef D1 As Byte(), ByRef D2 As Byte(), ByRef Kstack As Short, ByRef Pname() As String, ByVal L3_Flg() As Byte)
            Dim Cid As Integer
            Dim rd As Single
            Dim Tp_On As Byte
            Dim SAVEDCODE, myP, O_lay As Short
            Dim ist, ix As Integer
            Dim br As Byte
            Dim Xd, Yd As Double
            Dim CinSp As Integer
            Dim RC As Byte
            Dim cdt_spn As Integer
            Dim Leffx, Leffy As Double
            Dim ATY As DCAPT_MODULE.DCAPT
            Dim kakudo(2) As Double
            Dim DFld, DFldN, DFld1, DFld2 As Structures_MODULE.DataFld
            Dim NowDcd, BefDcd As Single
            Dim DP, Layer, k As Short
            Dim ArcDt As TFDATA_MODULE.TFDATA
            Dim TfIx As TFIndex
            Dim TFDTRead, TFDTRead2 As TFDATA_MODULE.TFDATA
            Dim ChkDt1, ChkDt2 As TFDATA_MODULE.TFDATA
            Dim BfMax As Integer
            Dim PC_SU, P_cnt As Short
            Dim Goukaku2() As String
            Dim Ske, MaxStr As Short
            Dim Out_data(4) As Double
            Dim NextP, SrchP, ChkP1, ChkP2 As Integer
            Dim StrGet_N As String = ""
            Dim err_str As String = ""
            Dim Senbango As String = ""
            Dim CC1() As Short = {}
            Dim Cc_Dmy As Integer
            Dim Vec_X, Vec_Y As Double

            DFld.Initialize()
            DFldN.Initialize()

            On Error GoTo Check_Pcb_Bord_Err

            ' Play_P gets one slot per Cid from 0 to _CixEnd - 1, all cleared. Type-17 elements
            ' mark the Cid they reference with 1, and the caller sees the array through ByRef.
            BfMax = _CixEnd - 1
            ReDim Play_P(BfMax)
            For Layer = 0 To BfMax
                Play_P(Layer) = 0
            Next
            PC_SU = DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(0).PNo - 1
            MaxStr = 200
            BefDcd = 0
            P_cnt = 0
            ReDim Goukaku2(MaxStr)

            ' Layers 256 to 269 are skipped. That leaves layers 1-255, whose elements must be IID
            ' 2, and layers 270-273, which have their own rules below.
            For Layer = 1 To 273
                If Layer > 255 And Layer < 270 Then GoTo NextLayer
                TfIx = _file.Tfix.GetAt(Layer)
                If TfIx.flg = 0 Then GoTo NextLayer

                ' A start or end index outside 0 to TF_IX(0).EP is only logged. The walk below
                ' still uses that range.
                If TfIx.SP < 0 Or TfIx.SP > DataSetLibrary.FilePackage.BoadFileModule.TF_IX(0).EP Then
                    err_str = UpgradeUtility.ResourcesGetString(4198) & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(4480) & Str(TfIx.SP) & UpgradeUtility.ResourcesGetString(1212) & Str(DataSetLibrary.FilePackage.BoadFileModule.TF_IX(0).EP)
                    streamCheck.WriteLine(err_str)
                    Eflg = 1
                End If
                If TfIx.EP < 0 Or TfIx.EP > DataSetLibrary.FilePackage.BoadFileModule.TF_IX(0).EP Then
                    err_str = UpgradeUtility.ResourcesGetString(4198) & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(4479) & Str(TfIx.EP) & UpgradeUtility.ResourcesGetString(1212) & Str(DataSetLibrary.FilePackage.BoadFileModule.TF_IX(0).EP)
                    streamCheck.WriteLine(err_str)
                    Eflg = 1
                End If
                ' An empty layer (SP = EP) skips the element walk but still passes through the
                ' end-of-layer handling at NextLayer.
                If TfIx.SP = TfIx.EP Then GoTo NextLayer

                ' RC is this layer's open-sequence flag. An RID 2 or RID 3 element sets it to 1,
                ' and it stays 1 until an RID 1 or RID 4 element clears it.
                RC = 0
                CinSp = TfIx.SP
                Do While CinSp < TfIx.EP
                    TFDTRead = _file.Tfdt.GetAt(CinSp)
                    ' CinSp Mod 100 gives the record's position in its block of 100. A layer that
                    ' starts at a position ending in 99 must start with a forward link (IID 9). A
                    ' record at a position ending in 00, other than the layer start, must be a
                    ' back-link (IID 10); if it is not, it is logged and skipped without repair.
                    k = CShort(CinSp Mod 100)
                    If k = 99 Then
                        If CinSp = TfIx.SP And Not (TFDTRead.IID = 9) Then
                            err_str = UpgradeUtility.ResourcesGetString(4076) & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(4481) & Str(TFDTRead.IID) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp) & UpgradeUtility.ResourcesGetString(547) & Str(TFDTRead.flg)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                        End If
                    End If
                    If k = 0 Then
                        If Not (CinSp = TfIx.SP) And Not (TFDTRead.IID = 10) Then
                            err_str = UpgradeUtility.ResourcesGetString(4076) & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(4482) & Str(TFDTRead.IID) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp) & UpgradeUtility.ResourcesGetString(547) & Str(TFDTRead.flg)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                            GoTo NextElement
                        End If
                    End If
                    ' A live forward link moves CinSp to its target without the +1 step. A live
                    ' back-link met while walking forward is logged and skipped.
                    If TFDTRead.flg = 0 Then GoTo NextElement
                    If TFDTRead.IID = 9 Then
                        CinSp = TFDTRead.R(0)
                        Continue Do
                    End If
                    If TFDTRead.IID = 10 Then
                        err_str = UpgradeUtility.ResourcesGetString(4076) & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(4478) & Str(CinSp)
                        streamCheck.WriteLine(err_str)
                        Eflg = 1
                        GoTo NextElement
                    End If

                    ' Valid identifiers are 2-6 and 8-13. Any other value is logged and, in
                    ' correcting mode, set to 2, and the element gets no further checks in this
                    ' pass. The two message forms differ only in the resource text used.
                    If TFDTRead.IID < 2 Or TFDTRead.IID = 7 Or TFDTRead.IID > 13 Then
                        If TempCHK <> 0 Then
                            err_str = UpgradeUtility.ResourcesGetString(4094) & Str(TFDTRead.IID) & " [" & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(4477) & Get_Type(TFDTRead.typ)
                        Else
                            err_str = UpgradeUtility.ResourcesGetString(4094) & Str(TFDTRead.IID) & UpgradeUtility.ResourcesGetString(1497) & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(4477) & Get_Type(TFDTRead.typ)
                        End If
                        err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                        streamCheck.WriteLine(err_str)
                        Eflg = 1
                        If TempCHK = 0 Then _file.Tfdt.SetIID(CinSp, 2)
                        GoTo NextElement
                    End If

                    ' On layers 1-255 every element must be IID 2. A mismatch is set to 2 in
                    ' correcting mode, and the element is skipped.
                    If Layer < 256 And Not (TFDTRead.IID = 2) Then
                        If TempCHK <> 0 Then
                            err_str = UpgradeUtility.ResourcesGetString(4094) & Str(TFDTRead.IID) & " [" & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(4477) & Get_Type(TFDTRead.typ)
                        Else
                            err_str = UpgradeUtility.ResourcesGetString(4094) & Str(TFDTRead.IID) & UpgradeUtility.ResourcesGetString(1497) & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(4477) & Get_Type(TFDTRead.typ)
                        End If
                        err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                        streamCheck.WriteLine(err_str)
                        Eflg = 1
                        If TempCHK = 0 Then _file.Tfdt.SetIID(CinSp, 2)
                        GoTo NextElement
                    End If

                    ' Layer 272 requires IID 8, L = 272 and type 13. A wrong IID or type is
                    ' repaired and the element skipped. A wrong L is repaired and checking
                    ' continues.
                    If Layer = 272 Then
                        If TFDTRead.IID <> 8 Then
                            If TempCHK <> 0 Then
                                err_str = UpgradeUtility.ResourcesGetString(4077) & Str(TFDTRead.IID) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                            Else
                                err_str = UpgradeUtility.ResourcesGetString(4077) & Str(TFDTRead.IID) & UpgradeUtility.ResourcesGetString(1490) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                            End If
                            err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                            If TempCHK = 0 Then _file.Tfdt.SetIID(CinSp, 8)
                            GoTo NextElement
                        End If
                        If TFDTRead.L <> 272 Then
                            If TempCHK <> 0 Then
                                err_str = UpgradeUtility.ResourcesGetString(4081) & " LAYER=" & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                            Else
                                err_str = UpgradeUtility.ResourcesGetString(4081) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(4499) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                            End If
                            err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                            If TempCHK = 0 Then _file.Tfdt.SetL(CinSp, 272)
                        End If
                        If TFDTRead.typ <> 13 Then
                            If TempCHK <> 0 Then
                                err_str = UpgradeUtility.ResourcesGetString(4080) & Str(TFDTRead.typ) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                            Else
                                err_str = UpgradeUtility.ResourcesGetString(4080) & Str(TFDTRead.typ) & UpgradeUtility.ResourcesGetString(1488) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                            End If
                            err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                            If TempCHK = 0 Then _file.Tfdt.Settyp(CinSp, 13)
                            GoTo NextElement
                        End If
                    End If

                    ' Layer 273 requires IID 3 and type 1 or 13. In correcting mode, a record with
                    ' L = 0 or type 0 is deleted without a message. Any type other than 1 or 13
                    ' produces two report lines and is skipped without repair.
                    If Layer = 273 Then
                        If TFDTRead.IID <> 3 Then
                            If TempCHK <> 0 Then
                                err_str = UpgradeUtility.ResourcesGetString(4106) & Str(TFDTRead.IID) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                            Else
                                err_str = UpgradeUtility.ResourcesGetString(4106) & Str(TFDTRead.IID) & UpgradeUtility.ResourcesGetString(1489) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                            End If
                            err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                            If TempCHK = 0 Then _file.Tfdt.SetIID(CinSp, 3)
                            GoTo NextElement
                        End If
                        If TFDTRead.L = 0 Or TFDTRead.typ = 0 Then
                            If TempCHK = 0 Then
                                _file.Tfdt.Setflg(CinSp, 0)
                                GoTo NextElement
                            End If
                        End If
                        If Not (TFDTRead.typ = 1) And Not (TFDTRead.typ = 13) Then
                            err_str = UpgradeUtility.ResourcesGetString(4107) & Str(TFDTRead.typ) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                            err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                            err_str = UpgradeUtility.ResourcesGetString(366)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                            GoTo NextElement
                        End If
                        ' A type-1 element on this layer must name a layer from 1 to 255.
                        ' Otherwise, in correcting mode, L is replaced with ALay, the value passed
                        ' in by the caller.
                        If TFDTRead.typ = 1 And (TFDTRead.L < 1 Or TFDTRead.L > 255) Then
                            If TempCHK <> 0 Then
                                err_str = UpgradeUtility.ResourcesGetString(4108) & Str(ALay) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                            Else
                                err_str = UpgradeUtility.ResourcesGetString(4108) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(4502) & Str(ALay) & UpgradeUtility.ResourcesGetString(4491) & Get_Type(TFDTRead.typ)
                            End If
                            err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                            If TempCHK = 0 Then _file.Tfdt.SetL(CinSp, ALay)
                        End If
                        ' Type 13 with RID 1 is only reported, and only in correcting mode.
                        ' Nothing is changed.
                        If TFDTRead.typ = 13 And TFDTRead.RID = 1 And TempCHK = 0 Then
                            err_str = UpgradeUtility.ResourcesGetString(8610)
                            err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                        End If
                        ' A nonzero HZOK on a type-1 element is cleared without a message by
                        ' storing the whole record copy back.
                        If TFDTRead.typ = 1 And Not (TFDTRead.HZOK = 0) Then
                            TFDTRead.HZOK = 0
                            _file.Tfdt.SetAt(CinSp, TFDTRead)
                        End If
                    End If

                    ' For IID 2, an L outside 1-255 is set to the current layer and the element is
                    ' skipped. A valid L that differs from the layer is also set to the layer, but
                    ' checking continues.
                    If TFDTRead.IID = 2 And (TFDTRead.L < 1 Or TFDTRead.L > 255) Then
                        If TempCHK <> 0 Then
                            err_str = UpgradeUtility.ResourcesGetString(4093) & " LAYER=" & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                        Else
                            err_str = UpgradeUtility.ResourcesGetString(4093) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(4498) & Str(Layer) & UpgradeUtility.ResourcesGetString(4490) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                        End If
                        err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                        streamCheck.WriteLine(err_str)
                        Eflg = 1
                        If TempCHK = 0 Then _file.Tfdt.SetL(CinSp, Layer)
                        GoTo NextElement
                    End If
                    If TFDTRead.IID = 2 And Not (TFDTRead.L = Layer) Then
                        If TempCHK <> 0 Then
                            err_str = UpgradeUtility.ResourcesGetString(4092) & "LAYER=" & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                        Else
                            err_str = UpgradeUtility.ResourcesGetString(4092) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(4498) & Str(Layer) & UpgradeUtility.ResourcesGetString(4490) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                        End If
                        err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                        streamCheck.WriteLine(err_str)
                        Eflg = 1
                        If TempCHK = 0 Then _file.Tfdt.SetL(CinSp, Layer)
                    End If

                    ' An RID outside 1-4 is only logged. The sequence logic below then matches
                    ' none of its cases for that element.
                    If TFDTRead.RID < 1 Or TFDTRead.RID > 4 Then
                        err_str = UpgradeUtility.ResourcesGetString(4082) & Str(TFDTRead.RID) & "[" & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(1308) & Get_Type(TFDTRead.typ)
                        err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                        streamCheck.WriteLine(err_str)
                        Eflg = 1
                    End If
                    ' cdt_spn remembers where the current type-9 chain opened (its RID 2 record),
                    ' so the duplicate scan at the chain's RID 4 record knows where to start.
                    If TempCHK = 0 And TFDTRead.typ = 9 And TFDTRead.RID = 2 Then
                        cdt_spn = CinSp
                    End If

                    ' Valid types are 1-7, 9-13 and 17. Others are only logged, and Get_Type names
                    ' them ????.
                    If TFDTRead.typ < 1 Or TFDTRead.typ = 8 Or (TFDTRead.typ > 13 And TFDTRead.typ < 17) Or TFDTRead.typ > 17 Then
                        err_str = UpgradeUtility.ResourcesGetString(4089) & Str(TFDTRead.typ) & "[" & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(1306)
                        err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                        streamCheck.WriteLine(err_str)
                        Eflg = 1
                    End If

                    ' A D-code above 9999 on types 1, 3, 4, 6, 9 or 10 is replaced with
                    ' DC_TBL(1).cd. This write is made in both modes.
                    If TFDTRead.typ = 1 Or TFDTRead.typ = 3 Or TFDTRead.typ = 4 Or TFDTRead.typ = 6 Or TFDTRead.typ = 9 Or TFDTRead.typ = 10 Then
                        If TFDTRead.DCD > 9999 Then
                            err_str = UpgradeUtility.ResourcesGetString(4075) & Str(TFDTRead.DCD) & Str(DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(1).cd) & UpgradeUtility.ResourcesGetString(1225) & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(1309) & Get_Type(TFDTRead.typ)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                            _file.Tfdt.SetDCD(CinSp, DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(1).cd)
                        End If
                    End If

                    ' Every type except 12, 13 and 17 needs a D-code of at least 10. A smaller
                    ' value is replaced with DC_TBL(1).cd in correcting mode.
                    If Not (TFDTRead.typ = 12) And Not (TFDTRead.typ = 13) And Not (TFDTRead.typ = 17) Then
                        If TFDTRead.DCD < 10 Then
                            If TempCHK <> 0 Then
                                err_str = UpgradeUtility.ResourcesGetString(4075) & Str(TFDTRead.DCD) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ)
                            Else
                                err_str = UpgradeUtility.ResourcesGetString(4075) & Str(TFDTRead.DCD) & Str(DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(1).cd) & UpgradeUtility.ResourcesGetString(1225) & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(1309) & Get_Type(TFDTRead.typ)
                            End If
                            err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                            If TempCHK = 0 Then
                                _file.Tfdt.SetDCD(CinSp, DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(1).cd)
                            End If
                        End If
                    End If

                    ' Type 13 needs a D-code from 1 to 9999 and gets Kstack otherwise. A type-13
                    ' element on any layer below 255 is also reported.
                    If TFDTRead.typ = 13 Then
                        If TFDTRead.DCD < 1 Or TFDTRead.DCD > 9999 Then
                            If TempCHK <> 0 Then
                                err_str = UpgradeUtility.ResourcesGetString(4090) & Str(TFDTRead.DCD)
                            Else
                                err_str = UpgradeUtility.ResourcesGetString(4090) & Str(TFDTRead.DCD) & UpgradeUtility.ResourcesGetString(5260) & Str(Kstack) & UpgradeUtility.ResourcesGetString(5259)
                            End If
                            err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                            If TempCHK = 0 Then _file.Tfdt.SetDCD(CinSp, Kstack)
                        End If
                        If Layer < 255 Then
                            err_str = UpgradeUtility.ResourcesGetString(7232) & Trim(Str(Layer)) & UpgradeUtility.ResourcesGetString(7233)
                            err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                        End If
                    End If

                    ' DFld receives the record's packed fields (INO, rno, Cno). Where a branch
                    ' below changes DFld, PUTFIELD_TFDT_BYTE packs it back into a record before
                    ' the record is stored.
                    Declare_Nclstd.GETFIELD_TFDT_BYTE(TFDTRead, DFld)

                    ' RID sequence check: RID 1 is a one-element sequence, 2 opens a sequence, 3
                    ' continues it and 4 closes it, and ist is the last RID 1, 2 or 3 element.
                    ' Example: RID 2 at 100, RID 3 at 101, then RID 1 at 102 finds RC = 1 and ist
                    ' = 101, so 101 is set to RID 4. Had 101 been a second RID 2, 100 would become
                    ' RID 1, or would be deleted if it were type 9.
                    Select Case TFDTRead.RID
                        Case 1, 2
                            If RC <> 0 Then
                                ' The still-open element is read again from TF_DT(ist) to tell a
                                ' lone opener (RID 2) from an unclosed continuation.
                                TFDTRead2 = DataSetLibrary.FilePackage.BoadFileModule.TF_DT(ist)
                                If TFDTRead2.RID = 2 Then
                                    If TempCHK <> 0 Then
                                        err_str = UpgradeUtility.ResourcesGetString(4120) & Str(TFDTRead2.RID) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead2.typ) & UpgradeUtility.ResourcesGetString(533) & Str(Layer)
                                    ElseIf TFDTRead2.typ = 9 Then
                                        err_str = UpgradeUtility.ResourcesGetString(4087) & Get_Type(TFDTRead.typ) & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L)
                                    Else
                                        err_str = UpgradeUtility.ResourcesGetString(4120) & Str(TFDTRead2.RID) & UpgradeUtility.ResourcesGetString(506) & Get_Type(TFDTRead2.typ) & UpgradeUtility.ResourcesGetString(533) & Str(Layer)
                                    End If
                                    err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead2.R(0)) & "," & StringUtility.GDS(TFDTRead2.R(1)) & UpgradeUtility.ResourcesGetString(1181) & Str(Cid) & UpgradeUtility.ResourcesGetString(449) & Str(ist) & ")"
                                    ' In correcting mode a lone type-9 opener is deleted, and a
                                    ' lone opener of any other type becomes a one-element
                                    ' sequence.
                                    If TempCHK = 0 Then
                                        If TFDTRead2.typ = 9 Then
                                            _file.Tfdt.Setflg(ist, 0)
                                        Else
                                            _file.Tfdt.SetRID(ist, 1)
                                        End If
                                    End If
                                Else
                                    If TempCHK <> 0 Then
                                        err_str = UpgradeUtility.ResourcesGetString(4104) & Str(TFDTRead2.RID) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead2.typ) & UpgradeUtility.ResourcesGetString(533) & Str(Layer)
                                    Else
                                        err_str = UpgradeUtility.ResourcesGetString(4104) & Str(TFDTRead2.RID) & UpgradeUtility.ResourcesGetString(573) & Get_Type(TFDTRead2.typ) & UpgradeUtility.ResourcesGetString(533) & Str(Layer)
                                    End If
                                    err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead2.R(0)) & "," & StringUtility.GDS(TFDTRead2.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(ist)
                                    If TempCHK = 0 Then _file.Tfdt.SetRID(ist, 4)
                                End If
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                            End If
                            ' The current element now opens a new sequence (RID 2) or is complete
                            ' on its own (RID 1).
                            If TFDTRead.RID = 2 Then
                                RC = 1
                            Else
                                RC = 0
                            End If
                            ist = CinSp
                        ' An RID 3 with no open sequence is promoted to RID 2 and opens one.
                        ' Otherwise it becomes the new ist.
                        Case 3
                            If RC = 0 Then
                                If TempCHK <> 0 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4084) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ) & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L)
                                Else
                                    err_str = UpgradeUtility.ResourcesGetString(4084) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(617) & Get_Type(TFDTRead.typ) & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L)
                                End If
                                err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                                If TempCHK = 0 Then _file.Tfdt.SetRID(CinSp, 2)
                                RC = 1
                            Else
                                ist = CinSp
                            End If
                        ' An RID 4 with no open sequence is handled by type. Types 5, 7 and 9 are
                        ' logged, deleted in correcting mode and skipped, and any other type is
                        ' set to RID 1.
                        Case 4
                            If RC = 0 Then
                                If TFDTRead.typ = 5 Or TFDTRead.typ = 7 Or TFDTRead.typ = 9 Then
                                    If TempCHK <> 0 Then
                                        err_str = UpgradeUtility.ResourcesGetString(4105) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ) & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L)
                                    Else
                                        err_str = UpgradeUtility.ResourcesGetString(4105) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(498) & Get_Type(TFDTRead.typ) & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L)
                                    End If
                                    err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                                    streamCheck.WriteLine(err_str)
                                    Eflg = 1
                                    If TempCHK = 0 Then _file.Tfdt.Setflg(CinSp, 0)
                                    GoTo NextElement
                                End If
                                If TempCHK <> 0 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4105) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(514) & Get_Type(TFDTRead.typ) & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L)
                                Else
                                    err_str = UpgradeUtility.ResourcesGetString(4105) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(506) & Get_Type(TFDTRead.typ) & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L)
                                    err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                                    _file.Tfdt.SetRID(CinSp, 1)
                                End If
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                                If TempCHK = 0 Then _file.Tfdt.SetRID(CinSp, 1)
                            End If
                            ' Any RID 4 that reaches here closes the sequence.
                            RC = 0
                            ' At the end of a type-9 chain in correcting mode, the chain is
                            ' scanned from cdt_spn. The first record must have a D-code with
                            ' nonzero size, and no two ordinary segments may share both endpoints.
                            If TempCHK = 0 And TFDTRead.typ = 9 Then
                                '直前の有効エレメントを探す
                                SrchP = CinSp - 1
                                ' Walking backwards, deleted records are stepped over, and a
                                ' back-link jumps to the record before its block's forward link.
                                Do
                                    TFDTRead2 = _file.Tfdt.GetAt(SrchP)
                                    If TFDTRead2.flg = 0 Then
                                        SrchP = SrchP - 1
                                    ElseIf TFDTRead2.IID = 10 Then
                                        SrchP = TFDTRead2.R(0)
                                    Else
                                        Exit Do
                                    End If
                                Loop
                                ' The outer scan stops at SrchP, the last live record before this
                                ' RID 4. A forward link met on the way moves ChkP1 to its target,
                                ' and Next continues from there.
                                For ChkP1 = cdt_spn To SrchP
                                    ChkDt1 = _file.Tfdt.GetAt(ChkP1)
                                    Do While ChkDt1.flg <> 0 And ChkDt1.IID = 9
                                        ChkP1 = ChkDt1.R(0)
                                        ChkDt1 = _file.Tfdt.GetAt(ChkP1)
                                    Loop
                                    If ChkDt1.flg <> 0 Then
                                        If ChkP1 = cdt_spn Then
                                            If GLOBAL_Renamed.GetDcode_Size(ChkDt1.DCD) = 0 Then
                                                err_str = UpgradeUtility.ResourcesGetString(4074) & UpgradeUtility.ResourcesGetString(9356) & UpgradeUtility.ResourcesGetString(533) & " " & Str(TFDTRead.L)
                                                err_str = err_str & "　X1，Y1=" & StringUtility.GDS(ChkDt1.R(0)) & "," & StringUtility.GDS(ChkDt1.R(1)) & "　X2，Y2=" & StringUtility.GDS(ChkDt1.R(2)) & "," & StringUtility.GDS(ChkDt1.R(3)) & UpgradeUtility.ResourcesGetString(449) & Str(ChkP1)
                                                streamCheck.WriteLine(err_str)
                                                Eflg = 1
                                            End If
                                        End If
                                        Declare_Nclstd.GETFIELD_TFDT_BYTE(ChkDt1, DFld1)
                                        ' Records with INO(0) = 1 are left out of the comparison.
                                        ' One with INO(1) above 0 ends the whole scan, and one
                                        ' with INO(2) = 1 or a length under 0.001 is not compared.
                                        If DFld1.INO(0) <> 1 Then
                                            If DFld1.INO(1) > 0 Then Exit For
                                            If DFld1.INO(2) <> 1 Then
                                                Vec_X = ChkDt1.R(0) - ChkDt1.R(2)
                                                Vec_Y = ChkDt1.R(1) - ChkDt1.R(3)
                                                If Math.Sqrt(Vec_X * Vec_X + Vec_Y * Vec_Y) < 0.001 Then Continue For
                                                ' Each remaining segment is compared with every
                                                ' later one up to this RID 4, with the same skips. A
                                                ' match needs all four coordinates within 0.001 in
                                                ' the same order, so the same segment stored in the
                                                ' reverse direction is not reported.
                                                For ChkP2 = ChkP1 + 1 To CinSp
                                                    ChkDt2 = _file.Tfdt.GetAt(ChkP2)
                                                    Do While ChkDt2.flg <> 0 And ChkDt2.IID = 9
                                                        ChkP2 = ChkDt2.R(0)
                                                        ChkDt2 = _file.Tfdt.GetAt(ChkP2)
                                                    Loop
                                                    If ChkDt2.flg <> 0 Then
                                                        Declare_Nclstd.GETFIELD_TFDT_BYTE(ChkDt2, DFld2)
                                                        If DFld2.INO(0) <> 1 Then
                                                            If DFld2.INO(1) > 0 Then Exit For
                                                            If DFld2.INO(2) <> 1 Then
                                                                Vec_X = ChkDt2.R(0) - ChkDt2.R(2)
                                                                Vec_Y = ChkDt2.R(1) - ChkDt2.R(3)
                                                                If Math.Sqrt(Vec_X * Vec_X + Vec_Y * Vec_Y) < 0.001 Then Continue For
                                                                If Math.Abs(ChkDt1.R(0) - ChkDt2.R(0)) < 0.001 And Math.Abs(ChkDt1.R(1) - ChkDt2.R(1)) < 0.001 And Math.Abs(ChkDt1.R(2) - ChkDt2.R(2)) < 0.001 And Math.Abs(ChkDt1.R(3) - ChkDt2.R(3)) < 0.001 Then
                                                                    err_str = UpgradeUtility.ResourcesGetString(4074) & UpgradeUtility.ResourcesGetString(9429) & UpgradeUtility.ResourcesGetString(533) & " " & Str(TFDTRead.L)
                                                                    err_str = err_str & "　X1，Y1=" & StringUtility.GDS(ChkDt1.R(0)) & "," & StringUtility.GDS(ChkDt1.R(1)) & "　X2，Y2=" & StringUtility.GDS(ChkDt1.R(2)) & "," & StringUtility.GDS(ChkDt1.R(3)) & UpgradeUtility.ResourcesGetString(449) & Str(ChkP1) & "-" & Str(ChkP2)
                                                                    streamCheck.WriteLine(err_str)
                                                                    Eflg = 1
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                    End Select

                    ' State that only carries across related elements is cleared when the current
                    ' element breaks the run. O_lay clears outside an IID-3 continuation, Tp_On on
                    ' any type other than 6 or 7, and myP on any type other than 9.
                    If TFDTRead.IID <> 3 Then O_lay = 0
                    If TFDTRead.IID = 3 And (TFDTRead.RID = 1 Or TFDTRead.RID = 2) Then O_lay = 0
                    If Not (TFDTRead.typ = 6) And Not (TFDTRead.typ = 7) Then Tp_On = 0
                    If TFDTRead.typ <> 9 Then myP = -1

                    ' Per-type checks. Xd/Yd hold the end point of the previous type 1, 9 or 13
                    ' element, so that a connected element that follows can be snapped to it.
                    Select Case TFDTRead.typ
                        Case 1
                            ' A line that continues a sequence (RID 3 or 4) must start where the
                            ' previous element ended, within 0.0001, or its start is moved there.
                            ' Example: a previous end of (10, 5) and a start of (10.0003, 5)
                            ' differ by 0.0003, so the start becomes (10, 5).
                            If TempCHK = 0 And (TFDTRead.RID = 3 Or TFDTRead.RID = 4) Then
                                If Math.Abs(Xd - TFDTRead.R(0)) > 0.0001 Or Math.Abs(Yd - TFDTRead.R(1)) > 0.0001 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4091) & Str(Layer) & UpgradeUtility.ResourcesGetString(1200) & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                    err_str = err_str & "-> X，Y=" & StringUtility.GDS(Xd) & "," & StringUtility.GDS(Yd) & UpgradeUtility.ResourcesGetString(1203) & Str(CinSp) & ")"
                                    streamCheck.WriteLine(err_str)
                                    Eflg = 1
                                    _file.Tfdt.SetR(CinSp, 0, Xd)
                                    _file.Tfdt.SetR(CinSp, 1, Yd)
                                End If
                            End If
                            Xd = TFDTRead.R(2)
                            Yd = TFDTRead.R(3)
                            ' A one-element line (RID 1) may not carry the INO(0) or INO(1) flag.
                            ' Each set flag is cleared along with rno(4) or rno(6). The record is
                            ' read again before packing, so values already written to the store
                            ' for this index are kept.
                            If TFDTRead.RID = 1 And TempCHK = 0 Then
                                If DFld.INO(0) = 1 Then
                                    DFld.INO(0) = 0
                                    DFld.rno(4) = 0
                                    TFDTRead = _file.Tfdt.GetAt(CinSp)
                                    Declare_Nclstd.PUTFIELD_TFDT_BYTE(TFDTRead, DFld)
                                    _file.Tfdt.SetAt(CinSp, TFDTRead)
                                End If
                                If DFld.INO(1) = 1 Then
                                    DFld.INO(1) = 0
                                    DFld.rno(6) = 0
                                    TFDTRead = _file.Tfdt.GetAt(CinSp)
                                    Declare_Nclstd.PUTFIELD_TFDT_BYTE(TFDTRead, DFld)
                                    _file.Tfdt.SetAt(CinSp, TFDTRead)
                                End If
                            End If
                        Case 2
                        ' Types 3 and 10 must be one-element sequences (RID 1). A record with R(2)
                        ' of 0 or less is deleted without a message, in both modes. For type 3,
                        ' R(2) is also the radius used by the outline extents below.
                        Case 3, 10
                            If TFDTRead.RID <> 1 Then
                                If TFDTRead.typ = 3 Then
                                    StrGet_N = UpgradeUtility.ResourcesGetString(3514)
                                Else
                                    StrGet_N = UpgradeUtility.ResourcesGetString(6006)
                                End If
                                If TempCHK <> 0 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4074) & StrGet_N & UpgradeUtility.ResourcesGetString(2110) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(502) & StringUtility.GDS(TFDTRead.R(2)) & "　 X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                Else
                                    err_str = UpgradeUtility.ResourcesGetString(4074) & StrGet_N & UpgradeUtility.ResourcesGetString(2110) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(507) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(502) & StringUtility.GDS(TFDTRead.R(2)) & "　 X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                End If
                                err_str = err_str & String1184 & Str(CinSp)
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                                If TempCHK = 0 Then _file.Tfdt.SetRID(CinSp, 1)
                            End If
                            If DataSetLibrary.FilePackage.FileLyoutModule.License.MODELNO = 8 And TFDTRead.typ = 3 Then
                                k = TFDTRead.L
                                If k = 6 Or k = 7 Or k = 9 Or k = 48 Or k = 68 Or k = 80 Or k = 81 Then
                                    Cc_Dmy = TFDTRead.DCD
                                End If
                            End If
                            If TFDTRead.R(2) <= 0 Then
                                _file.Tfdt.Setflg(CinSp, 0)
                            End If
                        ' Type 4 must open a sequence (RID 2). R(3) and R(4) are angles in
                        ' radians. A single 2π step brings slightly out-of-range values back, and
                        ' values within 0.0002 of 0 or 2π become 0.
                        Case 4
                            If TFDTRead.RID <> 2 Then
                                If TempCHK <> 0 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4085) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(502) & StringUtility.GDS(TFDTRead.R(2)) & "　 X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                Else
                                    err_str = UpgradeUtility.ResourcesGetString(4085) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(618) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(502) & StringUtility.GDS(TFDTRead.R(2)) & "　 X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                End If
                                err_str = err_str & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                                If TempCHK = 0 Then _file.Tfdt.SetRID(CinSp, 2)
                            End If
                            If TempCHK = 0 Then
                                If TFDTRead.R(3) < 0 Then _file.Tfdt.SetR(CinSp, 3, TFDTRead.R(3) + Math.PI * 2)
                                If TFDTRead.R(3) > Math.PI * 2 Then _file.Tfdt.SetR(CinSp, 3, TFDTRead.R(3) - Math.PI * 2)
                                If TFDTRead.R(4) < 0 Then _file.Tfdt.SetR(CinSp, 4, TFDTRead.R(4) + Math.PI * 2)
                                If TFDTRead.R(4) > Math.PI * 2 Then _file.Tfdt.SetR(CinSp, 4, TFDTRead.R(4) - Math.PI * 2)
                                If Math.Abs(TFDTRead.R(3)) < 0.0002 Or Math.Abs(TFDTRead.R(3) - Math.PI * 2) < 0.0002 Then
                                    _file.Tfdt.SetR(CinSp, 3, 0)
                                End If
                                TFDTRead = _file.Tfdt.GetAt(CinSp)
                                ' Both angles are read again after the writes above and compared
                                ' in degrees.
                                kakudo(0) = TFDTRead.R(3) * 180 / Math.PI
                                If Math.Abs(TFDTRead.R(4)) < 0.0002 Or Math.Abs(TFDTRead.R(4) - Math.PI * 2) < 0.0002 Then
                                    _file.Tfdt.SetR(CinSp, 4, 0)
                                End If
                                TFDTRead = _file.Tfdt.GetAt(CinSp)
                                kakudo(1) = TFDTRead.R(4) * 180 / Math.PI
                                ' An arc whose two angles differ by less than 0.01 degrees, or
                                ' whose R(2) is 0 or less, is deleted. The next live record is
                                ' also deleted if it is type 5, and RC is cleared so the sequence
                                ' counts as closed.
                                If Math.Abs(kakudo(0) - kakudo(1)) < 0.01 Or TFDTRead.R(2) <= 0 Then
                                    _file.Tfdt.Setflg(CinSp, 0)
                                    RC = 0
                                    NextP = CinSp + 1
                                    Do
                                        TFDTRead2 = _file.Tfdt.GetAt(NextP)
                                        If TFDTRead2.flg = 0 Then
                                            NextP = NextP + 1
                                        ElseIf TFDTRead2.IID = 9 Then
                                            NextP = TFDTRead2.R(0)
                                        Else
                                            Exit Do
                                        End If
                                    Loop
                                    If TFDTRead2.typ = 5 Then
                                        _file.Tfdt.Setflg(NextP, 0)
                                    End If
                                End If
                                ' Angles still out of range after the single step are wrapped
                                ' repeatedly. Example: R(3) = -7 is first stepped to about -0.717
                                ' above, and this loop takes it to about 5.566. R(4) = 13 goes to
                                ' 6.717 and then to 0.434.
                                kakudo(0) = TFDTRead.R(3)
                                kakudo(1) = TFDTRead.R(4)
                                If kakudo(0) < 0 Then
                                    Do While Not (kakudo(0) > 0)
                                        kakudo(0) = kakudo(0) + Math.PI * 2
                                    Loop
                                    _file.Tfdt.SetR(CinSp, 3, kakudo(0))
                                    TFDTRead.R(3) = kakudo(0)
                                End If
                                If kakudo(1) < 0 Then
                                    Do While Not (kakudo(1) > 0)
                                        kakudo(1) = kakudo(1) + Math.PI * 2
                                    Loop
                                    _file.Tfdt.SetR(CinSp, 4, kakudo(1))
                                    TFDTRead.R(4) = kakudo(1)
                                End If
                                If kakudo(0) > Math.PI * 2 Then
                                    Do While Not (kakudo(0) < Math.PI * 2)
                                        kakudo(0) = kakudo(0) - Math.PI * 2
                                    Loop
                                    _file.Tfdt.SetR(CinSp, 3, kakudo(0))
                                    TFDTRead.R(3) = kakudo(0)
                                End If
                                If kakudo(1) > Math.PI * 2 Then
                                    Do While Not (kakudo(1) < Math.PI * 2)
                                        kakudo(1) = kakudo(1) - Math.PI * 2
                                    Loop
                                    _file.Tfdt.SetR(CinSp, 4, kakudo(1))
                                    TFDTRead.R(4) = kakudo(1)
                                End If
                                ' Out_data keeps the centre (R(0), R(1)), the radius R(2) and both
                                ' angles for the type-5 record that follows the arc.
                                For DP = 0 To 4
                                    Out_data(DP) = TFDTRead.R(DP)
                                Next
                            End If
                        ' Type 5 must close the sequence (RID 4). In correcting mode its four
                        ' coordinates are recomputed from the preceding arc in Out_data. Example:
                        ' centre (0, 0), radius 2 and angles 0 and π/2 give a start of (2, 0) and
                        ' an end of (0, 2), up to rounding.
                        Case 5
                            If TFDTRead.RID <> 4 Then
                                If TempCHK <> 0 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4086) & Str(TFDTRead.RID) & "," & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(502) & StringUtility.GDS(TFDTRead.R(2)) & "　 X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                Else
                                    err_str = UpgradeUtility.ResourcesGetString(4086) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(574) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(502) & StringUtility.GDS(TFDTRead.R(2)) & "　 X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                End If
                                err_str = err_str & String1184 & Str(CinSp)
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                                If TempCHK = 0 Then _file.Tfdt.SetRID(CinSp, 4)
                            End If
                            If TempCHK = 0 Then
                                _file.Tfdt.SetR(CinSp, 0, Out_data(0) + Out_data(2) * Math.Cos(Out_data(3)))
                                _file.Tfdt.SetR(CinSp, 1, Out_data(1) + Out_data(2) * Math.Sin(Out_data(3)))
                                _file.Tfdt.SetR(CinSp, 2, Out_data(0) + Out_data(2) * Math.Cos(Out_data(4)))
                                _file.Tfdt.SetR(CinSp, 3, Out_data(1) + Out_data(2) * Math.Sin(Out_data(4)))
                            End If
                        ' Type 6 opens a pair with the type-7 record that must follow it. Tp_On
                        ' marks the pair as open, and SAVEDCODE keeps its D-code for that type 7.
                        Case 6
                            Tp_On = 1
                            SAVEDCODE = TFDTRead.DCD
                            If TFDTRead.RID <> 2 Then
                                If TempCHK <> 0 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4101) & Str(TFDTRead.RID) & "," & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L) & "　 X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                Else
                                    err_str = UpgradeUtility.ResourcesGetString(4101) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(619) & Str(TFDTRead.L) & "　 X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                End If
                                err_str = err_str & String1184 & Str(CinSp)
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                                If TempCHK = 0 Then _file.Tfdt.SetRID(CinSp, 2)
                            End If
                            If TempCHK = 0 Then
                                If TFDTRead.R(2) < 0 Then _file.Tfdt.SetR(CinSp, 2, TFDTRead.R(2) + Math.PI * 2)
                                If TFDTRead.R(2) > Math.PI * 2 Then _file.Tfdt.SetR(CinSp, 2, TFDTRead.R(2) - Math.PI * 2)
                                ' Finds the next live record, stepping over deleted ones and
                                ' following forward links, and copies its text up to the first
                                ' null into Senbango for the messages. If that record is not type
                                ' 7, this one is deleted and the pair state cleared.
                                NextP = CinSp + 1
                                Do
                                    TFDTRead2 = _file.Tfdt.GetAt(NextP)
                                    If TFDTRead2.flg = 0 Then
                                        NextP = NextP + 1
                                    ElseIf TFDTRead2.IID = 9 Then
                                        NextP = TFDTRead2.R(0)
                                    Else
                                        Exit Do
                                    End If
                                Loop
                                Declare_Nclstd.GETFIELD_TFDT_BYTE(TFDTRead2, DFldN)
                                Senbango = ""
                                For k = 1 To DFldN.Cno_GetLength()
                                    If Mid(DFldN.Cno_GetString(), k, 1) = vbNullChar Then Exit For
                                    Senbango = Senbango & Mid(DFldN.Cno_GetString(), k, 1)
                                Next
                                If TFDTRead2.typ <> 7 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4102) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(543) & Senbango & "　 X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                    err_str = err_str & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                                    streamCheck.WriteLine(err_str)
                                    Eflg = 1
                                    _file.Tfdt.Setflg(CinSp, 0)
                                    RC = 0
                                    Tp_On = 0
                                End If
                                ' rno(3) and rno(4) must be positive, and rno(5) must be at least
                                ' rd - 0.01. Replacements are 1.5 - rd, 1.2 - rd and rd, where rd
                                ' is the value last read from DC_TBL by the outline check, and 0
                                ' before that. Example: rd = 0.2 and rno(3) = 0 give 1.3.
                                If DFld.rno(3) <= 0 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4098) & Format(DFld.rno(3) + rd, " 0.00##") & " -> " & UpgradeUtility.ResourcesGetString(373) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(543) & Senbango & "　 X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                    err_str = err_str & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                                    streamCheck.WriteLine(err_str)
                                    Eflg = 1
                                    DFld.rno(3) = 1.5 - rd
                                    Declare_Nclstd.PUTFIELD_TFDT_BYTE(TFDTRead, DFld)
                                    _file.Tfdt.SetR(CinSp, 3, DFld.rno(3))
                                End If
                                If DFld.rno(4) <= 0 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4096) & Format(DFld.rno(4) + rd, "0.00##") & " -> " & UpgradeUtility.ResourcesGetString(372) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(543) & Senbango & "　 X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                    err_str = err_str & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                                    streamCheck.WriteLine(err_str)
                                    Eflg = 1
                                    DFld.rno(4) = 1.2 - rd
                                    Declare_Nclstd.PUTFIELD_TFDT_BYTE(TFDTRead, DFld)
                                    _file.Tfdt.SetR(CinSp, 4, DFld.rno(4))
                                End If
                                If DFld.rno(5) - rd < -0.01 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4097) & Format(DFld.rno(5) - rd, " 0.0##") & " -> " & UpgradeUtility.ResourcesGetString(369) & Str(TFDTRead.L) & UpgradeUtility.ResourcesGetString(543) & Senbango & "　 X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                    err_str = err_str & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                                    streamCheck.WriteLine(err_str)
                                    Eflg = 1
                                    DFld.rno(5) = rd
                                    Declare_Nclstd.PUTFIELD_TFDT_BYTE(TFDTRead, DFld)
                                    _file.Tfdt.SetR(CinSp, 5, DFld.rno(5))
                                End If
                                ' R(2) is normalised once more here, and values within 0.0002 of 0
                                ' or 2π are set to 0.
                                If TFDTRead.R(2) < 0 Then _file.Tfdt.SetR(CinSp, 2, TFDTRead.R(2) + Math.PI * 2)
                                If TFDTRead.R(2) > Math.PI * 2 Then _file.Tfdt.SetR(CinSp, 2, TFDTRead.R(2) - Math.PI * 2)
                                If Math.Abs(TFDTRead.R(2)) < 0.0002 Or Math.Abs(TFDTRead.R(2) - Math.PI * 2) < 0.0002 Then
                                    _file.Tfdt.SetR(CinSp, 2, 0)
                                End If
                            End If
                        ' Type 7 is given the last type 6's D-code in both modes and must close
                        ' the pair (RID 4). If Tp_On is 0, meaning no open type 6 directly
                        ' precedes it, its text is reported and the record is deleted. Clearing
                        ' Tp_On afterwards lets each type 6 pair with only one type 7.
                        Case 7
                            _file.Tfdt.SetDCD(CinSp, SAVEDCODE)
                            If TFDTRead.RID <> 4 Then
                                If TempCHK = 1 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4103) & Str(TFDTRead.RID) & "," & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L) & "　 X，Y=" & StringUtility.GDS(DataSetLibrary.FilePackage.BoadFileModule.TF_DT(CinSp - 1).R(0)) & "," & StringUtility.GDS(DataSetLibrary.FilePackage.BoadFileModule.TF_DT(CinSp - 1).R(1))
                                Else
                                    err_str = UpgradeUtility.ResourcesGetString(4103) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(575) & Str(TFDTRead.L) & "　 X，Y=" & StringUtility.GDS(DataSetLibrary.FilePackage.BoadFileModule.TF_DT(CinSp - 1).R(0)) & "," & StringUtility.GDS(DataSetLibrary.FilePackage.BoadFileModule.TF_DT(CinSp - 1).R(1))
                                End If
                                err_str = err_str & String1184 & Str(CinSp)
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                                If TempCHK = 0 Then _file.Tfdt.SetRID(CinSp, 4)
                            End If
                            If Tp_On = 0 Then
                                StrGet_N = ""
                                For k = 1 To Len(DFld.Cno_GetString())
                                    If Mid(DFld.Cno_GetString(), k, 1) = vbNullChar Then Exit For
                                    StrGet_N = StrGet_N & Mid(DFld.Cno_GetString(), k, 1)
                                Next
                                If TempCHK = 1 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4095) & StrGet_N & "] " & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L)
                                Else
                                    err_str = UpgradeUtility.ResourcesGetString(4095) & StrGet_N & UpgradeUtility.ResourcesGetString(1294) & Str(TFDTRead.L)
                                End If
                                err_str = err_str & String1184 & Str(CinSp) & ")"
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                                If TempCHK = 0 Then _file.Tfdt.Setflg(CinSp, 0)
                            End If
                            Tp_On = 0
                        ' Type-9 records form chains split into parts by INO(1). myP is the
                        ' current part number: -1 outside a chain, 0 after the opener and 99 after
                        ' the RID 4. Leffx/Leffy hold the part's first point, Xd/Yd and ix the
                        ' previous record's end and index, and br its INO(0).
                        Case 9
                            ' A type-9 record cannot be a one-element sequence. RID 1 is reported,
                            ' deleted in correcting mode and skipped.
                            If TFDTRead.RID = 1 Then
                                If TempCHK = 1 Then
                                    err_str = Left(UpgradeUtility.ResourcesGetString(4087), Len(UpgradeUtility.ResourcesGetString(4087)) - 15) & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L)
                                Else
                                    err_str = UpgradeUtility.ResourcesGetString(4087) & Get_Type(TFDTRead.typ) & UpgradeUtility.ResourcesGetString(533) & Str(TFDTRead.L)
                                End If
                                err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & "  " & StringUtility.GDS(TFDTRead.R(2)) & "," & StringUtility.GDS(TFDTRead.R(3)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                                If TempCHK = 0 Then _file.Tfdt.Setflg(CinSp, 0)
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                                GoTo NextElement
                            End If
                            If TempCHK = 0 Then
                                ' Within the same part, when both the previous and the current
                                ' record have INO(0) = 0, the current one must start where the
                                ' previous one ended, within 0.001. Otherwise its start is moved
                                ' there.
                                If Not (TFDTRead.RID = 2) And br = 0 And DFld.INO(0) = 0 And myP = DFld.INO(1) Then
                                    If Math.Abs(Xd - TFDTRead.R(0)) > 0.001 Or Math.Abs(Yd - TFDTRead.R(1)) > 0.001 Then
                                        err_str = UpgradeUtility.ResourcesGetString(4091) & Str(Layer) & UpgradeUtility.ResourcesGetString(1200) & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                        err_str = err_str & "-> X，Y=" & StringUtility.GDS(Xd) & "," & StringUtility.GDS(Yd) & UpgradeUtility.ResourcesGetString(1205) & Str(CinSp)
                                        streamCheck.WriteLine(err_str)
                                        Eflg = 1
                                        _file.Tfdt.SetR(CinSp, 0, Xd)
                                        _file.Tfdt.SetR(CinSp, 1, Yd)
                                        TFDTRead.R(0) = Xd
                                        TFDTRead.R(1) = Yd
                                    End If
                                End If
                                ' A part ends at RID 4 or when INO(1) changes. If the previous
                                ' record had INO(0) = 0, the part must close on itself, so the end
                                ' of record ix is moved onto Leffx/Leffy when they differ by more
                                ' than 0.001. Example: a part starting at (0, 0) whose last
                                ' segment ends at (0.002, 0) gets that end set to (0, 0).
                                If TFDTRead.RID = 4 Or (Not (TFDTRead.RID = 2) And Not (myP = DFld.INO(1))) Then
                                    If br = 0 Then
                                        If DFld.INO(0) = 0 And TFDTRead.RID = 4 Then
                                            Xd = TFDTRead.R(2)
                                            Yd = TFDTRead.R(3)
                                            ix = CinSp
                                        End If
                                        If Math.Abs(Leffx - Xd) > 0.001 Or Math.Abs(Leffy - Yd) > 0.001 Then
                                            err_str = UpgradeUtility.ResourcesGetString(4112) & Str(TFDTRead.L) & "　 X0，Y0=" & StringUtility.GDS(Leffx) & "," & StringUtility.GDS(Leffy) & "　 X1，Y1=" & StringUtility.GDS(Xd) & "," & StringUtility.GDS(Yd)
                                            err_str = err_str & "-> X，Y=" & StringUtility.GDS(Leffx) & "," & StringUtility.GDS(Leffy) & UpgradeUtility.ResourcesGetString(1218) & Str(CinSp)
                                            streamCheck.WriteLine(err_str)
                                            Eflg = 1
                                            _file.Tfdt.SetR(ix, 2, Leffx)
                                            _file.Tfdt.SetR(ix, 3, Leffy)
                                        End If
                                    End If
                                End If
                                ' The closing record jumps to the aperture check. It skips the
                                ' state updates after this block and the layer and range checks.
                                If TFDTRead.RID = 4 Then
                                    myP = 99
                                    GoTo SkipCheck
                                End If
                                ' The opening record must have INO(1) = 0. It starts part 0, and
                                ' its start point becomes Leffx/Leffy.
                                If TFDTRead.RID = 2 Then
                                    If DFld.INO(1) <> 0 Then
                                        err_str = UpgradeUtility.ResourcesGetString(4113) & Str(TFDTRead.RID) & UpgradeUtility.ResourcesGetString(600) & Str(DFld.INO(1)) & UpgradeUtility.ResourcesGetString(515) & Get_Type(TFDTRead.typ) & UpgradeUtility.ResourcesGetString(1208) & Str(TFDTRead.L) & "　 X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                        err_str = err_str & " X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & String1184 & Str(CinSp)
                                        streamCheck.WriteLine(err_str)
                                        Eflg = 1
                                    End If
                                    myP = 0
                                    br = CByte(DFld.INO(0))
                                    Leffx = TFDTRead.R(0)
                                    Leffy = TFDTRead.R(1)
                                ElseIf DFld.INO(1) <> myP Then
                                    If br = 0 Then
                                        If Math.Abs(Leffx - DataSetLibrary.FilePackage.BoadFileModule.TF_DT(ix).R(2)) > 0.001 Or Math.Abs(Leffy - DataSetLibrary.FilePackage.BoadFileModule.TF_DT(ix).R(3)) > 0.001 Then
                                            err_str = UpgradeUtility.ResourcesGetString(4112) & Str(DataSetLibrary.FilePackage.BoadFileModule.TF_DT(ix).L) & "　 X，Y=" & StringUtility.GDS(DataSetLibrary.FilePackage.BoadFileModule.TF_DT(ix).R(2)) & "," & StringUtility.GDS(DataSetLibrary.FilePackage.BoadFileModule.TF_DT(ix).R(3))
                                            err_str = err_str & "-> X，Y=" & StringUtility.GDS(Leffx) & "," & StringUtility.GDS(Leffy) & UpgradeUtility.ResourcesGetString(1218) & Str(ix)
                                            streamCheck.WriteLine(err_str)
                                            Eflg = 1
                                            _file.Tfdt.SetR(ix, 2, Leffx)
                                            _file.Tfdt.SetR(ix, 3, Leffy)
                                        End If
                                    End If
                                    myP = CShort(DFld.INO(1))
                                    Leffx = TFDTRead.R(0)
                                    Leffy = TFDTRead.R(1)
                                ElseIf DFld.INO(0) = 0 Then
                                    If Math.Abs(Xd - TFDTRead.R(0)) > 0.001 Or Math.Abs(Yd - TFDTRead.R(1)) > 0.001 Then
                                        err_str = UpgradeUtility.ResourcesGetString(4091) & Str(Layer) & UpgradeUtility.ResourcesGetString(1200) & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                        err_str = err_str & "-> X，Y=" & StringUtility.GDS(Xd) & "," & StringUtility.GDS(Yd) & UpgradeUtility.ResourcesGetString(1205) & Str(CinSp)
                                        streamCheck.WriteLine(err_str)
                                        Eflg = 1
                                        _file.Tfdt.SetR(CinSp, 0, Xd)
                                        _file.Tfdt.SetR(CinSp, 1, Yd)
                                    End If
                                End If
                            End If
                            ' These updates run in both modes, but only for records that did not
                            ' leave through the RID 1 or RID 4 exits above.
                            br = CByte(DFld.INO(0))
                            Xd = TFDTRead.R(2)
                            Yd = TFDTRead.R(3)
                            ix = CinSp
                        Case 11
                        Case 12
                        ' Type 13 needs a D-code from 1 to 9999 and gets Kstack otherwise. In
                        ' correcting mode, INO(0) below 1 becomes 1 and INO(1) is capped at
                        ' PL_TBL(0).PNo - 1. After packing, only R(2) of the record copy is
                        ' written to the store. The element's position becomes Xd/Yd.
                        Case 13
                            Cc_Dmy = TFDTRead.DCD
                            If Cc_Dmy < 1 Or Cc_Dmy > 9999 Then
                                If TempCHK = 1 Then
                                    err_str = UpgradeUtility.ResourcesGetString(4079) & Str(Cc_Dmy) & " X,Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                Else
                                    err_str = UpgradeUtility.ResourcesGetString(4079) & Str(Cc_Dmy) & "　->" & Str(Kstack) & UpgradeUtility.ResourcesGetString(1447) & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                End If
                                err_str = err_str & String1184 & Str(CinSp)
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                                If TempCHK = 0 Then _file.Tfdt.SetDCD(CinSp, Kstack)
                            End If
                            If TempCHK <> 0 Then Exit Select
                            If DFld.INO(0) < 1 Then
                                err_str = UpgradeUtility.ResourcesGetString(7254) & Str(DFld.INO(0)) & "  " & UpgradeUtility.ResourcesGetString(7255) & " X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                err_str = err_str & String1184 & Str(CinSp)
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                                DFld.INO(0) = 1
                                Declare_Nclstd.PUTFIELD_TFDT_BYTE(TFDTRead, DFld)
                                _file.Tfdt.SetR(CinSp, 2, TFDTRead.R(2))
                            End If
                            If DFld.INO(1) > DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(0).PNo - 1 Then
                                err_str = UpgradeUtility.ResourcesGetString(7256) & Str(DFld.INO(1)) & "  " & Str(DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(0).PNo - 1) & UpgradeUtility.ResourcesGetString(7257) & " X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                err_str = err_str & String1184 & Str(CinSp)
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                                DFld.INO(1) = DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(0).PNo - 1
                                Declare_Nclstd.PUTFIELD_TFDT_BYTE(TFDTRead, DFld)
                                _file.Tfdt.SetR(CinSp, 2, TFDTRead.R(2))
                            End If
                            Xd = TFDTRead.R(0)
                            Yd = TFDTRead.R(1)
                            Cc_Dmy = TFDTRead.DCD
                        ' Type 17 is handled in correcting mode only and references entry Cid,
                        ' read from R(7). A Cid from 0 to _CixEnd - 1 is marked in Play_P. A Cid
                        ' of 0, or of at least _CixEnd, is reported and deleted, so Cid 0 is both
                        ' marked and deleted. Otherwise the element is deleted when BF_IX(Cid).SP
                        ' at index Layer - 270 is at or beyond _CdtEnd.
                        Case 17
                            If TempCHK <> 0 Then Exit Select
                            StrGet_N = ""
                            For k = 1 To Len(DFld.Cno_GetString())
                                If Mid(DFld.Cno_GetString(), k, 1) = vbNullChar Then Exit For
                                StrGet_N = StrGet_N & Mid(DFld.Cno_GetString(), k, 1)
                            Next
                            Cid = CInt(TFDTRead.R(7))
                            If Cid >= 0 And Cid < _CixEnd Then Play_P(Cid) = 1
                            If Cid = 0 Or Cid >= _CixEnd Then
                                If Layer = 270 Then
                                    StrGet_N = StrGet_N & String1219
                                Else
                                    StrGet_N = StrGet_N & String1220
                                End If
                                err_str = UpgradeUtility.ResourcesGetString(4116) & Str(Cid) & UpgradeUtility.ResourcesGetString(511) & StrGet_N & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                err_str = err_str & String1184 & Str(CinSp)
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                                _file.Tfdt.Setflg(CinSp, 0)
                            Else
                                If DataSetLibrary.FilePackage.BoadFileModule.BF_IX(Cid).SP(Layer - 270) >= _CdtEnd Then
                                    If Layer = 270 Then
                                        StrGet_N = StrGet_N & String1219
                                    Else
                                        StrGet_N = StrGet_N & String1220
                                    End If
                                    err_str = UpgradeUtility.ResourcesGetString(4117) & Str(Cid) & UpgradeUtility.ResourcesGetString(511) & StrGet_N & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                    err_str = err_str & String1184 & Str(CinSp)
                                    streamCheck.WriteLine(err_str)
                                    Eflg = 1
                                    _file.Tfdt.Setflg(CinSp, 0)
                                End If
                            End If
                            ' The angle R(2) is normalised like the others, but here it is set to
                            ' 0 within 0.002 of 0 or 2π instead of 0.0002.
                            If TFDTRead.R(2) < 0 Then _file.Tfdt.SetR(CinSp, 2, TFDTRead.R(2) + Math.PI * 2)
                            If TFDTRead.R(2) > Math.PI * 2 Then _file.Tfdt.SetR(CinSp, 2, TFDTRead.R(2) - Math.PI * 2)
                            If Math.Abs(TFDTRead.R(2)) < 0.002 Or Math.Abs(TFDTRead.R(2) - Math.PI * 2) < 0.002 Then
                                _file.Tfdt.SetR(CinSp, 2, 0)
                            End If
                    End Select

                    ' Everything from here to the aperture check runs only in correcting mode.
                    If TempCHK <> 0 Then GoTo NextElement

                    ' Within an IID-3 sequence, all type-1 records must share one layer. The first
                    ' sets O_lay, and a later different L is reported and becomes the new O_lay. A
                    ' type-13 continuation (RID 3) with no type-1 layer recorded yet is reported,
                    ' and type 13 and RID 4 both clear O_lay.
                    If TFDTRead.IID = 3 Then
                        If TFDTRead.RID = 2 Then O_lay = 0
                        Select Case TFDTRead.typ
                            Case 1
                                If O_lay = 0 Then
                                    O_lay = TFDTRead.L
                                ElseIf O_lay <> TFDTRead.L Then
                                    err_str = UpgradeUtility.ResourcesGetString(4109)
                                    err_str = err_str & UpgradeUtility.ResourcesGetString(1201) & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & UpgradeUtility.ResourcesGetString(1215) & StringUtility.GDS(TFDTRead.R(2)) & "," & StringUtility.GDS(TFDTRead.R(3)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                                    streamCheck.WriteLine(err_str)
                                    Eflg = 1
                                    O_lay = TFDTRead.L
                                End If
                                If DataSetLibrary.FilePackage.FileLyoutModule.License.MODELNO = 8 Then
                                    k = TFDTRead.L
                                    If k = 6 Or k = 7 Or k = 9 Or k = 48 Or k = 68 Or k = 80 Or k = 81 Then
                                        Cc_Dmy = TFDTRead.DCD
                                    End If
                                End If
                            Case 13
                                If O_lay = 0 And TFDTRead.RID = 3 Then
                                    err_str = UpgradeUtility.ResourcesGetString(7258) & " X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                    err_str = err_str & String1184 & Str(CinSp)
                                    streamCheck.WriteLine(err_str)
                                    Eflg = 1
                                End If
                                O_lay = 0
                        End Select
                        If TFDTRead.RID = 4 Then O_lay = 0
                    End If

                    ' err_str starts with a prefix naming layer 273 or the other layers, and the
                    ' range checks below append to it. DFld.rno values must lie between -500 and
                    ' 2000. The first pair is checked for all types except 4 and 7, and the second
                    ' pair for type 1 and for type 9 with INO(0) = 0.
                    If Layer = 273 Then
                        StrGet_N = UpgradeUtility.ResourcesGetString(5517)
                    Else
                        StrGet_N = UpgradeUtility.ResourcesGetString(4464)
                    End If
                    err_str = UpgradeUtility.ResourcesGetString(4038) & StrGet_N
                    If Not (DataSetLibrary.FilePackage.BoadFileModule.TF_DT(CinSp).typ = 4) And Not (DataSetLibrary.FilePackage.BoadFileModule.TF_DT(CinSp).typ = 7) Then
                        If DFld.rno(0) < -500 Or DFld.rno(0) > 2000 Or DFld.rno(1) < -500 Or DFld.rno(1) > 2000 Then
                            err_str = err_str & UpgradeUtility.ResourcesGetString(2140) & UpgradeUtility.ResourcesGetString(515) & Get_Type(TFDTRead.typ) & UpgradeUtility.ResourcesGetString(533) & CStr(TFDTRead.L)
                            err_str = err_str & UpgradeUtility.ResourcesGetString(1202) & StringUtility.GDS(DFld.rno(0)) & "," & StringUtility.GDS(DFld.rno(1)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                        End If
                    End If
                    If TFDTRead.typ = 1 Then
                        If DFld.rno(2) < -500 Or DFld.rno(2) > 2000 Or DFld.rno(3) < -500 Or DFld.rno(3) > 2000 Then
                            err_str = err_str & UpgradeUtility.ResourcesGetString(2141) & UpgradeUtility.ResourcesGetString(515) & Get_Type(DataSetLibrary.FilePackage.BoadFileModule.TF_DT(ist).typ) & UpgradeUtility.ResourcesGetString(533) & CStr(TFDTRead.L)
                            err_str = err_str & UpgradeUtility.ResourcesGetString(1216) & StringUtility.GDS(DFld.rno(2)) & "," & StringUtility.GDS(DFld.rno(3)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                        End If
                    End If
                    If TFDTRead.typ = 9 And DFld.INO(0) = 0 Then
                        If DFld.rno(2) < -500 Or DFld.rno(2) > 2000 Or DFld.rno(3) < -500 Or DFld.rno(3) > 2000 Then
                            err_str = err_str & UpgradeUtility.ResourcesGetString(2142) & UpgradeUtility.ResourcesGetString(515) & Get_Type(DataSetLibrary.FilePackage.BoadFileModule.TF_DT(ist).typ) & UpgradeUtility.ResourcesGetString(533) & CStr(TFDTRead.L)
                            err_str = err_str & UpgradeUtility.ResourcesGetString(1216) & StringUtility.GDS(DFld.rno(2)) & "," & StringUtility.GDS(DFld.rno(3)) & UpgradeUtility.ResourcesGetString(449) & Str(CinSp)
                            streamCheck.WriteLine(err_str)
                            Eflg = 1
                        End If
                    End If

                    '外形の範囲を求める
                    If TFDTRead.L = 4 And TFDTRead.IID = 2 And DataSetLibrary.FilePackage.FileLyoutModule.License.MODELNO = 8 Then
                        ' For model 8, IID-2 elements on layer 4 widen GaiMinMax. A line adds both
                        ' ends and a circle adds its centre plus and minus the radius.
                        If TFDTRead.typ = 1 Then
                            If TFDTRead.R(0) < GaiMinMax.Min.X Then GaiMinMax.Min.X = TFDTRead.R(0)
                            If TFDTRead.R(0) > GaiMinMax.Max.X Then GaiMinMax.Max.X = TFDTRead.R(0)
                            If TFDTRead.R(1) < GaiMinMax.Min.Y Then GaiMinMax.Min.Y = TFDTRead.R(1)
                            If TFDTRead.R(1) > GaiMinMax.Max.Y Then GaiMinMax.Max.Y = TFDTRead.R(1)
                            If TFDTRead.R(2) < GaiMinMax.Min.X Then GaiMinMax.Min.X = TFDTRead.R(2)
                            If TFDTRead.R(2) > GaiMinMax.Max.X Then GaiMinMax.Max.X = TFDTRead.R(2)
                            If TFDTRead.R(3) < GaiMinMax.Min.Y Then GaiMinMax.Min.Y = TFDTRead.R(3)
                            If TFDTRead.R(3) > GaiMinMax.Max.Y Then GaiMinMax.Max.Y = TFDTRead.R(3)
                        End If
                        If TFDTRead.typ = 3 Then
                            If TFDTRead.R(0) - TFDTRead.R(2) < GaiMinMax.Min.X Then GaiMinMax.Min.X = TFDTRead.R(0) - TFDTRead.R(2)
                            If TFDTRead.R(0) + TFDTRead.R(2) > GaiMinMax.Max.X Then GaiMinMax.Max.X = TFDTRead.R(0) + TFDTRead.R(2)
                            If TFDTRead.R(1) - TFDTRead.R(2) < GaiMinMax.Min.Y Then GaiMinMax.Min.Y = TFDTRead.R(1) - TFDTRead.R(2)
                            If TFDTRead.R(1) + TFDTRead.R(2) > GaiMinMax.Max.Y Then GaiMinMax.Max.Y = TFDTRead.R(1) + TFDTRead.R(2)
                        End If
                        ' For an arc, if the start angle exceeds the end angle, 2π is taken off
                        ' the start so the sweep runs upward. Only the start, end and midpoint
                        ' angles are added. Example: a start of 6.109 (350°) and an end of 0.175
                        ' (10°) become -0.175 and 0.175 with midpoint 0, which adds the point at
                        ' angle 0.
                        If TFDTRead.typ = 4 Then
                            kakudo(0) = TFDTRead.R(3)
                            kakudo(1) = TFDTRead.R(4)
                            If kakudo(0) > kakudo(1) Then
                                kakudo(0) = kakudo(0) - Math.PI * 2
                            End If
                            kakudo(2) = kakudo(0)
                            Ske = 200
                            '始点角・終点角・中間角の順に円弧上の点を範囲に加える
                            Do
                                ArcDt = _file.Tfdt.GetAt(CinSp)
                                If ArcDt.R(0) + ArcDt.R(2) * Math.Cos(kakudo(2)) < GaiMinMax.Min.X Then
                                    GaiMinMax.Min.X = ArcDt.R(0) + ArcDt.R(2) * Math.Cos(kakudo(2))
                                End If
                                If ArcDt.R(0) + ArcDt.R(2) * Math.Cos(kakudo(2)) > GaiMinMax.Max.X Then
                                    GaiMinMax.Max.X = ArcDt.R(0) + ArcDt.R(2) * Math.Cos(kakudo(2))
                                End If
                                If ArcDt.R(1) + ArcDt.R(2) * Math.Sin(kakudo(2)) < GaiMinMax.Min.Y Then
                                    GaiMinMax.Min.Y = ArcDt.R(1) + ArcDt.R(2) * Math.Sin(kakudo(2))
                                End If
                                If ArcDt.R(1) + ArcDt.R(2) * Math.Sin(kakudo(2)) > GaiMinMax.Max.Y Then
                                    GaiMinMax.Max.Y = ArcDt.R(1) + ArcDt.R(2) * Math.Sin(kakudo(2))
                                End If
                                ' Ske steps through the three sample angles: 200 for the start,
                                ' 210 for the end, 220 for the midpoint, then the loop stops.
                                Select Case Ske
                                    Case 200
                                        kakudo(2) = kakudo(1)
                                        Ske = 210
                                    Case 210
                                        kakudo(2) = (kakudo(0) + kakudo(1)) / 2
                                        Ske = 220
                                    Case Else
                                        Exit Do
                                End Select
                            Loop
                        End If
                        ' Gai_Flg is set to 1 and returned ByRef. Whenever the D-code differs from
                        ' the previous outline element's, its size is looked up in DC_TBL(1 to
                        ' DC_TBL(0).cd), with 0.6 as the default when not found. rd keeps the size
                        ' for later type-6 repairs.
                        Gai_Flg = 1
                        NowDcd = TFDTRead.DCD
                        If NowDcd <> BefDcd Then
                            BefDcd = NowDcd
                            rd = 0.6F
                            For k = 1 To DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(0).cd
                                If NowDcd = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(k).cd Then
                                    rd = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(k).R(0)
                                    Exit For
                                End If
                            Next
                            ' The size must be 0.2, 0.5 or 2 within 0.01. Example: the default 0.6
                            ' differs from them by 0.4, 0.1 and 1.4, so a D-code missing from
                            ' DC_TBL is reported.
                            If Math.Abs(rd - 0.2) > 0.01 And Math.Abs(rd - 0.5) > 0.01 And Math.Abs(rd - 2) > 0.01 Then
                                err_str = UpgradeUtility.ResourcesGetString(7037) & Str(NowDcd) & " ：" & StringUtility.GDS(rd) & "mm"
                                err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & " - " & StringUtility.GDS(TFDTRead.R(2)) & "," & StringUtility.GDS(TFDTRead.R(3))
                                streamCheck.WriteLine(err_str)
                                Eflg = 1
                            End If
                        End If
                    End If

' Aperture check for types below 11 other than 2, 5 and 7, on layers whose TF_IX L_ZOK is 2-5 or
' 12-15. When the D-code maps in Apt to an entry with nonzero typ, the element is reported.
SkipCheck:
                    If Not (TFDTRead.typ = 2) And Not (TFDTRead.typ = 5) And Not (TFDTRead.typ = 7) And TFDTRead.typ < 11 Then
                        k = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(TFDTRead.L).L_ZOK
                        If k = 2 Or k = 12 Or k = 3 Or k = 13 Or k = 4 Or k = 14 Or k = 5 Or k = 15 Then
                            If DataSetLibrary.DataSet.ActiveBoardFile.Apt.TryGetValue(TFDTRead.DCD, ATY) Then
                                If ATY.typ <> 0 Then
                                    k = 0
                                    ' Lines and chain segments are reported only when slanted,
                                    ' moving more than 0.01 in both X and Y, and other types are
                                    ' always reported. Example: (0, 0)-(5, 0.005) passes, while
                                    ' (0, 0)-(5, 5) is reported.
                                    If TFDTRead.typ = 1 Or TFDTRead.typ = 9 Then
                                        If Math.Abs(TFDTRead.R(0) - TFDTRead.R(2)) > 0.01 And Math.Abs(TFDTRead.R(1) - TFDTRead.R(3)) > 0.01 Then
                                            StrGet_N = "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1)) & " - " & StringUtility.GDS(TFDTRead.R(2)) & "," & StringUtility.GDS(TFDTRead.R(3))
                                            k = 1
                                        End If
                                    Else
                                        StrGet_N = "　X，Y=" & StringUtility.GDS(TFDTRead.R(0)) & "," & StringUtility.GDS(TFDTRead.R(1))
                                        k = 1
                                    End If
                                    If k <> 0 Then
                                        err_str = UpgradeUtility.ResourcesGetString(9300) & "D CODE= " & Str(TFDTRead.DCD) & UpgradeUtility.ResourcesGetString(1234) & Str(TFDTRead.L)
                                        err_str = err_str & StrGet_N
                                        streamCheck.WriteLine(err_str)
                                        Eflg = 1
                                    End If
                                End If
                            End If
                        End If
                        ' These flags record that layer 1, 3 or 4 holds such an element, whether
                        ' or not anything was reported for it.
                        If Layer = 1 Then L3_Flg(1) = 1
                        If Layer = 3 Then L3_Flg(3) = 1
                        If Layer = 4 Then L3_Flg(4) = 1
                    End If

NextElement:
                    ' Together with the jumps at forward links above, this single step lets one
                    ' loop handle deleted records and block boundaries.
                    CinSp = CinSp + 1
                Loop

' In correcting mode, a sequence still open at the end of the layer is closed on its last live
' record. A lone opener (RID 2) becomes RID 1, and anything else becomes RID 4.
NextLayer:
                If TempCHK = 0 Then
                    If RC <> 0 Then
                        If Layer = 273 Then
                            StrGet_N = UpgradeUtility.ResourcesGetString(5517)
                        Else
                            StrGet_N = UpgradeUtility.ResourcesGetString(4464)
                        End If
                        err_str = UpgradeUtility.ResourcesGetString(4038) & StrGet_N
                        ' The backward walk starts just before the layer's end, steps over deleted
                        ' records and jumps each back-link to the record before its block's
                        ' forward link.
                        ist = CinSp - 1
                        Do
                            TFDTRead2 = _file.Tfdt.GetAt(ist)
                            If TFDTRead2.flg = 0 Then
                                ist = ist - 1
                            ElseIf TFDTRead2.IID = 10 Then
                                ist = TFDTRead2.R(0)
                            Else
                                Exit Do
                            End If
                        Loop
                        If TFDTRead2.RID = 2 Then
                            err_str = err_str & UpgradeUtility.ResourcesGetString(2121) & Str(TFDTRead2.RID) & UpgradeUtility.ResourcesGetString(506) & Get_Type(TFDTRead2.typ) & UpgradeUtility.ResourcesGetString(533) & CStr(TFDTRead2.L)
                            err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead2.R(0)) & "," & StringUtility.GDS(TFDTRead2.R(1)) & UpgradeUtility.ResourcesGetString(1181) & Str(Cid) & UpgradeUtility.ResourcesGetString(449) & Str(ist) & ")"
                            _file.Tfdt.SetRID(ist, 1)
                        Else
                            err_str = err_str & UpgradeUtility.ResourcesGetString(2120) & Str(TFDTRead2.RID) & UpgradeUtility.ResourcesGetString(573) & Get_Type(TFDTRead2.typ) & UpgradeUtility.ResourcesGetString(533) & CStr(TFDTRead2.L)
                            err_str = err_str & "　X，Y=" & StringUtility.GDS(TFDTRead2.R(0)) & "," & StringUtility.GDS(TFDTRead2.R(1)) & UpgradeUtility.ResourcesGetString(449) & Str(ist)
                            _file.Tfdt.SetRID(ist, 4)
                        End If
                        streamCheck.WriteLine(err_str)
                        Eflg = 1
                    End If
                    ' RC is cleared in correcting mode, and the loop body above sets it to 0 again
                    ' for every layer it walks.
                    RC = 0
                End If
            Next

            ' Exit Sub keeps the normal path from running into the handler.
            Exit Sub

' Shows the runtime error with the method name in the title and resumes with the next statement,
' so one failing record does not end the pass. The cursor is switched to the default around the
' modal box and back afterwards.
Check_Pcb_Bord_Err:
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("ERR=" & CStr(Err.Number) & " " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(4050) & "Check_Pcb_Bord")
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Resume Next
        End Sub

        ''' <summary>
        ''' Maps a type code to its display name for report lines. Codes that have no name,
        ''' including 8 and 14 to 16, give ????.
        ''' </summary>
        Private Function Get_Type(ByRef tp As Byte) As String
            Select Case tp
                Case 1
                    Get_Type = StringType1 : Exit Function
                Case 2
                    Get_Type = StringType2 : Exit Function
                Case 3
                    Get_Type = StringType3 : Exit Function
                Case 4
                    Get_Type = StringType4 : Exit Function
                Case 5
                    Get_Type = StringType5 : Exit Function
                Case 6
                    Get_Type = StringType6 : Exit Function
                Case 7
                    Get_Type = StringType7 : Exit Function
                Case 9
                    Get_Type = StringType9 : Exit Function
                Case 10
                    Get_Type = StringType10 : Exit Function
                Case 11
                    Get_Type = StringType11 : Exit Function
                Case 12
                    Get_Type = StringType12 : Exit Function
                Case 13
                    Get_Type = StringType13 : Exit Function
                Case 17
                    Get_Type = StringType17 : Exit Function
                Case Else
                    Get_Type = "????" : Exit Function
            End Select
        End Function

    End Class

End Module
