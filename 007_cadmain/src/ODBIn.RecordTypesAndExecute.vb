' Holds the record structures, a package lookup list and a folder watcher used by the import form,
' and the form's button handlers. The Exec handler checks the layer and rout number assignments
' held in LayerData and RoutData and asks for confirmation. It then either re-zips the first entry
' found under the selected step and hands over to Timer1, or calls ReadMain and rebuilds
' apertures, picks, maps, extents and the view. Other handlers clear imported board data, save or
' load import parameters, unpack a .tgz archive with 7z through a temporary batch file, and parse
' the unit record.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

#Region "定数定義"

#End Region
#Region "Windows フォーム デザイナで生成されたコード "
#End Region
#Region "明細情報"
    ''' <summary>
    ''' Per-layer import setting. ExecBtn_Click skips rows with Flg 0, treats Lno 0 as an unassigned
    ''' number, and leaves Attr 9 rows out of the duplicate-number checks.
    ''' </summary>
    Public Structure LayerSet
        Dim Flg As Short
        Dim Attr As Short
        Dim Poj As Short
        Dim Rno As Short
        Dim Lno As Short
        Dim Lno2 As Short
        ''' <summary>
        ''' VBFixedString only sets the length used by the VB file I/O functions; the in-memory
        ''' string is not padded.
        ''' </summary>
        <VBFixedString(64)> Dim Name As String
        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Init()
            ' Init leaves the row unselected (Flg 0), so the layer checks skip it until Flg is
            ' set.
            Flg = 0
            Attr = -1
            Poj = 1
            Rno = CShort(0)
            Lno = 0
            Lno2 = 0
            Name = ""
        End Sub
    End Structure
    Public Structure NetList
        Dim ID As Short
        <VBFixedString(32)> Dim Name As String
        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub init()
            ' ID -1 marks an entry with no net assigned.
            ID = -1
            Name = ""
        End Sub
    End Structure
    Public Structure NetPoint
        Dim ID As Integer
        Dim Size As Single
        Dim X As Single
        Dim Y As Single
        Dim Side As Short
        Dim Kind As Short

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub init()
            ' Side and Kind use -1 for "not set", which zero could not express because zero is a
            ' valid value.
            ID = -1
            Size = 0
            X = 0
            Y = 0
            Side = -1
            Kind = -1
        End Sub
    End Structure
    Public Structure CmpSet
        Dim ID As Short
        Dim PkgID As Short
        Dim X As Single
        Dim Y As Single
        Dim Ang As Single
        Dim Hgt As Single
        Dim Mr As Short
        <VBFixedString(52)> Dim Name As String
        Dim PN As String


        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub init()
            ID = -1
            PkgID = -1
            X = 0
            Y = 0
            Mr = 0
            Hgt = 0
            Name = ""
            PN = ""

        End Sub
    End Structure
    ''' <summary>
    ''' Per-pin placement record; CmpID and NetID use -1 on init for "no component" and "no net".
    ''' </summary>
    Public Structure TopSet
        Dim PinNo As Short
        Dim CmpID As Short
        Dim X As Single
        Dim Y As Single
        Dim Ang As Single
        Dim Mr As Short
        Dim NetID As Short
        <VBFixedString(8)> Dim ToeName As String

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub init()
            PinNo = -1
            CmpID = -1
            X = 0
            Y = 0
            Mr = 0
            NetID = -1
            ToeName = ""
        End Sub
    End Structure
    Public Structure PinSet
        <VBFixedString(8)> Dim Name As String
        Dim X As Single
        Dim Y As Single
        Dim w As Single
        Dim h As Single
        Dim type As Short
        Dim etype As Short
        Dim mtype As Short
        Dim ftype As Short
        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub init()
            Name = ""
            X = 0
            Y = 0
            w = 0
            h = 0
            type = 0
            etype = 0
            mtype = 0
            ftype = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Pin record that can be tied to a component and a pin by index; -1 in cmpid and pinid means
    ''' not yet linked.
    ''' </summary>
    Public Structure PinSet2
        <VBFixedString(8)> Dim Name As String
        Dim X As Single
        Dim Y As Single
        Dim cmpid As Integer
        Dim pinid As Integer
        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub init()
            Name = ""
            X = 0
            Y = 0
            cmpid = -1
            pinid = -1

        End Sub
    End Structure
    ''' <summary>
    ''' All four indexes start at -1 so an entry that was never filled can be told apart from one
    ''' pointing at index 0.
    ''' </summary>
    Public Structure SntSet
        Dim NID As Integer
        Dim Tb As Integer
        Dim Cmp As Integer
        Dim Pin As Integer
        Public Sub init()
            NID = -1
            Tb = -1
            Cmp = -1
            Pin = -1
        End Sub
    End Structure
    ''' <summary>
    ''' Same -1 convention as SntSet for each index field.
    ''' </summary>
    Public Structure FidSet
        Dim Kind As Integer
        Dim Layer As Integer
        Dim Fid As Integer
        Dim Cmp As Integer
        Dim Pin As Integer
        Public Sub init()
            Kind = -1
            Layer = -1
            Fid = -1
            Cmp = -1
            Pin = -1
        End Sub

    End Structure
    ''' <summary>
    ''' CD and OCD start at 0, not -1, unlike the index fields of the other records.
    ''' </summary>
    Public Structure PadSet
        Dim CD As Short
        Dim OCD As Short
        Dim Ang As Double
        Dim MR As Short
        Public Sub init()
            CD = 0
            OCD = 0
            Ang = 0.0
            MR = 0
        End Sub

    End Structure
    ''' <summary>
    ''' Reference record; TB is a plain Boolean that init sets to False.
    ''' </summary>
    Public Structure RefSet
        Dim RefName As String
        Dim TB As Boolean
        Dim CompName As String

        Public Sub init()
            RefName = ""
            TB = False
            CompName = ""
        End Sub

    End Structure
    ''' <summary>
    ''' Unordered list of (id, Name, pp) entries. Duplicate ids are allowed, and lookups return the
    ''' first match.
    ''' </summary>
    Public Class PKGData
        Private _datas As List(Of Pack) = New List(Of Pack)

        Public Structure Pack
            Dim id As Integer
            Dim Name As String
            Dim pp As Double


            ''' <summary>
            ''' MyClass.New() runs the structure's default initialiser first, zeroing every field
            ''' before the three assignments.
            ''' </summary>
            Public Sub New(ByVal _id As Integer, ByVal _Name As String, ByVal _pp As Double)
                MyClass.New()
                id = _id
                Name = _Name
                pp = _pp
            End Sub
        End Structure


        ''' <summary>
        ''' Returns the count after the append, which equals the 1-based position of the new entry;
        ''' e.g. the third Add returns 3.
        ''' </summary>
        Public Function Add(ByVal id As Integer, ByVal Name As String, ByVal pp As Double) As Integer
            _datas.Add(New Pack(id, Name, pp))
            Return _datas.Count
        End Function
        ''' <summary>
        ''' Linear search by id. A missing id returns 0, so it looks the same as an entry whose pp
        ''' is 0. With entries (5, "A", 1.27) and (5, "B", 2.0), GetIndex(5) gives 1.27.
        ''' </summary>
        Public Function GetIndex(ByVal id As Integer) As Double
            Dim i As Integer
            For i = 0 To _datas.Count - 1
                If (id = _datas(i).id) Then
                    Return _datas(i).pp
                End If
            Next
            Return 0
        End Function
        Public Sub New()
            Clear()
        End Sub
        Public Sub Clear()
            _datas.Clear()
        End Sub
        Public Function Count() As Integer
            Return _datas.Count
        End Function

    End Class
    ''<summary>指定フォルダ内の全てのファイルの変更を監視するWatcherクラス</summary>
    Public Class FolderWatcher
        ''<summary>内包するFileSystemWatcher</summary>
        Private watcher As System.IO.FileSystemWatcher = Nothing
        ''' <summary>
        ''' Full path of the most recent Changed event. It stays Nothing if no such event arrives
        ''' before EndWatch.
        ''' </summary>
        Public Path As String

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="watchFolder">監視するフォルダのパス</param>
        Public Sub New(ByVal watchFolder As String)
            '初期化
            Me.watcher = New System.IO.FileSystemWatcher

            '監視するディレクトリを指定
            watcher.Path = watchFolder
            '最終更新日時、最終アクセス日時、フォルダ名の変更を監視する
            watcher.NotifyFilter = IO.NotifyFilters.DirectoryName _
                Or IO.NotifyFilters.LastWrite _
                Or IO.NotifyFilters.LastAccess
            'すべてのファイルを監視
            watcher.Filter = ""
            '子ディレクトリは監視しない
            watcher.IncludeSubdirectories = False

            'イベントハンドラの追加
            AddHandler Me.watcher.Changed, _
                New FileSystemEventHandler(AddressOf Me.watcher_Changed)
        End Sub

        ''<summary>監視を開始する</summary>
        Public Sub StartWatch()
            ' Events are raised only while this is True. Handlers run on a thread-pool thread
            ' because no SynchronizingObject is set.
            Me.watcher.EnableRaisingEvents = True
        End Sub

        ''<summary>監視を終了する</summary>
        Public Sub EndWatch()
            Me.watcher.EnableRaisingEvents = False
            ' After EndWatch the inner watcher is disposed and set to Nothing, so the instance
            ' cannot be restarted; a new FolderWatcher is needed.
            Me.watcher.Dispose()
            Me.watcher = Nothing
        End Sub

        ''<summary>FileSystemEventHandlerに登録する、変更されたファイルのパスを保持する</summary>
        Private Sub watcher_Changed(ByVal source As Object, ByVal e As System.IO.FileSystemEventArgs)
            ' Only Changed events update Path. The Created and Deleted branches do nothing, so
            ' Path is the last file or folder whose tracked attributes changed.
            Select Case e.ChangeType
                Case IO.WatcherChangeTypes.Changed
                    Path = e.FullPath
                Case IO.WatcherChangeTypes.Created
                Case IO.WatcherChangeTypes.Deleted
                Case IO.WatcherChangeTypes.Created Or IO.WatcherChangeTypes.Deleted
            End Select

        End Sub
    End Class

    '一般属性
    Public Structure CmpPadSet

        Dim Pix As Double
        Dim px As Double '座標
        Dim py As Double
        Dim x As Double '座標
        Dim y As Double

        Dim ang As Double '角度

        Dim Name As String    'Diaコード名 / PKG定義名(cca) 
        Dim Pno As Integer
        Dim tp As Short
        ''' <summary>
        ''' The structure does not allocate this list; a caller must create it before adding to it.
        ''' </summary>
        Dim AddLZ As List(Of Integer)

    End Structure
#End Region
    ''' <summary>
    ''' Registers the custom aperture macros only when CAPMacroCnt is above zero. It passes the
    ''' first table and macro elements with the count, to the display side first and then to the DRC
    ''' map. A negative result from DISP_CAPSET skips DRCMAP_CAPSET.
    ''' </summary>
    Private Sub UpdateCustomApt()
        'Custom Code のデータ変数
        If (DD_Data_MODULE.CAPMacroCnt > 0) Then
            If (Declare_Nclstd.DISP_CAPSET(DD_Data_MODULE.CAPTable(0), DD_Data_MODULE.CAPMacro(0), DD_Data_MODULE.CAPMacroCnt) < 0) Then
                Exit Sub
            End If
            If (Declare_Nclstd.DRCMAP_CAPSET(DD_Data_MODULE.CAPTable(0), DD_Data_MODULE.CAPMacro(0), DD_Data_MODULE.CAPMacroCnt) < 0) Then
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Validates the layer and rout assignments, confirms, then imports. Any failed check shows a
    ''' message and returns before the panels are disabled, so the form stays usable.
    ''' </summary>
    Private Sub ExecBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExecBtn.Click

        ' j counts selected rows across both check blocks and is not reset between them. The rout
        ' block's "nothing selected" message appears only when neither block counted a row.
        Dim i, j, k As Integer

        Dim lw As Common.LapWatch = New Common.LapWatch
        lw.LapStart()

        'レイヤーチェック
        If LayerCB.Checked Then
            ' Each selected layer must have a nonzero Lno that no other selected non-9 layer
            ' shares. For example, two selected layers with Lno 3 and Attr 0 stop at the first
            ' pair found.
            For i = 0 To LayerCnt - 1
                If LayerData(i).Flg = 0 Then
                    GoTo continue_Renamed
                End If
                If LayerData(i).Lno = 0 Then
                    MsgBox(LayerData(i).Name & UpgradeUtility.ResourcesGetString(9732), 0 + 0 + 0, UpgradeUtility.ResourcesGetString(8206))
                    Exit Sub
                End If
                j = j + 1
                For k = 0 To LayerCnt - 1
                    If LayerData(k).Flg = 0 Then
                        GoTo continue2_Renamed
                    End If
                    If i = k Then
                        GoTo continue2_Renamed
                    End If
                    If LayerData(i).Lno = LayerData(k).Lno And LayerData(i).Attr <> 9 And LayerData(k).Attr <> 9 Then
                        MsgBox(UpgradeUtility.ResourcesGetString(9903) & LayerData(i).Name & " & " & LayerData(k).Name, 0 + 0 + 0, UpgradeUtility.ResourcesGetString(8206))
                        Exit Sub
                    End If
