' Saves a ParameterValFile's settings to an XML file beside it, whose extension is changed to
' VAL_xml, and reads them back. SetXML builds a PARAMERTER root with a GENERAL section and a
' PATTERN section. Each section is a flat list of Data elements, and each Data element holds a
' Name and a Value. Depending on SaveType, each section is either rebuilt from the object in
' memory or copied unchanged from the file already on disk. GetXML loads the file and walks the
' GENERAL entries in document order, applying each one to the object by name; many values are
' clamped or forced by the licensed model number. Several entries depend on ones written before
' them: NetVisible before the net references, GridVisible before GridX and GridY, sdispb before
' sdispl, and fontseto before fontsetn. Option Compare Text makes every name comparison
' case-insensitive, so reader names such as "LandDrc" or "ChrAng0" still match the writer's
' "LandDRC" or "chrang0".
Option Compare Text
Imports System.Xml.Linq
Imports Common
Imports Common.StringUtility
Imports Common.Declare_Nclstd
Imports Common.SYSPARADataSet
Imports Common.TFDATA_MODULE
Imports Common.TFIndex
Imports Common.FONTNAME_MODULE
Imports Common.S_TBL_MODULE
Imports Common.A_TBL_MODULE
Imports Common.Structures_MODULE
Imports DataSetLibrary.BoadFileModule
Imports DataSetLibrary.FileLyoutModule
Imports DataSetLibrary.FilePackage
Namespace FilePackage
    ''' <summary>
    ''' Keeps no fields of its own. Each method works only on the ParameterValFile it is given and
    ''' on the file path derived from that object's Name.
    ''' </summary>
    Friend Class ParameterValXMLBuilder

