' Routes drawing requests to native renderers through device contexts taken from one or two
' PanelGraphics surfaces, called the main and the sub surface. Most methods create a
' GraphicsWithDeviceContext adaptor per surface, built with False for main and True for sub, get
' an HDC from each, and call a CppFacade or Declare_Nclstd routine with those handles. They then
' release each HDC and dispose its adaptor on the success path and again in the Catch block. No
' caught exception is rethrown. Overloads taking a PUB array convert its first element to DspAll
' or DspData and forward the call. DisplayAllBuffer draws off-screen through BufferedGraphics,
' VBDisplayAll draws with GDI+ directly, and PrintAll targets a printer Graphics.
Imports Common
Imports DataSetLibrary.DataSet
Imports DataSetLibrary.FilePackage

Public Module Display
    ''' <summary>
    ''' Full redraw of both surfaces with CppDispTfdata. The handles are requested with a third
    ''' argument of False, while the block, temp, grid and DRC methods pass True. Both exits release
    ''' and dispose in the same order, so a failing native call still frees the handles, and the
    ''' caller gets no sign of the failure.
    ''' </summary>
    Public Sub DisplayAll(ByRef mainGraphics As PanelGraphics, ByRef subGraphics As PanelGraphics, ByRef prm As DspAll)

        Dim mainAdaptor As New GraphicsWithDeviceContext(False)
        Dim subAdaptor As New GraphicsWithDeviceContext(True)
        ' GetHdc runs before the Try, so an exception here reaches the caller and nothing below
        ' runs.
        Dim mainHDC As IntPtr = mainAdaptor.GetHdc(mainGraphics, prm, False)
        Dim subHDC As IntPtr = subAdaptor.GetHdc(subGraphics, prm, False)

        Try
            DataSetLibrary.DataSet.Instance.CppFacade.CppDispTfdata(mainHDC, subHDC, prm)

            ' Each handle goes back to its own adaptor before that adaptor is disposed.
            mainAdaptor.ReleaseHdc(mainGraphics, mainHDC, prm)
            mainAdaptor.Dispose()
            subAdaptor.ReleaseHdc(subGraphics, subHDC, prm)
            subAdaptor.Dispose()
        Catch ex As Exception
            mainAdaptor.ReleaseHdc(mainGraphics, mainHDC, prm)
            mainAdaptor.Dispose()
            subAdaptor.ReleaseHdc(subGraphics, subHDC, prm)
            subAdaptor.Dispose()
        End Try

    End Sub

