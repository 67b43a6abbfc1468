' Builds an ODB++ job folder tree and writes its small text files: the matrix, per-layer attrlist
' files, misc files, the step header, the profile outline and the eda data. MakeDir must run
' first, because it checks the inputs and sets Pdct_Dir and Step_Dir, which every writer below
' uses to build its file paths. LayerAttrOut and MatrixOut walk the layers in the same order (top
' component, ordinary layers, bottom component, drills, rout, documents), so each layer's
' .eda_layers number matches its ROW in the matrix. VersNo (7 or 8) and Unit (0 for inch,
' otherwise mm) change the keywords and units written. The functions return 0 on success and -1 on
' failure.
Option Strict Off
Option Explicit On
Imports Common
Imports DataSetLibrary.FilePackage
Partial Public Class ODBOut
	Inherits System.Windows.Forms.Form

    '***********************************************
    '* データ出力先フォルダを生成する (ODB++ VERSION 7,8)         *
    '***********************************************
    Private Function MakeDir() As Short

        ' Any runtime error, such as a folder that cannot be created, jumps to ErrorHandler and
        ' returns -1. The caller gets no message text.
        On Error GoTo ErrorHandler

        'ODB++フォルダ作成
        If Pdct_Name.Length <= 0 Then Return -1
        ' An empty product name, step name or output folder returns -1 before anything is created.
        ' The output folder itself must already exist, because it is never created here.
        If Step_Name.Length <= 0 Then Return -1
        If OutFld.Text.Length <= 0 Then Return -1
        If System.IO.Directory.Exists(OutFld.Text) = False Then Return -1

        'ODB++フォルダ作成
        Pdct_Dir = OutFld.Text + "\" + Pdct_Name
        ' An existing product folder is reused only if the user chooses OK. Cancel returns -1 and
        ' leaves the disk untouched. Otherwise the folder is created.
        If System.IO.Directory.Exists(Pdct_Dir) = True Then
            If MsgBox(UpgradeUtility.ResourcesGetString(9757), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(8205)) = MsgBoxResult.Cancel Then Return -1
        Else
            FileUtility.CreateDirectory(Pdct_Dir)
        End If

        ' FixName is reused as the working path for each subfolder. Each one is created only when
        ' missing, so running the method again over an existing job is harmless.
        Dim FixName As String

        'データ情報用フォルダ作成
        FixName = Pdct_Dir + "\matrix"
        If System.IO.Directory.Exists(FixName) = False Then
            FileUtility.CreateDirectory(FixName)
        End If

        'その他データ登録用フォルダ作成
        FixName = Pdct_Dir + "\misc"
        If System.IO.Directory.Exists(FixName) = False Then
            FileUtility.CreateDirectory(FixName)
        End If

        'ODB++データ継続情報格納用フォルダ作成
        FixName = Pdct_Dir + "\steps"
        If System.IO.Directory.Exists(FixName) = False Then
            FileUtility.CreateDirectory(FixName)
        End If

        'データ出力先ステップフォルダを作成
        Step_Dir = FixName + "\" + Step_Name
        ' A step folder that already exists triggers a second OK/Cancel prompt. Cancel returns -1
        ' after matrix, misc and steps have already been created.
        If System.IO.Directory.Exists(Step_Dir) = True Then
            If MsgBox(UpgradeUtility.ResourcesGetString(9758), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(8205)) = MsgBoxResult.Cancel Then Return -1
        ElseIf System.IO.Directory.Exists(Step_Dir) = False Then
            FileUtility.CreateDirectory(Step_Dir)
        End If
        'ステップフォルダ内にデータ格納フォルダ(eda)作成
        FixName = Step_Dir + "\eda"
        If System.IO.Directory.Exists(FixName) = False Then
            FileUtility.CreateDirectory(FixName)
        End If

        '記号フォルダ作成
        FixName = Pdct_Dir + "\symbols"
        If System.IO.Directory.Exists(FixName) = False Then
            FileUtility.CreateDirectory(FixName)
        End If

        '実データレイヤの内容により,ステップフォルダ内にレイヤフォルダ作成

        If LayerFlg Or CompFlg Then
            'レイヤ出力先フォルダの作成
            Dim Wrk_Step_Dir As String = Step_Dir + "\layers"
            ' The layers folder is made only when layer or component output is enabled. It holds
            ' one subfolder per output layer.
            If System.IO.Directory.Exists(Wrk_Step_Dir) = False Then
                FileUtility.CreateDirectory(Wrk_Step_Dir)
            End If

            'layer準備(対象は部品&部品面
            If CompFlg Then
                ' CompPln selects the component sides: 0 gives both comp_+_top and comp_+_bot, 1
                ' gives top only, 2 gives bottom only. For example, CompPln = 2 skips this block
                ' and runs the next one.
                If CompPln = 0 Or CompPln = 1 Then
                    FixName = Wrk_Step_Dir + "\comp_+_top"
                    If System.IO.Directory.Exists(FixName) = False Then
                        FileUtility.CreateDirectory(FixName)
                    End If
                End If
                If CompPln = 0 Or CompPln = 2 Then
                    FixName = Wrk_Step_Dir + "\comp_+_bot"
                    If System.IO.Directory.Exists(FixName) = False Then
                        FileUtility.CreateDirectory(FixName)
                    End If
                End If
            End If

            Dim i As Short
            'layer準備
            If LayerFlg Then
                ' LayerData(0).Flg holds the number of entries, and the real records start at
                ' index 1. Only enabled records (Flg > 0) with a non-empty name get a folder.
                ' Names are lowercased here, while later writers use them unchanged; on Windows
                ' paths are case-insensitive, so both reach the same folder.
                For i = 1 To LayerData(0).Flg
                    If LayerData(i).Flg > 0 And LayerData(i).Name.Length > 0 Then
                        FixName = Wrk_Step_Dir + "\" + LCase(LayerData(i).Name)
                        If System.IO.Directory.Exists(FixName) = False Then
                            FileUtility.CreateDirectory(FixName)
                        End If
                    End If
                Next i
            End If
        End If

        'NETLISTフォルダの作成
        If NetFlg Then
            ' Both netlists and netlists\cadnet are created when net output is enabled. The inner
            ' path is built from the outer one.
            FixName = Step_Dir + "\netlists"
            If System.IO.Directory.Exists(FixName) = False Then
                FileUtility.CreateDirectory(FixName)
            End If
            FixName = FixName + "\cadnet"
            If System.IO.Directory.Exists(FixName) = False Then
                FileUtility.CreateDirectory(FixName)
            End If
        End If
       
        Return (0)

