' Holds one pin entry of three strings. Their VBFixedString widths of 40, 20 and 10 apply when the
' record goes through VB file I/O. The constructor and the three Change methods assign values as
' given, without padding or cutting.
Option Strict Off
Option Explicit On 
Imports System.Runtime.InteropServices
<StructLayout(LayoutKind.Sequential)> Public Structure PINLIST
    Implements IFixedArrayInterface
  <VBFixedString(40)> Dim Sig As String
  <VBFixedString(20)> Dim Ref As String
  <VBFixedString(10)> Dim Tan As String
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize

    End Sub
    Public Sub SigChange(ByVal _sig As String)
        Sig = _sig
    End Sub
    Public Sub RefChange(ByVal _ref As String)
        Ref = _ref
    End Sub
    Public Sub TanChange(ByVal _tan As String)
        Tan = _tan
    End Sub
    Public Sub New(ByVal _sig As String, ByVal _ref As String, ByVal _tan As String)
        Sig = _sig
        Ref = _ref
        Tan = _tan
    End Sub
End Structure
