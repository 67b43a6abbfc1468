Namespace [Enum]

End Namespace