ErrorHandler:
        Return (-1)
    End Function

    ''' <summary>
    ''' Finds the layer name for fid.LId in LayerList, then looks for the first LayerData record
    ''' with exactly that name. It returns False only if that record's Attr is 2 or more (solder
    ''' mask, paste, silk, rout or document). A signal or power-ground layer, or a name with no
    ''' matching record, returns True.
    ''' </summary>
    Private Function CheckDRCData(ByVal fid As FidSet) As Boolean
        Dim LayerName As String
        Dim i As Integer

        LayerName = LayerList(fid.LId)

        For i = 1 To LayerData(0).Flg
            If LayerData(i).Name <> LayerName Then
                Continue For '該当するReccordがない場合はTRUE
            End If
            If LayerData(i).Attr >= 2 Then
                Return False
            End If
            Exit For
        Next i
        Return True

    End Function
    '***********************************************
    '* LayerSet.attr種別を文字列に変換               *
    '***********************************************
    Private Function GetAttrStr(ByVal attr As Short) As String
        Dim res As String

        ' Attr codes 0 to 6 map to ODB++ layer type keywords. Any other value leaves res as
        ' Nothing, which adds nothing when concatenated into a matrix line.
        Select Case attr
            Case 0
                res = "SIGNAL"
            Case 1
                res = "POWER_GROUND"
            Case 2
                res = "SOLDER_MASK"
            Case 3
                res = "SOLDER_PASTE"
            Case 4
                res = "SILK_SCREEN"
            Case 5
                res = "ROUT"
            Case 6
                res = "DOCUMENT"
        End Select

        Return (res)
    End Function

    Private Function LayerAttrOut() As Integer
        Dim i As Integer
        ' thr is declared but never used in this function.
        Dim thr(50) As String

        On Error GoTo ErrorHandler

        '*** layers配下にattrlistを生成
        Dim IsAD = 0
        Dim IsDoc = 0
        ' layercnt numbers the attrlist files in the same order that MatrixOut assigns ROW values.
        ' For example, with CompPln = 0, two signal layers, one drill and one rout layer: top = 1,
        ' signals = 2 and 3, bottom = 4, drill = 5, rout = 6.
        Dim layercnt As Integer = 1
        Dim SaveName As String
        Dim wfn As System.IO.FileInfo
        Dim sw As System.IO.StreamWriter

        ' CompPln < 2 means 0 or 1, the same cases for which MakeDir created comp_+_top.
        If CompCB.Checked = True And CompPln < 2 Then
            '部品レイヤ作成
            SaveName = Step_Dir + "\layers\comp_+_top\attrlist"
            If System.IO.File.Exists(SaveName) = True Then
                '旧ファイルを削除
                System.IO.File.Delete(SaveName)
            End If
            wfn = New System.IO.FileInfo(SaveName)
            ' Any old file is deleted first, so each attrlist holds only its own single
            ' .eda_layers line.
            sw = wfn.CreateText() 'CreateTextはStreamWriterのオブジェクトを生成する
            sw.WriteLine(".eda_layers = " & layercnt)
            layercnt += 1
            sw.Flush()
            sw.Close()
        End If

        If LayerCB.Checked = True Then
            For i = 1 To LayerData(0).Flg
                If LayerData(i).Flg > 0 Then
                    ' Attr 5 (rout) and 6 (document) are skipped in this pass and only flagged, so
                    ' that they are numbered after the drill layers.
                    If LayerData(i).Attr < 5 Then 'Document,Rout対象外
                        SaveName = Step_Dir + "\layers\" + LayerData(i).Name + "\attrlist"
                        If System.IO.File.Exists(SaveName) = True Then
                            '旧ファイルを削除
                            System.IO.File.Delete(SaveName)
                        End If
                        wfn = New System.IO.FileInfo(SaveName)
                        sw = wfn.CreateText() 'CreateTextはStreamWriterのオブジェクトを生成する
                        sw.WriteLine(".eda_layers = " & layercnt)
                        layercnt += 1
                        sw.Flush()
                        sw.Close()

                    ElseIf LayerData(i).Attr = 5 Then
                        'Rout
                        IsAD = 1
                    Else
                        'Documents
                        IsDoc = 1
                    End If
                End If
            Next i
        End If

        ' CompPln Mod 2 = 0 means 0 or 2, the same cases for which MakeDir created comp_+_bot.
        If CompCB.Checked = True And (CompPln Mod 2) = 0 Then
            '部品レイヤ作成
            SaveName = Step_Dir + "\layers\comp_+_bot\attrlist"
            If System.IO.File.Exists(SaveName) = True Then
                '旧ファイルを削除
                System.IO.File.Delete(SaveName)
            End If
            wfn = New System.IO.FileInfo(SaveName)
            sw = wfn.CreateText() 'CreateTextはStreamWriterのオブジェクトを生成する
            sw.WriteLine(".eda_layers = " & layercnt)
            layercnt += 1
            sw.Flush()
            sw.Close()

        End If

        If DrillCB.Checked = True Then
            ' Drill records use the same counting scheme as LayerData: the count is in element 0
            ' and enabled entries have Flg > 0.
            For i = 1 To DrillData(0).Flg
                If DrillData(i).Flg > 0 Then
                    SaveName = Step_Dir + "\layers\" + DrillData(i).Name + "\attrlist"
                    If System.IO.File.Exists(SaveName) = True Then
                        '旧ファイルを削除
                        System.IO.File.Delete(SaveName)
                    End If
                    wfn = New System.IO.FileInfo(SaveName)
                    sw = wfn.CreateText() 'CreateTextはStreamWriterのオブジェクトを生成する
                    sw.WriteLine(".eda_layers = " & layercnt)
                    layercnt += 1
                    sw.Flush()
                    sw.Close()
                End If
            Next i
        End If

        ' A second pass over LayerData writes only rout layers. It runs only if the first pass
        ' found one, which requires LayerCB to be checked.
        If IsAD > 0 Then
            For i = 1 To LayerData(0).Flg
                If LayerData(i).Flg > 0 Then
                    If LayerData(i).Attr = 5 Then 'Rout
                        SaveName = Step_Dir + "\layers\" + LayerData(i).Name + "\attrlist"
                        If System.IO.File.Exists(SaveName) = True Then
                            '旧ファイルを削除
                            System.IO.File.Delete(SaveName)
                        End If
                        wfn = New System.IO.FileInfo(SaveName)
                        sw = wfn.CreateText() 'CreateTextはStreamWriterのオブジェクトを生成する
                        sw.WriteLine(".eda_layers = " & layercnt)
                        layercnt += 1
                        sw.Flush()
                        sw.Close()
                    End If
                End If
            Next i
        End If

        If IsDoc > 0 Then
            For i = 1 To LayerData(0).Flg
                If LayerData(i).Flg > 0 Then
                    If LayerData(i).Attr = 6 Then 'Document
                        SaveName = Step_Dir + "\layers\" + LayerData(i).Name + "\attrlist"
                        If System.IO.File.Exists(SaveName) = True Then
                            '旧ファイルを削除
                            System.IO.File.Delete(SaveName)
                        End If
                        wfn = New System.IO.FileInfo(SaveName)
                        sw = wfn.CreateText() 'CreateTextはStreamWriterのオブジェクトを生成する
                        sw.WriteLine(".eda_layers = " & layercnt)
                        layercnt += 1
                        sw.Flush()
                        sw.Close()
                    End If
                End If
            Next i
        End If

        Return (0)

