Partial Class Print_Proc
    Inherits System.Windows.Forms.Form

    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents CMD_LayDel As System.Windows.Forms.Button
    Public WithEvents CMD_LayAdd As System.Windows.Forms.Button
    Public WithEvents CMD_Cancel As System.Windows.Forms.Button
    Public WithEvents CMD_Set As System.Windows.Forms.Button
    Friend WithEvents PutTarget As System.Windows.Forms.ComboBox

    Private Printer As New Common.Printer2008
    Private pLPath As New System.Drawing.Drawing2D.GraphicsPath
    Private pLFillPath As New System.Drawing.Drawing2D.GraphicsPath
    Private DoubleList As New Dictionary(Of String, Integer)
    Private M0_POS(1) As Short
    Private HTblX2(1) As Single
    Private HTblY2(1) As Single
    Private Mount_Men(100) As Short
    Private PF_IX(299) As Common.TFIndex
    Private PB_IX(2) As Common.BFIndex_MODULE.BFIndex
    Private PrtCol(255) As Integer
    Private PrtColLayer(255) As Short
    Private TmpCol(255) As Integer
    Private pen(260) As Integer
    Private WPen(260) As Integer
    Private PenLayer(260) As Integer
    Private T_SNO(40) As Short
    Private T_SNM(40) As String
    Private T_SZOK(40) As Short
    Private WFLAG(100) As String
    Private WOFXY(1, 100) As Single
    Private WS_ZOK(40, 100) As Short
    Private WS_NM(40, 100) As String
    Private WS_NO(40, 100) As Short
    Private WSCnt(100) As Short
    Private WS_LAYER(100) As String
    Private WOS(100) As Short
    Private WNAME(100) As String
    Private WBAI(100) As Single
    Private BAIR(8) As String
    Private BAIR_N(8) As Single
    Private HPGL_Pen(260) As Short
    Private AS_TF_IX(299) As Common.TFIndex
    Private FR_TO(1) As Short
    Private OUT_CNT_SW(3) As Short
    Private M_COL(7) As Short
    Private HoleList(6) As Integer
    Private Play(1) As Short
    Private CMD_L_S(1) As System.Windows.Forms.Button
    Private box(2) As System.Windows.Forms.ComboBox
    Private lblZumen(0) As System.Windows.Forms.Label
    Private M_SYU(1) As System.Windows.Forms.Label
    Private KEI0(4) As System.Windows.Forms.Label
    Private KEI(6) As System.Windows.Forms.Label
    Private SUU0(4) As System.Windows.Forms.Label
    Private SUU(6) As System.Windows.Forms.Label
    Private NTHM(6) As System.Windows.Forms.Label
    Private NTH(4) As System.Windows.Forms.Label
    Private IM0(4) As System.Windows.Forms.PictureBox
    Private IM(4) As System.Windows.Forms.PictureBox
    Private N0(4) As System.Windows.Forms.Label
    Private N01(4) As System.Windows.Forms.Label
    Private MARKAB(6) As System.Windows.Forms.Label
    Private ZH(2) As System.Windows.Forms.TextBox
    Private Comment6(6) As System.Windows.Forms.TextBox
    Private Comment66(4) As System.Windows.Forms.TextBox
    Private ParaIO(1) As System.Windows.Forms.Button
    Private Page As Short = 1
    Private CurrentIMPanel(4) As CurrentItem
    Private CurrentIM0Panel(4) As CurrentItem
    Private LayerTotalList As New Dictionary(Of Integer, String)
    Private PPACflg As Boolean = False

    Public Sub New()
        MyBase.New()

        IsInitialize = True
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        IsInitialize = False
    End Sub
    Public WithEvents chkSuppress As System.Windows.Forms.CheckBox
    Public WithEvents PRIPARA As System.Windows.Forms.GroupBox
    Public WithEvents cmbRef As System.Windows.Forms.ComboBox
    Public WithEvents Z_NAME As System.Windows.Forms.TextBox
    Public WithEvents SENHB As System.Windows.Forms.ComboBox
    Public WithEvents _OFXY_1 As System.Windows.Forms.TextBox
    Public WithEvents _OFXY_0 As System.Windows.Forms.TextBox
    Public WithEvents BAIRT As System.Windows.Forms.ComboBox
    Public WithEvents SOUNM As System.Windows.Forms.ComboBox
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LayerList As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Public WithEvents RND_F As System.Windows.Forms.GroupBox
    Public WithEvents SRC As System.Windows.Forms.Button
    Public WithEvents _ZH_2 As System.Windows.Forms.TextBox
    Public WithEvents _ZH_1 As System.Windows.Forms.TextBox
    Public WithEvents _ZH_0 As System.Windows.Forms.TextBox
    Public WithEvents _M_SYU_1 As System.Windows.Forms.Label
    Public WithEvents _M_SYU_0 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents _LBL_18 As System.Windows.Forms.Label
    Public WithEvents AnaDisp As System.Windows.Forms.CheckBox
    Friend WithEvents _lblZumen_0 As System.Windows.Forms.Label
    Public WithEvents chkCDis As System.Windows.Forms.CheckBox
    Friend WithEvents txtPenBox As System.Windows.Forms.TextBox
    Public WithEvents LayerCombo As System.Windows.Forms.ComboBox
    Public WithEvents ThrueFrm As System.Windows.Forms.GroupBox
    Public WithEvents ThrList As System.Windows.Forms.CheckedListBox
    Public WithEvents MK1 As System.Windows.Forms.GroupBox
    Public WithEvents v2 As System.Windows.Forms.VScrollBar
    Public WithEvents MARK As System.Windows.Forms.Panel
    Friend WithEvents _MARKAB_5 As System.Windows.Forms.Label
    Friend WithEvents _MARKAB_4 As System.Windows.Forms.Label
    Friend WithEvents _MARKAB_3 As System.Windows.Forms.Label
    Friend WithEvents _MARKAB_2 As System.Windows.Forms.Label
    Friend WithEvents _MARKAB_6 As System.Windows.Forms.Label
    Friend WithEvents _MARKAB_1 As System.Windows.Forms.Label
    Friend WithEvents _MARKAB_0 As System.Windows.Forms.Label
    Public WithEvents MK As System.Windows.Forms.Label
    Public WithEvents _NTHM_6 As System.Windows.Forms.Label
    Public WithEvents _NTHM_5 As System.Windows.Forms.Label
    Public WithEvents _NTHM_4 As System.Windows.Forms.Label
    Public WithEvents _NTHM_3 As System.Windows.Forms.Label
    Public WithEvents _NTHM_2 As System.Windows.Forms.Label
    Public WithEvents _NTHM_1 As System.Windows.Forms.Label
    Public WithEvents _NTHM_0 As System.Windows.Forms.Label
    Public WithEvents _SUU_6 As System.Windows.Forms.Label
    Public WithEvents _SUU_5 As System.Windows.Forms.Label
    Public WithEvents _SUU_4 As System.Windows.Forms.Label
    Public WithEvents _SUU_3 As System.Windows.Forms.Label
    Public WithEvents _SUU_2 As System.Windows.Forms.Label
    Public WithEvents _SUU_1 As System.Windows.Forms.Label
    Public WithEvents _SUU_0 As System.Windows.Forms.Label
    Public WithEvents _KEI_6 As System.Windows.Forms.Label
    Public WithEvents _KEI_5 As System.Windows.Forms.Label
    Public WithEvents _KEI_4 As System.Windows.Forms.Label

End Class
