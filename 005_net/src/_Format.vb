Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public MustInherit Class _Format

    '*--------------------------------------------------------------------*
    '*           書式クラス　先祖
    '*--------------------------------------------------------------------*

    Protected FormatName As String
    Protected FormatIndex As Integer
    ''' <summary>
    ''' 入力ファイル名
    ''' </summary>
    Public INFNAME As String

    ''' <summary>
    ''' 変換データファイル
    ''' </summary>
    Public ConvertOut As Common.FileUtility.ReportOut
    ''' <summary>
    ''' エラーファイル
    ''' </summary>
    Public ConvertEOut As Common.FileUtility.ReportOut
    ''' <summary>
    ''' データ変換数
    ''' </summary>

    Public ConvertData As Integer
    ''' <summary>
    ''' エラー数
    ''' </summary>

    Public ConvertErr As Integer

    Public MustOverride Sub Initialize()
    ''' <summary>
    ''' 書式を返す
    ''' </summary>

    Public MustOverride Function Sample() As System.Collections.Generic.List(Of String)

    ''' <summary>
    ''' データをセットする
    ''' </summary>

    Public MustOverride Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean
    ''' <summary>
    ''' 変換する
    ''' </summary>
    Public MustOverride Function Convert() As Boolean

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>

    Public Sub New()
        ' Initialize runs inside the base constructor, before any field initializers of the
        ' subclass, so an override should only set members declared here, such as FormatName and
        ' FormatIndex.
        Initialize()
    End Sub
    ''' <summary>
    ''' 書式名
    ''' </summary>
    Function Name() As String
        Name = FormatName
    End Function
    ''' <summary>
    ''' 書式名のタイトル
    ''' </summary>
    Function Title() As String
        ' The name gets a fixed 14-space indent, and the date from SetDate follows it.
        Title = "              " & FormatName & " フォーマット        " & SetDate()
    End Function

    ''' <summary>
    ''' 入力タイプを設定する
    ''' </summary>
    Public Sub SetInputType(ByVal IFile As String)
        Dim RBF As String
        Dim rno As Short
        ' 旧形式かどうか
        RBF = "" : Inputs.InputType = 1
        ' 入力ファイルを開く
        Inputs.OpenInput(IFile)
        ' レコードの入力
        rno = 0
        RBF = Inputs.GetRecode(rno)
        ' A first record longer than 120 characters selects the new layout (0). 120 or fewer,
        ' including an empty record, selects the old one (1).
        If RBF.Length > 120 Then
            Inputs.InputType = 0 '新形式
        Else
            Inputs.InputType = 1 '旧形式
        End If
    End Sub
End Class