ErrorHandler:
        ' A StreamWriter that has already been closed reports no BaseStream. This check flushes
        ' and closes only a writer left open when the error happened.
        If sw IsNot Nothing AndAlso sw.BaseStream IsNot Nothing Then
            sw.Flush()
            sw.Close()
        End If
        Return (-1)
    End Function

    '***********************************************
    '* マトリックス生成(ODB++ VERSION 8)                      *
    '***********************************************
    Private Function MatrixOut() As Integer

        ' Like LayerAttrOut, this returns 0 when the matrix file is complete and -1 on any error.
        Dim i As Integer
        Dim thr(50) As String

        On Error GoTo ErrorHandler

        '*** matrixディレクトリの下にmatrixファイルを生成
        Dim SaveName As String = Pdct_Dir + "\matrix\matrix"
        ' The matrix file is rewritten from scratch each time. A single STEP block in column 1 is
        ' followed by one LAYER block per output layer.
        If System.IO.File.Exists(SaveName) = True Then
            '旧ファイルを削除
            System.IO.File.Delete(SaveName)
        End If
        Dim wfn As New System.IO.FileInfo(SaveName)
        Dim sw As System.IO.StreamWriter = wfn.CreateText() 'CreateTextはStreamWriterのオブジェクトを生成する

        sw.WriteLine("STEP {")
        sw.WriteLine("    COL = 1")
        sw.WriteLine("    NAME = " + Step_Name)
        sw.WriteLine("}")

        Dim cnt As Integer = 0
        Dim IsAD = 0
        Dim IsDoc = 0
        Dim Layer_name As String
        ' layercnt advances in the same order and under the same conditions as in LayerAttrOut, so
        ' the ROW values and the .eda_layers numbers agree.
        Dim layercnt As Integer = 1

        If CompCB.Checked = True And CompPln < 2 Then
            '部品レイヤ出力
            sw.WriteLine("LAYER {")
            sw.WriteLine("    ROW=" + CStr(layercnt))
            sw.WriteLine("    CONTEXT=BOARD")
            sw.WriteLine("    TYPE=COMPONENT")
            sw.WriteLine("    NAME=COMP_+_TOP")
            sw.WriteLine("    POLARITY=POSITIVE")
            sw.WriteLine("}")
            layercnt += 1
        End If

        If LayerCB.Checked = True Then
            For i = 1 To LayerData(0).Flg
                If LayerData(i).Flg > 0 Then
                    If LayerData(i).Attr < 5 Then 'Document,Rout対象外

                        sw.WriteLine("LAYER {")
                        Layer_name = "    ROW=" + CStr(layercnt)
                        sw.WriteLine(Layer_name)
                        Layer_name = "    CONTEXT="
                        Layer_name = Layer_name + "BOARD"
                        sw.WriteLine(Layer_name)
                        Layer_name = "    TYPE=" + GetAttrStr(LayerData(i).Attr)
                        sw.WriteLine(Layer_name)
                        Layer_name = "    NAME=" + LayerData(i).Name
                        sw.WriteLine(Layer_name)
                        Layer_name = "    POLARITY="
                        ' Poj = 1 gives POSITIVE polarity. Any other value gives NEGATIVE.
                        If LayerData(i).Poj = 1 Then
                            Layer_name = Layer_name + "POSITIVE"
                        Else
                            Layer_name = Layer_name + "NEGATIVE"
                        End If
                        sw.WriteLine(Layer_name)

                        sw.WriteLine("}")
                        ' Signal and power-ground layer names are stored in thr in matrix order,
                        ' starting at index 0. Drill and rout layers later refer to them by their
                        ' 1-based position. A 51st such layer makes cnt = 51 and aborts with -1.
                        If LayerData(i).Attr = 0 Or LayerData(i).Attr = 1 Then
                            thr(cnt) = LayerData(i).Name
                            cnt = cnt + 1
                            If cnt > 50 Then
                                GoTo ErrorHandler
                            End If
                        End If
                        layercnt += 1
                    ElseIf LayerData(i).Attr = 5 Then
                        IsAD = 1
                    Else
                        IsDoc = 1
                    End If
                End If
            Next i
        End If
        If CompCB.Checked = True And (CompPln Mod 2) = 0 Then
            '部品レイヤ出力
            sw.WriteLine("LAYER {")
            Layer_name = "    ROW=" + CStr(layercnt)
            sw.WriteLine(Layer_name)
            sw.WriteLine("    CONTEXT=BOARD")
            sw.WriteLine("    TYPE=COMPONENT")
            sw.WriteLine("    NAME=COMP_+_BOT")
            sw.WriteLine("    POLARITY=POSITIVE")
            sw.WriteLine("}")
            layercnt += 1
        End If

        If DrillCB.Checked = True Then
            ' Drill layers always come after the bottom component layer. Their start and end
            ' layers are resolved through thr.
            For i = 1 To DrillData(0).Flg
                If DrillData(i).Flg > 0 Then
                    '***ドリルレイヤ出力
                    sw.WriteLine("LAYER {")
                    Layer_name = "    ROW=" + CStr(layercnt)
                    sw.WriteLine(Layer_name)
                    sw.WriteLine("    CONTEXT=BOARD")
                    sw.WriteLine("    TYPE=DRILL")
                    Layer_name = "    NAME=" + DrillData(i).Name
                    sw.WriteLine(Layer_name)
                    sw.WriteLine("    POLARITY=POSITIVE")
                    Layer_name = "    START_NAME="
                    ' DrillData(i).thr(0) and thr(1) are 1-based positions in the signal/power
                    ' list, so 1 is subtracted. For example, if thr holds top, in2 and bottom, the
                    ' values 1 and 3 give START_NAME=top and END_NAME=bottom.
                    Layer_name = Layer_name + thr(DrillData(i).thr(0) - 1)
                    sw.WriteLine(Layer_name)
                    Layer_name = "    END_NAME="
                    Layer_name = Layer_name + thr(DrillData(i).thr(1) - 1)
                    sw.WriteLine(Layer_name)
                    sw.WriteLine("}")
                    layercnt += 1
                End If
            Next i
        End If

        If IsAD > 0 Then
            For i = 1 To LayerData(0).Flg
                If LayerData(i).Flg > 0 Then
                    If LayerData(i).Attr = 5 Then 'Rout
                        sw.WriteLine("LAYER {")
                        Layer_name = "    ROW=" + CStr(layercnt)
                        sw.WriteLine(Layer_name)
                        Layer_name = "    CONTEXT="
                        Layer_name = Layer_name + "BOARD"
                        sw.WriteLine(Layer_name)
                        Layer_name = "    TYPE=" + GetAttrStr(LayerData(i).Attr)
                        sw.WriteLine(Layer_name)
                        Layer_name = "    NAME=" + LayerData(i).Name
                        sw.WriteLine(Layer_name)
                        Layer_name = "    POLARITY="
                        If LayerData(i).Poj = 1 Then
                            Layer_name = Layer_name + "POSITIVE"
                        Else
                            Layer_name = Layer_name + "NEGATIVE"
                        End If
                        sw.WriteLine(Layer_name)
                        ' Rout span ends also index thr from 1. A value of 0 or less writes an
                        ' empty START_NAME or END_NAME instead of looking up thr.
                        If LayerData(i).RTSE(0) > 0 Then
                            Layer_name = "    START_NAME=" + thr(LayerData(i).RTSE(0) - 1)
                            sw.WriteLine(Layer_name)
                        Else
                            Layer_name = "    START_NAME="
                            sw.WriteLine(Layer_name)
                        End If
                        If LayerData(i).RTSE(1) > 0 Then
                            Layer_name = "    END_NAME=" + thr(LayerData(i).RTSE(1) - 1)
                            sw.WriteLine(Layer_name)
                        Else
                            Layer_name = "    END_NAME="
                            sw.WriteLine(Layer_name)
                        End If
                        sw.WriteLine("}")
                        layercnt += 1
                    End If
                End If
            Next i
        End If

        If IsDoc > 0 Then
            For i = 1 To LayerData(0).Flg
                If LayerData(i).Flg > 0 Then
                    If LayerData(i).Attr = 6 Then 'Document
                        sw.WriteLine("LAYER {")
                        Layer_name = "    ROW=" + CStr(layercnt)
                        sw.WriteLine(Layer_name)
                        ' Document layers use CONTEXT=MISC and are always positive, unlike the
                        ' other layers, which use BOARD.
                        sw.WriteLine("    CONTEXT=MISC")
                        sw.WriteLine("    TYPE=DOCUMENT")
                        Layer_name = "    NAME=" + LayerData(i).Name
                        sw.WriteLine(Layer_name)
                        sw.WriteLine("    POLARITY=POSITIVE")
                        sw.WriteLine("}")
                        layercnt += 1
                    End If
                End If
            Next i
        End If


        ' The writer is closed only on the success path. The error handler closes it if a failure
        ' happens first.
        sw.Flush()
        sw.Close()
        Return (0)

