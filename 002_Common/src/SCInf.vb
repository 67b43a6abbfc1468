' Pairs a signal name with a colour value and compares entries by name. Clone builds a new
' instance and copies both fields into it. CompareTo passes both names and the number 31 to
' StringUtility.CompareName.
Option Strict Off
Option Explicit On 
Public Module SCInf_MODULE
''----------------------------------------
''KS-B2110-S05
Public Structure SCInf
  Implements IPrimitiveData
  Dim SIG As String
  Dim col As Integer
  Public Sub Initialize() Implements IPrimitiveData.Initialize
    SIG = ""
    col = 0
  End Sub
  Public Sub InitializeControlData() Implements IPrimitiveData.InitializeControlData
    Initialize()
  End Sub
  Public Function SIG_GetLength() As Integer
    ' Reads SIG.Length, so SIG must already be set, e.g. by Initialize; if SIG is Nothing this
    ' throws NullReferenceException.
    Return SIG.Length
  End Function

  Public Function Clone() As Object Implements System.ICloneable.Clone
    Dim tmp As SCInf
    tmp = New SCInf
    tmp.Initialize()
    tmp.SIG = SIG
    tmp.col = col
    Return tmp
  End Function
  Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
    Return StringUtility.CompareName(SIG, obj.SIG, 31)
  End Function
  Public Sub SetParam(ByVal ParamArray Param As Object()) Implements IPrimitiveData.SetParam
  End Sub
End Structure

End Module
