' Loads and saves the parts of a board or component data set, and each part reads or writes its
' own file from the data set's Name. FileBuilder sets the Load/Save contract on PrimitiveFile.
' BaseFileBuilder runs the shared parts in a fixed order and stops at the first one that fails.
' BoardFileBuilder first runs that base load and then the board-only parts, and
' ComponentFileBuilder reads just Cfix and Cfdt and then marks the control range. A failure is
' shown in a message box and returned as False, so callers only need the Boolean.
Imports myFileExtensions

Imports System.IO
Imports Common
Namespace FilePackage
    ''' <summary>
    ''' Used polymorphically: data objects hand out a builder through CreateBuilder, and callers
    ''' pass the object itself to its Load or Save, as LoadSwap and LoadPtn do below.
    ''' </summary>
    Public MustInherit Class FileBuilder
        Public MustOverride Function Load(ByRef myFile As PrimitiveFile) As Boolean
        Public MustOverride Function Save(ByRef myFile As PrimitiveFile) As Boolean

    End Class
    Friend Class BaseFileBuilder
        Inherits FileBuilder
        ''' <summary>
        ''' Parts load in the order below, and the first one that returns False jumps to E100, so
        ''' later parts are not read and the object is left partly loaded. A failed cast or an
        ''' exception from any part shows the exception text instead of MSG_007.
        ''' </summary>
        Public Overrides Function Load(ByRef myFile As PrimitiveFile) As Boolean
            Try
                Dim file As BaseFile = DirectCast(myFile, BaseFile)
                ' Player　zフたー
                If LoadPlayer(file) = False Then GoTo E100
                ' P fC 
                If LoadPcnv(file) = False Then GoTo E100
                '  BF　 .TFIX
                If LoadTfix(file) = False Then GoTo E100
                '  BF　 .TFDT
                If LoadTfdt(file) = False Then GoTo E100
                '  mPF　 .CFIX
                If LoadCfix(file) = False Then GoTo E100
                '  mPF　 .CFDT
                If LoadCfdt(file) = False Then GoTo E100

                '  BBF　 .AP
                If LoadApt(file) = False Then GoTo E100
                ' スタックファイル(BBF)
                If LoadStack(file) = False Then GoTo E100

                ' Reached only when all eight parts loaded.
                file.LAY_COL_NAME_SET()
                Return True
' Shared failure exit for any part returning False; it sits inside the Try, so this path and the
' exception path both end in a message and False.
E100:
                MsgBox(UpgradeUtility.ResourcesGetString(FRM_STRINGS.MSG_007))
                Return False
            Catch e As Exception
                MsgBox(e.Message)
                Return False
            End Try
        End Function
        Public Overrides Function Save(ByRef myFile As PrimitiveFile) As Boolean
            Try
                Dim file As BaseFile = DirectCast(myFile, BaseFile)
                ' The board type is recomputed from the current data and stored before any part is
                ' written, so it is current when the parts are saved.
                file.DATA_BOARD_TYPE = file.GetBoardType()
                ' Same stop-at-first-failure order as Load: parts after a failing one are not
                ' written, so the files on disk can mix new and old contents.
                If SavePlayer(file) = False Then GoTo E100
                '  P fC 
                If SavePcnv(file) = False Then GoTo E100
                '  BF　 .TFIX
                If SaveTfix(file) = False Then GoTo E100
                '  BF　 .TFDT
                If SaveTfdt(file) = False Then GoTo E100
                '  mPF　 .CFIX
                If SaveCfix(file) = False Then GoTo E100
                '  mPF　 .CFDT
                If SaveCfdt(file) = False Then GoTo E100

                '  BBF　 .AP
                If SaveApt(file) = False Then GoTo E100
                ' スタックファイル(BBF)
                If SaveStack(file) = False Then GoTo E100

                Return True
E100:
                MsgBox(UpgradeUtility.ResourcesGetString(FRM_STRINGS.MSG_007))
                Return False
            Catch e As Exception
                MsgBox(e.Message)
                Return False
            End Try
        End Function

        Friend Function LoadPlayer(ByRef myFile As BaseFile) As Boolean
            Return myFile.PLayer.Load(myFile.Name)
        End Function
        Friend Function LoadPcnv(ByRef myFile As BaseFile) As Boolean
            If myFile.Pcnv.Load(myFile.Name) Then

                '(Pcnv.Load()で、５０行目がないと５１行目を読み込み、Pcnv0.PNo=50としてしまう暫定対策処理）
                If myFile.Pcnv._datas(0).PNo > 1 AndAlso myFile.Pcnv._datas(1).PNo = 0 Then
                    ' Trace: with _datas(0).PNo = 3 and _datas(1).PNo = 0, entries 2 and 3 move to
                    ' slots 1 and 2, the count drops to 2 and the array is redimensioned to that
                    ' bound; a count of 1 never enters this branch.
                    Dim i As Integer
                    For i = 2 To myFile.Pcnv._datas(0).PNo
                        myFile.Pcnv._datas(i - 1) = myFile.Pcnv._datas(i)
                    Next
                    myFile.Pcnv._datas(0).PNo -= 1
                    ReDim_UTILITY.DoReDim(True, myFile.Pcnv._datas, myFile.Pcnv._datas(0).PNo)
                End If

                ' Sorting comes after the shift so the empty slot is gone, and PLR_SET and
                ' SetTfixColorByPcnv then work on the final list; none of the three runs when
                ' Pcnv.Load fails.
                myFile.Pcnv.Sort()
                myFile.PLR_SET()
                myFile.SetTfixColorByPcnv()
                Return True
            End If
            Return False
        End Function
        Friend Function LoadTfix(ByRef myFile As BaseFile) As Boolean
            Return myFile.Tfix.Load(myFile.Name)
        End Function
        Friend Function LoadTfdt(ByRef myFile As BaseFile) As Boolean
            Return myFile.Tfdt.Load(myFile.Name)
        End Function
        Friend Function LoadCfix(ByRef myFile As BaseFile) As Boolean
            Return myFile.Bfix.Load(myFile.Name)
        End Function
        Friend Function LoadCfdt(ByRef myFile As BaseFile) As Boolean
            Return myFile.Bfdt.Load(myFile.Name)
        End Function
        Friend Function LoadApt(ByRef myFile As BaseFile) As Boolean
            Return myFile.Apt.Load(myFile.Name)
        End Function
        Friend Function LoadStack(ByRef myFile As BaseFile) As Boolean
            Return myFile.Stack.Load(myFile.Name)
        End Function

        Private Function SavePlayer(ByRef myFile As BaseFile) As Boolean
            Return myFile.PLayer.Save(myFile.Name)
        End Function
        Private Function SavePcnv(ByRef myFile As BaseFile) As Boolean
            Return myFile.Pcnv.Save(myFile.Name)
        End Function
        Private Function SaveTfix(ByRef myFile As BaseFile) As Boolean
            Return myFile.Tfix.Save(myFile.Name)
        End Function
        Private Function SaveTfdt(ByRef myFile As BaseFile) As Boolean
            myFile.PackTfdt(1)
            Dim ret As Boolean = myFile.Tfdt.Save(myFile.Name)
            Return ret
        End Function
        Private Function SaveCfix(ByRef myFile As BaseFile) As Boolean
            Return myFile.Bfix.Save(myFile.Name)
        End Function
        Private Function SaveCfdt(ByRef myFile As BaseFile) As Boolean
            Return myFile.Bfdt.Save(myFile.Name)
        End Function
        Private Function SaveApt(ByRef myFile As BaseFile) As Boolean
            Return myFile.Apt.Save(myFile.Name)
        End Function
        Private Function SaveStack(ByRef myFile As BaseFile) As Boolean
            Return myFile.Stack.Save(myFile.Name)
        End Function

    End Class
    Friend Class BoardFileBuilder
        Inherits BaseFileBuilder
        ''' <summary>
        ''' The base load runs first; if it fails it has already shown its message, so this just
        ''' returns False. After that, every board part below is loaded even when an earlier one
        ''' fails, and the flags are checked together at the end.
        ''' </summary>
        Public Overloads Overrides Function Load(ByRef myFile As PrimitiveFile) As Boolean
            If MyBase.Load(myFile) Then


                Try
                    Dim file As BoardFile = DirectCast(myFile, BoardFile)
                    ' ネットファイル
                    Dim NetSflg, NetZflg, NetPflg As Boolean
                    Dim NetCflg As Boolean
                    Dim BnkFlg As Boolean
                    Dim GapFlg As Boolean
                    Dim VSWflg As Boolean
                    Dim SLayflg As Boolean
                    Dim PtnFlg As Boolean
                    Dim HikakuFlg As Boolean
                    Dim SwapFlg As Boolean
                    Dim GridFlg As Boolean
                    Dim SignalFlg As Boolean
                    Dim PicksFlg As Boolean
                    Dim CldFlg As Boolean

                    Dim ParameverValues As Boolean
                    ' Nets and Netz are loaded before LoadSignal because its fallback builds the
                    ' signal data from them.
                    NetSflg = LoadNetS(file)
                    NetZflg = LoadNetZ(file)
                    NetCflg = LoadNetC(file)
                    NetPflg = LoadNetP(file)

                    BnkFlg = LoadBnk(file)
                    GapFlg = LoadGap(file)

                    VSWflg = LoadVisible(file)
                    SLayflg = LoadSlay(file)
                    PtnFlg = LoadPtn(file)
                    HikakuFlg = LoadHikaku(file)
                    SwapFlg = LoadSwap(file)
                    GridFlg = LoadGrid(file)

                    'V5.0.0.8④
                    '2015.03.29
                    SignalFlg = LoadSignal(file)
                    ' PicksFlg and CldFlg are left out of the check below; both loaders return
                    ' True in every case.
                    PicksFlg = LoadPicks(file)
                    CldFlg = LoadCld(file)


                    ParameverValues = LoadParameverValues(file)

                    ' All loads have already run, so And needs no short-circuit here. Any False
                    ' flag gives MSG_007 and False; for example, GridFlg = False fails the whole
                    ' load even though the nets loaded.
                    If NetSflg = True And NetZflg = True And NetCflg = True And NetPflg = True _
                       And BnkFlg = True And GapFlg = True And VSWflg = True _
                       And SLayflg = True And PtnFlg = True And HikakuFlg = True And SwapFlg = True And GridFlg = True _
                       And SignalFlg = True And ParameverValues = True Then

                        Return True
                    Else
                        MsgBox(UpgradeUtility.ResourcesGetString(FRM_STRINGS.MSG_007))
                        Return False
                    End If
                Catch e As Exception
                    MsgBox(e.Message)
                    Return False
                End Try

            Else
                Return False
            End If
        End Function

        Friend Function LoadParameverValues(ByRef myFile As BoardFile) As Boolean
            Dim fb As FileBuilder
            ' The ValValues object picks its own builder, which then loads that same object.
            fb = myFile.ValValues.CreateBuilder()
            Return fb.Load(myFile.ValValues)
        End Function
        Friend Function LoadBnk(ByRef myFile As BoardFile) As Boolean
            Return myFile.Bnk.Load(myFile.Name)
        End Function
        Friend Function LoadGap(ByRef myFile As BoardFile) As Boolean
            Return myFile.Gap.Load(myFile.Name)
        End Function
        Friend Function LoadGrid(ByRef myFile As BoardFile) As Boolean
            ' The cast expects GridValues to hand out a Parameter1PRFileBuilder; any other builder
            ' raises InvalidCastException, which Load's Catch turns into a message and False.
            Dim builder = DirectCast(myFile.GridValues.CreateBuilder(), Parameter1PRFileBuilder)
            Return builder.LoadGrid(myFile.GridValues, myFile.Name)
        End Function
        Friend Function LoadSGrid(ByRef myFile As BoardFile) As Boolean
            Dim builder = DirectCast(myFile.GridValues.CreateBuilder(), Parameter1PRFileBuilder)
            Return builder.LoadSGrid(myFile.GridValues, myFile.Name)
        End Function
        Friend Function LoadHikaku(ByRef myFile As BoardFile) As Boolean
            Dim [oF] As System.IO.FileInfo
            Dim fn As String

            Dim ret As Boolean

            ' Only the existence of the REF file is checked here; Hikaku.Load still receives the
            ' data set's Name.
            fn = FileUtility.ChangeExtention(myFile.Name, "REF")

            [oF] = New System.IO.FileInfo(fn)
            If [oF].Exists Then
                ret = myFile.Hikaku.Load(myFile.Name)
                Return ret
            Else
                ' 組合データがない場合は、基板組み合わせ数をセットしておく
                myFile.Hikaku.HikakuMAX = 1000
                ' With no REF file the part still counts as loaded, and the data array is sized to
                ' the 1000 set just above.
                myFile.Hikaku.ReDimDatas(False, myFile.Hikaku.HikakuMAX)
                Return True
            End If

        End Function
        Friend Function LoadNetC(ByRef myFile As BoardFile) As Boolean
            Dim ret As Boolean
            'V5.0.0-12
            ret = myFile.Netc.Load(myFile.Name)
            If ret Then
                ' Net colors are applied only after a successful NetC load.
                myFile.SetNetColor()
                Return ret
            Else
                Return ret
            End If


        End Function
        Friend Function LoadNetP(ByRef myFile As BoardFile) As Boolean
            Return myFile.Netp.Load(myFile.Name)
        End Function
        Friend Function LoadNetS(ByRef myFile As BoardFile) As Boolean
            Return myFile.Nets.Load(myFile.Name)
        End Function
        Friend Function LoadNetZ(ByRef myFile As BoardFile) As Boolean
            Return myFile.Netz.Load(myFile.Name)
        End Function

        Friend Function LoadSignal(ByRef myFile As BoardFile) As Boolean
            ' The saved signal file is preferred; if its load fails, the result of SetByNets
            ' decides.
            If myFile.Signal.Load(myFile.Name) Then Return True

            '旧仕様でセーブされたデータを読み込む
            Return myFile.Signal.SetByNets(myFile.Nets, myFile.Netz)

        End Function

        Friend Function LoadPicks(ByRef myFile As BoardFile) As Boolean
            ' The result of PsgPck.Load is ignored, so missing pick data never fails the board
            ' load.
            If myFile.PsgPck.Load(myFile.Name) = False Then
            End If
            Return True
        End Function

        Friend Function LoadCld(ByRef myFile As BoardFile) As Boolean
            ' The CLD load result is likewise ignored.
            myFile.CLD.Load(myFile.Name)
            Return True
        End Function

        Friend Function LoadSwap(ByRef myFile As BoardFile) As Boolean
            Dim fb As FileBuilder
            fb = myFile.SwapValues.CreateBuilder()
            Return fb.Load(myFile.SwapValues)
        End Function

        Friend Function LoadSlay(ByRef myFile As BoardFile) As Boolean
            ' Slay.Load receives the whole BoardFile as well as the name.
            Return myFile.Slay.Load(myFile.Name, myFile)
        End Function
        Friend Function LoadVisible(ByRef myFile As BoardFile) As Boolean
            Dim size As Integer
            Dim fn As String
            Dim RET As Boolean = False

            ' Cleared first, so layer data from a previously loaded file does not survive when the
            ' VSW file is short or fails to load.
            myFile.Vlay.Clear()

            fn = FileUtility.ChangeExtention(myFile.Name, "VSW")
            ' Any size smaller than one Vlay record, including the -1 default, is treated as no
            ' usable file.
            size = FileUtility.GetFileSize(fn, -1)
            '払い出し図データが存在しない場合、全レイヤーをoffとする(cf.frmmain.mnuZumen.vb - sub VLAYWINDOW_F_call
            If size < Len(myFile.Vlay._datas(0)) Then
                ' The short file is deleted and all layers are set through SetAllLayerKASI; this
                ' still counts as success.
                FileUtility.FileDelete(fn)
                myFile.SetAllLayerKASI()
                RET = True
            Else
                If myFile.Vlay.Load(fn) Then
                    ' Layers 1 to 255 of the first Vlay record are copied into the Tfix of
                    ' DataSet.ActiveBaseFile(), not into myFile's Tfix.
                    For I = 1 To 255
                        '表示履歴の読込
                        DataSet.ActiveBaseFile().Tfix.SetKASI(I, myFile.Vlay._datas(0).LayOn(I))
                    Next
                    RET = True
                Else
                    ' On a failed load RET stays False, and the message shows Err.Number and
                    ' ErrorToString.
                    MsgBox("ERR=" & Err.Number & " " & ErrorToString(), , UpgradeUtility.ResourcesGetString(FRM_STRINGS.DSM_5744))
                End If
            End If
            Return RET

        End Function
        Friend Function LoadPtn(ByRef myFile As BoardFile) As Boolean
            Dim fb As FileBuilder
            fb = myFile.PtnValues.CreateBuilder()
            ' The CppSendVia2 command is added to the CommandManager before the load, whether or
            ' not the load succeeds.
            DataSet.Instance().CommandManager.Add(New Command.CppSendVia2())
            'V5.0L10③
            '旧タイプの基板データを開いた時、パラメータコードの状態を標準設定にする
            '※旧タイプの場合、パラメータコードは'9'のままロードされる為
            Return fb.Load(myFile.PtnValues)
        End Function
        ''' <summary>
        ''' Only the shared base parts are written; the board parts loaded above (nets, Bnk, Gap,
        ''' VSW and the rest) are not saved by this builder.
        ''' </summary>
        Public Overloads Overrides Function Save(ByRef myFile As PrimitiveFile) As Boolean
            If MyBase.Save(myFile) Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class
    Friend Class ComponentFileBuilder
        Inherits BaseFileBuilder
        ''' <summary>
        ''' Only Cfix and Cfdt are read, so Player, Pcnv, Tfix, Tfdt, Apt and Stack keep whatever
        ''' the object already holds.
        ''' </summary>
        Public Overloads Overrides Function Load(ByRef myFile As PrimitiveFile) As Boolean
            Try
                Dim file As BaseFile = DirectCast(myFile, BaseFile)
                '  m BF　 .CFIX
                If LoadCfix(file) = False Then GoTo E100
                '  m BF　 .CFDT
                If LoadCfdt(file) = False Then GoTo E100
                '369 ﾐクスモードをコントロールマークとする
                Dim tf As TFIndex = New TFIndex()
                ' For each index from CODR_CNTL_ST through CODR_CNTL_ED, TFDT_SOU_set runs first.
                ' The Tfix entry is then read, its IID is set to CODR_CNTL, and it is stored back
                ' with SetAt so the change reaches Tfix.
                For i = CODR_CNTL_ST To CODR_CNTL_ED
                    file.TFDT_SOU_set(CShort(i))
                    tf = file.Tfix.GetAt(i)
                    tf.IID = CODR_CNTL
                    file.Tfix.SetAt(i, tf)
                Next

                file.LAY_COL_NAME_SET()
                Return True
E100:
                MsgBox(UpgradeUtility.ResourcesGetString(FRM_STRINGS.MSG_007))
                Return False
            Catch e As Exception
                MsgBox(e.Message)
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Saves through the full base sequence, so all eight parts are written even though Load
        ''' reads only two.
        ''' </summary>
        Public Overloads Overrides Function Save(ByRef myFile As PrimitiveFile) As Boolean
            If MyBase.Save(myFile) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

End Namespace
