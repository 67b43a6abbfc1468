''' <summary>
''' イメージクリップの共通データ。ページ 1～8 の画像は POST_DIR に、作業中の画像は TEMP_DIR に置く。
''' </summary>
Public Module GlobalData

    ''' <summary>
    ''' ツールの動作モード。CLIP.ToolbarPaletteAndLabels.vb の _tool_CheckedChanged が選ぶ。
    ''' </summary>
    Public Enum MENU_MODE
        None
        Line
        Circle
        PathLine
        Rectangle
        Fills
        LabelDrag
        LabelDelete
        StringEdit
        Eraser
        CutAdd
        CutPaste
        CutMove
        CutDelete
    End Enum
    ''' <summary>
    ''' Starts at None, so no drawing tool is active until a tool is chosen.
    ''' </summary>
    Public M_MODE As MENU_MODE = MENU_MODE.None
    Public SELECT_TOOL As Integer = -1
    Public OBJECT_FILLS As Boolean

    '画面(ページ)
    Public GAMEN_NO As Short            '表示中のページ 0:無し
    ''' <summary>
    ''' PostCheck counts the pages that run on from 1 without a gap and stops at 8, so this value
    ''' stays between 0 and 8.
    ''' </summary>
    Public GAMEN_NO_MAX As Short        'ページ数
    Public B_FILE_NAME As String = ""   '圧縮ファイル名
    Public TTL0 As String = ""
    ''' <summary>
    ''' Save_Image clears this only when MODE is 2, because the other modes leave that sub before
    ''' the reset.
    ''' </summary>
    Public UPDATE_sw As Short           '1:未圧縮の変更あり
    ''' <summary>
    ''' The upper bound of 8 gives indices 0 to 8, so page numbers 1 to 8 index it directly.
    ''' </summary>
    Public HANTEN_GSW(8) As Short       'ネガ反転
    Public mini_win_ON(50) As Short

    '表示倍率と位置
    Public BAI As Single = 1
    Public BK_MODE As Short
    Public ZOOM_SW As Short
    Public SCR_DISP_ON As Short
    Public X0, Y0 As Single
    Public B_L, B_T, B_W, B_H As Single
    Public C_L, C_T As Single
    Public BACK_W As Single
    Public MADO_W, MADO_H As Integer
    Public KESI_SIZE As Integer         '消しゴムの大きさ
    Public P_TWIP As Integer

    '描画
    Public SYSCOL As Color = Color.Lime
    Public LINE_W_SW As Short
    Public LINE_HABA As Single
    Public LINE_WIDTH As Single = 1
    Public PL_DATAS As New List(Of Point)   '描画中の線
    ''' <summary>
    ''' Load_Image always reads this from the POST_DIR file, never from the working copy, so it
    ''' keeps the last saved state of the page.
    ''' </summary>
    Public BackUp_BackGround As Bitmap      '保存済みの画像
    ''' <summary>
    ''' Load_Image copies this from the image on screen, which may be the working copy from
    ''' TEMP_DIR.
    ''' </summary>
    Public BackUp_UndoBitmap As Bitmap      '元に戻す用

    'ラベル
    Public Const LABEL_LIMIT As Integer = 10
    Public LABEL_EDIT As Integer = -1
    Public LABEL_NO As Integer
    ''' <summary>
    ''' Load_Image resets this to one element before reading the .LAY file, and Save_Image writes it
    ''' back.
    ''' </summary>
    Public LY_DATA() As Common.LYDATA_MODULE.LYDATA
    Public IM_NO As Short
    Public INIT_SW As Short
    Public LB_DISP_MAX As Short

    '切断データ  ALL_CUT_DATA(ページ, 0～9)
    Public Const CUT_LIMIT As Integer = 10
    ''' <summary>
    ''' -1 means no entry is chosen; Cut_Reset sets both this and CUT_INDEX back to -1.
    ''' </summary>
    Public CUT_EDIT As Integer = -1
    Public CUT_INDEX As Integer = -1
    Public CUT_WIDTH As Integer
    Public CUT_HEIGHT As Integer
    ''' <summary>
    ''' The first index is the page (0 to 8). The second runs 0 to 9, which gives CUT_LIMIT entries
    ''' per page. CUT_MG_INIT recreates the table with the same bounds.
    ''' </summary>
    Public ALL_CUT_DATA(8, 9) As CutPanel
    Public wCUT_MG As CutPanel
    Public GREEN_NO, RED_NO As Short

    '印刷
    Public DUMMY_Bitmap As New PictureBox
    Public DUMMY_LABEL() As ImagePanel

    '圧縮・状態
    Public COMP_SW As Short             '1:圧縮中
    Public COMP_PRC_SW As Short
    Public TIME1_sw As Short
    Public SE_SW As Short
    Public CMD_IND As Short
    Public CURS_SW As Short
    Public XXX As Integer
    Public lcnt As Integer

End Module
