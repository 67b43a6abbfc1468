' Resolves two working directory paths from a settings file, binds indexed control arrays to the
' form's designer controls, widens the drawing extents around a selection and recenters the view.
' It also checks a from/to pair of numbers typed into text boxes. Both from/to checks apply the
' same range and equality rules. On success they store the pair in ascending order in the shared
' FR_TO array and return False. On failure they show a message, focus the offending box and return
' True.
Option Strict Off
Option Explicit On

Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary
Imports Microsoft.VisualBasic.Compatibility
Imports Common.PathUtility
Imports Common.FileUtility
Imports Common.UpgradeUtility

Partial Friend Class NCIN
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills FIL_PAS(0) and FIL_PAS(1), so the caller's array needs at least two elements. Without
    ''' SYSTEM.PAS in SYS_DIR, both paths become GBR_DIR. Otherwise the file's first two lines are
    ''' used as the paths.
    ''' </summary>
    Private Sub FILE_PASS(ByRef FIL_PAS() As String)
        If GetFileExists(SYS_DIR & "SYSTEM.PAS") = False Then
            FIL_PAS(0) = GBR_DIR
            FIL_PAS(1) = GBR_DIR
        Else
            Dim SYSfile As System.IO.StreamReader = New System.IO.StreamReader(SYS_DIR & "SYSTEM.PAS")

            FIL_PAS(0) = SYSfile.ReadLine
            FIL_PAS(1) = SYSfile.ReadLine

            SYSfile.Close()
            SYSfile.Dispose()

            ' Each path is checked on its own, so a valid first line is kept even if the second
            ' falls back to GBR_DIR.
            If GetDirectoryExists(FIL_PAS(0)) = False Then
                FIL_PAS(0) = GBR_DIR
            End If
            If GetDirectoryExists(FIL_PAS(1)) = False Then
                FIL_PAS(1) = GBR_DIR
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the control arrays so code that indexes Cmd1, Cmd3, Opt2, Cmd4, Opt or Txt2 reaches
    ''' the designer controls by position.
    ''' </summary>
    Private Sub InitializeButtons()
        Cmd1(0) = _Cmd1_0
        Cmd1(1) = _Cmd1_1
        Cmd1(2) = _Cmd1_2
        Cmd1(3) = _Cmd1_3
        Cmd1(4) = _Cmd1_4

        Cmd3(0) = Me._Cmd3_0
        Cmd3(1) = Me._Cmd3_1
        Cmd3(2) = Me._Cmd3_2
        Cmd3(3) = Me._Cmd3_3

        Opt2(0) = Me._Opt2_0
        Opt2(1) = Me._Opt2_1

        Cmd4(0) = Cmd4_0
        Cmd4(1) = Cmd4_1

        Opt(0) = Opt_0
        Opt(1) = Opt_1

        Txt2(0) = Txt2_0
        Txt2(1) = Txt2_1
    End Sub

    ''' <summary>
    ''' Finds the first TF_IX entry from 1 to 255 with a nonzero flg. Any side of Sel_XY that lies
    ''' outside that entry's bounds pushes the matching limit 20 units beyond the selection. For
    ''' example, Sel_XY.x1 = 100 against TF_IX(j).x1 = 150 gives X_MIN = 80.
    ''' </summary>
    Private Sub SET_MIN_MAX()

        Dim j As Short
        MIN_MAX_SET(0)

        j = 1
        Do While j <= 255
            If TF_IX(j).flg <> 0 Then
                Exit Do
            End If
            j = j + 1
        Loop

        '---------------------
        If Sel_XY.x1 < TF_IX(j).x1 Then X_MIN = Sel_XY.x1 - 20#
        If Sel_XY.y1 < TF_IX(j).y1 Then Y_MIN = Sel_XY.y1 - 20#
        If Sel_XY.x2 > TF_IX(j).x2 Then X_MAX = Sel_XY.x2 + 20#
        If Sel_XY.y2 > TF_IX(j).y2 Then Y_MAX = Sel_XY.y2 + 20#

        DataSet.ActiveBoardFile.Tfix.SetMINMAX(X_MIN, Y_MIN, X_MAX, Y_MAX)
        ' Stores the horizontal extent before the scales are reinitialised. For example, X_MIN =
        ' 80 and X_MAX = 520 give 440.
        SYS_PARA(1) = CSng(X_MAX - X_MIN)
        With work_dw
            .InitP1Scales()
        End With
        PickAll()
        MapAll()

        ' Centres the view on the midpoint of the extents, for example (80 + 520) / 2 = 300. BAI
        ' is then set to 0.5 before ZOOM_out_prc runs.
        ViewPoint = New System.Drawing.PointF(CSng((X_MAX + X_MIN) / 2), CSng((Y_MAX + Y_MIN) / 2))
        BAI = 0.5
        ZOOM_out_prc()

        With MIRACLE_1
            .SetScrollValue(CInt(ViewPoint.X), CInt(ViewPoint.Y)) '画面移動位置を与える　　'2000/06/23
        End With

    End Sub

    ''' <summary>
    ''' Returns True when the Txt1 pair is rejected and False when FR_TO has been updated.
    ''' </summary>
    Private Function FromTo_Check() As Boolean
        Dim i As Short

        Dim FR_TO2(1) As Short

        Dim WORK As Short
        For i = 0 To 1
            ' Values beyond the Short range become 0 rather than overflowing CShort, and 0 then
            ' fails the range test below.
            If System.Math.Abs(Val(Txt1(i).Text)) > Short.MaxValue Then
                FR_TO2(i) = 0
            Else
                FR_TO2(i) = CShort(Val(Txt1(i).Text))
            End If
            ' Accepted numbers run from 1 to PL_TBL(0).PNo - 1. With PNo = 10, that means 1 to 9.
            If FR_TO2(i) < 1 Or FR_TO2(i) > PL_TBL(0).PNo - 1 Then
                MsgBox(ResourcesGetString(7399), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Txt1(i).Focus()
                FromTo_Check = True
                Exit Function
            End If
        Next

        If FR_TO2(0) = FR_TO2(1) Then
            MsgBox(ResourcesGetString(3906), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            Txt1(0).Focus()
            FromTo_Check = True
            Exit Function
        Else
            ' Swaps so FR_TO is ascending. Entries 7 and 3 store FR_TO = 3, 7.
            If FR_TO2(0) > FR_TO2(1) Then
                WORK = FR_TO2(0)
                FR_TO2(0) = FR_TO2(1)
                FR_TO2(1) = WORK
            End If
            FR_TO(0) = FR_TO2(0)
            FR_TO(1) = FR_TO2(1)
            FromTo_Check = False
        End If

    End Function

    ''' <summary>
    ''' Applies the same rules as FromTo_Check, but reads Txt2_0 and Txt2_1 directly into Integer
    ''' values.
    ''' </summary>
    Private Function FromTo_Check2() As Boolean
        Dim i As Integer

        Dim FR_TO2(1) As Integer

        Dim WORK As Integer
        For i = 0 To 1
            If i <> 0 Then
                FR_TO2(i) = CInt(Val(Txt2_1.Text))
            Else
                FR_TO2(i) = CInt(Val(Txt2_0.Text))
            End If

            If FR_TO2(i) < 1 Or FR_TO2(i) > PL_TBL(0).PNo - 1 Then
                MsgBox(ResourcesGetString(7399), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                If i <> 0 Then
                    Txt2_1.Focus()
                    FromTo_Check2 = True
                    Exit Function
                Else
                    Txt2_0.Focus()
                    FromTo_Check2 = True
                    Exit Function
                End If
            End If
        Next

        If FR_TO2(0) = FR_TO2(1) Then
            MsgBox(ResourcesGetString(3906), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            Txt2_0.Focus()
            FromTo_Check2 = True
            Exit Function
        Else
            If FR_TO2(0) > FR_TO2(1) Then
                WORK = FR_TO2(0)
                FR_TO2(0) = FR_TO2(1)
                FR_TO2(1) = WORK
            End If
            ' The range check above keeps both values within PL_TBL(0).PNo - 1 before they are
            ' narrowed to Short.
            FR_TO(0) = CShort(FR_TO2(0))
            FR_TO(1) = CShort(FR_TO2(1))
            FromTo_Check2 = False
        End If

    End Function
End Class
