' Fits the view to the drawing extent left in Sel_XY by MIN_MAX_SET(0), padding it by 20 on each
' side, then passing it to the board, scales, patterns, zoom and scroll position in turn.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports WINAPI = CLASS_WINAPI
Imports CFORM = System.Windows.Forms
Imports VS = Microsoft.VisualBasic
Imports CFORMb = System.Windows.Forms
Imports MATH = VB6.VB6Math
Imports FDW = DataSetLibrary.FDW
Imports System.Math
Imports DataSetLibrary.DataSet
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage
Partial Friend Class GBER_PRC
    Inherits System.Windows.Forms.Form
#Region "インポートコード"
	Private Sub CMD_IN_700()

        MIN_MAX_SET(0)

        ' The right edge is capped before padding, so X_MAX never exceeds 1020.
        If Sel_XY.x2 > 1000 Then
            Sel_XY.x2 = 1000
        End If

        X_MIN = Sel_XY.x1 - 20
        Y_MIN = Sel_XY.y1 - 20
        X_MAX = Sel_XY.x2 + 20
        Y_MAX = Sel_XY.y2 + 20


        ActiveBoardFile().Tfix.SetMINMAX(X_MIN, Y_MIN, X_MAX, Y_MAX)

        ' Holds the padded width; for example, x1=0 and x2=1000 give 1040.
        SYS_PARA(1) = X_MAX - X_MIN

        work_dw.InitP1Scales()

        mdlPTN_Input.PickAll()
        mdlPTN_Input.MapAll()


        ' Centres on the padded box before zooming out and scrolling.
        ViewPoint = New PointF(((X_MAX + X_MIN) / 2), ((Y_MAX + Y_MIN) / 2))
        BAI = 0.5
        ZOOM_out_prc()

        MIRACLE_1.SetScrollValue(ViewPoint.X, ViewPoint.Y)

	End Sub
#End Region
End Class
