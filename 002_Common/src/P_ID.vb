' Defines P_ID, a record holding string arrays m and dt, a Single array s and a Byte array KT. It
' also defines P_ID_IO, a form for VB file I/O in which each m and dt entry is its own
' fixed-length string field. A P_ID must be initialized before use, which sizes its arrays and
' fills the strings with spaces. ToAccessData copies a P_ID into P_ID_IO and fits each string to
' its width, and FromAccessData copies it back through index-switching helpers. Clone gives a P_ID
' with arrays of its own.
Imports Microsoft.VisualBasic.Compatibility

Public Module P_ID_MODULE
    ''' <summary>
    ''' The *_Size constants are upper bounds, so m holds 9 strings, s holds 6 Singles, KT holds 10
    ''' bytes and dt holds 10 strings. mStr_Size and dtStr_Size are string widths of 40 and 10
    ''' characters.
    ''' </summary>
    Private Const m_Size As Integer = 8
    Public Const mStr_Size As Integer = 40
    Private Const s_Size As Integer = 5
    Private Const KT_Size As Integer = 9
    Private Const dt_Size As Integer = 9
    Public Const dtStr_Size As Integer = 10

    Public Structure P_ID
        Implements IFixedArrayInterface, System.ICloneable

        <VBFixedString(mStr_Size), VBFixedArray(m_Size)> Public m() As String    'Àìd—Í•\ŽªˆÓÜÀìýÌªÝÀÞ

        <VBFixedString(5), VBFixedArray(s_Size)> Public s() As Single '½Ä¾²Ý(X,Y,Z,Œ,Œ)

        <VBFixedArray(KT_Size)> Public KT() As Byte 'ÃÞ°Ä¼Þ
        <VBFixedString(dtStr_Size), VBFixedArray(dt_Size)> Public dt() As String ' /* ’…C¼Þ */

        ''' <summary>
        ''' Allocates all four arrays and fills every m and dt entry with spaces of its fixed width,
        ''' because new String elements are Nothing. s and KT start at zero.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim m(m_Size)     'mß°À8‚Â‚Å‚·B"D"=8”
            ReDim s(s_Size)     'S=½Ä°Ñ•ÏÀ•W6‚Â‚Å‚·B"S"=6”
            ReDim KT(KT_Size)   'KT=ØÃÞ°Ä¼Þâ•ÏØÃÞ°Ä¼Þü°ÞÀÝÝ’lB"D"=8”
            ReDim dt(dt_Size)   'D=’…C¼Þ•ð/“Áˆ²”â•ð/Iî°Ã¶°¼Þÿ°¼–¼@9‚Â‚Å‚·B"D"=8”
            For i As Integer = 0 To m.GetLength(0) - 1
                m(i) = Space(mStr_Size)
            Next
            For i As Integer = 0 To dt.GetLength(0) - 1
                dt(i) = Space(dtStr_Size)
            Next
        End Sub

        ''' <summary>
        ''' cln.Initialize sizes the clone's arrays, while the loops take their bounds from this
        ''' record, so this record must be initialized too, and equal sizes mean every element is
        ''' copied. Strings are immutable and the other elements are values, so the clone shares no
        ''' element storage with this record.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim cln As New P_ID
            cln.Initialize()
            For i As Integer = 0 To m.GetLength(0) - 1
                cln.m(i) = m(i)
            Next
            For i As Integer = 0 To s.GetLength(0) - 1
                cln.s(i) = s(i)
            Next
            For i As Integer = 0 To KT.GetLength(0) - 1
                cln.KT(i) = KT(i)
            Next
            For i As Integer = 0 To dt.GetLength(0) - 1
                cln.dt(i) = dt(i)
            Next

            Return cln
        End Function
    End Structure

    ''' <summary>
    ''' This is the flat counterpart of P_ID. The fields m0 to m8 and dt0 to dt9 line up with the 9
    ''' and 10 entries of an initialized P_ID, while s and KT stay arrays.
    ''' </summary>
    Public Structure P_ID_IO
        Implements IFixedArrayFileIO(Of P_ID)

        <VBFixedString(mStr_Size)> Public m0 As String
        <VBFixedString(mStr_Size)> Public m1 As String
        <VBFixedString(mStr_Size)> Public m2 As String
        <VBFixedString(mStr_Size)> Public m3 As String
        <VBFixedString(mStr_Size)> Public m4 As String
        <VBFixedString(mStr_Size)> Public m5 As String
        <VBFixedString(mStr_Size)> Public m6 As String
        <VBFixedString(mStr_Size)> Public m7 As String
        <VBFixedString(mStr_Size)> Public m8 As String

        <VBFixedArray(s_Size)> Public s() As Single

        <VBFixedArray(KT_Size)> Public KT() As Byte

        <VBFixedString(dtStr_Size)> Public dt0 As String
        <VBFixedString(dtStr_Size)> Public dt1 As String
        <VBFixedString(dtStr_Size)> Public dt2 As String
        <VBFixedString(dtStr_Size)> Public dt3 As String
        <VBFixedString(dtStr_Size)> Public dt4 As String
        <VBFixedString(dtStr_Size)> Public dt5 As String
        <VBFixedString(dtStr_Size)> Public dt6 As String
        <VBFixedString(dtStr_Size)> Public dt7 As String
        <VBFixedString(dtStr_Size)> Public dt8 As String
        <VBFixedString(dtStr_Size)> Public dt9 As String

        ''' <summary>
        ''' Only s and KT are allocated here, and the string fields stay Nothing until ToAccessData
        ''' or a direct assignment fills them.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim s(s_Size)
            ReDim KT(KT_Size)
        End Sub

        ''' <summary>
        ''' Indices outside 0 to 8 return an empty string, and a field that was never assigned
        ''' returns Nothing.
        ''' </summary>
        Private Function m(ByVal index As Integer) As String
            Select Case index
                Case 0
                    Return m0
                Case 1
                    Return m1
                Case 2
                    Return m2
                Case 3
                    Return m3
                Case 4
                    Return m4
                Case 5
                    Return m5
                Case 6
                    Return m6
                Case 7
                    Return m7
                Case 8
                    Return m8
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Indices outside 0 to 9 return an empty string, and a field that was never assigned
        ''' returns Nothing.
        ''' </summary>
        Private Function dt(ByVal index As Integer) As String
            Select Case index
                Case 0
                    Return dt0
                Case 1
                    Return dt1
                Case 2
                    Return dt2
                Case 3
                    Return dt3
                Case 4
                    Return dt4
                Case 5
                    Return dt5
                Case 6
                    Return dt6
                Case 7
                    Return dt7
                Case 8
                    Return dt8
                Case 9
                    Return dt9
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Passing the text through VB6.FixedLengthString pads it with spaces or truncates it to 40
        ''' characters; for example, "AB" becomes "AB" followed by 38 spaces, so every stored field
        ''' keeps its width. An index outside 0 to 8 is dropped.
        ''' </summary>
        Private Sub m(ByVal index As Integer, ByRef str As String)
            Dim fixStr As New VB6.FixedLengthString(mStr_Size)
            fixStr.Value = str
            Select Case index
                Case 0
                    m0 = fixStr.ToString()
                Case 1
                    m1 = fixStr.ToString()
                Case 2
                    m2 = fixStr.ToString()
                Case 3
                    m3 = fixStr.ToString()
                Case 4
                    m4 = fixStr.ToString()
                Case 5
                    m5 = fixStr.ToString()
                Case 6
                    m6 = fixStr.ToString()
                Case 7
                    m7 = fixStr.ToString()
                Case 8
                    m8 = fixStr.ToString()
            End Select
        End Sub

        ''' <summary>
        ''' Works like the m writer but with a width of 10 characters, and an index outside 0 to 9
        ''' is dropped.
        ''' </summary>
        Private Sub dt(ByVal index As Integer, ByRef str As String)
            Dim fixStr As New VB6.FixedLengthString(dtStr_Size)
            fixStr.Value = str
            Select Case index
                Case 0
                    dt0 = fixStr.ToString()
                Case 1
                    dt1 = fixStr.ToString()
                Case 2
                    dt2 = fixStr.ToString()
                Case 3
                    dt3 = fixStr.ToString()
                Case 4
                    dt4 = fixStr.ToString()
                Case 5
                    dt5 = fixStr.ToString()
                Case 6
                    dt6 = fixStr.ToString()
                Case 7
                    dt7 = fixStr.ToString()
                Case 8
                    dt8 = fixStr.ToString()
                Case 9
                    dt9 = fixStr.ToString()
            End Select
        End Sub

        ''' <summary>
        ''' Copies into toData using toData's array lengths, so toData must be initialized. This
        ''' record's s and KT need at least 6 and 10 elements, or the reads fail.
        ''' </summary>
        Public Sub FromAccessData(ByRef toData As P_ID) Implements IFixedArrayFileIO(Of P_ID).FromAccessData
            For i As Integer = 0 To toData.m.Length - 1
                toData.m(i) = m(i)
            Next
            For i As Integer = 0 To toData.s.Length - 1
                toData.s(i) = s(i)
            Next
            For i As Integer = 0 To toData.KT.Length - 1
                toData.KT(i) = KT(i)
            Next
            For i As Integer = 0 To toData.dt.Length - 1
                toData.dt(i) = dt(i)
            Next
        End Sub

        ''' <summary>
        ''' The bounds come from fromData, so fromData must be initialized. This record needs
        ''' Initialize first for s and KT, while the m and dt entries are fitted to their fixed
        ''' widths as they are stored.
        ''' </summary>
        Public Sub ToAccessData(ByRef fromData As P_ID) Implements IFixedArrayFileIO(Of P_ID).ToAccessData
            For i As Integer = 0 To fromData.m.Length - 1
                m(i, fromData.m(i))
            Next
            For i As Integer = 0 To fromData.s.Length - 1
                s(i) = fromData.s(i)
            Next
            For i As Integer = 0 To fromData.KT.Length - 1
                KT(i) = fromData.KT(i)
            Next
            For i As Integer = 0 To fromData.dt.Length - 1
                dt(i, fromData.dt(i))
            Next
        End Sub
    End Structure

End Module
