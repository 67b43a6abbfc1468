' Defines Npttbl, a record with byte arrays pnm and pin and an integer npr. NpttblClass holds a
' sort comparison for it, and Npttbl_Declare is a flat form that keeps each array byte in its own
' field. Npttbl.Initialize must run before its arrays are used. FromManagedData copies an Npttbl
' into the flat fields through overloaded index-switching helpers named after each array, and
' ToManagedData copies back the same way, with one read overload and one write overload per array.
Imports System.Runtime.InteropServices
Imports Common.Npttbl_MODULE
''' <summary>
''' Holds the shared comparison used to order Npttbl records.
''' </summary>
Public Class NpttblClass

    ''' <summary>
    ''' The signature fits Comparison(Of Npttbl), so the method can be passed to List.Sort or
    ''' Array.Sort. Records sort by ascending npr and then by pin.
    ''' </summary>
    Public Shared Function CompareDinosByLength(ByVal x As Npttbl, ByVal y As Npttbl) As Integer
        ' An npr of -1 ranks above every other value. Two -1 records tie at 0, and a -1 on one
        ' side only makes that side the larger, so such records end up last.
        If x.npr = -1 And y.npr = -1 Then
            Return 0
        ElseIf x.npr = -1 Then
            Return 1
        ElseIf y.npr = -1 Then
            Return -1
        End If
        ' Otherwise the order is ascending npr; for example, x.npr = 2 and y.npr = 5 returns -1.
        If x.npr > y.npr Then
            Return 1
        ElseIf x.npr < y.npr Then
            Return -1
        Else
            ' The pin tiebreak is reached only when the npr values are equal, and it works on the
            ' pin bytes as text.
            Dim s1 As String = StringUtility.GetStr(x.pin)
            Dim s2 As String = StringUtility.GetStr(y.pin)
            ' When both pins are numeric they compare as integers, so "9" comes before "10", which
            ' is the reverse of their text order.
            If (CaseUtility.IsNumeric(s1) And CaseUtility.IsNumeric(s2)) Then
                If CInt(s1) > CInt(s2) Then
                    Return 1
                ElseIf CInt(s1) < CInt(s2) Then
                    Return -1
                End If
            End If
            ' This is reached when either pin is non-numeric or both are numerically equal, for
            ' example "007" and "7", and String.Compare then decides.
            Return String.Compare(s1, s2)
        End If
    End Function

End Class
''' <summary>
''' Npttbl is the array form, and Npttbl_Declare is the flat form reached through the
''' IDeclareInterface copy methods.
''' </summary>
Public Module Npttbl_MODULE
    ''' <summary>
    ''' Both constants are upper bounds, so ReDim and VBFixedArray give pnm 52 bytes and pin 8
    ''' bytes, and SizeConst adds 1 so that marshaling uses the same counts.
    ''' </summary>
    Private Const pnm_Size As Integer = 51
    Private Const pin_Size As Integer = 7

    ''' <summary>
    ''' A new Npttbl has Nothing for pnm and pin, so Initialize must run before the Declare copies
    ''' read or write them.
    ''' </summary>
    Public Structure Npttbl

        Implements IFixedArrayInterface


        ' /* MPTTBL:RPTTBL=MPTTBLCHANNEL:RPTTBLCHANNEL=PPTTBLCHANNEL(PP-Link:76) */
        ' char[51]  pnm;    p0:Pƒ“ƒN–¼Ì	/* PPTTBL:NPTTBL=PPTTBLCHANNEL:NPTTBLCHANNEL=u'No[3ŒP“x]‚Æˆê‘Î‚ÌË°ÂÞÞÝÌßÀ² */
        ' char[8]   pin;    n1:Ë°ÂÞÞÝÃÞ°Ä¼Þ	/* TPTTBL:NPTTBL=u:NPTTBLv:NPTTBL=³’[•\Ž¦ÏÝÃÞ°Ü */
        ' int npr;    p2:•\Ž¦“ú‚ƹÝÌßÀ²	/* TPTTBL:NPTTBL=u:NPTTBLv:NPTTBL  int npr; TPTTBL=NPTTBLCHANNEL=u’P“xv’P“x */

        <VBFixedArray(pnm_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=pnm_Size + 1)> Public pnm() As Byte
        '            char[8]
        <VBFixedArray(pin_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=pin_Size + 1)> Public pin() As Byte
        '--------------------------------------------
        Public npr As Integer

        ''' <summary>
        ''' ReDim replaces both arrays with zeroed ones and discards any earlier bytes, and npr is
        ''' not reset.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Me.pnm(pnm_Size) '// ƒwƒbƒ_‚Ì‚ÝŽÀÌ§²Ù‚ª•K—v
            ReDim Me.pin(pin_Size) '// ƒwƒbƒ_‚Ì‚ÝŽÀÌ§²Ù‚ª•K—v
        End Sub
    End Structure
    ''' <summary>
    ''' Flat form of Npttbl with one field per byte: pnm0 to pnm50 (51 fields, one fewer than the
    ''' array holds) and pin0 to pin7 (8 fields).
    ''' </summary>
    Friend Structure Npttbl_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of Npttbl)

        '<declare type="byte" fix="51" filed="pnm"/>
        Public pnm0 As Byte
        Public pnm1 As Byte
        Public pnm2 As Byte
        Public pnm3 As Byte
        Public pnm4 As Byte
        Public pnm5 As Byte
        Public pnm6 As Byte
        Public pnm7 As Byte
        Public pnm8 As Byte
        Public pnm9 As Byte
        Public pnm10 As Byte
        Public pnm11 As Byte
        Public pnm12 As Byte
        Public pnm13 As Byte
        Public pnm14 As Byte
        Public pnm15 As Byte
        Public pnm16 As Byte
        Public pnm17 As Byte
        Public pnm18 As Byte
        Public pnm19 As Byte
        Public pnm20 As Byte
        Public pnm21 As Byte
        Public pnm22 As Byte
        Public pnm23 As Byte
        Public pnm24 As Byte
        Public pnm25 As Byte
        Public pnm26 As Byte
        Public pnm27 As Byte
        Public pnm28 As Byte
        Public pnm29 As Byte
        Public pnm30 As Byte
        Public pnm31 As Byte
        Public pnm32 As Byte
        Public pnm33 As Byte
        Public pnm34 As Byte
        Public pnm35 As Byte
        Public pnm36 As Byte
        Public pnm37 As Byte
        Public pnm38 As Byte
        Public pnm39 As Byte
        Public pnm40 As Byte
        Public pnm41 As Byte
        Public pnm42 As Byte
        Public pnm43 As Byte
        Public pnm44 As Byte
        Public pnm45 As Byte
        Public pnm46 As Byte
        Public pnm47 As Byte
        Public pnm48 As Byte
        Public pnm49 As Byte
        Public pnm50 As Byte
        ''' <summary>
        ''' This one-argument overload reads a field. Because index is Object, each Case compares it
        ''' at run time. Out-of-range indices fall to Case Else, whose Nothing converts to Byte 0.
        ''' </summary>
        Private Function pnm(ByVal index As Object) As Byte
            Select Case index
                Case 0
                    Return pnm0
                Case 1
                    Return pnm1
                Case 2
                    Return pnm2
                Case 3
                    Return pnm3
                Case 4
                    Return pnm4
                Case 5
                    Return pnm5
                Case 6
                    Return pnm6
                Case 7
                    Return pnm7
                Case 8
                    Return pnm8
                Case 9
                    Return pnm9
                Case 10
                    Return pnm10
                Case 11
                    Return pnm11
                Case 12
                    Return pnm12
                Case 13
                    Return pnm13
                Case 14
                    Return pnm14
                Case 15
                    Return pnm15
                Case 16
                    Return pnm16
                Case 17
                    Return pnm17
                Case 18
                    Return pnm18
                Case 19
                    Return pnm19
                Case 20
                    Return pnm20
                Case 21
                    Return pnm21
                Case 22
                    Return pnm22
                Case 23
                    Return pnm23
                Case 24
                    Return pnm24
                Case 25
                    Return pnm25
                Case 26
                    Return pnm26
                Case 27
                    Return pnm27
                Case 28
                    Return pnm28
                Case 29
                    Return pnm29
                Case 30
                    Return pnm30
                Case 31
                    Return pnm31
                Case 32
                    Return pnm32
                Case 33
                    Return pnm33
                Case 34
                    Return pnm34
                Case 35
                    Return pnm35
                Case 36
                    Return pnm36
                Case 37
                    Return pnm37
                Case 38
                    Return pnm38
                Case 39
                    Return pnm39
                Case 40
                    Return pnm40
                Case 41
                    Return pnm41
                Case 42
                    Return pnm42
                Case 43
                    Return pnm43
                Case 44
                    Return pnm44
                Case 45
                    Return pnm45
                Case 46
                    Return pnm46
                Case 47
                    Return pnm47
                Case 48
                    Return pnm48
                Case 49
                    Return pnm49
                Case 50
                    Return pnm50
                ' Index 51, the last slot of an initialized Npttbl.pnm, ends here, as do negative
                ' or larger indices.
                Case Else
                    Return Nothing
            End Select
        End Function
        ''' <summary>
        ''' This two-argument overload shares the name but writes instead of reading, and VB picks
        ''' between the two by argument count. Indices past 50 match no case and are dropped without
        ''' error. The value parameter is ByRef but is never changed.
        ''' </summary>
        Private Sub pnm(ByVal index As Integer, ByRef value As Byte)
            Select Case index
                Case 0
                    pnm0 = value
                Case 1
                    pnm1 = value
                Case 2
                    pnm2 = value
                Case 3
                    pnm3 = value
                Case 4
                    pnm4 = value
                Case 5
                    pnm5 = value
                Case 6
                    pnm6 = value
                Case 7
                    pnm7 = value
                Case 8
                    pnm8 = value
                Case 9
                    pnm9 = value
                Case 10
                    pnm10 = value
                Case 11
                    pnm11 = value
                Case 12
                    pnm12 = value
                Case 13
                    pnm13 = value
                Case 14
                    pnm14 = value
                Case 15
                    pnm15 = value
                Case 16
                    pnm16 = value
                Case 17
                    pnm17 = value
                Case 18
                    pnm18 = value
                Case 19
                    pnm19 = value
                Case 20
                    pnm20 = value
                Case 21
                    pnm21 = value
                Case 22
                    pnm22 = value
                Case 23
                    pnm23 = value
                Case 24
                    pnm24 = value
                Case 25
                    pnm25 = value
                Case 26
                    pnm26 = value
                Case 27
                    pnm27 = value
                Case 28
                    pnm28 = value
                Case 29
                    pnm29 = value
                Case 30
                    pnm30 = value
                Case 31
                    pnm31 = value
                Case 32
                    pnm32 = value
                Case 33
                    pnm33 = value
                Case 34
                    pnm34 = value
                Case 35
                    pnm35 = value
                Case 36
                    pnm36 = value
                Case 37
                    pnm37 = value
                Case 38
                    pnm38 = value
                Case 39
                    pnm39 = value
                Case 40
                    pnm40 = value
                Case 41
                    pnm41 = value
                Case 42
                    pnm42 = value
                Case 43
                    pnm43 = value
                Case 44
                    pnm44 = value
                Case 45
                    pnm45 = value
                Case 46
                    pnm46 = value
                Case 47
                    pnm47 = value
                Case 48
                    pnm48 = value
                Case 49
                    pnm49 = value
                Case 50
                    pnm50 = value
            End Select
        End Sub

        '<declare type="byte" fix="8" filed="pin"/>
        Public pin0 As Byte
        Public pin1 As Byte
        Public pin2 As Byte
        Public pin3 As Byte
        Public pin4 As Byte
        Public pin5 As Byte
        Public pin6 As Byte
        Public pin7 As Byte
        ''' <summary>
        ''' Any index outside 0 to 7 returns Nothing, which is read as 0.
        ''' </summary>
        Private Function pin(ByVal index As Object) As Byte
            ' The fields pin0 to pin7 cover exactly the 8 elements of an initialized Npttbl.pin,
            ' so unlike pnm no index falls to Case Else during a copy.
            Select Case index
                Case 0
                    Return pin0
                Case 1
                    Return pin1
                Case 2
                    Return pin2
                Case 3
                    Return pin3
                Case 4
                    Return pin4
                Case 5
                    Return pin5
                Case 6
                    Return pin6
                Case 7
                    Return pin7
                Case Else
                    Return Nothing
            End Select
        End Function
        ''' <summary>
        ''' An index outside 0 to 7 is dropped.
        ''' </summary>
        Private Sub pin(ByVal index As Integer, ByRef value As Byte)
            Select Case index
                Case 0
                    pin0 = value
                Case 1
                    pin1 = value
                Case 2
                    pin2 = value
                Case 3
                    pin3 = value
                Case 4
                    pin4 = value
                Case 5
                    pin5 = value
                Case 6
                    pin6 = value
                Case 7
                    pin7 = value
            End Select
        End Sub

        '<declare type="int" fix="1" filed="npr"/>
        Public npr As Integer

        ''' <summary>
        ''' The bounds come from fromData, so it must be initialized. Its last pnm element, index 51,
        ''' has no field and is lost.
        ''' </summary>
        Public Sub FromManagedData(ByRef fromData As Npttbl) Implements Declare_UTILITY.IDeclareInterface(Of Npttbl).FromManagedData
            ' GetLength on a pnm that was never allocated throws NullReferenceException, so an
            ' uninitialized fromData fails here before any field is written.
            For i As Integer = 0 To fromData.pnm.GetLength(0) - 1
                ' Two arguments select the writing overload of pnm.
                pnm(i, fromData.pnm(i))
            Next
            ' The 8 pin elements map one to one onto pin0 to pin7.
            For i As Integer = 0 To fromData.pin.GetLength(0) - 1
                pin(i, fromData.pin(i))
            Next
            ' npr is copied after the arrays, so a failure in either loop leaves npr as it was,
            ' even though some bytes may already have been written.
            Me.npr = fromData.npr
        End Sub

        ''' <summary>
        ''' toData must be initialized. After a round trip, pnm index 51 is 0, all other bytes keep
        ''' their values, and npr is copied unchanged.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As Npttbl) Implements Declare_UTILITY.IDeclareInterface(Of Npttbl).ToManagedData
            ' Each toData.pnm(i) is filled through the one-argument pnm reader, and a toData whose
            ' arrays are Nothing throws at GetLength.
            For i As Integer = 0 To toData.pnm.GetLength(0) - 1
                toData.pnm(i) = pnm(i)
            Next
            For i As Integer = 0 To toData.pin.GetLength(0) - 1
                ' Indices 0 to 7 all hit a case, so every pin byte survives the round trip.
                toData.pin(i) = pin(i)
            Next
            toData.npr = Me.npr
        End Sub
    End Structure
End Module