#Region "BufferedGraphics"

    ''' <summary>
    '''  グラフィックスのバッファリングHDCを使用してシェープの描画呼び出し
    ''' </summary>
    ''' <param name="mainGraphics"></param>
    ''' <param name="subGraphics"></param>
    ''' <param name="wkPub"></param>
    ''' <remarks></remarks>
    Public Sub DisplayAllBuffer(ByRef mainGraphics As PanelGraphics, ByRef subGraphics As PanelGraphics, ByRef wkPub() As PUB)

        ' Only wkPub(0) is read, so the array must hold at least one element.
        Dim prm As DspAll
        wkPub(0).toDspAll(prm)

        DisplayAllBuffer(mainGraphics, subGraphics, prm)

    End Sub
    ''' <summary>
    '''  グラフィックスのバッファリングHDCを使用してシェープの描画呼び出し
    ''' </summary>
    ''' <param name="mainGraphics"></param>
    ''' <param name="subGraphics"></param>
    ''' <param name="prm"></param>
    ''' <remarks></remarks>
    Public Sub DisplayAllBuffer(ByRef mainGraphics As PanelGraphics, ByRef subGraphics As PanelGraphics, ByRef prm As DspAll)

        ' BufferedGraphicsManager.Current is the application domain's shared context. A fresh
        ' buffer is allocated from it on every call and disposed at the end.
        Dim currentContext As BufferedGraphicsContext = BufferedGraphicsManager.Current
        Dim bufferedGraphics As BufferedGraphics = Nothing
        Dim mainG As Graphics = Nothing
        Dim bufferedSubGraphics As BufferedGraphics = Nothing
        Dim subG As Graphics = Nothing

        Dim mainHDC As IntPtr = IntPtr.Zero
        Dim subHDC As IntPtr = IntPtr.Zero

        ' A Nothing surface leaves its HDC as IntPtr.Zero. That zero is what later skips the
        ' release and render for that surface.
        If mainGraphics IsNot Nothing Then
            Dim bufferedRect As New Rectangle(0, 0, mainGraphics.Width, mainGraphics.Height)

            ' オンスクリーングラフィックスの描画対象を取得します。
            mainG = mainGraphics.MyGraphics
            ' The buffer covers the full panel from (0,0) to Width by Height and is tied to the
            ' panel's on-screen Graphics, which Render later copies into.
            bufferedGraphics = currentContext.Allocate(mainG, bufferedRect)

            '描画先とするwkグラフィックスオブジェクトからデバイスコンテキストを取得します
            mainHDC = bufferedGraphics.Graphics.GetHdc()
        End If

        If subGraphics IsNot Nothing Then
            Dim subBufferedRect As New Rectangle(0, 0, subGraphics.Width, subGraphics.Height)

            ' オンスクリーングラフィックスの描画対象を取得します。
            subG = subGraphics.MyGraphics
            bufferedSubGraphics = currentContext.Allocate(subG, subBufferedRect)

            '描画先とするwkグラフィックスオブジェクトからデバイスコンテキストを取得します
            subHDC = bufferedSubGraphics.Graphics.GetHdc()
        End If

        ' The exception is swallowed here so that both buffers are still released, rendered and
        ' disposed below.
        Try
            'バッファリングデバイスコンテキストを使用して描画呼び出し
            DataSetLibrary.DataSet.Instance.CppFacade.CppDispTfdata(mainHDC, subHDC, prm)
        Catch ex As Exception
        End Try

        ' The HDC must be released before Render, because a GDI+ Graphics cannot be used while its
        ' HDC is checked out.
        If mainHDC <> IntPtr.Zero Then
            'hDCが不要になったら解放
            bufferedGraphics.Graphics.ReleaseHdc(mainHDC)

            '描画結果をオンスクリーングラフィックスへ描画
            bufferedGraphics.Render(mainG)
            bufferedGraphics.Dispose()
        End If

        If subHDC <> IntPtr.Zero Then
            'hDCが不要になったら解放
            bufferedSubGraphics.Graphics.ReleaseHdc(subHDC)

            bufferedSubGraphics.Render(subG)
            bufferedSubGraphics.Dispose()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Same PUB-to-DspAll conversion as the buffered overload, but drawing goes straight through
    ''' the adaptors.
    ''' </summary>
    Public Sub DisplayAll(ByRef mainGraphics As PanelGraphics, ByRef subGraphics As PanelGraphics, ByRef wkPub() As PUB)

        Dim prm As DspAll
        wkPub(0).toDspAll(prm)

        DisplayAll(mainGraphics, subGraphics, prm)

    End Sub

    ''' <summary>
    ''' VBで描画処理を行う
    ''' </summary>
    ''' <param name="mainGraphics"></param>
    ''' <param name="subGraphics"></param>
    ''' <param name="wkPub"></param>
    ''' <remarks></remarks>
    Public Sub VBDisplayAll(ByRef mainGraphics As PanelGraphics, ByRef subGraphics As PanelGraphics, ByRef wkPub() As PUB)

        Dim prm As DspAll
        wkPub(0).toDspAll(prm)

        ' Only the main surface is drawn on, and it is cleared with Cls before any shapes are
        ' added.
        Dim Graphics As Graphics = mainGraphics.MyGraphics
        mainGraphics.Cls()

        ' One path and one pen are reused for every index. Reset and the colour change below
        ' prepare them for each group.
        Dim Path As New Drawing2D.GraphicsPath
        Dim Pen As New Pen(Color.White, 1)

        ' Index 0 of TF_IX is never visited. Entries whose KASI equals 1 are skipped entirely.
        For I As Integer = 1 To 299

            If TF_IX(I).KASI = 1 Then
                Continue For ' ＴＦ描画区分
            End If

            Path.Reset()
            ' F_COL holds an OLE colour value, so every shape of one index is stroked in that
            ' single colour.
            Pen.Color = ColorTranslator.FromOle(TF_IX(I).F_COL)

            ' SP is inclusive and EP exclusive. For example, SP=10 and EP=13 visits TF_DT(10),
            ' (11) and (12). Records with flg 0 are skipped.
            For T As Integer = TF_IX(I).SP To TF_IX(I).EP - 1
                If TF_DT(T).flg = 0 Then Continue For

                ' Only typ 1 and typ 3 are drawn; any other typ adds nothing to the path. For typ
                ' 1, R0..R3 are the two end points; for typ 3, R0,R1 is the centre and R2 the
                ' radius.
                Select Case TF_DT(T).typ
                    Case 1 '    ﾄﾗｯｸ type=1
                        Dim Line As TFDATA_MODULE.TFDATA = TF_DT(T)
                        Dim PointList() As PointF = {New PointF(Line.R0, Line.R1), New PointF(Line.R2, Line.R3)}
                        ' The array is handed to ToPixelsPoints and then read back, so the path
                        ' receives the converted pixel coordinates, not the raw values.
                        mainGraphics.ToPixelsPoints(PointList)
                        Path.AddLine(PointList(0), PointList(1))
                    Case 3 '    円
                        Dim Circle As TFDATA_MODULE.TFDATA = TF_DT(T)
                        Dim ptCenter() As PointF = {New PointF(Circle.R0, Circle.R1)}
                        Dim radius As Single = mainGraphics.ToPixelsRadius(Circle.R2)
                        mainGraphics.ToPixelsPoints(ptCenter)
                        ' The Single values are implicitly converted to the Integer Rectangle
                        ' arguments. For example, centre (100.4, 50.6) and radius 10 give a
                        ' rectangle at (90, 41) of size 20 by 20.
                        Dim rect As New Rectangle(ptCenter(0).X - radius, ptCenter(0).Y - radius, radius * 2, radius * 2)
                        Path.AddEllipse(rect)
                End Select
            Next
            ' One DrawPath call per index. An index whose records were all skipped leaves
            ' PointCount at 0, and the call is avoided.
            If Path.PointCount <> 0 Then Graphics.DrawPath(Pen, Path)

        Next
        Path.Dispose()
        Pen.Dispose()
    End Sub

    ''' <summary>
    ''' R(15) is set to 1 on the caller's own PUB element, so the change remains after return. The
    ''' panel is drawn as main, with no sub surface.
    ''' </summary>
    Public Sub DisplayMini(ByRef mainGraphics As PanelGraphics, ByRef wkPub() As PUB)

        wkPub(0).R(15) = 1

        Dim prm As DspAll
        wkPub(0).toDspAll(prm)

        DisplayAll(mainGraphics, Nothing, prm)

    End Sub

    ''' <summary>
    ''' R(15) is set to 2, and the single panel is passed in the sub position with main as Nothing.
    ''' </summary>
    Public Sub DisplayComp(ByRef mainGraphics As PanelGraphics, ByRef wkPub() As PUB)

        wkPub(0).R(15) = 2

        Dim prm As DspAll
        wkPub(0).toDspAll(prm)

        DisplayAll(Nothing, mainGraphics, prm)

    End Sub
    ''' <summary>
    ''' Block drawing for a DspData and a RecTbl array. Handles are taken with True, as in the other
    ''' partial-draw methods.
    ''' </summary>
    Public Sub DisplayBlock(ByRef mainGraphics As PanelGraphics, ByRef subGraphics As PanelGraphics, ByRef prm As DspData, ByRef rec() As RecTbl, ByVal x As Double, ByVal y As Double)
        Dim mainAdaptor As New GraphicsWithDeviceContext(False)
        Dim subAdaptor As New GraphicsWithDeviceContext(True)
        Dim mainhDC As IntPtr = mainAdaptor.GetHdc(mainGraphics, prm, True)
        Dim subhDC As IntPtr = subAdaptor.GetHdc(subGraphics, prm, True)
        ' CppDispBlock takes an array of DspData, so the single prm is wrapped in a one-element
        ' array.
        Dim list(0) As Common.DspData
        list(0) = prm

        Try
            DataSetLibrary.DataSet.Instance.CppFacade.CppDispBlock(mainhDC, subhDC, list, rec, x, y)
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
            subAdaptor.ReleaseHdc(subGraphics, subhDC, prm)
            subAdaptor.Dispose()
        Catch ex As Exception
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
            subAdaptor.ReleaseHdc(subGraphics, subhDC, prm)
            subAdaptor.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Wraps one RecTbl in a one-element array and uses the array overload.
    ''' </summary>
    Public Sub DisplayBlock(ByRef mainGraphics As PanelGraphics, ByRef subGraphics As PanelGraphics, ByRef prm As DspData, ByRef rp As RecTbl, ByVal x As Double, ByVal y As Double)
        Dim recTblList(0) As Common.RecTbl
        recTblList(0) = rp
        DisplayBlock(mainGraphics, subGraphics, prm, recTblList, x, y)
    End Sub

    Public Sub DisplayBlock(ByRef mainGraphics As PanelGraphics, ByRef subGraphics As PanelGraphics, ByRef wkPub() As PUB, ByRef rp() As RP0_TBL_MODULE.RP0_TBL, ByVal x As Double, ByVal y As Double)

        Dim prm As DspData
        wkPub(0).toDspData(prm)

        ' The array is sized to match rp. Three entries give recTblList(2), with indices 0 to 2.
        ' An empty rp gives an empty array, and the loop does not run.
        Dim recTblList(rp.GetLength(0) - 1) As Common.RecTbl

        For l As Integer = 0 To rp.GetLength(0) - 1
            rp(l).toRecTbl(recTblList(l))
        Next

        DisplayBlock(mainGraphics, subGraphics, prm, recTblList, x, y)

    End Sub


    ''' <summary>
    ''' prm is derived here only for the adaptors' GetHdc and ReleaseHdc. The native call receives
    ''' the raw index and data arrays and the whole wkPub array.
    ''' </summary>
    Public Sub DisplayBlock(ByRef mainGraphics As PanelGraphics, ByRef subGraphics As PanelGraphics, ByRef wkTFIndex() As TFIndex, ByRef wkTFDATA() As TFDATA_MODULE.TFDATA, ByRef wkBFIndex() As BFIndex_MODULE.BFIndex, ByRef wkBTFDATA() As TFDATA_MODULE.TFDATA, ByRef wkPub() As PUB, ByRef rp() As RP0_TBL_MODULE.RP0_TBL, ByVal x As Double, ByVal y As Double)

        Dim prm As DspData
        wkPub(0).toDspData(prm)

        Dim mainAdaptor As New GraphicsWithDeviceContext(False)
        Dim subAdaptor As New GraphicsWithDeviceContext(True)
        Dim mainhDC As IntPtr = mainAdaptor.GetHdc(mainGraphics, prm, True)
        Dim subhDC As IntPtr = subAdaptor.GetHdc(subGraphics, prm, True)

        Try
            DataSetLibrary.DataSet.Instance.CppFacade.CppDispBlock(mainhDC, subhDC, wkTFIndex, wkTFDATA, wkBFIndex, wkBTFDATA, wkPub, DD_Data_MODULE.RP_TBL, x, y)
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
            subAdaptor.ReleaseHdc(subGraphics, subhDC, prm)
            subAdaptor.Dispose()
        Catch ex As Exception
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
            subAdaptor.ReleaseHdc(subGraphics, subhDC, prm)
            subAdaptor.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Passes a single DspData and a single RecTbl directly to CppDispBlock2, with no array
    ''' wrapping.
    ''' </summary>
    Public Sub DisplayBlock2(ByRef mainGraphics As PanelGraphics, ByRef subGraphics As PanelGraphics, ByRef prm As DspData, ByRef rec As RecTbl, ByVal x As Double, ByVal y As Double)
        Dim mainAdaptor As New GraphicsWithDeviceContext(False)
        Dim subAdaptor As New GraphicsWithDeviceContext(True)
        Dim mainhDC As IntPtr = mainAdaptor.GetHdc(mainGraphics, prm, True)
        Dim subhDC As IntPtr = subAdaptor.GetHdc(subGraphics, prm, True)

        Try
            DataSetLibrary.DataSet.Instance.CppFacade.CppDispBlock2(mainhDC, subhDC, prm, rec, x, y)
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
            subAdaptor.ReleaseHdc(subGraphics, subhDC, prm)
            subAdaptor.Dispose()
        Catch ex As Exception
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
            subAdaptor.ReleaseHdc(subGraphics, subhDC, prm)
            subAdaptor.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Temporary drawing of the given TFDATA records with a TRecTbl array, using the same
    ''' acquire-call-release pattern.
    ''' </summary>
    Public Sub DisplayTemp(ByRef mainGraphics As PanelGraphics, ByRef subGraphics As PanelGraphics, ByRef wkdata() As TFDATA_MODULE.TFDATA, ByRef prm As DspData, ByRef rec() As TRecTbl)

        Dim mainAdaptor As New GraphicsWithDeviceContext(False)
        Dim subAdaptor As New GraphicsWithDeviceContext(True)
        Dim mainhDC As IntPtr = mainAdaptor.GetHdc(mainGraphics, prm, True)
        Dim subhDC As IntPtr = subAdaptor.GetHdc(subGraphics, prm, True)

        Try
            DataSetLibrary.DataSet.Instance.CppFacade.CppDispTemp(mainhDC, subhDC, wkdata, prm, rec)
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
            subAdaptor.ReleaseHdc(subGraphics, subhDC, prm)
            subAdaptor.Dispose()
        Catch ex As Exception
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
            subAdaptor.ReleaseHdc(subGraphics, subhDC, prm)
            subAdaptor.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Grid drawing uses only the main surface and calls DISP_GRID from Declare_Nclstd rather than
    ''' CppFacade.
    ''' </summary>
    Public Sub DisplayGrid(ByVal mainGraphics As PanelGraphics, ByRef prm As DspGrid)

        Dim mainAdaptor As New GraphicsWithDeviceContext(False)
        Dim mainhDC As IntPtr = mainAdaptor.GetHdc(mainGraphics, prm, True)

        Try
            Declare_Nclstd.DISP_GRID(mainhDC, prm)

            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
        Catch ex As Exception
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
        End Try

    End Sub

    Public Sub DisplayCharacter(ByVal mainGraphics As PanelGraphics, ByVal SW As Single, ByVal CHR_DATA() As CHRD, ByRef prm As PUB2, ByRef SETXY As XY00)

        ' Only the first element's D is checked. An empty first entry skips the whole call, and
        ' CHR_DATA must contain at least one element.
        If CHR_DATA(0).D.Length = 0 Then Return

        ' When SW is 1, DISP_CHR gets IntPtr.Zero and no adaptor is created. Any other SW draws
        ' onto the main surface's HDC. In both cases WW2 is passed, while prm only serves the
        ' adaptor.
        If SW = 1 Then
            Declare_Nclstd.DISP_CHR(IntPtr.Zero, SW, CHR_DATA, WW2, SETXY)
        Else

            Dim mainAdaptor As New GraphicsWithDeviceContext(False)
            Dim mainhDC As IntPtr = mainAdaptor.GetHdc(mainGraphics, prm, True)

            Try
                Declare_Nclstd.DISP_CHR(mainhDC, SW, CHR_DATA, WW2, SETXY)

                mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
                mainAdaptor.Dispose()
            Catch ex As Exception
                mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
                mainAdaptor.Dispose()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' prm is converted only for the adaptors. CppDispScroll receives the whole wkPub array.
    ''' </summary>
    Public Sub DisplayScroll(ByRef mainGraphics As PanelGraphics, ByRef subGraphics As PanelGraphics, ByRef wkPub() As PUB)

        Dim prm As DspAll
        wkPub(0).toDspAll(prm)

        Dim mainAdaptor As New GraphicsWithDeviceContext(False)
        Dim subAdaptor As New GraphicsWithDeviceContext(True)
        Dim mainhDC As IntPtr = mainAdaptor.GetHdc(mainGraphics, prm, False)
        Dim subhDC As IntPtr = subAdaptor.GetHdc(subGraphics, prm, False)

        Try
            DataSetLibrary.DataSet.Instance.CppFacade.CppDispScroll(mainhDC, subhDC, wkPub)
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
            subAdaptor.ReleaseHdc(subGraphics, subhDC, prm)
            subAdaptor.Dispose()
        Catch ex As Exception
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
            subAdaptor.ReleaseHdc(subGraphics, subhDC, prm)
            subAdaptor.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Scrolls the main surface alone by passing Nothing for the sub surface.
    ''' </summary>
    Public Sub DisplayScroll(ByRef mainGraphics As PanelGraphics, ByRef wkPub() As PUB)
        DisplayScroll(mainGraphics, Nothing, wkPub)
    End Sub

    ''' <summary>
    ''' 改頁時プリンタへの描画処理呼び出し
    ''' </summary>
    ''' <param name="Printer"></param>
    ''' <param name="wkPUB"></param>
    ''' <remarks></remarks>
    Public Sub PrintAll(ByRef Printer As Graphics, ByRef wkPUB() As PUB)

        Dim prm As DspAll
        Dim printerHDC As IntPtr = IntPtr.Zero

        Try
            ' The conversion is inside the Try here, so a failure in toDspAll is swallowed as
            ' well.
            wkPUB(0).toDspAll(prm)

            ' WW(0).R(22) decides whether a real printer HDC is used. Otherwise CppDispTfdata is
            ' called with two zero handles.
            If WW(0).R(22) = 1 Then
                printerHDC = Printer.GetHdc
                DataSetLibrary.DataSet.Instance.CppFacade.CppDispTfdata(printerHDC, IntPtr.Zero, prm)
                ' The local handle is cleared before ReleaseHdc. If ReleaseHdc itself throws, the
                ' Catch then sees zero and does not release a second time. If CppDispTfdata
                ' throws, the handle is still non-zero and the Catch releases it.
                printerHDC = IntPtr.Zero
                Printer.ReleaseHdc()
            Else
                DataSetLibrary.DataSet.Instance.CppFacade.CppDispTfdata(IntPtr.Zero, IntPtr.Zero, prm)
            End If
        Catch ex As Exception
            If printerHDC <> IntPtr.Zero Then Printer.ReleaseHdc()
        End Try

    End Sub

#Region "EXCEL"
    ''' <summary>
    ''' ＤＲＣエラー箇所を囲む
    ''' </summary>
    ''' <param name="mainGraphics"></param>
    ''' <param name="prm"></param>
    ''' <param name="TF_DT2"></param>
    ''' <param name="CNT"></param>
    ''' <param name="rec"></param>
    ''' <param name="tp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DispDrcTemp(ByVal mainGraphics As PanelGraphics, ByRef prm As DspDrc, ByVal TF_DT2() As TFDATA_MODULE.TFDATA, ByVal CNT As Integer, ByVal rec() As TRecTbl, ByVal tp As Integer) As Integer

        ' Returns the native result. If an exception is caught, ret keeps its default of 0.
        Dim mainAdaptor As New GraphicsWithDeviceContext(False)
        Dim mainhDC As IntPtr = mainAdaptor.GetHdc(mainGraphics, prm, True)

        Dim ret As Integer
        Try
            ret = DataSetLibrary.DataSet.Instance.CppFacade.CppDrcDspTemp(mainhDC, prm, TF_DT2, CNT, rec, tp)
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
        Catch ex As Exception
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
        End Try

        Return ret
    End Function

    '直線を描く
    ''' <summary>
    ''' 直線を描く
    ''' </summary>
    ''' <param name="mainGraphics"></param>
    ''' <param name="prm"></param>
    ''' <param name="LNO"></param>
    ''' <param name="SX"></param>
    ''' <param name="SY"></param>
    ''' <param name="EX"></param>
    ''' <param name="EY"></param>
    ''' <param name="DCD"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DispDrcLine(ByVal mainGraphics As PanelGraphics, ByRef prm As DspDrc, ByVal LNO As Short, ByVal SX As Double, ByVal SY As Double, ByVal EX As Double, ByVal EY As Double, ByVal DCD As Short) As Integer

        Dim mainAdaptor As New GraphicsWithDeviceContext(False)
        Dim mainhDC As IntPtr = mainAdaptor.GetHdc(mainGraphics, prm, True)
        ' Assigning Nothing to an Integer gives 0, so 0 is returned when DRCDSP_LINE throws.
        Dim ret As Integer = Nothing

        Try

            ' Draws one segment from (SX, SY) to (EX, EY) with the given LNO and DCD. The Integer
            ' result is passed back unchanged.
            ret = Declare_Nclstd.DRCDSP_LINE(mainhDC, prm, LNO, SX, SY, EX, EY, DCD)

            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
        Catch exc As Exception
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' 連続した直線を描く
    ''' </summary>
    ''' <param name="mainGraphics"></param>
    ''' <param name="prm"></param>
    ''' <param name="LNO"></param>
    ''' <param name="vec"></param>
    ''' <param name="CNT"></param>
    ''' <param name="DCD"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DispDrcLines(ByVal mainGraphics As PanelGraphics, ByRef prm As DspDrc, ByVal LNO As Short, ByRef vec As VecTblN, ByVal CNT As Integer, ByVal DCD As Short) As Integer

        Dim mainAdaptor As New GraphicsWithDeviceContext(False)
        Dim mainhDC As IntPtr = mainAdaptor.GetHdc(mainGraphics, prm, True)

        ' As with the single line, 0 is returned if DRCDSP_LINES throws. On success, vec and CNT
        ' are passed through unchanged.
        Dim ret As Integer = Nothing
        Try
            ret = Declare_Nclstd.DRCDSP_LINES(mainhDC, prm, LNO, vec, CNT, DCD)

            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()

        Catch ex As Exception
            mainAdaptor.ReleaseHdc(mainGraphics, mainhDC, prm)
            mainAdaptor.Dispose()
        End Try

        Return ret
    End Function

#End Region
End Module
