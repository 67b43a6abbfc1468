' Holds a set of editable settings as properties and moves them to and from the program's shared
' globals and configuration objects. Load copies SYS_COM, SYS_PARA, PCB_DIR, C_DISP_SORT, MGRIP
' and the MIF.Config sections into the backing fields, and Save writes the fields back the other
' way. Flags are stored as integers, and several are inverted: GridDraw and DispSplash are true
' when the stored value is 0. Four size settings are held as indexes into FileLyoutModule lookup
' arrays rather than as sizes. Call Load before reading the properties, since the fields otherwise
' keep their type defaults.
Imports System.Windows.Forms
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports MIF = DataSetLibrary.FilePackage.SubFileLyoutModule
Imports Common.PathUtility
Imports Common.FileUtility

Public Class Class_OptionData

#Region "旧　フルパス"

    Property Owner As String
    Property GridDraw As Boolean
    Property Hatching As Integer
    Property GridUnderLimit As Integer
    Property BackupSpan As Integer
    Property SuctionArea As Integer
    Property TimeOut As Integer
    Property PcbDir As String

    Property SelColor As Integer
    Property DispSplash As Boolean
    Property DrawMode As Integer
    Property BlinkSpan As Integer

    Property CLaySort As Boolean
    Property NetworkOpen As Boolean

    Property Factory As Integer
	Property ReSelect As Boolean
	
	Property GripButton As String

#End Region
	
#Region "旧　サブフォルダ"
	Property MiniDisp As Integer
	Property CenterZoom As Boolean
	Property ZoomMagni As Double
	Property LandDisp As Integer
	Property LineDisp As Integer
	Property HoleDisp As Integer
	Property RefType As Integer
	Property RefSize As Integer
	Property CocType As Integer
	Property CocSize As Integer
	Property PinName As Integer
	Property PinSize As Integer
	Property VGDisp As Integer
	Property NCDisp As Integer
	Property PSDisp As Integer
	Property MrkSize As Integer
	Property Suction As Integer
	Property ROffTyp As Integer
	Property ROffLen As Double
	Property GSelStyle As Integer

	Property DSigCol As Integer
	Property DSigPic As Integer

	Private _ScrlBtn As Integer
	''' <summary>
	''' Backed by _ScrlBtn, which Save and Load read and write directly instead of going through
	''' this property.
	''' </summary>
	Property SCLBTN As Integer
		Get
			Return _ScrlBtn
		End Get
		Set(value As Integer)
			_ScrlBtn = value
		End Set
	End Property

	Property PartPath As String
	Property PTNMode As Integer

	Property OAsist As Boolean
	Property Cortana As Boolean

	Property PartCCW As Integer

    ' 2020/02/07 軽量保存用 START
    Private _BUPath As String
    Property BackUpPath As String
        Get
            Return _BUPath
        End Get
        Set(value As String)
            _BUPath = value
        End Set
    End Property
    ' 2020/02/07 軽量保存用 END

