' Keeps a record of an index, 32 signal bytes and a colour value in two forms: SigClr with a byte
' array and SigClr_Declare with 32 named byte fields. The Declare form's FromManagedData and
' ToManagedData copy between them field by field through a private indexed read and write named
' SIG. Both forms declare inx, the 32 bytes and clr in that order, and SigClr.SIG must be
' allocated by Initialize before either copy runs.
Imports System.Runtime.InteropServices

Public Module SigClr_MODULE
#Region "構造体"
    ''' <summary>
    ''' 信号の色Ｒと色Ｇと色Ｂ（８＊４１＊４１）
    ''' </summary>
    Public Structure SigClr
        Implements Common.IFixedArrayInterface
        Public inx As Integer
        ''' <summary>
        ''' SizeConst 32 with VBFixedArray(31) means 32 bytes at indexes 0 to 31.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32), VBFixedArray(31)> Public SIG() As Byte ' BYTE 整数(バイト型)
        Public clr As Integer ' 整数(標準型)

#Region "IFixedArrayInterface"

        Public Sub Initialize() Implements Common.IFixedArrayInterface.Initialize
            ' Reallocates to 32 zero bytes, discarding any previous contents.
            ReDim SIG(31)
        End Sub
#End Region

    End Structure
#End Region
    Private Const SIG_Size As Integer = 31

    ''' <summary>
    ''' 信号の色Ｒと色Ｇと色Ｂ（８＊４１＊４１）
    ''' </summary>
    Public Structure SigClr_Declare
        Implements Common.Declare_UTILITY.IDeclareInterface(Of SigClr_MODULE.SigClr)

        ''' <summary>
        ''' Flat form: inx, SIG0 to SIG31 and clr are the only fields, in that order; the SIG
        ''' accessors between them are methods and add nothing to the layout.
        ''' </summary>
        Public inx As Integer ' 整数(標準型)
        Public SIG0 As Byte
        Public SIG1 As Byte
        Public SIG2 As Byte
        Public SIG3 As Byte
        Public SIG4 As Byte
        Public SIG5 As Byte
        Public SIG6 As Byte
        Public SIG7 As Byte
        Public SIG8 As Byte
        Public SIG9 As Byte
        Public SIG10 As Byte
        Public SIG11 As Byte
        Public SIG12 As Byte
        Public SIG13 As Byte
        Public SIG14 As Byte
        Public SIG15 As Byte
        Public SIG16 As Byte
        Public SIG17 As Byte
        Public SIG18 As Byte
        Public SIG19 As Byte
        Public SIG20 As Byte
        Public SIG21 As Byte
        Public SIG22 As Byte
        Public SIG23 As Byte
        Public SIG24 As Byte
        Public SIG25 As Byte
        Public SIG26 As Byte
        Public SIG27 As Byte
        Public SIG28 As Byte
        Public SIG29 As Byte
        Public SIG30 As Byte
        Public SIG31 As Byte
        ''' <summary>
        ''' Indexed read over SIG0 to SIG31; an index outside 0 to 31 falls through the Select and
        ''' returns 0.
        ''' </summary>
        Private Function SIG(ByVal index As Integer) As Byte
            Select Case index
                Case 0
                    Return SIG0
                Case 1
                    Return SIG1
                Case 2
                    Return SIG2
                Case 3
                    Return SIG3
                Case 4
                    Return SIG4
                Case 5
                    Return SIG5
                Case 6
                    Return SIG6
                Case 7
                    Return SIG7
                Case 8
                    Return SIG8
                Case 9
                    Return SIG9
                Case 10
                    Return SIG10
                Case 11
                    Return SIG11
                Case 12
                    Return SIG12
                Case 13
                    Return SIG13
                Case 14
                    Return SIG14
                Case 15
                    Return SIG15
                Case 16
                    Return SIG16
                Case 17
                    Return SIG17
                Case 18
                    Return SIG18
                Case 19
                    Return SIG19
                Case 20
                    Return SIG20
                Case 21
                    Return SIG21
                Case 22
                    Return SIG22
                Case 23
                    Return SIG23
                Case 24
                    Return SIG24
                Case 25
                    Return SIG25
                Case 26
                    Return SIG26
                Case 27
                    Return SIG27
                Case 28
                    Return SIG28
                Case 29
                    Return SIG29
                Case 30
                    Return SIG30
                Case 31
                    Return SIG31
            End Select
        End Function
        ''' <summary>
        ''' Indexed write sharing the name SIG, told apart from the read by its two arguments; an
        ''' index outside 0 to 31 changes nothing, and data is ByRef but never modified.
        ''' </summary>
        Private Sub SIG(ByVal index As Integer, ByRef data As Byte)
            Select Case index
                Case 0
                    SIG0 = data
                Case 1
                    SIG1 = data
                Case 2
                    SIG2 = data
                Case 3
                    SIG3 = data
                Case 4
                    SIG4 = data
                Case 5
                    SIG5 = data
                Case 6
                    SIG6 = data
                Case 7
                    SIG7 = data
                Case 8
                    SIG8 = data
                Case 9
                    SIG9 = data
                Case 10
                    SIG10 = data
                Case 11
                    SIG11 = data
                Case 12
                    SIG12 = data
                Case 13
                    SIG13 = data
                Case 14
                    SIG14 = data
                Case 15
                    SIG15 = data
                Case 16
                    SIG16 = data
                Case 17
                    SIG17 = data
                Case 18
                    SIG18 = data
                Case 19
                    SIG19 = data
                Case 20
                    SIG20 = data
                Case 21
                    SIG21 = data
                Case 22
                    SIG22 = data
                Case 23
                    SIG23 = data
                Case 24
                    SIG24 = data
                Case 25
                    SIG25 = data
                Case 26
                    SIG26 = data
                Case 27
                    SIG27 = data
                Case 28
                    SIG28 = data
                Case 29
                    SIG29 = data
                Case 30
                    SIG30 = data
                Case 31
                    SIG31 = data
            End Select
        End Sub
        ''' <summary>
        ''' Declared after the accessors yet still the last field, so it lines up with SigClr.clr.
        ''' </summary>
        Public clr As Integer ' 整数(標準型)

#Region "IDeclareInterface(Of SigClr)"

        Public Sub FromManagedData(ByRef fromData As SigClr_MODULE.SigClr) Implements Declare_UTILITY.IDeclareInterface(Of SigClr_MODULE.SigClr).FromManagedData
            Me.inx = fromData.inx
            ' Bound by fromData.SIG, which must be allocated; with more than 32 entries the extras
            ' are dropped by the setter's fall-through, and with fewer the remaining SIG fields
            ' keep their old values.
            For ii As Integer = 0 To fromData.SIG.GetLength(0) - 1
                SIG(ii, fromData.SIG(ii))
            Next
            Me.clr = fromData.clr
        End Sub

        Public Sub ToManagedData(ByRef toData As SigClr_MODULE.SigClr) Implements Declare_UTILITY.IDeclareInterface(Of SigClr_MODULE.SigClr).ToManagedData
            toData.inx = Me.inx
            ' Bound by toData.SIG, which must be allocated, e.g. by Initialize; any slot beyond 31
            ' would get 0 from the getter.
            For ii As Integer = 0 To toData.SIG.GetLength(0) - 1
                toData.SIG(ii) = SIG(ii)
            Next
            toData.clr = Me.clr
        End Sub

#End Region

    End Structure
End Module