#Region "パラメータVALの書き出し"

        ''' <summary>
        ''' SaveType chooses which section is regenerated. With -1, both sections are rebuilt from
        ''' myFile. With 0, GENERAL is rebuilt and PATTERN is copied from the existing file. With 1,
        ''' GENERAL is copied and PATTERN is rebuilt. A copied section comes out empty when no file
        ''' exists yet.
        ''' </summary>
        Public Sub SetXML(ByRef myFile As ParameterValFile, ByVal SaveType As Short)
            Dim Path As String
            Dim xDoc As XDocument
            Dim GeneralData As XElement
            Dim PatternData As XElement
            ' The same ChangeExtention call with "VAL_xml" appears in GetXMLPattern, GetXMLGeneral
            ' and GetXML. All four must derive the same path, or a partial save or a load reads a
            ' different file from the one written.
            Path = FileUtility.ChangeExtention(myFile.Name, "VAL_xml")

            Dim mynamespace As XNamespace = XNamespace.Get("")
            Dim ParamerterName As XName = mynamespace.GetName("PARAMERTER")
            Dim GeneralName As XName = mynamespace.GetName("GENERAL")
            Dim PatternName As XName = mynamespace.GetName("PATTERN")

            ' These empty wrappers are the fallback. If SaveType is anything other than -1, 0 or
            ' 1, neither is replaced, and the saved file contains empty GENERAL and PATTERN
            ' elements.
            GeneralData = New XElement("GENERAL_DATA")
            PatternData = New XElement("PATTERN_DATA")
            Select Case SaveType
                Case -1
                    GeneralData = CreateXMLGeneral(myFile)
                    PatternData = CreateXMLPattern(myFile)
                Case 0
                    GeneralData = CreateXMLGeneral(myFile)
                    ' The Get helpers read the old file inside this Select, before xDoc.Save below
                    ' overwrites it. Moving the save earlier would make the copied section come
                    ' from the new, partly built file.
                    PatternData = GetXMLPattern(myFile)
                Case 1
                    GeneralData = GetXMLGeneral(myFile)
                    PatternData = CreateXMLPattern(myFile)
            End Select

            xDoc = New XDocument(New XDeclaration("1.0", Nothing, Nothing))
            ' Only the children of the wrappers are copied, so the names GENERAL_DATA and
            ' PATTERN_DATA never reach the file. The result looks like PARAMERTER > GENERAL >
            ' Data(Name, Value)... and PARAMERTER > PATTERN > Data(Name, Value)....
            xDoc.Add(
            New XElement(ParamerterName, _
            New XElement(GeneralName, _
                (From el In GeneralData.Elements Select CType(el, XElement)) _
                ), _
            New XElement(PatternName, _
                (From el In PatternData.Elements Select CType(el, XElement)) _
                ) _
            )
            )
            ' Save replaces any existing file at Path with the new document.
            xDoc.Save(Path)
        End Sub

        ''' <summary>
        ''' Builds the PATTERN entries. StackCode and DCode are written again here, so they appear
        ''' in both sections.
        ''' </summary>
        Private Function CreateXMLPattern(ByRef myFile As ParameterValFile) As XElement
            Dim PatternData As XElement
            PatternData = New XElement("PATTERN_DATA")
            PatternData.Add(CreateXMLData("StackCode", myFile._stack_cd))
            PatternData.Add(CreateXMLData("DCode", myFile._D_code))

            PatternData.Add(CreateXMLData("AdjustMode", myFile.GetHosei))
            PatternData.Add(CreateXMLData("CurrentLayer", myFile._CUR_SOU_NO))
            PatternData.Add(CreateXMLData("PairLayer", myFile._PER_SOU_NO))

            ' Only slots 2, 1 and 4 of _Pat_Win are saved, in that order, under separate names.
            PatternData.Add(CreateXMLData("MainWindowVisible", myFile._Pat_Win(2)))
            PatternData.Add(CreateXMLData("PhLayWindowVisible", myFile._Pat_Win(1)))
            PatternData.Add(CreateXMLData("MeanderWindowVisible", myFile._Pat_Win(4)))

            PatternData.Add(CreateXMLData("ViaLock", myFile.GetViaLock))
            PatternData.Add(CreateXMLData("InnerMode", myFile.GetInnerMode))
            Return PatternData
        End Function
        ''' <summary>
        ''' The order of the Add calls below is the order of entries in the file. GetXML depends on
        ''' that order wherever one entry is applied only when an earlier entry set a mode.
        ''' </summary>
        Private Function CreateXMLGeneral(ByRef myFile As ParameterValFile) As XElement
            Dim GeneralData As XElement
            Dim i As Integer
            Dim data As String
            Dim j As Integer

            Dim B_Dfld As Common.Structures_MODULE.DataFld
            B_Dfld = New Common.Structures_MODULE.DataFld

            ' Fetches the record at index _NET_PREC(0).bsr into the scratch field B_Dfld, so that
            ' NetReference saves the record's Cno text rather than its index. GetXML later
            ' searches the records for that text. B_Dfld is reused for the area references below.
            Call Common.Declare_Nclstd.GETFIELD_TFDT(TF_DT(myFile._NET_PREC(0).bsr), B_Dfld)

            GeneralData = New XElement("GENERAL_DATA")
            GeneralData.Add(CreateXMLData("StackCode", myFile._stack_cd))
            GeneralData.Add(CreateXMLData("DCode", myFile._D_code))
            GeneralData.Add(CreateXMLData("DRCMode", myFile.GetDrc))
            GeneralData.Add(CreateXMLData("ErrorMode", myFile.GetRDrcErr))
            GeneralData.Add(CreateXMLData("ThruMode", myFile.GetThru))
            GeneralData.Add(CreateXMLData("NegaMen", myFile.GetNega))
            GeneralData.Add(CreateXMLData("PusherMode", myFile.GetPusher))
            GeneralData.Add(CreateXMLData("NetVisible", myFile._NET_DSP))

            GeneralData.Add(CreateXMLData("NetReference", GetStr(B_Dfld.Cno)))
            GeneralData.Add(CreateXMLData("NetSignal", myFile._NET_SIG))
            ' The count is written before the references. Each reference gets its index appended
            ' to the name, such as AreaNetsReference0 and AreaNetsReference1. With a count of 0,
            ' no reference entries are written.
            GeneralData.Add(CreateXMLData("AreaNetCount", myFile._NET_AREC_C))
            For i = 0 To myFile._NET_AREC_C - 1
                Call Common.Declare_Nclstd.GETFIELD_TFDT(TF_DT(myFile._NET_AREC(i).bsr), B_Dfld)
                GeneralData.Add(CreateXMLData("AreaNetsReference" & i, GetStr(B_Dfld.Cno)))
            Next
            GeneralData.Add(CreateXMLData("VGVisible", myFile._NET_VGDSP))
            GeneralData.Add(CreateXMLData("NCVisible", myFile._NET_NCDSP))
            GeneralData.Add(CreateXMLData("PSVisible", myFile._NET_PSDSP))
            GeneralData.Add(CreateXMLData("VGNetVisible", myFile._NET_VG_SW))
            GeneralData.Add(CreateXMLData("VGNetVisible2", myFile._NET_VG_SW2))
            GeneralData.Add(CreateXMLData("MinimumNetMode", myFile._NET_MIN_SW))
            GeneralData.Add(CreateXMLData("BlinkNetMode", myFile._NET_BLINK_SW))

            GeneralData.Add(CreateXMLData("DisplayGroup", myFile._DisGNo))
            GeneralData.Add(CreateXMLData("GridSelect", myFile._GRID_SELECT))
            GeneralData.Add(CreateXMLData("GridVisible", myFile._GRID_D_SW))
            GeneralData.Add(CreateXMLData("GridX", myFile._GX))
            GeneralData.Add(CreateXMLData("GridY", myFile._GY))


            GeneralData.Add(CreateXMLData("Absorption", myFile._KYUSYU_SW))
            GeneralData.Add(CreateXMLData("TemporaryOrigin", myFile._KGENTEN_SW))

            GeneralData.Add(CreateXMLData("DisplayWidth", myFile._haba_sw))

            GeneralData.Add(CreateXMLData("SelectLayer", myFile._SelLNo))
            GeneralData.Add(CreateXMLData("TopLayer", myFile._TopLNo))
            GeneralData.Add(CreateXMLData("Cursor", myFile._curtype))
            GeneralData.Add(CreateXMLData("LandDRC", myFile._LandDRC))

            ' These flags are written as 1 or 0 because GetXML treats Hatch and Nega as on only
            ' when the value equals exactly 1.
            GeneralData.Add(CreateXMLData("Hatch", IIf(HatSW, 1, 0)))
            GeneralData.Add(CreateXMLData("Nega", IIf(NegaSW, 1, 0)))

            GeneralData.Add(CreateXMLData("AutoIncoming", myFile.GetAutoCon))

            GeneralData.Add(CreateXMLData("LayoutDRC", IIf(drcLayout, 1, 0)))
            GeneralData.Add(CreateXMLData("HeightCheck", IIf(hgtLayout, 1, 0)))

            ' All eleven slots share one layout, which _clrChkINH and _flgChkINH below also
            ' follow. Slots 0/1 are layout T/B, 2/3 height T/B, 4/5 COC T/B, 6/7/8 pattern T/B/I
            ' and 9/10 via T/B.
            GeneralData.Add(CreateXMLData("TLayoutErrorLayer", myFile._layErrINH(0)))
            GeneralData.Add(CreateXMLData("BLayoutErrorLayer", myFile._layErrINH(1)))
            GeneralData.Add(CreateXMLData("THeightErrorLayer", myFile._layErrINH(2)))
            GeneralData.Add(CreateXMLData("BHeightErrorLayer", myFile._layErrINH(3)))
            GeneralData.Add(CreateXMLData("TCOCErrorLayer", myFile._layErrINH(4)))
            GeneralData.Add(CreateXMLData("BCOCErrorLayer", myFile._layErrINH(5)))
            GeneralData.Add(CreateXMLData("TPatternErrorLayer", myFile._layErrINH(6)))
            GeneralData.Add(CreateXMLData("BPatternErrorLayer", myFile._layErrINH(7)))
            GeneralData.Add(CreateXMLData("IPatternErrorLayer", myFile._layErrINH(8)))
            GeneralData.Add(CreateXMLData("TViaErrorLayer", myFile._layErrINH(9)))
            GeneralData.Add(CreateXMLData("BViaErrorLayer", myFile._layErrINH(10)))

            GeneralData.Add(CreateXMLData("TLayoutForbidClearance", myFile._clrChkINH(0)))
            GeneralData.Add(CreateXMLData("BLayoutForbidClearance", myFile._clrChkINH(1)))
            GeneralData.Add(CreateXMLData("THeightForbidClearance", myFile._clrChkINH(2)))
            GeneralData.Add(CreateXMLData("BHeightForbidClearance", myFile._clrChkINH(3)))
            ' A name may contain spaces or a hyphen, because it is stored as element text rather
            ' than used as an XML element name.
            GeneralData.Add(CreateXMLData("TCOC-COC Clearance", myFile._clrChkINH(4)))
            GeneralData.Add(CreateXMLData("BCOC-COC Clearance", myFile._clrChkINH(5)))
            GeneralData.Add(CreateXMLData("TPatternForbidClearance", myFile._clrChkINH(6)))
            GeneralData.Add(CreateXMLData("BPatternForbidClearance", myFile._clrChkINH(7)))
            GeneralData.Add(CreateXMLData("IPatternForbidClearance", myFile._clrChkINH(8)))
            GeneralData.Add(CreateXMLData("TViaForbidClearance", myFile._clrChkINH(9)))
            GeneralData.Add(CreateXMLData("BViaForbidClearance", myFile._clrChkINH(10)))

            GeneralData.Add(CreateXMLData("TLayoutExecFlag", myFile._flgChkINH(0)))
            GeneralData.Add(CreateXMLData("BLayoutExecFlag", myFile._flgChkINH(1)))
            GeneralData.Add(CreateXMLData("THeightExecFlag", myFile._flgChkINH(2)))
            GeneralData.Add(CreateXMLData("BHeightExecFlag", myFile._flgChkINH(3)))
            GeneralData.Add(CreateXMLData("TCOCExecFlag", myFile._flgChkINH(4)))
            GeneralData.Add(CreateXMLData("BCOCExecFlag", myFile._flgChkINH(5)))
            GeneralData.Add(CreateXMLData("TPatternExecFlag", myFile._flgChkINH(6)))
            GeneralData.Add(CreateXMLData("BPatternExecFlag", myFile._flgChkINH(7)))
            GeneralData.Add(CreateXMLData("IPatternExecFlag", myFile._flgChkINH(8)))
            GeneralData.Add(CreateXMLData("TViaExecFlag", myFile._flgChkINH(9)))
            GeneralData.Add(CreateXMLData("BViaExecFlag", myFile._flgChkINH(10)))

            GeneralData.Add(CreateXMLData("AreaDRC", myFile._dArDRC))
            GeneralData.Add(CreateXMLData("SamePotential", myFile.GetSamePT))


            GeneralData.Add(CreateXMLData("SignalColor", myFile._DSigCol))

            GeneralData.Add(CreateXMLData("Reference", myFile._REF_TYPE))
            GeneralData.Add(CreateXMLData("ReferenceSize", myFile._RefSZNo))
            GeneralData.Add(CreateXMLData("CocType", myFile._COC_TYPE))
            GeneralData.Add(CreateXMLData("CocSize", myFile._CocSZNo))
            GeneralData.Add(CreateXMLData("Tapertype", myFile._TP_TYPE))
            GeneralData.Add(CreateXMLData("PinName", myFile._DPinFlg))
            GeneralData.Add(CreateXMLData("PinNameSize", myFile._PinSZNo))
            GeneralData.Add(CreateXMLData("LandColor", myFile._DLndCol))
            GeneralData.Add(CreateXMLData("LineEdge", myFile._DLinEdg))

            GeneralData.Add(CreateXMLData("CutNo", myFile._CutNo))

            GeneralData.Add(CreateXMLData("HoleDis", myFile._DHolDis))

            GeneralData.Add(CreateXMLData("MultiMode", myFile.GetMultiMode))
            GeneralData.Add(CreateXMLData("MirrorCenter", myFile._MirrorCenter))
            GeneralData.Add(CreateXMLData("BundlePitch", myFile._bclr))
            GeneralData.Add(CreateXMLData("GridAdjust", myFile._bgrid))
            GeneralData.Add(CreateXMLData("ViaPosition", myFile._BundleVia))
            GeneralData.Add(CreateXMLData("MaxPitch", myFile._rPitch))
            GeneralData.Add(CreateXMLData("Kessen_Con", myFile._KSN_CON_FLG))

            GeneralData.Add(CreateXMLData("Zukei_Type0", myFile._ZUKEI_TYP(0)))
            GeneralData.Add(CreateXMLData("Zukei_Type1", myFile._ZUKEI_TYP(1)))
            GeneralData.Add(CreateXMLData("Zukei_Type2", myFile._ZUKEI_TYP(2)))
            GeneralData.Add(CreateXMLData("Zukei_Type3", myFile._ZUKEI_TYP(3)))
            GeneralData.Add(CreateXMLData("Zukei_Type4", myFile._ZUKEI_TYP(4)))
            GeneralData.Add(CreateXMLData("Zukei_Type5", myFile._ZUKEI_TYP(5)))
            GeneralData.Add(CreateXMLData("Zukei_Type6", myFile._ZUKEI_TYP(6)))
            GeneralData.Add(CreateXMLData("Zukei_Type7", myFile._ZUKEI_TYP(7)))
            GeneralData.Add(CreateXMLData("Zukei_Type8", myFile._ZUKEI_TYP(8)))
            GeneralData.Add(CreateXMLData("Zukei_Type9", myFile._ZUKEI_TYP(9)))
            GeneralData.Add(CreateXMLData("Zukei_Type10", myFile._ZUKEI_TYP(10)))
            GeneralData.Add(CreateXMLData("ConstructPT", IIf(ConstructPT, 1, 0)))

            ' Str puts a leading space before non-negative numbers; for example, 12 is written as
            ' " 12". Val skips that space on reading, so the number comes back the same.
            GeneralData.Add(CreateXMLData("moji_rendo", Str(myFile._MOJI_SZ(0))))
            GeneralData.Add(CreateXMLData("moji_raito", Str(myFile._MOJI_SZ(1))))
            GeneralData.Add(CreateXMLData("moji_h", Str(myFile._MOJI_SZ(2))))
            GeneralData.Add(CreateXMLData("moji_w", Str(myFile._MOJI_SZ(3))))
            GeneralData.Add(CreateXMLData("moji_interval", Str(myFile._MOJI_SZ(4))))
            GeneralData.Add(CreateXMLData("moji_angle", Str(myFile._MOJI_SZ(5))))
            GeneralData.Add(CreateXMLData("moji_dcode", Str(myFile._MOJI_SZ(6))))
            GeneralData.Add(CreateXMLData("moji_mirror", Str(myFile._MOJI_SZ(7))))
            GeneralData.Add(CreateXMLData("moji_inc", Str(myFile._MOJI_SZ(8))))
            GeneralData.Add(CreateXMLData("moji_ang", Str(myFile._MOJI_SZ(9))))
            GeneralData.Add(CreateXMLData("moji_yaji", Str(myFile._MOJI_SZ(10))))
            GeneralData.Add(CreateXMLData("moji_yajib", Str(myFile._MOJI_SZ(11))))

            GeneralData.Add(CreateXMLData("VGMarkSizeNo", myFile._MrkSZNo))
            GeneralData.Add(CreateXMLData("onecon", myFile._onecon))

            ' The four _chrang slots are named after the angles 0, 90, 180 and 270. GetXML gives
            ' each a default when a negative value is read.
            GeneralData.Add(CreateXMLData("chrang0", Str(myFile._chrang(0))))
            GeneralData.Add(CreateXMLData("chrang90", Str(myFile._chrang(1))))
            GeneralData.Add(CreateXMLData("chrang180", Str(myFile._chrang(2))))
            GeneralData.Add(CreateXMLData("chrang270", Str(myFile._chrang(3))))

            GeneralData.Add(CreateXMLData("DispMinx", GDS0(myFile._MX1)))
            GeneralData.Add(CreateXMLData("DispMiny", GDS0(myFile._MY1)))
            GeneralData.Add(CreateXMLData("DispMaxx", GDS0(myFile._MX2)))
            GeneralData.Add(CreateXMLData("DispMaxy", GDS0(myFile._MY2)))
            GeneralData.Add(CreateXMLData("DispScale", GDS0(myFile._BAI)))

            GeneralData.Add(CreateXMLData("AngLmt", Str(myFile._AngLmt)))
            GeneralData.Add(CreateXMLData("PadDCode", Str(myFile._PDCode)))
            GeneralData.Add(CreateXMLData("PadWidth", Str(myFile._PD_X)))
            GeneralData.Add(CreateXMLData("PadHeight", Str(myFile._PD_Y)))
            GeneralData.Add(CreateXMLData("HoleDCode", Str(myFile._HDCode)))
            GeneralData.Add(CreateXMLData("BetaValid", IIf(myFile._BetaValid, 1, 0)))

            ' Each stored display snapshot emits four entries in the fixed order sdispx, sdispy,
            ' sdispb, sdispl. The names include the trailing "=" and GetXML matches them exactly.
            ' GetXML advances its snapshot count on sdispb, so sdispl must follow sdispb.
            If myFile._SDcnt > 0 Then
                For i = 0 To SDcnt - 1
                    GeneralData.Add(CreateXMLData("sdispx=", GDS0(myFile._SDPntX(i))))
                    GeneralData.Add(CreateXMLData("sdispy=", GDS0(myFile._SDPntY(i))))
                    GeneralData.Add(CreateXMLData("sdispb=", GDS0(myFile._SDBai(i))))
                    data = ""
                    ' Joins 256 layer values with commas and adds a comma only before every value
                    ' after the first, as in "a,b,...". GetXML splits the string on "," to fill
                    ' one row of _SDLay.
                    For j = 0 To 255
                        If j > 0 Then
                            data = data & ","
                        End If
                        data = data & GDS0(myFile._SDLay(i, j))
                    Next j
                    GeneralData.Add(CreateXMLData("sdispl=", data))
                Next i
            End If

            ' _FontSet(0).OP holds the number of font entries, and the entries themselves sit in
            ' slots 1 through that count. Each entry is written as a fontseto then fontsetn pair,
            ' the order GetXML needs to grow the array before naming the slot.
            If myFile._FontSet(0).OP > 0 Then
                For i = 1 To myFile._FontSet(0).OP
                    GeneralData.Add(CreateXMLData("fontseto=", Str(myFile._FontSet(i).OP)))
                    GeneralData.Add(CreateXMLData("fontsetn=", myFile._FontSet(i).F_NM))
                Next i
            End If


            Return GeneralData
        End Function
        ''' <summary>
        ''' Returns the current PATTERN children from disk wrapped in a new PATTERN_DATA element, so
        ''' SetXML can write them back unchanged. When the file does not exist, an empty wrapper is
        ''' returned and the saved PATTERN section is empty.
        ''' </summary>
        Private Function GetXMLPattern(ByVal myFile As ParameterValFile) As XElement
            Dim Path As String
            Dim xDoc As XDocument
            Dim PatternData As XElement
            Dim mynamespace As XNamespace = XNamespace.Get("")
            Dim PatternName As XName = mynamespace.GetName("PATTERN")
            Path = FileUtility.ChangeExtention(myFile.Name, "VAL_xml")
            If FileUtility.GetFileExists(Path) = False Then
                Return New XElement("PATTERN_DATA")
            Else
                xDoc = XDocument.Load(Path)
                PatternData = New XElement("PATTERN_DATA", (From el In xDoc.Descendants(PatternName).Elements Select CType(el, XElement)))
                Return PatternData
            End If
        End Function

        ''' <summary>
        ''' The GENERAL counterpart of GetXMLPattern, with the same missing-file rule.
        ''' </summary>
        Private Function GetXMLGeneral(ByVal myFile As ParameterValFile) As XElement
            Dim Path As String
            Dim xDoc As XDocument
            Dim GeneralData As XElement
            Dim mynamespace As XNamespace = XNamespace.Get("")
            Dim GeneralName As XName = mynamespace.GetName("GENERAL")
            Path = FileUtility.ChangeExtention(myFile.Name, "VAL_xml")
            If FileUtility.GetFileExists(Path) = False Then
                Return New XElement("GENERAL_DATA")
            Else
                xDoc = XDocument.Load(Path)
                GeneralData = New XElement("GENERAL_DATA", (From el In xDoc.Descendants(GeneralName).Elements Select CType(el, XElement)))
                Return GeneralData
            End If
        End Function

        ''' <summary>
        ''' Wraps one setting as Data with Name and Value children. Because the name is stored as
        ''' text content, names containing "=" or spaces, such as "sdispx=", are allowed.
        ''' </summary>
        Private Function CreateXMLData(ByVal Name As String, ByVal Value As Object) As XElement
            Dim DataElement As XElement
            Dim mynamespace As XNamespace = XNamespace.Get("")
            Dim DataName As XName = mynamespace.GetName("Data")
            Dim tName As XName = mynamespace.GetName("Name")
            Dim tValue As XName = mynamespace.GetName("Value")
            DataElement = New XElement(DataName)
            DataElement.Add(New XElement(tName,
             Name
            ))
            DataElement.Add(New XElement(tValue,
             Value))
            Return DataElement
        End Function

