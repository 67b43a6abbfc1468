' Stand-in for Microsoft.VisualBasic.PowerPacks, which is not on this machine.
Namespace Microsoft.VisualBasic.PowerPacks
End Namespace
