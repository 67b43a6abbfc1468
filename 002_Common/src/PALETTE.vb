' Holds a 16-entry colour table as four parallel Short arrays; Initialize must run first, since it
' allocates each array with upper bound 15.
Option Strict Off
Option Explicit On 
''-----------------------------------------
''KS-K-B2000 P-24,25 色数
Public Structure PALETTE '色数
  Implements IFixedArrayInterface
	<VBFixedArray(15)> Dim R() As Short	  '赤
	<VBFixedArray(15)> Dim G() As Short	  '緑
	<VBFixedArray(15)> Dim B() As Short	  '青
	<VBFixedArray(15)> Dim D() As Short	  'ダミー
  Public Sub Initialize() Implements IFixedArrayInterface.Initialize
    ReDim R(15)
    ReDim G(15)
    ReDim B(15)
    ReDim D(15)
  End Sub
End Structure
