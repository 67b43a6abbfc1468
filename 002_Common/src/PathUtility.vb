Imports System
Imports System.IO
Public Module PathUtility
    Private Function ED_NAME() As String
        Dim NATe As String
        NATe = My.Application.Info.DirectoryPath
        ' Always ends with a backslash so it joins as a folder.
        NATe = GetDirectoryName(NATe) + "\"
        Return NATe
    End Function

    Private _PCB_DIR As String

    Public Property PCB_DIR() As String
        Get
            Return _PCB_DIR
        End Get
        Set(ByVal Value As String)
            _PCB_DIR = Value
        End Set
    End Property

    ''' <summary>
    ''' Module fields initialize in declaration order, so AppPath and MyDocuments must stay above
    ''' PUB_PATH and every folder built from it.
    ''' </summary>
    Private ReadOnly AppPath As String = "\Cynotia\" + ED_NAME()
    Public ReadOnly MyDocuments As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

    'Windows7のVirtualStoreの対応用です
    Public ReadOnly EXE_DIR As String = My.Application.Info.DirectoryPath + "\"
    ''' <summary>
    ''' Every folder path ends with a backslash so file names can be appended directly.
    ''' </summary>
    Public ReadOnly PUB_PATH As String = MyDocuments + AppPath

    '標準フォルダ設定
    Public ReadOnly FREE_DIR As String = PUB_PATH
    Public ReadOnly SYS_DIR As String = PUB_PATH + "SYS\"
    Public ReadOnly PUT_DIR As String = PUB_PATH + "PUT\"
    Public ReadOnly TEMP_DIR As String = PUB_PATH + "TEMP\"
    Public ReadOnly PARA_DIR As String = PUB_PATH + "PARA\"
    Public ReadOnly GBR_DIR As String = PUB_PATH + "GBR\"
    Public ReadOnly NET_DIR As String = PUB_PATH + "NET\"
    Public ReadOnly COMP_DIR As String = PUB_PATH + "COMP\"
    Public ReadOnly POST_DIR As String = PUB_PATH + "POST\"
    Public ReadOnly LOG_DIR As String = PUB_PATH + "LOG\"
    Public ReadOnly SettingDir As String = PUB_PATH + "Settings\"
    Public ReadOnly DL_DIR As String = PUB_PATH + "DOWNLOAD\"

    '標準フォルダ設定

    Public ReadOnly PDF_DIR As String = EXE_DIR + "PDF\"
    Public ReadOnly ODB_DIR As String = PUB_PATH + "ODB\"
    Public ReadOnly CUT_DIR As String = SYS_DIR + "CUT\"
    Public ReadOnly MAIL_DIR As String = PUB_PATH + "MAIL\"
    Public ReadOnly INITV_DIR As String = PUB_PATH + "INITV\"
    Public ReadOnly CLP_DIR As String = PUB_PATH + "CLP\"

    Public ReadOnly BACK_DIR As String = PUT_DIR + "BACK\"
    Public ReadOnly PWS_DIR As String = PUT_DIR + "PWS\"
    Public ReadOnly DSN_DIR As String = PUT_DIR + "DSN\"
    Public ReadOnly HTML_DIR As String = PUT_DIR + "HTML\"
    Public ReadOnly DELETE_DIR As String = PUB_PATH + "DELETE\"

    ''' <summary>
    ''' Folders not listed here, such as ODB_DIR, CUT_DIR and BACK_DIR, are not created by this
    ''' call.
    ''' </summary>
    Public Sub DirectorySetting()
        FileUtility.CreateDirectory(FREE_DIR)
        FileUtility.CreateDirectory(SYS_DIR)
        FileUtility.CreateDirectory(PUT_DIR)
        FileUtility.CreateDirectory(TEMP_DIR)
        FileUtility.CreateDirectory(PARA_DIR)
        FileUtility.CreateDirectory(GBR_DIR)
        FileUtility.CreateDirectory(NET_DIR)
        FileUtility.CreateDirectory(COMP_DIR)
        FileUtility.CreateDirectory(POST_DIR)
        FileUtility.CreateDirectory(LOG_DIR)
        FileUtility.CreateDirectory(SettingDir)
        FileUtility.CreateDirectory(DL_DIR)
        FileUtility.CreateDirectory(PDF_DIR)
    End Sub
End Module
