''' <summary>
''' Defines the LYDATA record and its twin LYDATA_IO, which have identical fields: Short position
''' and size values, a 20-character FNM, five R values, a Double FCOL and a 300-character TXT. Both
''' Initialize methods allocate R with indexes 0 to 4, which matches R_Size. FromAccessData copies
''' the twin into an LYDATA, and ToAccessData copies an LYDATA into the twin, field by field.
''' </summary>
Public Module LYDATA_MODULE
    Public Structure LYDATA : Implements IFixedArrayInterface
        Public FLG As Short
        Public LeftL As Short
        Public Top As Short
        Public Width As Short
        Public Height As Short
        Public IMG_NO As Short
        <VBFixedString(FNM_Size)> Public FNM As String
        <VBFixedArray(R_Size)> Public R() As Short
        Public FCOL As Double
        <VBFixedString(TXT_Size)> Public TXT As String
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Me.R(4)
        End Sub
    End Structure
    Public Structure LYDATA_IO : Implements IFixedArrayFileIO(Of LYDATA)
        Public FLG As Short
        Public LeftL As Short
        Public Top As Short
        Public Width As Short
        Public Height As Short
        Public IMG_NO As Short
        <VBFixedString(FNM_Size)> Public FNM As String
        <VBFixedArray(R_Size)> Public R() As Short
        Public FCOL As Double
        <VBFixedString(TXT_Size)> Public TXT As String
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Me.R(4)
        End Sub

        Public Sub FromAccessData(ByRef toData As LYDATA) Implements IFixedArrayFileIO(Of LYDATA).FromAccessData
            toData.FLG = Me.FLG
            toData.LeftL = Me.LeftL
            toData.Top = Me.Top
            toData.Width = Me.Width
            toData.Height = Me.Height
            toData.IMG_NO = Me.IMG_NO
            toData.FNM = Me.FNM
            ' The loop bound comes from the destination R, so this twin's R must have at least as
            ' many elements.
            For ii As Integer = 0 To toData.R.GetLength(0) - 1
                toData.R(ii) = Me.R(ii)
            Next
            toData.FCOL = Me.FCOL
            toData.TXT = Me.TXT
        End Sub

        Public Sub ToAccessData(ByRef fromData As LYDATA) Implements IFixedArrayFileIO(Of LYDATA).ToAccessData
            ' Any error in an assignment is ignored and execution resumes with the following
            ' statement, so ToAccessData does not raise. FromAccessData has no such handler.
            On Error Resume Next
            Me.FLG = fromData.FLG
            Me.LeftL = fromData.LeftL
            Me.Top = fromData.Top
            Me.Width = fromData.Width
            Me.Height = fromData.Height
            Me.IMG_NO = fromData.IMG_NO
            Me.FNM = fromData.FNM
            ' The bound comes from the source R, so the twin's R must already be allocated at
            ' least that long, which Initialize does with five elements.
            For ii As Integer = 0 To fromData.R.GetLength(0) - 1
                Me.R(ii) = fromData.R(ii)
            Next
            Me.FCOL = fromData.FCOL
            Me.TXT = fromData.TXT
        End Sub
    End Structure

    ''' <summary>
    ''' These module-level sizes feed the attributes of both structures, so changing one resizes
    ''' both layouts together. R_Size is an upper bound, so R has five elements.
    ''' </summary>
    Const FNM_Size As Short = 20
    Const R_Size As Short = 4
    Const TXT_Size As Short = 300

End Module
