Imports System.Runtime.InteropServices

''' <summary>
''' Converts records of seven entries, and five in O_USER, between in-memory arrays and fixed-length
''' layouts. There are three widths: USER holds a 33-by-7 string grid, O2_USER holds one string per
''' entry, and O_USER has five entries. USER_IO and O2_USER_IO each mirror one in-memory structure,
''' with a separate fixed-length string field for every string the arrays hold. FromAccessData
''' copies an _IO record into its in-memory partner and ToAccessData copies it back, both looping
''' over the partner's array lengths. The arrays on both sides must therefore be allocated, through
''' Initialize, before either copy runs.
''' </summary>
Public Module USER_MODULE
    ''' <summary>
    ''' Width of every name: USER.Initialize pads new names to this many spaces and both _IO
    ''' structures declare their seven name fields with it. Changing it changes the width of every
    ''' name field in the fixed layouts, so data stored with the old width would no longer line up.
    ''' </summary>
    Private Const NMStr_Size As Integer = 24
    ''' <summary>
    ''' Width of every s string: USER.Initialize pads with it, USER_IO declares 231 fields with it
    ''' and O2_USER_IO declares seven. In USER_IO, each unit of change moves the layout size by 231
    ''' characters.
    ''' </summary>
    Private Const sStr_Size As Integer = 32

    '   USER DATA
    Public Structure USER
        Implements IFixedArrayInterface
        ''' <summary>
        ''' USER's arrays are plain dynamic arrays with no size attributes, so they are Nothing
        ''' until Initialize runs. USER_IO reads their lengths with GetLength, which fails on
        ''' Nothing, so a USER must be initialized before either copy method sees it. cd has bounds
        ''' 0 to 6 once allocated.
        ''' </summary>
        Public cd() As Short	' 0,1.2=SETUP, 0,1,2,3=User Data
        Public st() As Short	' LEVEL OF SECURITY
        ''' <summary>
        ''' Seven strings, bounds 0 to 6; USER_IO keeps them as the separate fields NM0 to NM6.
        ''' </summary>
        Public NM() As String	' NAME OF OPERATOR
        ''' <summary>
        ''' Two-dimensional: first index 0 to 32, second 0 to 6 after Initialize, 231 strings in
        ''' all. USER_IO flattens it column by column, so s(p, u) travels at flat position u * 33 +
        ''' p.
        ''' </summary>
        Public s(,) As String	' PASSWORD
        ''' <summary>
        ''' Seven Shorts, copied index for index to and from USER_IO.N with no flattening.
        ''' </summary>
        Public N() As Short

        ''' <summary>
        ''' Allocates every array with upper bound 6, plus 32 for the first dimension of s, and then
        ''' sets starting values. ReDim without Preserve discards earlier contents, so calling this
        ''' on a filled record wipes it.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim cd(6)
            ReDim st(6)
            ReDim NM(6)
            ' 33 rows by 7 columns gives 231 strings, the same as the number of s fields in
            ' USER_IO and one more than its highest flat position, 230.
            ReDim s(32, 6)
            ReDim N(6)

            ' Walks the seven columns: the numeric arrays are reset to zero and each name starts
            ' as NMStr_Size spaces.
            For intcnt As Integer = 0 To 6
                cd(intcnt) = 0
                st(intcnt) = 0
                ' A fresh name has the same width as the USER_IO name fields it will be copied
                ' into.
                NM(intcnt) = Space(NMStr_Size)
                N(intcnt) = 0
                ' Fills rows 0 to 31 of the current column with sStr_Size spaces, the width of the
                ' matching USER_IO fields.
                For intpwcnt As Integer = 0 To 31
                    s(intpwcnt, intcnt) = Space(sStr_Size)
                Next intpwcnt
            Next intcnt
        End Sub
    End Structure

    ''' <summary>
    ''' Fixed-layout twin of USER. The VBFixedString attribute fixes the length of a single string
    ''' field, so each name and each s string gets a field of its own. The NM and s accessor pairs
    ''' turn an integer position into the matching field so that the copy methods can loop.
    ''' </summary>
    Public Structure USER_IO
        Implements IFixedArrayFileIO(Of USER)
        ''' <summary>
        ''' VBFixedArray(6) gives bounds 0 to 6, seven Shorts, matching USER.cd after its
        ''' Initialize; this structure's Initialize allocates it.
        ''' </summary>
        <VBFixedArray(6)> Public cd() As Short	' 0,1.2=SETUP, 0,1,2,3=User Data
        <VBFixedArray(6)> Public st() As Short	' LEVEL OF SECURITY
        ''' <summary>
        ''' Seven name fields; the NM accessors map position k to field NMk, so NM3 pairs with
        ''' USER.NM(3).
        ''' </summary>
        <VBFixedString(NMStr_Size)> Public NM0 As String
        <VBFixedString(NMStr_Size)> Public NM1 As String
        <VBFixedString(NMStr_Size)> Public NM2 As String
        <VBFixedString(NMStr_Size)> Public NM3 As String
        <VBFixedString(NMStr_Size)> Public NM4 As String
        <VBFixedString(NMStr_Size)> Public NM5 As String
        <VBFixedString(NMStr_Size)> Public NM6 As String
        ''' <summary>
        ''' 231 fields, s0_0 to s32_6, seven per leading number. The accessor s(k) maps flat
        ''' position k to field s(k \ 7)_(k Mod 7), and that flat position is all the copy methods
        ''' use. So the two numbers in a field name are k \ 7 and k Mod 7, not a row and column of
        ''' USER.s. For example, USER.s(7, 1) is position 1 * 33 + 7 = 40, which is field s5_5.
        ''' </summary>
        <VBFixedString(sStr_Size)> Public s0_0 As String
        <VBFixedString(sStr_Size)> Public s0_1 As String
        <VBFixedString(sStr_Size)> Public s0_2 As String
        <VBFixedString(sStr_Size)> Public s0_3 As String
        <VBFixedString(sStr_Size)> Public s0_4 As String
        <VBFixedString(sStr_Size)> Public s0_5 As String
        <VBFixedString(sStr_Size)> Public s0_6 As String
        <VBFixedString(sStr_Size)> Public s1_0 As String
        <VBFixedString(sStr_Size)> Public s1_1 As String
        <VBFixedString(sStr_Size)> Public s1_2 As String
        <VBFixedString(sStr_Size)> Public s1_3 As String
        <VBFixedString(sStr_Size)> Public s1_4 As String
        <VBFixedString(sStr_Size)> Public s1_5 As String
        <VBFixedString(sStr_Size)> Public s1_6 As String
        <VBFixedString(sStr_Size)> Public s2_0 As String
        <VBFixedString(sStr_Size)> Public s2_1 As String
        <VBFixedString(sStr_Size)> Public s2_2 As String
        <VBFixedString(sStr_Size)> Public s2_3 As String
        <VBFixedString(sStr_Size)> Public s2_4 As String
        <VBFixedString(sStr_Size)> Public s2_5 As String
        <VBFixedString(sStr_Size)> Public s2_6 As String
        <VBFixedString(sStr_Size)> Public s3_0 As String
        <VBFixedString(sStr_Size)> Public s3_1 As String
        <VBFixedString(sStr_Size)> Public s3_2 As String
        <VBFixedString(sStr_Size)> Public s3_3 As String
        <VBFixedString(sStr_Size)> Public s3_4 As String
        <VBFixedString(sStr_Size)> Public s3_5 As String
        <VBFixedString(sStr_Size)> Public s3_6 As String
        <VBFixedString(sStr_Size)> Public s4_0 As String
        <VBFixedString(sStr_Size)> Public s4_1 As String
        <VBFixedString(sStr_Size)> Public s4_2 As String
        <VBFixedString(sStr_Size)> Public s4_3 As String
        <VBFixedString(sStr_Size)> Public s4_4 As String
        <VBFixedString(sStr_Size)> Public s4_5 As String
        <VBFixedString(sStr_Size)> Public s4_6 As String
        <VBFixedString(sStr_Size)> Public s5_0 As String
        <VBFixedString(sStr_Size)> Public s5_1 As String
        <VBFixedString(sStr_Size)> Public s5_2 As String
        <VBFixedString(sStr_Size)> Public s5_3 As String
        <VBFixedString(sStr_Size)> Public s5_4 As String
        <VBFixedString(sStr_Size)> Public s5_5 As String
        <VBFixedString(sStr_Size)> Public s5_6 As String
        <VBFixedString(sStr_Size)> Public s6_0 As String
        <VBFixedString(sStr_Size)> Public s6_1 As String
        <VBFixedString(sStr_Size)> Public s6_2 As String
        <VBFixedString(sStr_Size)> Public s6_3 As String
        <VBFixedString(sStr_Size)> Public s6_4 As String
        <VBFixedString(sStr_Size)> Public s6_5 As String
        <VBFixedString(sStr_Size)> Public s6_6 As String
        <VBFixedString(sStr_Size)> Public s7_0 As String
        <VBFixedString(sStr_Size)> Public s7_1 As String
        <VBFixedString(sStr_Size)> Public s7_2 As String
        <VBFixedString(sStr_Size)> Public s7_3 As String
        <VBFixedString(sStr_Size)> Public s7_4 As String
        <VBFixedString(sStr_Size)> Public s7_5 As String
        <VBFixedString(sStr_Size)> Public s7_6 As String
        <VBFixedString(sStr_Size)> Public s8_0 As String
        <VBFixedString(sStr_Size)> Public s8_1 As String
        <VBFixedString(sStr_Size)> Public s8_2 As String
        <VBFixedString(sStr_Size)> Public s8_3 As String
        <VBFixedString(sStr_Size)> Public s8_4 As String
        <VBFixedString(sStr_Size)> Public s8_5 As String
        <VBFixedString(sStr_Size)> Public s8_6 As String
        <VBFixedString(sStr_Size)> Public s9_0 As String
        <VBFixedString(sStr_Size)> Public s9_1 As String
        <VBFixedString(sStr_Size)> Public s9_2 As String
        <VBFixedString(sStr_Size)> Public s9_3 As String
        <VBFixedString(sStr_Size)> Public s9_4 As String
        <VBFixedString(sStr_Size)> Public s9_5 As String
        <VBFixedString(sStr_Size)> Public s9_6 As String
        ''' <summary>
        ''' Group s10 holds flat positions 70 to 76 (70 = 10 * 7).
        ''' </summary>
        <VBFixedString(sStr_Size)> Public s10_0 As String
        <VBFixedString(sStr_Size)> Public s10_1 As String
        <VBFixedString(sStr_Size)> Public s10_2 As String
        <VBFixedString(sStr_Size)> Public s10_3 As String
        <VBFixedString(sStr_Size)> Public s10_4 As String
        <VBFixedString(sStr_Size)> Public s10_5 As String
        <VBFixedString(sStr_Size)> Public s10_6 As String
        <VBFixedString(sStr_Size)> Public s11_0 As String
        <VBFixedString(sStr_Size)> Public s11_1 As String
        <VBFixedString(sStr_Size)> Public s11_2 As String
        <VBFixedString(sStr_Size)> Public s11_3 As String
        <VBFixedString(sStr_Size)> Public s11_4 As String
        <VBFixedString(sStr_Size)> Public s11_5 As String
        <VBFixedString(sStr_Size)> Public s11_6 As String
        <VBFixedString(sStr_Size)> Public s12_0 As String
        <VBFixedString(sStr_Size)> Public s12_1 As String
        <VBFixedString(sStr_Size)> Public s12_2 As String
        <VBFixedString(sStr_Size)> Public s12_3 As String
        <VBFixedString(sStr_Size)> Public s12_4 As String
        <VBFixedString(sStr_Size)> Public s12_5 As String
        <VBFixedString(sStr_Size)> Public s12_6 As String
        <VBFixedString(sStr_Size)> Public s13_0 As String
        <VBFixedString(sStr_Size)> Public s13_1 As String
        <VBFixedString(sStr_Size)> Public s13_2 As String
        <VBFixedString(sStr_Size)> Public s13_3 As String
        <VBFixedString(sStr_Size)> Public s13_4 As String
        <VBFixedString(sStr_Size)> Public s13_5 As String
        <VBFixedString(sStr_Size)> Public s13_6 As String
        <VBFixedString(sStr_Size)> Public s14_0 As String
        <VBFixedString(sStr_Size)> Public s14_1 As String
        <VBFixedString(sStr_Size)> Public s14_2 As String
        <VBFixedString(sStr_Size)> Public s14_3 As String
        <VBFixedString(sStr_Size)> Public s14_4 As String
        <VBFixedString(sStr_Size)> Public s14_5 As String
        <VBFixedString(sStr_Size)> Public s14_6 As String
        <VBFixedString(sStr_Size)> Public s15_0 As String
        <VBFixedString(sStr_Size)> Public s15_1 As String
        <VBFixedString(sStr_Size)> Public s15_2 As String
        <VBFixedString(sStr_Size)> Public s15_3 As String
        <VBFixedString(sStr_Size)> Public s15_4 As String
        <VBFixedString(sStr_Size)> Public s15_5 As String
        <VBFixedString(sStr_Size)> Public s15_6 As String
        <VBFixedString(sStr_Size)> Public s16_0 As String
        <VBFixedString(sStr_Size)> Public s16_1 As String
        <VBFixedString(sStr_Size)> Public s16_2 As String
        <VBFixedString(sStr_Size)> Public s16_3 As String
        <VBFixedString(sStr_Size)> Public s16_4 As String
        <VBFixedString(sStr_Size)> Public s16_5 As String
        <VBFixedString(sStr_Size)> Public s16_6 As String
        <VBFixedString(sStr_Size)> Public s17_0 As String
        <VBFixedString(sStr_Size)> Public s17_1 As String
        <VBFixedString(sStr_Size)> Public s17_2 As String
        <VBFixedString(sStr_Size)> Public s17_3 As String
        <VBFixedString(sStr_Size)> Public s17_4 As String
        <VBFixedString(sStr_Size)> Public s17_5 As String
        <VBFixedString(sStr_Size)> Public s17_6 As String
        <VBFixedString(sStr_Size)> Public s18_0 As String
        <VBFixedString(sStr_Size)> Public s18_1 As String
        <VBFixedString(sStr_Size)> Public s18_2 As String
        <VBFixedString(sStr_Size)> Public s18_3 As String
        <VBFixedString(sStr_Size)> Public s18_4 As String
        <VBFixedString(sStr_Size)> Public s18_5 As String
        <VBFixedString(sStr_Size)> Public s18_6 As String
        <VBFixedString(sStr_Size)> Public s19_0 As String
        <VBFixedString(sStr_Size)> Public s19_1 As String
        <VBFixedString(sStr_Size)> Public s19_2 As String
        <VBFixedString(sStr_Size)> Public s19_3 As String
        <VBFixedString(sStr_Size)> Public s19_4 As String
        <VBFixedString(sStr_Size)> Public s19_5 As String
        <VBFixedString(sStr_Size)> Public s19_6 As String
        <VBFixedString(sStr_Size)> Public s20_0 As String
        <VBFixedString(sStr_Size)> Public s20_1 As String
        <VBFixedString(sStr_Size)> Public s20_2 As String
        <VBFixedString(sStr_Size)> Public s20_3 As String
        <VBFixedString(sStr_Size)> Public s20_4 As String
        <VBFixedString(sStr_Size)> Public s20_5 As String
        <VBFixedString(sStr_Size)> Public s20_6 As String
        <VBFixedString(sStr_Size)> Public s21_0 As String
        <VBFixedString(sStr_Size)> Public s21_1 As String
        <VBFixedString(sStr_Size)> Public s21_2 As String
        <VBFixedString(sStr_Size)> Public s21_3 As String
        <VBFixedString(sStr_Size)> Public s21_4 As String
        <VBFixedString(sStr_Size)> Public s21_5 As String
        <VBFixedString(sStr_Size)> Public s21_6 As String
        <VBFixedString(sStr_Size)> Public s22_0 As String
        <VBFixedString(sStr_Size)> Public s22_1 As String
        <VBFixedString(sStr_Size)> Public s22_2 As String
        <VBFixedString(sStr_Size)> Public s22_3 As String
        <VBFixedString(sStr_Size)> Public s22_4 As String
        <VBFixedString(sStr_Size)> Public s22_5 As String
        <VBFixedString(sStr_Size)> Public s22_6 As String
        <VBFixedString(sStr_Size)> Public s23_0 As String
        <VBFixedString(sStr_Size)> Public s23_1 As String
        <VBFixedString(sStr_Size)> Public s23_2 As String
        <VBFixedString(sStr_Size)> Public s23_3 As String
        <VBFixedString(sStr_Size)> Public s23_4 As String
        <VBFixedString(sStr_Size)> Public s23_5 As String
        <VBFixedString(sStr_Size)> Public s23_6 As String
        <VBFixedString(sStr_Size)> Public s24_0 As String
        <VBFixedString(sStr_Size)> Public s24_1 As String
        <VBFixedString(sStr_Size)> Public s24_2 As String
        <VBFixedString(sStr_Size)> Public s24_3 As String
        <VBFixedString(sStr_Size)> Public s24_4 As String
        <VBFixedString(sStr_Size)> Public s24_5 As String
        <VBFixedString(sStr_Size)> Public s24_6 As String
        <VBFixedString(sStr_Size)> Public s25_0 As String
        <VBFixedString(sStr_Size)> Public s25_1 As String
        <VBFixedString(sStr_Size)> Public s25_2 As String
        <VBFixedString(sStr_Size)> Public s25_3 As String
        <VBFixedString(sStr_Size)> Public s25_4 As String
        <VBFixedString(sStr_Size)> Public s25_5 As String
        <VBFixedString(sStr_Size)> Public s25_6 As String
        <VBFixedString(sStr_Size)> Public s26_0 As String
        <VBFixedString(sStr_Size)> Public s26_1 As String
        <VBFixedString(sStr_Size)> Public s26_2 As String
        <VBFixedString(sStr_Size)> Public s26_3 As String
        <VBFixedString(sStr_Size)> Public s26_4 As String
        <VBFixedString(sStr_Size)> Public s26_5 As String
        <VBFixedString(sStr_Size)> Public s26_6 As String
        <VBFixedString(sStr_Size)> Public s27_0 As String
        <VBFixedString(sStr_Size)> Public s27_1 As String
        <VBFixedString(sStr_Size)> Public s27_2 As String
        <VBFixedString(sStr_Size)> Public s27_3 As String
        <VBFixedString(sStr_Size)> Public s27_4 As String
        <VBFixedString(sStr_Size)> Public s27_5 As String
        <VBFixedString(sStr_Size)> Public s27_6 As String
        <VBFixedString(sStr_Size)> Public s28_0 As String
        <VBFixedString(sStr_Size)> Public s28_1 As String
        <VBFixedString(sStr_Size)> Public s28_2 As String
        <VBFixedString(sStr_Size)> Public s28_3 As String
        <VBFixedString(sStr_Size)> Public s28_4 As String
        <VBFixedString(sStr_Size)> Public s28_5 As String
        <VBFixedString(sStr_Size)> Public s28_6 As String
        <VBFixedString(sStr_Size)> Public s29_0 As String
        <VBFixedString(sStr_Size)> Public s29_1 As String
        <VBFixedString(sStr_Size)> Public s29_2 As String
        <VBFixedString(sStr_Size)> Public s29_3 As String
        <VBFixedString(sStr_Size)> Public s29_4 As String
        <VBFixedString(sStr_Size)> Public s29_5 As String
        <VBFixedString(sStr_Size)> Public s29_6 As String
        <VBFixedString(sStr_Size)> Public s30_0 As String
        <VBFixedString(sStr_Size)> Public s30_1 As String
        <VBFixedString(sStr_Size)> Public s30_2 As String
        <VBFixedString(sStr_Size)> Public s30_3 As String
        <VBFixedString(sStr_Size)> Public s30_4 As String
        <VBFixedString(sStr_Size)> Public s30_5 As String
        <VBFixedString(sStr_Size)> Public s30_6 As String
        <VBFixedString(sStr_Size)> Public s31_0 As String
        <VBFixedString(sStr_Size)> Public s31_1 As String
        <VBFixedString(sStr_Size)> Public s31_2 As String
        <VBFixedString(sStr_Size)> Public s31_3 As String
        <VBFixedString(sStr_Size)> Public s31_4 As String
        <VBFixedString(sStr_Size)> Public s31_5 As String
        <VBFixedString(sStr_Size)> Public s31_6 As String
        ''' <summary>
        ''' Last group, positions 224 to 230. Position 230 is USER.s(32, 6), the final grid cell,
        ''' since 6 * 33 + 32 = 230.
        ''' </summary>
        <VBFixedString(sStr_Size)> Public s32_0 As String
        <VBFixedString(sStr_Size)> Public s32_1 As String
        <VBFixedString(sStr_Size)> Public s32_2 As String
        <VBFixedString(sStr_Size)> Public s32_3 As String
        <VBFixedString(sStr_Size)> Public s32_4 As String
        <VBFixedString(sStr_Size)> Public s32_5 As String
        <VBFixedString(sStr_Size)> Public s32_6 As String
        ''' <summary>
        ''' Seven Shorts declared after all the strings. Members are laid out in declaration order
        ''' in the fixed layout, so inserting or moving a field shifts the position of everything
        ''' after it.
        ''' </summary>
        <VBFixedArray(6)> Public N() As Short

        ''' <summary>
        ''' Reads name field NMk for k from 0 to 6. Any other k returns an empty string instead of
        ''' raising an error, so a USER.NM array longer than seven entries would receive empty
        ''' strings past index 6.
        ''' </summary>
        Private Function NM(ByVal index As Integer) As String
            Select Case index
                Case 0
                    Return NM0
                Case 1
                    Return NM1
                Case 2
                    Return NM2
                Case 3
                    Return NM3
                Case 4
                    Return NM4
                Case 5
                    Return NM5
                Case 6
                    Return NM6
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Writes value into NMk. An index outside 0 to 6 matches no Case and the call changes
        ''' nothing. value is passed ByRef but is only read.
        ''' </summary>
        Private Sub NM(ByVal index As Integer, ByRef value As String)
            Select Case index
                Case 0
                    NM0 = value
                Case 1
                    NM1 = value
                Case 2
                    NM2 = value
                Case 3
                    NM3 = value
                Case 4
                    NM4 = value
                Case 5
                    NM5 = value
                Case 6
                    NM6 = value
            End Select
        End Sub

        ''' <summary>
        ''' Flat position k from 0 to 230 returns field s(k \ 7)_(k Mod 7). For example, k = 9 gives
        ''' 9 \ 7 = 1 and 9 Mod 7 = 2, so s1_2.
        ''' </summary>
        Private Function s(ByVal index As Integer) As String
            Select Case index
                Case 0
                    Return s0_0
                Case 1
                    Return s0_1
                Case 2
                    Return s0_2
                Case 3
                    Return s0_3
                Case 4
                    Return s0_4
                Case 5
                    Return s0_5
                Case 6
                    Return s0_6
                ' Each run of seven cases moves to the next leading number: 7 starts s1, 14 starts
                ' s2, and so on up to 224.
                Case 7
                    Return s1_0
                Case 8
                    Return s1_1
                Case 9
                    Return s1_2
                Case 10
                    Return s1_3
                Case 11
                    Return s1_4
                Case 12
                    Return s1_5
                Case 13
                    Return s1_6
                Case 14
                    Return s2_0
                Case 15
                    Return s2_1
                Case 16
                    Return s2_2
                Case 17
                    Return s2_3
                Case 18
                    Return s2_4
                Case 19
                    Return s2_5
                Case 20
                    Return s2_6
                Case 21
                    Return s3_0
                Case 22
                    Return s3_1
                Case 23
                    Return s3_2
                Case 24
                    Return s3_3
                Case 25
                    Return s3_4
                Case 26
                    Return s3_5
                Case 27
                    Return s3_6
                Case 28
                    Return s4_0
                Case 29
                    Return s4_1
                Case 30
                    Return s4_2
                Case 31
                    Return s4_3
                Case 32
                    Return s4_4
                Case 33
                    Return s4_5
                Case 34
                    Return s4_6
                Case 35
                    Return s5_0
                Case 36
                    Return s5_1
                Case 37
                    Return s5_2
                Case 38
                    Return s5_3
                Case 39
                    Return s5_4
                Case 40
                    Return s5_5
                Case 41
                    Return s5_6
                Case 42
                    Return s6_0
                Case 43
                    Return s6_1
                Case 44
                    Return s6_2
                Case 45
                    Return s6_3
                Case 46
                    Return s6_4
                Case 47
                    Return s6_5
                Case 48
                    Return s6_6
                Case 49
                    Return s7_0
                Case 50
                    Return s7_1
                Case 51
                    Return s7_2
                Case 52
                    Return s7_3
                Case 53
                    Return s7_4
                Case 54
                    Return s7_5
                Case 55
                    Return s7_6
                Case 56
                    Return s8_0
                Case 57
                    Return s8_1
                Case 58
                    Return s8_2
                Case 59
                    Return s8_3
                Case 60
                    Return s8_4
                Case 61
                    Return s8_5
                Case 62
                    Return s8_6
                Case 63
                    Return s9_0
                Case 64
                    Return s9_1
                Case 65
                    Return s9_2
                Case 66
                    Return s9_3
                Case 67
                    Return s9_4
                Case 68
                    Return s9_5
                Case 69
                    Return s9_6
                ' Position 70 = 10 * 7 begins group s10, so 73 is s10_3.
                Case 70
                    Return s10_0
                Case 71
                    Return s10_1
                Case 72
                    Return s10_2
                Case 73
                    Return s10_3
                Case 74
                    Return s10_4
                Case 75
                    Return s10_5
                Case 76
                    Return s10_6
                Case 77
                    Return s11_0
                Case 78
                    Return s11_1
                Case 79
                    Return s11_2
                Case 80
                    Return s11_3
                Case 81
                    Return s11_4
                Case 82
                    Return s11_5
                Case 83
                    Return s11_6
                Case 84
                    Return s12_0
                Case 85
                    Return s12_1
                Case 86
                    Return s12_2
                Case 87
                    Return s12_3
                Case 88
                    Return s12_4
                Case 89
                    Return s12_5
                Case 90
                    Return s12_6
                Case 91
                    Return s13_0
                Case 92
                    Return s13_1
                Case 93
                    Return s13_2
                Case 94
                    Return s13_3
                Case 95
                    Return s13_4
                Case 96
                    Return s13_5
                Case 97
                    Return s13_6
                Case 98
                    Return s14_0
                Case 99
                    Return s14_1
                Case 100
                    Return s14_2
                Case 101
                    Return s14_3
                Case 102
                    Return s14_4
                Case 103
                    Return s14_5
                Case 104
                    Return s14_6
                Case 105
                    Return s15_0
                Case 106
                    Return s15_1
                Case 107
                    Return s15_2
                Case 108
                    Return s15_3
                Case 109
                    Return s15_4
                Case 110
                    Return s15_5
                Case 111
                    Return s15_6
                Case 112
                    Return s16_0
                Case 113
                    Return s16_1
                Case 114
                    Return s16_2
                Case 115
                    Return s16_3
                Case 116
                    Return s16_4
                Case 117
                    Return s16_5
                Case 118
                    Return s16_6
                Case 119
                    Return s17_0
                Case 120
                    Return s17_1
                Case 121
                    Return s17_2
                Case 122
                    Return s17_3
                Case 123
                    Return s17_4
                Case 124
                    Return s17_5
                Case 125
                    Return s17_6
                Case 126
                    Return s18_0
                Case 127
                    Return s18_1
                Case 128
                    Return s18_2
                Case 129
                    Return s18_3
                Case 130
                    Return s18_4
                Case 131
                    Return s18_5
                Case 132
                    Return s18_6
                Case 133
                    Return s19_0
                Case 134
                    Return s19_1
                Case 135
                    Return s19_2
                Case 136
                    Return s19_3
                Case 137
                    Return s19_4
                Case 138
                    Return s19_5
                Case 139
                    Return s19_6
                Case 140
                    Return s20_0
                Case 141
                    Return s20_1
                Case 142
                    Return s20_2
                Case 143
                    Return s20_3
                Case 144
                    Return s20_4
                Case 145
                    Return s20_5
                Case 146
                    Return s20_6
                Case 147
                    Return s21_0
                Case 148
                    Return s21_1
                Case 149
                    Return s21_2
                Case 150
                    Return s21_3
                Case 151
                    Return s21_4
                Case 152
                    Return s21_5
                Case 153
                    Return s21_6
                Case 154
                    Return s22_0
                Case 155
                    Return s22_1
                Case 156
                    Return s22_2
                Case 157
                    Return s22_3
                Case 158
                    Return s22_4
                Case 159
                    Return s22_5
                Case 160
                    Return s22_6
                Case 161
                    Return s23_0
                Case 162
                    Return s23_1
                Case 163
                    Return s23_2
                Case 164
                    Return s23_3
                Case 165
                    Return s23_4
                Case 166
                    Return s23_5
                Case 167
                    Return s23_6
                Case 168
                    Return s24_0
                Case 169
                    Return s24_1
                Case 170
                    Return s24_2
                Case 171
                    Return s24_3
                Case 172
                    Return s24_4
                Case 173
                    Return s24_5
                Case 174
                    Return s24_6
                Case 175
                    Return s25_0
                Case 176
                    Return s25_1
                Case 177
                    Return s25_2
                Case 178
                    Return s25_3
                Case 179
                    Return s25_4
                Case 180
                    Return s25_5
                Case 181
                    Return s25_6
                Case 182
                    Return s26_0
                Case 183
                    Return s26_1
                Case 184
                    Return s26_2
                Case 185
                    Return s26_3
                Case 186
                    Return s26_4
                Case 187
                    Return s26_5
                Case 188
                    Return s26_6
                Case 189
                    Return s27_0
                Case 190
                    Return s27_1
                Case 191
                    Return s27_2
                Case 192
                    Return s27_3
                Case 193
                    Return s27_4
                Case 194
                    Return s27_5
                Case 195
                    Return s27_6
                Case 196
                    Return s28_0
                Case 197
                    Return s28_1
                Case 198
                    Return s28_2
                Case 199
                    Return s28_3
                Case 200
                    Return s28_4
                Case 201
                    Return s28_5
                Case 202
                    Return s28_6
                Case 203
                    Return s29_0
                Case 204
                    Return s29_1
                Case 205
                    Return s29_2
                Case 206
                    Return s29_3
                Case 207
                    Return s29_4
                Case 208
                    Return s29_5
                Case 209
                    Return s29_6
                Case 210
                    Return s30_0
                Case 211
                    Return s30_1
                Case 212
                    Return s30_2
                Case 213
                    Return s30_3
                Case 214
                    Return s30_4
                Case 215
                    Return s30_5
                Case 216
                    Return s30_6
                Case 217
                    Return s31_0
                Case 218
                    Return s31_1
                Case 219
                    Return s31_2
                Case 220
                    Return s31_3
                Case 221
                    Return s31_4
                Case 222
                    Return s31_5
                Case 223
                    Return s31_6
                ' Final group: 224 = 32 * 7, so positions 224 to 230 read s32_0 to s32_6.
                Case 224
                    Return s32_0
                Case 225
                    Return s32_1
                Case 226
                    Return s32_2
                Case 227
                    Return s32_3
                Case 228
                    Return s32_4
                Case 229
                    Return s32_5
                Case 230
                    Return s32_6
                ' Negative positions and positions above 230 return an empty string.
                ' FromAccessData never asks for one while USER.s is 33 by 7, because cIndex stops
                ' at 230.
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Mirror of the getter: writes value into s(k \ 7)_(k Mod 7), and a k outside 0 to 230
        ''' changes nothing. It is declared Public, unlike the getter, so other code can set one
        ''' field directly by flat position.
        ''' </summary>
        Public Sub s(ByVal index As Integer, ByRef value As String)
            Select Case index
                Case 0
                    s0_0 = value
                Case 1
                    s0_1 = value
                Case 2
                    s0_2 = value
                Case 3
                    s0_3 = value
                Case 4
                    s0_4 = value
                Case 5
                    s0_5 = value
                Case 6
                    s0_6 = value
                Case 7
                    s1_0 = value
                Case 8
                    s1_1 = value
                Case 9
                    s1_2 = value
                Case 10
                    s1_3 = value
                Case 11
                    s1_4 = value
                Case 12
                    s1_5 = value
                Case 13
                    s1_6 = value
                Case 14
                    s2_0 = value
                Case 15
                    s2_1 = value
                Case 16
                    s2_2 = value
                Case 17
                    s2_3 = value
                Case 18
                    s2_4 = value
                Case 19
                    s2_5 = value
                Case 20
                    s2_6 = value
                Case 21
                    s3_0 = value
                Case 22
                    s3_1 = value
                Case 23
                    s3_2 = value
                Case 24
                    s3_3 = value
                Case 25
                    s3_4 = value
                Case 26
                    s3_5 = value
                Case 27
                    s3_6 = value
                Case 28
                    s4_0 = value
                Case 29
                    s4_1 = value
                Case 30
                    s4_2 = value
                Case 31
                    s4_3 = value
                Case 32
                    s4_4 = value
                Case 33
                    s4_5 = value
                Case 34
                    s4_6 = value
                Case 35
                    s5_0 = value
                Case 36
                    s5_1 = value
                Case 37
                    s5_2 = value
                Case 38
                    s5_3 = value
                Case 39
                    s5_4 = value
                Case 40
                    s5_5 = value
                Case 41
                    s5_6 = value
                Case 42
                    s6_0 = value
                Case 43
                    s6_1 = value
                Case 44
                    s6_2 = value
                Case 45
                    s6_3 = value
                Case 46
                    s6_4 = value
                Case 47
                    s6_5 = value
                Case 48
                    s6_6 = value
                Case 49
                    s7_0 = value
                Case 50
                    s7_1 = value
                Case 51
                    s7_2 = value
                Case 52
                    s7_3 = value
                Case 53
                    s7_4 = value
                Case 54
                    s7_5 = value
                Case 55
                    s7_6 = value
                Case 56
                    s8_0 = value
                Case 57
                    s8_1 = value
                Case 58
                    s8_2 = value
                Case 59
                    s8_3 = value
                Case 60
                    s8_4 = value
                Case 61
                    s8_5 = value
                Case 62
                    s8_6 = value
                Case 63
                    s9_0 = value
                Case 64
                    s9_1 = value
                Case 65
                    s9_2 = value
                Case 66
                    s9_3 = value
                Case 67
                    s9_4 = value
                Case 68
                    s9_5 = value
                Case 69
                    s9_6 = value
                Case 70
                    s10_0 = value
                Case 71
                    s10_1 = value
                Case 72
                    s10_2 = value
                Case 73
                    s10_3 = value
                Case 74
                    s10_4 = value
                Case 75
                    s10_5 = value
                Case 76
                    s10_6 = value
                Case 77
                    s11_0 = value
                Case 78
                    s11_1 = value
                Case 79
                    s11_2 = value
                Case 80
                    s11_3 = value
                Case 81
                    s11_4 = value
                Case 82
                    s11_5 = value
                Case 83
                    s11_6 = value
                Case 84
                    s12_0 = value
                Case 85
                    s12_1 = value
                Case 86
                    s12_2 = value
                Case 87
                    s12_3 = value
                Case 88
                    s12_4 = value
                Case 89
                    s12_5 = value
                Case 90
                    s12_6 = value
                Case 91
                    s13_0 = value
                Case 92
                    s13_1 = value
                Case 93
                    s13_2 = value
                Case 94
                    s13_3 = value
                Case 95
                    s13_4 = value
                Case 96
                    s13_5 = value
                Case 97
                    s13_6 = value
                Case 98
                    s14_0 = value
                Case 99
                    s14_1 = value
                Case 100
                    s14_2 = value
                Case 101
                    s14_3 = value
                Case 102
                    s14_4 = value
                Case 103
                    s14_5 = value
                Case 104
                    s14_6 = value
                Case 105
                    s15_0 = value
                Case 106
                    s15_1 = value
                Case 107
                    s15_2 = value
                Case 108
                    s15_3 = value
                Case 109
                    s15_4 = value
                Case 110
                    s15_5 = value
                Case 111
                    s15_6 = value
                Case 112
                    s16_0 = value
                Case 113
                    s16_1 = value
                Case 114
                    s16_2 = value
                Case 115
                    s16_3 = value
                Case 116
                    s16_4 = value
                Case 117
                    s16_5 = value
                Case 118
                    s16_6 = value
                Case 119
                    s17_0 = value
                Case 120
                    s17_1 = value
                Case 121
                    s17_2 = value
                Case 122
                    s17_3 = value
                Case 123
                    s17_4 = value
                Case 124
                    s17_5 = value
                Case 125
                    s17_6 = value
                Case 126
                    s18_0 = value
                Case 127
                    s18_1 = value
                Case 128
                    s18_2 = value
                Case 129
                    s18_3 = value
                Case 130
                    s18_4 = value
                Case 131
                    s18_5 = value
                Case 132
                    s18_6 = value
                Case 133
                    s19_0 = value
                Case 134
                    s19_1 = value
                Case 135
                    s19_2 = value
                Case 136
                    s19_3 = value
                Case 137
                    s19_4 = value
                Case 138
                    s19_5 = value
                Case 139
                    s19_6 = value
                Case 140
                    s20_0 = value
                Case 141
                    s20_1 = value
                Case 142
                    s20_2 = value
                Case 143
                    s20_3 = value
                Case 144
                    s20_4 = value
                Case 145
                    s20_5 = value
                Case 146
                    s20_6 = value
                Case 147
                    s21_0 = value
                Case 148
                    s21_1 = value
                Case 149
                    s21_2 = value
                Case 150
                    s21_3 = value
                Case 151
                    s21_4 = value
                Case 152
                    s21_5 = value
                Case 153
                    s21_6 = value
                Case 154
                    s22_0 = value
                Case 155
                    s22_1 = value
                Case 156
                    s22_2 = value
                Case 157
                    s22_3 = value
                Case 158
                    s22_4 = value
                Case 159
                    s22_5 = value
                Case 160
                    s22_6 = value
                Case 161
                    s23_0 = value
                Case 162
                    s23_1 = value
                Case 163
                    s23_2 = value
                Case 164
                    s23_3 = value
                Case 165
                    s23_4 = value
                Case 166
                    s23_5 = value
                Case 167
                    s23_6 = value
                Case 168
                    s24_0 = value
                Case 169
                    s24_1 = value
                Case 170
                    s24_2 = value
                Case 171
                    s24_3 = value
                Case 172
                    s24_4 = value
                Case 173
                    s24_5 = value
                Case 174
                    s24_6 = value
                Case 175
                    s25_0 = value
                Case 176
                    s25_1 = value
                Case 177
                    s25_2 = value
                Case 178
                    s25_3 = value
                Case 179
                    s25_4 = value
                Case 180
                    s25_5 = value
                Case 181
                    s25_6 = value
                Case 182
                    s26_0 = value
                Case 183
                    s26_1 = value
                Case 184
                    s26_2 = value
                Case 185
                    s26_3 = value
                Case 186
                    s26_4 = value
                Case 187
                    s26_5 = value
                Case 188
                    s26_6 = value
                Case 189
                    s27_0 = value
                Case 190
                    s27_1 = value
                Case 191
                    s27_2 = value
                Case 192
                    s27_3 = value
                Case 193
                    s27_4 = value
                Case 194
                    s27_5 = value
                Case 195
                    s27_6 = value
                Case 196
                    s28_0 = value
                Case 197
                    s28_1 = value
                Case 198
                    s28_2 = value
                Case 199
                    s28_3 = value
                Case 200
                    s28_4 = value
                Case 201
                    s28_5 = value
                Case 202
                    s28_6 = value
                Case 203
                    s29_0 = value
                Case 204
                    s29_1 = value
                Case 205
                    s29_2 = value
                Case 206
                    s29_3 = value
                Case 207
                    s29_4 = value
                Case 208
                    s29_5 = value
                Case 209
                    s29_6 = value
                Case 210
                    s30_0 = value
                Case 211
                    s30_1 = value
                Case 212
                    s30_2 = value
                Case 213
                    s30_3 = value
                Case 214
                    s30_4 = value
                Case 215
                    s30_5 = value
                Case 216
                    s30_6 = value
                Case 217
                    s31_0 = value
                Case 218
                    s31_1 = value
                Case 219
                    s31_2 = value
                Case 220
                    s31_3 = value
                Case 221
                    s31_4 = value
                Case 222
                    s31_5 = value
                Case 223
                    s31_6 = value
                ' Same final group as the getter: 224 to 230 write s32_0 to s32_6. There is no
                ' Case Else, so larger values fall through without effect.
                Case 224
                    s32_0 = value
                Case 225
                    s32_1 = value
                Case 226
                    s32_2 = value
                Case 227
                    s32_3 = value
                Case 228
                    s32_4 = value
                Case 229
                    s32_5 = value
                Case 230
                    s32_6 = value
            End Select
        End Sub

        ''' <summary>
        ''' Copies this fixed-layout record into toData, with every loop bounded by toData's array
        ''' lengths. toData must already be initialized, and this record's cd, st and N must have at
        ''' least as many elements as toData's or indexing throws IndexOutOfRangeException.
        ''' </summary>
        Public Sub FromAccessData(ByRef toData As USER) Implements IFixedArrayFileIO(Of USER).FromAccessData
            ' Running flat position into the 231 s fields; it is set to zero again just before the
            ' s loop uses it.
            Dim cIndex As Integer = 0
            For iIndex As Integer = 0 To toData.cd.GetLength(0) - 1
                toData.cd(iIndex) = cd(iIndex)
            Next
            ' st follows the same rule as cd: bounded by toData.st and read from this record's st.
            For iIndex As Integer = 0 To toData.st.GetLength(0) - 1
                toData.st(iIndex) = st(iIndex)
            Next
            ' Names go through the private NM accessor because here they are separate fields, not
            ' an array.
            For iIndex As Integer = 0 To toData.NM.GetLength(0) - 1
                toData.NM(iIndex) = NM(iIndex)
            Next
            cIndex = 0
            ' The outer loop runs over USER's second index (0 to 6) and the inner loop over the
            ' first (0 to 32), so cIndex = column * 33 + row. For example, column 1 starts at
            ' cIndex 33, so toData.s(0, 1) receives s(33), which is field s4_5. ToAccessData walks
            ' the same order, so a round trip puts every string back in its cell.
            For iUserIndex As Integer = 0 To toData.s.GetLength(1) - 1
                For iPasswordIndex As Integer = 0 To toData.s.GetLength(0) - 1
                    toData.s(iPasswordIndex, iUserIndex) = s(cIndex)
                    cIndex += 1
                Next
            Next
            ' N comes last; only toData.N's length bounds the loop.
            For iIndex As Integer = 0 To toData.N.GetLength(0) - 1
                toData.N(iIndex) = N(iIndex)
            Next
        End Sub

        ''' <summary>
        ''' Reverse of FromAccessData: fills this record's fields from fromData. This record's cd,
        ''' st and N are written by index, so Initialize must have allocated them first. fromData's
        ''' arrays set the loop bounds, so they must exist too.
        ''' </summary>
        Public Sub ToAccessData(ByRef fromData As USER) Implements IFixedArrayFileIO(Of USER).ToAccessData
            Dim cIndex As Integer = 0
            ' Writing past the end of this record's cd, when fromData.cd is longer than seven
            ' entries, throws IndexOutOfRangeException.
            For iIndex As Integer = 0 To fromData.cd.GetLength(0) - 1
                cd(iIndex) = fromData.cd(iIndex)
            Next
            For iIndex As Integer = 0 To fromData.st.GetLength(0) - 1
                st(iIndex) = fromData.st(iIndex)
            Next
            For iIndex As Integer = 0 To fromData.NM.GetLength(0) - 1
                ' Each name is handed to the NM setter, which stores the string as given. The
                ' VBFixedString length applies only when the record goes through the Visual Basic
                ' file functions, not to this assignment.
                NM(iIndex, fromData.NM(iIndex))
            Next
            ' Same column-by-column order and cIndex sequence as FromAccessData, so a value taken
            ' from USER.s(p, u) lands at flat position u * 33 + p. After a 33 by 7 grid, cIndex
            ' ends at 231.
            For iUserIndex As Integer = 0 To fromData.s.GetLength(1) - 1
                For iPasswordIndex As Integer = 0 To fromData.s.GetLength(0) - 1
                    ' The array element is passed to the ByRef parameter of the public s setter,
                    ' which only reads it.
                    s(cIndex, fromData.s(iPasswordIndex, iUserIndex))
                    cIndex += 1
                Next
            Next
            ' N last, as in FromAccessData, copied index for index.
            For iIndex As Integer = 0 To fromData.N.GetLength(0) - 1
                N(iIndex) = fromData.N(iIndex)
            Next
        End Sub

        ''' <summary>
        ''' Allocates only the three Short arrays, seven entries each. The 238 string fields stay as
        ''' they are, Nothing for a new record, until ToAccessData or a read fills them.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayFileIO(Of USER).Initialize
            ReDim cd(6)
            ReDim st(6)
            ReDim N(6)
        End Sub
    End Structure

    '   USER DATA
    Public Structure O2_USER
        Implements IFixedArrayInterface
        ''' <summary>
        ''' O2_USER keeps USER's seven-entry cd and st but holds one s string per entry instead of a
        ''' 33-row grid, and has no N array. MarshalAs SizeConst 7 matches VBFixedArray(6), whose
        ''' bounds are 0 to 6.
        ''' </summary>
        <VBFixedArray(6)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7)> Public cd() As Short	' 0,1.2=SETUP, 0,1,2,3=User Data
        <VBFixedArray(6)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7)> Public st() As Short	' LEVEL OF SECURITY
        <VBFixedArray(6)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7)> Public NM() As String	' NAME OF OPERATOR
        ''' <summary>
        ''' One string per entry; O2_USER_IO maps s(k) straight to field sk for k from 0 to 6.
        ''' </summary>
        <VBFixedArray(6)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7)> Public s() As String	' PASSWORD

        ''' <summary>
        ''' Allocates seven entries in every array. Unlike USER.Initialize, it leaves the string
        ''' entries as Nothing instead of padding them with spaces.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim cd(6)
            ReDim st(6)
            ReDim NM(6)
            ReDim s(6)
        End Sub
    End Structure

    ''' <summary>
    ''' Fixed-layout twin of O2_USER: cd and st as Short arrays, then seven name fields and seven s
    ''' fields, each a separate VBFixedString so that each has a set width.
    ''' </summary>
    Public Structure O2_USER_IO
        Implements IFixedArrayFileIO(Of O2_USER)
        <VBFixedArray(6)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7)> Public cd() As Short	' 0,1.2=SETUP, 0,1,2,3=User Data
        <VBFixedArray(6)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7)> Public st() As Short	' LEVEL OF SECURITY
        <VBFixedString(NMStr_Size)> Public NM0 As String            ' NAME OF OPERATOR
        <VBFixedString(NMStr_Size)> Public NM1 As String            ' NAME OF OPERATOR
        <VBFixedString(NMStr_Size)> Public NM2 As String            ' NAME OF OPERATOR
        <VBFixedString(NMStr_Size)> Public NM3 As String            ' NAME OF OPERATOR
        <VBFixedString(NMStr_Size)> Public NM4 As String            ' NAME OF OPERATOR
        <VBFixedString(NMStr_Size)> Public NM5 As String            ' NAME OF OPERATOR
        <VBFixedString(NMStr_Size)> Public NM6 As String            ' NAME OF OPERATOR
        ''' <summary>
        ''' One field per entry, each sStr_Size wide. There is no flattening as in USER_IO: position
        ''' k is simply field sk.
        ''' </summary>
        <VBFixedString(sStr_Size)> Public s0 As String             ' PASSWORD
        <VBFixedString(sStr_Size)> Public s1 As String             ' PASSWORD
        <VBFixedString(sStr_Size)> Public s2 As String             ' PASSWORD
        <VBFixedString(sStr_Size)> Public s3 As String             ' PASSWORD
        <VBFixedString(sStr_Size)> Public s4 As String             ' PASSWORD
        <VBFixedString(sStr_Size)> Public s5 As String             ' PASSWORD
        <VBFixedString(sStr_Size)> Public s6 As String             ' PASSWORD

        ''' <summary>
        ''' Same range rule as USER_IO.NM: 0 to 6 read NM0 to NM6, and any other index returns an
        ''' empty string.
        ''' </summary>
        Private Function NM(ByVal index As Integer) As String
            Select Case index
                Case 0
                    Return NM0
                Case 1
                    Return NM1
                Case 2
                    Return NM2
                Case 3
                    Return NM3
                Case 4
                    Return NM4
                Case 5
                    Return NM5
                Case 6
                    Return NM6
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' An index outside 0 to 6 matches no Case and nothing is written.
        ''' </summary>
        Private Sub NM(ByVal index As Integer, ByRef value As String)
            Select Case index
                Case 0
                    NM0 = value
                Case 1
                    NM1 = value
                Case 2
                    NM2 = value
                Case 3
                    NM3 = value
                Case 4
                    NM4 = value
                Case 5
                    NM5 = value
                Case 6
                    NM6 = value
            End Select
        End Sub

        ''' <summary>
        ''' Direct mapping: index k returns field sk for k from 0 to 6, so 4 gives s4; other values
        ''' return an empty string.
        ''' </summary>
        Private Function s(ByVal index As Integer) As String
            Select Case index
                Case 0
                    Return s0
                Case 1
                    Return s1
                Case 2
                    Return s2
                Case 3
                    Return s3
                Case 4
                    Return s4
                Case 5
                    Return s5
                Case 6
                    Return s6
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Writes field sk. It is private here, so ToAccessData below is its caller.
        ''' </summary>
        Private Sub s(ByVal index As Integer, ByRef value As String)
            Select Case index
                Case 0
                    s0 = value
                Case 1
                    s1 = value
                Case 2
                    s2 = value
                Case 3
                    s3 = value
                Case 4
                    s4 = value
                Case 5
                    s5 = value
                Case 6
                    s6 = value
            End Select
        End Sub

        ''' <summary>
        ''' Copies into toData, with each loop bounded by toData's lengths. toData must be
        ''' initialized, and this record's cd and st must have at least as many elements. There is
        ''' no N to copy.
        ''' </summary>
        Public Sub FromAccessData(ByRef toData As O2_USER) Implements IFixedArrayFileIO(Of O2_USER).FromAccessData
            For iIndex As Integer = 0 To toData.cd.GetLength(0) - 1
                toData.cd(iIndex) = cd(iIndex)
            Next
            For iIndex As Integer = 0 To toData.st.GetLength(0) - 1
                toData.st(iIndex) = st(iIndex)
            Next
            For iIndex As Integer = 0 To toData.NM.GetLength(0) - 1
                toData.NM(iIndex) = NM(iIndex)
            Next
            ' s(iIndex) is the accessor method on this structure and toData.s(iIndex) is an array
            ' element; the same name serves both.
            For iIndex As Integer = 0 To toData.s.GetLength(0) - 1
                toData.s(iIndex) = s(iIndex)
            Next
        End Sub

        ''' <summary>
        ''' Reverse copy. This record's cd and st are written by index, so Initialize must allocate
        ''' them first.
        ''' </summary>
        Public Sub ToAccessData(ByRef fromData As O2_USER) Implements IFixedArrayFileIO(Of O2_USER).ToAccessData
            For iIndex As Integer = 0 To fromData.cd.GetLength(0) - 1
                cd(iIndex) = fromData.cd(iIndex)
            Next
            For iIndex As Integer = 0 To fromData.st.GetLength(0) - 1
                st(iIndex) = fromData.st(iIndex)
            Next
            For iIndex As Integer = 0 To fromData.NM.GetLength(0) - 1
                ' Names pass through the private NM setter; any fromData.NM entry beyond index 6
                ' would be dropped by its Select.
                NM(iIndex, fromData.NM(iIndex))
            Next
            For iIndex As Integer = 0 To fromData.s.GetLength(0) - 1
                ' Same for s: fromData.s(k) goes into field sk.
                s(iIndex, fromData.s(iIndex))
            Next
        End Sub

        ''' <summary>
        ''' Allocates cd and st with seven entries each. The fourteen string fields are left for
        ''' ToAccessData or a read to fill.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim cd(6)
            ReDim st(6)
        End Sub
    End Structure

    ''' <summary>
    ''' Five-entry variant: every array has bounds 0 to 4 (VBFixedArray(4), MarshalAs SizeConst 5),
    ''' with one s string per entry and no N array.
    ''' </summary>
    Public Structure O_USER
        Implements IFixedArrayInterface
        <VBFixedArray(4)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=5)> Public cd() As Short	' 0,1.2=SETUP, 0,1,2,3=User Data
        <VBFixedArray(4)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=5)> Public st() As Short	' LEVEL OF SECURITY
        <VBFixedArray(4)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=5)> Public NM() As String	' NAME OF OPERATOR
        <VBFixedArray(4)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=5)> Public s() As String	' PASSWORD

        ''' <summary>
        ''' Allocates five entries per array with ReDim, which drops earlier contents. String
        ''' entries start as Nothing rather than spaces.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim cd(4)
            ReDim st(4)
            ReDim NM(4)
            ReDim s(4)
        End Sub
    End Structure
End Module