ErrorHandler:
        If sw IsNot Nothing Then
            sw.Flush()
            sw.Close()
        End If
        Return (-1)
    End Function

    '***********************************************
    '* その他のリスト生成(ODB++ VERSION 8)            *
    '***********************************************
    Private Sub MiscOut()
        Dim SaveName As String
        Dim wfn As System.IO.FileInfo
        Dim sw As System.IO.StreamWriter

        'miscフォルダにattrlistの出力
        SaveName = Pdct_Dir + "\misc\attrlist"
        ' Writes three files under misc: attrlist, last_save and info. Each one is deleted and
        ' recreated, and the writer is closed before the next file opens.
        If System.IO.File.Exists(SaveName) = True Then
            '旧ファイルを削除
            System.IO.File.Delete(SaveName)
        End If
        wfn = New System.IO.FileInfo(SaveName)
        sw = wfn.CreateText() 'CreateTextはStreamWriterのオブジェクトを生成する

        'UNITS
        If VersNo = 8 Then
            ' A UNITS line is written only for version 8. Version 7 attrlist files have no units
            ' line.
            If Unit = 0 Then
                sw.WriteLine("UNITS = INCH")
            Else
                sw.WriteLine("UNITS = MM")
            End If
        End If

        'COMMENT
        SaveName = ".comment = This data was made by PELRANO-One Version " + Global_Data_MODULE.Version_No
        sw.WriteLine(SaveName)
        'BOARD_THICKNESS
        If Unit = 0 Or VersNo = 7 Then
            SaveName = ".board_thickness = 0.063"
        Else
            SaveName = ".board_thickness = 1.6"
        End If
        sw.WriteLine(SaveName)

        'flush と close で書き込みバッファを空にする
        sw.Flush()
        sw.Close()

        'last_saveファイル作成
        SaveName = Pdct_Dir + "\misc\last_save"
        If System.IO.File.Exists(SaveName) = True Then
            '旧ファイルを削除
            System.IO.File.Delete(SaveName)
        End If
        wfn = New System.IO.FileInfo(SaveName)
        sw = wfn.CreateText() 'CreateTextはStreamWriterのオブジェクトを生成する
        ' The timestamp is built from Now formatted as a general date. The date fields split on
        ' "/" and the time fields split on ":" are joined with a "." between them, so "Y/M/D
        ' h:m:s" becomes "YMD.hms". The result depends on the current culture's date layout.
        SaveName = FormatDateTime(Now, Microsoft.VisualBasic.DateFormat.GeneralDate)
        Dim workstr As String = StrSep(SaveName, " ", 1)
        Dim workstr2 As String = StrSep(workstr, "/", 1) + StrSep(workstr, "/", 2) + StrSep(workstr, "/", 3)
        Dim workstr3 As String = StrSep(SaveName, " ", 2)
        Dim WorkName As String = workstr2 + "." + StrSep(workstr3, ":", 1) + StrSep(workstr3, ":", 2) + StrSep(workstr3, ":", 3)
        sw.WriteLine(WorkName)

        'flush と close で書き込みバッファを空にする
        sw.Flush()
        sw.Close()

        'infoファイル作成
        SaveName = Pdct_Dir + "\misc\info"
        If System.IO.File.Exists(SaveName) = True Then
            '旧ファイルを削除
            System.IO.File.Delete(SaveName)
        End If
        wfn = New System.IO.FileInfo(SaveName)
        sw = wfn.CreateText() 'CreateTextはStreamWriterのオブジェクトを生成する

        'UNITS&JOB_NAME
        If VersNo = 8 Then
            ' For version 8, info always says UNITS=MM, whatever the Unit setting. Version 7
            ' writes JOB_NAME instead of PRODUCT_MODEL_NAME.
            sw.WriteLine("UNITS=MM")
            sw.WriteLine("PRODUCT_MODEL_NAME=" + Pdct_Name)
            sw.WriteLine("ODB_VERSION_MAJOR=8")
            sw.WriteLine("ODB_VERSION_MINOR=0")
        Else
            sw.WriteLine("JOB_NAME=" + Pdct_Name)
            sw.WriteLine("ODB_VERSION_MAJOR=7")
            sw.WriteLine("ODB_VERSION_MINOR=0")
        End If
        sw.WriteLine("ODB_SOURCE=PELRANO DB")

        ' The timestamp is rebuilt from a fresh Now, so it can differ by a second from the one in
        ' last_save. CREATION_DATE and SAVE_DATE share this one value.
        SaveName = FormatDateTime(Now, Microsoft.VisualBasic.DateFormat.GeneralDate)
        workstr = StrSep(SaveName, " ", 1)
        workstr2 = StrSep(workstr, "/", 1) + StrSep(workstr, "/", 2) + StrSep(workstr, "/", 3)
        workstr3 = StrSep(SaveName, " ", 2)
        WorkName = workstr2 + "." + StrSep(workstr3, ":", 1) + StrSep(workstr3, ":", 2) + StrSep(workstr3, ":", 3)
        sw.WriteLine("CREATION_DATE=" + WorkName)
        sw.WriteLine("SAVE_DATE=" + WorkName)

        'JOB_VERSION
        sw.WriteLine("SAVE_APP=PELRANO One" + Global_Data_MODULE.Version_No)


        'flush と close で書き込みバッファを空にする
        sw.Flush()
        sw.Close()

    End Sub

    '***********************************************
    '* STEPディレクトリにstephdr生成                      *
    '***********************************************
    Private Sub StphdrOut()
        Dim SaveName As String
        Dim wfn As System.IO.FileInfo
        Dim sw As System.IO.StreamWriter

        ' The step header places both the datum and the origin at 0,0 in every case.
        SaveName = Step_Dir + "\stephdr"
        If System.IO.File.Exists(SaveName) = True Then
            '旧ファイルを削除
            System.IO.File.Delete(SaveName)
        End If
        wfn = New System.IO.FileInfo(SaveName)
        sw = wfn.CreateText() 'CreateTextはStreamWriterのオブジェクトを生成する

        sw.WriteLine("X_DATUM=0")
        sw.WriteLine("Y_DATUM=0")
        sw.WriteLine("X_ORIGIN=0")
        sw.WriteLine("Y_ORIGIN=0")

        'flush と close で書き込みバッファを空にする
        sw.Flush()
        sw.Close()
    End Sub

    ''' <summary>
    ''' Writes the step profile as a single closed rectangular outline. It is built in memory as
    ''' lines and written in one call through FileUtility.ReportWriter.
    ''' </summary>
    Private Function ProfileOut() As Integer
        Dim i As Short
        Dim cnt As Short
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim WriteData As New ArrayList
        Dim OutData As New ArrayList
        Dim SaveName As String
        WriteData.Clear()

        '*** profileデータを生成 ***
        SaveName = Step_Dir + "\profile"
        If System.IO.File.Exists(SaveName) = True Then
            '旧ファイルを削除
            System.IO.File.Delete(SaveName)
        End If

        WriteData.Add("#")
        WriteData.Add("#Units")
        WriteData.Add("#")
        Dim wstr As String
        ' Version 7 uses the short "U " keyword and version 8 uses "UNITS=". The unit word comes
        ' from Unit in both cases.
        If VersNo = 7 Then
            wstr = "U "
        Else
            wstr = "UNITS="
        End If


        If Unit = 0 Then
            wstr = wstr + "INCH"
        Else
            wstr = wstr + "MM"
        End If
        WriteData.Add(wstr)
        WriteData.Add("")

        WriteData.Add("#")
        WriteData.Add("#Layer features")
        WriteData.Add("#")

        'outline
        For i = 1 To 255
            ' The first TF_IX entry (indexes 1 to 255) with flg > 0 supplies the rectangle's
            ' corners. If none is set, all four coordinates stay 0 and the outline collapses to a
            ' point.
            If TF_IX(i).flg > 0 Then
                x1 = TF_IX(i).x1
                y1 = TF_IX(i).y1
                x2 = TF_IX(i).x2
                y2 = TF_IX(i).y2
                Exit For
            End If
        Next
        WriteData.Add("S P 0")

        wstr = ""
        ' XY_Cnv formats each corner into wstr. The contour starts at (x1,y1) marked as an island
        ' (I), passes through (x1,y2), (x2,y2) and (x2,y1), and returns to the start so the
        ' polygon is closed.
        XY_Cnv(x1, y1, wstr)
        WriteData.Add("OB " + wstr + " I")
        XY_Cnv(x1, y2, wstr)
        WriteData.Add("OS " + wstr)
        XY_Cnv(x2, y2, wstr)
        WriteData.Add("OS " + wstr)
        XY_Cnv(x2, y1, wstr)
        WriteData.Add("OS " + wstr)
        XY_Cnv(x1, y1, wstr)
        WriteData.Add("OS " + wstr)
        WriteData.Add("OE")

        WriteData.Add("SE")

        FileUtility.ReportWriter(SaveName, WriteData)

        Return (cnt - 1)

    End Function
    Private Sub EdaOut()
        '*** edaデータを生成 ***
        Dim SaveName As String
        Dim WriteData As New ArrayList
        Dim SaveUnits As Short

        ' Version 7 eda data is always written with Unit forced to 0, and the saved value is put
        ' back after the file is written. Helpers that read Unit during this time see 0.
        If VersNo = 7 Then
            SaveUnits = Unit
            Unit = 0
        End If

        WriteData.Clear()
        EdaHeadPut(WriteData)
        ' The progress bar grows by fixed amounts per section: 100 for the header, 100 for layers,
        ' 800 for nets and 2000 for packages. That totals 3000 when every section is enabled.
        Progress.Value += 100

       
        If LayerFlg Then
            EdaLayerPut(WriteData)
            Progress.Value += 100
        End If

        If NetFlg Then
            EdaNetPut(WriteData)
            Progress.Value += 800
        End If

        If CompFlg Then
            ' The sections must be added in this order (header, layer list, nets, packages),
            ' because all of them go into one ArrayList that is written as the single eda\data
            ' file.
            EdaPkgOut(WriteData, CmpStr, CmpSCnt)
            Progress.Value += 2000
        End If

        SaveName = Step_Dir + "\eda\data"

        FileUtility.ReportWriter(SaveName, WriteData)

        If VersNo = 7 Then Unit = SaveUnits

    End Sub
    '-------------------------------------------------------------------------------
    '   機能        ： edaファイル HEADER 部の出力部分
    '   変更        ： 2013/08/30
    '-------------------------------------------------------------------------------
    Private Sub EdaHeadPut(ByRef PutData As ArrayList)
        ' Adds the HDR line. A UNITS line follows only for version 8, so version 7 eda data
        ' carries no units line here.
        PutData.Add("#")
        PutData.Add("HDR PELRANO-One database")

        If VersNo = 8 Then
            If Unit = 0 Then
                PutData.Add("UNITS=INCH")
            Else
                PutData.Add("UNITS=MM")
            End If
        End If

    End Sub
    '-------------------------------------------------------------------------------
    '   機能        ： レイヤデータの出力
    '   変更        ： 2013/09/09
    '-------------------------------------------------------------------------------
    Private Sub EdaLayerPut(ByRef PutData As ArrayList)
        PutData.Add("#")
        Dim wstr As String = "LYR"
        Dim Cnt As Integer
        ' Writes all LayerList names on one LYR line, separated by spaces, in index order. For
        ' example, a list of top and bot gives "LYR top bot".
        For Cnt = 0 To LayerList.Count - 1
            wstr &= " " & LayerList(Cnt)
        Next
        PutData.Add(wstr)
    End Sub
End Class
