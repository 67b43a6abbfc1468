''' <summary>
''' 単位関連のUtility
''' </summary>
Public Module UnitUtility

    ''' <summary>
    ''' Uses 25.4 mm per inch and treats VbMill as thousandths of an inch, so 1000 VbMill gives
    ''' 25.4; twips are divided by 56.6929, which is 1440 divided by 25.4, so 1440 twips gives about
    ''' 25.4.
    ''' </summary>
    Public Function ToMillimeters(ByVal value As Double, ByVal scaleMode As Common.Vb6Enum_MODULE.Vb6ScaleMode) As Double
        Select Case scaleMode
            Case Common.Vb6Enum_MODULE.Vb6ScaleMode.VbInches
                Return value * 25.4
            Case Common.Vb6Enum_MODULE.Vb6ScaleMode.VbMillimeters
                Return value
            Case Common.Vb6Enum_MODULE.Vb6ScaleMode.VbMill
                Return value * 25.4 / 1000
            Case Common.Vb6Enum_MODULE.Vb6ScaleMode.VbTwips
                Return value / 56.6929
            Case Else
                Throw New Exception("ToMillimeters:Illegal Parameter(scaleMode).")
        End Select
    End Function

    ''' <summary>
    ''' The result is Integer, so the Double is rounded on return: 1 mm gives 56.6929 and becomes
    ''' 57.
    ''' </summary>
    Public Function ToTwip(ByVal value As Double, ByVal scaleMode As Common.Vb6Enum_MODULE.Vb6ScaleMode) As Integer
        Select Case scaleMode
            Case Common.Vb6Enum_MODULE.Vb6ScaleMode.VbInches
                Return value * 1440
            Case Common.Vb6Enum_MODULE.Vb6ScaleMode.VbMillimeters
                Return value * 56.6929
            Case Common.Vb6Enum_MODULE.Vb6ScaleMode.VbMill
                Return value * 1440 / 1000
            Case Common.Vb6Enum_MODULE.Vb6ScaleMode.VbTwips
                Return value
            Case Else
                Throw New Exception("ToTwip:Illegal Parameter(scaleMode).")
        End Select
    End Function

    Public Function ToInchies(ByVal value As Double, ByVal scaleMode As Common.Vb6Enum_MODULE.Vb6ScaleMode) As Double
        Select Case scaleMode
            Case Common.Vb6Enum_MODULE.Vb6ScaleMode.VbInches
                Return value
            Case Common.Vb6Enum_MODULE.Vb6ScaleMode.VbMillimeters
                Return value / 25.4
            Case Common.Vb6Enum_MODULE.Vb6ScaleMode.VbMill
                Return value / 1000
            Case Common.Vb6Enum_MODULE.Vb6ScaleMode.VbTwips
                ' 1439.99966 is used instead of 1440, so 1440 twips gives slightly more than 1
                ' inch.
                Return value / 1439.99966
            Case Else
                Throw New Exception("ToInchies:Illegal Parameter(scaleMode).")
        End Select
    End Function

    Public Function ToRadian(ByVal value As Double) As Single
        ' Narrowed to Single, so 180 gives π only to about seven significant digits.
        Return value * Math.PI / 180
    End Function

    Public Function ToDegree(ByVal value As Double) As Single
        ' The sign is kept, so -π/2 returns -90. The result is Single.
        Return value * 180 / Math.PI
    End Function

End Module
