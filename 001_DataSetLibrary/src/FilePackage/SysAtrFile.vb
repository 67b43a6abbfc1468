' Keeps the system layer attribute table: 321 Common.Attrib records saved to and read from a
' binary .atr file, plus a 321-slot table of layer names indexed by Z number. Load reads the given
' file, or System.atr under SYS_DIR by default, and takes each record's znm as the layer name. If
' that default file is missing, Load builds defaults through SetAttr_Renamed, SetLayerName and
' SetSur, then saves them. The lookups translate between layer numbers 1 to 255, Z numbers and
' names, using a caller's array that maps each layer number to a Z number. Index 0 of both tables
' is skipped by every lookup and by SetLayerName.
Imports Common.UpgradeUtility
Imports Common

Namespace FilePackage

    Public Class SysAtrFile
        Inherits PrimitiveFile

        ''' <summary>
        ''' _Attr(320) holds 321 records, indices 0 to 320, one per Z number. Save writes the whole
        ''' array, and Load adopts a file only if it supplies at least this many records.
        ''' </summary>
        Private _Attr(320) As Common.Attrib
        ''' <summary>
        ''' The getter hands out the array itself, so writes through Attr(i) land directly in _Attr.
        ''' The setter replaces the table without resizing _LayerName to match.
        ''' </summary>
        Public Property Attr() As Common.Attrib()
            Get
                Return _Attr
            End Get
            Set(ByVal value As Common.Attrib())
                _Attr = value
            End Set
        End Property

        ''' <summary>
        ''' This is the upper bound of the Z-number range used by the loops and range checks here.
        ''' It also sizes _LayerName when the object is built, so changing it later does not resize
        ''' that array, and loops bounded by it assume it stays within both arrays' 0 to 320 range.
        ''' </summary>
        Private _LayerNameMax As Short = 320
        Public Property LayerNameMax() As Short
            Get
                Return _LayerNameMax
            End Get
            Set(ByVal value As Short)
                _LayerNameMax = value
            End Set
        End Property

        ''' <summary>
        ''' Field initializers run in declaration order, so _LayerNameMax is already 320 here and
        ''' the array gets 321 slots. The name for Z number z lives at index z.
        ''' </summary>
        Private _LayerName(LayerNameMax) As String
        ''' <summary>
        ''' This is the default property, so obj(z) reads or writes the name for Z number z. It does
        ''' no range check, so an index outside the array raises IndexOutOfRangeException.
        ''' </summary>
        Default Public Property LayerName(ByVal index As Integer) As String
            Get
                Return _LayerName(index)
            End Get
            Set(ByVal value As String)
                _LayerName(index) = value
            End Set
        End Property

        ''' <summary>
        ''' Writes the attribute table to filename with its extension changed to atr. Any exception
        ''' is shown in a message box and reported as False rather than rethrown, so callers must
        ''' check the result.
        ''' </summary>
        Public Function Save(ByRef filename As String) As Boolean
            Try
                Dim temp As String = Common.FileUtility.ChangeExtention(filename, "atr")
                ' BinaryPut receives the whole array, so all 321 records, entry 0 included, go to
                ' the file. Load later requires at least LayerNameMax + 1 records, so this count
                ' must be kept.
                Common.FileUtility.BinaryPut(Of Common.Attrib)(temp, _Attr)
                Save = True
            Catch ex As Exception
                MsgBox(ex.Message)
                Save = False
            End Try
        End Function

        '機能： レイヤー番号からレイヤー名を検索する
        '
        '   LayerNo     :検索レイヤー番号
        '   LAY_Zno     :レイヤー情報構造体
        Function GetLayerNameFromNo(ByRef NO As Integer, ByRef LAY_Zno() As Short) As String

            ' Maps a layer number to its name in two steps: LAY_Zno(NO) gives the Z number, and
            ' that Z number indexes LayerName. For example, NO = 3 with LAY_Zno(3) = 12 returns
            ' LayerName(12). NO = 0, NO = 256, or a Z number of 0 or less all yield the empty
            ' string.
            Dim retName As String = ""

            ' Both sides of And are evaluated, but each side only compares NO, so no array is
            ' touched before the range is known. LAY_Zno must have at least 256 entries for NO =
            ' 255 to be read.
            If ((0 < NO) And (NO <= 255)) Then
                ' A Z number of 0 or below is treated as unassigned. A positive Z number must
                ' still lie within LayerName's bounds, or the indexer throws.
                If (LAY_Zno(NO) > 0) Then
                    retName = Me.LayerName(LAY_Zno(NO))
                End If
            End If

            Return (retName)

        End Function

        '機能：  Ｚ番号からレイヤー名を検索する
        '
        '   Zno     :Ｚ番号
        Function GetLayerNameFromZNo(ByRef zno As Short) As String
            ' Returns the name for Z number zno, or the empty string when zno is 0, negative or
            ' above LayerNameMax. Unlike the raw indexer, an out-of-range value never reaches the
            ' array.
            Dim ret As String

            ret = ""

            If ((0 < zno) And (zno <= Me.LayerNameMax)) Then
                ret = Me.LayerName(zno)
            End If

            Return (ret)
        End Function

        ''' <summary>
        ''' Works as the inverse of GetLayerNameFromNo. It finds the lowest Z number whose name
        ''' equals LayerString, then the lowest layer number 1 to 255 that LAY_Zno maps to that Z
        ''' number. It returns 0 when the string is empty, no name matches, or no layer points at
        ''' the matched Z number. For example, if LayerName(12) is the first match and LAY_Zno(3) =
        ''' 12 with no lower entry equal to 12, the result is 3.
        ''' </summary>
        Function GetLayerNoFromName(ByRef LayerString As String, _
                                    ByRef LAY_Zno() As Short) As Short

            Dim I As Short
            Dim n As Short
            Dim LayerNo As Short
            Dim Ret As Short

            LayerNo = 0
            ' An empty string returns 0 straight away, so it can never match an empty slot in the
            ' name table.
            If (Len(LayerString) > 0) Then
                n = 0
                ' Z number 0 is never searched, and when names repeat, the lowest Z number wins.
                For I = 1 To (Me.LayerNameMax)
                    If (LayerString = Me.LayerName(I)) Then
                        n = I
                        Exit For
                    End If
                Next

                ' n = 0 means no name matched, so the second search is skipped and 0 is returned.
                If (n = 0) Then
                    LayerNo = 0
                Else
                    ' Layer numbers are fixed at 1 to 255 regardless of LayerNameMax, so LAY_Zno
                    ' needs at least 256 entries. When several layers share one Z number, the
                    ' lowest layer number is returned.
                    For I = 1 To (255)
                        If (LAY_Zno(I) = n) Then
                            LayerNo = I
                            Exit For
                        End If
                    Next
                End If

            End If
            ' LayerNo stays 0 on every failure path, so Ret is 0 for an empty string, an unknown
            ' name or an unmapped Z number.
            Ret = LayerNo

            Return (Ret)
        End Function

        ''' <summary>
        ''' Runs the same name search as the first half of GetLayerNoFromName but returns the Z
        ''' number itself. The result is the lowest index 1 to LayerNameMax whose name equals
        ''' LayerString, or 0 for an empty string or no match.
        ''' </summary>
        Public Function GetLayerZnoFromName(ByRef LayerString As String) As Short
            Dim I As Short
            Dim n As Short

            n = 0
            If (Len(LayerString) > 0) Then
                n = 0
                For I = 1 To (Me.LayerNameMax)
                    If (LayerString = Me.LayerName(I)) Then
                        n = I
                        Exit For
                    End If
                Next
            End If

            Return (n)
        End Function

        ''' <summary>
        ''' Reads all Attrib records from filename, with the extension changed to atr, into myDatas
        ''' through FileAccessor.GetAllData_Rec. myDatas is ByRef, so the reader can hand back a
        ''' different array. Errors are shown in a message box and returned as False.
        ''' </summary>
        Public Function LoadWork(ByRef filename As String, ByRef myDatas() As Common.Attrib) As Boolean
            Dim temp As String
            Dim myFileAccessor As Common.FileAccessor

            Try
                temp = Common.FileUtility.ChangeExtention(filename, "atr")
                myFileAccessor = New Common.FileAccessor()
                ' The read is generic over Attrib, so the record layout it reads must match the
                ' one BinaryPut writes in Save.
                myFileAccessor.GetAllData_Rec(Of Common.Attrib)(temp, myDatas)
                LoadWork = True
            Catch ex As Exception
                MsgBox(ex.Message)
                LoadWork = False
            End Try
        End Function

        ''' <summary>
        ''' Loads the attribute table from filename, or from System.atr under SYS_DIR when no name
        ''' is given. It returns True after adopting a file with at least LayerNameMax + 1 records,
        ''' and False on a read error or a short file, keeping the current table. A missing default
        ''' file is rebuilt and saved, and the save result is returned. A missing file at any other
        ''' path returns False, the Boolean default, with nothing changed.
        ''' </summary>
        Public Function Load(Optional ByVal filename As String = "") As Boolean
            Dim I As Integer
            Dim abc As String

            If (filename = "") Then
                ' The ElseIf below compares the resolved path against this same default path, so
                ' only the default file is recreated when absent.
                filename = Common.PathUtility.SYS_DIR & "\System.atr"
            End If

            ' abc is used to test whether the file exists and to compare with the default path;
            ' the read itself goes through LoadWork with filename.
            abc = Common.FileUtility.ChangeExtention(filename, "atr")
            If (Common.FileUtility.GetFileExists(abc) = True) Then
                ' LoadWork applies the .atr extension again, so passing filename here reads the
                ' same file that abc names.
                ' The records are read into a copy first, so a failed or short read leaves the
                ' current table as it was.
                Dim loaded() As Common.Attrib = CType(_Attr.Clone(), Common.Attrib())
                ' OrElse stops at the first true test, so loaded.Length is read only after loaded
                ' is known not to be Nothing. A file of 320 records or fewer is rejected because
                ' the copy loop below reads indices 0 to LayerNameMax.
                If (Not Me.LoadWork(filename, loaded)) OrElse (loaded Is Nothing) OrElse (loaded.Length <= Me.LayerNameMax) Then
                    Return False
                End If
                ' The loaded array replaces _Attr only after every check has passed, so any holder
                ' of the old array obtained through Attr keeps the old records.
                _Attr = loaded
                ' SetLayerName fills slots 1 to LayerNameMax from resources. The loop then
                ' overwrites every slot from 0 to LayerNameMax with the znm stored in the file, so
                ' the file's names are the ones kept.
                SetLayerName()
                For I = 0 To Me.LayerNameMax
                    Me.LayerName(I) = _Attr(I).znm
                Next
                Load = True
            ElseIf (abc = Common.PathUtility.SYS_DIR & "\System.atr") Then
                SetAttr_Renamed()
                ' Load's result here is Save's result, so True means the defaults were written,
                ' not read back.
                Load = Save(abc)
            End If

        End Function

        ''' <summary>
        ''' This parameterless overload saves to a name built from SYS_DIR followed by System.atr.
        ''' It returns the result of Save(filename), including that method's message-box handling of
        ''' errors.
        ''' </summary>
        Public Function Save() As Boolean
            Dim b As Boolean
            Dim filename As String

            filename = Common.PathUtility.SYS_DIR & "System.atr"
            b = Save(filename)
            Return b
        End Function

        Public Sub New()
            ' The table keeps its default element values until Load or SetAttr_Renamed fills it.
            _Attr.Initialize()
        End Sub

        Public Sub New(ByRef myObject As SysAtrFile)

        End Sub

        Public Overrides Function Clone() As Object
            Dim a As SysAtrFile = Me
            Return New SysAtrFile(a)
        End Function

        ''' <summary>
        ''' No builder is provided for this file type. Callers of CreateBuilder receive Nothing and
        ''' must handle it.
        ''' </summary>
        Public Overrides Function CreateBuilder() As FileBuilder
            Return Nothing
        End Function

        ''' <summary>
        ''' Assigns each Z number's sur code: fixed values for 1 to 21 and a running sequence for 22
        ''' to 320. It writes through the Attr property, which returns _Attr itself, so the changes
        ''' stay in the table. Entry 0 is not touched and keeps what SetAttr_Renamed gave it.
        ''' </summary>
        Private Sub SetSur()
            Attr(1).sur = 8192S
            ' Entries 2 to 10 take the even values 0 to 16, and entries 12 to 20 take the odd
            ' values 513 to 529. Entries 1, 11 and 21 hold separate values.
            Attr(2).sur = 0
            Attr(3).sur = 2
            Attr(4).sur = 4
            Attr(5).sur = 6
            Attr(6).sur = 8
            Attr(7).sur = 10
            Attr(8).sur = 12
            Attr(9).sur = 14
            Attr(10).sur = 16
            Attr(11).sur = 4114S
            Attr(12).sur = 513
            Attr(13).sur = 515
            Attr(14).sur = 517
            Attr(15).sur = 519
            Attr(16).sur = 521
            Attr(17).sur = 523
            Attr(18).sur = 525
            Attr(19).sur = 527
            Attr(20).sur = 529
            Attr(21).sur = 4627S
            ' The sequence continues after entry 1's 8192: i = 22 gives 8171 + 22 = 8193, and i =
            ' 320 gives 8491, well inside Short range. The bound is the literal 320, not
            ' LayerNameMax.
            For i As Short = 22 To 320
                Attr(i).sur = (8191 - 20) + i
            Next
        End Sub

        ''' <summary>
        ''' Builds the default table for every Z number 0 to LayerNameMax: the Z number itself,
        ''' white line and fill colours, the name, and sur codes. SetLayerName must run first so the
        ''' names exist before being copied into znm. SetSur must run after the loop because the
        ''' loop resets every sur to -1.
        ''' </summary>
        Private Sub SetAttr_Renamed()
            Dim i As Short

            SetLayerName()
            ' The loop starts at 0, so entry 0 also gets zno 0, white colours and sur -1.
            For i = 0 To (Me.LayerNameMax)
                Attr(i).zno = i
                ' RGB(255, 255, 255) is white, &HFFFFFF. fcl copies lcl, so both colours start
                ' equal.
                Attr(i).lcl = RGB(255, 255, 255)
                Attr(i).fcl = Attr(i).lcl
                ' -1 is a placeholder that SetSur overwrites for entries 1 to 320; only entry 0
                ' keeps it.
                Attr(i).sur = (-1)
                ' SetLayerName never sets index 0, so entry 0's znm receives whatever LayerName(0)
                ' already held.
                Attr(i).znm = Me.LayerName(i)
            Next
            SetSur()
        End Sub

        ''' <summary>
        ''' Fills LayerName(1) to LayerName(LayerNameMax) with default names from ResourcesGetString
        ''' and leaves index 0 as it was. Keys 1 to 255 each name a resource ID explicitly, in no
        ''' numeric order, so a name can't be derived from its key by arithmetic and each case must
        ''' be kept as written. Both Load and SetAttr_Renamed call this method.
        ''' </summary>
        Public Sub SetLayerName()
            Dim key As Integer

            For key = 1 To Me.LayerNameMax
                Select Case key
                    Case 1
                        Me.LayerName(key) = ResourcesGetString(4191)   'お気に入りレーヤ
                    Case 2
                        Me.LayerName(key) = ResourcesGetString(6408)   'おき
                    Case 3
                        Me.LayerName(key) = ResourcesGetString(6405)   'テクスチャー
                    Case 4
                        Me.LayerName(key) = ResourcesGetString(6415)   '拡張1
                    Case 5
                        Me.LayerName(key) = ResourcesGetString(6412)   'マーカー
                    Case 6
                        Me.LayerName(key) = ResourcesGetString(6409)   'ずり
                    Case 7
                        Me.LayerName(key) = ResourcesGetString(6419)   '文字デー
                    Case 8
                        Me.LayerName(key) = ResourcesGetString(6410)   'たちわり
                    Case 9
                        Me.LayerName(key) = ResourcesGetString(6418)   '属性テー
                    Case 10
                        Me.LayerName(key) = ResourcesGetString(6420)   '構造検索
                    Case 11
                        Me.LayerName(key) = ResourcesGetString(7709)   '組立検証図
                    Case 12
                        Me.LayerName(key) = ResourcesGetString(3755)   '敵ライン
                    Case 13
                        Me.LayerName(key) = ResourcesGetString(3752)   '居住面
                    Case 14
                        Me.LayerName(key) = ResourcesGetString(3762)   '構造外形
                    Case 15
                        Me.LayerName(key) = ResourcesGetString(3759)   '結行
                    Case 16
                        Me.LayerName(key) = ResourcesGetString(3756)   '居住３
                    Case 17
                        Me.LayerName(key) = ResourcesGetString(3767)   '防蟻ライン
                    Case 18
                        Me.LayerName(key) = ResourcesGetString(3757)   '防蟻ライ
                    Case 19
                        Me.LayerName(key) = ResourcesGetString(3766)   '防蟻
                    Case 20
                        Me.LayerName(key) = ResourcesGetString(3768)   '外形
                    Case 21
                        Me.LayerName(key) = ResourcesGetString(7710)   '金物検証図
                    ' From this key on, SetSur assigns sur codes as a running sequence, while the
                    ' names here still come from one explicit resource ID per key.
                    Case 22
                        Me.LayerName(key) = ResourcesGetString(2165)    '基礎伏図
                    Case 23
                        Me.LayerName(key) = ResourcesGetString(4339)   '採用基礎
                    Case 24
                        Me.LayerName(key) = ResourcesGetString(4408)   '組積造壁
                    Case 25
                        Me.LayerName(key) = ResourcesGetString(2983)    '床分割伏図
                    Case 26
                        Me.LayerName(key) = ResourcesGetString(7121)   '土台バー
                    Case 27
                        Me.LayerName(key) = ResourcesGetString(7122)   '床化粧バ
                    Case 28
                        Me.LayerName(key) = ResourcesGetString(7123)   '根太化粧
                    Case 29
                        Me.LayerName(key) = ResourcesGetString(7124)   '大引化粧
                    Case 30
                        Me.LayerName(key) = ResourcesGetString(7125)   '柱化粧バ
                    Case 31
                        Me.LayerName(key) = ResourcesGetString(3390)    '通り芯
                    Case 32
                        Me.LayerName(key) = ResourcesGetString(3402)   '破線
                    Case 33
                        Me.LayerName(key) = ResourcesGetString(3413)    '仮定１(画)
                    Case 34
                        Me.LayerName(key) = ResourcesGetString(3415)    '仮定１(数)
                    Case 35
                        Me.LayerName(key) = ResourcesGetString(3416)    '仮定１(文)
                    Case 36
                        Me.LayerName(key) = ResourcesGetString(3417)    '仮定２(画)
                    Case 37
                        Me.LayerName(key) = ResourcesGetString(3418)    '仮定２(数)
                    Case 38
                        Me.LayerName(key) = ResourcesGetString(3419)    '仮定２(文)
                    Case 39
                        Me.LayerName(key) = ResourcesGetString(3420)    '寸法用(画)
                    Case 40
                        Me.LayerName(key) = ResourcesGetString(3392)    '基礎
                    Case 41
                        Me.LayerName(key) = ResourcesGetString(3393)    '軸組
                    Case 42
                        Me.LayerName(key) = ResourcesGetString(3394)   '床伏せ図
                    Case 43
                        Me.LayerName(key) = ResourcesGetString(3395)   '小屋伏せ　
                    Case 44
                        Me.LayerName(key) = ResourcesGetString(3396)   '屋根伏せ　
                    Case 45
                        Me.LayerName(key) = ResourcesGetString(3397)    '平面
                    Case 46
                        Me.LayerName(key) = ResourcesGetString(3398)    '立面
                    Case 47
                        Me.LayerName(key) = ResourcesGetString(3399)    '断面
                    Case 48
                        Me.LayerName(key) = ResourcesGetString(3400)    '詳細図　　
                    Case 49
                        Me.LayerName(key) = ResourcesGetString(3401)    '地形図
                    Case 50
                        Me.LayerName(key) = ResourcesGetString(3403)    '基準線・ガ
                    Case 51
                        Me.LayerName(key) = ResourcesGetString(3404)    '建具
                    Case 52
                        Me.LayerName(key) = ResourcesGetString(3405)    '設備
                    Case 53
                        Me.LayerName(key) = ResourcesGetString(3406)   '見え隠れ
                    Case 54
                        Me.LayerName(key) = ResourcesGetString(3407)    '材質
                    Case 55
                        Me.LayerName(key) = ResourcesGetString(3408)    '寸法
                    Case 56
                        Me.LayerName(key) = ResourcesGetString(3409)    '文字
                    Case 57
                        Me.LayerName(key) = ResourcesGetString(3410)    '仮定１(寸)
                    Case 58
                        Me.LayerName(key) = ResourcesGetString(3411)    '仮定１(文)
                    Case 59
                        Me.LayerName(key) = ResourcesGetString(3412)   '仮定２(寸)
                    Case 60
                        Me.LayerName(key) = ResourcesGetString(3414)   '仮定２(文)
                    Case 61
                        Me.LayerName(key) = ResourcesGetString(3436)    '基礎
                    Case 62
                        Me.LayerName(key) = ResourcesGetString(3448)    '軸組
                    Case 63
                        Me.LayerName(key) = ResourcesGetString(3459)    '床伏せ図
                    Case 64
                        Me.LayerName(key) = ResourcesGetString(3461)   '小屋伏せ
                    Case 65
                        Me.LayerName(key) = ResourcesGetString(3462)   '屋根伏せ
                    Case 66
                        Me.LayerName(key) = ResourcesGetString(3463)    '平面
                    Case 67
                        Me.LayerName(key) = ResourcesGetString(3464)    '立面
                    Case 68
                        Me.LayerName(key) = ResourcesGetString(3465)    '断面
                    Case 69
                        Me.LayerName(key) = ResourcesGetString(3466)    '詳細図　　
                    Case 70
                        Me.LayerName(key) = ResourcesGetString(3438)    '地形図
                    Case 71
                        Me.LayerName(key) = ResourcesGetString(3439)   '基準線・ガ
                    Case 72
                        Me.LayerName(key) = ResourcesGetString(3440)    '建具
                    Case 73
                        Me.LayerName(key) = ResourcesGetString(3441)    '設備
                    Case 74
                        Me.LayerName(key) = ResourcesGetString(3442)   '見え隠れ
                    Case 75
                        Me.LayerName(key) = ResourcesGetString(3443)    '材質
                    Case 76
                        Me.LayerName(key) = ResourcesGetString(3444)    '寸法
                    Case 77
                        Me.LayerName(key) = ResourcesGetString(3445)    '文字
                    Case 78
                        Me.LayerName(key) = ResourcesGetString(3446)    '仮定１(寸)
                    Case 79
                        Me.LayerName(key) = ResourcesGetString(3447)    '仮定１(文)
                    Case 80
                        Me.LayerName(key) = ResourcesGetString(3449)   '仮定２(寸)
                    Case 81
                        Me.LayerName(key) = ResourcesGetString(3450)   '仮定２(文)
                    Case 82
                        Me.LayerName(key) = ResourcesGetString(3451)    '基礎
                    Case 83
                        Me.LayerName(key) = ResourcesGetString(3452)    '軸組
                    Case 84
                        Me.LayerName(key) = ResourcesGetString(3453)    '床伏せ図
                    Case 85
                        Me.LayerName(key) = ResourcesGetString(3454)   '小屋伏せ
                    Case 86
                        Me.LayerName(key) = ResourcesGetString(3455)   '屋根伏せ
                    Case 87
                        Me.LayerName(key) = ResourcesGetString(3456)    '平面
                    Case 88
                        Me.LayerName(key) = ResourcesGetString(3457)    '立面
                    Case 89
                        Me.LayerName(key) = ResourcesGetString(3458)    '断面
                    Case 90
                        Me.LayerName(key) = ResourcesGetString(3460)    '詳細図　　
                    Case 91
                        Me.LayerName(key) = ResourcesGetString(3352)    '地形図
                    Case 92
                        Me.LayerName(key) = ResourcesGetString(3364)   '基準線・ガ
                    Case 93
                        Me.LayerName(key) = ResourcesGetString(3375)    '建具
                    Case 94
                        Me.LayerName(key) = ResourcesGetString(3377)    '設備
                    Case 95
                        Me.LayerName(key) = ResourcesGetString(3378)   '見え隠れ
                    Case 96
                        Me.LayerName(key) = ResourcesGetString(3379)    '材質
                    Case 97
                        Me.LayerName(key) = ResourcesGetString(3380)    '寸法
                    Case 98
                        Me.LayerName(key) = ResourcesGetString(3381)    '文字
                    Case 99
                        Me.LayerName(key) = ResourcesGetString(3382)    '仮定１(寸)
                    Case 100
                        Me.LayerName(key) = ResourcesGetString(3354)   '仮定１(文)
                    Case 101
                        Me.LayerName(key) = ResourcesGetString(3355)   '仮定２(寸)
                    Case 102
                        Me.LayerName(key) = ResourcesGetString(3356)   '仮定２(文)
                    Case 103
                        Me.LayerName(key) = ResourcesGetString(3357)    '基礎
                    Case 104
                        Me.LayerName(key) = ResourcesGetString(3358)    '軸組
                    Case 105
                        Me.LayerName(key) = ResourcesGetString(3359)    '床伏せ図
                    Case 106
                        Me.LayerName(key) = ResourcesGetString(3360)   '小屋伏せ
                    Case 107
                        Me.LayerName(key) = ResourcesGetString(3361)   '屋根伏せ
                    Case 108
                        Me.LayerName(key) = ResourcesGetString(3362)    '平面
                    Case 109
                        Me.LayerName(key) = ResourcesGetString(3363)    '立面
                    Case 110
                        Me.LayerName(key) = ResourcesGetString(3365)    '断面
                    Case 111
                        Me.LayerName(key) = ResourcesGetString(3366)    '詳細図　　
                    Case 112
                        Me.LayerName(key) = ResourcesGetString(3367)    '地形図
                    Case 113
                        Me.LayerName(key) = ResourcesGetString(3368)   '基準線・ガ
                    Case 114
                        Me.LayerName(key) = ResourcesGetString(3369)    '建具
                    Case 115
                        Me.LayerName(key) = ResourcesGetString(3370)    '設備
                    Case 116
                        Me.LayerName(key) = ResourcesGetString(3371)   '見え隠れ
                    Case 117
                        Me.LayerName(key) = ResourcesGetString(3372)    '材質
                    Case 118
                        Me.LayerName(key) = ResourcesGetString(3373)    '寸法
                    Case 119
                        Me.LayerName(key) = ResourcesGetString(3374)    '文字
                    Case 120
                        Me.LayerName(key) = ResourcesGetString(3376)    '仮定１(寸)
                    Case 121
                        Me.LayerName(key) = ResourcesGetString(1611)    '参照　１
                    Case 122
                        Me.LayerName(key) = ResourcesGetString(1659)    '文字
                    Case 123
                        Me.LayerName(key) = ResourcesGetString(1671)    '寸法
                    Case 124
                        Me.LayerName(key) = ResourcesGetString(1682)    '材質
                    Case 125
                        Me.LayerName(key) = ResourcesGetString(1693)    '見え隠れ
                    Case 126
                        Me.LayerName(key) = ResourcesGetString(1704)   '設備
                    Case 127
                        Me.LayerName(key) = ResourcesGetString(1715)    '建具
                    Case 128
                        Me.LayerName(key) = ResourcesGetString(1726)    '基準線・ガ
                    Case 129
                        Me.LayerName(key) = ResourcesGetString(1737)   '地形図
                    Case 130
                        Me.LayerName(key) = ResourcesGetString(1613)   '基礎
                    Case 131
                        Me.LayerName(key) = ResourcesGetString(1624)    '軸組
                    Case 132
                        Me.LayerName(key) = ResourcesGetString(1635)    '床伏せ図
                    Case 133
                        Me.LayerName(key) = ResourcesGetString(1646)    '小屋伏せ　
                    Case 134
                        Me.LayerName(key) = ResourcesGetString(1653)   '屋根伏せ
                    Case 135
                        Me.LayerName(key) = ResourcesGetString(1654)    '平面
                    Case 136
                        Me.LayerName(key) = ResourcesGetString(1655)    '立面
                    Case 137
                        Me.LayerName(key) = ResourcesGetString(1656)    '断面
                    Case 138
                        Me.LayerName(key) = ResourcesGetString(1657)    '詳細図　　
                    Case 139
                        Me.LayerName(key) = ResourcesGetString(1658)    '地形図
                    Case 140
                        Me.LayerName(key) = ResourcesGetString(1660)    '基準線・ガ
                    Case 141
                        Me.LayerName(key) = ResourcesGetString(1661)    '建具
                    Case 142
                        Me.LayerName(key) = ResourcesGetString(1663)    '設備
                    Case 143
                        Me.LayerName(key) = ResourcesGetString(1664)   '見え隠れ
                    Case 144
                        Me.LayerName(key) = ResourcesGetString(1665)    '材質
                    Case 145
                        Me.LayerName(key) = ResourcesGetString(1666)    '寸法
                    Case 146
                        Me.LayerName(key) = ResourcesGetString(1667)    '文字
                    Case 147
                        Me.LayerName(key) = ResourcesGetString(1668)    '立体
                    Case 148
                        Me.LayerName(key) = ResourcesGetString(1669)    '手墨入力
                    Case 149
                        Me.LayerName(key) = ResourcesGetString(1670)    '参照２
                    Case 150
                        Me.LayerName(key) = ResourcesGetString(1672)    '文字
                    Case 151
                        Me.LayerName(key) = ResourcesGetString(1673)    '寸法
                    Case 152
                        Me.LayerName(key) = ResourcesGetString(1674)    '材質
                    Case 153
                        Me.LayerName(key) = ResourcesGetString(1675)    '見え隠れ
                    Case 154
                        Me.LayerName(key) = ResourcesGetString(1676)    '設備
                    Case 155
                        Me.LayerName(key) = ResourcesGetString(1677)    '建具
                    Case 156
                        Me.LayerName(key) = ResourcesGetString(1678)    '基準線・ガ
                    Case 157
                        Me.LayerName(key) = ResourcesGetString(1679)    '地形図
                    Case 158
                        Me.LayerName(key) = ResourcesGetString(1680)   '基礎
                    Case 159
                        Me.LayerName(key) = ResourcesGetString(1681)    '軸組
                    Case 160
                        Me.LayerName(key) = ResourcesGetString(1683)    '床伏せ図
                    Case 161
                        Me.LayerName(key) = ResourcesGetString(1684)    '小屋伏せ　
                    Case 162
                        Me.LayerName(key) = ResourcesGetString(1685)    '屋根伏せ　
                    Case 163
                        Me.LayerName(key) = ResourcesGetString(1686)    '平面
                    Case 164
                        Me.LayerName(key) = ResourcesGetString(1687)    '立面
                    Case 165
                        Me.LayerName(key) = ResourcesGetString(1688)    '断面
                    Case 166
                        Me.LayerName(key) = ResourcesGetString(1689)    '詳細図　　
                    Case 167
                        Me.LayerName(key) = ResourcesGetString(1690)    '地形図
                    Case 168
                        Me.LayerName(key) = ResourcesGetString(1691)   '基準線・ガ
                    Case 169
                        Me.LayerName(key) = ResourcesGetString(1692)    '建具
                    Case 170
                        Me.LayerName(key) = ResourcesGetString(1694)    '設備
                    Case 171
                        Me.LayerName(key) = ResourcesGetString(1695)   '見え隠れ
                    Case 172
                        Me.LayerName(key) = ResourcesGetString(1696)    '材質
                    Case 173
                        Me.LayerName(key) = ResourcesGetString(1697)    '寸法
                    Case 174
                        Me.LayerName(key) = ResourcesGetString(1698)    '文字
                    Case 175
                        Me.LayerName(key) = ResourcesGetString(1699)    '立体
                    Case 176
                        Me.LayerName(key) = ResourcesGetString(1700)    '手墨入力
                    Case 177
                        Me.LayerName(key) = ResourcesGetString(1701)    '参照２
                    Case 178
                        Me.LayerName(key) = ResourcesGetString(1702)    '文字
                    Case 179
                        Me.LayerName(key) = ResourcesGetString(1703)    '寸法
                    Case 180
                        Me.LayerName(key) = ResourcesGetString(1705)   '材質
                    Case 181
                        Me.LayerName(key) = ResourcesGetString(1706)    '見え隠れ
                    Case 182
                        Me.LayerName(key) = ResourcesGetString(1707)    '設備
                    Case 183
                        Me.LayerName(key) = ResourcesGetString(1708)    '建具
                    Case 184
                        Me.LayerName(key) = ResourcesGetString(1709)    '基準線・ガ
                    Case 185
                        Me.LayerName(key) = ResourcesGetString(1710)   '地形図
                    Case 186
                        Me.LayerName(key) = ResourcesGetString(1711)   '基礎
                    Case 187
                        Me.LayerName(key) = ResourcesGetString(1712)    '軸組
                    Case 188
                        Me.LayerName(key) = ResourcesGetString(1713)    '床伏せ図
                    Case 189
                        Me.LayerName(key) = ResourcesGetString(1714)   '小屋伏せ
                    Case 190
                        Me.LayerName(key) = ResourcesGetString(1716)    '平面
                    Case 191
                        Me.LayerName(key) = ResourcesGetString(1717)    '立面
                    Case 192
                        Me.LayerName(key) = ResourcesGetString(1718)    '断面
                    Case 193
                        Me.LayerName(key) = ResourcesGetString(1719)    '詳細図　　
                    Case 194
                        Me.LayerName(key) = ResourcesGetString(1720)    '地形図
                    Case 195
                        Me.LayerName(key) = ResourcesGetString(1721)   '基準線・ガ
                    Case 196
                        Me.LayerName(key) = ResourcesGetString(1722)    '建具
                    Case 197
                        Me.LayerName(key) = ResourcesGetString(1723)   '設備
                    Case 198
                        Me.LayerName(key) = ResourcesGetString(1724)    '見え隠れ
                    Case 199
                        Me.LayerName(key) = ResourcesGetString(1725)    '材質
                    Case 200
                        Me.LayerName(key) = ResourcesGetString(1727)    '寸法
                    Case 201
                        Me.LayerName(key) = ResourcesGetString(1728)    '文字
                    Case 202
                        Me.LayerName(key) = ResourcesGetString(1729)    '立体
                    Case 203
                        Me.LayerName(key) = ResourcesGetString(1730)   '手墨入力
                    Case 204
                        Me.LayerName(key) = ResourcesGetString(1731)    '参照２
                    Case 205
                        Me.LayerName(key) = ResourcesGetString(1732)    '文字
                    Case 206
                        Me.LayerName(key) = ResourcesGetString(1733)    '寸法
                    Case 207
                        Me.LayerName(key) = ResourcesGetString(1734)   '材質
                    Case 208
                        Me.LayerName(key) = ResourcesGetString(1735)   '見え隠れ
                    Case 209
                        Me.LayerName(key) = ResourcesGetString(1736)    '設備
                    Case 210
                        Me.LayerName(key) = ResourcesGetString(1738)    '建具
                    Case 211
                        Me.LayerName(key) = ResourcesGetString(1739)    '基準線・ガ
                    Case 212
                        Me.LayerName(key) = ResourcesGetString(1740)   '地形図
                    Case 213
                        Me.LayerName(key) = ResourcesGetString(1741)   '基礎
                    Case 214
                        Me.LayerName(key) = ResourcesGetString(1742)    '軸組
                    Case 215
                        Me.LayerName(key) = ResourcesGetString(1743)    '床伏せ図
                    Case 216
                        Me.LayerName(key) = ResourcesGetString(1744)  '小屋伏せ
                    Case 217
                        Me.LayerName(key) = ResourcesGetString(1745)   '屋根伏せ
                    Case 218
                        Me.LayerName(key) = ResourcesGetString(1746)    '地形図
                    Case 219
                        Me.LayerName(key) = ResourcesGetString(1747)    '基準線・ガ
                    Case 220
                        Me.LayerName(key) = ResourcesGetString(1614)    '基礎
                    Case 221
                        Me.LayerName(key) = ResourcesGetString(1615)    '軸組
                    Case 222
                        Me.LayerName(key) = ResourcesGetString(1616)    '床伏せ図
                    Case 223
                        Me.LayerName(key) = ResourcesGetString(1617)    '小屋伏せ　
                    Case 224
                        Me.LayerName(key) = ResourcesGetString(1618)    '屋根伏せ　
                    Case 225
                        Me.LayerName(key) = ResourcesGetString(1619)   '平面
                    Case 226
                        Me.LayerName(key) = ResourcesGetString(1620)    '立面
                    Case 227
                        Me.LayerName(key) = ResourcesGetString(1621)    '断面
                    Case 228
                        Me.LayerName(key) = ResourcesGetString(1622)    '詳細図　　
                    Case 229
                        Me.LayerName(key) = ResourcesGetString(1623)    '地形図
                    Case 230
                        Me.LayerName(key) = ResourcesGetString(1625)    '基準線・ガ
                    Case 231
                        Me.LayerName(key) = ResourcesGetString(1626)   '見え隠れ
                    Case 232
                        Me.LayerName(key) = ResourcesGetString(1627)    '材質
                    Case 233
                        Me.LayerName(key) = ResourcesGetString(1628)    '寸法
                    Case 234
                        Me.LayerName(key) = ResourcesGetString(1629)    '文字
                    Case 235
                        Me.LayerName(key) = ResourcesGetString(1630)    '立体
                    Case 236
                        Me.LayerName(key) = ResourcesGetString(1631)   '手墨入力
                    Case 237
                        Me.LayerName(key) = ResourcesGetString(1632)    '参照２
                    Case 238
                        Me.LayerName(key) = ResourcesGetString(1633)    '文字
                    Case 239
                        Me.LayerName(key) = ResourcesGetString(1634)    '寸法
                    Case 240
                        Me.LayerName(key) = ResourcesGetString(1636)   '材質
                    Case 241
                        Me.LayerName(key) = ResourcesGetString(1637)   '見え隠れ
                    Case 242
                        Me.LayerName(key) = ResourcesGetString(1638)    '設備
                    Case 243
                        Me.LayerName(key) = ResourcesGetString(1639)    '建具
                    Case 244
                        Me.LayerName(key) = ResourcesGetString(1640)    '基準線・ガ
                    Case 245
                        Me.LayerName(key) = ResourcesGetString(1641)   '地形図
                    Case 246
                        Me.LayerName(key) = ResourcesGetString(1642)    '基礎
                    Case 247
                        Me.LayerName(key) = ResourcesGetString(1643)    '軸組
                    Case 248
                        Me.LayerName(key) = ResourcesGetString(1644)    '床伏せ図
                    Case 249
                        Me.LayerName(key) = ResourcesGetString(1645)    '小屋伏せ　
                    Case 250
                        Me.LayerName(key) = ResourcesGetString(1647)    '屋根伏せ　
                    Case 251
                        Me.LayerName(key) = ResourcesGetString(1648)    '平面
                    Case 252
                        Me.LayerName(key) = ResourcesGetString(1649)    '立面
                    Case 253
                        Me.LayerName(key) = ResourcesGetString(1650)    '断面
                    Case 254
                        Me.LayerName(key) = ResourcesGetString(1651)    '詳細図　　
                    Case 255
                        Me.LayerName(key) = ResourcesGetString(1652)    '地形図

                    ' Keys 256 to 320 share one resource string with a number appended. & binds
                    ' more loosely than -, so key - 120 is computed first: key 256 appends 136 and
                    ' key 320 appends 200.
                    Case 256 To 320
                        Me.LayerName(key) = ResourcesGetString(1609) & key - 120    '拡張
                    ' Keys above 320 fall through to here. The assignment still goes through the
                    ' indexer, so the name array must be large enough for any such key.
                    Case Else
                        Me.LayerName(key) = ""
                End Select
            Next

        End Sub
    End Class

End Namespace
