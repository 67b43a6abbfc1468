Imports DataSetLibrary.Command

Namespace FilePackage
Partial Public Class BaseFile
    ''' <summary>
    ''' コピーコンストラクタ
    ''' </summary>
    ''' <param name="myObject">コピー元</param>
    Protected Sub New(ByRef myObject As BaseFile)
        ' The base copy constructor runs first, so each level of the hierarchy copies only the
        ' fields its own type declares.
        MyBase.New(myObject)
        ' CopyFields is given GetType(BaseFile) rather than Me.GetType(), so this level never
        ' copies fields that derived types declare; their own constructors handle those.
        FileCopyUtility.CopyFields(GetType(BaseFile), myObject, Me)
        ' AddcppCommand is called only after every BaseFile field has been copied from myObject.
        AddcppCommand()
    End Sub
End Class

Partial Public Class BoardFile
    ''' <summary>
    ''' コピーコンストラクタ
    ''' </summary>
    ''' <param name="myObject">コピー元</param>
    Protected Sub New(ByRef myObject As BoardFile)
        MyBase.New(myObject)
        FileCopyUtility.CopyFields(GetType(BoardFile), myObject, Me)
        AddcppCommand()
    End Sub
End Class

Partial Public Class ComponentFile
    ''' <summary>
    ''' コピーコンストラクタ
    ''' </summary>
    ''' <param name="myObject">コピー元</param>
    Protected Sub New(ByRef myObject As ComponentFile)
        MyBase.New(myObject)
        ' Unlike BaseFile and BoardFile, this constructor copies only _loadState, by direct
        ' assignment and without reflection.
        _loadState = myObject._loadState
    End Sub
End Class

''' <summary>
''' コピーコンストラクタの下請け
''' </summary>
Friend Module FileCopyUtility
    ''' <summary>
    ''' myType で宣言されたフィールドを写す。配列と ICloneable のフィールドは複製を写す
    ''' </summary>
    Friend Sub CopyFields(ByVal myType As Type, ByVal fromObject As Object, ByVal toObject As Object)
        ' Instance, Public, NonPublic and DeclaredOnly together select every instance field
        ' declared on myType itself, including private ones, but no inherited fields.
        For Each field As Reflection.FieldInfo In myType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public _
                                                                   Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly)
            Dim value As Object = field.GetValue(fromObject)
            ' Arrays implement ICloneable, so an array field gets its own shallow copy whose
            ' elements are still shared. String is excluded because it is immutable. Any other
            ' reference value is shared between both objects.
            If TypeOf value Is ICloneable AndAlso Not TypeOf value Is String Then value = CType(value, ICloneable).Clone()
            ' A structure field is boxed by GetValue, so the target receives a copy of it by
            ' value.
            field.SetValue(toObject, value)
        Next
    End Sub
End Module
End Namespace
