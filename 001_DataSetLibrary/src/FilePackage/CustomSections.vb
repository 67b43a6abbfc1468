' Opens one configuration file chosen by the caller and exposes several named sections of it as
' typed objects whose properties read and write XML attributes. The constructor maps the file name
' and opens it once. Each accessor function looks its section up by a fixed name, declares it with
' a new instance of the matching nested class when the file lacks it, and returns the live section
' object. Edits made through those objects therefore land in the same Configuration that Save
' later writes. Each nested section class holds Shared ConfigurationProperty definitions, fills a
' Shared collection from them in its constructor, and hands that collection to the framework
' through its Properties override. Callers construct, fetch sections, change values and then call
' Save; nothing reaches the disk before Save.
Imports System.Configuration
Imports Common

Namespace FilePackage
	''' <summary>
	''' Wraps exactly one opened Configuration for its whole lifetime. Every accessor and Save act
	''' on that object, so one instance corresponds to one file, and two instances opened on the
	''' same file each hold their own in-memory copy.
	''' </summary>
	Public Class CustomSections
        ''' <summary>
        ''' _Min and _Max are the bounds passed to every IntegerValidator attribute in the nested
        ''' classes. They must be constants because attribute arguments have to be compile-time
        ''' values in Visual Basic.
        ''' </summary>
        Const _Min As Int32 = 0
        ''' <summary>
        ''' The upper bound 999999 equals the text default "999999" that many window properties
        ''' below declare. Those defaults therefore sit exactly at the top of the range the
        ''' attributes name.
        ''' </summary>
        Const _Max As Int32 = 999999
        ''' <summary>
        ''' Chr(34) splices the double-quote character into this set, so the set holds the space,
        ''' the listed punctuation, the double quote, the pipe and the backslash.
        ''' </summary>
        Const _NameInvalid As String = " ~!@#$%^&*()[]{}/;'" & Chr(34) & "|\"
        ''' <summary>
        ''' File map that points the configuration system at the caller's file instead of the
        ''' running program's own config file. In the shown code it is only read inside the
        ''' constructor.
        ''' </summary>
        Dim ec As ExeConfigurationFileMap
        ''' <summary>
        ''' The opened configuration object shared by every accessor and by Save. The constructor
        ''' sets it before any other member can run, so the accessors can rely on it without a null
        ''' check.
        ''' </summary>
        Dim Config As Configuration
        ''' <summary>
        ''' Shared options given to every ConfigurationProperty in the nested classes. None marks no
        ''' property as required or as a key, so an attribute missing from the file reads back as
        ''' the declared default instead of raising an error.
        ''' </summary>
        Private Shared DefaultOption As ConfigurationPropertyOptions = ConfigurationPropertyOptions.None

        ''' <summary>
        ''' Builds the file map from FileName and opens the mapped file immediately. Any exception
        ''' from opening a malformed file leaves the constructor, so no instance exists with a
        ''' half-opened configuration.
        ''' </summary>
        Public Sub New(ByVal FileName As String)
            ec = New ExeConfigurationFileMap()
            ec.ExeConfigFilename = FileName
            ' ConfigurationUserLevel.None opens the mapped file without the per-user roaming or
            ' local layers, so values read here come from this file merged over the machine-level
            ' configuration only.
            Config = ConfigurationManager.OpenMappedExeConfiguration(ec, ConfigurationUserLevel.None)
        End Sub
        ''' <summary>
        ''' Persists every section changed through the accessors back to the mapped file. Values
        ''' assigned to section properties stay in memory only until this runs, and an instance
        ''' dropped without calling Save discards them.
        ''' </summary>
        Public Sub Save()
            ' Clearing NamespaceDeclared keeps the configuration namespace attribute off the root
            ' element of the saved file.
            Config.NamespaceDeclared = False
            ' Minimal mode writes only properties whose values differ from inherited ones, so
            ' settings that were never touched are not added to the file as explicit attributes.
            Config.Save(ConfigurationSaveMode.Minimal)
        End Sub

        ''' <summary>
        ''' Returns the section stored under "CONFIG", typed as CustomSection. When GetSection finds
        ''' nothing, a fresh CustomSection is declared under that name first, so the caller never
        ''' receives Nothing. If the file already declares "CONFIG" with another section type, the
        ''' CType cast raises InvalidCastException.
        ''' </summary>
        Public Function Custom() As CustomSection
            ' Sections.Add registers the section's type in the file's section declarations and
            ' attaches this instance. The second GetSection call below then finds it, and the
            ' Nothing test keeps Add from being called for a name that is already present.
            If Config.GetSection("CONFIG") Is Nothing Then Config.Sections.Add("CONFIG", New CustomSection())
            Return CType(Config.GetSection("CONFIG"), CustomSection)
        End Function
        ''' <summary>
        ''' Same create-when-missing pattern under the element name "SYSTEM". The element name
        ''' differs from the class name SysValSection, and only the string literal decides which XML
        ''' element is used.
        ''' </summary>
        Public Function SysVal() As SysValSection
            If Config.GetSection("SYSTEM") Is Nothing Then Config.Sections.Add("SYSTEM", New SysValSection())
            Return CType(Config.GetSection("SYSTEM"), SysValSection)
        End Function
        ''' <summary>
        ''' PX, X and X2 all use the XSeries class under three different element names. They share
        ''' one property layout but keep separate values, because each is a distinct element in the
        ''' file. For example, setting PX().Method to 2 leaves X().Method at whatever X holds.
        ''' </summary>
        Public Function PX() As XSeries
            If Config.GetSection("PX") Is Nothing Then Config.Sections.Add("PX", New XSeries())
            Return CType(Config.GetSection("PX"), XSeries)
        End Function
        ''' <summary>
        ''' The element names here are plain literals. A misspelled name would not fail: GetSection
        ''' would return Nothing and a second, separate empty section would be declared under the
        ''' wrong name.
        ''' </summary>
        Public Function X() As XSeries
            If Config.GetSection("X") Is Nothing Then Config.Sections.Add("X", New XSeries())
            Return CType(Config.GetSection("X"), XSeries)
        End Function
        ''' <summary>
        ''' Third XSeries section, stored under "X2" and independent of both PX and X.
        ''' </summary>
        Public Function X2() As XSeries
            If Config.GetSection("X2") Is Nothing Then Config.Sections.Add("X2", New XSeries())
            Return CType(Config.GetSection("X2"), XSeries)
        End Function
        ''' <summary>
        ''' Section "CR", typed CRSection. Its DATA through PUT_NAME attributes share their names
        ''' with ViewSection, but the two live in different elements and never affect each other.
        ''' </summary>
        Public Function CR() As CRSection
            If Config.GetSection("CR") Is Nothing Then Config.Sections.Add("CR", New CRSection())
            Return CType(Config.GetSection("CR"), CRSection)
        End Function
        ''' <summary>
        ''' Section "VIEW", typed ViewSection. Some attribute names here, such as PRPWINT and
        ''' MNIWINT, also exist in CONFIG, yet each section stores its own copy.
        ''' </summary>
        Public Function View() As ViewSection
            If Config.GetSection("VIEW") Is Nothing Then Config.Sections.Add("VIEW", New ViewSection())
            Return CType(Config.GetSection("VIEW"), ViewSection)
        End Function
        ''' <summary>
        ''' The only accessor whose element name uses mixed case. XML element names are
        ''' case-sensitive, so the file must spell the element exactly as JobMenu for an existing
        ''' section to be found.
        ''' </summary>
        Public Function JobMenu() As JobMenuSection
            If Config.GetSection("JobMenu") Is Nothing Then Config.Sections.Add("JobMenu", New JobMenuSection())
            Return CType(Config.GetSection("JobMenu"), JobMenuSection)
        End Function


        ''' <summary>
        ''' Section kept under "CONFIG" with 34 registered attributes. Most are integers whose
        ''' defaults are 999999, 0 or 1; the rest are text values for paths and free text. Every
        ''' public property is a thin wrapper that converts the element's stored Object to the
        ''' declared CLR type.
        ''' </summary>
        Public NotInheritable Class CustomSection
            Inherits ConfigurationSection
            ''' <summary>
            ''' PHWINT, PHWINL and PACH_VER are ordinary instance fields outside the property
            ''' collection. They are never loaded from or saved to the file, and anything assigned
            ''' to them lives only as long as the section object.
            ''' </summary>
            Dim PHWINT As String
            Dim PHWINL As String
            Dim PACH_VER As String
            ''' <summary>
            ''' Each Shared ConfigurationProperty pairs an attribute name with a CLR type and a
            ''' default. A text default such as "999999" is converted to the declared type when the
            ''' property is built, so a missing MONWINT attribute reads back as the Int32 999999.
            ''' </summary>
            Private Shared _MONWINT As New ConfigurationProperty("MONWINT", GetType(Int32), "999999", DefaultOption)
            Private Shared _MONWINL As New ConfigurationProperty("MONWINL", GetType(Int32), "999999", DefaultOption)
            Private Shared _PHLWINT As New ConfigurationProperty("PHLWINT", GetType(Int32), "999999", DefaultOption)
            Private Shared _PHLWINL As New ConfigurationProperty("PHLWINL", GetType(Int32), "999999", DefaultOption)
            ''' <summary>
            ''' RINR is declared as text, not as a number. Its default "0.0" is kept verbatim, and
            ''' any numeric parsing is left to the code that reads it.
            ''' </summary>
            Private Shared _RINR As New ConfigurationProperty("RINR", GetType(String), "0.0", DefaultOption)
            Private Shared _PRPWINT As New ConfigurationProperty("PRPWINT", GetType(Int32), "999999", DefaultOption)
            Private Shared _PRPWINL As New ConfigurationProperty("PRPWINL", GetType(Int32), "999999", DefaultOption)
            Private Shared _RFMVWINT As New ConfigurationProperty("RFMVWINT", GetType(Int32), "999999", DefaultOption)
            Private Shared _RFMVWINL As New ConfigurationProperty("RFMVWINL", GetType(Int32), "999999", DefaultOption)
            Private Shared _MNIWINT As New ConfigurationProperty("MNIWINT", GetType(Int32), "999999", DefaultOption)
            Private Shared _MNIWINL As New ConfigurationProperty("MNIWINL", GetType(Int32), "999999", DefaultOption)
            Private Shared _MNIWINW As New ConfigurationProperty("MNIWINW", GetType(Int32), "999999", DefaultOption)
            Private Shared _MNIWINH As New ConfigurationProperty("MNIWINH", GetType(Int32), "999999", DefaultOption)
            ''' <summary>
            ''' GET_NET_PCB, CenterZoom, RE_SEL and the PTN/PBAN flags below default to 0, while
            ''' SCRLBTN and Update default to 1. Each text default is converted to Int32 in the same
            ''' way as the window values.
            ''' </summary>
            Private Shared _GET_NET_PCB As New ConfigurationProperty("GET_NET_PCB", GetType(Int32), "0", DefaultOption)
            ''' <summary>
            ''' The default path is computed once, when the Shared fields initialise, by appending
            ''' the PCB\ subfolder to PathUtility.FREE_DIR. A later change to FREE_DIR would not
            ''' alter this stored default.
            ''' </summary>
            Private Shared _PCB_DIR As New ConfigurationProperty("PCB_DIR", GetType(String), PathUtility.FREE_DIR + "PCB\", DefaultOption)
            Private Shared _CenterZoom As New ConfigurationProperty("CenterZoom", GetType(Int32), "0", DefaultOption)
            ''' <summary>
            ''' WheelValue is the only Double in this section. Its text default "1.25" is converted
            ''' to the Double 1.25, and its public property carries no validator attribute.
            ''' </summary>
            Private Shared _WheelValue As New ConfigurationProperty("WheelValue", GetType(Double), "1.25", DefaultOption)
            Private Shared _RE_SEL As New ConfigurationProperty("RE_SEL", GetType(Int32), "0", DefaultOption)
            Private Shared _PRTWINT As New ConfigurationProperty("PRTWINT", GetType(Int32), "999999", DefaultOption)
            Private Shared _PRTWINL As New ConfigurationProperty("PRTWINL", GetType(Int32), "999999", DefaultOption)
            Private Shared _PPHLWINT As New ConfigurationProperty("PPHLWINT", GetType(Int32), "999999", DefaultOption)
            Private Shared _PPHLWINL As New ConfigurationProperty("PPHLWINL", GetType(Int32), "999999", DefaultOption)
            Private Shared _NVWINT As New ConfigurationProperty("NVWINT", GetType(Int32), "999999", DefaultOption)
            Private Shared _NVWINL As New ConfigurationProperty("NVWINL", GetType(Int32), "999999", DefaultOption)
            Private Shared _SCRLBTN As New ConfigurationProperty("SCRLBTN", GetType(Int32), "1", DefaultOption)
            ''' <summary>
            ''' PARTPATH builds its default the same way as PCB_DIR, using the PART\ subfolder, and
            ''' like PCB_DIR it is fixed once the Shared fields are initialised.
            ''' </summary>
            Private Shared _PARTPATH As New ConfigurationProperty("PARTPATH", GetType(String), PathUtility.FREE_DIR + "PART\", DefaultOption)
            Private Shared _PTNMODE As New ConfigurationProperty("PTNMODE", GetType(Int32), "0", DefaultOption)
            ''' <summary>
            ''' The attribute name ORECOLORTYP differs from the public property ORE_COLOR_TYP that
            ''' wraps it. The XML attribute keeps this spelling without underscores, and PBANCHK is
            ''' likewise exposed as PBAN_CHK.
            ''' </summary>
            Private Shared _ORECOLORTYP As New ConfigurationProperty("ORECOLORTYP", GetType(Int32), "0", DefaultOption)
            Private Shared _PBANCHK As New ConfigurationProperty("PBANCHK", GetType(Int32), "0", DefaultOption)
            Private Shared _PTN_LINE_SORT As New ConfigurationProperty("PTN_LINE_SORT", GetType(Int32), "0", DefaultOption)
            ''' <summary>
            ''' Update in CONFIG defaults to 1. The separate Update in VIEW defaults to 0, and the
            ''' two are unrelated attributes.
            ''' </summary>
            Private Shared _Update As New ConfigurationProperty("Update", GetType(Int32), "1", DefaultOption)
            ''' <summary>
            ''' ASide, BSide and Remarks default to the empty string. A fresh section therefore
            ''' returns "" from their getters rather than any placeholder text.
            ''' </summary>
            Private Shared _ASide As New ConfigurationProperty("ASide", GetType(String), "", DefaultOption)
            Private Shared _BSide As New ConfigurationProperty("BSide", GetType(String), "", DefaultOption)
            Private Shared _Remarks As New ConfigurationProperty("Remarks", GetType(String), "", DefaultOption)
            ''' <summary>
            ''' Replaces the Shared collection on every construction with a new one holding the same
            ''' Shared property objects, so every instance reports an identical property set. The
            ''' framework reads and writes only the attributes registered here. An attribute in the
            ''' file that is missing from this list is rejected as unrecognised when the section
            ''' loads, so any new setting needs both a field and an Add.
            ''' </summary>
            Public Sub New()
                _Properties = New ConfigurationPropertyCollection()
                _Properties.Add(_MONWINT)
                _Properties.Add(_MONWINL)
                _Properties.Add(_PHLWINT)
                _Properties.Add(_PHLWINL)
                _Properties.Add(_RINR)
                _Properties.Add(_PRPWINT)
                _Properties.Add(_PRPWINL)
                _Properties.Add(_RFMVWINT)
                _Properties.Add(_RFMVWINL)
                _Properties.Add(_MNIWINT)
                _Properties.Add(_MNIWINL)
                _Properties.Add(_MNIWINW)
                _Properties.Add(_MNIWINH)
                _Properties.Add(_GET_NET_PCB)
                _Properties.Add(_PCB_DIR)
                _Properties.Add(_CenterZoom)
                _Properties.Add(_WheelValue)
                _Properties.Add(_RE_SEL)
                _Properties.Add(_PRTWINT)
                _Properties.Add(_PRTWINL)
                _Properties.Add(_PPHLWINT)
                _Properties.Add(_PPHLWINL)
                _Properties.Add(_NVWINT)
                _Properties.Add(_NVWINL)
                _Properties.Add(_SCRLBTN)
                _Properties.Add(_PARTPATH)
                _Properties.Add(_PTNMODE)
                _Properties.Add(_ORECOLORTYP)
                _Properties.Add(_PBANCHK)
                _Properties.Add(_PTN_LINE_SORT)
                _Properties.Add(_Update)
                _Properties.Add(_ASide)
                _Properties.Add(_BSide)
                _Properties.Add(_Remarks)
            End Sub


            ''' <summary>
            ''' The attribute names the range 0 to 999999 taken from _Min and _Max, the same pair
            ''' used by every integer property in the file.
            ''' </summary>
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property MONWINT() As Int32
                Get
                    ' Me("MONWINT") reaches the element's inherited string indexer. The key must
                    ' match the name given to the ConfigurationProperty exactly, and the stored
                    ' Object is converted to Int32 by late binding on return.
                    Return Me("MONWINT")
                End Get
                Set(ByVal Value As Int32)
                    ' Assigning through the indexer updates the element's value and marks it
                    ' modified. That mark is what lets Save write the attribute in Minimal mode.
                    Me("MONWINT") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property MONWINL() As Int32
                Get
                    Return Me("MONWINL")
                End Get
                Set(ByVal Value As Int32)
                    Me("MONWINL") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PHLWINT() As Int32
                Get
                    Return Me("PHLWINT")
                End Get
                Set(ByVal Value As Int32)
                    Me("PHLWINT") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PHLWINL() As Int32
                Get
                    Return Me("PHLWINL")
                End Get
                Set(ByVal Value As Int32)
                    Me("PHLWINL") = Value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
           Public Property RINR() As String
                Get
                    ' Text properties call ToString on the stored Object. An unset RINR therefore
                    ' returns its default "0.0".
                    Return Me("RINR").ToString
                End Get
                Set(ByVal value As String)
                    ' The string is stored exactly as given, with no trimming or numeric
                    ' normalisation.
                    Me("RINR") = value
                End Set
            End Property

            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PRPWINT() As Int32
                Get
                    Return Me("PRPWINT")
                End Get
                Set(ByVal Value As Int32)
                    Me("PRPWINT") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PRPWINL() As Int32
                Get
                    Return Me("PRPWINL")
                End Get
                Set(ByVal Value As Int32)
                    Me("PRPWINL") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property RFMVWINT() As Int32
                Get
                    Return Me("RFMVWINT")
                End Get
                Set(ByVal Value As Int32)
                    Me("RFMVWINT") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property RFMVWINL() As Int32
                Get
                    Return Me("RFMVWINL")
                End Get
                Set(ByVal Value As Int32)
                    Me("RFMVWINL") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property MNIWINT() As Int32
                Get
                    Return Me("MNIWINT")
                End Get
                Set(ByVal Value As Int32)
                    Me("MNIWINT") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property MNIWINL() As Int32
                Get
                    Return Me("MNIWINL")
                End Get
                Set(ByVal Value As Int32)
                    Me("MNIWINL") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property MNIWINW() As Int32
                Get
                    Return Me("MNIWINW")
                End Get
                Set(ByVal Value As Int32)
                    Me("MNIWINW") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property MNIWINH() As Int32
                Get
                    Return Me("MNIWINH")
                End Get
                Set(ByVal Value As Int32)
                    Me("MNIWINH") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property GET_NET_PCB() As Int32
                Get
                    Return Me("GET_NET_PCB")
                End Get
                Set(ByVal Value As Int32)
                    Me("GET_NET_PCB") = Value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
           Public Property PCB_DIR() As String
                Get
                    ' When PCB_DIR is absent from the file, this returns the default built from
                    ' FREE_DIR plus "PCB\" at type initialisation.
                    Return Me("PCB_DIR").ToString
                End Get
                Set(ByVal value As String)
                    Me("PCB_DIR") = value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property CenterZoom() As Int32
                Get
                    Return Me("CenterZoom")
                End Get
                Set(ByVal Value As Int32)
                    Me("CenterZoom") = Value
                End Set
            End Property
            Public Property WheelValue() As Double
                Get
                    ' With no validator attribute and a Double declaration, the getter only
                    ' converts the stored Double back out. An unset value yields 1.25.
                    Return Me("WheelValue")
                End Get
                Set(ByVal Value As Double)
                    Me("WheelValue") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property RE_SEL() As Int32
                Get
                    Return Me("RE_SEL")
                End Get
                Set(ByVal Value As Int32)
                    Me("RE_SEL") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PRTWINT() As Int32
                Get
                    Return Me("PRTWINT")
                End Get
                Set(ByVal Value As Int32)
                    Me("PRTWINT") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PRTWINL() As Int32
                Get
                    Return Me("PRTWINL")
                End Get
                Set(ByVal Value As Int32)
                    Me("PRTWINL") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PPHLWINT() As Int32
                Get
                    Return Me("PPHLWINT")
                End Get
                Set(ByVal Value As Int32)
                    Me("PPHLWINT") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PPHLWINL() As Int32
                Get
                    Return Me("PPHLWINL")
                End Get
                Set(ByVal Value As Int32)
                    Me("PPHLWINL") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property NVWINT() As Int32
                Get
                    Return Me("NVWINT")
                End Get
                Set(ByVal Value As Int32)
                    Me("NVWINT") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property NVWINL() As Int32
                Get
                    Return Me("NVWINL")
                End Get
                Set(ByVal Value As Int32)
                    Me("NVWINL") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property SCRLBTN() As Int32
                Get
                    Return Me("SCRLBTN")
                End Get
                Set(ByVal Value As Int32)
                    Me("SCRLBTN") = Value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
           Public Property PARTPATH() As String
                Get
                    Return Me("PARTPATH").ToString
                End Get
                Set(ByVal value As String)
                    Me("PARTPATH") = value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PTNMODE() As Int32
                Get
                    Return Me("PTNMODE")
                End Get
                Set(ByVal Value As Int32)
                    Me("PTNMODE") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property ORE_COLOR_TYP() As Int32
                Get
                    ' The getter reads the ORECOLORTYP attribute, not an attribute named after the
                    ' property, so renaming the property leaves the file format unchanged.
                    Return Me("ORECOLORTYP")
                End Get
                Set(ByVal Value As Int32)
                    ' The setter stores the absolute value, so assigning -3 saves 3 and reading it
                    ' back gives 3. Int32.MinValue has no positive counterpart, and Math.Abs
                    ' raises OverflowException for it.
                    Me("ORECOLORTYP") = Math.Abs(Value)
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PBAN_CHK() As Int32
                Get
                    Return Me("PBANCHK")
                End Get
                Set(ByVal Value As Int32)
                    ' Same absolute-value rule as ORE_COLOR_TYP: -1 becomes 1 before it reaches
                    ' the PBANCHK attribute.
                    Me("PBANCHK") = Math.Abs(Value)
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PTN_LINE_SORT() As Int32
                Get
                    Return Me("PTN_LINE_SORT")
                End Get
                Set(ByVal Value As Int32)
                    ' PTN_LINE_SORT also stores Math.Abs of the input, so negative sort codes can
                    ' never be written to the file through this property.
                    Me("PTN_LINE_SORT") = Math.Abs(Value)
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property Update() As Int32
                Get
                    ' Reads the CONFIG element's own Update attribute, which defaults to 1 when
                    ' the file does not set it.
                    Return Me("Update")
                End Get
                Set(ByVal Value As Int32)
                    Me("Update") = Value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property ASide() As String
                Get
                    ' Returns the empty-string default when ASide is unset. The same holds for
                    ' BSide and Remarks.
                    Return Me("ASide").ToString
                End Get
                Set(ByVal value As String)
                    Me("ASide") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property BSide() As String
                Get
                    Return Me("BSide").ToString
                End Get
                Set(ByVal value As String)
                    Me("BSide") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Remarks() As String
                Get
                    Return Me("Remarks").ToString
                End Get
                Set(ByVal value As String)
                    Me("Remarks") = value
                End Set
            End Property
            ''' <summary>
            ''' One collection exists per section class, shared by all of its instances. It stays
            ''' Nothing until the first instance is constructed, and because the framework only
            ''' reaches Properties through an instance, the constructor has always filled it by
            ''' then.
            ''' </summary>
            Private Shared _Properties As ConfigurationPropertyCollection

            ''' <summary>
            ''' The configuration system takes the element's complete property set from this
            ''' override. That is why the constructor must register every attribute the class reads
            ''' or writes.
            ''' </summary>
            Protected Overrides ReadOnly Property Properties() As ConfigurationPropertyCollection
                Get
                    Return _Properties
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Section kept under "SYSTEM" with 39 registered attributes: recent-file slots, display
        ''' flags and sizes, numeric offsets, and the main window's state and bounds. Unlike the
        ''' other sections, it declares two default properties. The public integer one gives indexed
        ''' access to the recent slots, and the protected string one routes every Me("name") lookup
        ''' in this class to the base indexer.
        ''' </summary>
        Public NotInheritable Class SysValSection
            Inherits ConfigurationSection
            ''' <summary>
            ''' SILKPOS is an Int32 with text default "0", converted when the property is built.
            ''' </summary>
            Private Shared _SILKPOS As New ConfigurationProperty("SILKPOS", GetType(Int32), "0", DefaultOption)

            '// Recent 
            Private Shared _RECENT1 As New ConfigurationProperty("RECENT1", GetType(String), "", DefaultOption)
            ''' <summary>
            ''' RECENT1 to RECENT4 form four text slots. They can be reached by their own properties
            ''' or by RECENT(Index) with Index 1 to 4, and both routes read and write the same
            ''' attribute.
            ''' </summary>
            Private Shared _RECENT2 As New ConfigurationProperty("RECENT2", GetType(String), "", DefaultOption)
            Private Shared _RECENT3 As New ConfigurationProperty("RECENT3", GetType(String), "", DefaultOption)
            Private Shared _RECENT4 As New ConfigurationProperty("RECENT4", GetType(String), "", DefaultOption)
            '// Language
            Private Shared _C_DISP_SORT As New ConfigurationProperty("C_DISP_SORT", GetType(Int32), "0", DefaultOption)
            ''' <summary>
            ''' LANGUAGE and C_DISP_SORT are Int32 values defaulting to 0.
            ''' </summary>
            Private Shared _LANGUAGE As New ConfigurationProperty("LANGUAGE", GetType(Int32), "0", DefaultOption)
            ''' <summary>
            ''' MPASS is kept as ordinary attribute text, empty by default, with no transformation
            ''' on read or write.
            ''' </summary>
            Private Shared _MPASS As New ConfigurationProperty("MPASS", GetType(String), "", DefaultOption)
            '// Add Script.ini for MagicLut 
            Private Shared _MGRIP As New ConfigurationProperty("MGRIP", GetType(Int32), &H400000, DefaultOption)
            Private Shared _COC_TYPE As New ConfigurationProperty("COC_TYPE", GetType(Int32), "3", DefaultOption)
            ''' <summary>
            ''' COC_SIZE and REF_SIZE are Single values whose text default "1" converts to 1.0.
            ''' MARK_SIZE is also Single, with text default "0.25".
            ''' </summary>
            Private Shared _COC_SIZE As New ConfigurationProperty("COC_SIZE", GetType(Single), "1", DefaultOption)
            Private Shared _REF_TYPE As New ConfigurationProperty("REF_TYPE", GetType(Int32), "3", DefaultOption)
            Private Shared _REF_SIZE As New ConfigurationProperty("REF_SIZE", GetType(Single), "1", DefaultOption)
            Private Shared _PIN_NAME As New ConfigurationProperty("PIN_NAME", GetType(Int32), "1", DefaultOption)
            Private Shared _PIN_SIZE As New ConfigurationProperty("PIN_SIZE", GetType(Int32), "14", DefaultOption)
            Private Shared _VG_DISP As New ConfigurationProperty("VG_DISP", GetType(Int32), "1", DefaultOption)
            Private Shared _NC_DISP As New ConfigurationProperty("NC_DISP", GetType(Int32), "0", DefaultOption)
            Private Shared _PS_DISP As New ConfigurationProperty("PS_DISP", GetType(Int32), "1", DefaultOption)
            Private Shared _MARK_SIZE As New ConfigurationProperty("MARK_SIZE", GetType(Single), "0.25", DefaultOption)
            Private Shared _LAND_DISP As New ConfigurationProperty("LAND_DISP", GetType(Int32), "0", DefaultOption)
            Private Shared _LINE_DISP As New ConfigurationProperty("LINE_DISP", GetType(Int32), "1", DefaultOption)
            Private Shared _HOLE_DISP As New ConfigurationProperty("HOLE_DISP", GetType(Int32), "0", DefaultOption)
            Private Shared _FACTORY As New ConfigurationProperty("FACTORY", GetType(Int32), "0", DefaultOption)
            ''' <summary>
            ''' LAST_VER is text defaulting to "1.0.0". It is stored as a plain string, and nothing
            ''' here parses it into parts.
            ''' </summary>
            Private Shared _LAST_VER As New ConfigurationProperty("LAST_VER", GetType(String), "1.0.0", DefaultOption)
            Private Shared _SUCTION As New ConfigurationProperty("SUCTION", GetType(Int32), "1", DefaultOption)
            Private Shared _rOffType As New ConfigurationProperty("rOffType", GetType(Int32), "0", DefaultOption)
            ''' <summary>
            ''' rOffLen is declared as text with default "0", while its companion rOffType is an
            ''' Int32. The length is therefore kept as written and not converted.
            ''' </summary>
            Private Shared _rOffLen As New ConfigurationProperty("rOffLen", GetType(String), "0", DefaultOption)
            Private Shared _GridSelStyle As New ConfigurationProperty("GridSelStyle", GetType(Int32), 0, DefaultOption)
            Private Shared _DispMiniWindow As New ConfigurationProperty("DispMiniWindow", GetType(Int32), 1, DefaultOption)
            Private Shared _DEBUG_COMMAND As New ConfigurationProperty("DEBUG_COMMAND", GetType(Int32), 0, DefaultOption)
            ''' <summary>
            ''' ErrorRangeOfArc is declared with type String and default "0.0001", although its
            ''' public property is typed Single. Conversion between the two happens in the
            ''' property's getter.
            ''' </summary>
            Private Shared _ErrorRangeOfArc As New ConfigurationProperty("ErrorRangeOfArc", GetType(String), "0.0001", DefaultOption)
            Private Shared _OPEN_ASIST As New ConfigurationProperty("OPEN_ASIST", GetType(Int32), 1, DefaultOption)
            ' 20191023 apply Cortona mark from AOI 
            Private Shared _USE_CORTANA As New ConfigurationProperty("USE_CORTANA", GetType(Int32), 0, DefaultOption)
            ''' <summary>
            ''' The main window state uses the FormWindowState enum type directly. Its default
            ''' Normal needs no conversion, and the value is written to the file through the enum's
            ''' type converter as the member name.
            ''' </summary>
            Private Shared _WindowState_MF As New ConfigurationProperty("WindowState_MF", GetType(System.Windows.Forms.FormWindowState), System.Windows.Forms.FormWindowState.Normal, DefaultOption)
            ''' <summary>
            ''' Top_MF, Left_MF, Height_MF and Width_MF default to -1 as integer literals, unlike
            ''' the 0 or 999999 text defaults elsewhere.
            ''' </summary>
            Private Shared _Top_MF As New ConfigurationProperty("Top_MF", GetType(Int32), -1, DefaultOption)
            Private Shared _Left_MF As New ConfigurationProperty("Left_MF", GetType(Int32), -1, DefaultOption)
            Private Shared _Height_MF As New ConfigurationProperty("Height_MF", GetType(Int32), -1, DefaultOption)
            Private Shared _Width_MF As New ConfigurationProperty("Width_MF", GetType(Int32), -1, DefaultOption)
            ''' <summary>
            ''' BackUp2nd is text with an empty default, and it is the last attribute registered in
            ''' this section.
            ''' </summary>
            Private Shared _BackUp2nd As New ConfigurationProperty("BackUp2nd", GetType(String), "", DefaultOption)
            ''' <summary>
            ''' Registers all 39 attributes. The Add order differs slightly from declaration order
            ''' (SUCTION before LAST_VER, Width_MF before Height_MF), but only membership matters
            ''' for loading. Every declared field is added, so every attribute named in this class
            ''' is recognised in the file.
            ''' </summary>
            Public Sub New()
                _Properties = New ConfigurationPropertyCollection()
                _Properties.Add(_SILKPOS)

                _Properties.Add(_RECENT1)
                _Properties.Add(_RECENT2)
                _Properties.Add(_RECENT3)
                _Properties.Add(_RECENT4)

                _Properties.Add(_C_DISP_SORT)
                _Properties.Add(_LANGUAGE)
                _Properties.Add(_MPASS)

                '// Add ScrLut info.in for MagicLut
                _Properties.Add(_MGRIP)
                _Properties.Add(_COC_TYPE)
                _Properties.Add(_COC_SIZE)
                _Properties.Add(_REF_TYPE)
                _Properties.Add(_REF_SIZE)
                _Properties.Add(_PIN_NAME)
                _Properties.Add(_PIN_SIZE)
                _Properties.Add(_VG_DISP)
                _Properties.Add(_NC_DISP)
                _Properties.Add(_PS_DISP)
                _Properties.Add(_MARK_SIZE)
                _Properties.Add(_LAND_DISP)
                _Properties.Add(_LINE_DISP)
                _Properties.Add(_HOLE_DISP)
                _Properties.Add(_FACTORY)
                _Properties.Add(_SUCTION)
                _Properties.Add(_LAST_VER)
                _Properties.Add(_rOffType)
                _Properties.Add(_rOffLen)
                _Properties.Add(_GridSelStyle)
                _Properties.Add(_DispMiniWindow)
                _Properties.Add(_OPEN_ASIST)
                ' 20191023 apply Cortona mark from AOI
                _Properties.Add(_USE_CORTANA)
                _Properties.Add(_DEBUG_COMMAND)
                _Properties.Add(_ErrorRangeOfArc)
                _Properties.Add(_WindowState_MF)
                _Properties.Add(_Top_MF)
                _Properties.Add(_Left_MF)
                _Properties.Add(_Width_MF)
                _Properties.Add(_Height_MF)

                _Properties.Add(_BackUp2nd)

            End Sub

            ''' <summary>
            ''' The attribute names the range 0 to 999999 taken from _Min and _Max.
            ''' </summary>
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property SILKPOS() As Int32
                Get
                    ' Because this class declares a string-keyed default property, Me("SILKPOS")
                    ' calls RECENT("SILKPOS"), which forwards to MyBase.Item("SILKPOS"). The
                    ' result is then converted to Int32.
                    Return Me("SILKPOS")
                End Get
                Set(ByVal Value As Int32)
                    Me("SILKPOS") = Value
                End Set
            End Property

            '// Recent 
            Default Public Property RECENT(ByVal Index As Integer) As String
                Get
                    ' The string concatenation makes Me(...) bind to the protected string overload
                    ' below, not back to this integer overload, so the call does not recurse.
                    Return Me("RECENT" + Index.ToString).ToString
                End Get
                Set(ByVal value As String)
                    Me("RECENT" + Index.ToString) = value
                End Set
            End Property
            ''' <summary>
            ''' Me("名前") の読み書き。既定プロパティ RECENT(Index) があると Me("名前") はそちらへ行くため、
            ''' 文字列の添字はここから ConfigurationElement.Item(名前) へ渡す
            ''' </summary>
            Default Protected Property RECENT(ByVal propertyName As String) As Object
                Get
                    Return MyBase.Item(propertyName)
                End Get
                Set(ByVal value As Object)
                    MyBase.Item(propertyName) = value
                End Set
            End Property
            ''' <summary>
            ''' RECENT1 shares its storage with RECENT(1). Setting RECENT1 to "a.dat" and then
            ''' reading RECENT(1) returns "a.dat".
            ''' </summary>
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property RECENT1() As String
                Get
                    Return Me("RECENT1").ToString
                End Get
                Set(ByVal value As String)
                    Me("RECENT1") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property RECENT2() As String
                Get
                    Return Me("RECENT2").ToString
                End Get
                Set(ByVal value As String)
                    Me("RECENT2") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property RECENT3() As String
                Get
                    Return Me("RECENT3").ToString
                End Get
                Set(ByVal value As String)
                    Me("RECENT3") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property RECENT4() As String
                Get
                    Return Me("RECENT4").ToString
                End Get
                Set(ByVal value As String)
                    Me("RECENT4") = value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property C_DISP_SORT() As Int32
                Get
                    Return Me("C_DISP_SORT")
                End Get
                Set(ByVal Value As Int32)
                    Me("C_DISP_SORT") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property LANGUAGE() As Int32
                Get
                    Return Me("LANGUAGE")
                End Get
                Set(ByVal Value As Int32)
                    Me("LANGUAGE") = Value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property MPASS() As String
                Get
                    ' The getter returns the stored text, or the empty default when MPASS is
                    ' unset.
                    Return Me("MPASS").ToString
                End Get
                Set(ByVal value As String)
                    Me("MPASS") = value
                End Set
            End Property
            '// Add ScrLut info.in for MagicLut
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property MGRIP() As Int32
                Get
                    ' Returns the stored Int32, or the integer-literal default when MGRIP is
                    ' absent.
                    Return Me("MGRIP")
                End Get
                Set(ByVal Value As Int32)
                    Me("MGRIP") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property COC_TYPE() As Int32
                Get
                    Return Me("COC_TYPE")
                End Get
                Set(ByVal Value As Int32)
                    Me("COC_TYPE") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property COC_SIZE() As Single
                Get
                    ' CDbl widens the stored Single to Double, and the return then narrows it back
                    ' to Single. The default 1 comes back as 1.
                    Return CDbl(Me("COC_SIZE"))
                End Get
                Set(ByVal Value As Single)
                    Me("COC_SIZE") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property REF_TYPE() As Int32
                Get
                    Return Me("REF_TYPE")
                End Get
                Set(ByVal Value As Int32)
                    Me("REF_TYPE") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property REF_SIZE() As Single
                Get
                    Return CDbl(Me("REF_SIZE"))
                End Get
                Set(ByVal Value As Single)
                    ' Stores the Single as given. REF_SIZE shares its layout and conversion with
                    ' COC_SIZE.
                    Me("REF_SIZE") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PIN_NAME() As Int32
                Get
                    Return Me("PIN_NAME")
                End Get
                Set(ByVal Value As Int32)
                    Me("PIN_NAME") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PIN_SIZE() As Int32
                Get
                    Return Me("PIN_SIZE")
                End Get
                Set(ByVal Value As Int32)
                    Me("PIN_SIZE") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property VG_DISP() As Int32
                Get
                    Return Me("VG_DISP")
                End Get
                Set(ByVal Value As Int32)
                    ' VG_DISP stores Math.Abs of the input, so -1 is saved as 1; NC_DISP and
                    ' PS_DISP below follow the same rule. Int32.MinValue raises OverflowException
                    ' in Math.Abs.
                    Me("VG_DISP") = Math.Abs(Value)
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property NC_DISP() As Int32
                Get
                    Return Me("NC_DISP")
                End Get
                Set(ByVal Value As Int32)
                    Me("NC_DISP") = Math.Abs(Value)
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PS_DISP() As Int32
                Get
                    Return Me("PS_DISP")
                End Get
                Set(ByVal Value As Int32)
                    Me("PS_DISP") = Math.Abs(Value)
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property MARK_SIZE() As Single
                Get
                    ' Same widen-then-narrow conversion as COC_SIZE. The default text "0.25"
                    ' yields 0.25.
                    Return CDbl(Me("MARK_SIZE"))
                End Get
                Set(ByVal Value As Single)
                    Me("MARK_SIZE") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property LAND_DISP() As Int32
                Get
                    ' LAND_DISP, LINE_DISP and HOLE_DISP store their input unchanged, unlike the
                    ' three DISP properties above that apply Math.Abs.
                    Return Me("LAND_DISP")
                End Get
                Set(ByVal Value As Int32)
                    Me("LAND_DISP") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property LINE_DISP() As Int32
                Get
                    Return Me("LINE_DISP")
                End Get
                Set(ByVal Value As Int32)
                    Me("LINE_DISP") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property HOLE_DISP() As Int32
                Get
                    Return Me("HOLE_DISP")
                End Get
                Set(ByVal Value As Int32)
                    Me("HOLE_DISP") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property FACTORY() As Int32
                Get
                    Return Me("FACTORY")
                End Get
                Set(ByVal Value As Int32)
                    Me("FACTORY") = Value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property LAST_VER() As String
                Get
                    ' Returns "1.0.0" when the file holds no LAST_VER attribute.
                    Return Me("LAST_VER").ToString
                End Get
                Set(ByVal value As String)
                    Me("LAST_VER") = value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property SUCTION() As Int32
                Get
                    Return Me("SUCTION")
                End Get
                Set(ByVal Value As Int32)
                    Me("SUCTION") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property rOffType() As Int32
                Get
                    Return Me("rOffType")
                End Get
                Set(ByVal Value As Int32)
                    Me("rOffType") = Value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property rOffLen() As String
                Get
                    ' Returns the stored text, "0" by default. Any numeric interpretation is left
                    ' to the caller.
                    Return Me("rOffLen").ToString
                End Get
                Set(ByVal value As String)
                    Me("rOffLen") = value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property GridSelStyle() As Int32
                Get
                    Return Me("GridSelStyle")
                End Get
                Set(ByVal Value As Int32)
                    Me("GridSelStyle") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property DispMiniWindow() As Int32
                Get
                    Return Me("DispMiniWindow")
                End Get
                Set(ByVal Value As Int32)
                    Me("DispMiniWindow") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property DEBUG_COMMAND() As Int32
                Get
                    Return Me("DEBUG_COMMAND")
                End Get
                Set(ByVal Value As Int32)
                    Me("DEBUG_COMMAND") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property ErrorRangeOfArc() As Single
                Get
                    ' The stored value is the text declared for this attribute, for example the
                    ' default "0.0001". Returning it as Single applies Visual Basic's
                    ' string-to-number conversion, which follows the current culture's decimal
                    ' separator, so "0.0001" gives 0.0001 under a culture that uses a period.
                    Return Me("ErrorRangeOfArc")
                End Get
                Set(ByVal Value As Single)
                    Me("ErrorRangeOfArc") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property OPEN_ASIST() As Int32
                Get
                    Return Me("OPEN_ASIST")
                End Get
                Set(ByVal Value As Int32)
                    Me("OPEN_ASIST") = Value
                End Set
            End Property
            ' 20191023 apply Cortona mark from AOI
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property USE_CORTANA() As Int32
                Get
                    Return Me("USE_CORTANA")
                End Get
                Set(ByVal Value As Int32)
                    Me("USE_CORTANA") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property WindowState_MF() As System.Windows.Forms.FormWindowState
                Get
                    ' The stored FormWindowState comes back through late-bound conversion to the
                    ' enum, Normal by default.
                    Return Me("WindowState_MF")
                End Get
                Set(ByVal Value As System.Windows.Forms.FormWindowState)
                    Me("WindowState_MF") = Value
                End Set
            End Property

            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property Top_MF() As Int32
                Get
                    ' Returns -1 when Top_MF is absent. The other three bounds follow the same
                    ' pattern.
                    Return Me("Top_MF")
                End Get
                Set(ByVal Value As Int32)
                    Me("Top_MF") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property Left_MF() As Int32
                Get
                    Return Me("Left_MF")
                End Get
                Set(ByVal Value As Int32)
                    Me("Left_MF") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property Height_MF() As Int32
                Get
                    Return Me("Height_MF")
                End Get
                Set(ByVal Value As Int32)
                    Me("Height_MF") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property Width_MF() As Int32
                Get
                    Return Me("Width_MF")
                End Get
                Set(ByVal Value As Int32)
                    Me("Width_MF") = Value
                End Set
            End Property

            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)>
            Public Property BackUp2nd() As String
                Get
                    ' Unlike the other text getters, this one converts the stored Object to String
                    ' directly instead of calling ToString.
                    Return Me("BackUp2nd")
                End Get
                Set(ByVal Value As String)
                    Me("BackUp2nd") = Value
                End Set
            End Property

            ''' <summary>
            ''' Shared property collection for SYSTEM, refilled by each construction and reached
            ''' through the Properties override below.
            ''' </summary>
            Private Shared _Properties As ConfigurationPropertyCollection

            Protected Overrides ReadOnly Property Properties() As ConfigurationPropertyCollection
                Get
                    Return _Properties
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Section layout shared by the PX, X and X2 elements, with 30 registered attributes.
        ''' Method and Man are integers, followed by two groups of 13 text slots and then DefaultDir
        ''' and DefaultName. Since the property collection is Shared, the three sections have
        ''' identical attribute sets while their values stay separate per element.
        ''' </summary>
        Public NotInheritable Class XSeries
            Inherits ConfigurationSection
            ''' <summary>
            ''' Method and Man are Int32 values defaulting to 0.
            ''' </summary>
            Private Shared _Method As New ConfigurationProperty("Method", GetType(Int32), "0", DefaultOption)
            Private Shared _Man As New ConfigurationProperty("Man", GetType(Int32), "0", DefaultOption)
            ''' <summary>
            ''' The first text group, Count1 and Count11 through Count112, is declared with Nothing
            ''' as its default. The CR section uses the empty string instead.
            ''' </summary>
            Private Shared _Count1 As New ConfigurationProperty("Count1", GetType(String), Nothing, DefaultOption)
            Private Shared _Count11 As New ConfigurationProperty("Count11", GetType(String), Nothing, DefaultOption)
            Private Shared _Count12 As New ConfigurationProperty("Count12", GetType(String), Nothing, DefaultOption)
            Private Shared _Count13 As New ConfigurationProperty("Count13", GetType(String), Nothing, DefaultOption)
            Private Shared _Count14 As New ConfigurationProperty("Count14", GetType(String), Nothing, DefaultOption)
            Private Shared _Count15 As New ConfigurationProperty("Count15", GetType(String), Nothing, DefaultOption)
            Private Shared _Count16 As New ConfigurationProperty("Count16", GetType(String), Nothing, DefaultOption)
            Private Shared _Count17 As New ConfigurationProperty("Count17", GetType(String), Nothing, DefaultOption)
            Private Shared _Count18 As New ConfigurationProperty("Count18", GetType(String), Nothing, DefaultOption)
            Private Shared _Count19 As New ConfigurationProperty("Count19", GetType(String), Nothing, DefaultOption)
            Private Shared _Count110 As New ConfigurationProperty("Count110", GetType(String), Nothing, DefaultOption)
            Private Shared _Count111 As New ConfigurationProperty("Count111", GetType(String), Nothing, DefaultOption)
            Private Shared _Count112 As New ConfigurationProperty("Count112", GetType(String), Nothing, DefaultOption)

            ''' <summary>
            ''' The second group mirrors the first: Count2 and Count21 through Count212, again 13
            ''' names with Nothing as the default.
            ''' </summary>
            Private Shared _Count2 As New ConfigurationProperty("Count2", GetType(String), Nothing, DefaultOption)
            Private Shared _Count21 As New ConfigurationProperty("Count21", GetType(String), Nothing, DefaultOption)
            Private Shared _Count22 As New ConfigurationProperty("Count22", GetType(String), Nothing, DefaultOption)
            Private Shared _Count23 As New ConfigurationProperty("Count23", GetType(String), Nothing, DefaultOption)
            Private Shared _Count24 As New ConfigurationProperty("Count24", GetType(String), Nothing, DefaultOption)
            Private Shared _Count25 As New ConfigurationProperty("Count25", GetType(String), Nothing, DefaultOption)
            Private Shared _Count26 As New ConfigurationProperty("Count26", GetType(String), Nothing, DefaultOption)
            Private Shared _Count27 As New ConfigurationProperty("Count27", GetType(String), Nothing, DefaultOption)
            Private Shared _Count28 As New ConfigurationProperty("Count28", GetType(String), Nothing, DefaultOption)
            Private Shared _Count29 As New ConfigurationProperty("Count29", GetType(String), Nothing, DefaultOption)
            Private Shared _Count210 As New ConfigurationProperty("Count210", GetType(String), Nothing, DefaultOption)
            Private Shared _Count211 As New ConfigurationProperty("Count211", GetType(String), Nothing, DefaultOption)
            Private Shared _Count212 As New ConfigurationProperty("Count212", GetType(String), Nothing, DefaultOption)
            ''' <summary>
            ''' DefaultDir and DefaultName close the list, also with Nothing as the default.
            ''' </summary>
            Private Shared _DefaultDir As New ConfigurationProperty("DefaultDir", GetType(String), Nothing, DefaultOption)
            Private Shared _DefaultName As New ConfigurationProperty("DefaultName", GetType(String), Nothing, DefaultOption)
            ''' <summary>
            ''' Registers all 30 attributes of the layout. PX, X and X2 each construct their own
            ''' instance, and every construction replaces the Shared collection with an equivalent
            ''' one.
            ''' </summary>
            Public Sub New()
                _Properties = New ConfigurationPropertyCollection()

                _Properties.Add(_Method)
                _Properties.Add(_Man)
                _Properties.Add(_Count1)
                _Properties.Add(_Count11)
                _Properties.Add(_Count12)
                _Properties.Add(_Count13)
                _Properties.Add(_Count14)
                _Properties.Add(_Count15)
                _Properties.Add(_Count16)
                _Properties.Add(_Count17)
                _Properties.Add(_Count18)
                _Properties.Add(_Count19)
                _Properties.Add(_Count110)
                _Properties.Add(_Count111)
                _Properties.Add(_Count112)

                _Properties.Add(_Count2)
                _Properties.Add(_Count21)
                _Properties.Add(_Count22)
                _Properties.Add(_Count23)
                _Properties.Add(_Count24)
                _Properties.Add(_Count25)
                _Properties.Add(_Count26)
                _Properties.Add(_Count27)
                _Properties.Add(_Count28)
                _Properties.Add(_Count29)
                _Properties.Add(_Count210)
                _Properties.Add(_Count211)
                _Properties.Add(_Count212)
                _Properties.Add(_DefaultDir)
                _Properties.Add(_DefaultName)

            End Sub
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property Method() As Int32
                Get
                    ' The attribute names the range 0 to 999999 taken from _Min and _Max. The
                    ' getter converts the stored Object to Int32 on return.
                    Return Me("Method")
                End Get
                Set(ByVal Value As Int32)
                    Me("Method") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property Man() As Int32
                Get
                    Return Me("Man")
                End Get
                Set(ByVal Value As Int32)
                    Me("Man") = Value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count1() As String
                Get
                    ' Reads the Count1 attribute of whichever element this instance belongs to, so
                    ' PX().Count1 and X().Count1 are different values.
                    Return Me("Count1").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count1") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count11() As String
                Get
                    ' Count11 is a separate attribute named by a literal string, not an index
                    ' derived from Count1. Adding a slot means adding a field, an Add call and a
                    ' property.
                    Return Me("Count11").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count11") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count12() As String
                Get
                    Return Me("Count12").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count12") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count13() As String
                Get
                    Return Me("Count13").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count13") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count14() As String
                Get
                    Return Me("Count14").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count14") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count15() As String
                Get
                    Return Me("Count15").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count15") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count16() As String
                Get
                    Return Me("Count16").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count16") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count17() As String
                Get
                    Return Me("Count17").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count17") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count18() As String
                Get
                    Return Me("Count18").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count18") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count19() As String
                Get
                    Return Me("Count19").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count19") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count110() As String
                Get
                    Return Me("Count110").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count110") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count111() As String
                Get
                    Return Me("Count111").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count111") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count112() As String
                Get
                    Return Me("Count112").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count112") = value
                End Set
            End Property

            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count2() As String
                Get
                    ' Start of the second group. Count2 is independent of Count1 and of every
                    ' Count2x slot.
                    Return Me("Count2").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count2") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count21() As String
                Get
                    Return Me("Count21").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count21") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count22() As String
                Get
                    Return Me("Count22").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count22") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count23() As String
                Get
                    Return Me("Count23").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count23") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count24() As String
                Get
                    Return Me("Count24").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count24") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count25() As String
                Get
                    Return Me("Count25").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count25") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count26() As String
                Get
                    Return Me("Count26").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count26") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count27() As String
                Get
                    Return Me("Count27").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count27") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count28() As String
                Get
                    Return Me("Count28").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count28") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count29() As String
                Get
                    Return Me("Count29").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count29") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count210() As String
                Get
                    Return Me("Count210").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count210") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count211() As String
                Get
                    Return Me("Count211").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count211") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Count212() As String
                Get
                    Return Me("Count212").ToString
                End Get
                Set(ByVal value As String)
                    Me("Count212") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property DefaultDir() As String
                Get
                    ' Returns the DefaultDir text stored in this particular X-series element.
                    Return Me("DefaultDir").ToString
                End Get
                Set(ByVal value As String)
                    Me("DefaultDir") = value
                End Set
            End Property

            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property DefaultName() As String
                Get
                    Return Me("DefaultName").ToString
                End Get
                Set(ByVal value As String)
                    Me("DefaultName") = value
                End Set
            End Property

            ''' <summary>
            ''' Shared property collection for the X-series layout.
            ''' </summary>
            Private Shared _Properties As ConfigurationPropertyCollection

            Protected Overrides ReadOnly Property Properties() As ConfigurationPropertyCollection
                Get
                    Return _Properties
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Section kept under "CR" with 14 attributes. Thirteen are text defaulting to the empty
        ''' string, and DFLAG is a Boolean defaulting to False. Each property reads and writes
        ''' through the inherited string indexer.
        ''' </summary>
        Public NotInheritable Class CRSection
            Inherits ConfigurationSection
            Private Shared _DATA As New ConfigurationProperty("DATA", GetType(String), "", DefaultOption)
            Private Shared _NAME As New ConfigurationProperty("NAME", GetType(String), "", DefaultOption)
            Private Shared _KDATA As New ConfigurationProperty("KDATA", GetType(String), "", DefaultOption)
            Private Shared _KNAME As New ConfigurationProperty("KNAME", GetType(String), "", DefaultOption)
            Private Shared _PRM As New ConfigurationProperty("PRM", GetType(String), "", DefaultOption)
            Private Shared _SYS As New ConfigurationProperty("SYS", GetType(String), "", DefaultOption)
            Private Shared _DDATA As New ConfigurationProperty("DDATA", GetType(String), "", DefaultOption)
            ''' <summary>
            ''' DFLAG here is Boolean, while the same attribute name in ViewSection is declared as
            ''' text. The two never meet because they belong to different elements.
            ''' </summary>
            Private Shared _DFLAG As New ConfigurationProperty("DFLAG", GetType(Boolean), False, DefaultOption)
            Private Shared _ORG As New ConfigurationProperty("ORG", GetType(String), "", DefaultOption)
            Private Shared _ORG_NAME As New ConfigurationProperty("ORG_NAME", GetType(String), "", DefaultOption)
            ''' <summary>
            ''' The field carries a double underscore because the attribute itself is named "_NEW"
            ''' and the field adds one more underscore in front of it, as the other fields do.
            ''' </summary>
            Private Shared __NEW As New ConfigurationProperty("_NEW", GetType(String), "", DefaultOption)
            Private Shared _NEW_NAME As New ConfigurationProperty("NEW_NAME", GetType(String), "", DefaultOption)
            Private Shared _PUT As New ConfigurationProperty("PUT", GetType(String), "", DefaultOption)
            Private Shared _PUT_NAME As New ConfigurationProperty("PUT_NAME", GetType(String), "", DefaultOption)
            ''' <summary>
            ''' Registers all 14 CR attributes in declaration order.
            ''' </summary>
            Public Sub New()
                _Properties = New ConfigurationPropertyCollection()
                _Properties.Add(_DATA)
                _Properties.Add(_NAME)
                _Properties.Add(_KDATA)
                _Properties.Add(_KNAME)
                _Properties.Add(_PRM)
                _Properties.Add(_SYS)
                _Properties.Add(_DDATA)
                _Properties.Add(_DFLAG)
                _Properties.Add(_ORG)
                _Properties.Add(_ORG_NAME)
                _Properties.Add(__NEW)
                _Properties.Add(_NEW_NAME)
                _Properties.Add(_PUT)
                _Properties.Add(_PUT_NAME)

            End Sub

            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property DATA() As String
                Get
                    ' Returns the stored DATA text, or "" when the attribute is absent.
                    Return Me("DATA").ToString
                End Get
                Set(ByVal value As String)
                    Me("DATA") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property NAME() As String
                Get
                    Return Me("NAME").ToString
                End Get
                Set(ByVal value As String)
                    Me("NAME") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property KDATA() As String
                Get
                    Return Me("KDATA").ToString
                End Get
                Set(ByVal value As String)
                    Me("KDATA") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property KNAME() As String
                Get
                    Return Me("KNAME").ToString
                End Get
                Set(ByVal value As String)
                    Me("KNAME") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property PRM() As String
                Get
                    Return Me("PRM").ToString
                End Get
                Set(ByVal value As String)
                    Me("PRM") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property SYS() As String
                Get
                    Return Me("SYS").ToString
                End Get
                Set(ByVal value As String)
                    Me("SYS") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property DDATA() As String
                Get
                    Return Me("DDATA").ToString
                End Get
                Set(ByVal value As String)
                    Me("DDATA") = value
                End Set
            End Property
            ''' <summary>
            ''' DFLAG has no validator attribute. The stored Boolean is converted on return, and the
            ''' Boolean type converter writes it to the file as True or False.
            ''' </summary>
            Public Property DFLAG() As Boolean
                Get
                    Return Me("DFLAG")
                End Get
                Set(ByVal Value As Boolean)
                    Me("DFLAG") = Value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property ORG() As String
                Get
                    Return Me("ORG").ToString
                End Get
                Set(ByVal value As String)
                    Me("ORG") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property ORG_NAME() As String
                Get
                    Return Me("ORG_NAME").ToString
                End Get
                Set(ByVal value As String)
                    Me("ORG_NAME") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property _NEW() As String
                Get
                    ' The public property name starts with an underscore so that it matches the
                    ' attribute name "_NEW".
                    Return Me("_NEW").ToString
                End Get
                Set(ByVal value As String)
                    Me("_NEW") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property NEW_NAME() As String
                Get
                    Return Me("NEW_NAME").ToString
                End Get
                Set(ByVal value As String)
                    Me("NEW_NAME") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property PUT() As String
                Get
                    Return Me("PUT").ToString
                End Get
                Set(ByVal value As String)
                    Me("PUT") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property PUT_NAME() As String
                Get
                    Return Me("PUT_NAME").ToString
                End Get
                Set(ByVal value As String)
                    Me("PUT_NAME") = value
                End Set
            End Property
            ''' <summary>
            ''' Shared property collection for the CR section.
            ''' </summary>
            Private Shared _Properties As ConfigurationPropertyCollection

            Protected Overrides ReadOnly Property Properties() As ConfigurationPropertyCollection
                Get
                    Return _Properties
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Section kept under "VIEW" with 39 attributes. It holds integer display settings, a few
        ''' text values, a copy of the CR attribute names with Nothing as their default, two window
        ''' positions and an update counter. Like the other sections, it exposes each attribute
        ''' through a property that converts the stored Object.
        ''' </summary>
        Public NotInheritable Class ViewSection
            Inherits ConfigurationSection
            ''' <summary>
            ''' MPoint and the following integer flags default to 0 unless noted. Hatch defaults to
            ''' 2, PinSize to 5, and PinFlag and DrawMode to 1.
            ''' </summary>
            Private Shared _MPoint As New ConfigurationProperty("MPoint", GetType(Int32), "0", DefaultOption)
            ''' <summary>
            ''' The PRPWINT, PRPWINL and MNIWIN* names repeat those of CONFIG. They default to
            ''' 999999 here as well but are stored in the VIEW element.
            ''' </summary>
            Private Shared _PRPWINT As New ConfigurationProperty("PRPWINT", GetType(Int32), "999999", DefaultOption)
            Private Shared _PRPWINL As New ConfigurationProperty("PRPWINL", GetType(Int32), "999999", DefaultOption)
            Private Shared _MNIWINT As New ConfigurationProperty("MNIWINT", GetType(Int32), "999999", DefaultOption)
            Private Shared _MNIWINL As New ConfigurationProperty("MNIWINL", GetType(Int32), "999999", DefaultOption)
            Private Shared _MNIWINW As New ConfigurationProperty("MNIWINW", GetType(Int32), "999999", DefaultOption)
            Private Shared _MNIWINH As New ConfigurationProperty("MNIWINH", GetType(Int32), "999999", DefaultOption)
            Private Shared _AUTO As New ConfigurationProperty("AUTO", GetType(Int32), "0", DefaultOption)
            Private Shared _ALLLAY As New ConfigurationProperty("ALLLAY", GetType(Int32), "0", DefaultOption)
            Private Shared _Hatch As New ConfigurationProperty("Hatch", GetType(Int32), "2", DefaultOption)
            Private Shared _SigCol As New ConfigurationProperty("SigCol", GetType(Int32), "0", DefaultOption)
            Private Shared _SigPic As New ConfigurationProperty("SigPic", GetType(Int32), "0", DefaultOption)
            ''' <summary>
            ''' PinSize defaults to 5 in VIEW, while SYSTEM's separate PIN_SIZE defaults to 14.
            ''' </summary>
            Private Shared _PinSize As New ConfigurationProperty("PinSize", GetType(Int32), "5", DefaultOption)
            Private Shared _PinFlag As New ConfigurationProperty("PinFlag", GetType(Int32), "1", DefaultOption)
            Private Shared _DrawMode As New ConfigurationProperty("DrawMode", GetType(Int32), "1", DefaultOption)
            Private Shared _LandColor As New ConfigurationProperty("LandColor", GetType(Int32), "0", DefaultOption)
            Private Shared _LineEdge As New ConfigurationProperty("LineEdge", GetType(Int32), "0", DefaultOption)
            Private Shared _HoleDis As New ConfigurationProperty("HoleDis", GetType(Int32), "0", DefaultOption)
            ''' <summary>
            ''' CopperRes, OutwardLay and Reference are text attributes. CopperRes keeps "0.025" as
            ''' a string, and any numeric use must parse it.
            ''' </summary>
            Private Shared _CopperRes As New ConfigurationProperty("CopperRes", GetType(String), "0.025", DefaultOption)
            Private Shared _OutwardLay As New ConfigurationProperty("OutwardLay", GetType(String), "0", DefaultOption)
            Private Shared _Reference As New ConfigurationProperty("Reference", GetType(String), "", DefaultOption)
            ''' <summary>
            ''' DATA through PUT_NAME reuse the CR attribute names but default to Nothing, and DFLAG
            ''' is declared as String in this section.
            ''' </summary>
            Private Shared _DATA As New ConfigurationProperty("DATA", GetType(String), Nothing, DefaultOption)
            Private Shared _NAME As New ConfigurationProperty("NAME", GetType(String), Nothing, DefaultOption)
            Private Shared _KDATA As New ConfigurationProperty("KDATA", GetType(String), Nothing, DefaultOption)
            Private Shared _KNAME As New ConfigurationProperty("KNAME", GetType(String), Nothing, DefaultOption)
            Private Shared _PRM As New ConfigurationProperty("PRM", GetType(String), Nothing, DefaultOption)
            Private Shared _SYS As New ConfigurationProperty("SYS", GetType(String), Nothing, DefaultOption)
            Private Shared _DDATA As New ConfigurationProperty("DDATA", GetType(String), Nothing, DefaultOption)
            Private Shared _DFLAG As New ConfigurationProperty("DFLAG", GetType(String), Nothing, DefaultOption)
            Private Shared _ORG As New ConfigurationProperty("ORG", GetType(String), Nothing, DefaultOption)
            Private Shared _ORG_NAME As New ConfigurationProperty("ORG_NAME", GetType(String), Nothing, DefaultOption)
            Private Shared __NEW As New ConfigurationProperty("_NEW", GetType(String), Nothing, DefaultOption)
            Private Shared _NEW_NAME As New ConfigurationProperty("NEW_NAME", GetType(String), Nothing, DefaultOption)
            Private Shared _PUT As New ConfigurationProperty("PUT", GetType(String), Nothing, DefaultOption)
            Private Shared _PUT_NAME As New ConfigurationProperty("PUT_NAME", GetType(String), Nothing, DefaultOption)
            ''' <summary>
            ''' ColWinT and ColWinL default to 999999, matching the other window values in this
            ''' file.
            ''' </summary>
            Private Shared _ColWinT As New ConfigurationProperty("ColWinT", GetType(Int32), "999999", DefaultOption)
            Private Shared _ColWinL As New ConfigurationProperty("ColWinL", GetType(Int32), "999999", DefaultOption)
            ''' <summary>
            ''' Update in VIEW defaults to 0, unlike CONFIG's Update, which defaults to 1.
            ''' </summary>
            Private Shared _Update As New ConfigurationProperty("Update", GetType(Int32), "0", DefaultOption)
            Private Shared _PartCCW As New ConfigurationProperty("PartCCW", GetType(Int32), "0", DefaultOption)

            ''' <summary>
            ''' Registers all 39 VIEW attributes in declaration order. Any attribute the file
            ''' carries under VIEW must appear here, or loading the section fails as unrecognised.
            ''' </summary>
            Public Sub New()
                _Properties = New ConfigurationPropertyCollection()
                _Properties.Add(_MPoint)
                _Properties.Add(_PRPWINT)
                _Properties.Add(_PRPWINL)
                _Properties.Add(_MNIWINT)
                _Properties.Add(_MNIWINL)
                _Properties.Add(_MNIWINW)
                _Properties.Add(_MNIWINH)
                _Properties.Add(_AUTO)
                _Properties.Add(_ALLLAY)
                _Properties.Add(_Hatch)
                _Properties.Add(_SigCol)
                _Properties.Add(_SigPic)
                _Properties.Add(_PinSize)
                _Properties.Add(_PinFlag)
                _Properties.Add(_DrawMode)
                _Properties.Add(_LandColor)
                _Properties.Add(_LineEdge)
                _Properties.Add(_HoleDis)
                _Properties.Add(_CopperRes)
                _Properties.Add(_OutwardLay)
                _Properties.Add(_Reference)
                _Properties.Add(_DATA)
                _Properties.Add(_NAME)
                _Properties.Add(_KDATA)
                _Properties.Add(_KNAME)
                _Properties.Add(_PRM)
                _Properties.Add(_SYS)
                _Properties.Add(_DDATA)
                _Properties.Add(_DFLAG)
                _Properties.Add(_ORG)
                _Properties.Add(_ORG_NAME)
                _Properties.Add(__NEW)
                _Properties.Add(_NEW_NAME)
                _Properties.Add(_PUT)
                _Properties.Add(_PUT_NAME)
                _Properties.Add(_ColWinT)
                _Properties.Add(_ColWinL)
                _Properties.Add(_Update)
                _Properties.Add(_PartCCW)
            End Sub

            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property MPoint() As Int32
                Get
                    ' The attribute names the range 0 to 999999 taken from _Min and _Max. The
                    ' stored MPoint is converted to Int32 on return.
                    Return Me("MPoint")
                End Get
                Set(ByVal Value As Int32)
                    Me("MPoint") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PRPWINT() As Int32
                Get
                    Return Me("PRPWINT")
                End Get
                Set(ByVal Value As Int32)
                    Me("PRPWINT") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PRPWINL() As Int32
                Get
                    Return Me("PRPWINL")
                End Get
                Set(ByVal Value As Int32)
                    Me("PRPWINL") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property MNIWINT() As Int32
                Get
                    Return Me("MNIWINT")
                End Get
                Set(ByVal Value As Int32)
                    Me("MNIWINT") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property MNIWINL() As Int32
                Get
                    Return Me("MNIWINL")
                End Get
                Set(ByVal Value As Int32)
                    Me("MNIWINL") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property MNIWINW() As Int32
                Get
                    Return Me("MNIWINW")
                End Get
                Set(ByVal Value As Int32)
                    Me("MNIWINW") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property MNIWINH() As Int32
                Get
                    Return Me("MNIWINH")
                End Get
                Set(ByVal Value As Int32)
                    Me("MNIWINH") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property AUTO() As Int32
                Get
                    Return Me("AUTO")
                End Get
                Set(ByVal Value As Int32)
                    Me("AUTO") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property ALLLAY() As Int32
                Get
                    Return Me("ALLLAY")
                End Get
                Set(ByVal Value As Int32)
                    Me("ALLLAY") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property Hatch() As Int32
                Get
                    ' Returns 2 when the Hatch attribute is absent.
                    Return Me("Hatch")
                End Get
                Set(ByVal Value As Int32)
                    Me("Hatch") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property SigCol() As Int32
                Get
                    Return Me("SigCol")
                End Get
                Set(ByVal Value As Int32)
                    Me("SigCol") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property SigPic() As Int32
                Get
                    Return Me("SigPic")
                End Get
                Set(ByVal Value As Int32)
                    Me("SigPic") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PinSize() As Int32
                Get
                    Return Me("PinSize")
                End Get
                Set(ByVal Value As Int32)
                    Me("PinSize") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PinFlag() As Int32
                Get
                    Return Me("PinFlag")
                End Get
                Set(ByVal Value As Int32)
                    Me("PinFlag") = Value
                End Set
            End Property

            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property DrawMode() As Int32
                Get
                    Return Me("DrawMode")
                End Get
                Set(ByVal Value As Int32)
                    Me("DrawMode") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property LandColor() As Int32
                Get
                    Return Me("LandColor")
                End Get
                Set(ByVal Value As Int32)
                    Me("LandColor") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property LineEdge() As Int32
                Get
                    Return Me("LineEdge")
                End Get
                Set(ByVal Value As Int32)
                    Me("LineEdge") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property HoleDis() As Int32
                Get
                    Return Me("HoleDis")
                End Get
                Set(ByVal Value As Int32)
                    Me("HoleDis") = Value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property CopperRes() As String
                Get
                    ' Returns the text "0.025" by default. No number is produced here.
                    Return Me("CopperRes").ToString
                End Get
                Set(ByVal value As String)
                    Me("CopperRes") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property OutwardLay() As String
                Get
                    Return Me("OutwardLay").ToString
                End Get
                Set(ByVal value As String)
                    Me("OutwardLay") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property Reference() As String
                Get
                    Return Me("Reference").ToString
                End Get
                Set(ByVal value As String)
                    Me("Reference") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
               Public Property DATA() As String
                Get
                    ' Reads VIEW's own DATA attribute, which is independent of CR().DATA.
                    Return Me("DATA").ToString
                End Get
                Set(ByVal value As String)
                    Me("DATA") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property NAME() As String
                Get
                    Return Me("NAME").ToString
                End Get
                Set(ByVal value As String)
                    Me("NAME") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property KDATA() As String
                Get
                    Return Me("KDATA").ToString
                End Get
                Set(ByVal value As String)
                    Me("KDATA") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property KNAME() As String
                Get
                    Return Me("KNAME").ToString
                End Get
                Set(ByVal value As String)
                    Me("KNAME") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property PRM() As String
                Get
                    Return Me("PRM").ToString
                End Get
                Set(ByVal value As String)
                    Me("PRM") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property SYS() As String
                Get
                    Return Me("SYS").ToString
                End Get
                Set(ByVal value As String)
                    Me("SYS") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property DDATA() As String
                Get
                    Return Me("DDATA").ToString
                End Get
                Set(ByVal value As String)
                    Me("DDATA") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
          Public Property DFLAG() As String
                Get
                    ' Returns the stored flag as text, for example "True", with no Boolean
                    ' conversion, unlike CR's DFLAG property.
                    Return Me("DFLAG").ToString
                End Get
                Set(ByVal value As String)
                    Me("DFLAG") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property ORG() As String
                Get
                    Return Me("ORG").ToString
                End Get
                Set(ByVal value As String)
                    Me("ORG") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property ORG_NAME() As String
                Get
                    Return Me("ORG_NAME").ToString
                End Get
                Set(ByVal value As String)
                    Me("ORG_NAME") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property _NEW() As String
                Get
                    Return Me("_NEW").ToString
                End Get
                Set(ByVal value As String)
                    Me("_NEW") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property NEW_NAME() As String
                Get
                    Return Me("NEW_NAME").ToString
                End Get
                Set(ByVal value As String)
                    Me("NEW_NAME") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property PUT() As String
                Get
                    Return Me("PUT").ToString
                End Get
                Set(ByVal value As String)
                    Me("PUT") = value
                End Set
            End Property
            <StringValidator(InvalidCharacters:="", MinLength:=1, MaxLength:=256)> _
            Public Property PUT_NAME() As String
                Get
                    Return Me("PUT_NAME").ToString
                End Get
                Set(ByVal value As String)
                    Me("PUT_NAME") = value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property ColWinT() As Int32
                Get
                    Return Me("ColWinT")
                End Get
                Set(ByVal Value As Int32)
                    Me("ColWinT") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property ColWinL() As Int32
                Get
                    Return Me("ColWinL")
                End Get
                Set(ByVal Value As Int32)
                    Me("ColWinL") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property Update() As Int32
                Get
                    ' Returns VIEW's Update value, 0 unless the file sets it.
                    Return Me("Update")
                End Get
                Set(ByVal Value As Int32)
                    Me("Update") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property PartCCW() As Int32
                Get
                    Return Me("PartCCW")
                End Get
                Set(ByVal Value As Int32)
                    Me("PartCCW") = Value
                End Set
            End Property

            ''' <summary>
            ''' Shared property collection for the VIEW section.
            ''' </summary>
            Private Shared _Properties As ConfigurationPropertyCollection

            Protected Overrides ReadOnly Property Properties() As ConfigurationPropertyCollection
                Get
                    Return _Properties
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Section kept under "JobMenu" with five integer attributes, State plus four position and
        ''' size values. It uses the same pattern of a Shared property list rebuilt in the
        ''' constructor and returned by Properties.
        ''' </summary>
        Public NotInheritable Class JobMenuSection
            Inherits ConfigurationSection
            ''' <summary>
            ''' State has text default "2", converted to the Int32 2. Top, Left, Width and Height
            ''' default to 0.
            ''' </summary>
            Private Shared _State As New ConfigurationProperty("State", GetType(Int32), "2", DefaultOption)
            Private Shared _Top As New ConfigurationProperty("Top", GetType(Int32), "0", DefaultOption)
            Private Shared _Left As New ConfigurationProperty("Left", GetType(Int32), "0", DefaultOption)
            Private Shared _Width As New ConfigurationProperty("Width", GetType(Int32), "0", DefaultOption)
            Private Shared _Height As New ConfigurationProperty("Height", GetType(Int32), "0", DefaultOption)

            ''' <summary>
            ''' Registers the five JobMenu attributes.
            ''' </summary>
            Public Sub New()
                _Properties = New ConfigurationPropertyCollection()
                _Properties.Add(_State)
                _Properties.Add(_Top)
                _Properties.Add(_Left)
                _Properties.Add(_Width)
                _Properties.Add(_Height)
            End Sub

            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property State() As Int32
                Get
                    ' The attribute names the range 0 to 999999 taken from _Min and _Max. The
                    ' getter returns 2 when State is not in the file.
                    Return Me("State")
                End Get
                Set(ByVal Value As Int32)
                    Me("State") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property Top() As Int32
                Get
                    Return Me("Top")
                End Get
                Set(ByVal Value As Int32)
                    Me("Top") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property Left() As Int32
                Get
                    Return Me("Left")
                End Get
                Set(ByVal Value As Int32)
                    Me("Left") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property Width() As Int32
                Get
                    Return Me("Width")
                End Get
                Set(ByVal Value As Int32)
                    Me("Width") = Value
                End Set
            End Property
            <IntegerValidator(MinValue:=_Min, MaxValue:=_Max, ExcludeRange:=False)>
            Public Property Height() As Int32
                Get
                    Return Me("Height")
                End Get
                Set(ByVal Value As Int32)
                    Me("Height") = Value
                End Set
            End Property
            ''' <summary>
            ''' Shared property collection for the JobMenu section, filled by the constructor above.
            ''' </summary>
            Private Shared _Properties As ConfigurationPropertyCollection

            Protected Overrides ReadOnly Property Properties() As ConfigurationPropertyCollection
                Get
                    Return _Properties
                End Get
            End Property
        End Class

    End Class
End Namespace
