' Exports drill layers as ODB++ feature files, and saves or restores the export settings in a
' record file. DrillOut walks each enabled drill layer and scans four index ranges of shared
' placement data. For placement records it calls CmpDrlCnv, which follows the placed block's own
' records and moves each hole by the placement's offset and rotation. Every hole found adds its
' symbol name to a per-layer symbol list, a feature through DrlCnv, and an entry in the shared
' FidData table, so FidCnt, FidMax and FidId change across calls. ParaWrite and ParaRead use the
' same fixed record layout: a header, the step name, one record per layer, then one record per
' drill layer.
Option Strict Off
Option Explicit On

Imports Common
Imports Common.Declare_Nclstd
Imports Common.FileUtility
Imports Common.ODBOut_REC_MODULE
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports System.IO

Partial Public Class ODBOut
    Inherits System.Windows.Forms.Form

    ' ODB++定義データ

    ''レーヤ設定リスト

    Private Function CmpDrlCnv(ByVal flg As Integer, ByVal Ptr As Single, ByRef Thr() As Short, _
                               ByRef PutData As ArrayList, ByRef SymData As ArrayList) As Integer

        ' Converts the holes of one placed block into features for the drill layer whose plane
        ' pair equals Thr. The caller must load the placement into TFDT first: R(0), R(1) and R(2)
        ' give the offset and rotation, and R(7) selects the block index. flg picks which
        ' start/end pair of that index to walk, and Ptr is stored as the back pointer. Returns -1
        ' when no drill layer has this pair or a symbol or feature fails; otherwise it returns 0.
        On Error GoTo ExitSub
        ''((0)=座標値(x) (1)=座標値(y) (2)=座標値(θ) 
        ''((3)=文字数 (4)=フォントサイズ(ポイント) 
        ''((5)=フォント名(0:Default) 6=色(0:Default 1:回路 2:基板 )

        Dim Ofx As Double
        Dim Ofy As Double
        Dim tht As Double

        Ofx = TFDT.R(0)
        Ofy = TFDT.R(1)
        tht = TFDT.R(2)

        ' Cosine and sine are computed once, for the rotation applied to every hole below.
        Dim CosT As Double
        Dim SinT As Double
        CosT = Math.Cos(TFDT.R(2))
        SinT = Math.Sin(TFDT.R(2))
        Dim sym As String
        sym = ""
        Dim i As Integer
        Dim ThrIndex As Integer
        ' Finds the drill layer name for this plane pair. Entry 0's Flg gives the count, so the
        ' search starts at 1, and the first match wins.
        For i = 1 To DrillData(0).Flg
            If DrillData(i).thr(0) = Thr(0) And DrillData(i).thr(1) = Thr(1) Then
                sym = DrillData(i).Name
                Exit For
            End If
        Next
        If sym.Length = 0 Then Return -1
        ' Layer position used as LId in FidData; IndexOf gives -1 if the name is not in LayerList.
        ThrIndex = LayerList.IndexOf(sym)

        Dim rtn As Integer
        Dim lp As Single
        Dim IX As BFIndex_MODULE.BFIndex

        IX = BF_IX(TFDT.R(7))

        lp = IX.SP(flg) ''POJSP()
        ' Walks the block's record range and skips records with flg 0 or less. An IID 9 record is
        ' a jump whose R(0) gives the next position to read, so lp is not incremented for it.
        Do While lp < BF_IX(TFDT.R(7)).EP(flg)
            Dim pTFDA As TFDATA_MODULE.TFDATA
            pTFDA = BTF_DT(lp)
            If pTFDA.flg <= 0 Then GoTo NextData
            BTFDT = BTF_DT(lp)
            If BTFDT.IID = 9 Then
                lp = BTFDT.R(0)
                Continue Do
            Else
                ' Only type 13 records are holes. Their plane pair is unpacked into WW1(0).L and
                ' must match Thr exactly.
                If BTFDT.typ = 13 Then
                    Call GETFIELD_TFDT(BTFDT, WW1(0))
                    If Thr(0) = WW1(0).L(0) And Thr(1) = WW1(0).L(1) Then
                        Dim DCd As Short
                        DCd = 0
                        ' The hole's DCD code is looked up in ST_TABL (count in entry 0), and
                        ' column 7 of the first match gives the drill size. An unmatched code
                        ' leaves 0 and the hole is skipped.
                        For i = 1 To ST_TABL(0).SCD
                            If ST_TABL(i).SCD = BTFDT.DCD Then
                                DCd = ST_TABL(i).DC(7) ''ドリル径
                                Exit For
                            End If
                        Next
                        '' ドリル径符号定義
                        If DCd > 0 Then
                            ' SymbolCnv fills sym with the symbol name for the size. A result of 0
                            ' or less ends the whole conversion with -1.
                            rtn = SymbolCnv(DCd, sym)
                            If rtn > 0 Then
                                ' The symbol list holds each name once. ArrayList.Add returns the
                                ' new item's index, so in both branches rtn is the symbol number.
                                rtn = SymData.IndexOf(sym)
                                If rtn < 0 Then
                                    rtn = SymData.Add(sym)
                                End If
                                Dim X As Double
                                Dim Y As Double

                                ' Rotates the block-local point by the placement angle, then adds
                                ' the offset. With R(0)=1, R(1)=0, angle π/2 and offset (10, 5), X
                                ' = 0 + 10 = 10 and Y = 1 + 5 = 6.
                                X = BTFDT.R(0) * CosT - BTFDT.R(1) * SinT + Ofx
                                Y = BTFDT.R(0) * SinT + BTFDT.R(1) * CosT + Ofy

                                TFDT.POJ = 1
                                ' The placement angle goes along with the symbol number and the
                                ' moved point. PutData collects what DrillOut later writes as the
                                ' layer's feature lines.
                                rtn = DrlCnv(rtn, X, Y, PutData, tht, DCd)
                                If rtn < 0 Then
                                    MsgBox(ResourcesGetString(3591), , ResourcesGetString(8205))
                                    Return -1
                                End If
                                ' FidData is indexed 0..FidMax, so it grows by 100 only once
                                ' FidCnt passes FidMax, keeping existing entries; for example
                                ' FidMax 99 and FidCnt 100 give FidMax 199.
                                If FidCnt > FidMax Then
                                    FidMax = FidMax + 100
                                    ReDim Preserve FidData(FidMax)
                                End If
                                ' Each hole gets one FidData entry. FidId numbers features within
                                ' the current layer, while FidCnt counts entries over all layers.
                                With FidData(FidCnt)
                                    .LId = ThrIndex   '' レーヤID
                                    .Kind = 2   '' 種別（１:line 2:Pad 3:Arc ) 4:POLYGON 5:Text）
                                    .Bid = FidId ''デーブルID
                                    .BP = Ptr  ''BACK FEATUREポインタ
                                    .PP = lp  ''定義位置
                                    .Via = 1 '' VIA 
                                End With
                                FidCnt = FidCnt + 1
                                FidId = FidId + 1
                            Else
                                MsgBox(ResourcesGetString(3591), , ResourcesGetString(8205))
                                Return -1
                            End If
                        End If
                    End If
                End If
            End If
NextData:
            lp = lp + 1
        Loop
        Exit Function

ExitSub:
        ' Resumes at the statement after the one that failed, so a runtime error does not stop the
        ' loop.
        Resume Next
    End Function

    ''' <summary>
    ''' Builds and writes the features file for each enabled drill layer. Index entries 270 and 271
    ''' hold placements that CmpDrlCnv expands, and 272 holds single holes at their own coordinates.
    ''' Entry 273 holds attribute text groups whose holes are also taken without moving them. A
    ''' runtime error or a failed CmpDrlCnv or DrlCnv shows a message and ends the export; files
    ''' written for earlier layers stay on disk.
    ''' </summary>
    Private Sub DrillOut()

        Dim rtn As Integer
        Dim sym As String
        Dim FPath As String
        Dim i As Integer
        Dim layer As Integer
        Dim w As Integer
        Dim lp As Single
        Dim FLAYERDATA As ArrayList     ''Feature File Data
        Dim SymData As ArrayList        ''Symbol Data
        Dim PutData As ArrayList        ''Put Data
        Dim ThrIndex As Integer
        Dim Attr1Sp As Single   ''ATTR TEXT RECORD

        PutData = New ArrayList
        SymData = New ArrayList
        FLAYERDATA = New ArrayList
        On Error GoTo ExitSub

        For layer = 1 To DrillData(0).Flg
            If DrillData(layer).Flg = 0 Then Continue For
            ' FidId and the feature and symbol lists restart for every layer, because feature
            ' numbers and $ symbol numbers are local to one features file; FidCnt is not reset.
            FidId = 0
            PutData.Clear()
            SymData.Clear()

            ' An enabled layer with an empty name stops the loop and the sub here, so later layers
            ' are not processed.
            If DrillData(layer).Name.Length = 0 Then Exit Sub
            ThrIndex = LayerList.IndexOf(DrillData(layer).Name)
            ' w - 270 turns entries 270 and 271 into the 0 or 1 that CmpDrlCnv uses to choose the
            ' block's start/end pair.
            For w = 270 To 271
                If TF_IX(w).flg = 0 Then GoTo NEXTLYR1
                lp = TF_IX(w).SP
                Do While lp < TF_IX(w).EP
                    TFDT = TF_DT(lp)
                    If TFDT.flg = 0 Then GoTo NextData1
                    ' IID 9 records are jumps: R(0) is the next position, read without
                    ' incrementing.
                    If TFDT.IID = 9 Then
                        lp = TFDT.R(0)
                        Continue Do
                    Else
                        ' lp is passed as the back pointer, and TFDT, just loaded, carries the
                        ' placement that CmpDrlCnv needs.
                        rtn = CmpDrlCnv(w - 270, lp, DrillData(layer).thr, PutData, SymData)
                        If rtn < 0 Then
                            MsgBox(ResourcesGetString(3591), , ResourcesGetString(8205))
                            Exit Sub
                        End If
                    End If
NextData1:
                    lp = lp + 1
                Loop
NEXTLYR1:
            Next

            If TF_IX(272).flg = 0 Then GoTo NEXTLYR2
            '文字単品
            lp = TF_IX(272).SP
            Do While lp < TF_IX(272).EP
                TFDT = TF_DT(lp)
                If TFDT.flg = 0 Then GoTo NextData2
                If TFDT.IID = 9 Then
                    lp = TFDT.R(0)
                    Continue Do
                Else
                    Call GETFIELD_TFDT(TFDT, WW1(0))
                    ' Single holes use the same plane pair match and drill size lookup as
                    ' CmpDrlCnv, but the point is used as stored and the angle is 0.
                    If DrillData(layer).thr(0) = WW1(0).L(0) And DrillData(layer).thr(1) = WW1(0).L(1) Then
                        Dim DCd As Short
                        DCd = 0
                        For i = 1 To ST_TABL(0).SCD
                            If ST_TABL(i).SCD = TFDT.DCD Then
                                DCd = ST_TABL(i).DC(7) ''ドリル径
                                Exit For
                            End If
                        Next
                        '' ドリル径符号定義
                        If DCd > 0 Then
                            rtn = SymbolCnv(DCd, sym)
                            If rtn > 0 Then
                                ' Count - 1 right after Add is the new symbol's index.
                                If SymData.IndexOf(sym) < 0 Then
                                    SymData.Add(sym)
                                    rtn = SymData.Count - 1
                                Else
                                    rtn = SymData.IndexOf(sym)
                                End If

                                rtn = DrlCnv(rtn, TFDT.R(0), TFDT.R(1), PutData, 0, DCd)
                                If rtn < 0 Then
                                    MsgBox(ResourcesGetString(3591), , ResourcesGetString(8205))
                                    Exit Sub
                                End If
                                If FidCnt > FidMax Then
                                    FidMax = FidMax + 100
                                    ReDim Preserve FidData(FidMax)
                                End If
                                With FidData(FidCnt)
                                    .LId = ThrIndex   '' レーヤID
                                    .Kind = 2   '' 種別（１:line 2:Pad 3:Arc ) 4:POLYGON 5:Text）
                                    .Bid = FidId ''デーブルID
                                    .BP = lp  ''BACK FEATUREポインタ
                                    .Via = lp '' VIA 
                                End With
                                FidCnt = FidCnt + 1
                                FidId = FidId + 1
                            End If
                        End If
                    End If
                End If
NextData2:
                lp = lp + 1
            Loop
NEXTLYR2:

            If TF_IX(273).flg = 0 Then GoTo NEXTLYR3
            'ATTR TEXT
            lp = TF_IX(273).SP
            Do While lp < TF_IX(273).EP
                TFDT = TF_DT(lp)
                If TFDT.flg = 0 Then GoTo NextData3
                If TFDT.IID = 9 Then
                    lp = TFDT.R(0)
                    Continue Do
                Else
                    ' An RID 2 record starts an attribute group. Its position is kept as the back
                    ' pointer for the holes that follow it.
                    If TFDT.RID = 2 Then
                        Attr1Sp = lp
                    End If
                    If TFDT.typ = 13 Then
                        Call GETFIELD_TFDT(TFDT, WW1(0))
                        If DrillData(layer).thr(0) = WW1(0).L(0) And DrillData(layer).thr(1) = WW1(0).L(1) Then
                            Dim DCd As Short
                            DCd = 0
                            For i = 1 To ST_TABL(0).SCD
                                If ST_TABL(i).SCD = TFDT.DCD Then
                                    DCd = ST_TABL(i).DC(7) ''ドリル径
                                    Exit For
                                End If
                            Next
                            '' ドリル径符号定義
                            If DCd > 0 Then
                                rtn = SymbolCnv(DCd, sym)
                                If rtn > 0 Then
                                    If SymData.IndexOf(sym) < 0 Then
                                        SymData.Add(sym)
                                        rtn = SymData.Count - 1
                                    Else
                                        rtn = SymData.IndexOf(sym)
                                    End If

                                    rtn = DrlCnv(rtn, TFDT.R(0), TFDT.R(1), PutData, 0, DCd)
                                    If rtn < 0 Then
                                        MsgBox(ResourcesGetString(3591), , ResourcesGetString(8205))
                                        Exit Sub
                                    End If
                                    If FidCnt > FidMax Then
                                        FidMax = FidMax + 100
                                        ReDim Preserve FidData(FidMax)
                                    End If
                                    With FidData(FidCnt)
                                        .LId = ThrIndex   '' レーヤID
                                        .Kind = 2   '' 種別（１:line 2:Pad 3:Arc ) 4:POLYGON 5:Text）
                                        .Bid = FidId ''デーブルID
                                        .BP = Attr1Sp  ''BACK FEATUREポインタ
                                        .Via = lp '' VIA 
                                    End With
                                    FidCnt = FidCnt + 1
                                    FidId = FidId + 1
                                End If
                            End If
                        End If
                    End If
                End If
NextData3:
                lp = lp + 1
            Loop
NEXTLYR3:
            '' レーヤデータ作成
            If PutData.Count > 0 Then
                FLAYERDATA.Clear()
                FLAYERDATA.Add("#")
                FLAYERDATA.Add("# Units")
                FLAYERDATA.Add("#")
                ' Version 7 uses the "U INCH" / "U MM" form and other versions use "UNITS=INCH" /
                ' "UNITS=MM". Unit 0 means inch and any other value means mm.
                If VersNo = 7 Then
                    sym = "U "
                    If Unit = 0 Then
                        sym = sym & "INCH"
                    Else
                        sym = sym & "MM"
                    End If

                Else
                    sym = "UNITS="
                    If Unit = 0 Then
                        sym = sym & "INCH"
                    Else
                        sym = sym & "MM"
                    End If
                End If
                FLAYERDATA.Add(sym)
                FLAYERDATA.Add("#")
                FLAYERDATA.Add("# Feature symbol names")
                FLAYERDATA.Add("#")
                ' Symbol lines are "$" plus the list index, a space and the name, so $0 is the
                ' first symbol added; feature lines refer to these numbers.
                For w = 0 To SymData.Count - 1
                    FLAYERDATA.Add("$" & w.ToString & " " & SymData(w))
                Next
                FLAYERDATA.Add("#")
                FLAYERDATA.Add("# Layer features")
                FLAYERDATA.Add("#")
                For w = 0 To PutData.Count - 1
                    FLAYERDATA.Add(PutData(w))
                Next

                ' The folder name is the lower-cased drill layer name under the step's layers
                ' folder, and the folder is created if missing.
                If Directory.Exists(Step_Dir & "\layers\" & LCase(DrillData(layer).Name)) = False Then
                    MkDir(Step_Dir & "\layers\" & LCase(DrillData(layer).Name))
                End If
                FPath = Step_Dir & "\layers\" & LCase(DrillData(layer).Name) & "\features"
                Call ReportWriter(FPath, FLAYERDATA)
            End If
        Next
        Exit Sub

ExitSub:
        MsgBox(ResourcesGetString(3591), , ResourcesGetString(8205))
        Exit Sub
    End Sub

    ''' <summary>
    ''' Formats x and y with NumCnv, using mode 2 for inch (Unit 0) and 3 otherwise, joins them with
    ''' one space and returns the text in str.
    ''' </summary>
    Private Sub XY_Cnv(ByVal x As Double, ByVal y As Double, ByRef str As String)

        Dim rs As String
        rs = ""

        If Unit = 0 Then
            NumCnv(2, x, rs)    'in
        Else
            NumCnv(3, x, rs)    'mm
        End If

        ' rs is reused for y, so the x text and the separator are saved in str first.
        str = rs & " "

        If Unit = 0 Then
            NumCnv(2, y, rs)    'in
        Else
            NumCnv(3, y, rs)    'mm
        End If

        str = str & rs
    End Sub

    ''' <summary>
    ''' Same steps as XY_Cnv, with NumCnvS as the formatter for both values.
    ''' </summary>
    Private Sub XY_CnvS(ByVal x As Double, ByVal y As Double, ByRef str As String)

        Dim rs As String
        rs = ""

        If Unit = 0 Then
            NumCnvS(2, x, rs)   'in
        Else
            NumCnvS(3, x, rs)   'mm
        End If

        str = rs & " "

        If Unit = 0 Then
            NumCnvS(2, y, rs)   'in
        Else
            NumCnvS(3, y, rs)   'mm
        End If

        str = str & rs

    End Sub
    ''' <summary>
    ''' Same steps as XY_Cnv, with NumCnvS2 as the formatter for both values.
    ''' </summary>
    Private Sub XY_CnvS2(ByVal x As Double, ByVal y As Double, ByRef str As String)

        Dim rs As String
        rs = ""

        If Unit = 0 Then
            NumCnvS2(2, x, rs)   'in
        Else
            NumCnvS2(3, x, rs)   'mm
        End If

        str = rs & " "

        If Unit = 0 Then
            NumCnvS2(2, y, rs)  'in
        Else
            NumCnvS2(3, y, rs)  'mm
        End If

        str = str & rs

    End Sub


    ''' <summary>
    ''' Saves the export settings to FName as numbered records through FileAccessor. Record 1 is the
    ''' header, record 2 the step name, records 3 to LayerCount+2 the layers, and the drill layers
    ''' follow. Returns 0 after closing the file and -1 on any runtime error.
    ''' </summary>
    Private Function ParaWrite(ByVal FName As String) As Integer

        Dim i As Short
        Dim j As Short
        Dim w As Short
        Dim ODBFile As FileAccessor
        ODBFile = New FileAccessor

        On Error GoTo ExitFunction
        ODBFile.Open(FName)

        ' ODBRec is one shared buffer, so each record is cleared first; otherwise fields left from
        ' the previous record would be written again.
        For i = 0 To 1 ''ヘッダー01
            ODBRec.HSET(i) = 0
        Next

        For i = 0 To 1
            ODBRec.SPXY(i) = 0.0
        Next

        ODBRec.Name = ""

        For i = 0 To 255 ''ヘッダー04
            ODBRec.OSET(i) = 0
        Next

        ODBRec.HSET(0) = 0 ''レコードID = 0
        For i = 0 To 1
            ODBRec.SPXY(i) = PS(i)
        Next

        ODBRec.Name = Pdct_Name
        ' OSET slots carry the flags, version, unit, component settings, profile pointer and the
        ' layer and drill counts; ParaRead reads them from the same slots.
        ODBRec.OSET(0) = CompFlg        ' " 0     + コンポーネント 0:無 1:有
        ODBRec.OSET(1) = LayerFlg           ' " 1;LAYERS       0:無 1:有
        ODBRec.OSET(2) = DrillFlg           ' "    2:DRILLS      0:無 1:有
        ODBRec.OSET(4) = NetFlg             '     4:NETS        0:無 1:有
        ODBRec.OSET(5) = VersNo         'バージョンNo
        ODBRec.OSET(6) = Unit           '    6;UNIT        0:inch 1:mm
        ODBRec.OSET(7) = CompPln        'COMP  面
        ODBRec.OSET(8) = CompSP         'COMP  開始位置
        ODBRec.OSET(9) = ProfileSou     'Profile基準SPレコードPTR
        ODBRec.OSET(10) = LayerData(0).Flg  'LAYER数
        ODBRec.OSET(11) = DrillData(0).Flg  'DRILL数

        ODBFile.PutData(ODBRec, 1)

        For i = 0 To 1
            ODBRec.HSET(i) = 0
        Next

        For i = 0 To 1
            ODBRec.SPXY(i) = 0.0
        Next

        ODBRec.Name = ""
        For i = 0 To 255
            ODBRec.OSET(i) = 0
        Next

        ODBRec.Name = Step_Name
        ODBFile.PutData(ODBRec, 2)

        For w = 1 To LayerData(0).Flg
            For i = 0 To 1
                ODBRec.HSET(i) = 0
            Next

            For i = 0 To 1
                ODBRec.SPXY(i) = 0.0
            Next

            ODBRec.Name = ""
            For i = 0 To 255
                ODBRec.OSET(i) = 0
            Next

            ODBRec.HSET(0) = LayerData(w).Flg
            ODBRec.HSET(1) = LayerData(w).Attr
            ODBRec.SPXY(0) = LayerData(w).Poj
            ' For Attr 5, two values are packed into SPXY(1) as RTSE(0)*100 + RTSE(1): RTSE 3 and
            ' 12 give 312, which ParaRead splits back into 3 and 12. The split returns the same
            ' values only while RTSE(1) stays within 0..99.
            If LayerData(w).Attr = 5 Then
                ODBRec.SPXY(1) = LayerData(w).RTSE(0) * 100 + LayerData(w).RTSE(1)
            End If
            ODBRec.Name = LayerData(w).Name

            ' SouSet(0) holds the source count, so elements 0 through that count are copied and
            ' OSET(0) holds the count in the file.
            For j = 0 To LayerData(w).SouSet(0)
                ODBRec.OSET(j) = LayerData(w).SouSet(j)
            Next
            ODBFile.PutData(ODBRec, w + 2)
        Next

        ' Drill records follow the layer records, so drill i is record LayerCount + 2 + i.
        w = LayerData(0).Flg + 2
        For i = 1 To DrillData(0).Flg
            For j = 0 To 1
                ODBRec.HSET(j) = 0
            Next

            For j = 0 To 1
                ODBRec.SPXY(j) = 0.0
            Next

            ODBRec.Name = ""
            For j = 0 To 255
                ODBRec.OSET(j) = 0
            Next

            ODBRec.HSET(0) = DrillData(i).Flg
            ODBRec.Name = DrillData(i).Name
            For j = 0 To 1
                ' The drill layer's plane pair is stored in OSET(0) and OSET(1).
                ODBRec.OSET(j) = DrillData(i).thr(j)
            Next
            ODBFile.PutData(ODBRec, w + i)
        Next
        ODBFile.Close()

        Return 0
ExitFunction:
        Return -1
    End Function
    '----------------------------------------------------------------------------
    '
    '       機能        : パラメータレコード入力
    '       返り値      : 0= OK
    '                     -1=Error
    '
    '----------------------------------------------------------------------------
    Private Function ParaRead(ByVal FName As String, Optional ByVal flg As Boolean = False) As Integer

        ' Loads the records written by ParaWrite into the shared settings. With flg False, the
        ' file's layers fill slots 1..n; with flg True, only layers already present with the same
        ' attribute, position and name are updated. A missing file gives -1 before anything is
        ' read.
        Dim i As Short
        Dim j As Short
        Dim Jj As Short
        Dim k As Short
        Dim LayerCnt As Short
        Dim DrillCnt As Short
        Dim TFIX As TFIndex
        Dim ODBFile As FileAccessor
        Dim w As Short

        ODBFile = New FileAccessor
        On Error GoTo ExitFunction
        If System.IO.File.Exists(FName) = False Then Return -1

        ODBFile.Open(FName)
        ODBFile.GetData(ODBRec, 1)
        For i = 0 To 1
            PS(i) = ODBRec.SPXY(i)
        Next

        Pdct_Name = Trim(ODBRec.Name)
        CompFlg = ODBRec.OSET(0)        ' " 0     + コンポーネント 0:無 1:有
        LayerFlg = ODBRec.OSET(1)           ' " 1;LAYERS       0:無 1:有
        DrillFlg = ODBRec.OSET(2)           ' "    2:DRILLS      0:無 1:有
        NetFlg = ODBRec.OSET(4)             '     4:NETS        0:無 1:有
        VersNo = ODBRec.OSET(5)               ' Version No
        Unit = ODBRec.OSET(6)               '    6;UNIT        0:inch 1:mm
        CompPln = ODBRec.OSET(7)        'COMP 面
        CompSP = ODBRec.OSET(8)         'COMP 開始位置
        ' The stored profile pointer is taken only if that TF_IX entry is in use; otherwise
        ' ProfileSou keeps its current value.
        TFIX = TF_IX(ODBRec.OSET(9))
        If TFIX.flg Then
            ProfileSou = ODBRec.OSET(9)     'Profile基準SPレコードPTR
        End If
        LayerCnt = ODBRec.OSET(10)
        DrillCnt = ODBRec.OSET(11)
        ODBFile.GetData(ODBRec, 2)

        Step_Name = Trim(ODBRec.Name)

        ' Without LayerFlg, the file's layer count becomes the current count.
        If Not LayerFlg Then LayerData(0).Flg = LayerCnt    ''全部含む
        For w = 1 To LayerCnt
            ODBFile.GetData(ODBRec, w + 2)
            If flg Then
                ' In merge mode, each current layer that matches the record takes its flag and the
                ' sources whose TF_IX entries are in use, renumbered from 1. If no source remains,
                ' the layer is switched off.
                For i = 1 To LayerData(0).Flg
                    If LayerData(i).Attr = ODBRec.HSET(1) And LayerData(i).Poj = ODBRec.SPXY(0) And LayerData(i).Name = Trim(ODBRec.Name) Then
                        j = 1
                        For Jj = 1 To ODBRec.OSET(0)
                            TFIX = TF_IX(ODBRec.OSET(Jj))
                            If TFIX.flg Then
                                LayerData(i).SouSet(j) = ODBRec.OSET(Jj)
                                j = j + 1
                            End If
                        Next
                        LayerData(i).SouSet(0) = j - 1
                        LayerData(i).Flg = ODBRec.HSET(0)
                        If LayerData(i).Attr = 5 Then
                            LayerData(i).RTSE(0) = ODBRec.SPXY(1) \ 100
                            LayerData(i).RTSE(1) = CInt(ODBRec.SPXY(1)) Mod 100
                        End If
                        If j - 1 = 0 Then
                            LayerData(i).Flg = 0
                        End If
                    End If
                Next
            Else
                LayerData(w).Flg = ODBRec.HSET(0)
                LayerData(w).Attr = ODBRec.HSET(1)
                LayerData(w).Poj = ODBRec.SPXY(0)
                LayerData(w).Name = Trim(ODBRec.Name)
                j = 1

                For Jj = 1 To ODBRec.OSET(0)
                    ' Source indices whose TF_IX entry has flg 0 are dropped, so SouSet(0) can end
                    ' smaller than OSET(0). For example, stored sources 5, 8 and 9 with only 8 in
                    ' use give count 1 with 8.
                    TFIX = TF_IX(ODBRec.OSET(Jj))
                    If TFIX.flg Then
                        LayerData(w).SouSet(j) = ODBRec.OSET(Jj)
                        j = j + 1
                    End If
                Next
                LayerData(w).SouSet(0) = j - 1
            End If

            ' Unpacks the Attr 5 value: 312 \ 100 = 3 and 312 Mod 100 = 12.
            If Not flg AndAlso LayerData(w).Attr = 5 Then
                LayerData(w).RTSE(0) = ODBRec.SPXY(1) \ 100
                LayerData(w).RTSE(1) = CInt(ODBRec.SPXY(1)) Mod 100
            End If
        Next
        If Not DrillFlg Then DrillData(0).Flg = DrillCnt    ''全部含む
        ' Drill records are located with the file's layer count, which keeps the offset aligned
        ' with ParaWrite even if the current layers differ.
        w = LayerCnt + 2
        For i = 1 To DrillCnt
            ODBFile.GetData(ODBRec, w + i)
            ' With DrillFlg set, existing drill layers are matched by name, and a stored plane is
            ' taken only if it is below PL_TBL(0).PNo; otherwise the file's entries fill slots
            ' 1..n.
            If DrillFlg Then
                For j = 1 To DrillData(0).Flg
                    If DrillData(j).Name = Trim(ODBRec.Name) Then
                        DrillData(j).Flg = ODBRec.HSET(0)
                        For k = 0 To 1
                            If ODBRec.OSET(k) < PL_TBL(0).PNo Then
                                DrillData(j).thr(k) = ODBRec.OSET(k)
                            End If
                        Next
                    End If
                Next
            Else
                DrillData(i).Flg = ODBRec.HSET(0)
                DrillData(i).Name = Trim(ODBRec.Name)
                DrillData(i).thr(0) = ODBRec.OSET(0)
                DrillData(i).thr(1) = ODBRec.OSET(1)
            End If
        Next
        ' The net checkbox on the form follows the stored net flag.
        If NetFlg Then
            NetCB.Checked = True
        Else
            NetCB.Checked = False
        End If
        ODBFile.Close()

        Return 0

ExitFunction:
        Return -1
    End Function
End Class
