Option Strict Off
Option Explicit On
Public Module Crspttbl_MODULE
    Structure Crspttbl
        Dim flg As Integer '/ フラグ   1:       0
        Dim cpt As Pnt '/ 座標   1:       0, 0, 0

        Dim rec As RecTbl
        Dim rid As Integer '/ 線ID   2:       0, 0

        Dim rno As Integer '/ 始線秒   9999:       ?
        Dim dis As Single '/ 始線からの距離     0

        '--- UNION 1
        Dim BNO As Integer '/ ブロック間の線秒   2:       ?
        ''' <summary>
        ''' Each UNION group has its own storage here; without an explicit StructLayout, writing
        ''' one group never alters fields of another.
        ''' </summary>
        Dim bid As Integer '/ ブロック間の線ID   2:       ?
        Dim bis As Single '/ ブロック間の線ID距離   9999:       ?
        Dim dir_Renamed As Integer '/ CW/CCW 0 と 1 のｸﾛｯｸ差（0=CW,1=CCW）   0:       ?
        Dim tcr As Single

        '--- UNION 2
        Dim bdl As Integer '/ 抜き文字用ブロックＮＯ  2:       0, 0
    End Structure
End Module
