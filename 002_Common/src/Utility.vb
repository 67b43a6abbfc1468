' Printer2008 imitates the old VB6 Printer object on top of a PrintDocument. Callers set page
' settings and fonts, then, inside each PrintPage handler, assign PageEvent before any drawing or
' measuring member, since that captures the page's Graphics. Public positions and sizes are in
' millimetres and are converted by 100/25.4 to hundredths of an inch, the unit of the page
' settings and the page Graphics, with BAI as a further scale on drawing. A cached snapshot of
' bounds and hard margins lets GetDeviceCapsP answer before any page exists. ReDim_UTILITY resizes
' arrays by upper bound and, for structures, initializes new elements through
' IFixedArrayInterface.
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Printing

Public Class Printer2008

    '// VB6 Printer の Orientation, ColorMode の値
    Public Const vbPRORPortrait As Short = 1
    Public Const vbPRORLandscape As Short = 2
    Public Const vbPRCMMonochrome As Short = 1
    Public Const vbPRCMColor As Short = 2

    Private _Printer As New Printing.PrintDocument
    Private _PageEvent As System.Drawing.Printing.PrintPageEventArgs
    Private _PrintGraphics As System.Drawing.Graphics
    Public CurrentPage As Integer
    Private PD_Item As PD_Data

    Const Twips As Single = 0.03937007F

    Public Property PrinterSettings() As Printing.PrinterSettings
        Get
            Return _Printer.PrinterSettings
        End Get
        Set(ByVal Value As Printing.PrinterSettings)
            _Printer.PrinterSettings = Value
        End Set
    End Property

    Public Property PageEvent() As System.Drawing.Printing.PrintPageEventArgs
        Get
            Return Me._PageEvent
        End Get
        Set(ByVal Value As System.Drawing.Printing.PrintPageEventArgs)
            Me._PageEvent = Value
            ' Assign this anew for each page, since the Graphics belongs to that PrintPage call.
            ' Every drawing member dereferences it and fails while it is Nothing.
            Me._PrintGraphics = Value.Graphics
        End Set
    End Property

    Public Sub New()
        PD_Item.Input(_Printer)
    End Sub

    Public Sub Dispose()
        ' Only drops the references; the Graphics belongs to the print event and is not disposed
        ' here.
        Me._PageEvent = Nothing
        Me._PrintGraphics = Nothing
    End Sub

    Private _CurrentX As Single
    Public Property CurrentX() As Single
        Get
            ' Stored in hundredths of an inch and read back in millimetres: setting 25.4 stores
            ' 100 and reads back 25.4.
            Return _CurrentX * 25.4 / 100
        End Get
        Set(ByVal Value As Single)
            _CurrentX = Value / 25.4 * 100
        End Set
    End Property

    Private _CurrentY As Single
    Public Property CurrentY() As Single
        Get
            Return _CurrentY * 25.4 / 100
        End Get
        Set(ByVal Value As Single)
            _CurrentY = Value / 25.4 * 100
        End Set
    End Property


    Private _Font As New System.Drawing.Font("ＭＳ ゴシック", 10)

    Public Property FontSize() As Single
        Get
            Return _Font.Size
        End Get
        Set(ByVal Value As Single)
            ' FontSize and FontName each build a new Font from name and size alone, so a style
            ' such as bold set through Font is lost.
            _Font = New System.Drawing.Font(_Font.Name, Value)
        End Set
    End Property
    Public Property FontName() As String
        Get
            Return _Font.Name
        End Get
        Set(ByVal Value As String)
            _Font = New System.Drawing.Font(Value, _Font.Size)
        End Set
    End Property
    Public Property Font() As System.Drawing.Font
        Get
            Return _Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            _Font = Value
        End Set
    End Property

    Private _ScaleMode As Short
    Public Property ScaleMode() As Short
        Get
            Return _ScaleMode
        End Get
        Set(ByVal Value As Short)
            _ScaleMode = Value
        End Set
    End Property

    Private _ScaleWidth As Single
    Public ReadOnly Property ScaleWidth() As Single
        Get
            ' Width is in Graphics units, so this gives the printable width in millimetres: a clip
            ' width of 827 gives about 210.
            Return Width() * 25.4 / 100
        End Get
    End Property

    Private _ScaleHeight As Single
    Public ReadOnly Property ScaleHeight() As Single
        Get
            Return Height() * 25.4 / 100
        End Get
    End Property

    Public Property DrawMode() As Integer
        Get
            Return 0
        End Get
        Set(ByVal Value As Integer)

        End Set
    End Property

    Private _DrawWidth As Integer = 1
    Public Property DrawWidth() As Integer
        Get
            Return _DrawWidth
        End Get
        Set(ByVal Value As Integer)
            _DrawWidth = Value
        End Set
    End Property

    Public Property DrawStyle() As Integer
        Get
            Return 0
        End Get
        Set(ByVal Value As Integer)

        End Set
    End Property

    Public ReadOnly Property TwipsPerPixelX() As Single
        Get
            ' DpiX times the constant, so a 600 dpi page gives about 23.62.
            Return _PrintGraphics.DpiX * Twips
        End Get
    End Property
    Public ReadOnly Property TwipsPerPixelY() As Single
        Get
            Return _PrintGraphics.DpiY * Twips
        End Get
    End Property

    Public Property PaperSize() As PaperSize
        Get
            Return PD_Item.PaperSize
        End Get
        Set(ByVal value As PaperSize)
            ' Taking a fresh snapshot after the change keeps GetDeviceCapsP's bounds in step with
            ' the new paper.
            _Printer.DefaultPageSettings.PaperSize = value
            PD_Item.Input(_Printer)
        End Set
    End Property

    Public Declare Function GetDeviceCaps Lib "gdi32" (ByVal Hdc As IntPtr, _
ByVal nIndex As Integer) As Int32

    ''' <summary>
    ''' With no page Graphics, indexes 4 and 6 give page width and height and 112 and 113 give the
    ''' hard margins, all from cached settings. Any other index gives 0. The result is rounded to
    ''' Integer, so a width of 827 becomes 210 and a margin of 25 becomes 6.35, then 6.
    ''' </summary>
    Public Function GetDeviceCapsP(ByRef nIndex As Integer) As Integer
        Dim result As Int32
        If _PrintGraphics Is Nothing Then
            Select Case nIndex
                Case 4
                    ' Bounds are in hundredths of an inch for every paper kind.
                    Return PD_Item.Bounds.Width * 25.4 / 100
                Case 6
                    Return PD_Item.Bounds.Height * 25.4 / 100
                Case 112
                    Return PD_Item.HardMarginX * 25.4 / 100
                Case 113
                    Return PD_Item.HardMarginY * 25.4 / 100
                Case Else
                    Return 0
            End Select
        Else
            ' The device context is borrowed from the page Graphics and released right after,
            ' because the Graphics cannot draw while its HDC is held.
            result = GetDeviceCaps(Hdc(), nIndex)
            ReleaseHdc()
            Return result
        End If
    End Function


    Public Sub SetPaperCollection(ByRef PCollection() As System.Drawing.Printing.PaperSize)
        Dim PPS As Printing.PrinterSettings.PaperSizeCollection = _Printer.PrinterSettings.PaperSizes


        ' One slot per listed paper; an empty list gives an empty array, since the upper bound is
        ' then -1.
        ReDim PCollection(PPS.Count - 1)
        Dim I, PWidth, PHeight As Integer
        For I = 0 To PPS.Count - 1
            PCollection(I) = New System.Drawing.Printing.PaperSize
            ' Assigning the Double to an Integer rounds, so an A4 width of 827 becomes 210
            ' millimetres.
            PWidth = PPS.Item(I).Width * 25.4 / 100
            PHeight = PPS.Item(I).Height * 25.4 / 100


            PCollection(I).RawKind = PPS.Item(I).RawKind
            ' A printer may list A4, A3 ... under their names as custom sizes (CUPS under Mono):
            ' the name gives the kind, the size stays as listed.
            If PPS.Item(I).Kind = Printing.PaperKind.Custom AndAlso System.Enum.IsDefined(GetType(Printing.PaperKind), PPS.Item(I).PaperName) Then
                PCollection(I).RawKind = System.Enum.Parse(GetType(Printing.PaperKind), PPS.Item(I).PaperName)
            End If

            ' Custom kinds keep the printer's values in hundredths of an inch, so the array mixes
            ' units: millimetres for standard kinds and hundredths of an inch for custom ones.
            PCollection(I).Width = IIf(PPS.Item(I).Kind = Printing.PaperKind.Custom, _
                                       PPS.Item(I).Width, PWidth)
            PCollection(I).Height = IIf(PPS.Item(I).Kind = Printing.PaperKind.Custom, _
                                        PPS.Item(I).Height, PHeight)

            PCollection(I).PaperName = PPS.Item(I).PaperName


        Next
    End Sub

    Public Property Orientation() As Short
        Get
            If _Printer.DefaultPageSettings.Landscape Then
                Return vbPRORLandscape
            Else
                Return vbPRORPortrait
            End If
        End Get
        Set(ByVal Value As Short)
            ' Any value other than 1 means landscape. The snapshot is refreshed because the bounds
            ' swap width and height with orientation.
            If Value = vbPRORPortrait Then
                _Printer.DefaultPageSettings.Landscape = False
            Else
                _Printer.DefaultPageSettings.Landscape = True
            End If
            PD_Item.Input(_Printer)

        End Set
    End Property

    Public Property Color() As Short
        Get
            If _Printer.DefaultPageSettings.Color Then
                Return vbPRCMColor
            Else
                Return vbPRCMMonochrome
            End If
        End Get
        Set(ByVal Value As Short)
            ' Any value other than 1 selects colour; the snapshot holds no colour, so it is not
            ' refreshed here.
            If Value = vbPRCMMonochrome Then
                _Printer.DefaultPageSettings.Color = False
            Else
                _Printer.DefaultPageSettings.Color = True
            End If
        End Set
    End Property

    Public Sub NewPage()
        ' Makes the PrintDocument raise PrintPage again after this handler returns, and that next
        ' handler must assign PageEvent for its own page.
        Me._PageEvent.HasMorePages = True
    End Sub

    Public Function NowPage() As Integer
    End Function

    Public ReadOnly Property NextPage() As Boolean
        Get
            Return Me._PageEvent.HasMorePages

        End Get
    End Property

    Public Function DeviceName() As String
        Return _Printer.PrinterSettings.PrinterName
    End Function

    Private _Double As Double = 1
    Public WriteOnly Property BAI() As Double
        Set(ByVal Value As Double)
            ' BAI scales the coordinates in DrawString, Line and Circle, while BitMap takes its
            ' own factor.
            _Double = Value
        End Set
    End Property

    ''' <summary>
    ''' PD_Data is a copy of the default page settings taken by Input. The constructor and the
    ''' PaperSize and Orientation setters refresh it, while replacing PrinterSettings does not.
    ''' </summary>
    Structure PD_Data
        Dim Bounds As Rectangle
        Dim HardMarginX As Single
        Dim HardMarginY As Single
        Dim PaperSize As PaperSize

        Sub Input(ByVal _p As PrintDocument)
            Bounds = _p.DefaultPageSettings.Bounds
            HardMarginX = _p.DefaultPageSettings.HardMarginX
            HardMarginY = _p.DefaultPageSettings.HardMarginY
            PaperSize = _p.DefaultPageSettings.PaperSize
        End Sub
    End Structure


    Public Sub DrawString(ByVal Comment As String)
        ' CurrentX and CurrentY are already stored in Graphics units, so only the BAI factor is
        ' applied.
        _PrintGraphics.DrawString(Comment, _Font, Brushes.Black, _CurrentX * _Double, _CurrentY * _Double)
    End Sub

    Public Sub Line(ByVal P1X As Single, ByVal P1Y As Single, _
                    ByVal P2X As Single, ByVal P2Y As Single, _
                    ByVal col As Integer, _
                    Optional ByVal box As Boolean = False, _
                    Optional ByVal fill As Boolean = False)
        ' Converts millimetres to hundredths of an inch with the scale applied: 10 mm at scale 1
        ' gives about 39.37.
        P1X = P1X * _Double / 25.4 * 100
        P1Y = P1Y * _Double / 25.4 * 100
        P2X = P2X * _Double / 25.4 * 100
        P2Y = P2Y * _Double / 25.4 * 100

        If box Then
            ' In box mode the second point becomes a width and height, the absolute differences,
            ' drawn from the first point: (10,10) to (30,20) mm gives 78.74 by 39.37.
            P2X = Math.Abs(P2X - P1X)
            P2Y = Math.Abs(P2Y - P1Y)
            If fill Then
                ' col is an OLE colour with red in the low byte, so &HFF gives red.
                Using B As New SolidBrush(ColorTranslator.FromOle(col))
                    _PrintGraphics.FillRectangle(B, P1X, P1Y, P2X, P2Y)
                End Using
            Else
                Using p As New Pen(ColorTranslator.FromOle(col), _DrawWidth)
                    _PrintGraphics.DrawRectangle(p, P1X, P1Y, P2X, P2Y)
                End Using
            End If
        Else
            Using p As New Pen(ColorTranslator.FromOle(col), _DrawWidth)
                _PrintGraphics.DrawLine(p, P1X, P1Y, P2X, P2Y)
            End Using
        End If
    End Sub


    Public Sub BitMap(ByVal Img As Bitmap, ByVal X As Integer, ByVal Y As Integer, ByVal BAI As Integer)
        ' Position and size are multiplied by the integer factor in Graphics units, with no
        ' millimetre conversion, and the image's pixel size serves as its size in those units.
        _PrintGraphics.DrawImage(Img, X * BAI, Y * BAI, Img.Width * BAI, Img.Height * BAI)
    End Sub

    Public Sub Circle(ByVal PX As Single, ByVal PY As Single, _
                      ByVal SIZE As Single, ByVal col As Integer, _
                      Optional ByVal Fill As Boolean = False)
        ' SIZE is a radius, and the bounding square starts one radius up and left of the centre:
        ' centre (50,50) mm with radius 5 gives a square at about 177.17 with a side of 39.37.
        SIZE = SIZE * _Double / 25.4 * 100
        PX = PX * _Double / 25.4 * 100 - SIZE
        PY = PY * _Double / 25.4 * 100 - SIZE
        If Fill Then
            Using B As New SolidBrush(ColorTranslator.FromOle(col))
                _PrintGraphics.FillEllipse(B, PX, PY, SIZE * 2, SIZE * 2)
            End Using

        Else
            Using p As New Pen(ColorTranslator.FromOle(col), _DrawWidth)
                _PrintGraphics.DrawEllipse(p, PX, PY, SIZE * 2, SIZE * 2)
            End Using
        End If
    End Sub

    Public Function InPoint(ByVal X As Single, ByVal Y As Single) As Boolean
        ' Takes Graphics units, not millimetres, unlike CurrentX and Line.
        Return _PrintGraphics.VisibleClipBounds.Contains(X, Y)
    End Function

    Public Function MeasureString(ByVal Str As String) As Drawing.SizeF
        Return _PrintGraphics.MeasureString(Str, _Font)
    End Function

    Public Function TextWidth(ByVal Str As String) As Single
        ' Measures with the current Font on the page Graphics, so PageEvent must be set; the
        ' result is in millimetres.
        Return MeasureString(Str).Width * 25.4 / 100
    End Function

    Public Function TextHeight(ByVal Str As String) As Single
        Return MeasureString(Str).Height * 25.4 / 100
    End Function

    Public Function Width() As Single
        Return _PrintGraphics.VisibleClipBounds.Width
    End Function

    Public Function Height() As Single
        Return _PrintGraphics.VisibleClipBounds.Height
    End Function

    Public Function Graphics() As Graphics
        Return Me._PrintGraphics
    End Function

    Public Function Hdc() As IntPtr
        If _PrintGraphics Is Nothing Then
            ' Returns IntPtr.Zero when no page is active. Each handle obtained must be given back
            ' through ReleaseHdc before drawing again.
            Return Nothing
        Else
            Return _PrintGraphics.GetHdc
        End If
    End Function

    Public Sub ReleaseHdc()
        If Not _PrintGraphics Is Nothing Then
            _PrintGraphics.ReleaseHdc()
        End If
    End Sub


End Class


Public Module ReDim_UTILITY

    ''' <summary>
    ''' Sizes values to size + 1 elements, by upper bound as ReDim does, and calls Initialize on the
    ''' new elements. Without Preserve every element is initialized, so an array already of the
    ''' right length is kept and each element is initialized again. An error shows a message box and
    ''' leaves values as Nothing.
    ''' </summary>
    Public Sub DoReDim(Of ItemType As {Structure, IFixedArrayInterface})(ByRef values() As ItemType, ByVal size As Integer, Optional ByVal Preserve As Boolean = False)
        Dim I As Integer
        Dim start_index As Integer
        Try

            If values Is Nothing Then
                start_index = 0
                ' A Nothing array becomes an empty one, so the Preserve path below has an array to
                ' extend, and a start_index of 0 covers every element.
                ReDim values(-1)
            Else
                start_index = values.GetLength(0)
            End If

            If Preserve Then
                ' With Preserve and the length already right, everything is kept and nothing is
                ' initialized.
                If start_index = (size + 1) Then Exit Sub
                ReDim Preserve values(size)
            Else
                If start_index <> (size + 1) Then
                    If size > 1 Then
                        start_index = 0
                    End If
                    ReDim values(size)
                End If
            End If


        ' With Preserve, only indices from the old length up to size are initialized: an array of
        ' 3 grown to size 5 gets 3, 4 and 5 initialized. When shrinking, the loop does not run.
        If start_index <= size And Preserve Then
            For I = start_index To size
                    values(I).Initialize()
            Next
            Exit Sub
        End If

        If Not Preserve Then
            For I = 0 To size
                    values(I).Initialize()
            Next
        End If

        Catch ex As Exception
            MsgBox(ex.Message)
            values = Nothing
        End Try

    End Sub

    Public Sub DoReDim(Of ItemType As {Structure, IFixedArrayInterface})(ByVal Preserve As Boolean, ByRef values() As ItemType, ByVal size As Integer)
        DoReDim(values, size, Preserve)
    End Sub


    Public Sub DoReDim(Of ItemType As {Structure, IFixedArrayInterface})(ByVal Preserve As Boolean, ByRef values(,) As ItemType, ByVal size0 As Integer, ByVal size1 As Integer)

        Dim start_index0 As Integer
        Dim start_index1 As Integer

        If values Is Nothing Then
            start_index0 = 0
            start_index1 = 0
        Else
            start_index0 = values.GetLength(0)
            start_index1 = values.GetLength(1)
        End If

        If Preserve Then
            ' ReDim Preserve may change only the last dimension, so size0 must match the current
            ' first upper bound unless the array is Nothing. This overload has no Try, so that
            ' error reaches the caller.
            ReDim Preserve values(size0, size1)
        Else
            ReDim values(size0, size1)
        End If

        ' With Preserve, the new columns are initialized in every row: a 3 by 2 array grown to
        ' size1 3 has columns 2 and 3 initialized in rows 0 to 2.
        If start_index1 <= size1 And Preserve Then
            For I As Integer = 0 To size0
                For J As Integer = start_index1 To size1
                    values(I, J).Initialize()
                Next
            Next
        ElseIf Not Preserve Then
            For J As Integer = 0 To size0
                For I As Integer = 0 To size1
                    values(J, I).Initialize()
                Next
            Next
        End If

    End Sub


    Public Sub DoReDim(Of ItemType As {Structure, IFixedArrayInterface})(ByRef values(,) As ItemType, ByVal size0 As Integer, ByVal size1 As Integer)
        DoReDim(Of ItemType)(False, values, size0, size1)
    End Sub


    ''' <summary>
    ''' The Short, String and Single overloads only resize, so new elements keep the type default, 0
    ''' or Nothing.
    ''' </summary>
    Public Sub DoReDim(ByVal Preserve As Boolean, ByRef values() As Short, ByVal size As Integer)

        If Preserve Then
            ReDim Preserve values(size)
        Else
            ReDim values(size)
        End If

    End Sub

    Public Sub DoReDim(ByRef values() As Short, ByVal size As Integer)
        DoReDim(False, values, size)
    End Sub

    Public Sub DoReDim(ByVal Preserve As Boolean, ByRef values() As String, ByVal size As Integer)

        If Preserve Then
            ReDim Preserve values(size)
        Else
            ReDim values(size)
        End If

    End Sub

    Public Sub DoReDim(ByRef values() As String, ByVal size As Integer)
        DoReDim(False, values, size)
    End Sub


    Public Sub DoReDim(ByVal Preserve As Boolean, ByRef values() As Single, ByVal size As Integer)

        If Preserve Then
            ReDim Preserve values(size)
        Else
            ReDim values(size)
        End If

    End Sub

    Public Sub DoReDim(ByRef values() As Single, ByVal size As Integer)
        DoReDim(False, values, size)
    End Sub


End Module