#End Region

#Region "パラメータVALの読み込み"
        ''' <summary>
        ''' Returns without changing anything when the file is missing. Otherwise each GENERAL entry
        ''' is applied in document order. Settings absent from the file keep their current values,
        ''' and a setting repeated in the file is overwritten by its last occurrence. The exceptions
        ''' are sdisp and fontset entries, which accumulate.
        ''' </summary>
        Public Sub GetXML(ByRef myFile As ParameterValFile)
            Dim Path As String
            Dim xDoc As XDocument
            Path = FileUtility.ChangeExtention(myFile.Name, "VAL_xml")
            If FileUtility.GetFileExists(Path) = False Then
                Exit Sub
            End If
            xDoc = XDocument.Load(Path)

            Dim B_Dfld As Common.Structures_MODULE.DataFld
            Dim JY As Short
            Dim JX As Short
            Dim k As Integer
            Dim IDN As Integer
            Dim IDN1 As Integer

            '----stocode check from NCEXE
            Dim myStkCode As Short = 0
            Dim mySTK As S_TBL

            Dim mynamespace As XNamespace = XNamespace.Get("")
            Dim GeneralName As XName = mynamespace.GetName("GENERAL")
            Dim ValueName As XName = mynamespace.GetName("Value")
            Dim NameName As XName = mynamespace.GetName("Name")
            Dim PatternName As XName = mynamespace.GetName("PATTERN")
            Dim GeneralData As XElement
            Dim PatternData As XElement

            Dim ValueStr As String
            Dim Value As Double

            Dim NameStr As String

            B_Dfld = New Common.Structures_MODULE.DataFld


            ' JY is the licensed model number and JX a second license value. The branches below
            ' compare them with fixed model numbers to force or suppress settings.
            JY = DataSet.Instance().License.MODELNO
            JX = DataSet.Instance().License.MODELDL

            With myFile
                ' For each Data element, ValueStr is the raw text of its first Value child and
                ' Value is that text read by Val. Val yields 0 for non-numeric text and ignores
                ' leading spaces.
                For Each GeneralData In xDoc.Descendants(GeneralName).Elements
                    ValueStr = GeneralData.Descendants(ValueName).Value
                    Value = Val(ValueStr)
                    NameStr = GeneralData.Descendants(NameName).Value
                    ' A stack code is applied only when Parent.Stack has that key; otherwise the
                    ' current _stack_cd stays.
                    If NameStr = "StackCode" Then
                        myStkCode = Val(ValueStr)
                        mySTK = New S_TBL
                        If .Parent.Stack.TryGetValue(myStkCode, mySTK) = True Then
                            ._stack_cd = ValueStr
                        End If
                    ElseIf NameStr = "DCode" Then
                        Dim Dc As Short = Val(ValueStr)
                        ' The D code is applied only when Parent.Apt contains it.
                        If .Parent.Apt.Contains(Dc) Then ._D_code = ValueStr
                    ElseIf NameStr = "DRCMode" Then
                        ' On model 0 (JY < 1), DRC is always switched off regardless of the file.
                        If JY < 1 Then Value = 0
                        ' ((Value = 0) = False) is True for any nonzero number. For example, 2
                        ' turns the mode on.
                        .SetDrc(((Value = 0) = False))
                    ElseIf NameStr = "ErrorMode" Then
                        If JY < 1 Then Value = 0
                        .SetRDrcErr(((Value = 0) = False))
                    ElseIf NameStr = "ThruMode" Then
                        ' Thru mode is forced on for models below 4, model 6, model 8 unless JX is
                        ' 1, model 12, models 19 and 20, and model 24. For example, JY = 8 with JX
                        ' = 0 forces it on, while JY = 8 with JX = 1 keeps the file's value.
                        If (JY < 4) Or (JY = 6) Or (JY = 8 And JX <> 1) Or (JY = 12) Or (JY >= 19 And JY <= 20) Or (JY = 24) Then
                            Value = 1
                        End If
                        .SetThru(((Value = 0) = False))
                    ElseIf NameStr = "NegaMen" Then
                        If JY < 1 Then Value = 0
                        ' SetNega is called only when the stored value differs from the current
                        ' one, and it is always called with False as its second argument.
                        If Value <> .GetNega Then
                            .SetNega(Value, False)
                        End If
                    ElseIf NameStr = "PusherMode" Then
                        ' Models 0, 6, 8 and 12 to 14 never get pusher mode. Models 1 to 4, 7, 15,
                        ' 17 to 20 and 23 to 28 keep it only with the Pusher license option. Any
                        ' other model, such as 5, takes the file's value.
                        If JY = 0 Or JY = 6 Or JY = 8 Or (JY >= 12 And JY <= 14) Then Value = 0
                        If JY = 1 Or JY = 2 Or JY = 3 Or JY = 4 Or JY = 7 Or JY = 15 Or (JY >= 17 And JY <= 20) Or (JY >= 23 And JY <= 28) Then
                            If License.CheckOption(Structures_MODULE.KeyOption.Pusher) = False Then Value = 0      ' 前の機種の場合はﾌﾟｯｼｬｰ無し
                        End If
                        .SetPusher(((Value = 0) = False))
                    ElseIf NameStr = "NetVisible" Then
                        If JY = 0 Then Value = 0
                        ' _NET_DSP is stored first because the NetReference, NetSignal,
                        ' AreaNetCount and AreaNetsReference branches test it. Mode 2 restores a
                        ' single reference, 3 a signal name and 4 the area references.
                        ._NET_DSP = Val(ValueStr)
                    ElseIf NameStr = "NetReference" Then
                        '復元を信号の網実行なのかどうか.
                        If ._NET_DSP = 2 Then
                            ' Finds the record whose Cno text equals the saved name and points
                            ' _NET_PREC(0) at it. If no record matches, _NET_PREC(0) is left
                            ' unchanged.
                            If JY > 0 Then
                                Dim tfix As Common.TFIndex = New TFIndex()
                                ' Scans the index entries from 270 down to 0, and only those with
                                ' flg set. Each covers the records from SP up to EP - 1.
                                For IDN = 270 To 0 Step -1
                                    tfix = .Parent.Tfix.GetAt(IDN)
                                    If tfix.flg Then
                                        For IDN1 = tfix.SP To CInt(tfix.EP) - 1
                                            Dim T As TFDATA = New TFDATA()
                                            T = .Parent.Tfdt.GetAt(IDN1)
                                            If T.IID = 9 Then
                                                ' A record with IID 9 makes the scan jump. IDN1
                                                ' becomes R(0) - 2, and Next adds 1, so scanning
                                                ' resumes at R(0) - 1. For example, with R(0) = 120
                                                ' the next record read is 119, and the records in
                                                ' between are not tested.
                                                IDN1 = CInt(T.R(0) - 1) - 1
                                            Else
                                                If T.flg <> 0 Then
                                                    Call Common.Declare_Nclstd.GETFIELD_TFDT(T, B_Dfld)
                                                    ' The comparison ignores case under Option Compare
                                                    ' Text. On a match, both the begin and end indexes
                                                    ' are set to the found record, and psr and PER are
                                                    ' set to -1.
                                                    If LCase(GetStr(B_Dfld.Cno)) = ValueStr Then
                                                        ._NET_PREC(0).fid = 1 : ._NET_PREC(0).bsr = IDN1 : ._NET_PREC(0).ber = IDN1
                                                        ._NET_PREC(0).psr = -1 : ._NET_PREC(0).PER = -1
                                                        ' Exit For leaves only the record scan. The outer
                                                        ' scan carries on downward, so a later match under a
                                                        ' lower index entry overwrites this one.
                                                        Exit For
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        End If
                    ElseIf NameStr = "NetSignal" Then
                        ' The signal name is applied only when NetVisible was 3 and the model is
                        ' above 0.
                        If ._NET_DSP = 3 Then
                            If JY > 0 Then
                                ._NET_SIG = ValueStr
                            End If
                        End If
                    ElseIf NameStr = "AreaNetCount" Then
                        If ._NET_DSP = 4 Then
                            If JY > 0 Then
                                ' The count is applied only when NetVisible was 4. ValueStr is
                                ' converted implicitly on assignment.
                                ._NET_AREC_C = ValueStr
                            End If
                        End If
                    ElseIf NameStr Like "AreaNetsReference*" Then
                        If ._NET_DSP = 4 Then
                            If JY > 0 Then
                                '面の網に複数の図形を復元.
                                Dim t99 As Integer = CInt(Microsoft.VisualBasic.Right(GeneralData.Descendants(NameName).Value, (GeneralData.Descendants(NameName).Value.Length) - 17))    'AreaNetsReference
                                Dim tfix As TFIndex = New TFIndex()
                                ' This is the same search as NetReference, but the match fills
                                ' _NET_AREC slot t99 instead of _NET_PREC(0).
                                For IDN = 270 To 0 Step -1
                                    tfix = .Parent.Tfix.GetAt(IDN)
                                    If tfix.flg Then
                                        For IDN1 = tfix.SP To CInt(tfix.EP) - 1
                                            Dim T As TFDATA = New TFDATA
                                            T = .Parent.Tfdt.GetAt(IDN1)
                                            If T.IID = 9 Then
                                                IDN1 = CInt(T.R(0) - 1) - 1
                                            ElseIf T.flg <> 0 Then
                                                Call Common.Declare_Nclstd.GETFIELD_TFDT(T, B_Dfld)
                                                If LCase(GetStr(B_Dfld.Cno)) = ValueStr Then
                                                    ._NET_AREC(t99).fid = 1 : ._NET_AREC(t99).bsr = IDN1 : ._NET_AREC(t99).ber = IDN1
                                                    ._NET_AREC(t99).psr = -1 : ._NET_AREC(t99).PER = -1
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        End If
                    ElseIf NameStr = "VGVisible" Then
                        If JY = 0 Then Value = 0
                        ._NET_VGDSP = Val(ValueStr)
                    ElseIf NameStr = "NCVisible" Then
                        If JY = 0 Then Value = 0
                        ._NET_NCDSP = Val(ValueStr)
                    ElseIf NameStr = "PSVisible" Then
                        If JY = 0 Then Value = 0
                        ._NET_PSDSP = Val(ValueStr)
                    ElseIf NameStr = "VGNetVisible" Then
                        If JY = 0 Then Value = 1
                        ._NET_VG_SW = Val(ValueStr)
                        ' VGNetVisible and VGNetVisible2 each overwrite the other's field. The
                        ' writer emits VGNetVisible2 second, so its value decides both; for
                        ' example, VGNetVisible2 = 1 leaves _NET_VG_SW2 = 1 and _NET_VG_SW = 0
                        ' whatever VGNetVisible said. CShort, unlike Val, throws on non-numeric
                        ' text.
                        If CShort(ValueStr) = 1 Then ._NET_VG_SW2 = 0 Else ._NET_VG_SW2 = 3
                    ElseIf NameStr = "VGNetVisible2" Then
                        If JY = 0 Then Value = 1
                        ._NET_VG_SW2 = Val(ValueStr)
                        If CShort(ValueStr) = 1 Then ._NET_VG_SW = 0 Else ._NET_VG_SW = 1
                    ElseIf NameStr = "MinimumNetMode" Then
                        ._NET_MIN_SW = Val(ValueStr)
                    ElseIf NameStr = "BlinkNetMode" Then
                        If JY = 0 Then Value = 0
                        ._NET_BLINK_SW = Val(ValueStr)
                    ElseIf NameStr = "DisplayGroup" Then
                        ._DisGNo = Val(ValueStr)
                    ElseIf NameStr = "GridSelect" Then
                        ' A grid selection of 0 becomes 1. On model 0, any selection above 3 also
                        ' becomes 1; for example, 5 becomes 1.
                        If JY = 0 And Value > 3 Then Value = 1
                        If Value = 0 Then Value = 1
                        ._GRID_SELECT = Value
                    ElseIf NameStr = "GridVisible" Then
                        ._GRID_D_SW = Val(ValueStr)
                    ElseIf NameStr = "GridX" Then
                        ' GridX and GridY are applied only when the GridVisible entry read earlier
                        ' was 1; otherwise the current grid pitch stays.
                        If ._GRID_D_SW = 1 Then ._GX = Val(ValueStr)
                    ElseIf NameStr = "GridY" Then
                        If ._GRID_D_SW = 1 Then ._GY = Val(ValueStr)
                    ElseIf NameStr = "Absorption" Then
                        If JY = 0 Then Value = 0
                        ._KYUSYU_SW = Val(ValueStr)
                    ElseIf NameStr = "TemporaryOrigin" Then
                        ._KGENTEN_SW = Val(ValueStr)
                    ElseIf NameStr = "DisplayWidth" Then
                        ._haba_sw = Val(ValueStr)
                    ElseIf NameStr = "SelectLayer" Then
                        ._SelLNo = Val(ValueStr)
                    ElseIf NameStr = "TopLayer" Then
                        ._TopLNo = Val(ValueStr)
                    ElseIf NameStr = "TopReference" Then
                    ElseIf NameStr = "BottomReference" Then
                    ElseIf NameStr = "Cursor" Then
                        ._curtype = Val(ValueStr)
                    ElseIf NameStr = "LandDrc" Then
                        ._LandDRC = Val(ValueStr)
                    ElseIf NameStr = "Hatch" Then
                        ' Only a value of exactly 1 turns Hatch and Nega on, so 2 reads as off.
                        ' The AutoIncoming-style flags below treat any nonzero value as on.
                        ._HatSW = IIf(Value = 1, True, False)
                    ElseIf NameStr = "Nega" Then
                        ._NegaSW = IIf(Value = 1, True, False)
                    ElseIf NameStr = "AutoIncoming" Then
                        ._autocon = IIf(Value = 0, False, True)
                    ElseIf NameStr = "LayoutDrc" Then
                        ._drcLayout = IIf(Value = 0, False, True)
                    ElseIf NameStr = "HeightCheck" Then
                        ._hgtLayout = IIf(Value = 0, False, True)
                    ElseIf NameStr = "LayoutErrorLayer" Then
                        ' The writer never emits these combined names. Each one sets every slot of
                        ' its group at once, using the slot layout of the T/B/I names below.
                        ._layErrINH(0) = Val(ValueStr)
                        ._layErrINH(1) = Val(ValueStr)
                    ElseIf NameStr = "PatternErrorLayer" Then
                        ._layErrINH(6) = Val(ValueStr)
                        ._layErrINH(7) = Val(ValueStr)
                        ._layErrINH(8) = Val(ValueStr)
                    ElseIf NameStr = "ViaErrorLayer" Then
                        ._layErrINH(9) = Val(ValueStr)
                        ._layErrINH(10) = Val(ValueStr)
                    ElseIf NameStr = "HeightErrorLayer" Then
                        ._layErrINH(2) = Val(ValueStr)
                        ._layErrINH(3) = Val(ValueStr)
                    ElseIf NameStr = "CocErrorLayer" Then
                        ._layErrINH(4) = Val(ValueStr)
                        ._layErrINH(5) = Val(ValueStr)
                    ElseIf NameStr = "LayoutForbidClearance" Then
                        ._clrChkINH(0) = Val(ValueStr)
                        ._clrChkINH(1) = Val(ValueStr)
                    ElseIf NameStr = "PatternForbidClearance" Then
                        ._clrChkINH(6) = Val(ValueStr)
                        ._clrChkINH(7) = Val(ValueStr)
                        ._clrChkINH(8) = Val(ValueStr)
                    ElseIf NameStr = "ViaForbidClearance" Then
                        ._clrChkINH(9) = Val(ValueStr)
                        ._clrChkINH(10) = Val(ValueStr)
                    ElseIf NameStr = "HeightForbidClearance" Then
                        ._clrChkINH(2) = Val(ValueStr)
                        ._clrChkINH(3) = Val(ValueStr)
                    ElseIf NameStr = "Coc-CocClearance" Then
                        ._clrChkINH(4) = Val(ValueStr)
                        ._clrChkINH(5) = Val(ValueStr)
                    ElseIf NameStr = "TLayoutErrorLayer" Then
                        ' These per-slot names are the ones the writer emits. Each sets exactly
                        ' one slot of _layErrINH, _clrChkINH or _flgChkINH.
                        ._layErrINH(0) = Val(ValueStr)
                    ElseIf NameStr = "BLayoutErrorLayer" Then
                        ._layErrINH(1) = Val(ValueStr)
                    ElseIf NameStr = "THeightErrorLayer" Then
                        ._layErrINH(2) = Val(ValueStr)
                    ElseIf NameStr = "BHeightErrorLayer" Then
                        ._layErrINH(3) = Val(ValueStr)
                    ElseIf NameStr = "TCocErrorLayer" Then
                        ._layErrINH(4) = Val(ValueStr)
                    ElseIf NameStr = "BCocErrorLayer" Then
                        ._layErrINH(5) = Val(ValueStr)
                    ElseIf NameStr = "TPatternErrorLayer" Then
                        ._layErrINH(6) = Val(ValueStr)
                    ElseIf NameStr = "BPatternErrorLayer" Then
                        ._layErrINH(7) = Val(ValueStr)
                    ElseIf NameStr = "IPatternErrorLayer" Then
                        ._layErrINH(8) = Val(ValueStr)
                    ElseIf NameStr = "TViaErrorLayer" Then
                        ._layErrINH(9) = Val(ValueStr)
                    ElseIf NameStr = "BViaErrorLayer" Then
                        ._layErrINH(10) = Val(ValueStr)
                    ElseIf NameStr = "TLayoutForbidClearance" Then
                        ._clrChkINH(0) = Val(ValueStr)
                    ElseIf NameStr = "BLayoutForbidClearance" Then
                        ._clrChkINH(1) = Val(ValueStr)
                    ElseIf NameStr = "THeightForbidClearance" Then
                        ._clrChkINH(2) = Val(ValueStr)
                    ElseIf NameStr = "BHeightForbidClearance" Then
                        ._clrChkINH(3) = Val(ValueStr)
                    ElseIf NameStr = "TCoc-Coc Clearance" Then
                        ._clrChkINH(4) = Val(ValueStr)
                    ElseIf NameStr = "BCoc-Coc Clearance" Then
                        ._clrChkINH(5) = Val(ValueStr)
                    ElseIf NameStr = "TPatternForbidClearance" Then
                        ._clrChkINH(6) = Val(ValueStr)
                    ElseIf NameStr = "BPatternForbidClearance" Then
                        ._clrChkINH(7) = Val(ValueStr)
                    ElseIf NameStr = "IPatternForbidClearance" Then
                        ._clrChkINH(8) = Val(ValueStr)
                    ElseIf NameStr = "TViaForbidClearance" Then
                        ._clrChkINH(9) = Val(ValueStr)
                    ElseIf NameStr = "BViaForbidClearance" Then
                        ._clrChkINH(10) = Val(ValueStr)

                    ElseIf NameStr = "TLayoutExecFlag" Then
                        ._flgChkINH(0) = Val(ValueStr)
                    ElseIf NameStr = "BLayoutExecFlag" Then
                        ._flgChkINH(1) = Val(ValueStr)
                    ElseIf NameStr = "THeightExecFlag" Then
                        ._flgChkINH(2) = Val(ValueStr)
                    ElseIf NameStr = "BHeightExecFlag" Then
                        ._flgChkINH(3) = Val(ValueStr)
                    ElseIf NameStr = "TCocExecFlag" Then
                        ._flgChkINH(4) = Val(ValueStr)
                    ElseIf NameStr = "BCocExecFlag" Then
                        ._flgChkINH(5) = Val(ValueStr)
                    ElseIf NameStr = "TPatternExecFlag" Then
                        ._flgChkINH(6) = Val(ValueStr)
                    ElseIf NameStr = "BPatternExecFlag" Then
                        ._flgChkINH(7) = Val(ValueStr)
                    ElseIf NameStr = "IPatternExecFlag" Then
                        ._flgChkINH(8) = Val(ValueStr)
                    ElseIf NameStr = "TViaExecFlag" Then
                        ._flgChkINH(9) = Val(ValueStr)
                    ElseIf NameStr = "BViaExecFlag" Then
                        ._flgChkINH(10) = Val(ValueStr)
                    ElseIf NameStr = "AreaDrc" Then
                        ._dArDRC = Val(ValueStr)
                    ElseIf NameStr = "SamePotential" Then
                        ._potential = IIf(Value = 0, False, True)
                    ElseIf NameStr = "SignalColor" Then
                        ._DSigCol = Val(ValueStr)
                    ElseIf NameStr = "Reference" Then
                        ._REF_TYPE = Val(ValueStr)
                    ElseIf NameStr = "ReferenceSize" Then
                        ._RefSZNo = Val(ValueStr)
                        ' The size number is also used as an index into the matching size table,
                        ' so it must lie within that table. CocSize, PinNameSize and VGMarkSizeNo
                        ' follow the same number-then-lookup pattern.
                        ._REF_SIZE = ._RefSize(._RefSZNo)
                    ElseIf NameStr = "CocType" Then
                        ._COC_TYPE = Val(ValueStr)
                    ElseIf NameStr = "CocSize" Then
                        ._CocSZNo = Val(ValueStr)
                        ._COC_SIZE = CocSize(CocSZNo)
                    ElseIf NameStr = "PinName" Then
                        ._DPinFlg = Val(ValueStr)
                    ElseIf NameStr = "PinNameSize" Then
                        ._PinSZNo = Val(ValueStr)
                        ._DPinSiz = ._PinSize(._PinSZNo)
                    ElseIf NameStr = "TaperType" Then
                        ._TP_TYPE = Val(ValueStr)
                    ElseIf NameStr = "LandColor" Then
                        ._DLndCol = Val(ValueStr)
                    ElseIf NameStr = "LineEdge" Then
                        ._DLinEdg = Val(ValueStr)
                    ElseIf NameStr = "CutNo" Then
                        ._CutNo = Val(ValueStr)
                    ElseIf NameStr = "HoleDis" Then
                        ._DHolDis = Val(ValueStr)
                    ElseIf NameStr = "MultiMode" Then
                        ._multimod = IIf(Value = 0, False, True)
                    ElseIf NameStr = "MirrorCenter" Then
                    ElseIf NameStr = "BundlePitch" Then
                        ._bclr = Val(ValueStr)
                    ElseIf NameStr = "GridAdjust" Then
                        ._bgrid = Val(ValueStr)
                    ElseIf NameStr = "ViaPosition" Then
                        ._BundleVia = Val(ValueStr)
                    ElseIf NameStr = "MaxPitch" Then
                        ._rPitch = Val(ValueStr)
                    ElseIf NameStr = "Kessen_Con" Then
                        ._KSN_CON_FLG = Val(ValueStr)
                    ElseIf NameStr = "Zukei_Type0" Then
                        ._ZUKEI_TYP(0) = Val(ValueStr)
                    ElseIf NameStr = "Zukei_Type1" Then
                        ._ZUKEI_TYP(1) = Val(ValueStr)
                    ElseIf NameStr = "Zukei_Type2" Then
                        ._ZUKEI_TYP(2) = Val(ValueStr)
                    ElseIf NameStr = "Zukei_Type3" Then
                        ._ZUKEI_TYP(3) = Val(ValueStr)
                    ElseIf NameStr = "Zukei_Type4" Then
                        ._ZUKEI_TYP(4) = Val(ValueStr)
                    ElseIf NameStr = "Zukei_Type5" Then
                        ._ZUKEI_TYP(5) = Val(ValueStr)
                    ElseIf NameStr = "Zukei_Type6" Then
                        ._ZUKEI_TYP(6) = Val(ValueStr)
                    ElseIf NameStr = "Zukei_Type7" Then
                        ._ZUKEI_TYP(7) = Val(ValueStr)
                    ElseIf NameStr = "Zukei_Type8" Then
                        ._ZUKEI_TYP(8) = Val(ValueStr)
                    ElseIf NameStr = "Zukei_Type9" Then
                        ._ZUKEI_TYP(9) = Val(ValueStr)
                    ElseIf NameStr = "Zukei_Type10" Then
                        ._ZUKEI_TYP(10) = Val(ValueStr)
                    ElseIf NameStr = "ConstructPt" Then
                        ._ConstructPT = IIf(Value = 0, False, True)
                    ElseIf NameStr = "VGMarkSizeNo" Then
                        ._MrkSZNo = Val(ValueStr)
                        ._vgmrksz = ._MrkSize(._MrkSZNo)
                    ElseIf NameStr = "OneCon" Then
                        ._onecon = Val(ValueStr)
                    ElseIf NameStr = "Moji_Rendo" Then
                        ._MOJI_SZ(0) = Val(ValueStr)
                    ElseIf NameStr = "Moji_Raito" Then
                        ._MOJI_SZ(1) = Val(ValueStr)
                    ElseIf NameStr = "Moji_H" Then
                        ._MOJI_SZ(2) = Val(ValueStr)
                    ElseIf NameStr = "Moji_W" Then
                        ._MOJI_SZ(3) = Val(ValueStr)
                    ElseIf NameStr = "Moji_Interval" Then
                        ._MOJI_SZ(4) = Val(ValueStr)
                    ElseIf NameStr = "Moji_Angle" Then
                        ._MOJI_SZ(5) = Val(ValueStr)
                    ElseIf NameStr = "Moji_DCode" Then
                        ._MOJI_SZ(6) = Val(ValueStr)
                    ElseIf NameStr = "Moji_Mirror" Then
                        ._MOJI_SZ(7) = Val(ValueStr)
                    ElseIf NameStr = "Moji_Inc" Then
                        ._MOJI_SZ(8) = Val(ValueStr)
                    ElseIf NameStr = "Moji_Ang" Then
                        ._MOJI_SZ(9) = Val(ValueStr)
                    ElseIf NameStr = "Moji_Yaji" Then
                        ._MOJI_SZ(10) = Val(ValueStr)
                    ElseIf NameStr = "Moji_Yajib" Then
                        ._MOJI_SZ(11) = Val(ValueStr)
                    ElseIf NameStr = "ChrAng0" Then
                        ' A negative angle is replaced by a default: 0 for the 0 and 180 slots,
                        ' and 90 for the 90 and 270 slots.
                        If Value < 0 Then Value = 0
                        ._chrang(0) = Value
                    ElseIf NameStr = "ChrAng90" Then
                        If Value < 0 Then Value = 90
                        ._chrang(1) = Value
                    ElseIf NameStr = "ChrAng180" Then
                        If Value < 0 Then Value = 0
                        ._chrang(2) = Value
                    ElseIf NameStr = "ChrAng270" Then
                        If Value < 0 Then Value = 90
                        ._chrang(3) = Value

                    ElseIf NameStr = "DispMinX" Then
                        ._MX1 = Value
                    ElseIf NameStr = "DispMinY" Then
                        ._MY1 = Value
                    ElseIf NameStr = "DispMaxX" Then
                        ._MX2 = Value
                    ElseIf NameStr = "DispMaxY" Then
                        ._MY2 = Value
                    ElseIf NameStr = "DispScale" Then
                        ._BAI = Val(ValueStr)
                    ElseIf NameStr = "AngLmt" Then
                        ._AngLmt = Val(ValueStr)
                    ElseIf NameStr = "PadDCode" Then
                        ._PDCode = Val(ValueStr)
                    ElseIf NameStr = "PadWidth" Then
                        ._PD_X = Val(ValueStr)
                    ElseIf NameStr = "PadHeight" Then
                        ._PD_Y = Val(ValueStr)
                    ElseIf NameStr = "HoleDCode" Then
                        ._HDCode = Val(ValueStr)
                    ElseIf NameStr = "BetaValid" Then
                        ._BetaValid = IIf(Value = 0, False, True)
                    ElseIf NameStr = "sdispx=" Then
                        ' sdispx and sdispy are stored before the count advances. sdispb stores
                        ' the scale and then increments _SDcnt, which marks that snapshot's point
                        ' as complete.
                        ._SDPntX(SDcnt) = Val(ValueStr)
                    ElseIf NameStr = "sdispy=" Then
                        ._SDPntY(SDcnt) = Val(ValueStr)
                    ElseIf NameStr = "sdispb=" Then
                        ._SDBai(SDcnt) = Val(ValueStr)
                        ._SDcnt = ._SDcnt + 1
                    ElseIf NameStr = "sdispl=" Then
                        Dim LayStr() As String = Split(ValueStr, ",")
                        For k = 0 To UBound(LayStr)
                            ' Row _SDcnt - 1 is the snapshot whose sdispb was read just before.
                            ' Each comma-separated value is read with Val into column k.
                            ._SDLay(._SDcnt - 1, k) = Val(LayStr(k))
                        Next k
                    ElseIf NameStr = "fontseto=" Then
                        ' Each fontseto adds one font entry. It raises the count in
                        ' _FontSet(0).OP, grows the array with ReDim Preserve so that slots 1 up
                        ' to the count survive, and stores the option value in the new last slot.
                        ._FontSet(0).OP = ._FontSet(0).OP + 1
                        ReDim Preserve ._FontSet(._FontSet(0).OP)
                        ._FontSet(._FontSet(0).OP).OP = Val(ValueStr)
                    ElseIf NameStr = "fontsetn=" Then
                        ' Looks for the name among the earlier entries 1 to count - 1. On a match,
                        ' the count drops back by one and the name is rewritten into the matching
                        ' slot k, so a duplicate does not add an entry. With no match, the loop
                        ' ends with k equal to the count and the name fills the slot fontseto just
                        ' added. For example, with "A" and "B" stored, fontseto then fontsetn "B"
                        ' leaves two entries, while "C" becomes entry 3.
                        For k = 1 To ._FontSet(0).OP - 1
                            If ValueStr = ._FontSet(k).F_NM Then
                                ._FontSet(0).OP = ._FontSet(0).OP - 1
                                Exit For
                            End If
                        Next k
                        ._FontSet(k).F_NM = ValueStr
                        ' The header entry _FontSet(0) is passed on after every name read, so the
                        ' font data is refreshed once per entry.
                        Call Common.Declare_Nclstd.FontDataSet(._FontSet(0))
                    Else
                        ' Any name without a branch opens a blocking message box showing that
                        ' name, once per such entry. A new name added to CreateXMLGeneral needs a
                        ' branch here. TopReference, BottomReference and MirrorCenter have empty
                        ' branches, so they are skipped silently.
                        MsgBox(GeneralData.Descendants(NameName).Value, MsgBoxStyle.OkOnly, "確認できないパラメータ")
                    End If
                Next
            End With

            For Each PatternData In xDoc.Descendants(PatternName).Elements
                NameStr = PatternData.Descendants(NameName).Value
            Next
        End Sub
#End Region
    End Class
End Namespace
