' Declares the shared contracts and plain records used across the program: display-parameter
' getters, binary load and save, initialization hooks, VB6-style drawing calls and conversion
' between fixed-array item types. IPrimitiveData joins both initialization hooks with IComparable
' and ICloneable, so one interface lets a primitive be set up, sorted and copied. The generic
' interfaces accept only value types that also implement IFixedArrayInterface, so any item they
' handle can receive an Initialize call. The Imports alias lets code reach Microsoft.VisualBasic
' members through the prefix VB.
Imports VB = Microsoft.VisualBasic

Public Enum GCM
    Union
    Intersect
    ''' <summary>
    ''' The leading underscore is needed because Xor is a reserved word in Visual Basic.
    ''' </summary>
    _Xor
    Exclude
End Enum

''' <summary>
''' Every getter returns Single, and each plain-view value except draw mode has a matching Zoom
''' getter, so one implementation supplies both the normal and the zoomed view.
''' </summary>
Public Interface IDspParam
    Function GetDisp_sw() As Single
    Function GetXc() As Single
    Function GetYc() As Single
    Function GetXmin() As Single
    Function GetYmin() As Single
    Function GetXmax() As Single
    Function GetYmax() As Single
    Function GetDot() As Single
    Function GetZoomXc() As Single
    Function GetZoomYc() As Single
    Function GetZoomXmin() As Single
    Function GetZoomYmin() As Single
    Function GetZoomXmax() As Single
    Function GetZoomYmax() As Single
    Function GetZoomDot() As Single
    Function GetDrawMode() As Vb6DrawMode
End Interface

Public Interface IBinnaryIO
    '// ファイルから読み込むファンクション.
    Function Load(ByRef BR As IO.BinaryReader) As Object
    '// ファイルに書くテナことだろうか?
    Function Save(ByRef BW As IO.BinaryWriter) As Object
End Interface

Public Interface IFixedArrayInterface
    '// ThisCompute.Initializeを呼ぶらしい.
    '// こいつはシムコンストラクターとして.
    '// 使われている.
    Sub Initialize()
End Interface

Public Interface IHasControlData
    '// ThisComputes.InitializeControlDataを読んでる.
    '// シムコンストラクター.
    Sub InitializeControlData()
End Interface

Public Interface IPrimitiveData
    Inherits IFixedArrayInterface
    Inherits IHasControlData
    Inherits IComparable
    Inherits ICloneable
    ''' <summary>
    ''' ParamArray lets callers pass any number of values of any type, including none, so
    ''' implementations must check the count and types themselves.
    ''' </summary>
    Sub SetParam(ByVal ParamArray Param() As Object)
End Interface


'// Pictureボックスを継承するクラスと考えた場合は、BOXは、OwnerDrawされる.
'// Pictureボックスは、　OwnerDraw　 される.! 
Public Interface ITfdataGraphics
    Property P1Update() As Boolean
    Property P1DrawMode() As Vb6DrawMode
    Property P1DrawWidth() As Integer
    Property P1ForeColor() As Vb6Color

    Property P1FillColor() As Vb6Color
    Property P1FillStyle() As Vb6FillStyle

    Property P1DrawStyle() As Vb6DrawStyle

    Property P1Cursor() As Cursor

    ''' <summary>
    ''' The optional str is ByRef with an empty default, so an implementation can write text back to
    ''' a caller that passes a variable.
    ''' </summary>
    Sub Line(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal color As Integer, Optional ByRef str As String = "")
    Sub Circle(ByVal x0 As Single, ByVal y0 As Single, ByVal r As Single, ByVal color As Integer)
    ''' <summary>
    ''' This Double overload adds two angle arguments, t1 and t2, and its extra parameters keep it
    ''' distinct from the Single form above.
    ''' </summary>
    Sub Circle(ByVal x0 As Double, ByVal y0 As Double, ByVal r As Double, ByVal color As Integer, ByVal t1 As Double, ByVal t2 As Double)
    Sub PSet(ByVal x0 As Single, ByVal y0 As Single, ByVal color As Integer)
    ''' <summary>
    ''' Lcol is ByRef, so an implementation may change the caller's colour variable, and winno
    ''' defaults to 0 when left out.
    ''' </summary>
    Sub DLine(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByRef Lcol As Integer, Optional ByVal winno As Integer = 0)

    Sub GdiPolyline(ByRef LPPoint() As PointF, ByVal nCount As Integer)
    Sub GdiSetPixelV(ByVal X As Integer, ByVal Y As Integer, ByVal crColor As Integer)
    Function GdiEllipse(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer
    Sub GdiArc(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal X3 As Integer, ByVal Y3 As Integer, ByVal X4 As Integer, ByVal Y4 As Integer)
    Sub GdiRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
End Interface

'//  COMに対応した、BOXじゃないので、　あとで考える。
'//  MAIN.Tfdatamain.Picture4.DrawWidth
'//  TF.ITfdataGraphicsTest.P1DrawMode
'//  TF.Tfdataの時には、DRAWモードは、 Picture4.DrawMode

'INTERFACEを考えた場合のMain.DrawWidthは、　どうなるかってこと. デフォルトは1なわけだった。
'COMINTERFACEを用いるのであれあば、 ITfdataGraphics.P1DrawModeが必要になる.　ただし、COMINTERFACEは、ある意味使いたくない。(死んでるとうわさがある)
Public Interface IFixedArrayFileIO(Of ItemType As {Structure, IFixedArrayInterface})
    '// Accessファイル.
    '// VBのバリアントタイプを格納してある.
    '// またアクセスファイルは、ある時間に配列で.
    Inherits IFixedArrayInterface
    ''' <summary>
    ''' ItemType is a value type, so ByRef is what lets FromAccessData fill the caller's structure;
    ''' ByVal would change only a copy.
    ''' </summary>
    Sub ToAccessData(ByRef fromData As ItemType)
    Sub FromAccessData(ByRef toData As ItemType)
End Interface

Public Interface IFixedOldArrayInterface(Of ItemType As {Structure, IFixedArrayInterface})
    Sub Initialize()
    Function VerUpData() As ItemType
    ''' <summary>
    ''' Data is passed ByVal, so the implementation gets a copy of the structure and changes to it
    ''' never reach the caller.
    ''' </summary>
    Sub VerDownData(ByVal Data As ItemType)
End Interface



''' <summary>
''' Every field is Single except col, so values described as counts, such as CNT, are also held as
''' Single.
''' </summary>
Public Structure DspLine
    Public XC As Single             '  X 座標中心	
    Public YC As Single             '  Y 座標中心	
    Public act_layer As Single      '  行われているレイヤー  cstの場合、ad_layer グレード時は、tc[_rd]->act_layer		
    Public disp_width As Single     '  再表示幅			
    Public xmin As Single           '  再表示範囲(マージサイズ)	
    Public ymin As Single           '  再表示範囲(マージサイズ)	
    Public xmax As Single           '  再表示範囲(マージサイズ)	
    Public ymax As Single           '  再表示範囲(マージサイズ)	
    Public dot1 As Single           '  描く長さ			mxやmy　だったのかも.
    Public draw_mode As Single      '  描画モードway mode or ink draw mode	
    Public CNT As Single            '  座標個数　　　本数　だったかも. helpより　
    Public wdt As Single            '  ラインの太さ			
    Public col As Integer           '  色ナンバー			
End Structure

''' <summary>
''' The code and layer fields are Short, while the diameter is Single and can hold fractional sizes.
''' </summary>
Public Structure Holtabl
    Public SCD As Short     '  ＳＣＤコード       hole	
    Public hly As Short     '  レイヤー           available layer	
    Public hsz As Single     '  ホール径           hole diameter	
End Structure
