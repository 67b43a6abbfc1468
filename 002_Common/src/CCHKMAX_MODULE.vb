Option Explicit On
Imports VB = Microsoft.VisualBasic

''' <summary>
''' Holds one element-count constant and five value-type structures. CCHKPARA is the current array
''' layout, three older array layouts follow it, and CCHKPARA_Declare is a flat form with one field
''' per element. Only CCHKPARA gets a converter here, through CCHKPARA_Declare and
''' IDeclareInterface(Of CCHKPARA); nothing in this module converts between the Old layouts and
''' CCHKPARA. The members of a Module are shared, so CCHKMAX and the structure names can be used
''' from other code in the project without the module name in front, once the module's namespace is
''' in scope.
''' </summary>
Public Module CCHKMAX_MODULE
    ''' <summary>
    ''' Sets the length of DCD, hgt, wdt and dis in all four array structures. The upper bound
    ''' CCHKMAX - 1 = 15 gives 16 elements per array. Changing it also resizes the three older
    ''' layouts, so they no longer line up with data that has 16 elements per array.
    ''' CCHKPARA_Declare still has exactly 16 hand-written fields per array (DCD0 to DCD15 and so
    ''' on). Above 16, FromManagedData would drop the elements from index 16 up and ToManagedData
    ''' would fill them with zero.
    ''' </summary>
    Public Const CCHKMAX As Short = 16
    ''' <summary>
    ''' The arrays stay Nothing until Initialize runs. VBFixedArray only declares a fixed size for
    ''' the Visual Basic file functions such as FilePut and FileGet and allocates nothing. The
    ''' fields from lay through Ang match CCHKPARA_Old3 in type, element count and order, and
    ''' ANG_EXE_P is appended last. Counting element data only, that is 256 + 256 + 32 + 3 * 64 + 2
    ''' + 2 + 32 + 2 = 774 bytes, two more than Old3. Inserting, removing or reordering any field
    ''' before ANG_EXE_P breaks that match.
    ''' </summary>
    Public Structure CCHKPARA
        Implements IFixedArrayInterface

        ''' <summary>
        ''' 255 is the upper bound, not the count, so lay holds 256 bytes with indices 0 to 255.
        ''' Mirr_Renamed below has the same size.
        ''' </summary>
        <VBFixedArray(255)> Dim lay() As Byte
        ''' <summary>
        ''' Second 256-byte block, at element bytes 256 to 511 in both CCHKPARA and Old3. It is its
        ''' own array, not a view of lay. Initialize allocates it separately, and the copy methods
        ''' loop over its own length rather than lay's.
        ''' </summary>
        <VBFixedArray(255)> Dim Mirr_Renamed() As Byte
        ''' <summary>
        ''' CCHKMAX - 1 is the upper bound 15: DCD holds 16 Short values (32 bytes), and hgt, wdt
        ''' and dis hold 16 Single values each (64 bytes each).
        ''' </summary>
        <VBFixedArray(CCHKMAX - 1)> Dim DCD() As Short
        ''' <summary>
        ''' Counting element data only, hgt begins at byte 544: 512 for lay and Mirr_Renamed plus 32
        ''' for the 16 Shorts of DCD. Each Single is 4 bytes, so hgt ends at byte 607.
        ''' </summary>
        <VBFixedArray(CCHKMAX - 1)> Dim hgt() As Single
        ''' <summary>
        ''' wdt follows at byte 608 (544 + 64) and ends at 671. It has the same upper bound as hgt,
        ''' so when all three arrays come from Initialize, index i in hgt, wdt and dis has a partner
        ''' in each of the other two.
        ''' </summary>
        <VBFixedArray(CCHKMAX - 1)> Dim wdt() As Single
        ''' <summary>
        ''' dis runs from byte 672 to 735, so the Short ANG_EXE that follows starts at 736. That is
        ''' the same position ANG_EXE has in CCHKPARA_Old3.
        ''' </summary>
        <VBFixedArray(CCHKMAX - 1)> Dim dis() As Single
        ''' <summary>
        ''' A plain Short rather than an array, so it holds a usable value (0 by default) without
        ''' Initialize. Assigning the whole structure copies it by value, unlike the arrays, whose
        ''' references are shared. Counting element data only, it sits at bytes 736 and 737.
        ''' </summary>
        Dim ANG_EXE As Short
        ''' <summary>
        ''' Bytes 738 and 739. Initialize never assigns it, so a value set before a second
        ''' Initialize call survives while every array is replaced.
        ''' </summary>
        Dim BRD_EXE As Short
        ''' <summary>
        ''' Upper bound 7, so Ang holds 8 Single values, 32 bytes. The size is fixed and does not
        ''' follow CCHKMAX.
        ''' </summary>
        <VBFixedArray(7)> Dim Ang() As Single
        ''' <summary>
        ''' ANG_EXE_P is the only field CCHKPARA has beyond CCHKPARA_Old3. It comes after Ang here,
        ''' but between ANG_EXE and BRD_EXE in CCHKPARA_Declare. The copy methods go by name, so
        ''' that difference does not affect them.
        ''' </summary>
        Dim ANG_EXE_P As Short

        ''' <summary>
        ''' Replaces every array with a new zero-filled one. Without Preserve, any values held
        ''' before are lost, so calling it again wipes the arrays. The scalar fields ANG_EXE,
        ''' BRD_EXE and ANG_EXE_P are not touched and keep their values. Each ReDim bound must stay
        ''' equal to the VBFixedArray bound on the same field. Otherwise the array in memory and the
        ''' fixed size declared for it disagree, and the copy loops in CCHKPARA_Declare, which run
        ''' to GetLength, follow the ReDim size.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' ReDim stores a new array in the field of the instance Initialize is called on. If it
            ' is called through a copy, such as a structure returned by a function or property,
            ' the arrays end up in that temporary and the original keeps Nothing. A copy made
            ' before this call keeps references to the old arrays, so from here on the two no
            ' longer share storage.
            ReDim lay(255)
            ' Allocated as its own 256-byte array, so after Initialize lay and Mirr_Renamed never
            ' refer to the same storage, and writing one does not change the other.
            ReDim Mirr_Renamed(255)
            ' CCHKMAX is a Const, so CCHKMAX - 1 is the constant 15 and DCD gets 16 Short
            ' elements, all 0.
            ReDim DCD(CCHKMAX - 1)
            ' hgt, wdt and dis get the same bound as DCD, so all four arrays grow or shrink
            ' together if CCHKMAX changes. Each new Single element starts at 0.
            ReDim hgt(CCHKMAX - 1)
            ReDim wdt(CCHKMAX - 1)
            ReDim dis(CCHKMAX - 1)
            ' Ang uses the literal bound 7 both here and on its attribute, so its 8 elements stay
            ' fixed whatever CCHKMAX is set to.
            ReDim Ang(7)
        End Sub
    End Structure

    '===============ADD START===============
    '以下使用一覧は CCHKPARA_Old3 - > CCHKPARA に変更。
    'ANG_EXE,BRD_EXE,Ang()が追加されている。　2005/12/28(Added in R434 and later)
    '===============ADD END   2005/12/28===============
    Public Structure CCHKPARA_Old
        Implements IFixedArrayInterface

        ''' <summary>
        ''' The oldest layout: only lay, DCD, hgt, wdt and dis, with no Mirr_Renamed, no side-head
        ''' registers and no Ang. Counting element data only, that is 256 + 32 + 3 * 64 = 480 bytes.
        ''' </summary>
        <VBFixedArray(255)> Dim lay() As Byte
        ''' <summary>
        ''' In the oldest layout DCD comes right after lay, at element bytes 256 to 287, against 512
        ''' in CCHKPARA. The same DCD index therefore sits at a different byte position in the two
        ''' layouts.
        ''' </summary>
        <VBFixedArray(CCHKMAX - 1)> Dim DCD() As Short
        ''' <summary>
        ''' hgt starts at 288 here (256 + 32), wdt at 352 and dis at 416, each 64 bytes long.
        ''' </summary>
        <VBFixedArray(CCHKMAX - 1)> Dim hgt() As Single
        <VBFixedArray(CCHKMAX - 1)> Dim wdt() As Single
        ''' <summary>
        ''' dis, at 416 to 479, is the last field of Old. Old2 places its scalars and Ang directly
        ''' after it, starting at 480.
        ''' </summary>
        <VBFixedArray(CCHKMAX - 1)> Dim dis() As Single

        ''' <summary>
        ''' Same allocation rule as CCHKPARA.Initialize, minus the Mirr_Renamed array and Ang, which
        ''' this layout does not have.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' Old has no scalar fields, so once these five ReDims have run, every member holds a
            ' zero-filled array and none is left as Nothing.
            ReDim lay(255)
            ReDim DCD(CCHKMAX - 1)
            ReDim hgt(CCHKMAX - 1)
            ReDim wdt(CCHKMAX - 1)
            ReDim dis(CCHKMAX - 1)
        End Sub
    End Structure

    'UPGRADE_NOTE: CCHKPARA_Old2 Structure は Common.CCHKMAX_MODULE.CCHKPARA_Old2 にアップグレードされました。 詳細は、'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。
    Public Structure CCHKPARA_Old2
        Implements IFixedArrayInterface

        ''' <summary>
        ''' Old's fields followed by ANG_EXE, BRD_EXE and Ang, with no Mirr_Renamed. Counting
        ''' element data only, that is 480 + 2 + 2 + 32 = 516 bytes, and ANG_EXE starts at 480. A
        ''' value of this type cannot stand in for Old3 or CCHKPARA, because every field after lay
        ''' lies at a different position there.
        ''' </summary>
        <VBFixedArray(255)> Dim lay() As Byte
        ''' <summary>
        ''' Old2 begins with exactly Old's five arrays in the same order and sizes, so its first 480
        ''' element bytes use Old's positions: DCD at 256, hgt at 288, wdt at 352 and dis at 416.
        ''' </summary>
        <VBFixedArray(CCHKMAX - 1)> Dim DCD() As Short
        <VBFixedArray(CCHKMAX - 1)> Dim hgt() As Single
        <VBFixedArray(CCHKMAX - 1)> Dim wdt() As Single
        <VBFixedArray(CCHKMAX - 1)> Dim dis() As Single
        Dim ANG_EXE As Short  '元板サイドヘッドシフトレジスタ
        ''' <summary>
        ''' BRD_EXE follows ANG_EXE at element bytes 482 and 483, so Ang starts at 484 in this
        ''' layout.
        ''' </summary>
        Dim BRD_EXE As Short  '銅箔サイドヘッドシフトレジスタ
        ''' <summary>
        ''' Ang occupies element bytes 484 to 515 here, 256 bytes earlier than the 740 to 771 it
        ''' takes in Old3 and CCHKPARA.
        ''' </summary>
        <VBFixedArray(7)> Dim Ang() As Single

        ''' <summary>
        ''' Allocates Ang as well as the Old arrays. There is still no Mirr_Renamed to allocate, and
        ''' the two Short fields are left as they are.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' Calling this on an instance that already holds data replaces all six arrays with
            ' zero-filled ones, so any values read into them beforehand are lost.
            ReDim lay(255)
            ReDim DCD(CCHKMAX - 1)
            ReDim hgt(CCHKMAX - 1)
            ReDim wdt(CCHKMAX - 1)
            ReDim dis(CCHKMAX - 1)
            ' Ang(7) gives Ang(0) to Ang(7), the same count as the flat fields Ang0 to Ang7 in
            ' CCHKPARA_Declare.
            ReDim Ang(7)
        End Sub
    End Structure

    '以下使用一覧は CCHKPARA_Old3 - > CCHKPARAに変更されている。２００４／１１／２５　のこと。
    Public Structure CCHKPARA_Old3
        Implements IFixedArrayInterface

        ''' <summary>
        ''' Same fields as CCHKPARA without ANG_EXE_P. Compared with Old2, Mirr_Renamed sits
        ''' directly after lay and pushes DCD and everything after it back by 256 bytes. Counting
        ''' element data only, DCD starts at 512 and ANG_EXE at 736, against 256 and 480 in Old2.
        ''' The total is 772 bytes.
        ''' </summary>
        <VBFixedArray(255)> Dim lay() As Byte
        <VBFixedArray(255)> Dim Mirr_Renamed() As Byte
        <VBFixedArray(CCHKMAX - 1)> Dim DCD() As Short
        ''' <summary>
        ''' In Old3, as in CCHKPARA, hgt starts at 544, wdt at 608 and dis at 672, each 64 bytes
        ''' long.
        ''' </summary>
        <VBFixedArray(CCHKMAX - 1)> Dim hgt() As Single
        <VBFixedArray(CCHKMAX - 1)> Dim wdt() As Single
        ''' <summary>
        ''' dis ends at element byte 735 here, directly before ANG_EXE, exactly as in CCHKPARA.
        ''' </summary>
        <VBFixedArray(CCHKMAX - 1)> Dim dis() As Single
        Dim ANG_EXE As Short  '元板サイドヘッドシフトレジスタ
        ''' <summary>
        ''' BRD_EXE is at bytes 738 and 739, and Ang follows at 740 to 771, the end of this layout.
        ''' CCHKPARA adds its two extra bytes after that point.
        ''' </summary>
        Dim BRD_EXE As Short  '銅箔サイドヘッドシフトレジスタ
        <VBFixedArray(7)> Dim Ang() As Single

        ''' <summary>
        ''' Allocates exactly what CCHKPARA.Initialize allocates. The two structures differ only in
        ''' the scalar ANG_EXE_P, which Initialize never touches.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' Each ReDim here must keep the same bound as the matching ReDim in
            ' CCHKPARA.Initialize. Otherwise the two layouts stop being equal element for element
            ' in memory, even if their declared sizes still agree.
            ReDim lay(255)
            ' Mirr_Renamed gets its own 256-element array, the one allocation this Initialize has
            ' that Old2's lacks.
            ReDim Mirr_Renamed(255)
            ReDim DCD(CCHKMAX - 1)
            ReDim hgt(CCHKMAX - 1)
            ReDim wdt(CCHKMAX - 1)
            ReDim dis(CCHKMAX - 1)
            ' Ang(7) again: every layout that has Ang gives it 8 elements.
            ReDim Ang(7)
        End Sub
    End Structure
    ''' <summary>
    ''' BPのＧＥおよびＰがで始まるパラメータを展開し、管理する構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure CCHKPARA_Declare
        Implements IDeclareInterface(Of CCHKPARA)

        ''' <summary>
        ''' Flat form of CCHKPARA: each array element has its own field, named by the array name
        ''' plus the index, so lay(0) to lay(255) become lay0 to lay255. All fields are plain value
        ''' fields, so this structure needs no Initialize and has no Nothing arrays. The shown copy
        ''' methods match fields by name, so the declaration order here does not affect them.
        ''' </summary>
        Dim lay0 As Byte, lay1 As Byte, lay2 As Byte, lay3 As Byte, lay4 As Byte, lay5 As Byte, lay6 As Byte, lay7 As Byte
        ''' <summary>
        ''' Each Dim in a Structure is Public, so these fields can be read and written directly by
        ''' other code as well as through the private indexed property lay.
        ''' </summary>
        Dim lay8 As Byte, lay9 As Byte, lay10 As Byte, lay11 As Byte, lay12 As Byte, lay13 As Byte, lay14 As Byte, lay15 As Byte
        Dim lay16 As Byte, lay17 As Byte, lay18 As Byte, lay19 As Byte, lay20 As Byte, lay21 As Byte, lay22 As Byte, lay23 As Byte
        Dim lay24 As Byte, lay25 As Byte, lay26 As Byte, lay27 As Byte, lay28 As Byte, lay29 As Byte, lay30 As Byte, lay31 As Byte
        Dim lay32 As Byte, lay33 As Byte, lay34 As Byte, lay35 As Byte, lay36 As Byte, lay37 As Byte, lay38 As Byte, lay39 As Byte
        Dim lay40 As Byte, lay41 As Byte, lay42 As Byte, lay43 As Byte, lay44 As Byte, lay45 As Byte, lay46 As Byte, lay47 As Byte
        Dim lay48 As Byte, lay49 As Byte, lay50 As Byte, lay51 As Byte, lay52 As Byte, lay53 As Byte, lay54 As Byte, lay55 As Byte
        Dim lay56 As Byte, lay57 As Byte, lay58 As Byte, lay59 As Byte, lay60 As Byte, lay61 As Byte, lay62 As Byte, lay63 As Byte
        Dim lay64 As Byte, lay65 As Byte, lay66 As Byte, lay67 As Byte, lay68 As Byte, lay69 As Byte, lay70 As Byte, lay71 As Byte
        Dim lay72 As Byte, lay73 As Byte, lay74 As Byte, lay75 As Byte, lay76 As Byte, lay77 As Byte, lay78 As Byte, lay79 As Byte
        Dim lay80 As Byte, lay81 As Byte, lay82 As Byte, lay83 As Byte, lay84 As Byte, lay85 As Byte, lay86 As Byte, lay87 As Byte
        Dim lay88 As Byte, lay89 As Byte, lay90 As Byte, lay91 As Byte, lay92 As Byte, lay93 As Byte, lay94 As Byte, lay95 As Byte
        Dim lay96 As Byte, lay97 As Byte, lay98 As Byte, lay99 As Byte, lay100 As Byte, lay101 As Byte, lay102 As Byte, lay103 As Byte
        Dim lay104 As Byte, lay105 As Byte, lay106 As Byte, lay107 As Byte, lay108 As Byte, lay109 As Byte, lay110 As Byte, lay111 As Byte
        Dim lay112 As Byte, lay113 As Byte, lay114 As Byte, lay115 As Byte, lay116 As Byte, lay117 As Byte, lay118 As Byte, lay119 As Byte
        Dim lay120 As Byte, lay121 As Byte, lay122 As Byte, lay123 As Byte, lay124 As Byte, lay125 As Byte, lay126 As Byte, lay127 As Byte
        ''' <summary>
        ''' lay128 to lay135 hold 0 in a default CCHKPARA_Declare. FromManagedData leaves them
        ''' unchanged when the source lay array has 128 or fewer elements.
        ''' </summary>
        Dim lay128 As Byte, lay129 As Byte, lay130 As Byte, lay131 As Byte, lay132 As Byte, lay133 As Byte, lay134 As Byte, lay135 As Byte
        Dim lay136 As Byte, lay137 As Byte, lay138 As Byte, lay139 As Byte, lay140 As Byte, lay141 As Byte, lay142 As Byte, lay143 As Byte
        Dim lay144 As Byte, lay145 As Byte, lay146 As Byte, lay147 As Byte, lay148 As Byte, lay149 As Byte, lay150 As Byte, lay151 As Byte
        Dim lay152 As Byte, lay153 As Byte, lay154 As Byte, lay155 As Byte, lay156 As Byte, lay157 As Byte, lay158 As Byte, lay159 As Byte
        Dim lay160 As Byte, lay161 As Byte, lay162 As Byte, lay163 As Byte, lay164 As Byte, lay165 As Byte, lay166 As Byte, lay167 As Byte
        Dim lay168 As Byte, lay169 As Byte, lay170 As Byte, lay171 As Byte, lay172 As Byte, lay173 As Byte, lay174 As Byte, lay175 As Byte
        Dim lay176 As Byte, lay177 As Byte, lay178 As Byte, lay179 As Byte, lay180 As Byte, lay181 As Byte, lay182 As Byte, lay183 As Byte
        Dim lay184 As Byte, lay185 As Byte, lay186 As Byte, lay187 As Byte, lay188 As Byte, lay189 As Byte, lay190 As Byte, lay191 As Byte
        Dim lay192 As Byte, lay193 As Byte, lay194 As Byte, lay195 As Byte, lay196 As Byte, lay197 As Byte, lay198 As Byte, lay199 As Byte
        Dim lay200 As Byte, lay201 As Byte, lay202 As Byte, lay203 As Byte, lay204 As Byte, lay205 As Byte, lay206 As Byte, lay207 As Byte
        Dim lay208 As Byte, lay209 As Byte, lay210 As Byte, lay211 As Byte, lay212 As Byte, lay213 As Byte, lay214 As Byte, lay215 As Byte
        Dim lay216 As Byte, lay217 As Byte, lay218 As Byte, lay219 As Byte, lay220 As Byte, lay221 As Byte, lay222 As Byte, lay223 As Byte
        Dim lay224 As Byte, lay225 As Byte, lay226 As Byte, lay227 As Byte, lay228 As Byte, lay229 As Byte, lay230 As Byte, lay231 As Byte
        Dim lay232 As Byte, lay233 As Byte, lay234 As Byte, lay235 As Byte, lay236 As Byte, lay237 As Byte, lay238 As Byte, lay239 As Byte
        Dim lay240 As Byte, lay241 As Byte, lay242 As Byte, lay243 As Byte, lay244 As Byte, lay245 As Byte, lay246 As Byte, lay247 As Byte
        ''' <summary>
        ''' lay255 is the last lay field, and Case 255 is the highest index that reaches a field, so
        ''' a 256-element source fills lay0 to lay255 exactly.
        ''' </summary>
        Dim lay248 As Byte, lay249 As Byte, lay250 As Byte, lay251 As Byte, lay252 As Byte, lay253 As Byte, lay254 As Byte, lay255 As Byte

        ''' <summary>
        ''' 256 fields, one per element of CCHKPARA.Mirr_Renamed, indices 0 to 255.
        ''' </summary>
        Dim Mirr_Renamed0 As Byte, Mirr_Renamed1 As Byte, Mirr_Renamed2 As Byte, Mirr_Renamed3 As Byte, Mirr_Renamed4 As Byte, Mirr_Renamed5 As Byte, Mirr_Renamed6 As Byte, Mirr_Renamed7 As Byte
        ''' <summary>
        ''' These fields are filled only from fromData.Mirr_Renamed and written only to
        ''' toData.Mirr_Renamed. No copy step moves data between them and the lay fields.
        ''' </summary>
        Dim Mirr_Renamed8 As Byte, Mirr_Renamed9 As Byte, Mirr_Renamed10 As Byte, Mirr_Renamed11 As Byte, Mirr_Renamed12 As Byte, Mirr_Renamed13 As Byte, Mirr_Renamed14 As Byte, Mirr_Renamed15 As Byte
        Dim Mirr_Renamed16 As Byte, Mirr_Renamed17 As Byte, Mirr_Renamed18 As Byte, Mirr_Renamed19 As Byte, Mirr_Renamed20 As Byte, Mirr_Renamed21 As Byte, Mirr_Renamed22 As Byte, Mirr_Renamed23 As Byte
        Dim Mirr_Renamed24 As Byte, Mirr_Renamed25 As Byte, Mirr_Renamed26 As Byte, Mirr_Renamed27 As Byte, Mirr_Renamed28 As Byte, Mirr_Renamed29 As Byte, Mirr_Renamed30 As Byte, Mirr_Renamed31 As Byte
        Dim Mirr_Renamed32 As Byte, Mirr_Renamed33 As Byte, Mirr_Renamed34 As Byte, Mirr_Renamed35 As Byte, Mirr_Renamed36 As Byte, Mirr_Renamed37 As Byte, Mirr_Renamed38 As Byte, Mirr_Renamed39 As Byte
        Dim Mirr_Renamed40 As Byte, Mirr_Renamed41 As Byte, Mirr_Renamed42 As Byte, Mirr_Renamed43 As Byte, Mirr_Renamed44 As Byte, Mirr_Renamed45 As Byte, Mirr_Renamed46 As Byte, Mirr_Renamed47 As Byte
        Dim Mirr_Renamed48 As Byte, Mirr_Renamed49 As Byte, Mirr_Renamed50 As Byte, Mirr_Renamed51 As Byte, Mirr_Renamed52 As Byte, Mirr_Renamed53 As Byte, Mirr_Renamed54 As Byte, Mirr_Renamed55 As Byte
        Dim Mirr_Renamed56 As Byte, Mirr_Renamed57 As Byte, Mirr_Renamed58 As Byte, Mirr_Renamed59 As Byte, Mirr_Renamed60 As Byte, Mirr_Renamed61 As Byte, Mirr_Renamed62 As Byte, Mirr_Renamed63 As Byte
        Dim Mirr_Renamed64 As Byte, Mirr_Renamed65 As Byte, Mirr_Renamed66 As Byte, Mirr_Renamed67 As Byte, Mirr_Renamed68 As Byte, Mirr_Renamed69 As Byte, Mirr_Renamed70 As Byte, Mirr_Renamed71 As Byte
        Dim Mirr_Renamed72 As Byte, Mirr_Renamed73 As Byte, Mirr_Renamed74 As Byte, Mirr_Renamed75 As Byte, Mirr_Renamed76 As Byte, Mirr_Renamed77 As Byte, Mirr_Renamed78 As Byte, Mirr_Renamed79 As Byte
        Dim Mirr_Renamed80 As Byte, Mirr_Renamed81 As Byte, Mirr_Renamed82 As Byte, Mirr_Renamed83 As Byte, Mirr_Renamed84 As Byte, Mirr_Renamed85 As Byte, Mirr_Renamed86 As Byte, Mirr_Renamed87 As Byte
        Dim Mirr_Renamed88 As Byte, Mirr_Renamed89 As Byte, Mirr_Renamed90 As Byte, Mirr_Renamed91 As Byte, Mirr_Renamed92 As Byte, Mirr_Renamed93 As Byte, Mirr_Renamed94 As Byte, Mirr_Renamed95 As Byte
        Dim Mirr_Renamed96 As Byte, Mirr_Renamed97 As Byte, Mirr_Renamed98 As Byte, Mirr_Renamed99 As Byte, Mirr_Renamed100 As Byte, Mirr_Renamed101 As Byte, Mirr_Renamed102 As Byte, Mirr_Renamed103 As Byte
        Dim Mirr_Renamed104 As Byte, Mirr_Renamed105 As Byte, Mirr_Renamed106 As Byte, Mirr_Renamed107 As Byte, Mirr_Renamed108 As Byte, Mirr_Renamed109 As Byte, Mirr_Renamed110 As Byte, Mirr_Renamed111 As Byte
        Dim Mirr_Renamed112 As Byte, Mirr_Renamed113 As Byte, Mirr_Renamed114 As Byte, Mirr_Renamed115 As Byte, Mirr_Renamed116 As Byte, Mirr_Renamed117 As Byte, Mirr_Renamed118 As Byte, Mirr_Renamed119 As Byte
        Dim Mirr_Renamed120 As Byte, Mirr_Renamed121 As Byte, Mirr_Renamed122 As Byte, Mirr_Renamed123 As Byte, Mirr_Renamed124 As Byte, Mirr_Renamed125 As Byte, Mirr_Renamed126 As Byte, Mirr_Renamed127 As Byte
        Dim Mirr_Renamed128 As Byte, Mirr_Renamed129 As Byte, Mirr_Renamed130 As Byte, Mirr_Renamed131 As Byte, Mirr_Renamed132 As Byte, Mirr_Renamed133 As Byte, Mirr_Renamed134 As Byte, Mirr_Renamed135 As Byte
        Dim Mirr_Renamed136 As Byte, Mirr_Renamed137 As Byte, Mirr_Renamed138 As Byte, Mirr_Renamed139 As Byte, Mirr_Renamed140 As Byte, Mirr_Renamed141 As Byte, Mirr_Renamed142 As Byte, Mirr_Renamed143 As Byte
        Dim Mirr_Renamed144 As Byte, Mirr_Renamed145 As Byte, Mirr_Renamed146 As Byte, Mirr_Renamed147 As Byte, Mirr_Renamed148 As Byte, Mirr_Renamed149 As Byte, Mirr_Renamed150 As Byte, Mirr_Renamed151 As Byte
        Dim Mirr_Renamed152 As Byte, Mirr_Renamed153 As Byte, Mirr_Renamed154 As Byte, Mirr_Renamed155 As Byte, Mirr_Renamed156 As Byte, Mirr_Renamed157 As Byte, Mirr_Renamed158 As Byte, Mirr_Renamed159 As Byte
        Dim Mirr_Renamed160 As Byte, Mirr_Renamed161 As Byte, Mirr_Renamed162 As Byte, Mirr_Renamed163 As Byte, Mirr_Renamed164 As Byte, Mirr_Renamed165 As Byte, Mirr_Renamed166 As Byte, Mirr_Renamed167 As Byte
        Dim Mirr_Renamed168 As Byte, Mirr_Renamed169 As Byte, Mirr_Renamed170 As Byte, Mirr_Renamed171 As Byte, Mirr_Renamed172 As Byte, Mirr_Renamed173 As Byte, Mirr_Renamed174 As Byte, Mirr_Renamed175 As Byte
        Dim Mirr_Renamed176 As Byte, Mirr_Renamed177 As Byte, Mirr_Renamed178 As Byte, Mirr_Renamed179 As Byte, Mirr_Renamed180 As Byte, Mirr_Renamed181 As Byte, Mirr_Renamed182 As Byte, Mirr_Renamed183 As Byte
        Dim Mirr_Renamed184 As Byte, Mirr_Renamed185 As Byte, Mirr_Renamed186 As Byte, Mirr_Renamed187 As Byte, Mirr_Renamed188 As Byte, Mirr_Renamed189 As Byte, Mirr_Renamed190 As Byte, Mirr_Renamed191 As Byte
        Dim Mirr_Renamed192 As Byte, Mirr_Renamed193 As Byte, Mirr_Renamed194 As Byte, Mirr_Renamed195 As Byte, Mirr_Renamed196 As Byte, Mirr_Renamed197 As Byte, Mirr_Renamed198 As Byte, Mirr_Renamed199 As Byte
        Dim Mirr_Renamed200 As Byte, Mirr_Renamed201 As Byte, Mirr_Renamed202 As Byte, Mirr_Renamed203 As Byte, Mirr_Renamed204 As Byte, Mirr_Renamed205 As Byte, Mirr_Renamed206 As Byte, Mirr_Renamed207 As Byte
        Dim Mirr_Renamed208 As Byte, Mirr_Renamed209 As Byte, Mirr_Renamed210 As Byte, Mirr_Renamed211 As Byte, Mirr_Renamed212 As Byte, Mirr_Renamed213 As Byte, Mirr_Renamed214 As Byte, Mirr_Renamed215 As Byte
        Dim Mirr_Renamed216 As Byte, Mirr_Renamed217 As Byte, Mirr_Renamed218 As Byte, Mirr_Renamed219 As Byte, Mirr_Renamed220 As Byte, Mirr_Renamed221 As Byte, Mirr_Renamed222 As Byte, Mirr_Renamed223 As Byte
        Dim Mirr_Renamed224 As Byte, Mirr_Renamed225 As Byte, Mirr_Renamed226 As Byte, Mirr_Renamed227 As Byte, Mirr_Renamed228 As Byte, Mirr_Renamed229 As Byte, Mirr_Renamed230 As Byte, Mirr_Renamed231 As Byte
        Dim Mirr_Renamed232 As Byte, Mirr_Renamed233 As Byte, Mirr_Renamed234 As Byte, Mirr_Renamed235 As Byte, Mirr_Renamed236 As Byte, Mirr_Renamed237 As Byte, Mirr_Renamed238 As Byte, Mirr_Renamed239 As Byte
        Dim Mirr_Renamed240 As Byte, Mirr_Renamed241 As Byte, Mirr_Renamed242 As Byte, Mirr_Renamed243 As Byte, Mirr_Renamed244 As Byte, Mirr_Renamed245 As Byte, Mirr_Renamed246 As Byte, Mirr_Renamed247 As Byte
        ''' <summary>
        ''' Mirr_Renamed255 closes the block. With Initialize's bound of 255, the Mirr_Renamed loops
        ''' reach this field on their final pass, i = 255.
        ''' </summary>
        Dim Mirr_Renamed248 As Byte, Mirr_Renamed249 As Byte, Mirr_Renamed250 As Byte, Mirr_Renamed251 As Byte, Mirr_Renamed252 As Byte, Mirr_Renamed253 As Byte, Mirr_Renamed254 As Byte, Mirr_Renamed255 As Byte
        ''' <summary>
        ''' 16 fields each for DCD, hgt, wdt and dis. The count is written out by hand and equals
        ''' CCHKMAX only while CCHKMAX is 16.
        ''' </summary>
        Dim DCD0 As Short, DCD1 As Short, DCD2 As Short, DCD3 As Short, DCD4 As Short, DCD5 As Short, DCD6 As Short, DCD7 As Short, DCD8 As Short, DCD9 As Short, DCD10 As Short, DCD11 As Short, DCD12 As Short, DCD13 As Short, DCD14 As Short, DCD15 As Short
        ''' <summary>
        ''' Each Single field holds one hgt element and defaults to 0. It takes its value straight
        ''' from the matching array element with no rounding, since both sides are Single.
        ''' </summary>
        Dim hgt0 As Single, hgt1 As Single, hgt2 As Single, hgt3 As Single, hgt4 As Single, hgt5 As Single, hgt6 As Single, hgt7 As Single, hgt8 As Single, hgt9 As Single, hgt10 As Single, hgt11 As Single, hgt12 As Single, hgt13 As Single, hgt14 As Single, hgt15 As Single
        ''' <summary>
        ''' wdt0 to wdt15 pair with wdt(0) to wdt(15) in CCHKPARA. wdt7, for example, is read and
        ''' written only by Case 7 of the wdt property.
        ''' </summary>
        Dim wdt0 As Single, wdt1 As Single, wdt2 As Single, wdt3 As Single, wdt4 As Single, wdt5 As Single, wdt6 As Single, wdt7 As Single, wdt8 As Single, wdt9 As Single, wdt10 As Single, wdt11 As Single, wdt12 As Single, wdt13 As Single, wdt14 As Single, wdt15 As Single
        ''' <summary>
        ''' dis0 to dis15 follow the same scheme. For a dis array of 20 elements, indices 16 to 19
        ''' would be ignored on the way in and set to 0 on the way out.
        ''' </summary>
        Dim dis0 As Single, dis1 As Single, dis2 As Single, dis3 As Single, dis4 As Single, dis5 As Single, dis6 As Single, dis7 As Single, dis8 As Single, dis9 As Single, dis10 As Single, dis11 As Single, dis12 As Single, dis13 As Single, dis14 As Single, dis15 As Single
        Dim ANG_EXE As Short  '元板サイドヘッドシフトレジスタ
        ''' <summary>
        ''' Declared between ANG_EXE and BRD_EXE, unlike CCHKPARA, where ANG_EXE_P comes after Ang.
        ''' </summary>
        Dim ANG_EXE_P As Short
        ''' <summary>
        ''' Copied by name in both methods, so it gets BRD_EXE's value and no other, even though
        ''' ANG_EXE_P sits between it and ANG_EXE.
        ''' </summary>
        Dim BRD_EXE As Short  '銅箔サイドヘッドシフトレジスタ
        ''' <summary>
        ''' Eight fields for Ang(0) to Ang(7), matching the upper bound 7 in CCHKPARA.
        ''' </summary>
        Dim Ang0 As Single, Ang1 As Single, Ang2 As Single, Ang3 As Single, Ang4 As Single, Ang5 As Single, Ang6 As Single, Ang7 As Single

        ''' <summary>
        ''' Maps an index from 0 to 255 onto lay0 to lay255 so the copy methods can loop over the
        ''' flat fields. It is private, so only this structure goes through it. Get and Set must
        ''' name the same field number for each Case; one mismatched line would silently swap two
        ''' elements on a round trip. Adding or removing a lay field needs a matching Case in both
        ''' Get and Set.
        ''' </summary>
        Private Property lay(ByVal index As Integer) As Byte
            Get
                ' Select Case evaluates index once and compares it with each constant Case; for
                ' index 37, the Case 37 branch returns lay37. Because the property is indexed like
                ' an array, the copy loops can write lay(i) on both sides, for the flat fields and
                ' for the real arrays.
                Select Case index
                    ' Index 0 is the first element because the arrays created by ReDim start at 0.
                    ' The first pass of each lay loop lands here.
                    Case 0 : Return lay0
                    Case 1 : Return lay1
                    Case 2 : Return lay2
                    Case 3 : Return lay3
                    Case 4 : Return lay4
                    Case 5 : Return lay5
                    Case 6 : Return lay6
                    Case 7 : Return lay7
                    Case 8 : Return lay8
                    Case 9 : Return lay9
                    Case 10 : Return lay10
                    Case 11 : Return lay11
                    Case 12 : Return lay12
                    Case 13 : Return lay13
                    Case 14 : Return lay14
                    Case 15 : Return lay15
                    ' Case 16 is the first lay index beyond the 16 elements of DCD, hgt, wdt and
                    ' dis. The lay cases carry on to 255 because lay has 256 elements.
                    Case 16 : Return lay16
                    Case 17 : Return lay17
                    Case 18 : Return lay18
                    Case 19 : Return lay19
                    Case 20 : Return lay20
                    Case 21 : Return lay21
                    Case 22 : Return lay22
                    Case 23 : Return lay23
                    Case 24 : Return lay24
                    Case 25 : Return lay25
                    Case 26 : Return lay26
                    Case 27 : Return lay27
                    Case 28 : Return lay28
                    Case 29 : Return lay29
                    Case 30 : Return lay30
                    Case 31 : Return lay31
                    Case 32 : Return lay32
                    Case 33 : Return lay33
                    Case 34 : Return lay34
                    Case 35 : Return lay35
                    Case 36 : Return lay36
                    Case 37 : Return lay37
                    Case 38 : Return lay38
                    Case 39 : Return lay39
                    Case 40 : Return lay40
                    Case 41 : Return lay41
                    Case 42 : Return lay42
                    Case 43 : Return lay43
                    Case 44 : Return lay44
                    Case 45 : Return lay45
                    Case 46 : Return lay46
                    Case 47 : Return lay47
                    Case 48 : Return lay48
                    Case 49 : Return lay49
                    Case 50 : Return lay50
                    Case 51 : Return lay51
                    Case 52 : Return lay52
                    Case 53 : Return lay53
                    Case 54 : Return lay54
                    Case 55 : Return lay55
                    Case 56 : Return lay56
                    Case 57 : Return lay57
                    Case 58 : Return lay58
                    Case 59 : Return lay59
                    Case 60 : Return lay60
                    Case 61 : Return lay61
                    Case 62 : Return lay62
                    Case 63 : Return lay63
                    Case 64 : Return lay64
                    Case 65 : Return lay65
                    Case 66 : Return lay66
                    Case 67 : Return lay67
                    Case 68 : Return lay68
                    Case 69 : Return lay69
                    Case 70 : Return lay70
                    Case 71 : Return lay71
                    Case 72 : Return lay72
                    Case 73 : Return lay73
                    Case 74 : Return lay74
                    Case 75 : Return lay75
                    Case 76 : Return lay76
                    Case 77 : Return lay77
                    Case 78 : Return lay78
                    Case 79 : Return lay79
                    Case 80 : Return lay80
                    Case 81 : Return lay81
                    Case 82 : Return lay82
                    Case 83 : Return lay83
                    Case 84 : Return lay84
                    Case 85 : Return lay85
                    Case 86 : Return lay86
                    Case 87 : Return lay87
                    Case 88 : Return lay88
                    Case 89 : Return lay89
                    Case 90 : Return lay90
                    Case 91 : Return lay91
                    Case 92 : Return lay92
                    Case 93 : Return lay93
                    Case 94 : Return lay94
                    Case 95 : Return lay95
                    Case 96 : Return lay96
                    Case 97 : Return lay97
                    Case 98 : Return lay98
                    Case 99 : Return lay99
                    Case 100 : Return lay100
                    Case 101 : Return lay101
                    Case 102 : Return lay102
                    Case 103 : Return lay103
                    Case 104 : Return lay104
                    Case 105 : Return lay105
                    Case 106 : Return lay106
                    Case 107 : Return lay107
                    Case 108 : Return lay108
                    Case 109 : Return lay109
                    Case 110 : Return lay110
                    Case 111 : Return lay111
                    Case 112 : Return lay112
                    Case 113 : Return lay113
                    Case 114 : Return lay114
                    Case 115 : Return lay115
                    Case 116 : Return lay116
                    Case 117 : Return lay117
                    Case 118 : Return lay118
                    Case 119 : Return lay119
                    Case 120 : Return lay120
                    Case 121 : Return lay121
                    Case 122 : Return lay122
                    Case 123 : Return lay123
                    Case 124 : Return lay124
                    Case 125 : Return lay125
                    Case 126 : Return lay126
                    ' Case 127 is the middle of the range. The cases run in strict order from 0 to
                    ' 255, so a skipped or doubled number shows up when reading down the list.
                    Case 127 : Return lay127
                    Case 128 : Return lay128
                    Case 129 : Return lay129
                    Case 130 : Return lay130
                    Case 131 : Return lay131
                    Case 132 : Return lay132
                    Case 133 : Return lay133
                    Case 134 : Return lay134
                    Case 135 : Return lay135
                    Case 136 : Return lay136
                    Case 137 : Return lay137
                    Case 138 : Return lay138
                    Case 139 : Return lay139
                    Case 140 : Return lay140
                    Case 141 : Return lay141
                    Case 142 : Return lay142
                    Case 143 : Return lay143
                    Case 144 : Return lay144
                    Case 145 : Return lay145
                    Case 146 : Return lay146
                    Case 147 : Return lay147
                    Case 148 : Return lay148
                    Case 149 : Return lay149
                    Case 150 : Return lay150
                    Case 151 : Return lay151
                    Case 152 : Return lay152
                    Case 153 : Return lay153
                    Case 154 : Return lay154
                    Case 155 : Return lay155
                    Case 156 : Return lay156
                    Case 157 : Return lay157
                    Case 158 : Return lay158
                    Case 159 : Return lay159
                    Case 160 : Return lay160
                    Case 161 : Return lay161
                    Case 162 : Return lay162
                    Case 163 : Return lay163
                    Case 164 : Return lay164
                    Case 165 : Return lay165
                    Case 166 : Return lay166
                    Case 167 : Return lay167
                    Case 168 : Return lay168
                    Case 169 : Return lay169
                    Case 170 : Return lay170
                    Case 171 : Return lay171
                    Case 172 : Return lay172
                    Case 173 : Return lay173
                    Case 174 : Return lay174
                    Case 175 : Return lay175
                    Case 176 : Return lay176
                    Case 177 : Return lay177
                    Case 178 : Return lay178
                    Case 179 : Return lay179
                    Case 180 : Return lay180
                    Case 181 : Return lay181
                    Case 182 : Return lay182
                    Case 183 : Return lay183
                    Case 184 : Return lay184
                    Case 185 : Return lay185
                    Case 186 : Return lay186
                    Case 187 : Return lay187
                    Case 188 : Return lay188
                    Case 189 : Return lay189
                    Case 190 : Return lay190
                    Case 191 : Return lay191
                    Case 192 : Return lay192
                    Case 193 : Return lay193
                    Case 194 : Return lay194
                    Case 195 : Return lay195
                    Case 196 : Return lay196
                    Case 197 : Return lay197
                    Case 198 : Return lay198
                    Case 199 : Return lay199
                    Case 200 : Return lay200
                    Case 201 : Return lay201
                    Case 202 : Return lay202
                    Case 203 : Return lay203
                    Case 204 : Return lay204
                    Case 205 : Return lay205
                    Case 206 : Return lay206
                    Case 207 : Return lay207
                    Case 208 : Return lay208
                    Case 209 : Return lay209
                    Case 210 : Return lay210
                    Case 211 : Return lay211
                    Case 212 : Return lay212
                    Case 213 : Return lay213
                    Case 214 : Return lay214
                    Case 215 : Return lay215
                    Case 216 : Return lay216
                    Case 217 : Return lay217
                    Case 218 : Return lay218
                    Case 219 : Return lay219
                    Case 220 : Return lay220
                    Case 221 : Return lay221
                    Case 222 : Return lay222
                    Case 223 : Return lay223
                    Case 224 : Return lay224
                    Case 225 : Return lay225
                    Case 226 : Return lay226
                    Case 227 : Return lay227
                    Case 228 : Return lay228
                    Case 229 : Return lay229
                    Case 230 : Return lay230
                    Case 231 : Return lay231
                    Case 232 : Return lay232
                    Case 233 : Return lay233
                    Case 234 : Return lay234
                    Case 235 : Return lay235
                    Case 236 : Return lay236
                    Case 237 : Return lay237
                    Case 238 : Return lay238
                    Case 239 : Return lay239
                    Case 240 : Return lay240
                    Case 241 : Return lay241
                    Case 242 : Return lay242
                    Case 243 : Return lay243
                    Case 244 : Return lay244
                    Case 245 : Return lay245
                    Case 246 : Return lay246
                    Case 247 : Return lay247
                    Case 248 : Return lay248
                    Case 249 : Return lay249
                    Case 250 : Return lay250
                    Case 251 : Return lay251
                    Case 252 : Return lay252
                    Case 253 : Return lay253
                    Case 254 : Return lay254
                    ' Case 255 returns the last field. A read of index 256 skips every case and
                    ' falls through to Case Else below.
                    Case 255 : Return lay255
                    ' Reading an index outside 0 to 255 gives 0 instead of an exception.
                    ' ToManagedData relies on this when its target array is longer than 256, so an
                    ' off-by-one never shows up as an error.
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal value As Byte)
                ' There is no Case Else: writing an index outside 0 to 255 changes no field and
                ' raises nothing.
                Select Case index
                    ' The setter mirrors the getter case for case, so a value written to lay(i)
                    ' reads back unchanged from lay(i) for any i from 0 to 255. For example,
                    ' lay(200) = 7 sets lay200, and lay(200) then returns 7.
                    Case 0 : lay0 = value
                    Case 1 : lay1 = value
                    Case 2 : lay2 = value
                    Case 3 : lay3 = value
                    Case 4 : lay4 = value
                    Case 5 : lay5 = value
                    Case 6 : lay6 = value
                    Case 7 : lay7 = value
                    Case 8 : lay8 = value
                    Case 9 : lay9 = value
                    Case 10 : lay10 = value
                    Case 11 : lay11 = value
                    Case 12 : lay12 = value
                    Case 13 : lay13 = value
                    Case 14 : lay14 = value
                    Case 15 : lay15 = value
                    Case 16 : lay16 = value
                    Case 17 : lay17 = value
                    Case 18 : lay18 = value
                    Case 19 : lay19 = value
                    Case 20 : lay20 = value
                    Case 21 : lay21 = value
                    Case 22 : lay22 = value
                    Case 23 : lay23 = value
                    Case 24 : lay24 = value
                    Case 25 : lay25 = value
                    Case 26 : lay26 = value
                    Case 27 : lay27 = value
                    Case 28 : lay28 = value
                    Case 29 : lay29 = value
                    Case 30 : lay30 = value
                    Case 31 : lay31 = value
                    Case 32 : lay32 = value
                    Case 33 : lay33 = value
                    Case 34 : lay34 = value
                    Case 35 : lay35 = value
                    Case 36 : lay36 = value
                    Case 37 : lay37 = value
                    Case 38 : lay38 = value
                    Case 39 : lay39 = value
                    Case 40 : lay40 = value
                    Case 41 : lay41 = value
                    Case 42 : lay42 = value
                    Case 43 : lay43 = value
                    Case 44 : lay44 = value
                    Case 45 : lay45 = value
                    Case 46 : lay46 = value
                    Case 47 : lay47 = value
                    Case 48 : lay48 = value
                    Case 49 : lay49 = value
                    Case 50 : lay50 = value
                    Case 51 : lay51 = value
                    Case 52 : lay52 = value
                    Case 53 : lay53 = value
                    Case 54 : lay54 = value
                    Case 55 : lay55 = value
                    Case 56 : lay56 = value
                    Case 57 : lay57 = value
                    Case 58 : lay58 = value
                    Case 59 : lay59 = value
                    Case 60 : lay60 = value
                    Case 61 : lay61 = value
                    Case 62 : lay62 = value
                    Case 63 : lay63 = value
                    Case 64 : lay64 = value
                    Case 65 : lay65 = value
                    Case 66 : lay66 = value
                    Case 67 : lay67 = value
                    Case 68 : lay68 = value
                    Case 69 : lay69 = value
                    Case 70 : lay70 = value
                    Case 71 : lay71 = value
                    Case 72 : lay72 = value
                    Case 73 : lay73 = value
                    Case 74 : lay74 = value
                    Case 75 : lay75 = value
                    Case 76 : lay76 = value
                    Case 77 : lay77 = value
                    Case 78 : lay78 = value
                    Case 79 : lay79 = value
                    Case 80 : lay80 = value
                    Case 81 : lay81 = value
                    Case 82 : lay82 = value
                    Case 83 : lay83 = value
                    Case 84 : lay84 = value
                    Case 85 : lay85 = value
                    Case 86 : lay86 = value
                    Case 87 : lay87 = value
                    Case 88 : lay88 = value
                    Case 89 : lay89 = value
                    Case 90 : lay90 = value
                    Case 91 : lay91 = value
                    Case 92 : lay92 = value
                    Case 93 : lay93 = value
                    Case 94 : lay94 = value
                    Case 95 : lay95 = value
                    Case 96 : lay96 = value
                    Case 97 : lay97 = value
                    Case 98 : lay98 = value
                    Case 99 : lay99 = value
                    Case 100 : lay100 = value
                    Case 101 : lay101 = value
                    Case 102 : lay102 = value
                    Case 103 : lay103 = value
                    Case 104 : lay104 = value
                    Case 105 : lay105 = value
                    Case 106 : lay106 = value
                    Case 107 : lay107 = value
                    Case 108 : lay108 = value
                    Case 109 : lay109 = value
                    Case 110 : lay110 = value
                    Case 111 : lay111 = value
                    Case 112 : lay112 = value
                    Case 113 : lay113 = value
                    Case 114 : lay114 = value
                    Case 115 : lay115 = value
                    Case 116 : lay116 = value
                    Case 117 : lay117 = value
                    Case 118 : lay118 = value
                    Case 119 : lay119 = value
                    Case 120 : lay120 = value
                    Case 121 : lay121 = value
                    Case 122 : lay122 = value
                    Case 123 : lay123 = value
                    Case 124 : lay124 = value
                    Case 125 : lay125 = value
                    Case 126 : lay126 = value
                    ' Setting lay(127) changes only lay127. No Case touches more than one field,
                    ' so one call never overwrites a neighbour.
                    Case 127 : lay127 = value
                    Case 128 : lay128 = value
                    Case 129 : lay129 = value
                    Case 130 : lay130 = value
                    Case 131 : lay131 = value
                    Case 132 : lay132 = value
                    Case 133 : lay133 = value
                    Case 134 : lay134 = value
                    Case 135 : lay135 = value
                    Case 136 : lay136 = value
                    Case 137 : lay137 = value
                    Case 138 : lay138 = value
                    Case 139 : lay139 = value
                    Case 140 : lay140 = value
                    Case 141 : lay141 = value
                    Case 142 : lay142 = value
                    Case 143 : lay143 = value
                    Case 144 : lay144 = value
                    Case 145 : lay145 = value
                    Case 146 : lay146 = value
                    Case 147 : lay147 = value
                    Case 148 : lay148 = value
                    Case 149 : lay149 = value
                    Case 150 : lay150 = value
                    Case 151 : lay151 = value
                    Case 152 : lay152 = value
                    Case 153 : lay153 = value
                    Case 154 : lay154 = value
                    Case 155 : lay155 = value
                    Case 156 : lay156 = value
                    Case 157 : lay157 = value
                    Case 158 : lay158 = value
                    Case 159 : lay159 = value
                    Case 160 : lay160 = value
                    Case 161 : lay161 = value
                    Case 162 : lay162 = value
                    Case 163 : lay163 = value
                    Case 164 : lay164 = value
                    Case 165 : lay165 = value
                    Case 166 : lay166 = value
                    Case 167 : lay167 = value
                    Case 168 : lay168 = value
                    Case 169 : lay169 = value
                    Case 170 : lay170 = value
                    Case 171 : lay171 = value
                    Case 172 : lay172 = value
                    Case 173 : lay173 = value
                    Case 174 : lay174 = value
                    Case 175 : lay175 = value
                    Case 176 : lay176 = value
                    Case 177 : lay177 = value
                    Case 178 : lay178 = value
                    Case 179 : lay179 = value
                    Case 180 : lay180 = value
                    Case 181 : lay181 = value
                    Case 182 : lay182 = value
                    Case 183 : lay183 = value
                    Case 184 : lay184 = value
                    Case 185 : lay185 = value
                    Case 186 : lay186 = value
                    Case 187 : lay187 = value
                    Case 188 : lay188 = value
                    Case 189 : lay189 = value
                    Case 190 : lay190 = value
                    Case 191 : lay191 = value
                    Case 192 : lay192 = value
                    Case 193 : lay193 = value
                    Case 194 : lay194 = value
                    Case 195 : lay195 = value
                    Case 196 : lay196 = value
                    Case 197 : lay197 = value
                    Case 198 : lay198 = value
                    Case 199 : lay199 = value
                    Case 200 : lay200 = value
                    Case 201 : lay201 = value
                    Case 202 : lay202 = value
                    Case 203 : lay203 = value
                    Case 204 : lay204 = value
                    Case 205 : lay205 = value
                    Case 206 : lay206 = value
                    Case 207 : lay207 = value
                    Case 208 : lay208 = value
                    Case 209 : lay209 = value
                    Case 210 : lay210 = value
                    Case 211 : lay211 = value
                    Case 212 : lay212 = value
                    Case 213 : lay213 = value
                    Case 214 : lay214 = value
                    Case 215 : lay215 = value
                    Case 216 : lay216 = value
                    Case 217 : lay217 = value
                    Case 218 : lay218 = value
                    Case 219 : lay219 = value
                    Case 220 : lay220 = value
                    Case 221 : lay221 = value
                    Case 222 : lay222 = value
                    Case 223 : lay223 = value
                    Case 224 : lay224 = value
                    Case 225 : lay225 = value
                    Case 226 : lay226 = value
                    Case 227 : lay227 = value
                    Case 228 : lay228 = value
                    Case 229 : lay229 = value
                    Case 230 : lay230 = value
                    Case 231 : lay231 = value
                    Case 232 : lay232 = value
                    Case 233 : lay233 = value
                    Case 234 : lay234 = value
                    Case 235 : lay235 = value
                    Case 236 : lay236 = value
                    Case 237 : lay237 = value
                    Case 238 : lay238 = value
                    Case 239 : lay239 = value
                    Case 240 : lay240 = value
                    Case 241 : lay241 = value
                    Case 242 : lay242 = value
                    Case 243 : lay243 = value
                    Case 244 : lay244 = value
                    Case 245 : lay245 = value
                    Case 246 : lay246 = value
                    Case 247 : lay247 = value
                    Case 248 : lay248 = value
                    Case 249 : lay249 = value
                    Case 250 : lay250 = value
                    Case 251 : lay251 = value
                    Case 252 : lay252 = value
                    Case 253 : lay253 = value
                    Case 254 : lay254 = value
                    ' Case 255 stores into lay255. A write to 256 or above, or to a negative
                    ' index, matches nothing and leaves every field as it was.
                    Case 255 : lay255 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Same mapping as lay, over the separate set Mirr_Renamed0 to Mirr_Renamed255. The same
        ''' out-of-range rules apply: reads give 0 and writes are ignored.
        ''' </summary>
        Private Property Mirr_Renamed(ByVal index As Integer) As Byte
            Get
                ' Getter for the second block. It has the same shape as lay, but each Case names a
                ' Mirr_Renamed field, so lay(5) and Mirr_Renamed(5) are separate values.
                Select Case index
                    ' Mirr_Renamed(0) reads Mirr_Renamed0, which FromManagedData fills on the
                    ' first pass of its second loop.
                    Case 0 : Return Mirr_Renamed0
                    Case 1 : Return Mirr_Renamed1
                    Case 2 : Return Mirr_Renamed2
                    Case 3 : Return Mirr_Renamed3
                    Case 4 : Return Mirr_Renamed4
                    Case 5 : Return Mirr_Renamed5
                    Case 6 : Return Mirr_Renamed6
                    Case 7 : Return Mirr_Renamed7
                    Case 8 : Return Mirr_Renamed8
                    Case 9 : Return Mirr_Renamed9
                    Case 10 : Return Mirr_Renamed10
                    Case 11 : Return Mirr_Renamed11
                    Case 12 : Return Mirr_Renamed12
                    Case 13 : Return Mirr_Renamed13
                    Case 14 : Return Mirr_Renamed14
                    Case 15 : Return Mirr_Renamed15
                    Case 16 : Return Mirr_Renamed16
                    Case 17 : Return Mirr_Renamed17
                    Case 18 : Return Mirr_Renamed18
                    Case 19 : Return Mirr_Renamed19
                    Case 20 : Return Mirr_Renamed20
                    Case 21 : Return Mirr_Renamed21
                    Case 22 : Return Mirr_Renamed22
                    Case 23 : Return Mirr_Renamed23
                    Case 24 : Return Mirr_Renamed24
                    Case 25 : Return Mirr_Renamed25
                    Case 26 : Return Mirr_Renamed26
                    Case 27 : Return Mirr_Renamed27
                    Case 28 : Return Mirr_Renamed28
                    Case 29 : Return Mirr_Renamed29
                    Case 30 : Return Mirr_Renamed30
                    Case 31 : Return Mirr_Renamed31
                    Case 32 : Return Mirr_Renamed32
                    Case 33 : Return Mirr_Renamed33
                    Case 34 : Return Mirr_Renamed34
                    Case 35 : Return Mirr_Renamed35
                    Case 36 : Return Mirr_Renamed36
                    Case 37 : Return Mirr_Renamed37
                    Case 38 : Return Mirr_Renamed38
                    Case 39 : Return Mirr_Renamed39
                    Case 40 : Return Mirr_Renamed40
                    Case 41 : Return Mirr_Renamed41
                    Case 42 : Return Mirr_Renamed42
                    Case 43 : Return Mirr_Renamed43
                    Case 44 : Return Mirr_Renamed44
                    Case 45 : Return Mirr_Renamed45
                    Case 46 : Return Mirr_Renamed46
                    Case 47 : Return Mirr_Renamed47
                    Case 48 : Return Mirr_Renamed48
                    Case 49 : Return Mirr_Renamed49
                    Case 50 : Return Mirr_Renamed50
                    Case 51 : Return Mirr_Renamed51
                    Case 52 : Return Mirr_Renamed52
                    Case 53 : Return Mirr_Renamed53
                    Case 54 : Return Mirr_Renamed54
                    Case 55 : Return Mirr_Renamed55
                    Case 56 : Return Mirr_Renamed56
                    Case 57 : Return Mirr_Renamed57
                    Case 58 : Return Mirr_Renamed58
                    Case 59 : Return Mirr_Renamed59
                    Case 60 : Return Mirr_Renamed60
                    Case 61 : Return Mirr_Renamed61
                    Case 62 : Return Mirr_Renamed62
                    Case 63 : Return Mirr_Renamed63
                    Case 64 : Return Mirr_Renamed64
                    Case 65 : Return Mirr_Renamed65
                    Case 66 : Return Mirr_Renamed66
                    Case 67 : Return Mirr_Renamed67
                    Case 68 : Return Mirr_Renamed68
                    Case 69 : Return Mirr_Renamed69
                    Case 70 : Return Mirr_Renamed70
                    Case 71 : Return Mirr_Renamed71
                    Case 72 : Return Mirr_Renamed72
                    Case 73 : Return Mirr_Renamed73
                    Case 74 : Return Mirr_Renamed74
                    Case 75 : Return Mirr_Renamed75
                    Case 76 : Return Mirr_Renamed76
                    Case 77 : Return Mirr_Renamed77
                    Case 78 : Return Mirr_Renamed78
                    Case 79 : Return Mirr_Renamed79
                    Case 80 : Return Mirr_Renamed80
                    Case 81 : Return Mirr_Renamed81
                    Case 82 : Return Mirr_Renamed82
                    Case 83 : Return Mirr_Renamed83
                    Case 84 : Return Mirr_Renamed84
                    Case 85 : Return Mirr_Renamed85
                    Case 86 : Return Mirr_Renamed86
                    Case 87 : Return Mirr_Renamed87
                    Case 88 : Return Mirr_Renamed88
                    Case 89 : Return Mirr_Renamed89
                    Case 90 : Return Mirr_Renamed90
                    Case 91 : Return Mirr_Renamed91
                    Case 92 : Return Mirr_Renamed92
                    Case 93 : Return Mirr_Renamed93
                    Case 94 : Return Mirr_Renamed94
                    Case 95 : Return Mirr_Renamed95
                    Case 96 : Return Mirr_Renamed96
                    Case 97 : Return Mirr_Renamed97
                    Case 98 : Return Mirr_Renamed98
                    Case 99 : Return Mirr_Renamed99
                    Case 100 : Return Mirr_Renamed100
                    Case 101 : Return Mirr_Renamed101
                    Case 102 : Return Mirr_Renamed102
                    Case 103 : Return Mirr_Renamed103
                    Case 104 : Return Mirr_Renamed104
                    Case 105 : Return Mirr_Renamed105
                    Case 106 : Return Mirr_Renamed106
                    Case 107 : Return Mirr_Renamed107
                    Case 108 : Return Mirr_Renamed108
                    Case 109 : Return Mirr_Renamed109
                    Case 110 : Return Mirr_Renamed110
                    Case 111 : Return Mirr_Renamed111
                    Case 112 : Return Mirr_Renamed112
                    Case 113 : Return Mirr_Renamed113
                    Case 114 : Return Mirr_Renamed114
                    Case 115 : Return Mirr_Renamed115
                    Case 116 : Return Mirr_Renamed116
                    Case 117 : Return Mirr_Renamed117
                    Case 118 : Return Mirr_Renamed118
                    Case 119 : Return Mirr_Renamed119
                    Case 120 : Return Mirr_Renamed120
                    Case 121 : Return Mirr_Renamed121
                    Case 122 : Return Mirr_Renamed122
                    Case 123 : Return Mirr_Renamed123
                    Case 124 : Return Mirr_Renamed124
                    Case 125 : Return Mirr_Renamed125
                    Case 126 : Return Mirr_Renamed126
                    Case 127 : Return Mirr_Renamed127
                    Case 128 : Return Mirr_Renamed128
                    Case 129 : Return Mirr_Renamed129
                    Case 130 : Return Mirr_Renamed130
                    Case 131 : Return Mirr_Renamed131
                    Case 132 : Return Mirr_Renamed132
                    Case 133 : Return Mirr_Renamed133
                    Case 134 : Return Mirr_Renamed134
                    Case 135 : Return Mirr_Renamed135
                    Case 136 : Return Mirr_Renamed136
                    Case 137 : Return Mirr_Renamed137
                    Case 138 : Return Mirr_Renamed138
                    Case 139 : Return Mirr_Renamed139
                    Case 140 : Return Mirr_Renamed140
                    Case 141 : Return Mirr_Renamed141
                    Case 142 : Return Mirr_Renamed142
                    Case 143 : Return Mirr_Renamed143
                    Case 144 : Return Mirr_Renamed144
                    Case 145 : Return Mirr_Renamed145
                    Case 146 : Return Mirr_Renamed146
                    Case 147 : Return Mirr_Renamed147
                    Case 148 : Return Mirr_Renamed148
                    Case 149 : Return Mirr_Renamed149
                    Case 150 : Return Mirr_Renamed150
                    Case 151 : Return Mirr_Renamed151
                    Case 152 : Return Mirr_Renamed152
                    Case 153 : Return Mirr_Renamed153
                    Case 154 : Return Mirr_Renamed154
                    Case 155 : Return Mirr_Renamed155
                    Case 156 : Return Mirr_Renamed156
                    Case 157 : Return Mirr_Renamed157
                    Case 158 : Return Mirr_Renamed158
                    Case 159 : Return Mirr_Renamed159
                    Case 160 : Return Mirr_Renamed160
                    Case 161 : Return Mirr_Renamed161
                    Case 162 : Return Mirr_Renamed162
                    Case 163 : Return Mirr_Renamed163
                    Case 164 : Return Mirr_Renamed164
                    Case 165 : Return Mirr_Renamed165
                    Case 166 : Return Mirr_Renamed166
                    Case 167 : Return Mirr_Renamed167
                    Case 168 : Return Mirr_Renamed168
                    Case 169 : Return Mirr_Renamed169
                    Case 170 : Return Mirr_Renamed170
                    Case 171 : Return Mirr_Renamed171
                    Case 172 : Return Mirr_Renamed172
                    Case 173 : Return Mirr_Renamed173
                    Case 174 : Return Mirr_Renamed174
                    Case 175 : Return Mirr_Renamed175
                    Case 176 : Return Mirr_Renamed176
                    Case 177 : Return Mirr_Renamed177
                    Case 178 : Return Mirr_Renamed178
                    Case 179 : Return Mirr_Renamed179
                    Case 180 : Return Mirr_Renamed180
                    Case 181 : Return Mirr_Renamed181
                    Case 182 : Return Mirr_Renamed182
                    Case 183 : Return Mirr_Renamed183
                    Case 184 : Return Mirr_Renamed184
                    Case 185 : Return Mirr_Renamed185
                    Case 186 : Return Mirr_Renamed186
                    Case 187 : Return Mirr_Renamed187
                    Case 188 : Return Mirr_Renamed188
                    Case 189 : Return Mirr_Renamed189
                    Case 190 : Return Mirr_Renamed190
                    Case 191 : Return Mirr_Renamed191
                    Case 192 : Return Mirr_Renamed192
                    Case 193 : Return Mirr_Renamed193
                    Case 194 : Return Mirr_Renamed194
                    Case 195 : Return Mirr_Renamed195
                    Case 196 : Return Mirr_Renamed196
                    Case 197 : Return Mirr_Renamed197
                    Case 198 : Return Mirr_Renamed198
                    Case 199 : Return Mirr_Renamed199
                    Case 200 : Return Mirr_Renamed200
                    Case 201 : Return Mirr_Renamed201
                    Case 202 : Return Mirr_Renamed202
                    Case 203 : Return Mirr_Renamed203
                    Case 204 : Return Mirr_Renamed204
                    Case 205 : Return Mirr_Renamed205
                    Case 206 : Return Mirr_Renamed206
                    Case 207 : Return Mirr_Renamed207
                    Case 208 : Return Mirr_Renamed208
                    Case 209 : Return Mirr_Renamed209
                    Case 210 : Return Mirr_Renamed210
                    Case 211 : Return Mirr_Renamed211
                    Case 212 : Return Mirr_Renamed212
                    Case 213 : Return Mirr_Renamed213
                    Case 214 : Return Mirr_Renamed214
                    Case 215 : Return Mirr_Renamed215
                    Case 216 : Return Mirr_Renamed216
                    Case 217 : Return Mirr_Renamed217
                    Case 218 : Return Mirr_Renamed218
                    Case 219 : Return Mirr_Renamed219
                    Case 220 : Return Mirr_Renamed220
                    Case 221 : Return Mirr_Renamed221
                    Case 222 : Return Mirr_Renamed222
                    Case 223 : Return Mirr_Renamed223
                    Case 224 : Return Mirr_Renamed224
                    Case 225 : Return Mirr_Renamed225
                    Case 226 : Return Mirr_Renamed226
                    Case 227 : Return Mirr_Renamed227
                    Case 228 : Return Mirr_Renamed228
                    Case 229 : Return Mirr_Renamed229
                    Case 230 : Return Mirr_Renamed230
                    Case 231 : Return Mirr_Renamed231
                    Case 232 : Return Mirr_Renamed232
                    Case 233 : Return Mirr_Renamed233
                    Case 234 : Return Mirr_Renamed234
                    Case 235 : Return Mirr_Renamed235
                    Case 236 : Return Mirr_Renamed236
                    Case 237 : Return Mirr_Renamed237
                    Case 238 : Return Mirr_Renamed238
                    Case 239 : Return Mirr_Renamed239
                    Case 240 : Return Mirr_Renamed240
                    Case 241 : Return Mirr_Renamed241
                    Case 242 : Return Mirr_Renamed242
                    Case 243 : Return Mirr_Renamed243
                    Case 244 : Return Mirr_Renamed244
                    Case 245 : Return Mirr_Renamed245
                    Case 246 : Return Mirr_Renamed246
                    Case 247 : Return Mirr_Renamed247
                    Case 248 : Return Mirr_Renamed248
                    Case 249 : Return Mirr_Renamed249
                    Case 250 : Return Mirr_Renamed250
                    Case 251 : Return Mirr_Renamed251
                    Case 252 : Return Mirr_Renamed252
                    Case 253 : Return Mirr_Renamed253
                    Case 254 : Return Mirr_Renamed254
                    ' Case 255 is again the highest readable index. Together with the Case Else
                    ' below, any Integer index gives a result without an exception.
                    Case 255 : Return Mirr_Renamed255
                    ' An index outside 0 to 255 reads as 0.
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal value As Byte)
                ' Setter for Mirr_Renamed with no Case Else. A negative index such as -1 matches
                ' no case and is dropped, just like 256.
                Select Case index
                    ' Case 0 writes Mirr_Renamed0. The first pass of the Mirr_Renamed loop in
                    ' FromManagedData ends here.
                    Case 0 : Mirr_Renamed0 = value
                    Case 1 : Mirr_Renamed1 = value
                    Case 2 : Mirr_Renamed2 = value
                    Case 3 : Mirr_Renamed3 = value
                    Case 4 : Mirr_Renamed4 = value
                    Case 5 : Mirr_Renamed5 = value
                    Case 6 : Mirr_Renamed6 = value
                    Case 7 : Mirr_Renamed7 = value
                    Case 8 : Mirr_Renamed8 = value
                    Case 9 : Mirr_Renamed9 = value
                    Case 10 : Mirr_Renamed10 = value
                    Case 11 : Mirr_Renamed11 = value
                    Case 12 : Mirr_Renamed12 = value
                    Case 13 : Mirr_Renamed13 = value
                    Case 14 : Mirr_Renamed14 = value
                    Case 15 : Mirr_Renamed15 = value
                    Case 16 : Mirr_Renamed16 = value
                    Case 17 : Mirr_Renamed17 = value
                    Case 18 : Mirr_Renamed18 = value
                    Case 19 : Mirr_Renamed19 = value
                    Case 20 : Mirr_Renamed20 = value
                    Case 21 : Mirr_Renamed21 = value
                    Case 22 : Mirr_Renamed22 = value
                    Case 23 : Mirr_Renamed23 = value
                    Case 24 : Mirr_Renamed24 = value
                    Case 25 : Mirr_Renamed25 = value
                    Case 26 : Mirr_Renamed26 = value
                    Case 27 : Mirr_Renamed27 = value
                    Case 28 : Mirr_Renamed28 = value
                    Case 29 : Mirr_Renamed29 = value
                    Case 30 : Mirr_Renamed30 = value
                    Case 31 : Mirr_Renamed31 = value
                    Case 32 : Mirr_Renamed32 = value
                    Case 33 : Mirr_Renamed33 = value
                    Case 34 : Mirr_Renamed34 = value
                    Case 35 : Mirr_Renamed35 = value
                    Case 36 : Mirr_Renamed36 = value
                    Case 37 : Mirr_Renamed37 = value
                    Case 38 : Mirr_Renamed38 = value
                    Case 39 : Mirr_Renamed39 = value
                    Case 40 : Mirr_Renamed40 = value
                    Case 41 : Mirr_Renamed41 = value
                    Case 42 : Mirr_Renamed42 = value
                    Case 43 : Mirr_Renamed43 = value
                    Case 44 : Mirr_Renamed44 = value
                    Case 45 : Mirr_Renamed45 = value
                    Case 46 : Mirr_Renamed46 = value
                    Case 47 : Mirr_Renamed47 = value
                    Case 48 : Mirr_Renamed48 = value
                    Case 49 : Mirr_Renamed49 = value
                    Case 50 : Mirr_Renamed50 = value
                    Case 51 : Mirr_Renamed51 = value
                    Case 52 : Mirr_Renamed52 = value
                    Case 53 : Mirr_Renamed53 = value
                    Case 54 : Mirr_Renamed54 = value
                    Case 55 : Mirr_Renamed55 = value
                    Case 56 : Mirr_Renamed56 = value
                    Case 57 : Mirr_Renamed57 = value
                    Case 58 : Mirr_Renamed58 = value
                    Case 59 : Mirr_Renamed59 = value
                    Case 60 : Mirr_Renamed60 = value
                    Case 61 : Mirr_Renamed61 = value
                    Case 62 : Mirr_Renamed62 = value
                    Case 63 : Mirr_Renamed63 = value
                    Case 64 : Mirr_Renamed64 = value
                    Case 65 : Mirr_Renamed65 = value
                    Case 66 : Mirr_Renamed66 = value
                    Case 67 : Mirr_Renamed67 = value
                    Case 68 : Mirr_Renamed68 = value
                    Case 69 : Mirr_Renamed69 = value
                    Case 70 : Mirr_Renamed70 = value
                    Case 71 : Mirr_Renamed71 = value
                    Case 72 : Mirr_Renamed72 = value
                    Case 73 : Mirr_Renamed73 = value
                    Case 74 : Mirr_Renamed74 = value
                    Case 75 : Mirr_Renamed75 = value
                    Case 76 : Mirr_Renamed76 = value
                    Case 77 : Mirr_Renamed77 = value
                    Case 78 : Mirr_Renamed78 = value
                    Case 79 : Mirr_Renamed79 = value
                    Case 80 : Mirr_Renamed80 = value
                    Case 81 : Mirr_Renamed81 = value
                    Case 82 : Mirr_Renamed82 = value
                    Case 83 : Mirr_Renamed83 = value
                    Case 84 : Mirr_Renamed84 = value
                    Case 85 : Mirr_Renamed85 = value
                    Case 86 : Mirr_Renamed86 = value
                    Case 87 : Mirr_Renamed87 = value
                    Case 88 : Mirr_Renamed88 = value
                    Case 89 : Mirr_Renamed89 = value
                    Case 90 : Mirr_Renamed90 = value
                    Case 91 : Mirr_Renamed91 = value
                    Case 92 : Mirr_Renamed92 = value
                    Case 93 : Mirr_Renamed93 = value
                    Case 94 : Mirr_Renamed94 = value
                    Case 95 : Mirr_Renamed95 = value
                    Case 96 : Mirr_Renamed96 = value
                    Case 97 : Mirr_Renamed97 = value
                    Case 98 : Mirr_Renamed98 = value
                    Case 99 : Mirr_Renamed99 = value
                    Case 100 : Mirr_Renamed100 = value
                    Case 101 : Mirr_Renamed101 = value
                    Case 102 : Mirr_Renamed102 = value
                    Case 103 : Mirr_Renamed103 = value
                    Case 104 : Mirr_Renamed104 = value
                    Case 105 : Mirr_Renamed105 = value
                    Case 106 : Mirr_Renamed106 = value
                    Case 107 : Mirr_Renamed107 = value
                    Case 108 : Mirr_Renamed108 = value
                    Case 109 : Mirr_Renamed109 = value
                    Case 110 : Mirr_Renamed110 = value
                    Case 111 : Mirr_Renamed111 = value
                    Case 112 : Mirr_Renamed112 = value
                    Case 113 : Mirr_Renamed113 = value
                    Case 114 : Mirr_Renamed114 = value
                    Case 115 : Mirr_Renamed115 = value
                    Case 116 : Mirr_Renamed116 = value
                    Case 117 : Mirr_Renamed117 = value
                    Case 118 : Mirr_Renamed118 = value
                    Case 119 : Mirr_Renamed119 = value
                    Case 120 : Mirr_Renamed120 = value
                    Case 121 : Mirr_Renamed121 = value
                    Case 122 : Mirr_Renamed122 = value
                    Case 123 : Mirr_Renamed123 = value
                    Case 124 : Mirr_Renamed124 = value
                    Case 125 : Mirr_Renamed125 = value
                    Case 126 : Mirr_Renamed126 = value
                    Case 127 : Mirr_Renamed127 = value
                    Case 128 : Mirr_Renamed128 = value
                    Case 129 : Mirr_Renamed129 = value
                    Case 130 : Mirr_Renamed130 = value
                    Case 131 : Mirr_Renamed131 = value
                    Case 132 : Mirr_Renamed132 = value
                    Case 133 : Mirr_Renamed133 = value
                    Case 134 : Mirr_Renamed134 = value
                    Case 135 : Mirr_Renamed135 = value
                    Case 136 : Mirr_Renamed136 = value
                    Case 137 : Mirr_Renamed137 = value
                    Case 138 : Mirr_Renamed138 = value
                    Case 139 : Mirr_Renamed139 = value
                    Case 140 : Mirr_Renamed140 = value
                    Case 141 : Mirr_Renamed141 = value
                    Case 142 : Mirr_Renamed142 = value
                    Case 143 : Mirr_Renamed143 = value
                    Case 144 : Mirr_Renamed144 = value
                    Case 145 : Mirr_Renamed145 = value
                    Case 146 : Mirr_Renamed146 = value
                    Case 147 : Mirr_Renamed147 = value
                    Case 148 : Mirr_Renamed148 = value
                    Case 149 : Mirr_Renamed149 = value
                    Case 150 : Mirr_Renamed150 = value
                    Case 151 : Mirr_Renamed151 = value
                    Case 152 : Mirr_Renamed152 = value
                    Case 153 : Mirr_Renamed153 = value
                    Case 154 : Mirr_Renamed154 = value
                    Case 155 : Mirr_Renamed155 = value
                    Case 156 : Mirr_Renamed156 = value
                    Case 157 : Mirr_Renamed157 = value
                    Case 158 : Mirr_Renamed158 = value
                    Case 159 : Mirr_Renamed159 = value
                    Case 160 : Mirr_Renamed160 = value
                    Case 161 : Mirr_Renamed161 = value
                    Case 162 : Mirr_Renamed162 = value
                    Case 163 : Mirr_Renamed163 = value
                    Case 164 : Mirr_Renamed164 = value
                    Case 165 : Mirr_Renamed165 = value
                    Case 166 : Mirr_Renamed166 = value
                    Case 167 : Mirr_Renamed167 = value
                    Case 168 : Mirr_Renamed168 = value
                    Case 169 : Mirr_Renamed169 = value
                    Case 170 : Mirr_Renamed170 = value
                    Case 171 : Mirr_Renamed171 = value
                    Case 172 : Mirr_Renamed172 = value
                    Case 173 : Mirr_Renamed173 = value
                    Case 174 : Mirr_Renamed174 = value
                    Case 175 : Mirr_Renamed175 = value
                    Case 176 : Mirr_Renamed176 = value
                    Case 177 : Mirr_Renamed177 = value
                    Case 178 : Mirr_Renamed178 = value
                    Case 179 : Mirr_Renamed179 = value
                    Case 180 : Mirr_Renamed180 = value
                    Case 181 : Mirr_Renamed181 = value
                    Case 182 : Mirr_Renamed182 = value
                    Case 183 : Mirr_Renamed183 = value
                    Case 184 : Mirr_Renamed184 = value
                    Case 185 : Mirr_Renamed185 = value
                    Case 186 : Mirr_Renamed186 = value
                    Case 187 : Mirr_Renamed187 = value
                    Case 188 : Mirr_Renamed188 = value
                    Case 189 : Mirr_Renamed189 = value
                    Case 190 : Mirr_Renamed190 = value
                    Case 191 : Mirr_Renamed191 = value
                    Case 192 : Mirr_Renamed192 = value
                    Case 193 : Mirr_Renamed193 = value
                    Case 194 : Mirr_Renamed194 = value
                    Case 195 : Mirr_Renamed195 = value
                    Case 196 : Mirr_Renamed196 = value
                    Case 197 : Mirr_Renamed197 = value
                    Case 198 : Mirr_Renamed198 = value
                    Case 199 : Mirr_Renamed199 = value
                    Case 200 : Mirr_Renamed200 = value
                    Case 201 : Mirr_Renamed201 = value
                    Case 202 : Mirr_Renamed202 = value
                    Case 203 : Mirr_Renamed203 = value
                    Case 204 : Mirr_Renamed204 = value
                    Case 205 : Mirr_Renamed205 = value
                    Case 206 : Mirr_Renamed206 = value
                    Case 207 : Mirr_Renamed207 = value
                    Case 208 : Mirr_Renamed208 = value
                    Case 209 : Mirr_Renamed209 = value
                    Case 210 : Mirr_Renamed210 = value
                    Case 211 : Mirr_Renamed211 = value
                    Case 212 : Mirr_Renamed212 = value
                    Case 213 : Mirr_Renamed213 = value
                    Case 214 : Mirr_Renamed214 = value
                    Case 215 : Mirr_Renamed215 = value
                    Case 216 : Mirr_Renamed216 = value
                    Case 217 : Mirr_Renamed217 = value
                    Case 218 : Mirr_Renamed218 = value
                    Case 219 : Mirr_Renamed219 = value
                    Case 220 : Mirr_Renamed220 = value
                    Case 221 : Mirr_Renamed221 = value
                    Case 222 : Mirr_Renamed222 = value
                    Case 223 : Mirr_Renamed223 = value
                    Case 224 : Mirr_Renamed224 = value
                    Case 225 : Mirr_Renamed225 = value
                    Case 226 : Mirr_Renamed226 = value
                    Case 227 : Mirr_Renamed227 = value
                    Case 228 : Mirr_Renamed228 = value
                    Case 229 : Mirr_Renamed229 = value
                    Case 230 : Mirr_Renamed230 = value
                    Case 231 : Mirr_Renamed231 = value
                    Case 232 : Mirr_Renamed232 = value
                    Case 233 : Mirr_Renamed233 = value
                    Case 234 : Mirr_Renamed234 = value
                    Case 235 : Mirr_Renamed235 = value
                    Case 236 : Mirr_Renamed236 = value
                    Case 237 : Mirr_Renamed237 = value
                    Case 238 : Mirr_Renamed238 = value
                    Case 239 : Mirr_Renamed239 = value
                    Case 240 : Mirr_Renamed240 = value
                    Case 241 : Mirr_Renamed241 = value
                    Case 242 : Mirr_Renamed242 = value
                    Case 243 : Mirr_Renamed243 = value
                    Case 244 : Mirr_Renamed244 = value
                    Case 245 : Mirr_Renamed245 = value
                    Case 246 : Mirr_Renamed246 = value
                    Case 247 : Mirr_Renamed247 = value
                    Case 248 : Mirr_Renamed248 = value
                    Case 249 : Mirr_Renamed249 = value
                    Case 250 : Mirr_Renamed250 = value
                    Case 251 : Mirr_Renamed251 = value
                    Case 252 : Mirr_Renamed252 = value
                    Case 253 : Mirr_Renamed253 = value
                    Case 254 : Mirr_Renamed254 = value
                    ' Last settable index of the block, reached on the i = 255 pass of the
                    ' Mirr_Renamed loop in FromManagedData after Initialize.
                    Case 255 : Mirr_Renamed255 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' 16 cases, DCD0 to DCD15. The count is fixed here and does not follow CCHKMAX.
        ''' </summary>
        Private Property DCD(ByVal index As Integer) As Short
            Get
                ' DCD getter, used by the DCD loop in ToManagedData. Index 3 returns DCD3, and
                ' index 16 returns 0.
                Select Case index
                    Case 0 : Return DCD0
                    Case 1 : Return DCD1
                    Case 2 : Return DCD2
                    Case 3 : Return DCD3
                    Case 4 : Return DCD4
                    Case 5 : Return DCD5
                    Case 6 : Return DCD6
                    Case 7 : Return DCD7
                    Case 8 : Return DCD8
                    Case 9 : Return DCD9
                    Case 10 : Return DCD10
                    Case 11 : Return DCD11
                    Case 12 : Return DCD12
                    Case 13 : Return DCD13
                    Case 14 : Return DCD14
                    Case 15 : Return DCD15
                    ' Here 0 is an Integer constant that fits in Short, so VB converts it to the
                    ' Short return type with no runtime check.
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal value As Short)
                ' No Case Else, so writing DCD(16) or DCD(-1) has no effect. Only DCD0 to DCD15
                ' ever receive values, whatever the length of the source array.
                Select Case index
                    Case 0 : DCD0 = value
                    Case 1 : DCD1 = value
                    Case 2 : DCD2 = value
                    Case 3 : DCD3 = value
                    Case 4 : DCD4 = value
                    Case 5 : DCD5 = value
                    Case 6 : DCD6 = value
                    Case 7 : DCD7 = value
                    Case 8 : DCD8 = value
                    Case 9 : DCD9 = value
                    Case 10 : DCD10 = value
                    Case 11 : DCD11 = value
                    Case 12 : DCD12 = value
                    Case 13 : DCD13 = value
                    Case 14 : DCD14 = value
                    Case 15 : DCD15 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Same 0 to 15 mapping for hgt. Outside that range, reads give 0 and writes are ignored.
        ''' </summary>
        Private Property hgt(ByVal index As Integer) As Single
            Get
                ' hgt getter. The return type and the field type are both Single, so the value
                ' comes back exactly as stored; hgt(2) returns hgt2.
                Select Case index
                    Case 0 : Return hgt0
                    Case 1 : Return hgt1
                    Case 2 : Return hgt2
                    Case 3 : Return hgt3
                    Case 4 : Return hgt4
                    Case 5 : Return hgt5
                    Case 6 : Return hgt6
                    Case 7 : Return hgt7
                    Case 8 : Return hgt8
                    Case 9 : Return hgt9
                    Case 10 : Return hgt10
                    Case 11 : Return hgt11
                    Case 12 : Return hgt12
                    Case 13 : Return hgt13
                    Case 14 : Return hgt14
                    Case 15 : Return hgt15
                    ' 0.0 is a Double literal converted to the Single return type. Zero converts
                    ' exactly, so the result is always 0.
                    Case Else : Return 0.0
                End Select
            End Get
            Set(ByVal value As Single)
                ' hgt setter. Index 15 writes hgt15 and index 16 matches nothing, which is how a
                ' hgt array longer than 16 loses its tail on the way in.
                Select Case index
                    Case 0 : hgt0 = value
                    Case 1 : hgt1 = value
                    Case 2 : hgt2 = value
                    Case 3 : hgt3 = value
                    Case 4 : hgt4 = value
                    Case 5 : hgt5 = value
                    Case 6 : hgt6 = value
                    Case 7 : hgt7 = value
                    Case 8 : hgt8 = value
                    Case 9 : hgt9 = value
                    Case 10 : hgt10 = value
                    Case 11 : hgt11 = value
                    Case 12 : hgt12 = value
                    Case 13 : hgt13 = value
                    Case 14 : hgt14 = value
                    Case 15 : hgt15 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Same 0 to 15 mapping for wdt, with the same out-of-range rules.
        ''' </summary>
        Private Property wdt(ByVal index As Integer) As Single
            Get
                ' wdt getter over wdt0 to wdt15. Index 9 gives wdt9, and any index outside 0 to 15
                ' gives the Case Else zero.
                Select Case index
                    Case 0 : Return wdt0
                    Case 1 : Return wdt1
                    Case 2 : Return wdt2
                    Case 3 : Return wdt3
                    Case 4 : Return wdt4
                    Case 5 : Return wdt5
                    Case 6 : Return wdt6
                    Case 7 : Return wdt7
                    Case 8 : Return wdt8
                    Case 9 : Return wdt9
                    Case 10 : Return wdt10
                    Case 11 : Return wdt11
                    Case 12 : Return wdt12
                    Case 13 : Return wdt13
                    Case 14 : Return wdt14
                    Case 15 : Return wdt15
                    ' Same zero fallback as hgt. In ToManagedData this is what fills every wdt
                    ' element past index 15, so a longer wdt array comes back with zeros from
                    ' index 16 on.
                    Case Else : Return 0.0
                End Select
            End Get
            Set(ByVal value As Single)
                ' wdt setter. Writing wdt(4) changes only wdt4, so the loops could fill the fields
                ' in any order and get the same result.
                Select Case index
                    Case 0 : wdt0 = value
                    Case 1 : wdt1 = value
                    Case 2 : wdt2 = value
                    Case 3 : wdt3 = value
                    Case 4 : wdt4 = value
                    Case 5 : wdt5 = value
                    Case 6 : wdt6 = value
                    Case 7 : wdt7 = value
                    Case 8 : wdt8 = value
                    Case 9 : wdt9 = value
                    Case 10 : wdt10 = value
                    Case 11 : wdt11 = value
                    Case 12 : wdt12 = value
                    Case 13 : wdt13 = value
                    Case 14 : wdt14 = value
                    Case 15 : wdt15 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Same 0 to 15 mapping for dis, with the same out-of-range rules.
        ''' </summary>
        Private Property dis(ByVal index As Integer) As Single
            Get
                ' dis getter over dis0 to dis15. With a 16-element dis array, every index the
                ' ToManagedData loop asks for has a matching case.
                Select Case index
                    Case 0 : Return dis0
                    Case 1 : Return dis1
                    Case 2 : Return dis2
                    Case 3 : Return dis3
                    Case 4 : Return dis4
                    Case 5 : Return dis5
                    Case 6 : Return dis6
                    Case 7 : Return dis7
                    Case 8 : Return dis8
                    Case 9 : Return dis9
                    Case 10 : Return dis10
                    Case 11 : Return dis11
                    Case 12 : Return dis12
                    Case 13 : Return dis13
                    Case 14 : Return dis14
                    Case 15 : Return dis15
                    Case Else : Return 0.0
                End Select
            End Get
            Set(ByVal value As Single)
                ' dis setter. The loop in FromManagedData calls it once per source element, 16
                ' times after Initialize.
                Select Case index
                    Case 0 : dis0 = value
                    Case 1 : dis1 = value
                    Case 2 : dis2 = value
                    Case 3 : dis3 = value
                    Case 4 : dis4 = value
                    Case 5 : dis5 = value
                    Case 6 : dis6 = value
                    Case 7 : dis7 = value
                    Case 8 : dis8 = value
                    Case 9 : dis9 = value
                    Case 10 : dis10 = value
                    Case 11 : dis11 = value
                    Case 12 : dis12 = value
                    Case 13 : dis13 = value
                    Case 14 : dis14 = value
                    Case 15 : dis15 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Maps 0 to 7 onto Ang0 to Ang7. An index of 8 or more reads 0 and writes nothing.
        ''' </summary>
        Private Property Ang(ByVal index As Integer) As Single
            Get
                ' Ang getter with 8 cases, the only indexed property here whose count is a literal
                ' unrelated to CCHKMAX. Index 5 returns Ang5.
                Select Case index
                    ' Ang0 is where fromData.Ang(0) ends up, and it is what toData.Ang(0)
                    ' receives.
                    Case 0 : Return Ang0
                    Case 1 : Return Ang1
                    Case 2 : Return Ang2
                    Case 3 : Return Ang3
                    Case 4 : Return Ang4
                    Case 5 : Return Ang5
                    Case 6 : Return Ang6
                    Case 7 : Return Ang7
                    ' Negative indices also land here. The copy loops start at 0, so they never
                    ' ask for one.
                    Case Else : Return 0.0
                End Select
            End Get
            Set(ByVal value As Single)
                ' Ang setter. Index 7 writes Ang7, and a write to 8 or above is ignored, so at
                ' most eight values are kept from any source array.
                Select Case index
                    Case 0 : Ang0 = value
                    Case 1 : Ang1 = value
                    Case 2 : Ang2 = value
                    Case 3 : Ang3 = value
                    Case 4 : Ang4 = value
                    Case 5 : Ang5 = value
                    Case 6 : Ang6 = value
                    Case 7 : Ang7 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Copies the array form into the flat fields. Every array in fromData must already exist.
        ''' In a default CCHKPARA each array field is Nothing, so the first GetLength call throws
        ''' NullReferenceException and nothing is copied; call CCHKPARA.Initialize first. The loop
        ''' counts come from the source arrays, not from the number of flat fields. With the sizes
        ''' Initialize sets they are 256, 256, 16, 16, 16, 16 and 8. If a source array is shorter,
        ''' the flat fields past its end keep whatever they held before the call, so reusing one
        ''' instance carries old values forward. If a source array is longer, the indexed setters
        ''' drop the extra elements without any error. The method only reads fromData and never
        ''' writes back to it.
        ''' </summary>
        Public Sub FromManagedData(ByRef fromData As CCHKPARA) Implements IDeclareInterface(Of CCHKPARA).FromManagedData
            ' After Initialize, lay has upper bound 255 and GetLength(0) is 256, so i runs from 0
            ' to 255 and the last pass reaches lay255.
            For i As Integer = 0 To fromData.lay.GetLength(0) - 1
                ' Here lay(i) is this structure's private indexed property, which stores into lay0
                ' to lay255, while fromData.lay(i) is an element of the CCHKPARA array. The
                ' results go into the instance this method runs on. If the method is called on a
                ' temporary copy, such as a structure returned by a function, the copied values
                ' are lost with that copy. Example: with fromData.lay(10) = 200, this pass sets
                ' lay10 to 200.
                lay(i) = fromData.lay(i)
            Next
            ' Also 256 passes after Initialize. This loop is the only part of the copy that
            ' CCHKPARA_Old2 could not supply, since it has no Mirr_Renamed.
            For i As Integer = 0 To fromData.Mirr_Renamed.GetLength(0) - 1
                ' This loop starts only after all lay fields are set. If fromData.Mirr_Renamed is
                ' Nothing, the exception from its GetLength leaves the lay fields updated and
                ' every field from here on unchanged.
                Mirr_Renamed(i) = fromData.Mirr_Renamed(i)
            Next
            ' Four passes of 16 after Initialize, from index 0 to 15 in each of DCD, hgt, wdt and
            ' dis.
            For i As Integer = 0 To fromData.DCD.GetLength(0) - 1
                ' Short to Short, so each value is copied unchanged, with indices 0 to 15 going to
                ' DCD0 to DCD15. A zero-length DCD array, such as ReDim DCD(-1) gives, makes the
                ' loop run from 0 to -1, which does not execute at all and leaves every DCD field
                ' as it was.
                DCD(i) = fromData.DCD(i)
            Next
            ' The hgt, wdt and dis loops each use their own array's length rather than DCD's, so
            ' arrays of different sizes are each copied as far as they go.
            For i As Integer = 0 To fromData.hgt.GetLength(0) - 1
                ' Single into Single through the setter: a source hgt(3) of 1.5 sets hgt3 to 1.5.
                hgt(i) = fromData.hgt(i)
            Next
            For i As Integer = 0 To fromData.wdt.GetLength(0) - 1
                ' wdt has its own loop, so a short wdt array does not cut the dis copy short.
                wdt(i) = fromData.wdt(i)
            Next
            For i As Integer = 0 To fromData.dis.GetLength(0) - 1
                ' When the source came from Initialize, all 64 DCD, hgt, wdt and dis fields are
                ' set once this loop ends.
                dis(i) = fromData.dis(i)
            Next
            ' The three Short fields are copied by value and need no Initialize on either side.
            ANG_EXE = fromData.ANG_EXE
            ' ANG_EXE_P exists only in CCHKPARA and in this structure; none of the Old structures
            ' has such a field.
            ANG_EXE_P = fromData.ANG_EXE_P
            ' The scalars are assigned between the dis and Ang loops. If fromData.Ang is Nothing,
            ' the exception comes after these three have already been copied.
            BRD_EXE = fromData.BRD_EXE
            ' 8 passes after Initialize, Ang(0) to Ang(7).
            For i As Integer = 0 To fromData.Ang.GetLength(0) - 1
                ' Last step. Ang(i) on the left is the private property, so for an 8-element
                ' source, i = 0 to 7 sets Ang0 to Ang7. A ninth element, if there is one, is read
                ' from fromData but not kept.
                Ang(i) = fromData.Ang(i)
            Next
        End Sub

        ''' <summary>
        ''' Writes element values into the arrays toData already holds and never allocates them.
        ''' toData must be initialized first, or the first GetLength throws NullReferenceException.
        ''' Assigning a structure copies its array references, not the arrays. So every other
        ''' CCHKPARA copied from toData sees the new element values too, while ANG_EXE, ANG_EXE_P
        ''' and BRD_EXE change only in the variable passed here. The element counts again follow
        ''' toData's arrays. An index beyond the flat fields reads back as zero through the Case
        ''' Else branches, so a longer array gets zeros in its tail rather than an error.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As CCHKPARA) Implements IDeclareInterface(Of CCHKPARA).ToManagedData
            ' Runs over toData's own array length. After Initialize that is 256, so every element
            ' is overwritten, including those whose flat field is zero.
            For i As Integer = 0 To toData.lay.GetLength(0) - 1
                ' toData.lay(i) stores into the CCHKPARA array, while lay(i) reads through the
                ' private getter, so for i = 10 the element gets lay10. A 256-element array
                ' receives lay0 to lay255 in order; a 10-element one receives only lay0 to lay9.
                toData.lay(i) = lay(i)
            Next
            ' If toData.Mirr_Renamed is Nothing, the exception comes after toData.lay has already
            ' been overwritten, leaving toData partly updated.
            For i As Integer = 0 To toData.Mirr_Renamed.GetLength(0) - 1
                toData.Mirr_Renamed(i) = Mirr_Renamed(i)
            Next
            ' Each loop here uses the length of the target array, so toData's array sizes, not the
            ' 16 flat fields, decide how many elements are written.
            For i As Integer = 0 To toData.DCD.GetLength(0) - 1
                toData.DCD(i) = DCD(i)
            Next
            For i As Integer = 0 To toData.hgt.GetLength(0) - 1
                ' hgt2, for example, becomes toData.hgt(2), and the Single value passes through
                ' unchanged.
                toData.hgt(i) = hgt(i)
            Next
            For i As Integer = 0 To toData.wdt.GetLength(0) - 1
                ' wdt and dis follow the same pattern. The order of the loops affects only how far
                ' toData gets before an exception on an array that is Nothing.
                toData.wdt(i) = wdt(i)
            Next
            For i As Integer = 0 To toData.dis.GetLength(0) - 1
                ' With arrays from Initialize, 64 numeric elements have been written into toData
                ' once this loop ends.
                toData.dis(i) = dis(i)
            Next
            ' These assignments change only the variable passed ByRef. Other copies of that
            ' CCHKPARA keep their old scalar values even though they share its arrays.
            toData.ANG_EXE = ANG_EXE
            ' Overwrites whatever ANG_EXE_P toData held with the flat field's value, which is 0 if
            ' FromManagedData has never run on this instance.
            toData.ANG_EXE_P = ANG_EXE_P
            ' The scalars are written before Ang, so if toData.Ang is Nothing, the exception comes
            ' with the scalars and every earlier array already set.
            toData.BRD_EXE = BRD_EXE
            ' 8 passes after Initialize. An index of 8 or more in a larger array would get 0 from
            ' the Case Else branch.
            For i As Integer = 0 To toData.Ang.GetLength(0) - 1
                ' Ang(i) reads through the private getter. For an 8-element toData.Ang, passes i =
                ' 0 to 7 copy Ang0 to Ang7, and then the method returns.
                toData.Ang(i) = Ang(i)
            Next
        End Sub
    End Structure

End Module
