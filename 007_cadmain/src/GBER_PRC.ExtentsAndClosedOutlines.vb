' Grows a min/max box from one of several point sources, copies linked board records into the
' active source's record stream while marking run ends and registering the width, and tests
' whether a packed segment table closes on itself. MAXMIN works on ByRef corners, so the caller
' supplies the box and keeps it. Rin_Nuki_Put starts at the field SPsv and the range SPEP. It
' reads the source's EP and CNT from its index entry and writes them back only after both copy
' passes finish.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports DataSetLibrary.FilePackage
Imports Common.Declare_Nclstd
Partial Friend Class GBER_PRC
	Inherits System.Windows.Forms.Form


	Dim BX As Double
	Dim BY As Double
	''' <summary>
	''' SPsv is where Rin_Nuki_Put's first pass starts; the loop advances it in place, so afterwards
	''' it holds the record that ended the run.
	''' </summary>
	Dim SPsv As Integer, EP As Integer, CNT As Integer
	Dim BX1 As Single
	Dim BY1 As Single
	Dim BX2 As Single
	Dim BY2 As Single
	Dim MenFlg As Byte
	Dim PdW As Single
	Dim PdKind As Short

	Dim MXSW As Integer
    ''' <summary>
    ''' Each mode only widens the corners, so they must already hold a box or a first point. An MXSW
    ''' outside 1 to 4 leaves them unchanged. The Short parameter hides the class field of the same
    ''' name.
    ''' </summary>
    Private Sub MAXMIN(ByVal MXSW As Short, ByRef BX1 As Single, ByRef BY1 As Single, ByRef BX2 As Single, ByRef BY2 As Single)

        Select Case MXSW
            Case 1  '全体
                If BX1 > BX Then BX1 = BX
                If BX2 < BX Then BX2 = BX
                If BY1 > BY Then BY1 = BY
                If BY2 < BY Then BY2 = BY
            Case 2  '原点（SUM)
                If BX1 > DD_Data_MODULE.x0 Then BX1 = CType(DD_Data_MODULE.x0, Single)
                If BX2 < DD_Data_MODULE.x0 Then BX2 = CType(DD_Data_MODULE.x0, Single)
                If BY1 > DD_Data_MODULE.y0 Then BY1 = CType(DD_Data_MODULE.y0, Single)
                If BY2 < DD_Data_MODULE.y0 Then BY2 = CType(DD_Data_MODULE.y0, Single)
            Case 3  '最大面
                For ii As Integer = 1 To DD_Data_MODULE.BB
                    If BX1 > DD_Data_MODULE.MLINE(ii).x1 Then BX1 = CType(DD_Data_MODULE.MLINE(ii).x1, Single)
                    If BX2 < DD_Data_MODULE.MLINE(ii).x1 Then BX2 = CType(DD_Data_MODULE.MLINE(ii).x1, Single)
                    If BY1 > DD_Data_MODULE.MLINE(ii).y1 Then BY1 = CType(DD_Data_MODULE.MLINE(ii).y1, Single)
                    If BY2 < DD_Data_MODULE.MLINE(ii).y1 Then BY2 = CType(DD_Data_MODULE.MLINE(ii).y1, Single)
                Next
            Case 4  '無条件

                ' Step 2 visits only indices 0 and 2, so two window points are used.
                For i As Integer = 0 To 2 Step 2
                    If BX1 > DD_Data_MODULE.wx(i) Then BX1 = CType(DD_Data_MODULE.wx(i), Single)
                    If BX2 < DD_Data_MODULE.wx(i) Then BX2 = CType(DD_Data_MODULE.wx(i), Single)
                    If BY1 > DD_Data_MODULE.wy(i) Then BY1 = CType(DD_Data_MODULE.wy(i), Single)
                    If BY2 < DD_Data_MODULE.wy(i) Then BY2 = CType(DD_Data_MODULE.wy(i), Single)
                Next
        End Select
    End Sub

    Private Sub Rin_Nuki_Put()
        On Error GoTo Err_

        Dim sp As Integer, ep1 As Integer


        EP = CInt(BoadFileModule.TF_IX(CInt(FileLyoutModule.ACT_SOU_NO)).EP)
        CNT = BoadFileModule.TF_IX(CInt(FileLyoutModule.ACT_SOU_NO)).CNT


        Do While True
            ' IID 9 marks a redirect: R(0) holds the index of the record to use instead.
            If BoadFileModule.TF_DT(SPsv).IID = 9 Then
                SPsv = CInt(BoadFileModule.TF_DT(SPsv).R(0))
            End If
            BoadFileModule.TFDT = BoadFileModule.TF_DT(SPsv)

            GETFIELD_TFDT(BoadFileModule.TFDT, DD_Data_MODULE.WW1(0))
            DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.Setflg(SPsv, 0)
            '3314
            If BoadFileModule.TF_DT(SPsv).typ = 10 Then
                BoadFileModule.TFDT.typ = 9
                BoadFileModule.TFDT.RID = 2
                DD_Data_MODULE.WW1(0).L(0) = 1
                DD_Data_MODULE.WW1(0).L(1) = 0
            End If
            If BoadFileModule.TFDT.RID = 4 Then
                BoadFileModule.TFDT.RID = 3
            End If
            ' ep1 keeps L(1) of the last record copied; the second pass stamps that value plus one
            ' on every record.
            ep1 = DD_Data_MODULE.WW1(0).L(1)
            '3314
            PUTFIELD_TFDT(BoadFileModule.TFDT, DD_Data_MODULE.WW1(0))
            BoadFileModule.TFDT_set(EP, CNT, 0)
            ' The stop test reads the stored record, not the edited TFDT, so a record that was RID
            ' 4 or type 10 before the rewrite ends the run.
            If BoadFileModule.TF_DT(SPsv).RID = 4 Or BoadFileModule.TF_DT(SPsv).typ = 10 Then
                Exit Do
            End If
            SPsv += 1
        Loop
        ep1 += 1
        ' Assigning sp inside the loop makes the For continue from the redirect target.
        For sp = CInt(SPEP(0)) To CInt(SPEP(1))
            If BoadFileModule.TF_DT(sp).IID = 9 Then
                sp = CInt(BoadFileModule.TF_DT(sp).R(0))
            End If

            BoadFileModule.TFDT = BoadFileModule.TF_DT(sp)
            GETFIELD_TFDT(BoadFileModule.TFDT, DD_Data_MODULE.WW1(0))
            DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.Setflg(sp, 0)

            If BoadFileModule.TF_DT(sp).typ = 10 Then
                BoadFileModule.TFDT.typ = 9
                DD_Data_MODULE.WW1(0).L(0) = 1
            End If
            DD_Data_MODULE.WW1(0).L(1) = ep1
            If BoadFileModule.TFDT.POJ = 2 Then
                BoadFileModule.TFDT.POJ = 1
            End If
            ' Only the record at SPEP(1) gets RID 4, closing the copied run; all earlier ones get
            ' 3, as the first pass also turns RID 4 into 3.
            If sp = SPEP(1) Then
                BoadFileModule.TFDT.RID = 4
            Else
                BoadFileModule.TFDT.RID = 3
            End If
            '3314
            PUTFIELD_TFDT(BoadFileModule.TFDT, DD_Data_MODULE.WW1(0))
            If BoadFileModule.TFDT.flg = 0 Then BoadFileModule.TFDT.flg = 1
            BoadFileModule.TFDT_set(EP, CNT, 0)
        Next

        PdW = TpGet(BoadFileModule.EP_Save) '幅を取得
        Dim sw As Integer = 0
        ' A width entry is added when the table is empty (IO(0,0) = 0) or when PdW differs from
        ' the entry at index IO(0,0). For example, with IO(0,0) = 2 it compares against IO(1,2).
        If PD_Tbl.IO(0, 0) = 0 Then
            sw = 1
        ElseIf PdW <> PD_Tbl.IO(1, CInt(PD_Tbl.IO(0, 0))) Then
            sw = 1
        End If

        If sw = 1 Then
            ' PdKind changes at most once per call: an even value becomes odd, and an odd value
            ' stays.
            If (PdKind Mod 2) = 0 Then PdKind += 1  '幅を１種増やす(偶数なら奇数へ)
            PD_Tbl.Add(1, PdW, MenFlg)
        End If

        ' Stores EP and CNT back into the source's index entry. This is skipped if an error jumped
        ' to Err_.
        DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetEP_CNT(CType(FileLyoutModule.ACT_SOU_NO, Integer), CType(EP, Single), CType(CNT, Short), 0)
        Exit Sub
Err_:
        ' Any error ends the routine, so the remaining writes do not run.
        Exit Sub

    End Sub

    ''' <summary>
    ''' tb packs ct segments of 7 integers each. The outline counts as closed only if every
    ''' segment's first integer is 0 and the first segment's point at offsets 1,2 lies within 10
    ''' units on each axis of the last segment's point at offsets 3,4. For ct = 3 the last segment
    ''' starts at 14, so tb(1) is compared with tb(17) and tb(2) with tb(18).
    ''' </summary>
    Private Function CheckCLine(ByVal tb() As Integer, ByVal ct As Integer) As Boolean
        For ii As Integer = 0 To ct - 1
            If tb(ii * 7) <> 0 Then Return False  '0でない要素がある（図形が閉じていない)
        Next
        If System.Math.Abs(tb(1) - tb(((ct - 1) * 7) + 3)) < 10 And System.Math.Abs(tb(2) - tb(((ct - 1) * 7) + 4)) < 10 Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
