' Declares NETCOLOR, a packed record of an Integer col and a 31-byte fixed string field SIG, and
' SIGCOLOR, which groups col, crec and an array of RecTbl. NETCOLOR's two initializers both reset
' it to zero and empty, Clone returns a new boxed record, and CompareTo orders records by SIG
' through StringUtility.CompareName.
Option Strict Off
Option Explicit On

Imports System
Imports System.Drawing

Public Module NETCOLOR_MODULE
	
	Private Const SIG_Size As Integer = 31
	''' <summary>
	''' Size 35 is col's 4 bytes plus SIG's 31, and Pack 1 keeps any padding out from between them.
	''' </summary>
	<System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, Pack:=1, Size:=35)> Public Structure NETCOLOR
		Implements IPrimitiveData
		
		Public col As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=SIG_Size)> <VBFixedString(SIG_Size)> Public SIG As String

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
			col = 0
			SIG = ""
		End Sub
        Public Sub InitializeControlData() Implements IHasControlData.InitializeControlData
            col = 0
            SIG = ""
        End Sub
        Public Function SIG_GetLength() As Integer
            Return SIG_Size
        End Function

        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim data As New NETCOLOR()
            data.Initialize()
            data.col = col
            data.SIG = SIG.Clone()
            Return data
        End Function

        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            ' obj.SIG is resolved at run time under Option Strict Off, so obj must expose a SIG
            ' member.
            Return StringUtility.CompareName(SIG, obj.SIG, SIG_GetLength())
        End Function

        Public Sub SetParam(ByVal ParamArray Param() As Object) Implements IPrimitiveData.SetParam
        End Sub
    End Structure
    Public Structure SIGCOLOR
        Dim col As Integer
        Dim crec As Integer
        Dim rp As RecTbl()
	End Structure        
End Module
