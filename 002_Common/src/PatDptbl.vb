' Defines PatDptbl, a processing-pattern record whose two LMove entries and two flags are stored
' as separate fields. Index accessors reach them as if they were two-element arrays. Each getter,
' setter and _GetLength trio lets callers loop over indices 0 and 1.
Option Explicit On
Public Module PatDptbl_MODULE
    ''' <summary>
    ''' Element counts returned by lmv_GetLength and flg_GetLength, so loops run from 0 to the value
    ''' minus one.
    ''' </summary>
    Private Const lmv_Size As Integer = 2
    Private Const flg_Size As Integer = 2

    Public Structure PatDptbl
        Implements IFixedArrayInterface
        Dim rec As RecTbl
        Dim lmv0 As LMove      '//仮移動制御データ
        Dim lmv1 As LMove
        Dim flg0 As Short    '//複数ゾーン跨ぎフラグ
        Dim flg1 As Short
        Dim pnt_Renamed As Pntbl     '//処理パターン設定制御データ
        Dim TNO As Integer    '//ツールテーブルの行ポインタ
        Dim lay As Integer    '//処理パターン

        Public Function lmv_GetLength() As Integer
            Return lmv_Size
        End Function

        ''' <summary>
        ''' For an index other than 0 or 1, returns a freshly initialized LMove rather than
        ''' throwing.
        ''' </summary>
        Public Function lmv(ByVal index As Integer) As LMove
            Dim empty As LMove
            empty.Initialize()
            Select Case index
                Case 0
                    Return lmv0
                Case 1
                    Return lmv1
                Case Else
                    Return empty
            End Select
        End Function

        ''' <summary>
        ''' An index other than 0 or 1 is ignored without error.
        ''' </summary>
        Public Sub lmv(ByVal index As Integer, ByRef value As LMove)
            Select Case index
                Case 0
                    lmv0 = value
                Case 1
                    lmv1 = value
            End Select
        End Sub

        Public Function flg_GetLength() As Integer
            Return flg_Size
        End Function

        ''' <summary>
        ''' An out-of-range index returns flg0's value, not zero.
        ''' </summary>
        Public Function flg(ByVal index As Integer) As Short
            Select Case index
                Case 0
                    Return flg0
                Case 1
                    Return flg1
                Case Else
                    Return flg0
            End Select
        End Function

        ''' <summary>
        ''' An index other than 0 or 1 leaves both flags unchanged.
        ''' </summary>
        Public Sub flg(ByVal index As Integer, ByRef value As Short)
            Select Case index
                Case 0
                    flg0 = value
                Case 1
                    flg1 = value
            End Select
        End Sub

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
    End Structure
End Module
