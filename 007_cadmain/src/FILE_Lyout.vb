' Holds the shared layout state of the board being edited and the routines that move parts of it
' between memory and the board's side files. Beta records in BETAP, counted by nBETAP, are read
' from the SRF file, upgraded from an older record layout when the file size matches it, and
' otherwise rebuilt by InitBeta and AddBeta from the plane and layer tables. DelBeta and CopyBeta
' edit the same array and keep nBETAP in step. NPT pins, layer colours in SYSTEM.col and DRC
' records use the same size-checked binary reads and writes, while net tables go through the
' active board file's loaders.
Option Strict Off
Option Explicit On
Imports Common
Imports Common.BFIndex_MODULE
Imports Common.PAD_MODULE
Imports Common.TFDATA_MODULE
Imports Common.BETAPARA_MODULE
Imports Common.Moji_MODULE
Imports Common.ChrContour_MODULE
Imports Common.C_InsPara_MODULE
Imports Common.PALETTE_MODULE
Imports Common.NETPARA_MODULE
Imports Common.B_ID_MODULE
Imports Common.NAF_CMPNT_MODULE
Imports Common.CLR_MODULE
Imports Common.KAN_0_MODULE
Imports Common.P_TBL_MODULE
Imports Common.DFTPARA_MODULE
Imports Common.SERPARA_MODULE
Imports Common.CakePara_MODULE
Imports Common.MARKPARA_MODULE
Imports Common.BLKPARA_MODULE
Imports Common.Strimagn_MODULE
Imports Common.STRDT_MODULE
Imports Common.CADDAT21_MODULE
Imports Common.CADDATA21B_MODULE
Imports Common.NCpara_MODULE
Imports Common.SILKPARA_MODULE
Imports Common.LINE_PARA_MODULE
Imports Common.CBLKPARA_MODULE
Imports Common.CCHKMAX_MODULE
Imports Common.BSIZE_MODULE
Imports Common.OPTPARA_MODULE
Imports Common.DRCPARA_MODULE
Imports Common.EDDSET_MODULE
Imports Common.Declare_Nclstd
Imports Common.DCAPT_MODULE
Imports Common.ExttblMODULE
Imports Common.Npttbl_MODULE

Imports Common.PathUtility
Imports Common.FileUtility
Imports Common.UpgradeUtility
Imports Common.ResultUtility
Imports Common.StringUtility
Imports Common.ReDim_UTILITY

Imports cad_main有償版.work_Module
Imports cad_main有償版.ZOOM_Module

Imports DataSetLibrary
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.SubFileLyoutModule
Imports DataSetLibrary.FilePackage.CsMarkFileModule
Imports DataSetLibrary.ShapeFileModule
Imports DataSetLibrary.FilePackage