continue2_Renamed:
                Next k
                ' With routs also enabled, a selected layer's Lno must not equal the Rno of any
                ' selected rout row, unless the layer's Attr is 9.
                If RoutCB.Checked Then
                    For k = 0 To RoutCnt - 1
                        If RoutData(k).Flg = 0 Then
                            GoTo continue3_Renamed
                        End If
                        If RoutData(k).Rno = LayerData(i).Lno And LayerData(i).Attr <> 9 Then
                            MsgBox(UpgradeUtility.ResourcesGetString(9903) & LayerData(i).Name & " & Rout:" & RoutData(k).Name, 0 + 0 + 0, UpgradeUtility.ResourcesGetString(8206))
                            Exit Sub
                        End If
continue3_Renamed:
                    Next k
                End If
                If BoardCB.Checked Then
                    ' With board outline output enabled, no selected non-9 layer may use
                    ' GaikeiLayerNo.
                    If LayerData(i).Lno = GaikeiLayerNo And LayerData(i).Attr <> 9 Then
                        MsgBox(UpgradeUtility.ResourcesGetString(9903) & LayerData(i).Name & " & " & UpgradeUtility.ResourcesGetString(4191), 0 + 0 + 0, UpgradeUtility.ResourcesGetString(8206))
                        Exit Sub
                    End If
                End If
