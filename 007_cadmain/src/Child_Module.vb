' Merges the line-type, stack and material tables of a child board into working copies of the
' parent's tables, and records how child codes map onto parent codes; it also holds the routines
' that register, place and open child boards. Parent_DCset (or PC_DCset with typ 0) must run
' first: it clears every working table through ReSet, records the parent name and copies the
' active board's stack, line-type and material tables. Child_DCset then reads the child's files,
' collects the stack and line codes the child uses, builds the map for codes below 10000 and calls
' Child_DCadd, which merges line types, stacks and materials, reusing equal parent entries and
' adding or renumbering the rest. Afterwards TFDT_DCD_Change, C_PDC and C_PST translate a child
' record's code into parent numbering while the child is the active board. The code and material
' tables keep their entry count in element 0 and their entries from index 1; StckTbl, LineTbl,
' PnameTbl and the set lists use separate counters from index 0.
Option Strict Off
Option Explicit On
Imports Common.BFIndex_MODULE
Imports Common.TFDATA_MODULE
Imports Common.S_TBL_MODULE
Imports Common.TFIndex
Imports Common.DCAPT_MODULE
Imports Common.Structures_MODULE
Imports Common.P_ID_MODULE
Imports Common.CLD_MODULE
Imports DataSetLibrary.FilePackage
Imports Common
Imports DataSetLibrary
Imports System.IO

''' <summary>
''' Module-level tables live for the whole session: P-prefixed ones are the parent's merged working
''' copies, I- and C-prefixed ones hold the child being merged, and ReSet empties all of them.
''' </summary>
Module Child_Module
    ''' <summary>
    ''' StckCnt, PrtCNT and FLcnt count StckTbl, PnameTbl and LineTbl; DstckCnt/DstckCnt2 and
    ''' DFLcnt/DFLcnt2 hold the parent's stack and line-type counts before and during a merge, the
    ''' second of each pair growing as entries are appended.
    ''' </summary>
    Private StckCnt, PrtCNT, FLcnt, DstckCnt, DstckCnt2 As Short
    Private DFLcnt As Short, DFLcnt2 As Short
    ''' <summary>
    ''' Child material data loaded by CapC_SLoad from the child's CAR, CAP, CAL, CAM and CAD files;
    ''' Max values are allocated sizes grown in steps of 50, Cnt values the filled length.
    ''' </summary>
    Private CCAPTable() As CAP, CCAPMacro() As Single, CCAPMacroCnt As Long, CCAPMacroMax As Long
    Private CCAPMDTable() As CAPMD
    Private CCAPMSet(,) As String, CCAPMSetCnt As Integer, CCAPMSetMax As Integer
    Private CCAPDSet() As String, CCAPDSetCnt As Integer, CCAPDSetMax As Integer
    ''' <summary>
    ''' Parent working copies of the stack and line-type tables, filled by Parent_DCset and extended
    ''' by Child_DCadd; element 0 carries the count in SCD or cd.
    ''' </summary>
    Public PST_TABL(-1) As S_TBL, PDC_TBL(-1) As DCAPT
    ''' <summary>
    ''' Parent material tables copied from DD_Data_MODULE by CapP_SLoad and extended by Ca_Add with
    ''' the child's materials.
    ''' </summary>
    Public PCAPTable() As CAP, PCAPMacro() As Single, PCAPMacroCnt As Long, PCAPMacroMax As Long
    Public PCAPMDTable() As CAPMD
    Public PCAPMSet(,) As String, PCAPMSetCnt As Integer, PCAPMSetMax As Integer
    Public PCAPDSet() As String, PCAPDSetCnt As Integer, PCAPDSetMax As Integer
    ''' <summary>
    ''' Path of the child last merged; Child_DCset returns at once for a path equal to it, and
    ''' C_PDC/C_PST only translate while the active board file equals it.
    ''' </summary>
    Private C_Name As String = ""
    ''' <summary>
    ''' Child tables read from its files: IBF_IX/IBTF_DT are the part index and data (CIX/CDT),
    ''' ITF_IX/ITF_DT the 300-layer index and records (PCB/PDT), IST_TABL the stacks (STK), IDC_TBL
    ''' the line types (APT).
    ''' </summary>
    Private IBF_IX(-1) As BFIndex, IBTF_DT(-1) As TFDATA, IST_TABL(-1) As S_TBL, ITF_IX(299) As TFIndex
    Private ITF_DT(-1) As TFDATA, IDC_TBL(-1) As DCAPT
    ''' <summary>
    ''' Scratch lists filled by Child_DCset and PartCH: StckTbl holds distinct stack codes, LineTbl
    ''' distinct line codes of 10 or more, PnameTbl the parts already scanned; each has room for
    ''' 10000 entries.
    ''' </summary>
    Private StckTbl(9999) As Short, PnameTbl(9999) As Pname_Tbl, LineTbl(9999) As Short
    ''' <summary>
    ''' Path of the parent set by Parent_DCset; while it is empty Child_DCset does nothing and
    ''' C_PDC/C_PST return -1.
    ''' </summary>
    Private P_Name As String = ""
    Private DC_TBL_H(-1) As DCAPT
    Private ST_TABL_H(-1) As S_TBL
    ''' <summary>
    ''' Map from child line codes above 9999 to parent codes, built by Child_DCadd; OldDC of element
    ''' 0 is the entry count.
    ''' </summary>
    Private DCconv(-1) As DC_CONV
    ''' <summary>
    ''' Map for child line codes below 10000, built by Child_DCset before Child_DCadd runs; fixed at
    ''' 2000 entries with the count in element 0.
    ''' </summary>
    Private DCconv2(1999) As DC_CONV
    ''' <summary>
    ''' Map from child stack codes to parent stack codes, built in the stack merge of Child_DCadd;
    ''' count in element 0.
    ''' </summary>
    Private STconv(1999) As DC_CONV
    ''' <summary>
    ''' Next parent material number Ca_Add hands out: one above the largest NameNo in PCAPTable when
    ''' CapC_SLoad ran.
    ''' </summary>
    Private CNNo As Integer
    ''' <summary>
    ''' Next numeric suffix Ca_Add uses when it must rename a clashing material name with MacroPre.
    ''' </summary>
    Private NCnt As Integer
    Private AddCaFlg As Byte
    ''' <summary>
    ''' Prefix of generated material names; CapC_SLoad reads the highest number after it in the
    ''' parent's names to seed NCnt.
    ''' </summary>
    Private Const MacroPre As String = "PELRANO_MACRO_"
