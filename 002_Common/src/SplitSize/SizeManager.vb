Namespace SplitSize

End Namespace