continue_Renamed:
            Next i
            If j = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(9733), _
                              0 + 0 + 0, _
                              UpgradeUtility.ResourcesGetString(8206))
                Exit Sub
            End If
        End If

        'レイヤーチェック
        If RoutCB.Checked Then
            ' Same checks for rout rows: Flg 0 rows are skipped, Rno 0 means unassigned, and a
            ' duplicate with another selected rout row or with GaikeiLayerNo stops the run.
            For i = 0 To RoutCnt - 1
                If RoutData(i).Flg = 0 Then
                    GoTo continue4_Renamed
                End If
                If RoutData(i).Rno = 0 Then
                    MsgBox(RoutData(i).Name & UpgradeUtility.ResourcesGetString(9732), 0 + 0 + 0, UpgradeUtility.ResourcesGetString(8206))
                    Exit Sub
                End If
                j = j + 1
                For k = 0 To RoutCnt - 1
                    If RoutData(k).Flg = 0 Then
                        GoTo continue5_Renamed
                    End If
                    If i = k Then
                        GoTo continue5_Renamed
                    End If
                    If RoutData(i).Lno = RoutData(k).Lno Then
                        MsgBox(UpgradeUtility.ResourcesGetString(9904) & RoutData(i).Name & " & " & RoutData(k).Name, 0 + 0 + 0, UpgradeUtility.ResourcesGetString(8206))
                        Exit Sub
                    End If
