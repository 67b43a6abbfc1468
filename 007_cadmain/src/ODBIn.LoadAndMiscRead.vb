' Handles this form's load and close and reads an ODB++ job's metadata. Closing saves the form's
' parameters to an ODI file beside the board file and keeps the InFld text in a file in the same
' folder. Loading clears the net, layer and drill tables and the controls, then picks the aperture
' that sets RinCode and RinW. PgsSGet moves the progress bar in steps scaled from earlier calls.
' MiscRead fills form fields from the job's info, attrlist and last_save files.
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.Extensions.BoardFile
Imports Common
Imports Common.DCAPT_MODULE
Imports Common.ReadWriteBoard

Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form


    Private Sub ODBIn_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Nothing is saved unless a board file name is set; the parameter file takes that name
        ' with its extension changed to ODI.
        If (FilePackage.FileLyoutModule.B_FILE_NAME.Length > 0) Then
            ParaWrite(FileUtility.ChangeExtention(FilePackage.FileLyoutModule.B_FILE_NAME, "ODI"))
            If InFld.Text.Length > 0 Then
                ' The folder text is written only when non-empty and replaces any earlier contents
                ' of the file.
                Dim path As String = FileUtility.GetFilePath(FilePackage.FileLyoutModule.B_FILE_NAME) & FLDNAMEFILE
                My.Computer.FileSystem.WriteAllText(path, InFld.Text, False)
            End If
        End If
    End Sub

    Private Sub ODBIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer, mode As Integer
        Dim DC_W As Single, DAL(5) As Single

        IsInitialize = True
        InitializeStrings()
        Dim RetCode As Short
        SetCharset(Me)
        IsChecked = False
        CotrolsInitialaize()
        FileUtility.CreateDirectory(PathUtility.ODB_DIR)

        NetCnt = 0
        PckCnt = 0
        NetMax = 0
        PckMax = 0
        StpBtn.Enabled = False
        ' Indices 0 to 50 inclusive, so 51 layer and 51 drill entries are reset.
        For i = 0 To 50
            LayerData(i).Init()
            DrillData(i).Init()
        Next
        LayerCnt = 0
        DrillCnt = 0

        BoardCB.Enabled = False
        BoardCB.Checked = False
        GaikeiSouNameCmb.Enabled = False   ''90.08.07  va	
        CompCB.Enabled = True
        CompCB.Checked = False
        CompPlnCmb.Enabled = True
        LayerCB.Enabled = False
        LayerCB.Checked = False
        RoutCB.Enabled = False
        RoutCB.Checked = False
        DrillCb.Enabled = False
        DrillCb.Checked = False
        ' Clears the six layer, drill and rout rows; the layer attribute is set to -1 rather than
        ' 0.
        For i = 0 To 5
            Set_Layer_CB(i, False)
            Set_Layer_Name(i, "")
            Set_Layer_Attr(i, -1)   ''90.07.19
            Set_Layer_Poj(i, 0)   ''90.07.19
            Set_SouName(i, "")   ''90.08.07  va	
            Set_DLayer_CB(i, False)
            Set_DLayerName(i, "")
            Set_RLayer_CB(i, False)
            Set_RLayerName(i, "")
            Set_Rout(i, "")   ''90.08.07  va	
            Set_RSouName(i, "")   ''90.08.07  va	
        Next
        ParamOnOff(False)
        PdctName.Text = ""
        StepCmb.Items.Clear()
        StepCmb.Items.Add("未設定")
        PhlCnt.Text = ""
        Pdct_Name = ""
        PCnt = 0
        StepCmb.Text = ""
        SelectStep = ""
        windex = -1
        windex2 = -1
        If FilePackage.FileLyoutModule.B_FILE_NAME.Length > 0 Then
            ' MENU_code is saved before the simulated menu click and put back after it, so the
            ' click leaves it as it was.
            RetCode = FilePackage.FileLyoutModule.MENU_code
            MIRACLE_1.a1_Click(MIRACLE_1._a1_89, New System.EventArgs())
            FilePackage.FileLyoutModule.MENU_code = RetCode
        End If
        ExecBtn.Enabled = False
        RinCode = 0
        mode = 0
        DC_W = 100
        ' Among apertures with typ 0, picks the smallest R(0) that is at most 0.001; with <=, a
        ' tie goes to the later entry. Example: R(0) values 0.0008 then 0.0005 leave DC_W = 0.0005
        ' and mode at the second index.
        For i = 1 To DC_TBL(0).cd
            If Not DC_TBL(i).typ = 0 Then Continue For
            If DC_TBL(i).R(0) <= 0.001 And DC_TBL(i).R(0) <= DC_W Then
                DC_W = DC_TBL(i).R(0)
                mode = i
            End If
        Next
        ' With no such aperture, adds one with R(0) = 0.001 and takes its code from the entry
        ' DC_TBL_MAX() names; RinW 0.0005 is half that width, as in the other branch, where DC_W
        ' 0.0008 gives RinW 0.0004.
        If mode = 0 Then
            For i = 0 To 5
                DAL(i) = 0
            Next
            DAL(0) = 0.001
            DataSetLibrary.DataSet.ActiveBoardFile().Apt.AddNewDCode(0, 0, DAL)
            RinCode = DC_TBL(DC_TBL_MAX()).cd
            RinW = 0.0005
        Else
            RinCode = DC_TBL(mode).cd
            RinW = DC_W / 2
        End If
        MessageTxt.Text = UpgradeUtility.ResourcesGetString(9797)
    End Sub

    Private Function PgsSGet(ByVal flg As Short, ByVal size As Integer, Optional ByVal scale As Integer = 0) As Integer
        ' es and ev are Static, so a flg 0 call (es = scale / size) and a flg 1 call (ev = size)
        ' must come before any flg 2 step. Example: scale 100, size 4 gives es 25; ev 10; a step
        ' of size 2 adds 2 * 25 / 10 = 5 to PGsV.
        Static es As Single, et As Integer, ev As Integer
        On Error GoTo L0
        Dim PGv As Single
        If flg = 0 Then
            If size > 0 Then
                es = scale / size
            Else
                es = scale
            End If
        ElseIf flg = 1 Then
            ev = size
            et = 0
        ElseIf flg = 2 Then
            PGv = size * es / ev
            PGsV = PGsV + PGv
            Progress.Value = PGsV
            My.Application.DoEvents()
        Else
            Progress.Value = PGsV
            My.Application.DoEvents()
        End If
        Return (0)
