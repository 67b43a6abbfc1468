' Reads a layer's feature text file and turns each record into board data for one layer, and fills
' the six rows of layer controls on the import form. FeatureRead walks the file line by line: U
' lines change the shared Unit, $ lines build a table from the file's symbol numbers to converted
' aperture numbers, @ lines fill a dictionary of attribute names, and every other line goes to
' FeatureCnv. FeatureCnv looks up symbols and attributes in those structures at the moment it
' parses a feature, so definitions must come before the features that use them. EP and Cnt travel
' ByRef through FeatureCnv into the converters and are written back to the layer index only after
' the whole file succeeds. Surface records keep state across calls in the eq field, which gates
' contour records.
Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 by a surface start record and back to 0 by its SE end record; FeatureCnv ignores
    ''' every O contour record while it is 0. The value outlives a single call and FeatureRead does
    ''' not reset it, so a file that ends inside a surface leaves it set for the next file read.
    ''' </summary>
    Private eq As Short     'サーフェース中(S～SE)

    'フィーチャーレコード変換
    Private Function FeatureCnv( _
            ByVal Lno As Integer, _
            ByRef EP As Single, _
            ByRef Cnt As Short, _
            ByRef aptbl(,) As Short, _
            ByRef apcnt As Short, _
            ByVal fan As Dictionary(Of String, String), _
            ByVal Rec As String, _
            Optional ByVal Lno2 As Integer = 0) _
            As Integer

        ' Converts one feature line into calls on the line, arc, pad, text or surface converters
        ' and returns 0, or -1 when the line is empty, names a symbol not in aptbl, or raises a
        ' runtime error. The first letter picks the record kind; fields are space-separated and
        ' counted from 1 by StrSep, field 1 being the kind token itself. When Lno2 is nonzero only
        ' pad records are converted, into lands, and every other kind returns 0 at once. Unknown
        ' letters and B records do nothing and return 0.
        Dim apno As Integer
        Dim smd As Short
        Dim x1, y1, x2, y2, x3, y3 As Double
        Dim angle As Double
        Dim attr As String
        Dim arcdir As Short
        Dim idx As Integer
        Dim orient As Integer
        Dim mirror As Short
        Dim pol As Short
        Dim usage As String
        Dim ts As String
        Dim attrs() As String
        Dim kv() As String

        On Error GoTo ErrTrap

        If Rec.Length = 0 Then
            GoTo ErrTrap
        End If

        '' 属性情報
        attr = StrSep(Rec, ";", 2)
        usage = ""
        If attr <> "" Then
            attrs = attr.Split(","c)
            For idx = 0 To attrs.Count - 1
                kv = attrs(idx).Split("="c)
                Select Case fan("@" & kv(0))
                    Case ".smd"
                        smd = 1
                    Case ".pad_usage"
                        usage = kv(1)
                End Select
            Next
        End If

        ' From here Rec holds only the text before the semicolon, so attribute text cannot end up
        ' in the numeric fields below.
        Rec = StrSep(Rec, ";", 1)
        ts = Strings.Left(UCase(Rec), 1)
        If ts = "L" Then
            '' ライン
            If Lno2 > 0 Then
                Return 0
            End If
            ' Line fields: start x y, end x y, symbol number, polarity. Coordinates pass through
            ' NumCnv with the current Unit, which U lines may have changed earlier in the file.
            ts = StrSep(Rec, " ", 2)
            NumCnv(Unit, x1, ts)
            ts = StrSep(Rec, " ", 3)
            NumCnv(Unit, y1, ts)
            ts = StrSep(Rec, " ", 4)
            NumCnv(Unit, x2, ts)
            ts = StrSep(Rec, " ", 5)
            NumCnv(Unit, y2, ts)
            apno = CInt(StrSep(Rec, " ", 6))
            ' aptbl row 0 holds the file's symbol numbers and row 1 the converted aperture
            ' numbers; a match replaces apno. If the loop runs out, idx equals apcnt and the
            ' record fails, which makes FeatureRead stop the whole file with -1.
            For idx = 0 To apcnt - 1
                If apno = aptbl(0, idx) Then
                    apno = aptbl(1, idx)
                    Exit For
                End If
            Next
            If idx >= apcnt Then
                GoTo ErrTrap
            End If
            ts = UCase(StrSep(Rec, " ", 7))
            ' P maps to 1; any other polarity text maps to 2.
            If ts = "P" Then
                pol = 1
            Else
                pol = 2
            End If
            LineCnv(Lno, EP, Cnt, CShort(apno), x1, y1, x2, y2, CByte(pol))

        ElseIf ts = "A" Then
            '' アーク
            If Lno2 > 0 Then
                Return 0
            End If
            ' Arc fields: start x y, end x y, a third coordinate pair, symbol number, polarity, a
            ' skipped field 10, then the direction flag in field 11 where Y gives 1. ArcCnv
            ' receives the third pair ahead of the start and end points.
            ts = StrSep(Rec, " ", 2)
            NumCnv(Unit, x1, ts)
            ts = StrSep(Rec, " ", 3)
            NumCnv(Unit, y1, ts)
            ts = StrSep(Rec, " ", 4)
            NumCnv(Unit, x2, ts)
            ts = StrSep(Rec, " ", 5)
            NumCnv(Unit, y2, ts)
            ts = StrSep(Rec, " ", 6)
            NumCnv(Unit, x3, ts)
            ts = StrSep(Rec, " ", 7)
            NumCnv(Unit, y3, ts)
            apno = CInt(StrSep(Rec, " ", 8))
            For idx = 0 To apcnt - 1
                If apno = aptbl(0, idx) Then
                    apno = aptbl(1, idx)
                    Exit For
                End If
            Next
            If idx >= apcnt Then
                GoTo ErrTrap
            End If
            ts = UCase(StrSep(Rec, " ", 9))
            If ts = "P" Then
                pol = 1
            Else
                pol = 2
            End If
            ts = UCase(StrSep(Rec, " ", 11))
            If ts = "Y" Then
                arcdir = 1
            Else
                arcdir = 0
            End If
            ' Start and end are compared as raw field text, before unit conversion, and a match
            ' forces arcdir to -1 whatever field 11 said. Because the text is compared, 1.5 and
            ' 1.50 count as different points.
            If StrSep(Rec, " ", 2) = StrSep(Rec, " ", 4) And StrSep(Rec, " ", 3) = StrSep(Rec, " ", 5) Then
                arcdir = -1
            End If
            ArcCnv(Lno, EP, Cnt, CShort(apno), x3, y3, x1, y1, x2, y2, arcdir, CByte(pol))

        ElseIf ts = "P" Then
            '' パッド
            ts = StrSep(Rec, " ", 2)
            NumCnv(Unit, x1, ts)
            ts = StrSep(Rec, " ", 3)
            NumCnv(Unit, y1, ts)
            apno = CInt(StrSep(Rec, " ", 4))
            For idx = 0 To apcnt - 1
                If apno = aptbl(0, idx) Then
                    apno = aptbl(1, idx)
                    Exit For
                End If
            Next
            If idx >= apcnt Then
                GoTo ErrTrap
            End If
            ts = UCase(StrSep(Rec, " ", 5))
            If ts = "P" Then
                pol = 1
            Else
                pol = 2
            End If
            angle = 0
            ts = StrSep(Rec, " ", 7)
            mirror = 0
            ' Codes 0 to 7 are quarter turns, with 4 to 7 mirrored; the angle is code times 90
            ' without wrapping, so code 5 gives 450 here. Codes 8 and above take the angle from
            ' field 8, cut at any semicolon, and code 9 adds mirroring. An empty field 7 leaves
            ' angle 0 and no mirror.
            If ts.Length > 0 Then
                idx = CInt(ts)
                If idx < 8 Then
                    angle = idx * 90
                    If idx > 3 Then
                        mirror = 1
                    End If
                Else
                    ts = StrSep(Rec, " ", 8)
                    If InStr(ts, ";") > 0 Then
                        ts = StrSep(ts, ";", 1)
                    End If
                    If ts.Length > 0 Then
                        angle = CDbl(ts)
                    End If
                    If idx = 9 Then
                        mirror = 1
                    End If
                End If
            End If
            ' An angle within 0.001 of zero with no mirror keeps the original aperture. Otherwise
            ' the angle becomes 360 minus itself, raised by 360 if negative: code 1 gives 90 then
            ' 270, code 5 gives 450, then -90, then 270, and code 4 gives 360 then 0 with
            ' mirroring. RotateApt then supplies the aperture number used for the pad.
            If Math.Abs(angle) > 0.001 Or mirror <> 0 Then
                If Math.Abs(angle) > 0.001 Then
                    angle = 360 - angle
                    If angle < 0 Then
                        angle += 360
                    End If
                End If
                apno = RotateApt(CShort(apno), angle, mirror)
            End If
            ' Lno2 picks the target: 0 writes a pad to the layer through PadCnv with polarity and
            ' the smd flag, any other value makes a land via LandCnv, which also receives Lno2 but
            ' no polarity or smd.
            If Lno2 = 0 Then
                PadCnv(Lno, EP, Cnt, CShort(apno), x1, y1, CByte(pol), CByte(smd))
            Else
                LandCnv(Lno, Lno2, EP, Cnt, CShort(apno), x1, y1)
            End If

        ElseIf ts = "T" Then
            '' テキスト
            If Lno2 > 0 Then
                Return 0
            End If
            ' Text reuses the coordinate variables: x2 becomes the rotation angle, x3 a size read
            ' from the record, and y2 and y3 sizes derived from it; none of these pass through
            ' NumCnv. pol here is a mirror flag, 1 for codes 4 to 7 and for 9 and above.
            ts = StrSep(Rec, " ", 2)
            NumCnv(Unit, x1, ts)
            ts = StrSep(Rec, " ", 3)
            NumCnv(Unit, y1, ts)
            ts = UCase(StrSep(Rec, " ", 5))
            idx = 7
            orient = CInt(StrSep(Rec, " ", 6))
            pol = 0
            ' Codes below 8 turn by (orient Mod 4) * 90, so code 6 is 180 degrees mirrored. For
            ' codes 8 and up the angle sits in field 7, which shifts every later field one place
            ' right by raising idx to 8.
            If orient < 8 Then
                If orient > 3 Then
                    pol = 1
                End If
                x2 = (orient Mod 4) * 90
            Else
                If orient > 8 Then
                    pol = 1
                End If
                ts = StrSep(Rec, " ", idx)
                x2 = CDbl(ts)
                idx += 1
            End If
            ' With idx at 7, field 7 goes to y2, field 8 to x3, and the text string is field 10.
            ' The sizes are then reworked: for x3 = 2 and field 7 = 0.5, y3 becomes 2 * 0.7 - 0.5
            ' = 0.9 and y2 becomes 1.4.
            x3 = CDbl(StrSep(Rec, " ", idx + 1))
            y2 = CDbl(StrSep(Rec, " ", idx))
            y3 = x3 * 0.7 - y2
            y2 = x3 * 0.7
            ts = StrSep(Rec, " ", idx + 3)
            TextCnv(Lno, EP, Cnt, CShort(apno), x1, y1, x2, y2, x3, y3, ts, CByte(pol))

        ElseIf ts = "B" Then

        ElseIf ts = "S" Then
            '' サーフェース
            If NO_BETA Then
                Return 0
            End If
            If Lno2 > 0 Then
                Return 0
            End If
            ' S records open a surface and SE closes it; both are skipped entirely when NO_BETA is
            ' set. A start passes only its polarity, P as 1 and anything else as 2, and sets eq so
            ' that following O records are processed; SE hands Lno, EP and Cnt to SurfaceCnv and
            ' clears eq.
            ts = UCase(StrSep(Rec, " ", 1))
            If ts = "SE" Then
                SurfaceCnv(5, 0, 0, 0, Lno, EP, Cnt)
                eq = 0
            Else
                ts = UCase(StrSep(Rec, " ", 2))
                If ts = "P" Then
                    pol = 1
                Else
                    pol = 2
                End If
                SurfaceCnv(0, pol, 0, 0, 0, 0, 0)
                eq = 1
            End If

        ElseIf ts = "O" Then
            '' サーフェース輪郭
            If NO_BETA Then
                Return 0
            End If
            If Lno2 > 0 Then
                Return 0
            End If
            ts = UCase(StrSep(Rec, " ", 1))
            If eq > 0 Then
                If ts = "OB" Then
                    ts = StrSep(Rec, " ", 2)
                    NumCnv(Unit, x1, ts)
                    ts = StrSep(Rec, " ", 3)
                    NumCnv(Unit, y1, ts)
                    ts = UCase(StrSep(Rec, " ", 4))
                    If ts = "I" Then
                        pol = 0
                    Else
                        pol = 1
                    End If
                    SurfaceCnv(1, pol, x1, y1, Lno, EP, Cnt)
                ElseIf ts = "OS" Then
                    ts = StrSep(Rec, " ", 2)
                    NumCnv(Unit, x1, ts)
                    ts = StrSep(Rec, " ", 3)
                    NumCnv(Unit, y1, ts)
                    SurfaceCnv(2, 0, x1, y1, 0, 0, 0)
                ElseIf ts = "OC" Then
                    ' OC carries an end point in fields 2 and 3 and a second pair in fields 4 and
                    ' 5. The second pair is sent first as step 3 with the flag from field 6, then
                    ' the end point as an ordinary step 2 point. Field 6 is compared as written,
                    ' so only an upper-case N gives 0.
                    ts = StrSep(Rec, " ", 2)
                    NumCnv(Unit, x1, ts)
                    ts = StrSep(Rec, " ", 3)
                    NumCnv(Unit, y1, ts)
                    ts = StrSep(Rec, " ", 4)
                    NumCnv(Unit, x2, ts)
                    ts = StrSep(Rec, " ", 5)
                    NumCnv(Unit, y2, ts)
                    ts = StrSep(Rec, " ", 6)
                    If ts = "N" Then
                        pol = 0
                    Else
                        pol = 1
                    End If
                    SurfaceCnv(3, pol, x2, y2, 0, 0, 0)
                    SurfaceCnv(2, 0, x1, y1, 0, 0, 0)
                ElseIf ts = "OE" Then
                    SurfaceCnv(4, 0, 0, 0, Lno, EP, Cnt)
                End If
            End If
        End If

        ' An unrecognised leading letter also reaches here and counts as success.
        Return 0

ErrTrap:
        ' Conversion failures, missing dictionary keys and errors raised in the converters all
        ' arrive here and are reported as -1.
        Return -1
    End Function

    'フィーチャーファイル読み込み
    Private Function FeatureRead( _
            ByVal FName As String, _
            ByVal Lno As Integer, _
            Optional Lno2 As Integer = 0) _
            As Integer

        ' Reads FName into layer Lno, or into lands for Lno2 when that is nonzero, and returns 0
        ' on success or -1 when the file is missing, Lno lies outside 1 to 255, or any line fails.
        ' On failure the layer's EP and Cnt are not written back, although lines before the
        ' failing one have already reached the converters.
        Dim ret As Integer
        Dim fan As New Dictionary(Of String, String)

        On Error GoTo ErrTrap

        If System.IO.File.Exists(FName) = False Then
            GoTo ErrTrap
        End If

        If Lno < 1 Or Lno > 255 Then
            GoTo ErrTrap
        End If

        ' "U" lines change Unit while reading. The caller's unit is saved here and restored once
        ' the file is open, whether the read completes or fails.
        Dim co As Short = Unit

        '' アパチャー保持用配列初期化
        Dim apcnt As Short = 0
        ' aptbl starts with 51 columns, indexes 0 to 50, and grows by 50 whenever apcnt reaches
        ' apmax, so the 51st definition triggers the first ReDim.
        Dim apmax As Short = 50
        Dim aptbl(1, apmax) As Short

        '' レイヤー情報を取得...
        Dim rlay As Integer
        ' Land imports read and write layer index 272 instead of Lno.
        If Lno2 = 0 Then
            rlay = Lno
        Else
            rlay = 272
        End If
        '' ET値を取得
        Dim index01 As Common.TFIndex
        ' EP and Cnt start from the layer's current index entry, are advanced ByRef by each
        ' converted feature, and are stored back with SetEP_CNT after the last line, so conversion
        ' continues from the layer's existing values.
        index01 = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(rlay)
        Dim EP As Single = index01.EP
        Dim index02 As Common.TFIndex
        index02 = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(rlay)
        Dim Cnt As Short = index02.CNT 'データ数

        ' Progress is set up with the file size and advanced by each trimmed line's length.
        PgsSGet(1, Common.FileUtility.GetFileSize(FName, -1), 0)

        Dim rr As New System.IO.StreamReader(FName)

        Dim Rec As String
        Dim uno As Short
        Dim ts As String
        While Not rr.EndOfStream
            Rec = Trim(rr.ReadLine)
            If Rec.Length > 0 Then
                PgsSGet(2, Rec.Length, 0)
                ' Line kinds by first character: # is a comment, U a unit setting, $ a symbol
                ' definition, @ an attribute name, & is ignored, and anything else is a feature
                ' record.
                If InStr(Rec, "#") = 1 Then

                ElseIf InStr(UCase(Rec), "U") = 1 Then
                    SetUnit(Rec)

                ElseIf InStr(Rec, "$") = 1 Then
                    ' The table grows before writing, so column apcnt always exists.
                    If apcnt >= apmax Then
                        apmax += 50
                        ReDim Preserve aptbl(1, apmax)
                    End If
                    ts = StrSep(Rec, " ", 1)
                    aptbl(0, apcnt) = CShort(CInt(Strings.Right(ts, ts.Length - 1)))
                    uno = Unit
                    ts = StrSep(Rec, " ", 3)
                    If ts.Length > 0 Then
                        If ts = "I" Then
                            uno = 0
                        Else
                            uno = 1
                        End If
                    End If
                    aptbl(1, apcnt) = CShort(AparcherCnv(StrSep(Rec, " ", 2), uno))
                    apcnt += 1

                ElseIf InStr(Rec, "@") = 1 Then
                    '' パラメータ情報
                    fan.Add(StrSep(Rec, " ", 1), StrSep(Rec, " ", 2))

                ElseIf InStr(Rec, "&") = 1 Then


                Else
                    ' フィーチャーレコード変換
                    ret = FeatureCnv(Lno, EP, Cnt, aptbl, apcnt, fan, Rec, Lno2)
                    ' The first bad feature line ends the read; later lines are not processed.
                    If ret < 0 Then
                        GoTo Jmp
                    End If
                End If
            End If
        End While

        '' レイヤー情報を設定...
        Dim tfix As DataSetLibrary.FilePackage.TfixCollection = Nothing
        ' Only a complete pass reaches this write to the active board file's layer index.
        tfix = DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection)
        tfix.SetEP_CNT(rlay, EP, Cnt, 0)

        rr.Close()
        rr.Dispose()

        Unit = co

        Return 0

Jmp:
ErrTrap:
        If rr IsNot Nothing Then
            rr.Close()
            Unit = co
        End If
        If Err.Number = 0 Then
            Resume Next
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Each row helper maps index 0 to 5 onto that row's numbered controls and silently ignores any
    ''' other index. This one enables or disables the row's check box and source-name control
    ''' together.
    ''' </summary>
    Private Sub Set_Layer_ECB(ByVal index As Integer, ByVal flg As Boolean)

        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case index
            Case 0
                LayerCb_0.Enabled = flg
                SouName_0.Enabled = flg
            Case 1
                LayerCb_1.Enabled = flg
                SouName_1.Enabled = flg
            Case 2
                LayerCb_2.Enabled = flg
                SouName_2.Enabled = flg
            Case 3
                LayerCb_3.Enabled = flg
                SouName_3.Enabled = flg
            Case 4
                LayerCb_4.Enabled = flg
                SouName_4.Enabled = flg
            Case 5
                LayerCb_5.Enabled = flg
                SouName_5.Enabled = flg
        End Select
    End Sub

    ''' <summary>
    ''' Sets only the check state, leaving Enabled as it is.
    ''' </summary>
    Private Sub Set_Layer_CB(ByVal index As Integer, ByVal flg As Boolean)

        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case index
            Case 0
                LayerCb_0.Checked = flg
            Case 1
                LayerCb_1.Checked = flg
            Case 2
                LayerCb_2.Checked = flg
            Case 3
                LayerCb_3.Checked = flg
            Case 4
                LayerCb_4.Checked = flg
            Case 5
                LayerCb_5.Checked = flg
        End Select
    End Sub

    ''' <summary>
    ''' Writes the layer name label of the chosen row.
    ''' </summary>
    Private Sub Set_Layer_Name(ByVal index As Integer, ByVal name As String)

        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case index
            Case 0
                LayerName_0.Text = name
            Case 1
                LayerName_1.Text = name
            Case 2
                LayerName_2.Text = name
            Case 3
                LayerName_3.Text = name
            Case 4
                LayerName_4.Text = name
            Case 5
                LayerName_5.Text = name
        End Select
    End Sub


    ''' <summary>
    ''' Attribute codes map to fixed names; 7 and any other unlisted code leave name empty, which
    ''' blanks the label.
    ''' </summary>
    Private Sub Set_Layer_Attr(ByVal index As Integer, ByVal attr As Integer)
        Dim name As String = ""
        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case attr
            Case 0
                name = "SIGNAL"
            Case 1
                name = "MIXED"
            Case 2
                name = "POWER_GROUND"
            Case 3
                name = "SOLDER_MASK"
            Case 4
                name = "SOLDER_PASTE"
            Case 5
                name = "SILK_SCREEN"
            Case 6
                name = "DOCUMENT"
            Case 8
                name = "ROUT"
            Case 9
                name = "COMPONENT"
            Case 10
                name = "DIELECTRIC"
            Case 11
                name = "MASK"
            Case 12
                name = "CONDUCTIVE_PASTE"
        End Select

        Select Case index
            Case 0
                LayerAttr_0.Text = name
            Case 1
                LayerAttr_1.Text = name
            Case 2
                LayerAttr_2.Text = name
            Case 3
                LayerAttr_3.Text = name
            Case 4
                LayerAttr_4.Text = name
            Case 5
                LayerAttr_5.Text = name
        End Select
    End Sub

    ''' <summary>
    ''' 1 and 2 pick resource strings 9112 and 9113; any other value clears the row's label.
    ''' </summary>
    Private Sub Set_Layer_Poj(ByVal index As Integer, ByVal poj As Integer)

        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case index
            Case 0
                If (poj = 1) Then
                    Poj_0.Text = Common.UpgradeUtility.ResourcesGetString(9112)
                ElseIf (poj = 2) Then
                    Poj_0.Text = Common.UpgradeUtility.ResourcesGetString(9113)
                Else
                    Poj_0.Text = ""
                End If
            Case 1
                If (poj = 1) Then
                    Poj_1.Text = Common.UpgradeUtility.ResourcesGetString(9112)
                ElseIf (poj = 2) Then
                    Poj_1.Text = Common.UpgradeUtility.ResourcesGetString(9113)
                Else
                    Poj_1.Text = ""
                End If
            Case 2
                If (poj = 1) Then
                    poj_2.Text = Common.UpgradeUtility.ResourcesGetString(9112)
                ElseIf (poj = 2) Then
                    poj_2.Text = Common.UpgradeUtility.ResourcesGetString(9113)
                Else
                    poj_2.Text = ""
                End If
            Case 3
                If (poj = 1) Then
                    Poj_3.Text = Common.UpgradeUtility.ResourcesGetString(9112)
                ElseIf (poj = 2) Then
                    Poj_3.Text = Common.UpgradeUtility.ResourcesGetString(9113)
                Else
                    Poj_3.Text = ""
                End If
            Case 4
                If (poj = 1) Then
                    Poj_4.Text = Common.UpgradeUtility.ResourcesGetString(9112)
                ElseIf (poj = 2) Then
                    Poj_4.Text = Common.UpgradeUtility.ResourcesGetString(9113)
                Else
                    Poj_4.Text = ""
                End If
            Case 5
                If (poj = 1) Then
                    Poj_5.Text = Common.UpgradeUtility.ResourcesGetString(9112)
                ElseIf (poj = 2) Then
                    Poj_5.Text = Common.UpgradeUtility.ResourcesGetString(9113)
                Else
                    Poj_5.Text = ""
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Sets only the text of the source-name control; its enabled state comes from Set_Layer_ECB.
    ''' </summary>
    Private Sub Set_SouName(ByVal index As Integer, ByVal name As String)

        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case index
            Case 0
                SouName_0.Text = name
            Case 1
                SouName_1.Text = name
            Case 2
                SouName_2.Text = name
            Case 3
                SouName_3.Text = name
            Case 4
                SouName_4.Text = name
            Case 5
                SouName_5.Text = name
        End Select
    End Sub

    ''' <summary>
    ''' Writes the name label of the chosen row in the D-prefixed set.
    ''' </summary>
    Private Sub Set_DLayerName(ByVal index As Integer, ByVal name As String)

        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case index
            Case 0
                DLayerName_0.Text = name
            Case 1
                DLayerName_1.Text = name
            Case 2
                DLayerName_2.Text = name
            Case 3
                DLayerName_3.Text = name
            Case 4
                DLayerName_4.Text = name
            Case 5
                DLayerName_5.Text = name
        End Select
    End Sub

    ''' <summary>
    ''' Writes thr as given into the row's Thr label.
    ''' </summary>
    Private Sub Set_Thr(ByVal index As Integer, ByVal thr As String)

        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case index
            Case 0
                Thr_0.Text = thr
            Case 1
                Thr_1.Text = thr
            Case 2
                Thr_2.Text = thr
            Case 3
                Thr_3.Text = thr
            Case 4
                Thr_4.Text = thr
            Case 5
                Thr_5.Text = thr
        End Select
    End Sub

    ''' <summary>
    ''' Sets the check state of the D-prefixed row check box.
    ''' </summary>
    Private Sub Set_DLayer_CB(ByVal index As Integer, ByVal flg As Boolean)

        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case index
            Case 0
                DLayerCb_0.Checked = flg
            Case 1
                DLayerCb_1.Checked = flg
            Case 2
                DLayerCb_2.Checked = flg
            Case 3
                DLayerCb_3.Checked = flg
            Case 4
                DLayerCb_4.Checked = flg
            Case 5
                DLayerCb_5.Checked = flg
        End Select
    End Sub

    ''' <summary>
    ''' R-prefixed helpers follow the same pattern for a second set of six rows; this one enables
    ''' the row's check box and source-name control together.
    ''' </summary>
    Private Sub Set_RLayer_ECB(ByVal index As Integer, ByVal flg As Boolean)

        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case index
            Case 0
                RLayerCb_0.Enabled = flg
                RSouName_0.Enabled = flg
            Case 1
                RLayerCb_1.Enabled = flg
                RSouName_1.Enabled = flg
            Case 2
                RLayerCb_2.Enabled = flg
                RSouName_2.Enabled = flg
            Case 3
                RLayerCb_3.Enabled = flg
                RSouName_3.Enabled = flg
            Case 4
                RLayerCb_4.Enabled = flg
                RSouName_4.Enabled = flg
            Case 5
                RLayerCb_5.Enabled = flg
                RSouName_5.Enabled = flg
        End Select
    End Sub

    ''' <summary>
    ''' Sets only the check state of the R-prefixed row check box.
    ''' </summary>
    Private Sub Set_RLayer_CB(ByVal index As Integer, ByVal flg As Boolean)

        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case index
            Case 0
                RLayerCb_0.Checked = flg
            Case 1
                RLayerCb_1.Checked = flg
            Case 2
                RLayerCb_2.Checked = flg
            Case 3
                RLayerCb_3.Checked = flg
            Case 4
                RLayerCb_4.Checked = flg
            Case 5
                RLayerCb_5.Checked = flg
        End Select
    End Sub

    ''' <summary>
    ''' Writes the name label of the chosen R-prefixed row.
    ''' </summary>
    Private Sub Set_RLayerName(ByVal index As Integer, ByVal name As String)

        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case index
            Case 0
                RLayerName_0.Text = name
            Case 1
                RLayerName_1.Text = name
            Case 2
                RLayerName_2.Text = name
            Case 3
                RLayerName_3.Text = name
            Case 4
                RLayerName_4.Text = name
            Case 5
                RLayerName_5.Text = name
        End Select
    End Sub

    ''' <summary>
    ''' Writes thr as given into the row's Rout label.
    ''' </summary>
    Private Sub Set_Rout(ByVal index As Integer, ByVal thr As String)

        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case index
            Case 0
                Rout_0.Text = thr
            Case 1
                Rout_1.Text = thr
            Case 2
                Rout_2.Text = thr
            Case 3
                Rout_3.Text = thr
            Case 4
                Rout_4.Text = thr
            Case 5
                Rout_5.Text = thr
        End Select
    End Sub

    ''' <summary>
    ''' Sets only the text of the R-prefixed source-name control; Set_RLayer_ECB controls whether it
    ''' is enabled.
    ''' </summary>
    Private Sub Set_RSouName(ByVal index As Integer, ByVal name As String)

        If index < 0 Or index > 5 Then
            Return
        End If

        Select Case index
            Case 0
                RSouName_0.Text = name
            Case 1
                RSouName_1.Text = name
            Case 2
                RSouName_2.Text = name
            Case 3
                RSouName_3.Text = name
            Case 4
                RSouName_4.Text = name
            Case 5
                RSouName_5.Text = name
        End Select
    End Sub

End Class
