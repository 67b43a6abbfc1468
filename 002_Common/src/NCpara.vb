' Defines the NCpara parameter record and NCpara_IO, a twin that flattens its string arrays into
' separate fields. The three 160-character LB strings become LB0 to LB2, and the ten FileNM
' strings become FileNM0 to FileNM9. On the twin, indexed accessors (a Function for reading and a
' two-argument Sub for writing) stand in for those arrays, so the copy methods can loop by index.
' FromAccessData fills an NCpara from the twin, and ToAccessData fills the twin from an NCpara.
' Both records need Initialize before either copy, because the remaining arrays must already be
' allocated with the bounds the loops read.
Imports Common.StringUtility

Public Module NCpara_MODULE
    Const LBStr_Size As Integer = 160
    Public Structure NCpara : Implements IFixedArrayInterface
        Dim T As Byte
        Dim ZA As Byte
        Dim ZERO As Byte
        ''' <summary>
        ''' The VBFixedArray values are upper bounds: KETA, SC and OF_Renamed have two elements,
        ''' FRM_TO is 10 by 2, FileNM and OUTSW have 10, and DUMY has 20.
        ''' </summary>
        <VBFixedArray(1)> Dim KETA() As Byte
        Dim FMT As Byte
        <VBFixedString(2)> Dim EOB As String
        <VBFixedArray(1)> Dim SC() As Single
        <VBFixedArray(1)> Dim OF_Renamed() As Double
        ''' <summary>
        ''' LB combines a 160-character width per element with an upper bound of 2, which gives
        ''' three strings.
        ''' </summary>
        <VBFixedString(LBStr_Size), VBFixedArray(2)> Dim LB() As String
        Dim XY As Byte
        Dim haba As Single
        Dim NChead As Byte
        <VBFixedArray(9, 1)> Dim FRM_TO(,) As Byte
        <VBFixedArray(9)> Dim FileNM() As String
        <VBFixedArray(9)> Dim OUTSW() As Byte
        <VBFixedArray(19)> Dim DUMY() As Byte
        ''' <summary>
        ''' Allocates every array with the same upper bound as its attribute, then fills each LB
        ''' entry with 160 spaces so that all three hold full-width strings. FileNM entries stay
        ''' Nothing.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim KETA(1)
            ReDim SC(1)
            ReDim OF_Renamed(1)
            ReDim LB(2)
            ReDim FRM_TO(9, 1)
            ReDim FileNM(9)
            ReDim OUTSW(9)
            ReDim DUMY(19)
            For ii As Integer = 0 To LB.GetLength(0) - 1
                LB(ii) = Space(LBStr_Size)
            Next
        End Sub
    End Structure

    ''' <summary>
    ''' Mirrors NCpara field for field, except that LB and FileNM are held as separate named fields
    ''' instead of arrays.
    ''' </summary>
    Public Structure NCpara_IO : Implements IFixedArrayFileIO(Of NCpara)
        Dim t As Byte
        Dim ZA As Byte
        Dim ZERO As Byte
        <VBFixedArray(1)> Dim KETA() As Byte
        Dim FMT As Byte
        <VBFixedString(2)> Dim EOB As String
        <VBFixedArray(1)> Dim SC() As Single
        <VBFixedArray(1)> Dim OF_Renamed() As Double
        <VBFixedString(LBStr_Size)> Public LB0 As String
        <VBFixedString(LBStr_Size)> Public LB1 As String
        <VBFixedString(LBStr_Size)> Public LB2 As String
        Dim XY As Byte
        Dim haba As Single
        Dim NChead As Byte
        <VBFixedArray(9, 1)> Dim FRM_TO(,) As Byte
        ''' <summary>
        ''' Unlike LB0 to LB2, these fields have no fixed width, so FileNM values are stored exactly
        ''' as given.
        ''' </summary>
        Public FileNM0 As String
        Public FileNM1 As String
        Public FileNM2 As String
        Public FileNM3 As String
        Public FileNM4 As String
        Public FileNM5 As String
        Public FileNM6 As String
        Public FileNM7 As String
        Public FileNM8 As String
        Public FileNM9 As String
        <VBFixedArray(9)> Dim OUTSW() As Byte
        <VBFixedArray(19)> Dim DUMY() As Byte
        ''' <summary>
        ''' Allocates the same arrays as NCpara.Initialize. The LB and FileNM fields are not touched
        ''' and stay Nothing until they are written.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim KETA(1)
            ReDim SC(1)
            ReDim OF_Renamed(1)
            ReDim FRM_TO(9, 1)
            ReDim OUTSW(9)
            ReDim DUMY(19)
        End Sub

        ''' <summary>
        ''' Reads an LB field by index and returns an empty string for any index outside 0 to 2.
        ''' Together with the Sub of the same name, it lets the copy loops treat the three fields as
        ''' an array.
        ''' </summary>
        Public Function LB(ByVal index As Integer) As String
            Select Case index
                Case 0 : Return LB0
                Case 1 : Return LB1
                Case 2 : Return LB2
                Case Else : Return ""
            End Select
        End Function
        ''' <summary>
        ''' Overloads LB by parameter count. This form writes indexes 0 to 2 and ignores any other
        ''' index.
        ''' </summary>
        Public Sub LB(ByVal index As Integer, ByRef str As String)
            ' The FixedLengthString of LBStr_Size pads a short value with spaces and cuts a long
            ' one, so LB0 to LB2 hold exactly 160 characters after a write; for example, "G90" is
            ' stored followed by 157 spaces.
            Dim fl As New Compatibility.VB6.FixedLengthString(LBStr_Size)
            fl.Value = str
            Select Case index
                Case 0 : LB0 = fl.ToString()
                Case 1 : LB1 = fl.ToString()
                Case 2 : LB2 = fl.ToString()
            End Select
        End Sub
        ''' <summary>
        ''' Uses the same index mapping as LB for the ten FileNM fields: 0 to 9 return FileNM0 to
        ''' FileNM9, and any other index returns an empty string.
        ''' </summary>
        Public Function FileNM(ByVal index As Integer) As String
            Select Case index
                Case 0 : Return FileNM0
                Case 1 : Return FileNM1
                Case 2 : Return FileNM2
                Case 3 : Return FileNM3
                Case 4 : Return FileNM4
                Case 5 : Return FileNM5
                Case 6 : Return FileNM6
                Case 7 : Return FileNM7
                Case 8 : Return FileNM8
                Case 9 : Return FileNM9
                Case Else : Return ""
            End Select
        End Function
        ''' <summary>
        ''' Stores the value unchanged, without fixing its width, and ignores indexes outside 0 to
        ''' 9.
        ''' </summary>
        Public Sub FileNM(ByVal index As Integer, ByRef value As String)
            Select Case index
                Case 0 : FileNM0 = value
                Case 1 : FileNM1 = value
                Case 2 : FileNM2 = value
                Case 3 : FileNM3 = value
                Case 4 : FileNM4 = value
                Case 5 : FileNM5 = value
                Case 6 : FileNM6 = value
                Case 7 : FileNM7 = value
                Case 8 : FileNM8 = value
                Case 9 : FileNM9 = value
            End Select
        End Sub

        ''' <summary>
        ''' Each loop takes its bound from the destination array, so toData must be initialized, and
        ''' this twin's arrays must be at least as long.
        ''' </summary>
        Public Sub FromAccessData(ByRef toData As NCpara) Implements IFixedArrayFileIO(Of NCpara).FromAccessData
            toData.T = Me.t
            toData.ZA = Me.ZA
            toData.ZERO = Me.ZERO
            For ii As Integer = 0 To toData.KETA.GetLength(0) - 1
                toData.KETA(ii) = Me.KETA(ii)
            Next
            toData.FMT = Me.FMT
            toData.EOB = Me.EOB
            For ii As Integer = 0 To toData.SC.GetLength(0) - 1
                toData.SC(ii) = Me.SC(ii)
            Next
            For ii As Integer = 0 To toData.OF_Renamed.GetLength(0) - 1
                toData.OF_Renamed(ii) = Me.OF_Renamed(ii)
            Next
            ' Here toData.LB is NCpara's array, while Me.LB(ii) calls the reader function that
            ' turns LB0 to LB2 into array elements.
            For ii As Integer = 0 To toData.LB.GetLength(0) - 1
                toData.LB(ii) = Me.LB(ii)
            Next
            toData.XY = Me.XY
            toData.haba = Me.haba
            toData.NChead = Me.NChead
            For ii As Integer = 0 To toData.FRM_TO.GetLength(0) - 1
                For jj As Integer = 0 To toData.FRM_TO.GetLength(1) - 1
                    toData.FRM_TO(ii, jj) = Me.FRM_TO(ii, jj)
                Next
            Next
            For ii As Integer = 0 To toData.FileNM.GetLength(0) - 1
                toData.FileNM(ii) = Me.FileNM(ii)
            Next
            For ii As Integer = 0 To toData.OUTSW.GetLength(0) - 1
                toData.OUTSW(ii) = Me.OUTSW(ii)
            Next
            For ii As Integer = 0 To toData.DUMY.GetLength(0) - 1
                toData.DUMY(ii) = Me.DUMY(ii)
            Next
        End Sub

        ''' <summary>
        ''' Works in the reverse direction to FromAccessData. The loop bounds come from fromData,
        ''' and LB and FileNM are written through the two-argument Subs.
        ''' </summary>
        Public Sub ToAccessData(ByRef fromData As NCpara) Implements IFixedArrayFileIO(Of NCpara).ToAccessData
            Me.t = fromData.T
            Me.ZA = fromData.ZA
            Me.ZERO = fromData.ZERO
            For ii As Integer = 0 To fromData.KETA.GetLength(0) - 1
                Me.KETA(ii) = fromData.KETA(ii)
            Next
            Me.FMT = fromData.FMT
            Me.EOB = fromData.EOB
            For ii As Integer = 0 To fromData.SC.GetLength(0) - 1
                Me.SC(ii) = fromData.SC(ii)
            Next
            For ii As Integer = 0 To fromData.OF_Renamed.GetLength(0) - 1
                Me.OF_Renamed(ii) = fromData.OF_Renamed(ii)
            Next
            For ii As Integer = 0 To fromData.LB.GetLength(0) - 1
                ' The second argument selects the Sub overload, so each LB string is padded or cut
                ' to 160 characters as it is stored.
                Me.LB(ii, fromData.LB(ii))
            Next
            Me.XY = fromData.XY
            Me.haba = fromData.haba
            Me.NChead = fromData.NChead
            For ii As Integer = 0 To fromData.FRM_TO.GetLength(0) - 1
                ' The inner bound is read from Me.FRM_TO while the outer one comes from fromData,
                ' so both arrays need the 10 by 2 shape that Initialize sets up.
                For jj As Integer = 0 To Me.FRM_TO.GetLength(1) - 1
                    Me.FRM_TO(ii, jj) = fromData.FRM_TO(ii, jj)
                Next
            Next
            For ii As Integer = 0 To fromData.FileNM.GetLength(0) - 1
                Me.FileNM(ii, fromData.FileNM(ii))
            Next
            For ii As Integer = 0 To fromData.OUTSW.GetLength(0) - 1
                Me.OUTSW(ii) = fromData.OUTSW(ii)
            Next
            For ii As Integer = 0 To fromData.DUMY.GetLength(0) - 1
                Me.DUMY(ii) = fromData.DUMY(ii)
            Next
        End Sub
    End Structure

End Module
