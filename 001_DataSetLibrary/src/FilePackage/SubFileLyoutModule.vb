' Shortcut functions returning the CustomSections and CommandData held in the DataSet singleton's
' SystemValues.
Imports Common

Namespace FilePackage
    Public Module SubFileLyoutModule
        Public Function Config() As CustomSections
            Return DataSet.Instance().SystemValues.Config
        End Function

        Public Function KeyConfig() As CommandData
            Return DataSet.Instance().SystemValues.Action
        End Function
    End Module

End Namespace
