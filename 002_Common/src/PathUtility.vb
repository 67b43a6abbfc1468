' Builds the folder paths the program uses from two roots, each ending with the platform
' separator: the program's own folder (EXE_DIR) and a per-user folder under My Documents
' (PUB_PATH). The paths are read-only module fields, fixed when the module is first used, so
' DirectorySetting only has to create them on disk. Field initializers run in the order written,
' so a path must be declared below any path it is built from. A field read before its initializer
' is still Nothing and would concatenate as empty text.
Imports System
Imports System.IO
Public Module PathUtility
    ' The platform's separator ("\" on Windows): image files are opened by paths that MONO_IOMAP does not map.
    Private ReadOnly Sep As String = IO.Path.DirectorySeparatorChar
    Private Function ED_NAME() As String
        Dim NATe As String
        NATe = My.Application.Info.DirectoryPath
        ' Always ends with the separator so it joins as a folder.
        NATe = GetDirectoryName(NATe) + Sep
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
    ''' AppPath starts with a separator because Environment.GetFolderPath returns MyDocuments
    ''' without a trailing one. It ends with ED_NAME's separator, so PUB_PATH is ready to take
    ''' folder names.
    ''' </summary>
    Private ReadOnly AppPath As String = Sep + "Cynotia" + Sep + ED_NAME()
    Public ReadOnly MyDocuments As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

    'Windows7のVirtualStoreの対応用です
    Public ReadOnly EXE_DIR As String = My.Application.Info.DirectoryPath + Sep
    ''' <summary>
    ''' Every folder path ends with the separator so file names can be appended directly.
    ''' </summary>
    Public ReadOnly PUB_PATH As String = MyDocuments + AppPath

    '標準フォルダ設定
    Public ReadOnly FREE_DIR As String = PUB_PATH
    Public ReadOnly SYS_DIR As String = PUB_PATH + "SYS" + Sep
    Public ReadOnly PUT_DIR As String = PUB_PATH + "PUT" + Sep
    Public ReadOnly TEMP_DIR As String = PUB_PATH + "TEMP" + Sep
    Public ReadOnly PARA_DIR As String = PUB_PATH + "PARA" + Sep
    Public ReadOnly GBR_DIR As String = PUB_PATH + "GBR" + Sep
    Public ReadOnly NET_DIR As String = PUB_PATH + "NET" + Sep
    Public ReadOnly COMP_DIR As String = PUB_PATH + "COMP" + Sep
    Public ReadOnly POST_DIR As String = PUB_PATH + "POST" + Sep
    Public ReadOnly LOG_DIR As String = PUB_PATH + "LOG" + Sep
    Public ReadOnly SettingDir As String = PUB_PATH + "Settings" + Sep
    Public ReadOnly DL_DIR As String = PUB_PATH + "DOWNLOAD" + Sep

    '標準フォルダ設定

    Public ReadOnly PDF_DIR As String = EXE_DIR + "PDF" + Sep
    Public ReadOnly ODB_DIR As String = PUB_PATH + "ODB" + Sep
    ''' <summary>
    ''' CUT_DIR nests in SYS_DIR and the BACK to HTML folders nest in PUT_DIR, so each parent must
    ''' be declared, and created on disk, first.
    ''' </summary>
    Public ReadOnly CUT_DIR As String = SYS_DIR + "CUT" + Sep
    Public ReadOnly MAIL_DIR As String = PUB_PATH + "MAIL" + Sep
    Public ReadOnly INITV_DIR As String = PUB_PATH + "INITV" + Sep
    Public ReadOnly CLP_DIR As String = PUB_PATH + "CLP" + Sep

    Public ReadOnly BACK_DIR As String = PUT_DIR + "BACK" + Sep
    Public ReadOnly PWS_DIR As String = PUT_DIR + "PWS" + Sep
    Public ReadOnly DSN_DIR As String = PUT_DIR + "DSN" + Sep
    Public ReadOnly HTML_DIR As String = PUT_DIR + "HTML" + Sep
    Public ReadOnly DELETE_DIR As String = PUB_PATH + "DELETE" + Sep

    Public Sub DirectorySetting()
        ' Creates the first twelve folders plus PDF_DIR; ODB_DIR, CUT_DIR, MAIL_DIR, INITV_DIR,
        ' CLP_DIR, the PUT_DIR subfolders and DELETE_DIR are not created here. FREE_DIR is
        ' PUB_PATH itself, so it comes first as the parent of the rest.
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