Module FILE_LYOUT

    '*ペア間隔情報
    Public Pair() As PairLay

    '**現在処理中の１版のファイル名を作る
    Public BF_NO As Single
    Public NOW_BF_NO As Single
    Public NOW_BF_NM As String

    Public BFIX As BFIndex

    ''***************表裏共通パターンインテックス情報
    Public BC_TFDT() As TFDATA
    Public BC_PP As Single

    Public WBF_IX() As BFIndex
    Public WBTF_DT() As TFDATA

    ''***************表裏パターンインテックス情報
    Public BP_TF_IX(299, 1) As TFIndex
    Public BP_TFDT_CNT(1) As Long
    Public BP_TF_DT(,) As TFDATA

    ''***************基本パターン　新設　2009/2/24********************************
    Public BB_TF_IX(299) As TFIndex
    Public BB_TF_DT() As TFDATA
    Public BB_TFDT_CNT As Long

    Public TBL_EX() As DCAPT

    ''****************************************************
    Public NET0 As NETPARA
    Public S_NETS() As NETPARA '' 集中定数の設定用

    Public DRCP() As DRCPARA
    Public DRC2() As DRCPARA2 ' SPECIAL DRC 層別、ランク
    Public DRC3() As DRCPARA3

    '▼***************************************
    '*＊  ベーター情報構造体                    *
    '***************************************
    Public nBETAP As Short
    ''' <summary>
    ''' Grown one record at a time by AddBeta and CopyBeta and shrunk by DelBeta; nBETAP holds its
    ''' element count.
    ''' </summary>
    Public BETAP() As BETAPARA

    'ベーター情報旧
    Public BETAP_OLD_COUNT As Integer
    Public BETAP_OLD As Common.BETAPARA_MODULE.BETAPARA_OLD()

    Public NextNet As Integer
    Public EXTNET() As Exttbl

    Public nNPTPIN As Integer
    Public NPTPIN() As Npttbl

    Public nSILKP As Short
    Public SILKP() As SILKPARA

    Public CCHKP As CCHKPARA

    ''' <summary>
    ''' Upper bound of Cross_Lay, so that array has 212 entries, 0 to 211.
    ''' </summary>
    Public Const CLCount As Integer = 211

    Public nPLTF As Short
    Public PLTF() As PALETTE

    Public LayColor As LayColorT

    Public ArtTbl() As Artlayr
    Public ArtTno As Integer
    Public HolTbl() As Holtabl
    Public HolTno As Short

    '**  透孔配置時の透孔データ格納変数
    Public Cross_Lay(CLCount) As Cross_TYP

    '▼***************************************
    '*＊  印字パラメータ構造体                         *
    '***************************************
    Public MojiP(9) As Moji_Para

    Public LAY_Zno(255) As Short
    Public LayerZoku(255) As Short
    Public ZokuLayer(320) As Short

    Public NP As NCpara
    Public BF_NAME() As String

    '接続チェックレイヤーﾌﾟﾛﾊﾟﾃｨﾃｰﾌﾞﾙ
    Public BK_ID As B_ID
    Public BK_ID2 As B_ID2

    Public KAN_MAX0 As Single
    Public KAN_R() As KAN_0
    Public KAN_R_MAX As Single

    Public CRPPrm As CRParam

    'CR PパラメーターパスNO
    Public CRPPrmPF(4) As String


    ''' <summary>
    ''' Loads the active board's net tables, passing a name built from TEMP_DIR and DUMMY;
    ''' SetNetColor runs right after Nets, Netz and Netc, so colours are set even when the viewer
    ''' check stops the load.
    ''' </summary>
    Public Sub GetNetFile()
        Try

            Dim dummyName As String = TEMP_DIR & "DUMMY."
            DataSet.ActiveBoardFile.Nets.Load(dummyName)
            DataSet.ActiveBoardFile.Netz.Load(dummyName)
            DataSet.ActiveBoardFile.Netc.Load(dummyName)
            SetNetColor()

            If License.IsViewer = True Then
                Exit Sub
            End If


            DataSet.ActiveBoardFile.Netp.Load(dummyName)

            DataSet.ActiveBoardFile.Bnk.Load(dummyName)
        Catch ex As Exception
            ' A load failure is shown in a message box and swallowed, so the tables after the
            ' failing one are not loaded by this call and the caller sees no error.
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Saves Nets and Netz, then Netp unless running as a viewer, all under B_FILE_NAME; failures
    ''' are only shown in a message box.
    ''' </summary>
    Public Sub PutNetFile()

        Try

            DataSet.ActiveBoardFile.Nets.Save(B_FILE_NAME)
            DataSet.ActiveBoardFile.Netz.Save(B_FILE_NAME)
            If License.IsViewer = True Then

                Exit Sub
            End If
            DataSet.ActiveBoardFile.Netp.Save(B_FILE_NAME)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the beta records of the board, or of fp when given, into BETAP and sets nBETAP. When
    ''' the SRF file cannot be converted, fits neither record layout or fails to read, the array is
    ''' rebuilt by InitBeta instead.
    ''' </summary>
    Public Sub GetSrfFile(Optional ByRef fp As String = "")
        Dim fileSize As Integer
        Dim baseName As String
        Dim ret As Integer
        Dim fileName As String
        Dim tempName As String = ""
        Dim i, j As Integer
        On Error GoTo ErrorHandler
        DoReDim(BETAP, 0, False)
        If fp = "" Then
            baseName = B_FILE_NAME
        Else
            baseName = fp
        End If
        fileName = ChangeExtention(baseName, "SRF")
        ' A result of -1 skips to the default build at label 200; a positive result means a
        ' converted copy named in tempName is read instead of the original and deleted afterwards.
        ret = ConvertFmt(fileName, 4, tempName)
        If ret <> -1 Then
            If ret > 0 Then
                fileName = tempName
            End If
100:
            fileSize = GetFileSize(fileName, -1)
            ' The layout is chosen by file size: with a 100-byte current record and an 80-byte old
            ' one, 400 bytes read as four current records, 240 bytes as three old ones upgraded
            ' one by one, and 250 bytes fall to the defaults. A size fitting both is read as
            ' current.
            If fileSize Mod Len(New BETAPARA_IO) = 0 Then
                BinaryGetIO(Of BETAPARA, BETAPARA_IO)(fileName, BETAP)
            ElseIf fileSize Mod Len(New BETAPARA_OLD_IO) = 0 Then
                BinaryGetIO(Of BETAPARA_OLD, BETAPARA_OLD_IO)(fileName, BETAP_OLD)
                ReDim BETAP(BETAP_OLD.Length - 1)
                For i = 0 To BETAP_OLD.Length - 1
                    BETAP(i) = BETAP_OLD(i).VerUpData()
                Next
            Else
                GoTo 200
            End If
110:
            nBETAP = BETAP.Length
            For j = 0 To nBETAP - 1
                ' Records whose afg is zero take oct_Renamed plus one, e.g. an oct_Renamed of 2
                ' gives afg 3; nonzero values are kept.
                If BETAP(j).afg = 0 Then
                    BETAP(j).afg = BETAP(j).oct_Renamed + 1
                End If
            Next
            If tempName <> "" Then
                FileDelete(tempName)
            End If
            Exit Sub
        End If
200:
        ' A converted temporary file left by a failed read goes too.
        FileDelete(tempName)
        InitBeta()
        Exit Sub
ErrorHandler:
        ' Erl reports the last numeric label passed, so an error anywhere between labels 100 and
        ' 110, including a failed read, goes to the default build; other errors continue with the
        ' next statement.
        If Erl() = 100 Then
            Resume 200
        End If
        ' Any other error resumes at the next statement.
        Resume Next
    End Sub

    ''' <summary>
    ''' The old file is deleted before writing, so with no beta records the board is left with no
    ''' SRF file rather than an outdated one.
    ''' </summary>
    Public Sub PutSrfFile(Optional ByRef fp As String = "")
        Dim baseName As String
        If fp = "" Then
            baseName = B_FILE_NAME
        Else
            baseName = fp
        End If
        Dim fileName As String = ChangeExtention(baseName, "SRF")
        FileDelete(fileName)
        If nBETAP = 0 Then
            Exit Sub
        End If
        BinaryPutIO(Of BETAPARA, BETAPARA_IO)(fileName, BETAP)
    End Sub

    ''' <summary>
    ''' Builds a default beta record for each plane from 1 to PL_TBL(0).PNo - 1 that has no
    ''' qualifying layer; sct and ict start at zero and go by reference, so AddBeta numbers its
    ''' generated names in sequence across the calls.
    ''' </summary>
    Private Sub InitBeta()
        Dim i, sct, ict As Short
        Dim used(64) As Short
        sct = 0
        ict = 0
        nBETAP = 0
        For i = 1 To PL_TBL(0).PNo - 1
            used(i) = 0
        Next
        For i = 1 To 255
            ' A layer marks its plane only if it has flg 1, POJ 2 and a plane inside the range;
            ' e.g. with PL_TBL(0).PNo of 5 and such a layer on plane 3, planes 1, 2 and 4 each get
            ' a record.
            If TF_IX(i).flg = 1 And TF_IX(i).POJ = 2 And TF_IX(i).PNo > 0 And TF_IX(i).PNo < PL_TBL(0).PNo Then
                used(TF_IX(i).PNo) = 1
            End If
        Next
        For i = 1 To PL_TBL(0).PNo - 1
            If used(i) = 0 Then
                AddBeta(i, sct, ict)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends a record for plane ply at index nBETAP with defaults and a generated name. A ply of
    ''' zero or below uses layer 1 for table and gap lookups, while the name choice and the layer
    ''' match use ply as given.
    ''' </summary>
    Public Sub AddBeta(ByRef ply As Short, ByRef sct As Short, ByRef ict As Short)
        DoReDim(True, BETAP, nBETAP)
        Dim i, layer As Short
        If ply > 0 Then
            layer = ply
        Else
            layer = 1
        End If
        BETAP(nBETAP).flg = 1
        BETAP(nBETAP).ply = layer
        ' Plane 0 is named by record position; the first and last planes get a fixed name when
        ' P_ZOK is 1, otherwise the next sct number; other planes take the next ict number. If the
        ' last plane is plane 1, Case 1 matches first.
        Select Case ply
            Case 0
                BETAP(nBETAP).pnm = ResourcesGetString(2262) & Str(nBETAP + 1)
            Case 1
                If PL_TBL(layer).P_ZOK = 1 Then
                    BETAP(nBETAP).pnm = ResourcesGetString(6408)
                Else
                    sct = sct + 1
                    BETAP(nBETAP).pnm = ResourcesGetString(3185) & Str(sct)
                End If
            Case PL_TBL(0).PNo - 1
                If PL_TBL(layer).P_ZOK = 1 Then
                    BETAP(nBETAP).pnm = ResourcesGetString(3755)
                Else
                    sct = sct + 1
                    BETAP(nBETAP).pnm = ResourcesGetString(3185) & Str(sct)
                End If
            Case Else
                ict = ict + 1
                BETAP(nBETAP).pnm = ResourcesGetString(3472) & Str(ict)
        End Select
        BETAP(nBETAP).sfg = 0
        BETAP(nBETAP).cfg = 0
        BETAP(nBETAP).dfg = 0
        BETAP(nBETAP).cpn = 0
        BETAP(nBETAP).oct_Renamed = 0
        BETAP(nBETAP).afg = 3
        BETAP(nBETAP).oly = 0
        BETAP(nBETAP).ely = 0
        For i = 1 To 255
            BETAP(nBETAP).inh(i) = 0
            BETAP(nBETAP).igp(i) = 0
        Next
        BETAP(nBETAP).bcd = 0
        BETAP(nBETAP).SCD = 0
        BETAP(nBETAP).lly(0) = 1
        For i = 1 To 255
            ' And binds tighter than Or, so an active layer on plane ply qualifies when L_ZOK is
            ' 2, 12, or 31 to 140; it gets the plane's gap from DRCG(0), the rest are cleared.
            If TF_IX(i).flg = 1 And TF_IX(i).PNo = ply And (TF_IX(i).L_ZOK = 2 Or TF_IX(i).L_ZOK = 12 Or TF_IX(i).L_ZOK > 30 And TF_IX(i).L_ZOK < 141) Then
                BETAP(nBETAP).lly(i) = 1
                BETAP(nBETAP).lgp(i) = DRCG(0).gap(layer - 1, 0, 0)
            Else
                BETAP(nBETAP).lly(i) = 0
                BETAP(nBETAP).lgp(i) = 0
            End If
        Next
        BETAP(nBETAP).win(0) = 0
        BETAP(nBETAP).win(1) = DRCG(0).gap(layer - 1, 0, 0)
        BETAP(nBETAP).stk(0) = DRCG(0).gap(layer - 1, 12, 0)
        BETAP(nBETAP).stk(1) = -1
        ' All eleven stack slots start at -1, then the first three become 2, 6 and 7.
        For i = 0 To 10
            BETAP(nBETAP).Stack(i) = -1
        Next
        BETAP(nBETAP).Stack(0) = 2
        BETAP(nBETAP).Stack(1) = 6
        BETAP(nBETAP).Stack(2) = 7
        BETAP(nBETAP).del = 0
        BETAP(nBETAP).SIG(0) = ""
        ' The count rises only after filling, since every line above addresses the new record as
        ' BETAP(nBETAP).
        nBETAP = nBETAP + 1
    End Sub

    ''' <summary>
    ''' Removes the record at zero-based index PNo by copying each later record one place down, then
    ''' drops the last slot.
    ''' </summary>
    Public Sub DelBeta(ByRef PNo As Short)
        Dim i As Short
        For i = PNo + 1 To nBETAP - 1
            BETAP(i - 1).Copy(BETAP(i))
        Next
        nBETAP = nBETAP - 1
        If nBETAP = 0 Then
            ' With no records left the array becomes Nothing until AddBeta or GetSrfFile fills it
            ' again.
            Erase BETAP
        Else
            DoReDim(True, BETAP, nBETAP - 1)
        End If
    End Sub

    ''' <summary>
    ''' Appends a copy of the record at index PNo as the new last record.
    ''' </summary>
    Public Sub CopyBeta(ByRef PNo As Short)
        DoReDim(True, BETAP, nBETAP)
        BETAP(nBETAP).Copy(BETAP(PNo))
        nBETAP = nBETAP + 1
    End Sub

    Public Sub GetNptFile(Optional ByRef fp As String = "")
        nNPTPIN = 0
        Dim baseName As String
        If fp = "" Then
            baseName = B_FILE_NAME
        Else
            baseName = fp
        End If
        If baseName = "" Then
            Exit Sub
        End If
        Dim count As Integer
        Dim fileName As String = ChangeExtention(baseName, "NPT")
        ' The reset comes before the file checks so that NPTPIN(0) can be measured as the record
        ' size below.
        DoReDim(NPTPIN, 0, False)
        If Not GetFileExists(fileName) Then
            Exit Sub
        End If
        ' A partial record at the end is dropped, e.g. a size of 2.6 records gives 2.
        count = CInt(GetFileSize(fileName, -1) \ Len(NPTPIN(0)))
        If count = 0 Then
            Exit Sub
        End If
        DoReDim(NPTPIN, count - 1, False)
        nNPTPIN = count
        BinaryGet(fileName, NPTPIN)
    End Sub

    '20170607
    Public Sub PutNptFile(Optional ByRef fp As String = "")
        On Error GoTo ErrorHandler
        Dim baseName As String
        If fp = "" Then
            baseName = B_FILE_NAME
        Else
            baseName = fp
        End If
        If baseName = "" Then
            Exit Sub
        End If
        Dim fileName As String = ChangeExtention(baseName, "NPT")