L0:
        Return (-1)
    End Function

    Private Function MiscRead(ByVal FName As String) As Integer
        On Error GoTo L0
        ' Returns -1 when the job folder is missing; any error also returns -1 after releasing an
        ' open reader.
        If Not IO.Directory.Exists(FName) Then Return (-1)
        Dim FN As String
        Dim FPtr As IO.StreamReader
        Dim Rec As String, Tkn As String
        FN = FName & "\info"
        If IO.File.Exists(FN) Then
            FPtr = New IO.StreamReader(FN)
            Do Until FPtr.EndOfStream
                Rec = FPtr.ReadLine
                If Rec.Length Then
                    ' Keys match anywhere in the upper-cased line, and only the first matching
                    ' branch applies; the value is StrSep's field 2 split on "=". A later JOB_NAME
                    ' or PRODUCT_MODEL_NAME line overwrites an earlier one.
                    If InStr(UCase(Rec), "ODB_VERSION_MAJOR") > 0 Then
                        VersNo = CInt(StrSep(Rec, "=", 2))
                    ElseIf InStr(UCase(Rec), "JOB_NAME") > 0 Or InStr(UCase(Rec), "PRODUCT_MODEL_NAME") > 0 Then
                        Pdct_Name = StrSep(Rec, "=", 2)
                    ElseIf InStr(UCase(Rec), "CREATION_DATE") > 0 Then
                        CreateDate = StrSep(Rec, "=", 2)
                    ElseIf InStr(UCase(Rec), "SAVE_DATE") > 0 Then
                        SaveDate = StrSep(Rec, "=", 2)
                    ElseIf InStr(UCase(Rec), "SAVE_APP") > 0 Then
                        AppName = StrSep(Rec, "=", 2)
                    End If
                End If
            Loop
            FPtr.Close()
            FPtr.Dispose()
        End If

        ' Unit becomes 1 only for an MM UNITS line when VersNo from the info file is 8, so info
        ' must be read first.
        Unit = 0 'ral
        FN = FName & "\attrlist"
        If IO.File.Exists(FN) Then
            FPtr = New IO.StreamReader(FN)
            Do Until FPtr.EndOfStream
                Rec = FPtr.ReadLine
                If Rec.Length Then
                    If VersNo = 8 Then
                        If InStr(UCase(Rec), "UNITS") > 0 Then
                            Tkn = StrSep(Rec, "=", 2)
                            If UCase(Tkn) = "MM" Then
                                Unit = 1
                            End If
                        End If
                    End If
                    If InStr(UCase(Rec), "COMMENT") > 0 Then
                        Comment = StrSep(Rec, "=", 2)
                    End If
                End If
            Loop
            FPtr.Close()
            FPtr.Dispose()
        End If

        FN = FName & "\last_save"
        If IO.File.Exists(FN) Then
            FPtr = New IO.StreamReader(FN)
            Do Until FPtr.EndOfStream
                Rec = FPtr.ReadLine
                ' Only the first non-empty line is kept.
                If Rec.Length Then
                    LastSaveDate = Rec
                    Exit Do
                End If
            Loop
            FPtr.Close()
            FPtr.Dispose()
        End If

        Return (0)
L0:
        If FPtr IsNot Nothing Then FPtr.Dispose()
        Return (-1)
    End Function


End Class