#End Region


    ''' <summary>
    ''' Writes each field back to the globals and config. DataSet.Instance.Par.Save runs after the
    ''' sub-folder values, so the View, OPEN_ASIST, USE_CORTANA and BackUp2nd values are assigned
    ''' only after that save call.
    ''' </summary>
    Sub Save()
        SYS_COM(0) = _Owner
        ' True is stored as 0 and False as 1; Load reverses this with SYS_PARA(0) = 0.
        SYS_PARA(0) = IIf(_GridDraw, 0, 1)
        SYS_PARA(2) = _Hatching
        SYS_PARA(3) = _GridUnderLimit
        SYS_PARA(4) = _BackupSpan
        SYS_PARA(5) = _SuctionArea
        SYS_PARA(6) = _TimeOut

        'フォルダ存在確認
        Dim dirPath As String = Microsoft.VisualBasic.Trim(Me._PcbDir)
        ' A blank or whitespace-only folder falls back to the current PCB_DIR.
        If dirPath = "" Then dirPath = PCB_DIR
        ' A path containing a double backslash only triggers a message while network opening is
        ' off; the path itself is kept.
        If InStr(1, dirPath, "\\") > 0 And Not _NetworkOpen = True Then   'ネットワークフォルダ
            MsgBox(Common.UpgradeUtility.ResourcesGetString(8644), , Common.UpgradeUtility.ResourcesGetString(1562))
        End If
        ' When InnerFiles returns Nothing for the folder, the previous PCB_DIR is used instead.
        If InnerFiles(dirPath, "*.*") Is Nothing Then dirPath = PCB_DIR

		' FileInfo.FullName turns a relative path into an absolute one, resolved against the
		' current directory, before it is stored in both places.
		Dim dirinfo As New System.IO.FileInfo(dirPath)
		dirPath = dirinfo.FullName
        MIF.Config.Custom.PCB_DIR = dirPath
		PCB_DIR = dirPath
		SYS_PARA(7) = _SelColor
        SYS_PARA(8) = IIf(_DispSplash, 0, 1)

		SYS_PARA(10) = _DrawMode
		SYS_PARA(11) = _BlinkSpan

        C_DISP_SORT = IIf(_CLaySort, 0S, 1S)
        MIF.Config.Custom.GET_NET_PCB = IIf(_NetworkOpen, 1, 0)
		' The factory index is written back only for this license combination. Load always reads
		' it through GetIndex.
		If License.MODELNO = 8 And (License.MODELDL = 9 Or License.fExperience > 0) Then

			SYS_PARA3 = DataSetLibrary.DataSet.Instance.HpgValues.GetNo(_Factory)
			MIRACLE_1.orderView()

		End If

        MIF.Config.Custom.RE_SEL = IIf(_ReSelect, 1, 0)

        ' Enum.Parse is case-sensitive and throws if _GripButton is not a MouseButtons member
        ' name. Load fills it with GetName, so values that have been through Load parse back.
        MGRIP = [Enum].Parse(GetType(MouseButtons), _GripButton)

#Region "サブフォルダ"
		MIF.Config.Custom.CenterZoom = IIf(_CenterZoom, 1, 0)
		MIF.Config.Custom.WheelValue = _ZoomMagni

        MIF.Config.SysVal.LAND_DISP = _LandDisp
		MIF.Config.SysVal.LINE_DISP = _LineDisp
		MIF.Config.SysVal.HOLE_DISP = _HoleDisp
		MIF.Config.SysVal.REF_TYPE = _RefType
		' _RefSize is an index into the lookup array. For example, index 2 stores
		' FileLyoutModule.RefSize(2), and an index outside the array throws
		' IndexOutOfRangeException.
		MIF.Config.SysVal.REF_SIZE = FileLyoutModule.RefSize(_RefSize)
		MIF.Config.SysVal.COC_TYPE = _CocType
		MIF.Config.SysVal.COC_SIZE = FileLyoutModule.CocSize(_CocSize)
        MIF.Config.SysVal.PIN_NAME = _PinName
        MIF.Config.SysVal.PIN_SIZE = FileLyoutModule.PinSize(_PinSize)
        MIF.Config.SysVal.VG_DISP = _VGDisp
        MIF.Config.SysVal.NC_DISP = _NCDisp
        MIF.Config.SysVal.PS_DISP = _PSDisp
        MIF.Config.SysVal.MARK_SIZE = FileLyoutModule.MrkSize(_MrkSize)
        MIF.Config.SysVal.SUCTION = _Suction
        MIF.Config.SysVal.rOffType = _ROffTyp
        MIF.Config.SysVal.rOffLen = _ROffLen
        MIF.Config.SysVal.GridSelStyle = _GSelStyle


        MIF.Config.Custom.SCRLBTN = _ScrlBtn

        MIF.Config.Custom.PARTPATH = _PartPath
		MIF.Config.Custom.PTNMODE = _PTNMode

		MIF.Config.SysVal.DispMiniWindow = _MiniDisp

        DataSetLibrary.DataSet.Instance.Par.Save()
#End Region

        MIF.Config.View.SigCol = _DSigCol
		MIF.Config.View.SigPic = _DSigPic
		MIF.Config.View.PartCCW = _PartCCW
        MIF.Config.SysVal.OPEN_ASIST = IIf(_OAsist, 1, 0)
        MIF.Config.SysVal.USE_CORTANA = IIf(_Cortana, 1, 0)

        MIF.Config.SysVal.BackUp2nd = _BUPath


    End Sub

    ''' <summary>
    ''' The reverse of Save: it fills each backing field from the globals and config.
    ''' </summary>
    Sub Load()
        _Owner = SYS_COM(0)
        _GridDraw = (SYS_PARA(0) = 0)
        _Hatching = SYS_PARA(2)
        _GridUnderLimit = SYS_PARA(3)
        _BackupSpan = SYS_PARA(4)
        _SuctionArea = SYS_PARA(5)
        _TimeOut = SYS_PARA(6)
		_PcbDir = PCB_DIR

        _SelColor = SYS_PARA(7)
        _DispSplash = (SYS_PARA(8) = 0)

        ' A stored draw mode of 0 is replaced by 1 in SYS_PARA itself, so Load also changes the
        ' global.
        If SYS_PARA(10) = 0 Then SYS_PARA(10) = 1
        _DrawMode = SYS_PARA(10)
        _BlinkSpan = SYS_PARA(11)


        _CLaySort = (C_DISP_SORT = 0)
        _Factory = DataSetLibrary.DataSet.Instance.HpgValues.GetIndex(SYS_PARA3)
        _NetworkOpen = (MIF.Config.Custom.GET_NET_PCB <> 0)
        _ReSelect = (MIF.Config.Custom.RE_SEL <> 0)
        ' GetName returns Nothing when MGRIP matches no single MouseButtons member.
        _GripButton = [Enum].GetName(GetType(MouseButtons), MGRIP)

