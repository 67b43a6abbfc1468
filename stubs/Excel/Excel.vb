' Stand-in for Excel's interop assembly: Excel is a host program and is not rebuilt here.
Namespace Microsoft.Office.Interop.Excel
End Namespace