#Region "係属管理メソッド"
    ''' <summary>
    ''' Opens the tabs of every child board registered in the active board.
    ''' </summary>
    Public Sub CLD_CHECK()
        OPEN_TABS()
    End Sub

    ''' <summary>
    ''' Registers a child board file in the active board's CLD list and returns the number it
    ''' receives. Source is a folder prefix joined directly with Names and the PCB extension.
    ''' </summary>
    Public Function CLD_ADD(ByVal Names As String, ByVal Lay() As String, ByVal Source As String) As Integer
        Dim ACLD As New CLD
        ACLD.Initialize()
        ' The number is the list's count before the add, so children are numbered 0, 1, 2 in
        ' order; with two children registered the new one gets 2.
        ACLD.Value = CType(DataSet.ActiveBoardFile, FilePackage.BaseFile).CLD.DataCount
        ' Stored relative to the parent board file; OPEN_TABS turns it back into an absolute path
        ' with GetAbsoluteUri.
        ACLD.Source = FileUtility.GetReletiveUri(FileLyoutModule.B_FILE_NAME, Source & Names & ".PCB")
        ACLD.AddLays(Lay)
        CType(DataSet.ActiveBoardFile, FilePackage.BaseFile).CLD.ItemAdd(ACLD)

        ' KT(9) of the board's PID marks it as having children; CLD_CHECK_PARENT reads this same
        ' flag from a PID file.
        CType(DataSet.ActiveBoardFile, FilePackage.BaseFile).Pid.PCB_ID.KT(9) = 1

        Return ACLD.Value
    End Function

    ''' <summary>
    ''' Places child board Index (CLD_ADD's value) at (X, Y), turned by Angle: the record on layer
    ''' 274 (IID 13, typ 23, R7 the child's number) that drawing and printing place it by.
    ''' </summary>
    Public Sub TFDT_CBOARD_set(ByVal X As Double, ByVal Y As Double, ByVal Angle As Double, ByVal Side As Double, ByVal Index As Integer)
        Dim SP_WW As Single
        Dim SCNT As Short

        ' Layer 274 is prepared for writing before its end position and record count are read from
        ' the layer index.
        DataSet.ActiveBoardFile.TFDT_SOU_set(274)
        SP_WW = BoadFileModule.TF_IX(274).EP
        SCNT = BoadFileModule.TF_IX(274).CNT
        ' The shared TFDT record is reset and filled; TFDT_set writes it at the layer's current
        ' end.
        BoadFileModule.TFDT.Initialize()
        With BoadFileModule.TFDT
            .flg = 1
            .IID = 13
            .typ = 23
            .L = 274
            .R(0) = X
            .R(1) = Y
            .R(2) = Angle
            .R(3) = Side
            .R(7) = Index
        End With
        ' SetEP_CNT is called with the same end position and count after the write, so the layer
        ' index covers the new record.
        BoadFileModule.TFDT_set(SP_WW, SCNT, 0)
        DataSet.ActiveBoardFile.Tfix.SetEP_CNT(274, SP_WW, SCNT, 0)
    End Sub

    ''' <summary>
    ''' Reads the PID file beside FileName (same name, PID extension) and reports whether its KT(9)
    ''' flag is 1, the flag CLD_ADD sets.
    ''' </summary>
    Public Function CLD_CHECK_PARENT(ByVal FileName As String) As Boolean
        Dim ID As New P_ID
        With New FileAccessor
            .GetAllData(FileUtility.ChangeExtention(FileName, "PID"), ID)
        End With
        '3Dモデルが含まれている
        Return IIf(ID.KT(9) = 1, True, False)
    End Function

    ''' <summary>
    ''' Loads every registered child board into its own tab. IsCLDInitializing stays True for the
    ''' whole loop and is cleared before OpenFileTab_Selected is called once at the end.
    ''' </summary>
    Public Sub OPEN_TABS()

        ' With no registered children nothing is opened and the form flags are left untouched.
        If CType(DataSet.ActiveBoardFile, FilePackage.BaseFile).CLD.DataCount < 1 Then Exit Sub

        '3Dと係属管理のタブを開く
        My.Forms.MIRACLE_1.IsCLDInitializing = True

        Dim N As Integer = 1
        ' N is 1; it is registered as the owner number of the parent file and passed to each
        ' PCB_LOAD.
        DataSet.Instance().CppFacade.CppSetOwner(FileLyoutModule.B_FILE_NAME, N)

        For ix As Integer = 0 To CType(DataSet.ActiveBoardFile, FilePackage.BaseFile).CLD.DataCount - 1
            Dim A As CLD = [FilePackage].BoadFileModule.CLD_DT(ix)
            Dim fileNumber As Integer = A.Value
            Dim fName As String = A.Source
            fName = FileUtility.GetAbsoluteUri(FileLyoutModule.B_FILE_NAME, fName)
            Dim LAY As String = A.Lay
            ' Tabs are keyed by absolute file path, so a child already open is skipped rather than
            ' loaded twice.
            If My.Forms.MIRACLE_1.OpenFileTab.TabPages(fName) IsNot Nothing Then Continue For

            ' The child's data goes through DATACV_VER before PCB_LOAD reads it with its CLD
            ' number.
            Call Declare_Nclstd.DATACV_VER(fName)
            PCB_LOAD(fName, True, N, fileNumber)
            ' The newly loaded child is taken to be the last tab and selected.
            My.Forms.MIRACLE_1.OpenFileTab.SelectTab(My.Forms.MIRACLE_1.OpenFileTab.TabCount - 1)
        Next
        My.Forms.MIRACLE_1.IsCLDInitializing = False
        My.Forms.MIRACLE_1.OpenFileTab_Selected()

    End Sub
#End Region
    ''' <summary>
    ''' Empties every working table to a header element with count 0 and clears P_Name and C_Name,
    ''' so Child_DCset does nothing until Parent_DCset runs again.
    ''' </summary>
    Public Sub ReSet()
        P_Name = ""

        ' DoReDim to size 0 leaves element 0 only, which then receives count 0.
        ReDim_UTILITY.DoReDim(Of S_TBL)(PST_TABL, 0)
        PST_TABL(0).SCD = 0
        ReDim_UTILITY.DoReDim(Of DCAPT)(PDC_TBL, 0)
        PDC_TBL(0).cd = 0

        ' Material arrays are reset directly; PCAPMSet keeps its two columns (name and value) with
        ' one row.
        ReDim PCAPTable(0), PCAPMacro(0), PCAPMDTable(0), PCAPMSet(1, 0), PCAPDSet(0)
        PCAPTable(0).NameNo = 0
        PCAPMacroCnt = 0 : PCAPMacroMax = 0
        PCAPMDTable(0).NameNo = 0
        PCAPMSetCnt = 0 : PCAPMSetMax = 0 : PCAPDSetCnt = 0 : PCAPDSetMax = 0

        C_Name = ""
        ReDim_UTILITY.DoReDim(Of BFIndex)(IBF_IX, 0)
        IBF_IX(0).SP(0) = 0
        ReDim_UTILITY.DoReDim(Of TFDATA)(IBTF_DT, 0)
        ReDim_UTILITY.DoReDim(Of DCAPT)(IDC_TBL, 0)
        IDC_TBL(0).cd = 0
        ReDim_UTILITY.DoReDim(Of TFDATA)(IBTF_DT, 0)
        ' ITF_IX is a fixed 300-layer index, so only its start and end positions are zeroed
        ' instead of resizing it.
        For ix As Integer = 0 To 299
            ITF_IX(ix).SP = 0
            ITF_IX(ix).EP = 0
        Next
        ReDim_UTILITY.DoReDim(Of TFDATA)(ITF_DT, 0)
        ReDim_UTILITY.DoReDim(Of S_TBL)(IST_TABL, 0)
        IST_TABL(0).SCD = 0
        ReDim_UTILITY.DoReDim(Of DCAPT)(IDC_TBL, 0)
        IDC_TBL(0).cd = 0

        ReDim CCAPTable(0), CCAPMacro(0), CCAPMDTable(0), CCAPMSet(1, 0), CCAPDSet(0)
        CCAPTable(0).NameNo = 0
        CCAPMacroCnt = 0 : CCAPMacroMax = 0
        CCAPMDTable(0).NameNo = 0
        CCAPMSetCnt = 0 : CCAPMSetMax = 0 : CCAPDSetCnt = 0 : CCAPDSetMax = 0

    End Sub

    ''' <summary>
    ''' Rewrites the code field of a child record into parent numbering: typ 13 records carry a
    ''' stack code mapped by C_PST, typ 16 and 17 keep their code, all other types carry a line code
    ''' mapped by C_PDC. A result of -1 from those is stored as is.
    ''' </summary>
    Public Function TFDT_DCD_Change(ByVal wTFDT As TFDATA) As TFDATA
        If wTFDT.typ = 13 Then '固定形状文字
            wTFDT.DCD = C_PST(wTFDT.DCD)
        ElseIf wTFDT.typ <> 16 And wTFDT.typ <> 17 Then
            wTFDT.DCD = C_PDC(wTFDT.DCD)
        End If
        Return wTFDT
    End Function
    ''' <summary>
    ''' Translates a child line code into parent numbering with the maps Child_DCset and Child_DCadd
    ''' built.
    ''' </summary>
    Function C_PDC(ByVal C_DC As Integer) As Integer

        ' No parent loaded: -1.
        If P_Name = "" Then
            C_PDC = -1
        ElseIf P_Name = FileLyoutModule.B_FILE_NAME Then
            C_PDC = C_DC
        ElseIf C_Name <> FileLyoutModule.B_FILE_NAME Then
            C_PDC = -1
        Else
            Dim ix As Integer

            ' Codes below 10000 are looked up in DCconv2 and codes above 9999 in DCconv; a code in
            ' neither was kept unchanged by the merge. If DCconv2 maps 11 to 31, C_PDC(11) gives
            ' 31 and C_PDC(12) gives 12.
            If C_DC < 10000 And DCconv2(0).OldDC > 0 Then
                For ix = 1 To DCconv2(0).OldDC
                    If C_DC = DCconv2(ix).OldDC Then
                        C_PDC = DCconv2(ix).NewDC
                        Exit Function
                    End If
                Next ix
            End If
            If C_DC > 9999 And DCconv(0).OldDC > 0 Then
                For ix = 1 To DCconv(0).OldDC
                    If C_DC = DCconv(ix).OldDC Then
                        C_PDC = DCconv(ix).NewDC
                        Exit Function
                    End If
                Next ix
            End If
            C_PDC = C_DC
        End If
    End Function

    ''' <summary>
    ''' Translates a child stack code through STconv with the same parent/child checks as C_PDC;
    ''' unmapped codes stay as they are.
    ''' </summary>
    Function C_PST(ByVal C_ST As Integer) As Integer
        If P_Name = "" Then
            C_PST = -1
        ElseIf P_Name = FileLyoutModule.B_FILE_NAME Then
            C_PST = C_ST
        ElseIf C_Name <> FileLyoutModule.B_FILE_NAME Then
            C_PST = -1
        Else
            Dim ix As Integer
            For ix = 1 To STconv(0).OldDC
                If C_ST = STconv(ix).OldDC Then
                    C_PST = STconv(ix).NewDC
                    Exit Function
                End If
            Next
            C_PST = C_ST
        End If
    End Function

    ''' <summary>
    ''' typ 0 loads the active board as parent; any other value merges the active board into the
    ''' loaded parent as child.
    ''' </summary>
    Sub PC_DCset(Optional ByVal typ As Integer = 0)
        If typ = 0 Then
            Parent_DCset(FileLyoutModule.B_FILE_NAME)
        Else
            Child_DCset(FileLyoutModule.B_FILE_NAME)
        End If
    End Sub

    ''' <summary>
    ''' Merges the child's line types, stacks and, through Ca_Srch/Ca_Add, its materials into
    ''' PDC_TBL, PST_TABL and the PCAP tables. It needs LineTbl, StckTbl, IDC_TBL, IST_TABL and
    ''' DCconv2 as Child_DCset leaves them. Codes above 9999 get their mapping in DCconv, codes
    ''' below 10000 reuse DCconv2, and stacks get STconv.
    ''' </summary>
    Private Sub Child_DCadd()
        '子供を親にマージするためのコード

        On Error GoTo ERR_TRP_DCadd
        Dim wNo As Short, AC_TBL As DCAPT, AS_TABL As S_TBL, wACDT As DCAPT, wACF As Byte
        Dim wST As Short, ix1 As Short, ix2 As Short
        Dim CapC As Short, ix3 As Short, SH As Short, ZZ As Short, CNCnt As Short
        Dim cnt As Short, ix As Short, k As Short, l As Short, SV As Single
        Dim wR() As Single, wkDc() As Short, MPXY() As Short

        ' Comb sort of LineTbl ascending: the gap shrinks by 1.3 each pass and the loop ends only
        ' after a gap-1 pass with no swap.
        If FLcnt - 1 >= 1 Then
            'DCソート(昇順)
            cnt = FLcnt - 1 : ix = cnt
            Do
                ' With 10 codes cnt is 9, so the gaps run 6, 4, 3, 2, 1, then 1 until a pass makes
                ' no swap.
                ix = Int(ix / 1.3)
                If ix < 1 Then ix = 1
                ZZ = 0
                ix1 = cnt - ix
                For ix2 = 0 To ix1
                    wST = ix2 + ix
                    If LineTbl(ix2) > LineTbl(wST) Then
                        SH = LineTbl(ix2) : LineTbl(ix2) = LineTbl(wST) : LineTbl(wST) = SH : ZZ = ZZ + 1
                    End If
                Next
            Loop Until ZZ = 0 And ix = 1
        End If

        '共通部メモリの残りをアペンドサイズに
        DFLcnt = PDC_TBL(0).cd : DFLcnt2 = DFLcnt
        ' Initial capacity of DCconv; it grows by 100 whenever the count passes it.
        CapC = 12000

        ReDim_UTILITY.DoReDim(Of DC_CONV)(DCconv, CapC)
        DCconv(0).OldDC = 0

        ' Each used line code is handled once: above 9999 by finding an equal parent line type or
        ' adding one, otherwise by applying DCconv2.
        For ix1 = 0 To FLcnt - 1
            If LineTbl(ix1) > 9999 Then '文字フォント以外

                ' If the parent already has this code and its definition matches the child's in
                ' typ, R(0), R(1) when typ Mod 16 is non-zero, and R(2) when typ Mod 16 is 2 or 5
                ' to 8, all within 0.001, nothing is mapped; otherwise wACF stays 1 to mark the
                ' clash.
                For ix2 = 1 To DFLcnt2 '既存図形線種検索
                    If LineTbl(ix1) = PDC_TBL(ix2).cd Then
                        wACF = 1
                        '同一線種と思われる
                        For ix3 = 1 To IDC_TBL(0).cd
                            If LineTbl(ix1) = IDC_TBL(ix3).cd Then Exit For
                        Next

                        If PDC_TBL(ix2).typ <> IDC_TBL(ix3).typ Then
                            GoTo LFC_LOOPL
                        End If
                        If Math.Abs(PDC_TBL(ix2).R(0) - IDC_TBL(ix3).R(0)) < 0.001 Then
                            If IDC_TBL(ix3).typ Mod 16 <> 0 Then
                                '固定線
                                If Math.Abs(PDC_TBL(ix2).R(1) - IDC_TBL(ix3).R(1)) < 0.001 Then
                                    '本数
                                    If IDC_TBL(ix3).typ Mod 16 = 2 Or (IDC_TBL(ix3).typ Mod 16 > 4 And IDC_TBL(ix3).typ Mod 16 < 9) Then
                                        '単線/多線
                                        If Math.Abs(PDC_TBL(ix2).R(2) - IDC_TBL(ix3).R(2)) >= 0.001 Then
                                            '色
                                            GoTo LFC_LOOPL
                                        End If
                                    End If
                                Else
                                    GoTo LFC_LOOPL '異端差
                                End If
                            End If
                        Else
                            GoTo LFC_LOOPL '異端差
                        End If
                        GoTo NX_FLC
                    End If
                Next
                ' wACF 0 means no parent entry uses this code at all.
                wACF = 0
LFC_LOOPL:
                ' Looks for a parent entry with an equal definition under any code; typ 15 entries
                ' are compared by material, the child's material number converted by Ca_Srch.
                For ix3 = 1 To IDC_TBL(0).cd   '子線種番地検索
                    If LineTbl(ix1) = IDC_TBL(ix3).cd Then Exit For
                Next

                For ix2 = 1 To DFLcnt2 '既存図形線種検索
                    If PDC_TBL(ix2).typ = IDC_TBL(ix3).typ Then
                        If PDC_TBL(ix2).typ <> 15 Then
                            If Math.Abs(PDC_TBL(ix2).R(0) - IDC_TBL(ix3).R(0)) < 0.001 Then
                                If IDC_TBL(ix3).typ Mod 16 <> 0 Then
                                    '固定線
                                    If Math.Abs(PDC_TBL(ix2).R(1) - IDC_TBL(ix3).R(1)) < 0.001 Then
                                        '本数
                                        If IDC_TBL(ix3).typ Mod 16 = 2 Or (IDC_TBL(ix3).typ Mod 16 > 4 And IDC_TBL(ix3).typ Mod 16 < 9) Then
                                            '単線/多線
                                            If Math.Abs(PDC_TBL(ix2).R(2) - IDC_TBL(ix3).R(2)) < 0.001 Then
                                                '色フラグ
                                                '既存図形線種
                                                GoTo WK_PDCadd
                                            End If
                                        Else
                                            '既存図形線種
                                            GoTo WK_PDCadd
                                        End If
                                    End If
                                Else
                                    '既存図形線種
                                    GoTo WK_PDCadd
                                End If
                            End If
                        Else
                            If Not (PDC_TBL(ix2).R(0) <> Ca_Srch(IDC_TBL(ix3).R(0))) Then
                                GoTo WK_PDCadd
                            End If
                        End If
                    End If
                Next ix2
                ' Clash with no equal definition: the child entry is copied under the first code
                ' above its own that the parent does not use; child 10005 with parent 10005 and
                ' 10006 taken becomes 10007.
                If wACF Then
                    wNo = IDC_TBL(ix3).cd + 1

' The whole scan restarts after each increment, as any entry may hold the new number.
WK_PDC_LOOP:
                    For ix2 = 1 To DFLcnt2
                        If PDC_TBL(ix2).cd = wNo Then
                            wNo = wNo + 1
                            GoTo WK_PDC_LOOP
                        End If
                    Next

                    DCconv(0).OldDC = DCconv(0).OldDC + 1
                    ix2 = DCconv(0).OldDC
                    If ix2 > CapC Then
                        CapC = CapC + 100
                        ReDim_UTILITY.DoReDim(Of DC_CONV)(True, DCconv, CapC)
                    End If
                    DCconv(ix2).OldDC = IDC_TBL(ix3).cd
                    DCconv(ix2).NewDC = wNo
                    ' The copy keeps typ and R(0) to R(4) as the child had them.
                    wACDT.Initialize()
                    wACDT.cd = wNo
                    wACDT.typ = IDC_TBL(ix3).typ
                    For ix2 = 0 To 4
                        wACDT.R(ix2) = IDC_TBL(ix3).R(ix2)
                    Next
                    ' Appending one element and writing the count to element 0 keeps the header
                    ' rule; DFLcnt2 follows so later searches see the new entry.
                    ReDim_UTILITY.DoReDim(Of DCAPT)(True, PDC_TBL, PDC_TBL.Count)
                    PDC_TBL(PDC_TBL.Count - 1) = wACDT
                    PDC_TBL(0).cd = PDC_TBL.Count - 1
                    DFLcnt2 = PDC_TBL(0).cd
                    Continue For
                End If
                ' No clash and no equal definition: the code is added to the parent unchanged.
                wNo = LineTbl(ix1)
                GoTo WK_FC_ADD
' Equal definition found at ix2: the child code is mapped onto that parent code without adding an
' entry.
WK_PDCadd:
                '既存図形線種
                DCconv(0).OldDC = DCconv(0).OldDC + 1
                ix3 = DCconv(0).OldDC
                If ix3 > CapC Then
                    CapC = CapC + 100
                    ReDim_UTILITY.DoReDim(Of DC_CONV)(True, DCconv, CapC)
                End If
                DCconv(ix3).OldDC = LineTbl(ix1)
                DCconv(ix3).NewDC = PDC_TBL(ix2).cd
                Continue For
            End If

            ' Codes below 10000: if DCconv2 renumbers the code and the new number is not yet in
            ' the parent, the child's definition is added under the new number.
            For ix2 = 1 To DCconv2(0).OldDC
                If LineTbl(ix1) = DCconv2(ix2).OldDC Then
                    For ix3 = 1 To PDC_TBL(0).cd
                        If DCconv2(ix2).NewDC = PDC_TBL(ix3).cd Then GoTo NX_FLC
                    Next ix3
                    wNo = DCconv2(ix2).NewDC

                    DFLcnt2 = DFLcnt2 + 1
                    AC_TBL.cd = wNo
                    For ix3 = 1 To IDC_TBL(0).cd
                        If DCconv2(ix2).OldDC = IDC_TBL(ix3).cd Then Exit For
                    Next ix3

                    AC_TBL.typ = IDC_TBL(ix3).typ
                    ' Non-material types copy R(0) to R(4); typ 15 stores a parent material
                    ' number, reusing an equal one or adding the child's material through Ca_Add.
                    If AC_TBL.typ <> 15 Then
                        '固定線/渦巻
                        ReDim wR(4)
                        For k = 0 To 4
                            wR(k) = IDC_TBL(ix3).R(k)
                        Next
                        AC_TBL.Rarray = wR
                    Else
                        '可変線
                        SV = Ca_Srch(IDC_TBL(ix3).R(0))
                        If SV >= 0 Then
                            AC_TBL.R(0) = SV
                        Else
                            AC_TBL.R(0) = Ca_Add(IDC_TBL(ix3).R(0))
                        End If
                    End If
                    'PDC_TBL 追加
                    ReDim_UTILITY.DoReDim(Of DCAPT)(True, PDC_TBL, PDC_TBL.Count)
                    PDC_TBL(PDC_TBL.Count - 1) = AC_TBL
                    PDC_TBL(0).cd = PDC_TBL.Count - 1

                    GoTo NX_FLC
                End If
            Next ix2

            ' Code not renumbered and already present: the parent entry is used as is.
            For ix2 = 1 To DFLcnt2
                If LineTbl(ix1) = PDC_TBL(ix2).cd Then GoTo NX_FLC
            Next
            wNo = LineTbl(ix1)

' Appends an entry under wNo and fills typ and parameters from the matching IDC_TBL entry, typ 15
' material numbers converted as above.
WK_FC_ADD:
            '共通部に追加
            wACDT.Initialize()
            wACDT.cd = wNo

            ReDim_UTILITY.DoReDim(Of DCAPT)(True, PDC_TBL, PDC_TBL.Count)
            PDC_TBL(PDC_TBL.Count - 1) = wACDT
            PDC_TBL(0).cd = PDC_TBL.Count - 1
            DFLcnt2 = PDC_TBL(0).cd
            For ix2 = 1 To IDC_TBL(0).cd
                If wNo = IDC_TBL(ix2).cd Then Exit For
            Next

            If IDC_TBL(ix2).typ <> 15 Then
                For ix3 = 0 To 4
                    PDC_TBL(DFLcnt2).R(ix3) = IDC_TBL(ix2).R(ix3)
                Next
            Else
                SV = Ca_Srch(IDC_TBL(ix2).R(0))
                If SV >= 0 Then
                    PDC_TBL(DFLcnt2).R(0) = SV
                Else
                    PDC_TBL(DFLcnt2).R(0) = Ca_Add(IDC_TBL(ix2).R(0))
                End If
            End If
            PDC_TBL(DFLcnt2).typ = IDC_TBL(ix2).typ

NX_FLC:
        Next
        '
        '各部品のスタックテーブル
        '
        For ix1 = 1 To IST_TABL(0).SCD
            ' Rewrites the eight line codes of every child stack into parent numbering; codes up
            ' to 9 and codes found in neither map are left alone.
            For SH = 0 To 7
                wST = IST_TABL(ix1).DC(SH)
                If wST > 9 Then
                    If wST < 10000 Then
                        For ix2 = 1 To DCconv2(0).OldDC
                            If wST = DCconv2(ix2).OldDC Then
                                IST_TABL(ix1).DC(SH) = DCconv2(ix2).NewDC : Exit For
                            End If
                        Next ix2
                    Else
                        For ix2 = 1 To DCconv(0).OldDC
                            If wST = DCconv(ix2).OldDC Then
                                IST_TABL(ix1).DC(SH) = DCconv(ix2).NewDC : Exit For
                            End If
                        Next ix2
                    End If
                End If
            Next SH
        Next
        '
        'スタックテーブルの統合
        '
        STconv(0).OldDC = 0 : DstckCnt = PST_TABL(0).SCD : DstckCnt2 = DstckCnt
        ' Merges each used stack: an equal parent stack under the same code is reused, then an
        ' equal stack under any code, and otherwise a new parent stack is appended.
        For ix1 = 0 To StckCnt - 1
            '同一タイプを捜す
            For ix2 = 1 To IST_TABL(0).SCD
                ' ix2 ends on the child's stack entry for this code.
                If StckTbl(ix1) = IST_TABL(ix2).SCD Then Exit For
            Next ix2

            For ix3 = 1 To DstckCnt
                If StckTbl(ix1) = PST_TABL(ix3).SCD Then
                    wACF = 1
                    For SH = 0 To 7
                        ' When PL_TBL(0).PNo is below 4, slots 4 to 6 are left out of every stack
                        ' comparison.
                        If BoadFileModule.PL_TBL(0).PNo < 4 And (SH = 4 Or SH = 5 Or SH = 6) Then
                        ElseIf PST_TABL(ix3).DC(SH) <> IST_TABL(ix2).DC(SH) Then
                            GoTo STadd_LOOP
                        End If
                    Next
                    GoTo STadd_END
                End If
            Next ix3
            wACF = 0

' Searches all parent stacks for one whose slots match the child's: both zero, or both pointing to
' line types equal in typ, R(0), R(1) and R(2) under the same rules as the line merge, with R(2)
' compared exactly here.
STadd_LOOP:
            For k = 1 To DstckCnt2
                For SH = 0 To 7
                    If BoadFileModule.PL_TBL(0).PNo < 4 And (SH = 4 Or SH = 5 Or SH = 6) Then
                    Else
                        ZZ = IST_TABL(ix2).DC(SH) : CNCnt = PST_TABL(k).DC(SH)
                        ' A slot empty on one side only rules this parent stack out.
                        If ZZ = 0 Or CNCnt = 0 Then
                            If ZZ = 0 And CNCnt = 0 Then
                                GoTo NX_SDcmp
                            Else
                                GoTo NX_STadd
                            End If
                        End If
                        ' Slot codes are turned into PDC_TBL indexes before their definitions are
                        ' compared.
                        For l = 1 To DFLcnt2
                            If ZZ = PDC_TBL(l).cd Then Exit For
                        Next
                        ZZ = l
                        For l = 1 To PDC_TBL(0).cd
                            If CNCnt = PDC_TBL(l).cd Then Exit For
                        Next
                        CNCnt = l
                        If PDC_TBL(ZZ).typ <> PDC_TBL(CNCnt).typ Then GoTo NX_STadd
                        If Math.Abs(PDC_TBL(ZZ).R(0) - PDC_TBL(CNCnt).R(0)) > 0.001 Then GoTo NX_STadd
                        If PDC_TBL(ZZ).typ Mod 16 <> 0 Then
                            If Math.Abs(PDC_TBL(ZZ).R(1) - PDC_TBL(CNCnt).R(1)) > 0.001 Then GoTo NX_STadd
                            If PDC_TBL(ZZ).typ Mod 16 = 2 Or (PDC_TBL(ZZ).typ Mod 16 > 4 And PDC_TBL(ZZ).typ Mod 16 < 9) Then
                                If Math.Abs(-(PDC_TBL(ZZ).R(2) <> PDC_TBL(CNCnt).R(2))) > 0.001 Then GoTo NX_STadd
                            End If
                        End If
                    End If
NX_SDcmp:
                Next
                ' All slots matched: the child stack code maps to parent stack k.
                STconv(0).OldDC = STconv(0).OldDC + 1
                SH = STconv(0).OldDC
                STconv(SH).OldDC = StckTbl(ix1)
                STconv(SH).NewDC = PST_TABL(k).SCD
                GoTo STadd_END
NX_STadd:
            Next k

            '2007.09.07追加←
            wNo = StckTbl(ix1)
            ' With wACF 1 the code clashed, so counting starts one above it; either way the code
            ' is raised until no parent stack, including ones appended in this merge, uses it.
            ' Child 5 clashing with parent stacks 5 and 6 becomes 7.
            If wACF Then
NX_3A:
                wNo = wNo + 1
            End If
            For k = 1 To DstckCnt2
                If wNo = PST_TABL(k).SCD Then GoTo NX_3A
            Next k
            ' Only a changed code needs an STconv entry.
            If StckTbl(ix1) <> wNo Then
                STconv(0).OldDC = STconv(0).OldDC + 1
                SH = STconv(0).OldDC
                STconv(SH).OldDC = StckTbl(ix1)
                STconv(SH).NewDC = wNo
            End If
            '2007.09.07追加→

            '新規(親)
            ReDim wkDc(8)
            ' The new stack takes the child's already remapped slot codes and NTH, with both DMY
            ' values zero.
            For SH = 0 To 7
                ZZ = IST_TABL(ix2).DC(SH)
                wkDc(SH) = ZZ
            Next
            ReDim MPXY(1)
            MPXY(0) = 0 : MPXY(1) = 0
            AS_TABL.Initialize()
            AS_TABL.SCD = wNo
            For SH = 0 To 7
                AS_TABL.DC(SH) = wkDc(SH)
            Next
            AS_TABL.NTH = IST_TABL(ix2).NTH
            For SH = 0 To 1
                AS_TABL.DMY(SH) = MPXY(SH)
            Next
            ' Appended like the line types, the count kept in element 0.
            ReDim_UTILITY.DoReDim(Of S_TBL)(True, PST_TABL, PST_TABL.Count)
            PST_TABL(PST_TABL.Count - 1) = AS_TABL
            PST_TABL(0).SCD = PST_TABL.Count - 1
            DstckCnt2 = PST_TABL(0).SCD
STadd_END:
        Next
        ' The line-type count in element 0 is set from DFLcnt2 once the merge ends.
        PDC_TBL(0).cd = DFLcnt2

        ' Both tables are sorted from index 1 so the header in element 0 stays in place; the
        ' line-type test uses the parent's count from before the merge.
        If DFLcnt > 1 Then Array.Sort(PDC_TBL, 1, PDC_TBL.Count - 1)
        If DstckCnt2 > 1 Then Array.Sort(PST_TABL, 1, PST_TABL.Count - 1)

        Exit Sub
ERR_TRP_DCadd:
        ' Error 53 (file not found) resumes silently; other errors are shown and execution resumes
        ' at the next statement.
        If Err.Number = 53 Then Resume Next
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox("Child_DCadd " & Err.Number & ": " & ErrorToString(), , UpgradeUtility.ResourcesGetString(1562))
        Resume Next
    End Sub
    '
    Public Sub Child_DCset(ByVal CSt As String)
        ' Loads child board CSt and merges it into the parent set by Parent_DCset. It reads the
        ' child's files into the I- tables, gathers the stack and line codes the child uses, loads
        ' its materials, builds DCconv2 for codes below 10000 and ends by calling Child_DCadd.
        On Error GoTo ERR_TRP_DCset
        Dim ix1 As Integer, ix2 As Integer
        Dim wIX As Integer, wEP As Integer, wIX2 As Integer
        Dim wST As Short, wND As Short, wSH As Short, ZZ As Short
        Dim CapC As Short
        Dim CapF As Byte, CPname As String
        Dim ix3 As Integer
        Dim cnt As Short, ix As Short, SH As Short

        ' A parent merged into itself, a missing parent, or a child already merged returns at
        ' once.
        If P_Name = CSt Then Exit Sub
        If P_Name = "" Or C_Name = CSt Then Exit Sub
        ' C_Name is set first, so a second call with the same path returns at once.
        C_Name = CSt
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim cixPath As String = FileUtility.ChangeExtention(CSt, "CIX")
        ' The part index is loaded only when the CIX file holds more than one BF_IX record; its
        ' first entry's SP(0) minus 1 gives wND, which decides below whether parts are scanned.
        If FileUtility.GetFileSize(cixPath) > Len(BoadFileModule.BF_IX(0)) Then
            ''コレクションへ
            CType(CType(DataSet.ActiveBoardFile, FilePackage.BaseFile).Bfix, FilePackage.BfixCollection).LoadWork(cixPath, IBF_IX)
            wND = IBF_IX(0).SP(0) - 1
            Dim cdtPath As String = FileUtility.ChangeExtention(CSt, "CDT")
            If FileUtility.GetFileSize(cdtPath) > Len(BoadFileModule.TFDT) Then
                ''コレクションへ
                CType(CType(DataSet.ActiveBoardFile, FilePackage.BaseFile).Bfdt, FilePackage.BfdtCollection).LoadWork(cdtPath, IBTF_DT)
            Else
                ' Without part data IBTF_DT and IDC_TBL are emptied.
                ReDim_UTILITY.DoReDim(Of DCAPT)(IDC_TBL, 0)
                IDC_TBL(0).cd = 0
                ReDim_UTILITY.DoReDim(Of TFDATA)(IBTF_DT, 0)
            End If
        Else
            ' No part index: wND 0 skips the part scan.
            wND = 0
            ReDim_UTILITY.DoReDim(Of BFIndex)(IBF_IX, 0)
            IBF_IX(0).SP(0) = 0
            ReDim_UTILITY.DoReDim(Of TFDATA)(IBTF_DT, 0)
        End If

        'INDEX読込
        Dim cpbPath As String = FileUtility.ChangeExtention(CSt, "PCB")
        ' The layer index is used only when the PCB file is exactly 300 TFIX records long and the
        ' PDT file holds more than one record; otherwise index and data are emptied.
        If FileUtility.GetFileSize(cpbPath) = Len(BoadFileModule.TFIX) * 300 Then
            'コレクションへ
            CType(CType(DataSet.ActiveBoardFile, FilePackage.BaseFile).Tfix, FilePackage.TfixCollection).LoadWork(cpbPath, ITF_IX)
            If FileUtility.GetFileSize(FileUtility.ChangeExtention(CSt, "PDT")) > Len(BoadFileModule.TFDT) Then
                ''コレクションへ
                CType(CType(DataSet.ActiveBoardFile, FilePackage.BaseFile).Tfdt, FilePackage.TfdtCollection).LoadWork(FileUtility.ChangeExtention(CSt, "PDT"), ITF_DT)
                GoTo STK_LOAD
            End If
        End If
        For ix1 = 0 To 299
            ITF_IX(ix1).SP = 0 : ITF_IX(ix1).EP = 0
        Next
        ReDim_UTILITY.DoReDim(Of TFDATA)(ITF_DT, 0)
STK_LOAD:

        ' Stack and line-type tables fall back to empty when their files hold no more than one
        ' record.
        If FileUtility.GetFileSize(FileUtility.ChangeExtention(CSt, "STK")) > Len(PST_TABL(0)) Then
            ''コレクションへ
            FileUtility.BinaryGet(FileUtility.ChangeExtention(CSt, "STK"), IST_TABL)
        Else
            ReDim_UTILITY.DoReDim(Of S_TBL)(IST_TABL, 0)
            IST_TABL(0).SCD = 0
        End If

        If FileUtility.GetFileSize(FileUtility.ChangeExtention(CSt, "APT")) > Len(PDC_TBL(0)) Then
            ''コレクションへ
            FileUtility.BinaryGet(FileUtility.ChangeExtention(CSt, "APT"), IDC_TBL)
        Else
            ReDim_UTILITY.DoReDim(Of DCAPT)(IDC_TBL, 0)
            IDC_TBL(0).cd = 0
        End If
        ' The scratch counters restart for this child.
        StckCnt = 0 : PrtCNT = 0 : FLcnt = 0

        If wND Then   '同一パスが存在する時
            ' Layers 270 and 271 hold part references; each flagged typ 17 record names a part
            ' entry in R(7), and PartCH scans that part once.
            If (ITF_IX(270).flg = 1 And (ITF_IX(270).SP < ITF_IX(270).EP)) Or (ITF_IX(271).flg = 1 And (ITF_IX(271).SP < ITF_IX(271).EP)) Then
                For ix1 = 270 To 271
                    If ITF_IX(ix1).flg = 0 Or ITF_IX(ix1).SP = ITF_IX(ix1).EP Then Continue For
                    wIX = ITF_IX(ix1).SP
                    Do While wIX < ITF_IX(ix1).EP
                        If ITF_DT(wIX).flg Then
                            ' IID 9 records continue the chain at the position in R(0) instead of
                            ' the next record.
                            If ITF_DT(wIX).IID = 9 Then
                                '引き込み
                                wIX = ITF_DT(wIX).R(0)
                                Continue Do
                            ElseIf ITF_DT(wIX).typ = 17 Then
                                '0xAD ﾒﾓﾘｵｰﾊﾞｰ対策
                                wIX2 = ITF_DT(wIX).R(7)
                                ' The part's B_NO together with the entry index identifies it, so
                                ' PartCH skips a part seen before.
                                Dim num As Integer = IBF_IX(wIX2).B_NO
                                PartCH(num, wIX2)
                            End If
                        End If
                        wIX = wIX + 1
                    Loop
                Next
            End If
        End If
        ' Drawing layers 1 to 255 and 272 to 273 are scanned; 256 to 271 are skipped.
        For ix1 = 1 To 273
            If ix1 <= 255 Or ix1 >= 272 Then
                wIX = ITF_IX(ix1).SP
                wEP = ITF_IX(ix1).EP
                Do While wIX < wEP
                    If ITF_DT(wIX).flg Then
                        If ITF_DT(wIX).IID = 9 Then
                            '243      ( 引き込み )                           02AF
                            wIX = ITF_DT(wIX).R(0)
                            Continue Do
                        ElseIf ITF_DT(wIX).typ = 13 Then
                            ' typ 13 records carry a stack code, gathered once each into StckTbl.
                            wST = ITF_DT(wIX).DCD
                            For ix2 = 0 To StckCnt - 1
                                If StckTbl(ix2) = wST Then GoTo NX1
                            Next
                            StckTbl(StckCnt) = wST : StckCnt = StckCnt + 1
                        End If
NX1:
                        ' Types below 13 carry a line code; only codes of 10 or more are gathered
                        ' into LineTbl.
                        If ITF_DT(wIX).typ < 13 Then
                            wST = ITF_DT(wIX).DCD
                            If wST >= 10 Then
                                '文字フォント以外
                                For ix2 = 0 To FLcnt - 1
                                    If LineTbl(ix2) = wST Then GoTo NX
                                Next
                                LineTbl(FLcnt) = wST : FLcnt = FLcnt + 1
                            End If
                        End If
                    End If
NX:
                    wIX = wIX + 1
                Loop
            End If
        Next
        ' Same comb sort as in Child_DCadd, putting stack codes in ascending order.
        If StckCnt > 1 Then
            'スタックテーブルソート(昇順)
            cnt = StckCnt - 1 : ix = cnt
            Do
                ix = Int(ix / 1.3)
                If ix < 1 Then ix = 1
                ZZ = 0
                ix1 = cnt - ix
                For ix2 = 0 To ix1
                    wST = ix2 + ix
                    If StckTbl(ix2) > StckTbl(wST) Then
                        wSH = StckTbl(ix2) : StckTbl(ix2) = StckTbl(wST) : StckTbl(wST) = wSH : ZZ = ZZ + 1
                    End If
                Next
            Loop Until ZZ = 0 And ix = 1
        End If
        '
        '各部品のスタックテーブル
        '
        For ix1 = 0 To StckCnt - 1
            ' Every line code of 10 or more referenced by a used stack is gathered too, so stack
            ' slots get mapped as well.
            For ix2 = 1 To IST_TABL(0).SCD
                If StckTbl(ix1) = IST_TABL(ix2).SCD Then Exit For
            Next
            For wSH = 0 To 7
                wST = IST_TABL(ix2).DC(wSH)
                If wST >= 10 Then
                    '文字フォント以外
                    For ix3 = 0 To FLcnt - 1
                        If LineTbl(ix3) = wST Then GoTo NXX1
                    Next
                    LineTbl(FLcnt) = wST : FLcnt = FLcnt + 1
                End If
NXX1:
            Next
        Next
        '
        AddCaFlg = 0
        ' AddCaFlg becomes 2 if the parent already has materials and 1 if not, and stays 0 without
        ' a child CAP file.
        ReDim CCAPTable(0)
        CCAPTable(0).NameNo = 0
        CPname = FileUtility.ChangeExtention(CSt, "CAP")
        If PCAPTable(0).NameNo > 0 Then
            '既にキャパがある時
            If FileUtility.GetFileExists(CPname) Then
                CapC_SLoad(CPname) : AddCaFlg = 2
            End If
        Else
            If FileUtility.GetFileExists(CPname) Then
                CapC_SLoad(CPname) : AddCaFlg = 1
            End If
        End If

        '子線種番地作成(New)
        DCconv2(0).OldDC = 0

        '最大線種番号捜し
        CapC = 0
        ' CapC starts one above the largest parent line code below 10000 and supplies new codes.
        For ix1 = 1 To PDC_TBL(0).cd
            If CapC < PDC_TBL(ix1).cd And PDC_TBL(ix1).cd < 10000 Then CapC = PDC_TBL(ix1).cd
        Next
        CapC = CapC + 1

        ' For each child code below 10000: an equal definition under the same code keeps it; a
        ' code unused by the parent keeps it and pushes CapC above it; a clash gets a DCconv2
        ' entry.
        If FLcnt > 0 Then
            ix2 = 0
            DFLcnt = PDC_TBL(0).cd
            For ix1 = 0 To FLcnt - 1
                If LineTbl(ix1) > 9999 Then Continue For
                For ix = 1 To DFLcnt
                    If LineTbl(ix1) = PDC_TBL(ix).cd Then
                        For wST = 1 To IDC_TBL(0).cd
                            If LineTbl(ix1) = IDC_TBL(wST).cd Then Exit For
                        Next
                        ' Equality here: typ 0 compares R(0), typ 15 compares material through
                        ' Ca_Srch, other types compare R(0) to R(4) within 0.001.
                        If PDC_TBL(ix).typ <> IDC_TBL(wST).typ Then GoTo FCthen

                        If IDC_TBL(wST).typ <> 0 Then
                            '図形線種/固定線の時
                            If IDC_TBL(wST).typ <> 15 Then
                                '渦巻でない時
                                CapF = 0
                                For SH = 0 To 4
                                    If Math.Abs(PDC_TBL(ix).R(SH) - IDC_TBL(wST).R(SH)) >= 0.001 Then
                                        CapF = 1 : Exit For
                                    End If
                                Next
                                If CapF <> 0 Then GoTo FCthen
                            Else
                                If Ca_Srch(IDC_TBL(wST).R(0)) <> PDC_TBL(ix).R(0) Then GoTo FCthen
                            End If
                        Else
                            If Math.Abs(PDC_TBL(ix).R(0) - IDC_TBL(wST).R(0)) >= 0.001 Then GoTo FCthen
                        End If
                        GoTo NX_FC
                    End If
                Next
                ' Keeping CapC above every kept child code stops a later new number landing on one
                ' of them.
                If LineTbl(ix1) >= CapC Then
                    CapC = LineTbl(ix1) + 1
                End If
                Continue For
' Clash: NewDC starts at 0 and takes the code DC_Srch finds for a parent entry of the same typ
' with an equal definition, if any.
FCthen:
                ix2 = ix2 + 1
                DCconv2(ix2).OldDC = LineTbl(ix1)
                DCconv2(ix2).NewDC = 0
                For ix = 1 To DFLcnt
                    If PDC_TBL(ix).typ = IDC_TBL(wST).typ Then
                        If PDC_TBL(ix).typ <> 15 Then
                            '渦巻でない時
                            CapF = 0
                            For SH = 0 To 4
                                If Math.Abs(PDC_TBL(ix).R(SH) - IDC_TBL(wST).R(SH)) >= 0.001 Then
                                    CapF = 1 : Exit For
                                End If
                            Next
                            If CapF = 0 Then
                                DCconv2(ix2).NewDC = DC_Srch(IDC_TBL(wST).cd)
                                Exit For
                            End If
                        Else
                            If Ca_Srch(IDC_TBL(wST).R(0)) = PDC_TBL(ix).R(0) Then
                                DCconv2(ix2).NewDC = DC_Srch(IDC_TBL(wST).cd)
                                Exit For
                            End If
                        End If
                    End If
                Next
NX_FC:
            Next
            ' Entries still without a parent code get consecutive numbers from CapC. Parent codes
            ' up to 20 give CapC 21; a kept child code 30 raises it to 31, so a clashing child
            ' code 11 becomes 31.
            DCconv2(0).OldDC = ix2
            If ix2 > 0 Then
                For ix1 = 1 To ix2
                    If DCconv2(ix1).NewDC <= 0 Then
                        DCconv2(ix1).NewDC = CapC
                        CapC = CapC + 1
                    End If
                Next
            End If
        End If
        '
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Child_DCadd uses LineTbl, StckTbl and DCconv2 as built here.
        Child_DCadd()
        Exit Sub
ERR_TRP_DCset:
        If Err.Number = 53 Then Resume Next
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox("Child_DCset " & Err.Number & ": " & ErrorToString(), , UpgradeUtility.ResourcesGetString(1562))
        Resume Next
    End Sub

    ''' <summary>
    ''' Starts a merge with PSt as parent: all working tables are cleared, the active board's stack
    ''' and line-type tables are copied to PST_TABL and PDC_TBL with their headers, and its
    ''' materials to the PCAP tables when a CAP file sits beside PSt.
    ''' </summary>
    Public Sub Parent_DCset(ByVal PSt As String)
        On Error GoTo ERR_TRP_DCset
        Dim ix As Short, CPname As String
        Call ReSet()
        P_Name = PSt
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Sizes come from the count in element 0, so elements 0 to count are copied.
        ReDim_UTILITY.DoReDim(Of S_TBL)(PST_TABL, DataSetLibrary.FilePackage.BoadFileModule.ST_TABL(0).SCD)
        For ix = 0 To DataSetLibrary.FilePackage.BoadFileModule.ST_TABL(0).SCD
            PST_TABL(ix) = DataSetLibrary.FilePackage.BoadFileModule.ST_TABL(ix)
        Next
        ReDim_UTILITY.DoReDim(Of DCAPT)(PDC_TBL, DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(0).cd)
        For ix = 0 To DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(0).cd
            PDC_TBL(ix) = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(ix)
        Next

        CPname = FileUtility.ChangeExtention(PSt, "CAP")
        ReDim PCAPTable(0)
        PCAPTable(0).NameNo = 0
        If FileUtility.GetFileExists(CPname) Then CapP_SLoad(CPname)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
ERR_TRP_DCset:
        If Err.Number = 53 Then Resume Next
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox("Parent_DCset " & Err.Number & ": " & ErrorToString(), , UpgradeUtility.ResourcesGetString(1562))
        Resume Next
    End Sub

    ''' <summary>
    ''' Gathers the stack and line codes used by one part into StckTbl and LineTbl, as Child_DCset
    ''' does for the drawing layers. Each (PNo, Pix) pair is handled once; PnameTbl remembers the
    ''' pairs.
    ''' </summary>
    Private Sub PartCH(ByRef PNo As Integer, ByRef Pix As Integer)
        Dim wIX As Integer, wEP As Integer, ix1 As Short, pCnt As Short
        For pCnt = 0 To PrtCNT - 1
            If PnameTbl(pCnt).PNo = PNo And PnameTbl(pCnt).Pix = Pix Then Exit Sub
        Next
        PnameTbl(PrtCNT).PNo = PNo : PnameTbl(PrtCNT).Pix = Pix
        PrtCNT = PrtCNT + 1
        ' The part keeps its layer 270 and 271 ranges in SP/EP slots 0 and 1 of IBF_IX(Pix),
        ' pointing into IBTF_DT.
        For ix1 = 270 To 271
            wIX = IBF_IX(Pix).SP(ix1 - 270)
            wEP = IBF_IX(Pix).EP(ix1 - 270)
            Do While wIX < wEP
                If IBTF_DT(wIX).flg Then
                    If IBTF_DT(wIX).IID = 9 Then
                        '243      ( 引き込み )                           02AF
                        wIX = IBTF_DT(wIX).R(0)
                        Continue Do
                    ElseIf IBTF_DT(wIX).typ = 13 Then
                        Dim ST As Short = IBTF_DT(wIX).DCD
                        For pCnt = 0 To StckCnt - 1
                            If StckTbl(pCnt) = ST Then GoTo NX1
                        Next
                        StckTbl(StckCnt) = ST : StckCnt = StckCnt + 1
                    End If
NX1:
                    ' Here only types below 11 contribute line codes.
                    If IBTF_DT(wIX).typ < 11 Then
                        Dim wST As Short = IBTF_DT(wIX).DCD
                        If wST >= 10 Then
                            '文字フォント以外
                            For pCnt = 0 To FLcnt - 1
                                If LineTbl(pCnt) = wST Then GoTo NX
                            Next
                            LineTbl(FLcnt) = wST : FLcnt = FLcnt + 1
                        End If
                    End If
                End If
NX:
                wIX = wIX + 1
            Loop
        Next
    End Sub

    ''' <summary>
    ''' Loads the child's material tables beside PASS into the CCAP arrays, then sets CNNo and NCnt
    ''' from the parent's tables for later Ca_Add calls. A CAR file with no entries ends the load
    ''' before CNNo and NCnt are set; a missing CAR file skips straight to them.
    ''' </summary>
    Private Sub CapC_SLoad(ByVal PASS As String)
        Dim chk As Integer
        On Error GoTo CapS_Err
        Dim MacPath As String = FileUtility.ChangeExtention(PASS, "CAR")

        ReDim CCAPTable(0)
        CCAPTable(0).NameNo = 0

        Dim ix As Integer, jx As Integer, ip As Integer
        If FileUtility.GetFileExists(MacPath) Then
            FileUtility.BinaryGet(MacPath, CCAPTable)
            If CCAPTable(0).NameNo = 0 Then Exit Sub

            MacPath = FileUtility.ChangeExtention(PASS, "CAP")
            If FileUtility.GetFileExists(MacPath) Then
                If FileUtility.GetFileSize(MacPath) > 0 Then
                    ' The macro file is a flat run of Single values, so the count is the file size
                    ' over 4 bytes; the allocation is rounded up to a multiple of 50, so 73 values
                    ' get room for 100.
                    CCAPMacroCnt = FileUtility.GetFileSize(MacPath) \ Len(CCAPMacro(0))
                    If CCAPMacroCnt Mod 50 > 0 Then CCAPMacroMax = CCAPMacroCnt + 50 - CCAPMacroCnt Mod 50

                    ReDim CCAPMacro(CCAPMacroMax)
                    FileUtility.BinaryGet(MacPath, CCAPMacro)
                End If
            End If

            'SET部情報
            MacPath = FileUtility.ChangeExtention(PASS, "CAL")
            If FileUtility.GetFileExists(MacPath) Then
                FileUtility.BinaryGet(MacPath, CCAPMDTable)
            End If
            'SET内容情報(ファイル)
            MacPath = FileUtility.ChangeExtention(PASS, "CAM")
            If FileUtility.GetFileExists(MacPath) Then
                If FileUtility.GetFileSize(MacPath) > 0 Then
                    With New StreamReader(MacPath, FileUtility.Encode)
                        ix = 0
                        While (.Peek <> -1)
                            ' Rows are allocated 50 at a time as lines are read.
                            If ix > CCAPMSetMax Then
                                CCAPMSetMax = CCAPMSetMax + 50
                                ReDim Preserve CCAPMSet(1, CCAPMSetMax)
                            End If
                            Dim ST As String = .ReadLine
                            ' Each line is split at its first asterisk into name (column 0) and
                            ' value (column 1); Ca_Srch and Ca_Add compare materials by the value
                            ' column.
                            CCAPMSet(0, ix) = Left(ST, InStr(ST, "*") - 1)
                            CCAPMSet(1, ix) = Right(ST, Len(ST) - InStr(ST, "*"))
                            ix = ix + 1
                        End While
                        CCAPMSetCnt = ix
                        .Close()
                    End With
                End If
            End If
            'SET内容情報(DXF)
            MacPath = FileUtility.ChangeExtention(PASS, "CAD")
            ' Finish strings, one per line, indexed by DIndex in CCAPMDTable.
            If FileUtility.GetFileExists(MacPath) Then
                With New StreamReader(MacPath, FileUtility.Encode)
                    ix = 0
                    While (.Peek <> -1)
                        If ix > CCAPDSetMax Then
                            CCAPDSetMax = CCAPDSetMax + 50
                            ReDim Preserve CCAPDSet(CCAPDSetMax)
                        End If
                        Dim ST As String = .ReadLine
                        CCAPDSet(ix) = ST
                        ix = ix + 1
                    End While
                    CCAPDSetCnt = ix
                    .Close()
                End With
            End If
        End If
        ' CNNo is one above the largest material number in PCAPTable; parent numbers 1, 2, 5 give
        ' 6.
        CNNo = 0
        Dim i As Integer
        For i = 1 To PCAPTable(0).NameNo
            If CNNo < PCAPTable(i).NameNo Then CNNo = PCAPTable(i).NameNo
        Next
        CNNo = CNNo + 1
        'マクロIDの採番
        NCnt = 0
        ' NCnt is one above the highest suffix after MacroPre among parent material names;
        ' suffixes 3 and 7 give 8, and none gives 1.
        For ix = 0 To PCAPMSetCnt - 1
            If InStr(PCAPMSet(0, ix), MacroPre) > 0 Then
                ' The suffix is what remains after dropping as many leading characters as MacroPre
                ' has.
                MacPath = Right(PCAPMSet(0, ix), Len(PCAPMSet(0, ix)) - Len(MacroPre))
                For jx = 1 To Len(MacPath)
                    ip = Asc(Mid(MacPath, jx, 1))
                    chk = 0
                    EE_Module1.MOJI_CHECK(ip, chk)
                    ' A character that makes MOJI_CHECK set chk to -1 keeps the suffix out.
                    If chk = -1 Then Exit For
                Next
                If chk >= 0 Then
                    chk = CInt(MacPath)
                    If NCnt < chk Then NCnt = chk   '新規材料名番号
                End If
            End If
        Next ix
        NCnt = NCnt + 1

        Exit Sub
' Any error resumes at the next statement.
CapS_Err:
        Resume Next
    End Sub

    ''' <summary>
    ''' Copies the parent's material tables from DD_Data_MODULE into the PCAP arrays with the same
    ''' counts and allocated sizes, so Ca_Add can append to them.
    ''' </summary>
    Private Sub CapP_SLoad(ByVal PASS As String)

        On Error GoTo CapS_Err
        Dim ix As Integer

        ReDim PCAPTable(DD_Data_MODULE.CAPTable(0).NameNo)
        For ix = 0 To DD_Data_MODULE.CAPTable(0).NameNo
            PCAPTable(ix) = DD_Data_MODULE.CAPTable(ix)
        Next
        ' PCAPMacro gets the source's allocated size while only the filled values are copied.
        ReDim PCAPMacro(DD_Data_MODULE.CAPMacroMax)
        For ix = 0 To DD_Data_MODULE.CAPMacroCnt - 1
            PCAPMacro(ix) = DD_Data_MODULE.CAPMacro(ix)
        Next
        PCAPMacroCnt = DD_Data_MODULE.CAPMacroCnt
        PCAPMacroMax = DD_Data_MODULE.CAPMacroMax

        ReDim PCAPMDTable(DD_Data_MODULE.CAPMDTable(0).NameNo)
        For ix = 0 To DD_Data_MODULE.CAPMDTable(0).NameNo
            PCAPMDTable(ix) = DD_Data_MODULE.CAPMDTable(ix)
        Next

        'SET内容情報(ファイル)
        ReDim PCAPMSet(1, DD_Data_MODULE.CAPMSetMax)
        For ix = 0 To DD_Data_MODULE.CAPMSetCnt - 1
            PCAPMSet(0, ix) = DD_Data_MODULE.CAPMSet(0, ix)
            PCAPMSet(1, ix) = DD_Data_MODULE.CAPMSet(1, ix)
        Next
        PCAPMSetCnt = DD_Data_MODULE.CAPMSetCnt
        PCAPMSetMax = DD_Data_MODULE.CAPMSetMax

        'SET内容情報(DXF)
        ReDim PCAPDSet(DD_Data_MODULE.CAPDSetMax)
        For ix = 0 To DD_Data_MODULE.CAPDSetCnt - 1
            PCAPDSet(ix) = DD_Data_MODULE.CAPDSet(ix)
        Next
        PCAPDSetCnt = DD_Data_MODULE.CAPDSetCnt
        PCAPDSetMax = DD_Data_MODULE.CAPDSetMax

        Exit Sub
CapS_Err:
        Resume Next
    End Sub
    ''' <summary>
    ''' Returns the parent material number equal to child material NO, or -1. Materials are equal
    ''' when their value strings in column 1 match and either neither has a finish (DIndex -1) or
    ''' both finish strings match. Only the first child entry with that number is tried.
    ''' </summary>
    Private Function Ca_Srch(ByVal NO As Single) As Integer
        Ca_Srch = -1
        ' No parent materials or a negative number: -1 without searching.
        If PCAPTable(0).NameNo = 0 Or NO < 0 Then Exit Function
        On Error GoTo _Ca_Srch
        Dim CPn As Integer, ix As Integer
        For CPn = 1 To CCAPMDTable(0).NameNo
            If NO = CCAPMDTable(CPn).NameNo Then
                For ix = 1 To PCAPMDTable(0).NameNo
                    If CCAPMSet(1, CCAPMDTable(CPn).MIndex) = PCAPMSet(1, PCAPMDTable(ix).MIndex) Then
                        '材料
                        If CCAPMDTable(CPn).DIndex = -1 And PCAPMDTable(ix).DIndex = -1 Then
                            Ca_Srch = PCAPMDTable(ix).NameNo
                            Exit Function
                        End If
                        If CCAPDSetCnt > 0 And PCAPDSetCnt > 0 And CCAPMDTable(CPn).DIndex >= 0 And PCAPMDTable(ix).DIndex >= 0 Then
                            '表面処理
                            If CCAPDSet(CCAPMDTable(CPn).DIndex) = PCAPDSet(PCAPMDTable(ix).DIndex) Then
                                Ca_Srch = PCAPMDTable(ix).NameNo
                                Exit Function
                            End If
                        End If
                    End If
                Next
                Exit Function
            End If
        Next
        Exit Function
_Ca_Srch:
        Resume Next
    End Function

    ''' <summary>
    ''' Appends child material NO to the parent and returns its new number, taken from CNNo.
    ''' Material and finish strings already in the parent are reused. A material whose name is taken
    ''' but whose value differs is renamed PELRANO_MACRO_&lt;NCnt&gt;.
    ''' </summary>
    Private Function Ca_Add(ByVal NO As Single) As Single

        ' Returns -1 when the child has no materials or NO is negative.
        On Error GoTo _Ca_Add
        Ca_Add = -1
        If CCAPTable(0).NameNo = 0 Or NO < 0 Then Exit Function
        Dim CPn As Integer, ix As Integer, SM As Single, SD As Single, DRand As Integer, D As Single

        ' SM and SD are the parent's row numbers for the material and finish; -1 until found or
        ' added.
        SM = -1 : SD = -1
        For CPn = 1 To CCAPMDTable(0).NameNo
            If NO = CCAPMDTable(CPn).NameNo Then
                '材料設定
                For ix = 0 To PCAPMSetCnt - 1
                    ' Material rows are matched on column 1 only.
                    If PCAPMSet(1, ix) = CCAPMSet(1, CCAPMDTable(CPn).MIndex) Then
                        SM = ix : Exit For
                    End If
                Next
                If SM < 0 Then
                    '材料リスト追加
                    If PCAPMSetMax < PCAPMSetCnt Then
                        PCAPMSetMax = PCAPMSetMax + 50
                        ReDim Preserve PCAPMSet(1, PCAPMSetMax)
                    End If
                    ' DRand flags a name already used by a parent row.
                    DRand = 0
                    For ix = 0 To PCAPMSetCnt - 1
                        If PCAPMSet(0, ix) = CCAPMSet(0, CCAPMDTable(CPn).MIndex) Then
                            DRand = 1
                            Exit For
                        End If
                    Next
                    If DRand = 0 Then
                        PCAPMSet(0, PCAPMSetCnt) = CCAPMSet(0, CCAPMDTable(CPn).MIndex)
                    Else
                        PCAPMSet(0, PCAPMSetCnt) = MacroPre & CStr(NCnt)
                        NCnt = NCnt + 1
                    End If
                    PCAPMSet(1, PCAPMSetCnt) = CCAPMSet(1, CCAPMDTable(CPn).MIndex)
                    SM = PCAPMSetCnt : PCAPMSetCnt = PCAPMSetCnt + 1
                End If
                '表面処理
                If CCAPMDTable(CPn).DIndex >= 0 Then
                    ' A finish is reused when an equal string exists, otherwise appended, the list
                    ' growing by 50.
                    For ix = 0 To PCAPDSetCnt - 1
                        If PCAPDSet(ix) = CCAPDSet(CCAPMDTable(CPn).DIndex) Then
                            SD = ix : Exit For
                        End If
                    Next
                    If SD < 0 Then
                        '表面処理追加
                        If PCAPDSetMax <= PCAPDSetCnt Then
                            PCAPDSetMax = PCAPDSetMax + 50
                            ReDim Preserve PCAPDSet(PCAPDSetMax)
                        End If
                        PCAPDSet(PCAPDSetCnt) = CCAPDSet(CCAPMDTable(CPn).DIndex)
                        SD = PCAPDSetCnt : PCAPDSetCnt = PCAPDSetCnt + 1
                    End If
                End If
                '
                ReDim Preserve PCAPMDTable(PCAPMDTable(0).NameNo + 1)
                ' The new material record takes CNNo with the found or added rows and the child's
                ' Unit.
                PCAPMDTable(0).NameNo = PCAPMDTable(0).NameNo + 1

                PCAPMDTable(PCAPMDTable(0).NameNo).NameNo = CNNo
                PCAPMDTable(PCAPMDTable(0).NameNo).MIndex = SM
                PCAPMDTable(PCAPMDTable(0).NameNo).DIndex = SD
                PCAPMDTable(PCAPMDTable(0).NameNo).Unit = CCAPMDTable(CPn).Unit

                Exit For
            End If
        Next
        '
        ReDim Preserve PCAPTable(PCAPTable(0).NameNo + 1)
        ' The PCAPTable entry is added even when NO is missing from the child's CCAPMDTable.
        PCAPTable(0).NameNo = PCAPTable(0).NameNo + 1

        PCAPTable(PCAPTable(0).NameNo).NameNo = CNNo
        ' CNNo advances so each call hands out a fresh number.
        Ca_Add = CNNo : CNNo = CNNo + 1
        'マクロ追加
        For CPn = 1 To CCAPTable(0).NameNo
            ' The child's macro run for NO, starting at its MIndex, is copied value by value up to
            ' and including the -1 that ends it; the new entry's MIndex points at the copy's
            ' start.
            If NO = CCAPTable(CPn).NameNo Then
                PCAPTable(PCAPTable(0).NameNo).MIndex = PCAPMacroCnt
                D = CCAPTable(CPn).MIndex
ADDLOOP:
                If PCAPMacroCnt >= PCAPMacroMax Then
                    PCAPMacroMax = PCAPMacroMax + 50
                    ReDim Preserve PCAPMacro(PCAPMacroMax)
                End If
                PCAPMacro(PCAPMacroCnt) = CCAPMacro(D)
                PCAPMacroCnt = PCAPMacroCnt + 1
                If CCAPMacro(D) <> -1 Then
                    D = D + 1
                    GoTo ADDLOOP
                Else
                    Exit For
                End If
            End If
        Next
        Exit Function
_Ca_Add:
        Resume Next
    End Function

    ''' <summary>
    ''' Finds a parent line code whose definition equals child code DCD, or -1: same typ and, for
    ''' non-material types, a parent code below 10000 with R(0) to R(4) within 0.001; for typ 15, a
    ''' material equal through Ca_Srch.
    ''' </summary>
    Private Function DC_Srch(ByVal DCD As Integer) As Integer
        DC_Srch = -1
        On Error GoTo _DC_Srch
        Dim CDC As Integer, IDD As Integer, cnt9 As Integer, ix As Integer
        For CDC = 1 To IDC_TBL(0).cd
            If DCD = IDC_TBL(CDC).cd Then
                For ix = 1 To PDC_TBL(0).cd
                    If IDC_TBL(CDC).typ = PDC_TBL(ix).typ Then
                        '文字以外
                        If IDC_TBL(CDC).typ <> 15 Then
                            If PDC_TBL(ix).cd < 10000 Then
                                IDD = 0
                                For cnt9 = 0 To 4
                                    If Math.Abs(PDC_TBL(ix).R(cnt9) - IDC_TBL(CDC).R(cnt9)) >= 0.001 Then IDD = 1 : Exit For
                                Next
                                If IDD = 0 Then DC_Srch = PDC_TBL(ix).cd : Exit Function
                            End If
                        Else
                            If Ca_Srch(IDC_TBL(CDC).R(0)) = PDC_TBL(ix).R(0) Then DC_Srch = PDC_TBL(ix).cd : Exit Function
                        End If
                    End If
                Next
                Exit Function
            End If
        Next
        Exit Function
_DC_Srch:
        Resume Next
    End Function

    ''' <summary>
    ''' Part already scanned by PartCH; only PNo and Pix are used here.
    ''' </summary>
    Private Structure Pname_Tbl
        Dim PNo As Short, Pname As String, Pix As Integer, Hflg As Byte
    End Structure
    ''' <summary>
    ''' One mapping from a child code to a parent code; in a DC_CONV array, element 0's OldDC holds
    ''' the count.
    ''' </summary>
    Private Structure DC_CONV
        Implements IFixedArrayInterface
        Dim OldDC As Short, NewDC As Short
        ''' <summary>
        ''' Empty, as both fields are plain Short values with nothing to set up.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
    End Structure
End Module
