' Declares an empty Adress class in the FilePackage namespace, with no members.
Namespace FilePackage
Public Class Adress

End Class
End Namespace