#Region "サブフォルダ"
		_CenterZoom = (MIF.Config.Custom.CenterZoom <> 0)
		_ZoomMagni = MIF.Config.Custom.WheelValue

        _LandDisp = MIF.Config.SysVal.LAND_DISP
		_LineDisp = MIF.Config.SysVal.LINE_DISP
		_HoleDisp = MIF.Config.SysVal.HOLE_DISP
        _RefType = MIF.Config.SysVal.REF_TYPE
        ' Array.IndexOf needs an exact match after the CSng conversion and gives -1 when there is
        ' none. Mark size uses a tolerance instead.
        _RefSize = Array.IndexOf(FileLyoutModule.RefSize, CSng(MIF.Config.SysVal.REF_SIZE))
        _CocType = MIF.Config.SysVal.COC_TYPE
        _CocSize = Array.IndexOf(FileLyoutModule.CocSize, CSng(MIF.Config.SysVal.COC_SIZE))
        ' CInt(True) is -1 in Visual Basic, so these fields hold -1 or 0, and Save writes that
        ' value back unchanged.
        _PinName = CInt(MIF.Config.SysVal.PIN_NAME <> 0)
        _PinSize = Array.IndexOf(FileLyoutModule.PinSize, CShort(MIF.Config.SysVal.PIN_SIZE))
        _VGDisp = CInt(MIF.Config.SysVal.VG_DISP <> 0)
        _NCDisp = CInt(MIF.Config.SysVal.NC_DISP <> 0)
        _PSDisp = CInt(MIF.Config.SysVal.PS_DISP <> 0)
        _MrkSize = MarkIndexOf(FileLyoutModule.MrkSize, CSng(MIF.Config.SysVal.MARK_SIZE))
        _Suction = CInt(MIF.Config.SysVal.SUCTION <> 0)
        _ROffTyp = MIF.Config.SysVal.rOffType
        _ROffLen = MIF.Config.SysVal.rOffLen
		_GSelStyle = MIF.Config.SysVal.GridSelStyle

		_ScrlBtn = MIF.Config.Custom.SCRLBTN
		_PartPath = MIF.Config.Custom.PARTPATH
		_PTNMode = MIF.Config.Custom.PTNMODE

		_MiniDisp = MIF.Config.SysVal.DispMiniWindow
#End Region

		_DSigCol = MIF.Config.View.SigCol
		_DSigPic = MIF.Config.View.SigPic
		_PartCCW = MIF.Config.View.PartCCW
		' Only a stored value of exactly 1 counts as True here, while other flags treat any
		' nonzero value as True.
		_OAsist = IIf(MIF.Config.SysVal.OPEN_ASIST = 1, True, False)
        _Cortana = IIf(MIF.Config.SysVal.USE_CORTANA = 1, True, False)

        _BUPath = MIF.Config.SysVal.BackUp2nd

    End Sub

    ''' <summary>
    ''' Returns the first index whose entry lies within 0.001 of size, or -1 when none does. For
    ''' example, a size of 0.5004 matches an entry of 0.5, since the difference is 0.0004.
    ''' </summary>
    Private Function MarkIndexOf(ByVal lst() As Single, ByVal size As Double) As Integer
		For i As Integer = 0 To lst.Count - 1
			If Math.Abs(lst(i) - size) < 0.001 Then
				Return i
			End If
		Next
		Return -1
	End Function

End Class
