' Declares the form's controls as WithEvents fields and supplies two integer tables, RinTbl0 and
' RinTbl1. Callers read and write these tables as two-index grids, but the values are stored in
' flat arrays. Both properties turn a pair (N, R) into the single offset N * 7 + R, so each N owns
' a row of seven slots. ReDimRinTbl0 sizes the array behind RinTbl0, and every offset the property
' computes has to fall inside that size.
Imports ClsLibBASIC
Imports ClsLibBASIC.BASEC
Imports BASEC = ClsLibBASIC.BASEC
Imports ClsLibBASIC.BSYSC
Imports BSYSC = ClsLibBASIC.BSYSC
Imports ClsLibBASIC.BFILEC
Imports Microsoft.Office.Interop


Partial Friend Class GBER_PRC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declaring controls WithEvents lets Handles clauses in the class bind to their events, and
    ''' assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Public WithEvents DCode_READ As System.Windows.Forms.Button
    Friend WithEvents DO_ING As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' The _MIR_SW_ labels are numbered 0 to 9, and so are the _MIR_XY_ labels below. Both groups
    ''' are declared out of numeric order, with index 1 last, so find a label by its name rather
    ''' than its position.
    ''' </summary>
    Public WithEvents _MIR_SW_0 As System.Windows.Forms.Label
    Public WithEvents _MIR_SW_2 As System.Windows.Forms.Label
    Public WithEvents _MIR_SW_3 As System.Windows.Forms.Label
    Public WithEvents _MIR_SW_4 As System.Windows.Forms.Label
    Public WithEvents _MIR_SW_5 As System.Windows.Forms.Label
    Public WithEvents _MIR_SW_6 As System.Windows.Forms.Label
    Public WithEvents _MIR_SW_7 As System.Windows.Forms.Label
    Public WithEvents _MIR_SW_8 As System.Windows.Forms.Label
    Public WithEvents _MIR_SW_9 As System.Windows.Forms.Label
    Public WithEvents _MIR_SW_1 As System.Windows.Forms.Label
    Public WithEvents _MIR_XY_0 As System.Windows.Forms.Label
    Public WithEvents _MIR_XY_2 As System.Windows.Forms.Label
    Public WithEvents _MIR_XY_3 As System.Windows.Forms.Label
    Public WithEvents _MIR_XY_4 As System.Windows.Forms.Label
    Public WithEvents _MIR_XY_5 As System.Windows.Forms.Label
    Public WithEvents _MIR_XY_6 As System.Windows.Forms.Label
    Public WithEvents _MIR_XY_7 As System.Windows.Forms.Label
    Public WithEvents _MIR_XY_8 As System.Windows.Forms.Label
    Public WithEvents _MIR_XY_9 As System.Windows.Forms.Label
    Public WithEvents _MIR_XY_1 As System.Windows.Forms.Label
    Friend WithEvents MIR_JIKU As System.Windows.Forms.ListBox
    Friend WithEvents Txt0 As System.Windows.Forms.TextBox
    Public WithEvents ING_FIL As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents lblFolder As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents File_EXT As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Cmd_EXT_0 As System.Windows.Forms.Button
    Friend WithEvents Cmd_EXT_3 As System.Windows.Forms.Button
    Friend WithEvents Cmd_EXT_2 As System.Windows.Forms.Button
    Friend WithEvents Cmd_EXT_1 As System.Windows.Forms.Button
    Friend WithEvents Cmd_EXT_5 As System.Windows.Forms.Button
    Friend WithEvents Cmd_EXT_4 As System.Windows.Forms.Button
    Friend WithEvents Cmd_EXT_6 As System.Windows.Forms.Button
    Friend WithEvents File_EXT2 As System.Windows.Forms.GroupBox
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Label021 As System.Windows.Forms.Label
    Friend WithEvents Label018 As System.Windows.Forms.Label
    Friend WithEvents Label017 As System.Windows.Forms.Label
    Friend WithEvents Txt11 As System.Windows.Forms.TextBox
    Friend WithEvents Txt12 As System.Windows.Forms.TextBox
    Friend WithEvents Txt13 As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Cmd_EXT_8 As System.Windows.Forms.Button
    Friend WithEvents Cmd_EXT_7 As System.Windows.Forms.Button
    Friend WithEvents CAP_SW As System.Windows.Forms.CheckBox
    Friend WithEvents Auto_LAY As System.Windows.Forms.CheckBox
    Friend WithEvents CMD_Chenge As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RinW_SW1 As System.Windows.Forms.RadioButton
    Friend WithEvents RinW_SW0 As System.Windows.Forms.RadioButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ComboBox

	''' <summary>
	''' Row-major mapping with a fixed row width of seven: for N = 2 and R = 3 the offset is 2 * 7 +
	''' 3 = 17. An R of seven or more lands in the next row's slots.
	''' </summary>
	Private Property RinTbl0(N As Integer, R As Integer) As Integer
		Get
			Return _RinTbl0(N * 7 + R)
		End Get
		Set(value As Integer)
			_RinTbl0(N * 7 + R) = value
		End Set
	End Property
	''' <summary>
	''' ReDim takes an upper bound, so the array gets (N + 1) * (R + 1) + 1 elements. With N = 3 and
	''' R = 6 the bound is 28, which covers the last cell at 3 * 7 + 6 = 27. With Preserve set,
	''' existing values keep their flat offsets; without it, every element resets to zero.
	''' </summary>
	Private Sub ReDimRinTbl0([Preserve] As Boolean, N As Integer, R As Integer)
		If [Preserve] = True Then
			ReDim Preserve _RinTbl0((N + 1) * (R + 1))
		Else
			ReDim _RinTbl0((N + 1) * (R + 1))
		End If
	End Sub

	''' <summary>
	''' Uses the same seven-wide layout as RinTbl0, so a given (N, R) pair maps to the same offset
	''' in its own array.
	''' </summary>
	Private Property RinTbl1(N As Integer, R As Integer) As Integer
		Get
			Return _RinTbl1(N * 7 + R)
		End Get
		Set(value As Integer)
			_RinTbl1(N * 7 + R) = value
		End Set
	End Property
End Class
