' Stand-in for Microsoft.VisualBasic.Compatibility (VB6 compatibility library), which is not on this machine.
Namespace Microsoft.VisualBasic.Compatibility.VB6
End Namespace
