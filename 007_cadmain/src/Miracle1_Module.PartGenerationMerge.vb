' Merges and deletes board records in BF_IX, whose item ranges live in BTF_DT, and marks the
' related items in TF_DT ranges 270 and 271. MergeHasei gathers the items that point at record k
' and asks the user once how to merge when any of them has POJ above 1. It then deletes k and
' repoints the items, leaves everything as it is, or builds a merged copy of k's items. That copy
' is either appended to BTF_DT or replaced by an existing record that already matches, which
' SearchPart decides.
Option Strict Off
Option Explicit On

Imports DataSetLibrary.Color
Imports DataSetLibrary.Command
Imports DataSetLibrary.DataSet
Imports DataSetLibrary.FileIO
Imports DataSetLibrary.FilePackage
Imports Common
Imports Common.CASE_Renamed
Imports Common.SUBNAME_MODULE
Imports Common.TFDATA_MODULE
Imports Common.NETPARA_MODULE
Partial Module Miracle1_Module

    ''' <summary>
    ''' Record 0 of BF_IX acts as a header: SP(0) bounds the record scan and EP(0) is where new
    ''' BTF_DT data is appended. HUpFlg keeps the user's answer across calls, and -1 means the
    ''' dialog has not been shown yet.
    ''' </summary>
    Private Sub MergeHasei(ByVal k As Integer)
        Dim bRZN As Single
        Dim HPart As New List(Of Integer)()
        Dim xx As Single
        Dim xi As Integer
        Dim CI As Integer
        Dim HasPart As Integer
        Dim HasPartX As Integer
        Dim Nsp() As Single
        Dim Nep() As Single
        Dim MgPart()() As TFDATA
        Dim i As Integer
        Dim m As frmPartEdit

        bRZN = BF_IX(k).B_NO

        ' HasPart is the first record with the same B_NO and flg 1, the board that survives the
        ' merge; it stays 0 if none is found.
        For i = 1 To BF_IX(0).SP(0) - 1
            If BF_IX(i).B_NO = bRZN Then
                If BF_IX(i).flg = 1 Then
                    HasPart = i
                    Exit For
                End If
            End If
        Next i

        HasPartX = 4
        'マージ結果をユーザーに選択させる。
        For j As Integer = 270 To 271
            xx = TF_IX(j).SP
            ' IID 9 entries are links: xx jumps to the index in R(0) and that index is checked
            ' again before any step.
            Do Until xx >= TF_IX(j).EP
                If TF_DT(CInt(xx)).IID = 9 Then
                    xx = TF_DT(CInt(xx)).R(0)
                Else
                    ' Only typ 17 items with flg 1 whose R(7) is k are collected, and each gets
                    ' SGN 1 whatever is chosen later.
                    If TF_DT(CInt(xx)).typ = 17 And TF_DT(CInt(xx)).flg = 1 Then
                        If TF_DT(CInt(xx)).R(7) = k Then
                            HPart.Add(CInt(xx))
                            ActiveBoardFile.Tfdt.SetSGN(CInt(xx), 1)
                            If TF_DT(CInt(xx)).POJ > 1 Then
                                If HUpFlg = -1 Then
                                    m = New frmPartEdit
                                    m.ShowDialog()
                                    HUpFlg = m.MargeRet
                                    m.Dispose()
                                End If
                                ' HasPartX keeps 4 unless some item has POJ above 1, in which case
                                ' it takes the user's answer.
                                HasPartX = HUpFlg
                            End If
                        End If
                    End If
                    xx += 1
                End If
            Loop
        Next
        ReDim MgPart(1)
        ReDim Nsp(1)
        ReDim Nep(1)

        Nsp(0) = 0
        Nep(0) = 0
        Nsp(1) = 0
        Nep(1) = 0

        ReDim MgPart(0)(99)
        ReDim MgPart(1)(99)

        'マージについて
        '残尺は最初に残った板のものとする
        'ユーザーの選択に応じ、残尺の更新、不要な板を削除する
        Select Case HasPartX
            Case 0, 4
                ' Choices 0 and 4 remove record k and hand its items to the survivor by rewriting
                ' R(7) and resetting POJ.
                Call DelHasei(k)
                For Each HSI As Integer In HPart
                    ActiveBoardFile.Tfdt.SetR(HSI, 7, HasPart)
                    ActiveBoardFile.Tfdt.SetPoj(HSI, 0)
                Next HSI
                Exit Sub
            Case 1
                Exit Sub
            Case 2
                For i = 0 To 1
                    ' Choice 2 copies k's items for side i into the buffer, which grows by 99
                    ' slots when the count reaches the top index (at 99 filled it becomes 0..198).
                    For xi = BF_IX(k).SP(i) To BF_IX(k).EP(i) - 1
                        If Nep(i) >= UBound(MgPart(i)) Then
                            ReDim Preserve MgPart(i)(Nep(i) + 99)
                        End If
                        MgPart(i)(Nep(i)) = BTF_DT(xi)
                        Nep(i) += 1
                    Next xi
                    For xi = BF_IX(HasPart).SP(i) To BF_IX(HasPart).EP(i) - 1
                        ' Each survivor item overwrites the first buffered item that EqualTFDT
                        ' reports as equal (0 or more), so the survivor's values win for shared
                        ' items.
                        For CI = Nsp(i) To Nep(i)
                            If EqualTFDT(MgPart(i)(CI), BTF_DT(xi)) >= 0 Then
                                MgPart(i)(CI) = BTF_DT(xi)
                                Exit For
                            End If
                        Next CI
                    Next xi
                Next i
        End Select
        ' If an unflagged record of the same board already holds every merged item, k points to
        ' that data and the buffer is emptied, so nothing is appended.
        ' Only the filled slots are searched.
        For i = 0 To 1
            ' Any other HasPartX value leaves Nep at 0, so this yields empty arrays and the steps
            ' below change nothing.
            ReDim Preserve MgPart(i)(Nep(i) - 1)
        Next i
        For j As Integer = 1 To BF_IX(0).SP(0) - 1
            If BF_IX(j).flg = 1 Then Continue For
            If bRZN = BF_IX(j).B_NO Then
                For i = 0 To 1
                    If MgPart(i).Length > 0 AndAlso SearchPart(MgPart(i), BF_IX(j).SP(i), BF_IX(j).EP(i)) = True Then
                        Nsp(i) = 0
                        Nep(i) = 0
                        ActiveBoardFile.Bfix.SetSP(k, i, BF_IX(j).SP(i))
                        ActiveBoardFile.Bfix.SetEP(k, i, BF_IX(j).EP(i))
                    End If
                Next i
            End If
        Next j
        For i = 0 To 1
            If Nsp(i) = Nep(i) Then
                Continue For
            End If
            For xi = Nsp(i) To Nep(i) - 1
                ' Example: with EP(0) 500 and three buffered items, they land at 500..502 and k's
                ' range becomes SP 500, EP 503.
                ActiveBoardFile.Bfdt.SetAt(CInt((BF_IX(0).EP(0) + xi)), MgPart(i)(xi))
            Next
            ActiveBoardFile.Bfix.SetSP(k, i, (BF_IX(0).EP(0) + Nsp(i)))
            ActiveBoardFile.Bfix.SetEP(k, i, (BF_IX(0).EP(0) + Nep(i)))
            ActiveBoardFile.Bfix.SetSP(0, 0, BF_IX(0).SP(0))
            ' Record 0's end moves to k's new end so the appended block counts as used.
            ActiveBoardFile.Bfix.SetEP(0, 0, BF_IX(k).EP(i))
        Next
    End Sub
    ''' <summary>
    ''' Returns True only when every MergeData item has an EqualTFDT match in BTF_DT from StIndex to
    ''' EdIndex-1. A negative bound gives False, and an empty MergeData gives True.
    ''' </summary>
    Private Function SearchPart(ByVal MergeData() As TFDATA, ByVal StIndex As Integer, ByVal EdIndex As Integer) As Boolean
        If StIndex < 0 OrElse EdIndex < 0 Then
            Return False
        End If
        For i As Integer = 0 To MergeData.Length - 1
            Dim Isvalid As Boolean = False
            For j As Integer = StIndex To EdIndex - 1
                If EqualTFDT(MergeData(i), BTF_DT(j)) >= 0 Then
                    Isvalid = True
                    Exit For
                End If
            Next
            If Not Isvalid Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' 板取を削除する
    ''' </summary>
    ''' <param name="k">板取のID</param>
    ''' <remarks>指定した板取を削除する</remarks>
    Public Sub DelHasei(ByVal k As Integer)
        Dim xx As Integer
        With BF_IX(k)
            For I As Integer = 0 To 1
                For xx = .SP(I) To .EP(I) - 1
                    With BTF_DT(xx)
                        If .IID = 9 Then
                            ' Setting xx to R(0) - 1 makes the Next step land exactly on the
                            ' linked index.
                            xx = BTF_DT(xx).R(0) - 1
                        Else
                            ActiveBoardFile.Bfdt.Setflg(xx, 0)
                        End If
                    End With
                Next xx
            Next I
        End With
        ActiveBoardFile.Bfix.ResetNM(k)
    End Sub
    ''' <summary>
    ''' マージされていない残尺を更新する
    ''' </summary>
    ''' <param name="ix">板取のID</param>
    ''' <param name="upd">更新されたかどうかを表す変数</param>
    Private Sub ReGen(ByVal ix As Integer, ByRef upd As Boolean)
        Dim k As Integer
        Dim c As Integer
        ' Items count when their R(7) record has the same B_NO as record ix, so every record of
        ' that board number is covered.
        k = BF_IX(ix).B_NO
        For c = 270 To 271
            For x As Integer = TF_IX(c).SP To TF_IX(c).EP - 1
                If TF_DT(x).IID = 9 Then
                    x = TF_DT(x).R(0) - 1
                Else
                    If TF_DT(x).flg = 0 Then Continue For
                    If BF_IX(CInt(TF_DT(x).R(7))).B_NO <> k Then Continue For
                    ActiveBoardFile.Tfdt.SetSGN(x, 1)
                    ' upd is only ever set to True here, so it stays True once any item is marked.
                    upd = True
                End If
            Next x
        Next c
    End Sub

    Private Class SetNetDataX
        Inherits DoSomethingNets

        Public Overrides Function DoSomething(ByRef mydata As NETPARA) As Boolean
            ' Reflects X about BRD_CTR, giving 2*BRD_CTR - X; with BRD_CTR 100, X 30 becomes 170.
            mydata.X = BRD_CTR + (BRD_CTR - mydata.X)
        End Function
    End Class

    Public Enum DisplayForm As Short
        '''<summary>
        ''' 作業領域のみを表示します。
        ''' </summary>
        Work_dw = 0
        '''<summary>
        ''' ズーム領域のみを表示します
        ''' </summary>
        Zoom = 1
        '''<summary>
        ''' 作業領域とズーム領域の両方を表示します。
        ''' </summary>
        Both = 2

    End Enum
End Module