continue5_Renamed:
                Next k

                If BoardCB.Checked Then
                    If RoutData(i).Lno = GaikeiLayerNo Then
                        MsgBox(UpgradeUtility.ResourcesGetString(9904) & RoutData(i).Name & " & " & UpgradeUtility.ResourcesGetString(4191), 0 + 0 + 0, UpgradeUtility.ResourcesGetString(8206))
                        Exit Sub
                    End If
                End If
continue4_Renamed:
            Next i
            If j = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(9733), _
                              0 + 0 + 0, _
                              UpgradeUtility.ResourcesGetString(8206))
                Exit Sub
            End If
        End If

        If MsgBox(UpgradeUtility.ResourcesGetString(9734), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(8206)) = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim msgColor As Color = MessageTxt.ForeColor
        MessageTxt.ForeColor = Color.Red
        MessageTxt.Text = "OdbInputE1.???"
        MessageTxt.Text = UpgradeUtility.ResourcesGetString(526)

        ' Lets the red status text paint before the long-running work below blocks the UI thread.
        My.Application.DoEvents()
        PanelOnOff(False)

        ' GetZList returns how many entries it found under steps\SelectStep. When there is at
        ' least one, only the first is re-zipped and Timer1 is started with ZCnt 0. The handler
        ' then returns with the panels still disabled and skips the lap stop and the closing
        ' steps.
        Zno = GetZList(InFld.Text & "\steps\" & SelectStep)
        If (Zno > 0) Then
            ZName = ZList(0)
            ShellUtility.ReZip(ZName)
            Timer1.Enabled = True
            ZCnt = 0
            Exit Sub

        Else

            ' A negative result from ReadMain means the read failed. The panels are re-enabled
            ' before the result is checked, so they come back on both outcomes.
            k = ReadMain(InFld.Text)

            PanelOnOff(True)
            If (k < 0) Then
                MsgBox(UpgradeUtility.ResourcesGetString(3569),
                           0 + 0 + 0,
                           UpgradeUtility.ResourcesGetString(8206))
                Exit Sub
            End If

            ' Order matters: custom apertures are registered before the aperture list is sorted,
            ' and both happen before PickAll and MapAll rebuild from the loaded data.
            Call UpdateCustomApt()
            DataSet.ActiveBoardFile().Apt.Sort()
            PickAll()
            MapAll()
            MIRACLE_1.vs1_Change(0)

            MIN_MAX_SET(0)
            ' Uses TF_IX indexes 1 to 255. The first flagged entry pushes the current Sel_XY box
            ' into Tfix once; Exit For stops further calls.
            For i = 1 To 255
                If BoadFileModule.TF_IX(i).flg Then
                    DataSet.ActiveBoardFile().Tfix.SetMINMAX(DD_Data_MODULE.Sel_XY.x1, DD_Data_MODULE.Sel_XY.y1, DD_Data_MODULE.Sel_XY.x2, DD_Data_MODULE.Sel_XY.y2)
                    Exit For
                End If
            Next i

            ' Copies the extents MIN_MAX_SET left in Sel_XY into the global view limits.
            ' SYS_PARA(1) receives the X span, e.g. x1 = 10 and x2 = 110 give 100.
            X_MIN = Sel_XY.x1
            Y_MIN = Sel_XY.y1
            X_MAX = Sel_XY.x2
            Y_MAX = Sel_XY.y2
            SYS_PARA(1) = X_MAX - X_MIN

            SCR_MAX_MIN_SET()
            REDRAW_WIN()
            My.Application.DoEvents()

            ' BAI is set to 0.5 before ZOOM_out_prc is called.
            BAI = 0.5
            ZOOM_out_prc()
        End If

        lw.LapStop("ODB++ IN")

        'ＤＢへの書き込み用
        My.Application.DoEvents()

        MessageTxt.Text = UpgradeUtility.ResourcesGetString(3613)
        MessageTxt.ForeColor = msgColor

        Cursor.Current = Cursors.Default
        MsgBox(UpgradeUtility.ResourcesGetString(3569),
                   0 + 0 + 0,
                   UpgradeUtility.ResourcesGetString(8206))

        Me.Close()
    End Sub

    Private Sub CancelBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clears imported board data after a Yes/No prompt (style 0+4+0). Each later stage has its own
    ''' prompt, and the layer list is cleared and the view redrawn whatever the answers were.
    ''' </summary>
    Private Sub AllData_Del_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AllData_Del.Click
        Dim act As Integer
        Dim wtf As TFIndex
        Dim wbf As BFIndex_MODULE.BFIndex
        Dim gno As Integer
        Dim nP As Integer
        Dim SNTR() As Structures_MODULE.SigNam
        Dim NETPR() As NETPARA_MODULE.NETPARA
        Dim NET_PR() As Structures_MODULE.SigPair
        Dim SIGTR() As SigInf_MODULE.SigInf
        Dim net As Integer

        If MsgBox(UpgradeUtility.ResourcesGetString(3286),
                  0 + 4 + 0,
                  UpgradeUtility.ResourcesGetString(5360)) = MsgBoxResult.No Then Exit Sub

        ' Walks Tfix indexes 1 to 273, skipping those CaseUtility.Range places in 256–269. For
        ' each entry in use (flg 1) it sets EP to SP and CNT to 0, emptying it while keeping the
        ' entry.
        For act = 1 To 273
            If Not CaseUtility.Range(act, 256, 269) Then
                wtf = DataSet.ActiveBoardFile().Tfix.GetAt(act)
                If wtf.flg = 1 Then
                    wtf.EP = wtf.SP
                    wtf.CNT = 0
                    DataSet.ActiveBoardFile().Tfix.SetAt(act, wtf)
                End If
            End If
        Next act

        ' Runs only when the first reference entry is flagged. It resizes C_REF through DoReDim
        ' and resets CTN_NO to a single zeroed column with both maxima at 0.
        If C_REF(0).flg > 0 Then
            ReDim_UTILITY.DoReDim(C_REF, C_REF_MAX, False)
            CTN_MAX = 0
            ReDim CTN_NO(1, CTN_MAX)
            CTN_NO(0, 0) = 0
            CTN_NO(1, 0) = 0
            CTN_NO_MAX(0) = 0
            CTN_NO_MAX(1) = 0
            If MsgBox(UpgradeUtility.ResourcesGetString(3335),
                      0 + 4 + 0,
                      UpgradeUtility.ResourcesGetString(5360)) = MsgBoxResult.Yes Then
                wbf = DataSet.ActiveBoardFile().Bfix.GetAt(0)
                ' Setting SP(0) to 1 and EP(0) to 0 puts the start past the end for entry 0.
                wbf.SP(0) = 1
                wbf.EP(0) = 0
                wbf.B_NO = 0
                DataSet.ActiveBaseFile().Bfix.SetAt(0, wbf)
            End If
        End If

        ' NETS(0).X acts as the net count here, since it is used as the upper bound when copying
        ' into NETPR.
        If NETS(0).X > 0 Then
            If MsgBox(UpgradeUtility.ResourcesGetString(9554),
                      0 + 4 + 0,
                      UpgradeUtility.ResourcesGetString(5360)) = MsgBoxResult.Yes Then
                NETPR = New NETPARA_MODULE.NETPARA() {}
                SNTR = New Structures_MODULE.SigNam() {}
                NET_PR = New Structures_MODULE.SigPair() {}
                SIGTR = New SigInf_MODULE.SigInf() {}

                ' Clears the board's net store, then copies entries 0 to NETS(0).X into NETPR
                ' before GetNetFile runs.
                DataSet.ActiveBoardFile().Nets.Clear()

                ReDim_UTILITY.DoReDim(NETPR, CInt(NETS(0).X), False)
                For net = 0 To NETS(0).X
                    NETPR(net) = NETS(net)
                Next net

                FILE_LYOUT.GetNetFile()
                ReDim SNTR(NETS(0).X)

                Dim nid As Integer
                ReDim_UTILITY.DoReDim(NET_PR, CInt(NETS(0).X), False)

                ' CppNetExtSig fills SNTR and NET_PR and returns the signal count nP plus nid
                ' through its ByRef argument. Both arrays are then cut to those sizes before
                ' SetSigProperty reads them.
                nP = DataSet.Instance().CppFacade.CppNetExtSig(SNTR, FileLyoutModule.NETZ, NET_PR, nid)
                ReDim Preserve SNTR(nP)
                ReDim_UTILITY.DoReDim(True, NET_PR, nid)
                Call mdlPTN_Input.SetSigProperty(NETPR, SNTR, nP, 1)
                ' SigTbl(0).col serves as the upper index for copying the signal table into SIGTR,
                ' which MakeSignal consumes with SNTR and nP.
                ReDim_UTILITY.DoReDim(SIGTR, FileLyoutModule.SigTbl(0).col, False)

                For gno = 0 To FileLyoutModule.SigTbl(0).col
                    SIGTR(gno) = FileLyoutModule.SigTbl(gno)
                Next

                DataSet.ActiveBoardFile().Signal.MakeSignal(SIGTR, SNTR, nP)

                ' After the signals are rebuilt, nets are moved, BUHIN_HASEI_BACH runs with 0, and
                ' every net is updated, in that order.
                DataSet.Instance().CppFacade.CppNetMoveAll()
                Call Miracle1_Module.BUHIN_HASEI_BACH(0)
                mdlPTN_Input.NetUpdateAll()

            End If
        End If
        LayerDatas.Clear()
        MIRACLE_1.LayerList.Items.Clear()
        Call PickAll()
        Call MapAll()
        My.Application.DoEvents()
        REDRAW_WIN()

        MsgBox(UpgradeUtility.ResourcesGetString(3724),
               0 + 0 + 0,
               UpgradeUtility.ResourcesGetString(8206))

    End Sub
    ''' <summary>
    ''' Saves the current import parameters to a file chosen by the user. The dialog starts in the
    ''' folder of B_FILE_NAME when one is set, otherwise in the input folder. A negative ParaWrite
    ''' result shows an error message.
    ''' </summary>
    Private Sub ParaPutBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ParaPutBtn.Click
        With SaveFile
            .Title = UpgradeUtility.ResourcesGetString(9748)
            .DefaultExt = "ODI"
            .Filter = UpgradeUtility.ResourcesGetString(9741)
            .FileName = ""
            If FileLyoutModule.B_FILE_NAME.Length > 0 Then
                .InitialDirectory = FileUtility.GetFilePath(FileLyoutModule.B_FILE_NAME)
            Else
                .InitialDirectory = Me.InFld.Text
            End If
            .OverwritePrompt = True
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            If .FileName.Length > 0 Then
                If ParaWrite(.FileName) < 0 Then
                    MsgBox(UpgradeUtility.ResourcesGetString(9749),
                           0 + 0 + 0,
                           UpgradeUtility.ResourcesGetString(8206))
                    Exit Sub
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads import parameters from a chosen file, using the same starting-folder rule as the save
    ''' button. A negative ParaRead result shows an error message.
    ''' </summary>
    Private Sub ParaGetBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ParaGetBtn.Click
        With OpenFile
            .Title = UpgradeUtility.ResourcesGetString(9740)
            .CheckFileExists = True
            .Multiselect = False
            .DefaultExt = "ODI"
            .Filter = UpgradeUtility.ResourcesGetString(9741)

            If FileLyoutModule.B_FILE_NAME.Length > 0 Then
                .InitialDirectory = FileUtility.GetFilePath(FileLyoutModule.B_FILE_NAME)
            Else
                .InitialDirectory = InFld.Text

            End If

            .FileName = ""

            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            If .FileName.Length > 0 Then
                If ParaRead(.FileName) < 0 Then
                    MsgBox(UpgradeUtility.ResourcesGetString(9742),
                           0 + 0 + 0,
                           UpgradeUtility.ResourcesGetString(8206))
                    Exit Sub
                End If
            End If
        End With
    End Sub


    ''' <summary>
    ''' Toggles the panels and option groups, but not ExecBtn. ExecBtn_Click turns them off during
    ''' an import.
    ''' </summary>
    Private Sub PanelOnOff(ByVal flg As Boolean)
        Panel1.Enabled = flg
        Panel2.Enabled = flg
        Panel4.Enabled = flg


        LayerBox.Enabled = flg
        NetGb.Enabled = flg
        DrillBox.Enabled = flg
        RoutBox.Enabled = flg
        ProfileBox.Enabled = flg
        CompBox.Enabled = flg


    End Sub

    ''' <summary>
    ''' Unlike PanelOnOff, this covers ExecBtn and leaves Panel1, Panel2, Panel4 and ProfileBox
    ''' alone.
    ''' </summary>
    Private Sub ParamOnOff(ByVal flg As Boolean)
        ExecBtn.Enabled = flg
        CompBox.Enabled = flg
        LayerBox.Enabled = flg
        DrillBox.Enabled = flg
        RoutBox.Enabled = flg
        NetGb.Enabled = flg
    End Sub

    ''' <summary>
    ''' Cuts the reference at its first '.', but only when the dot is not the first character. A
    ''' result longer than 15 is then cut to 14 characters. "R12.A" becomes "R12", a 15-character
    ''' name is kept, and a 16-character one drops to 14.
    ''' </summary>
    Private Sub CutReference(ByRef ref As String)
        If ref.IndexOf("."c) > 0 Then
            ref = ref.Remove(ref.IndexOf("."c))
        End If
        If ref.Length > 15 Then
            ref = ref.Substring(0, 14)
        End If
    End Sub

    ''' <summary>
    ''' Unpacks a chosen .tgz archive into ODB_DIR. The first 7z run writes the decompressed stream
    ''' to stdout, and the second reads it from stdin as tar, overwriting existing files (-aoa).
    ''' </summary>
    Private Sub btn_tgz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_tgz.Click
        Dim dlg As Common.DialogUtility.OpenFileDialogEX = New Common.DialogUtility.OpenFileDialogEX
        If (dlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            '　まず、本体があるフォルダにincフォルダを作り、その下に.tgz全部いれます。
            Dim buf As String = """" & PathUtility.EXE_DIR & "7z"" x ""{0}"" -so | """ & PathUtility.EXE_DIR & "7z"" x -si -aoa -o""{1}"" -ttar"
            ' The file name's '%' characters are doubled because the command is run from a batch
            ' file, where a single '%' starts a variable expansion.
            buf = String.Format(buf, dlg.FileName.Replace("%", "%%"), PathUtility.ODB_DIR)
            MessageTxt.Text = "圧縮ファイルを展開中です、しばらくお待ち下さい。"
            Dim write As Common.FileUtility.ReportOut = New Common.FileUtility.ReportOut(PathUtility.ODB_DIR & "tgzOpen.bat", False)
            write.WriteLine(buf)
            write.Close()
            write.Dispose()
            ' The watcher starts after the batch file is written and stops before it is deleted,
            ' so only changes made while the batch runs are recorded.
            Dim w As FolderWatcher = New FolderWatcher(PathUtility.ODB_DIR)
            w.StartWatch()

            Dim ef As Common.Execute = New Common.Execute(PathUtility.ODB_DIR & "tgzOpen.bat", Common.Execute.NameType.Full, "", False, ProcessWindowStyle.Hidden)

            ef.Start()
            w.EndWatch()
            Common.FileUtility.FileDelete(PathUtility.ODB_DIR & "tgzOpen.bat")
            ' InFld receives the last path the watcher recorded. It is Nothing if no Changed event
            ' arrived before EndWatch. The check handler then runs on that folder.
            InFld.Text = w.Path
            ChkBtn_Click(Nothing, New System.EventArgs)

        End If
    End Sub

    ''' <summary>
    ''' Reads the unit keyword from a record. It first takes the StrSep field with index 2 using a
    ''' space, then retries with '=' when that gives an empty string.
    ''' </summary>
    Public Sub SetUnit(ByVal rec As String)
        Dim wstr1, wstr2 As String
        wstr2 = " "
        wstr1 = StrSep(rec, wstr2, 2)
        If wstr1 = "" Then
            wstr2 = "="
            wstr1 = StrSep(rec, wstr2, 2)
        End If

        ' "INCH" sets Unit to 0 and "MM" sets Unit to 1. Any other keyword reaches Stop, which
        ' breaks into the debugger instead of returning.
        Select Case wstr1
            Case "INCH" ' :inch to mm
                Unit = 0
            Case "MM" ' :inch to mm
                Unit = 1
            Case Else
                Stop
        End Select

    End Sub
End Class