100:
        ' An error from the delete resumes at the next statement. With no pins nothing is
        ' written; a write error reaches the caller.
        FileDelete(fileName)
        If nNPTPIN = 0 Then Exit Sub
110:
        BinaryPut(fileName, NPTPIN)
        Exit Sub
ErrorHandler:
        If Erl() = 100 Then
            Resume Next
        End If
        ' Err.Raise keeps the original number, source and description, so the caller sees the
        ' failing statement's error.
        Err.Raise(Err.Number, Err.Source, Err.Description)
    End Sub


    Public Sub GetLayerColor()
        On Error GoTo ErrorHandler
        Dim fileName As String = SYS_DIR & "SYSTEM.col"
        Dim i As Short
        ' A SYSTEM.col of at least one byte is used as it is. Only a smaller size or a read
        ' error leads to the defaults below.
100:
        If GetFileSize(fileName, -1) >= 1 Then
            BinaryGet(fileName, LayColor)
            Exit Sub
        End If
200:
        ' Defaults for layers 1 to 255: each takes its attribute from LayerZoku; inactive layers
        ' draw blue for line and fill, active ones copy their colours from TF_IX.
        For i = 1 To 255
            LayColor.zno(i) = LayerZoku(i)
            If TF_IX(i).flg = 0 Then
                LayColor.lcl(i) = RGB(0, 0, 255)
                LayColor.fcl(i) = RGB(0, 0, 255)
            Else
                LayColor.lcl(i) = TF_IX(i).L_COL
                LayColor.fcl(i) = TF_IX(i).F_COL
            End If
        Next
        ' Writing the defaults back lets the next call find a non-empty SYSTEM.col and read it
        ' instead of rebuilding.
        PutLayerColor()
        Exit Sub
