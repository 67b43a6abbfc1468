Namespace FilePackage

    Partial Public Class ParameterHbsFile
        ''' <summary>
        ''' コピーコンストラクタ
        ''' </summary>
        Protected Sub New(ByRef myObject As ParameterHbsFile)
            ' The base copy constructor runs first. The next line then copies only the fields
            ' declared on ParameterHbsFile itself.
            MyBase.New(myObject)
            ' Arrays and ICloneable values (other than strings) are cloned shallowly. Every other
            ' reference is shared with myObject.
            FileCopyUtility.CopyFields(GetType(ParameterHbsFile), myObject, Me)
        End Sub
    End Class

    Partial Public Class ParameterHpgFile
        ''' <summary>
        ''' コピーコンストラクタ
        ''' </summary>
        Protected Sub New(ByRef myObject As ParameterHpgFile)
            ' Follows the same pattern as ParameterHbsFile: base fields are copied first, then
            ' this type's own declared fields.
            MyBase.New(myObject)
            FileCopyUtility.CopyFields(GetType(ParameterHpgFile), myObject, Me)
        End Sub
    End Class

    Partial Public Class ParameterSwapFile
        ''' <summary>
        ''' コピーコンストラクタ
        ''' </summary>
        Protected Sub New(ByRef myObject As ParameterSwapFile)
            ' Each Parameter copy constructor passes its own type to CopyFields, so fields are
            ' never copied twice across levels.
            MyBase.New(myObject)
            FileCopyUtility.CopyFields(GetType(ParameterSwapFile), myObject, Me)
        End Sub
    End Class

    Partial Public Class Parameter1PRFile
        ''' <summary>
        ''' コピーコンストラクタ
        ''' </summary>
        Protected Sub New(ByRef myObject As Parameter1PRFile)
            ' Parameter1PRFile follows the same two-step pattern: base fields first, then this
            ' type's own declared fields.
            MyBase.New(myObject)
            FileCopyUtility.CopyFields(GetType(Parameter1PRFile), myObject, Me)
        End Sub
    End Class

    Partial Public Class ParameterValFile
        ''' <summary>
        ''' コピーコンストラクタ
        ''' </summary>
        Protected Sub New(ByRef myObject As ParameterValFile)
            ' The same base-then-declared-fields order applies to ParameterValFile.
            MyBase.New(myObject)
            FileCopyUtility.CopyFields(GetType(ParameterValFile), myObject, Me)
        End Sub
    End Class

End Namespace