ErrorHandler:
        If Erl() = 100 Then
            Resume 200
        End If
        Resume Next
    End Sub

    Public Sub PutLayerColor()
        Dim fileName As String = SYS_DIR & "SYSTEM.col"
        BinaryPut(fileName, LayColor)
    End Sub

    ''' <summary>
    ''' Calls Initialize on each module-level structure; run it before the routines here fill
    ''' members such as LayColor.lcl.
    ''' </summary>
    Public Sub File_Lyout_Initialize()
        BFIX.Initialize()
        TFDT.Initialize()
        BTFDT.Initialize()
        NET0.Initialize()
        CCHKP.Initialize()
        LayColor.Initialize()
        NP.Initialize()
        CRPPrm.Initialize()
    End Sub

#Region "●ファイル取得Library"

    ''From [ViewerNet2012 FILE_LYOUT.BM]
    Sub GetDrcFile(ByVal Filename As String)
        DoReDim(DRCP, 0, False)
        If Filename = "" Then
            Exit Sub
        End If
        ' A size that is not a whole number of current DRC records is read as the older layout
        ' through OldArray; a size dividing evenly, zero included, is read directly.
        If GetFileSize(Filename, -1) Mod Len(DRCP(0)) <> 0 Then
            Dim oldFile As New OldArray(Of DRCPARA, OLD_DRCPARA)
            oldFile.Open(Filename, DRCP)
        Else
            BinaryGet(Filename, DRCP)
        End If
    End Sub
#End Region
End Module
