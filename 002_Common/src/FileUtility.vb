' Collects Windows file-system helpers used across the program: path checks and conversions, copy,
' delete and folder maintenance built on System.IO and My.Computer.FileSystem, text report files
' in code page 932, and fixed-record binary I/O. Many helpers check existence first and return
' quietly or with a flag value instead of raising, and several trim a trailing backslash before
' use. Text reports go through ReportOut, which each ReportWriter call opens, fills and closes.
' Binary records are read and written through FileAccessor, through the Load and Save methods of
' record structures, or at a fixed 80-byte stride by TFDTBinaryAccessor and BinaryAccessor.
Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Security.Permissions
Imports System.Runtime.InteropServices

Public Module FileUtility

    ''' <summary>
    ''' This Windows shell call reports whether the current user is in the Administrators group.
    ''' GetDirectoryAccess uses it to skip its system-folder checks for administrators.
    ''' </summary>
    Public Declare Function IsUserAnAdmin Lib "shell32.dll" Alias "IsUserAnAdmin" () As Boolean

    ''' <summary>
    ''' Code page 932 is used by ReportOut for writing and by ReportOneReader and ReportALReader for
    ''' reading, so report files round-trip only with this encoding.
    ''' </summary>
    Public ReadOnly Encode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

#Region "ファイルパス用文字列"
    ''' <summary>
    ''' Returns the offending character as a one-character string, or Nothing when name is Nothing
    ''' or has no bad character. The chk characters join the platform's invalid file-name characters
    ''' and the list is sorted, so the lowest character code wins rather than the first position: in
    ''' "a|b&lt;" both characters are invalid and "&lt;" is returned.
    ''' </summary>
    Public Function IsValidFileName(ByVal name As String, ByVal ParamArray chk() As Char) As String
        If name Is Nothing Then Return Nothing

        Dim IncorrectChars As New ArrayList
        IncorrectChars.AddRange(Path.GetInvalidFileNameChars)
        IncorrectChars.AddRange(chk)
        IncorrectChars.Sort()
        For Each c As Char In IncorrectChars
            If InStr(name, c) > 0 Then Return c
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Works like IsValidFileName but checks against the invalid path characters, so the separator
    ''' "\" passes. FileDelete relies on it to reject a bad path before touching the disk.
    ''' </summary>
    Public Function IsValidPathName(ByVal name As String, ByVal ParamArray chk() As Char) As String
        If name Is Nothing Then Return Nothing

        Dim IncorrectChars As New ArrayList
        IncorrectChars.AddRange(Path.GetInvalidPathChars)
        IncorrectChars.AddRange(chk)
        IncorrectChars.Sort()
        For Each c As Char In IncorrectChars
            If InStr(name, c) > 0 Then Return c
        Next
        Return Nothing
    End Function
#End Region


#Region "ファイルパス比較"
    ''' <summary>
    ''' 2つのファイルパスを比較し、同一か否か返す。
    ''' </summary>
    ''' <param name="Path1"></param>
    ''' <param name="Path2"></param>
    ''' <remarks></remarks>
    Public Function FilePathCompare(ByVal Path1 As String, ByVal Path2 As String) As Boolean

        ' FullName resolves relative parts against the current directory, so "a.txt" and ".\a.txt"
        ' compare equal. Neither file needs to exist.
        Path1 = (New FileInfo(Path1)).FullName
        Path2 = (New FileInfo(Path2)).FullName

        ' StrComp follows the project's Option Compare setting. Under the default binary
        ' comparison, paths that differ only in letter case are reported as different.
        If StrComp(Path1, Path2) = 0 Then
            Return True
        Else
            Return False
        End If

    End Function
#End Region


#Region "ディレクトリ&ファイル操作"

    ''' <summary>ファイルコピー</summary>
    ''' <param name="Source">コピー元ファイル名</param>
    ''' <param name="Target">コピー先ファイル名</param>
    ''' <param name="OverWrite">上書き指示フラグ</param>
    Public Sub CopyFile(ByVal Source As String, ByVal Target As String, Optional ByVal OverWrite As Boolean = False)
        ' A missing source returns quietly instead of raising. With OverWrite False, an existing
        ' Target makes the copy raise.
        If GetFileExists(Source) = False Then Exit Sub
        My.Computer.FileSystem.CopyFile(Source, Target, OverWrite)
    End Sub

    ''' <summary> ディレクトリをコピー</summary>
    ''' <param name="Source">コピー元のディレクトリ</param>
    ''' <param name="Target">コピー先のディレクトリ</param>
    ''' <param name="OverWrite">上書き指示フラグ</param>
    Public Sub CopyDirectory(ByVal Source As String, ByVal Target As String, Optional ByVal OverWrite As Boolean = False)
        ' A missing source folder returns quietly. With OverWrite True, files of the same name in
        ' an existing target are replaced.
        If GetDirectoryExists(Source) = False Then Exit Sub
        My.Computer.FileSystem.CopyDirectory(Source, Target, OverWrite)
    End Sub

    ''' <summary>ディレクトリをクリア（ファイルのみ）</summary>
    ''' <param name="Path">クリアするディレクトリ</param>
    Public Sub DirectoryClear(ByVal Path As String, Optional ByVal Wild As String = "*.*")
        ' The trailing backslash is removed before the existence check and DirectoryInfo, so
        ' "C:\d\" and "C:\d" behave alike.
        Path = Path.TrimEnd("\")

        If GetDirectoryExists(Path) = False Then Exit Sub

        Dim Dir As New DirectoryInfo(Path)

        ' Only files directly in the folder that match Wild are deleted; subfolders and their
        ' files stay. A file that cannot be deleted, such as a read-only one, raises and stops the
        ' loop.
        For Each f As FileInfo In Dir.GetFiles(Wild)
            f.Delete()
        Next
    End Sub

    ''' <summary>ディレクトリを完全にクリア（サブディレクトリも）</summary>
    ''' <param name="Path">クリアするディレクトリ</param>
    Public Sub DirectoryAllClear(ByVal Path As String)
        Path = Path.TrimEnd("\")
        If GetDirectoryExists(Path) = False Then Exit Sub

        Dim Dir As New DirectoryInfo(Path)

        ' The whole tree is removed and then a folder of the same path is recreated, so on success
        ' the path exists and is empty.
        Dir.Delete(True)
        CreateDirectory(Path)
    End Sub

    Public Function InnerFiles(ByVal Path As String, Optional ByVal Wild As String = "*.*") As FileInfo()
        Path = Path.TrimEnd("\")
        ' There is no existence check here, so a missing folder raises from GetFiles instead of
        ' giving an empty array.
        Return My.Computer.FileSystem.GetDirectoryInfo(Path).GetFiles(Wild)
    End Function

    Public Function InnerDirectory(ByVal Path As String, Optional ByVal Wild As String = "*") As DirectoryInfo()
        Path = Path.TrimEnd("\")
        ' Wild defaults to "*", so every immediate subfolder is returned; nested folders are not
        ' searched.
        Return My.Computer.FileSystem.GetDirectoryInfo(Path).GetDirectories(Wild)
    End Function

    ''' <summary>ファイル削除</summary>
    ''' <param name="File">削除するファイル</param>
    Public Sub FileDelete(ByVal File As String)
        ' In Visual Basic, comparing with Nothing is true for both a null and an empty string, so
        ' either one exits without error.
        If File = Nothing Then Exit Sub
        ' A path holding an invalid character also exits quietly, before it reaches FileInfo.
        If IsValidPathName(File) <> Nothing Then Exit Sub

        Dim FI As New FileInfo(File)

        If FI.Exists = False Then Exit Sub
        FI.Delete()
    End Sub


    ''' <summary>ファイル存在確認</summary>
    ''' <param name="File">存在を知りたいファイル名</param>
    ''' <returns>存在した時にtrue,存在しない時にfalse</returns>
    Public Function GetFileExists(ByVal File As String) As Boolean
        Return My.Computer.FileSystem.FileExists(File)
    End Function

    ''' <summary>ディレクトリ存在確認</summary>
    ''' <param name="Directory">存在を知りたいディレクトリ</param>
    ''' <returns>存在した時にtrue,存在しない時にfalse</returns>
    Public Function GetDirectoryExists(ByVal Directory As String) As Boolean
        Return My.Computer.FileSystem.DirectoryExists(Directory)
    End Function
    ''' <summary>
    ''' ディレクトリへのアクセス権を見る
    ''' </summary>
    ''' <param name="Directory">存在を知りたいディレクトリ</param>
    ''' <returns>あったときにtrue 無ければfalse</returns>
    ''' <remarks></remarks>
    Public Function GetDirectoryAccess(ByVal Directory As String) As Boolean
        ' This is a code-access demand for write access. When the demand throws, the directory is
        ' reported as not writable.
        Dim p As New FileIOPermission(FileIOPermissionAccess.Write, Directory)

        Try
            p.Demand()
        Catch ex As Exception
            Return False
        End Try

        ' Non-administrators are also refused fixed system folders. Like treats only "*" as a
        ' wildcard and both sides are upper-cased, so "c:\program files\x" matches the first
        ' pattern. The other patterns match only the exact folder: "C:\Windows" returns False, but
        ' "C:\Windows\Temp" falls through to True.
        If IsUserAnAdmin() = False Then

            If Directory.ToUpper Like "C:\Program Files*".ToUpper Then
                Return False
            ElseIf Directory.ToUpper Like "C:\Program Files (x86)".ToUpper Then
                Return False
            ElseIf Directory.ToUpper Like "C:\ProgramData".ToUpper Then
                Return False
            ElseIf Directory.ToUpper Like "C:\Windows".ToUpper Then
                Return False
            End If

        End If

        ' Reaching here means the demand passed and no system-folder rule matched. The directory's
        ' existence is not checked.
        Return True
    End Function


    ''' <summary>ファイルサイズ確認</summary>
    ''' <param name="File">サイズを知りたいファイル名</param>
    ''' <returns>実際のファイルサイズ</returns>
    Public Function GetFileSize(ByVal File As String, Optional ByVal Ret As Integer = -1) As Integer
        ' Length is a Long, and CInt raises an overflow for files larger than Integer.MaxValue
        ' bytes. A missing file returns Ret, which is -1 unless the caller passes another value.
        If GetFileExists(File) Then
            Return CInt(My.Computer.FileSystem.GetFileInfo(File).Length)
        Else
            Return Ret
        End If
    End Function
    ''' <summary>
    ''' レコード長を知る
    ''' </summary>
    ''' <param name="File">ファイル名</param>
    ''' <param name="Length">レコード長</param>
    ''' <returns>レコード数</returns>
    ''' <remarks></remarks>
    Public Function GetFileRecodes(ByVal File As String, ByVal Length As Integer) As Integer
        ' A missing file gives -1, distinct from 0 for a file shorter than one record. A Length of
        ' 0 makes the division below raise.
        If GetFileExists(File) = False Then Return -1

        ' The quotient is rounded down, so a partial trailing record is not counted. A 250-byte
        ' file with 80-byte records gives 3, and 280 bytes gives 3.
        Return GetFileSize(File) \ Length
    End Function

#End Region

#Region "ファイルのプロパティ"
    ''' <summary>ファイル属性を得る</summary>
    ''' <param name="File">対象ファイル</param>
    Public Property Attribute(ByVal File As String) As System.IO.FileAttributes
        Get
            ' Each access builds a fresh FileInfo, so the getter reads the current attributes and
            ' the setter writes straight to the file.
            Return My.Computer.FileSystem.GetFileInfo(File).Attributes
        End Get
        Set(ByVal value As System.IO.FileAttributes)
            My.Computer.FileSystem.GetFileInfo(File).Attributes = value
        End Set
    End Property
#End Region

#Region "ファイルパス作成"

    ''' <summary>拡張子を変更する</summary>
    ''' <param name="FileName">ファイル名</param>
    ''' <param name="Extention">拡張子</param>
    ''' <returns>新しいファイル名</returns>
    Public Function ChangeExtention(ByVal FileName As String, ByVal Extention As String) As String
        ' A dot is prefixed, so callers pass "csv" rather than ".csv":
        ' ChangeExtention("C:\d\a.txt", "csv") gives "C:\d\a.csv".
        Extention = "." & Extention
        Return Path.ChangeExtension(FileName, Extention)
    End Function
    ''' <summary>
    ''' Appends AddName to the bare name, rebuilds the path in the same folder, then swaps the
    ''' extension, which Path.ChangeExtension accepts with or without a leading dot. ("C:\d\a.txt",
    ''' "csv", "_x") gives "C:\d\a_x.csv".
    ''' </summary>
    Public Function ChangeExtention(ByVal FileName As String, ByVal Extention As String, ByVal AddName As String) As String
        Dim NoExtFileName As String = GetFileNameNoExt(FileName) & AddName
        NoExtFileName = Path.Combine(GetFilePathNY(FileName), NoExtFileName)
        Return Path.ChangeExtension(NoExtFileName, Extention)
    End Function
#End Region

#Region "ディレクトリ・ファイル作成"

    ''' <summary>ファイルを作成する</summary>
    ''' <param name="path">作成するファイル</param>
    ''' <returns>成功時にtrue,失敗時にfalse</returns>
    Public Function CreateFile(ByVal path As String) As Boolean
        '存在する時には作成失敗
        If GetFileExists(path) Then Return False

        'ファイルストリームを作成に実行
        Dim FS As New FileStream(path, FileMode.CreateNew)

        'ファイルストリームを閉じる
        FS.Close()

        ' Reaching here means the empty file was created. An existing file returns False, but a
        ' missing folder, or a file created between the check and CreateNew, raises instead.
        Return True
    End Function

    ''' <summary>ディレクトリを作成する</summary>
    ''' <param name="path">作成するディレクトリ</param>
    ''' <returns>成功時にtrue,失敗時にfalse</returns>
    ''' <remarks>すでに存在したときも成功とします</remarks>
    Public Function CreateDirectory(ByVal path As String) As Boolean
        ' DirectoryInfo.Create also creates missing parent folders, so a deep path is built in one
        ' call; any failure is turned into False.
        Dim dir As New DirectoryInfo(path)

        If dir.Exists Then Return True

        Try
            dir.Create()
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    Public Function ForceDirectory(ByVal Path As String) As Boolean
        Try
            ' There is no existence check, and an existing folder is not an error, so True can
            ' also mean the folder was already there.
            My.Computer.FileSystem.CreateDirectory(Path)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>ディレクトリを削除する</summary>
    ''' <param name="Path">削除するディレクトリ</param>
    Public Sub DeleteDirectory(ByVal Path As String)
        If GetDirectoryExists(Path) = False Then Exit Sub

        ' Removes the folder with all its files and subfolders. A missing folder returns quietly.
        My.Computer.FileSystem.DeleteDirectory(Path, FileIO.DeleteDirectoryOption.DeleteAllContents)
    End Sub

    Public Sub ForceRemoveDirectory(ByVal Path As String)
        Path = Path.TrimEnd("\")
        ' There is no existence check, and because of OnlyErrorDialogs a failure may show the
        ' system error dialog. DeletePermanently bypasses the Recycle Bin.
        My.Computer.FileSystem.DeleteDirectory(Path, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
    End Sub

    ''' <summary>ディレクトリを移動する</summary>
    ''' <param name="Dir1">移動元ディレクトリ</param>
    ''' <param name="Dir2">移動先ディレクトリ</param>
    Public Sub DirectoryMove(ByVal Dir1 As String, ByVal Dir2 As String)
        ' The third argument allows overwriting, so files with matching names in an existing Dir2
        ' are replaced.
        My.Computer.FileSystem.MoveDirectory(Dir1, Dir2, True)
    End Sub

    ''' <summary>ディレクトリをリネームする</summary>
    ''' <param name="Dir1">移動元ディレクトリ</param>
    ''' <param name="Dir2">移動先ディレクトリ</param>
    Public Sub DirectoryRename(ByVal Dir1 As String, ByVal Dir2 As String)
        ' RenameDirectory expects Dir2 to be a plain new name, not a path; a value that contains a
        ' folder part raises.
        My.Computer.FileSystem.RenameDirectory(Dir1, Dir2)
    End Sub
#End Region

#Region "パスからファイル名、ディレクトリを得る"
    ''' <summary>拡張子なしファイル名</summary>
    ''' <param name="FileName">拡張子付きファイル名</param>
    ''' <returns>拡張子なしのファイル名</returns>
    Public Function GetFileNameNoExt(ByVal FileName As String) As String
        Return Path.GetFileNameWithoutExtension(FileName)
    End Function

    Public Function GetFullPath(ByVal FileName As String) As String
        Return Path.GetFullPath(FileName)
    End Function

    ''' <summary>拡張子つきファイル名</summary>
    ''' <param name="FileName">パス付きファイル名</param>
    ''' <returns>パスの無いファイル名</returns>
    Public Function GetFileName(ByVal FileName As String) As String
        Return Path.GetFileName(FileName)
    End Function


    ''' <summary>ディレクトリ名を得る</summary>
    ''' <param name="FileName">ディレクトリのフルパス指定</param>
    ''' <returns>ディレクトリ名</returns>
    Public Function GetDirectoryName(ByVal FileName As String) As String
        Dim DirInfo As New DirectoryInfo(FileName)
        ' Name is the last segment of the path, so "C:\d\sub" gives "sub" and a file path gives
        ' its file name. The path need not exist.
        Return DirInfo.Name
    End Function

    ''' <summary>拡張子を得る</summary>
    ''' <param name="FileName">拡張子を調べるファイル名</param>
    ''' <returns>ファイルの拡張子</returns>
    Public Function GetFileExtention(ByVal FileName As String) As String
        ' The dot is stripped: "a.tar.gz" gives "gz", and a name with no extension gives an empty
        ' string.
        Return Path.GetExtension(FileName).TrimStart(".")
    End Function
    ''' <summary>パス部分を得る</summary>
    ''' <param name="Path">パスを調べるファイル名</param>
    ''' <returns>パス部分</returns>
    Public Function GetFilePath(ByVal Path As String) As String
        ' The result always ends in the separator the program's folders end with: "C:\d\a.txt"
        ' gives "C:\d\".
        Return System.IO.Path.GetDirectoryName(Path) & System.IO.Path.DirectorySeparatorChar
    End Function
    Public Function GetFilePathNY(ByVal Path As String) As String
        ' Same as GetFilePath but without the trailing separator, so it suits Path.Combine:
        ' "C:\d\a.txt" gives "C:\d".
        Return System.IO.Path.GetDirectoryName(Path)
    End Function

#End Region

#Region "ファイル名を変更する"
    Public Sub RenameFile(ByVal OldPath As String, ByVal NewPath As String)
        ' Across folders the file is moved, and an existing NewPath raises.
        If GetFilePath(OldPath) <> GetFilePath(NewPath) Then
            My.Computer.FileSystem.MoveFile(OldPath, NewPath)
        Else
            ' Within one folder, RenameFile takes only the new bare name, hence GetFileName.
            My.Computer.FileSystem.RenameFile(OldPath, GetFileName(NewPath))
        End If
    End Sub
#End Region

    Public Function GetPlainFileName(ByVal FileName As String) As String
        ' Comparing with "" is also true for Nothing, so both come back unchanged.
        If FileName = "" Then Return FileName

        Dim FilePath = System.IO.Path.GetDirectoryName(FileName)

        ' Only the extension is stripped and any folder is kept: "C:\d\a.txt" gives "C:\d\a",
        ' while "a.txt" has no folder and gives "a".
        If FilePath = "" Then Return GetFileNameNoExt(FileName)

        Return FilePath & "\" & GetFileNameNoExt(FileName)

    End Function
    ''' <summary>
    ''' ReletiveUriを返す
    ''' </summary>
    ''' <param name="basePath">基点のパス</param>
    ''' <param name="filePath">対象のパス</param>
    ''' <returns>ReletiveUri</returns>
    ''' <remarks></remarks>
    Public Function GetReletiveUri(ByVal basePath As String, ByVal filePath As String) As String

        '基点パスに%文字が含まれているとエラーになるので対応
        basePath = basePath.Replace("%", "%25")
        '対象パスに%文字が含まれているとエラーになるので対応
        filePath = filePath.Replace("%", "%25")

        '相対パスを求める
        Dim baseUri As Uri = New Uri(basePath)   '基点
        Dim fileUri As Uri = New Uri(filePath)   '対象
        ' MakeRelativeUri treats the base as a file unless it ends with a separator. Relative to
        ' "C:\d\e", the target "C:\d\f.txt" is "f.txt"; relative to "C:\d\x\", it is "../f.txt".
        Dim relUri As Uri = baseUri.MakeRelativeUri(fileUri)

        '文字列にする
        Dim retUriText As String = relUri.ToString
        '%エンコードを元に戻す
        retUriText = Uri.UnescapeDataString(retUriText)

        '基点・対象パスが中に%文字を含んでいる場合対応
        retUriText = retUriText.Replace("%25", "%")

        ' URI separators are turned back into Windows separators, so "../f.txt" is returned as
        ' "..\f.txt".
        Return retUriText.Replace("/"c, "\"c)
    End Function
    ''' <summary>
    ''' AbsoluteUriを返す
    ''' </summary>
    ''' <param name="basePath">基点のパス</param>
    ''' <param name="filePath">対象のパス</param>
    ''' <returns>AbsoluteUri</returns>
    ''' <remarks></remarks>
    Public Function GetAbsoluteUri(ByVal basePath As String, ByVal filePath As String) As String
        '基点パスに%文字が含まれているとエラーになるので対応
        basePath = basePath.Replace("%", "%25")
        '対象パスに%文字が含まれているとエラーになるので対応
        filePath = filePath.Replace("%", "%25")

        '相対パスを求める
        Dim bUri As Uri = New Uri(basePath)  '基点
        ' The relative filePath is resolved against the base's folder: base "C:\d\e.txt" with
        ' "f.txt" gives "C:\d\f.txt". An absolute filePath replaces the base entirely.
        Dim fUri As Uri = New Uri(bUri, filePath)  '対象

        ' LocalPath gives the result as a Windows path with backslashes.
        Dim rv As String = fUri.LocalPath

        rv = rv.Replace("%25", "%")
        Return rv

    End Function

#Region " レポート出力 "
    Public Sub ReportWriter(ByVal FileName As String, ByVal Values() As String)
        ' Each overload creates the file anew (Append False), writes in code page 932 and closes.
        ' A second call therefore replaces the first call's contents.
        Dim RO As New ReportOut(FileName, False)
        RO.WriteArray(Values)
        RO.Close()
    End Sub
    Public Sub ReportWriter(ByVal FileName As String, ByVal Values As ArrayList)
        Dim RO As New ReportOut(FileName, False)
        RO.WriteArray(Values)
        RO.Close()
    End Sub
    Public Sub ReportWriter(ByVal FileName As String, ByVal Value As String)
        Dim RO As New ReportOut(FileName, False)
        RO.WriteLine(Value)
        RO.Close()
    End Sub

    Public Function ReportOneReader(ByVal FileName As String) As String
        ' Only the first line is returned. A missing file gives "", while an existing empty file
        ' gives Nothing from ReadLine.
        If GetFileExists(FileName) = False Then Return ""

        Dim sr As New StreamReader(FileName, Encode)
        Dim rv As String = sr.ReadLine()
        sr.Close()
        sr.Dispose()
        Return rv
    End Function
    Public Function ReportALReader(ByVal FileName As String) As String()
        Dim rv As New List(Of String)

        ' There is no existence check here, so a missing file raises. Lines are read until Peek
        ' reports end of file, so an empty file gives an empty array.
        Dim sr As New StreamReader(FileName, Encode)

        Do While (sr.Peek() <> -1)
            rv.Add(sr.ReadLine())
        Loop
        sr.Close()
        sr.Dispose()
        Return rv.ToArray
    End Function
#End Region

#Region " バイナリファイル読み書き "

    Public Function BinaryGet_Check(Of ItemType _
                                    As {Structure, IFixedArrayInterface} _
                                    )(ByVal FileName As String, _
                                      ByRef Value() As ItemType _
                                      ) As Boolean

        ' Value is reset to a single element first, so Len(Value(0)) below has an item to measure.
        ReDim_UTILITY.DoReDim(Value, 0, False)

        Dim FI As New FileInfo(FileName)

        ' A missing file returns False with Value already reset.
        If FI.Exists = False Then Return False

        Dim Recodes As Integer

        ' The record count is file size over record size, rounded down. An 800-byte file of
        ' 80-byte records gives 10, and the array is then sized 0 to 9.
        Recodes = GetFileSize(FileName) \ Len(Value(0))

        ' A file shorter than one record reports failure, with Value left at one
        ' element.
        If Recodes = 0 Then Return False

        ReDim_UTILITY.DoReDim(Value, Recodes - 1, False)

        '念のため、10回トライ
        Dim Fno As Integer = FreeFile()

        ' k runs from 0 to 10, so the open and read are tried up to eleven times in a row with no
        ' delay. The one file number from FreeFile is reused for every attempt.
        For k As Integer = 0 To 10
            Try
                FileOpen(Fno, FileName, OpenMode.Binary)
                FileGet(Fno, Value)
                FileClose(Fno)
                Exit For

            Catch ex As Exception
                ' The file number is closed before retrying so the next FileOpen can use it again.
                ' After the last failure, Value is left at its computed size.
                FileClose(Fno)
                If k = 10 Then Return False

            End Try
        Next

        Return True

    End Function


    Public Sub BinaryPut(Of ItemType _
                         As {Structure, IFixedArrayInterface} _
                         )(ByVal FileName As String, _
                           ByRef Value As ItemType() _
                           )

        ' Each wrapper builds a new FileAccessor per call and leaves the transfer to it, so
        ' nothing is kept between calls.
        Dim FA As New FileAccessor

        FA.PutAllData(FileName, Value)
    End Sub
    Public Sub BinaryGet(Of ItemType _
                         As {Structure, IFixedArrayInterface} _
                         )(ByVal FileName As String, _
                           ByRef Value As ItemType() _
                           )

        Dim FA As New FileAccessor

        FA.GetAllData(FileName, Value)
    End Sub
    Public Sub BinaryPut(Of ItemType _
                         As {Structure, IFixedArrayInterface} _
                         )(ByVal FileName As String, _
                           ByRef Value As ItemType _
                           )

        Dim FA As New FileAccessor

        FA.PutAllData(FileName, Value)
    End Sub
    Public Sub BinaryGet(Of ItemType _
                         As {Structure, IFixedArrayInterface} _
                         )(ByVal FileName As String, _
                           ByRef Value As ItemType _
                           )

        Dim FA As New FileAccessor

        FA.GetAllData(FileName, Value)
    End Sub
    Public Sub BinaryPut(ByVal FileName As String, _
                         ByRef Value As Single() _
                         )

        Dim FA As New FileAccessor

        FA.PutAllData(FileName, Value)
    End Sub
    Public Sub BinaryGet(ByVal FileName As String, _
                         ByRef Value As Single() _
                         )

        Dim FA As New FileAccessor

        FA.GetAllData(FileName, Value)
    End Sub
    Public Sub BinaryPut(ByVal FileName As String, _
                         ByRef Value As Short() _
                         )

        Dim FA As New FileAccessor

        FA.PutAllData(FileName, Value)
    End Sub
    Public Sub BinaryGet(ByVal FileName As String, _
                         ByRef Value As Short() _
                         )

        Dim FA As New FileAccessor

        FA.GetAllData(FileName, Value)
    End Sub

    Public Sub BinaryPutIO(Of ItemType _
                            As {Structure, IFixedArrayInterface}, _
                            ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)}
                            )(ByVal FileName As String, _
                              ByRef Value As ItemType() _
                              )

        ' The IO variants also pass ItemType_IO, a structure implementing IFixedArrayFileIO(Of
        ' ItemType), as a type argument to FileAccessor alongside the data.
        Dim FA As New FileAccessor

        FA.PutAllData(Of ItemType, ItemType_IO)(FileName, Value)
    End Sub
    Public Sub BinaryGetIO(Of ItemType _
                            As {Structure, IFixedArrayInterface}, _
                            ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)}
                            )(ByVal FileName As String, _
                              ByRef Value As ItemType() _
                              )

        Dim FA As New FileAccessor

        FA.GetAllData(Of ItemType, ItemType_IO)(FileName, Value)
    End Sub
    Public Sub BinaryPutIO(Of ItemType _
                            As {Structure, IFixedArrayInterface}, _
                            ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)}
                            )(ByVal FileName As String, _
                              ByRef Value As ItemType _
                              )

        Dim FA As New FileAccessor

        FA.PutAllData(Of ItemType, ItemType_IO)(FileName, Value)
    End Sub
    Public Sub BinaryGetIO(Of ItemType _
                            As {Structure, IFixedArrayInterface}, _
                            ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)}
                            )(ByVal FileName As String, _
                              ByRef Value As ItemType _
                              )

        Dim FA As New FileAccessor

        FA.GetAllData(Of ItemType, ItemType_IO)(FileName, Value)
    End Sub

    Public Sub BinaryGetOriginal(Of ItemType _
                                 As {Structure, IFixedArrayInterface, IBinnaryIO}
                                 )(ByVal FileName As String, _
                                    ByRef Value As ItemType() _
                                    )
        ' FileMode.Open requires the file to exist. The stream is closed in the Finally below even
        ' when a Load throws.
        Dim FS As FileStream = File.Open(FileName, FileMode.Open)
        Dim Reader As New BinaryReader(FS)
        Dim i As Integer = 0, size As Integer = 0
        Try

        ' Capacity grows in steps of 100, with size as the array's upper bound. For 250 records
        ' the array grows at i = 101 and i = 201, and is finally trimmed to upper bound 249.
        size = 100
        ReDim_UTILITY.DoReDim(Value, size, True)

        ' Each Load must consume at least one byte, or the loop never reaches the end of the
        ' stream.
        Do While (FS.Position < FS.Length)
            '配列の方をチェックし、拡張する
            If i > size Then
                size += 100
                ReDim_UTILITY.DoReDim(Value, size, True)
            End If
            Value(i).Load(Reader)
            i += 1
        Loop

        ' Trims the array to the number of records actually read. An empty file gives i = 0 and an
        ' upper bound of -1.
        ReDim_UTILITY.DoReDim(Value, i - 1, True)

        Finally
            FS.Close()
        End Try
    End Sub
    Public Sub BinaryPutOriginal(Of ItemType _
                                 As {Structure, IFixedArrayInterface, IBinnaryIO}
                                 )(ByVal FileName As String, _
                                    ByRef Value As ItemType() _
                                    )
        ' FileMode.Create replaces any existing file. Records are written back to back in array
        ' order, the layout BinaryGetOriginal reads.
        Dim FS As FileStream = File.Open(FileName, FileMode.Create)
        Dim Writer As New BinaryWriter(FS)
        For Each n As ItemType In Value
            n.Save(Writer)
        Next
        FS.Close()
    End Sub


    Public Sub BinaryGetOriginal(Of ItemType _
                                 As {Structure, IFixedArrayInterface, IBinnaryIO}
                                 )(ByVal FileName As String, _
                                    ByRef Value As ItemType _
                                    )
        Dim FS As FileStream = File.Open(FileName, FileMode.Open)
        Dim Reader As New BinaryReader(FS)
        Dim i As Integer = 0

        ' Reads a single record from the start of the file; any bytes after it are ignored.
        Value.Load(Reader)

        FS.Close()
    End Sub
    Public Sub BinaryPutOriginal(Of ItemType _
                                 As {Structure, IFixedArrayInterface, IBinnaryIO}
                                 )(ByVal FileName As String, _
                                    ByRef Value As ItemType _
                                    )
        Dim FS As FileStream = File.Open(FileName, FileMode.Create)
        Dim Writer As New BinaryWriter(FS)

        ' The file was truncated on opening, so afterwards it holds only this one record.
        Value.Save(Writer)
        FS.Close()
    End Sub
#End Region


#Region "TFDataクラス用ファイル読み書き"


    ''' <summary>
    ''' Random-access reader and writer for fixed 80-byte records. One stream is shared by Reader
    ''' and Writer, and each method seeks before working, so calls may come in any order between
    ''' Open and Close.
    ''' </summary>
    Public Class TFDTBinaryAccessor
        Dim FS As Stream
        Dim Reader As BinaryReader
        Dim Writer As BinaryWriter
        Public Sub Open(ByVal FileName As String)
            ' File.Open with only a mode opens for read and write, so the file must exist and be
            ' writable.
            FS = File.Open(FileName, FileMode.Open)
            Reader = New BinaryReader(FS)
            Writer = New BinaryWriter(FS)
        End Sub
        Public Sub SetRecorde(ByVal rec As Long, ByVal dt As TFDATA_MODULE.TFDATA)
            ' rec is a Long, so the offset is computed as a Long: record 0 starts at byte 0 and
            ' record 3 at byte 240.
            Writer.BaseStream.Seek(rec * 80, SeekOrigin.Begin)
            ' Fields are written in the same order that GetRecorde reads them. Each field's byte
            ' count follows its TFDATA type, and the total must be 80 for records not to overlap.
            Writer.Write(dt.flg)
            Writer.Write(dt.IID)
            Writer.Write(dt.L)
            Writer.Write(dt.GNO)
            Writer.Write(dt.RID)
            Writer.Write(dt.typ)
            Writer.Write(dt.POJ)
            Writer.Write(dt.SGN)
            Writer.Write(dt.DCD)
            Writer.Write(dt.Lzok)
            Writer.Write(dt.HZOK)
            Writer.Write(dt.psg)
            Writer.Write(dt.R0)
            Writer.Write(dt.R1)
            Writer.Write(dt.R2)
            Writer.Write(dt.R3)
            Writer.Write(dt.R4)
            Writer.Write(dt.R5)
            Writer.Write(dt.R6)
            Writer.Write(dt.R7)

        End Sub
        Public Sub GetRecorde(ByVal rec As Long, ByRef dt As TFDATA_MODULE.TFDATA)
            ' The reads take eight single bytes, four Int16 values and eight Doubles: 8 + 8 + 64 =
            ' 80 bytes, exactly one record.
            Reader.BaseStream.Seek(rec * 80, SeekOrigin.Begin)
            dt.flg = Reader.ReadByte
            dt.IID = Reader.ReadByte
            dt.L = Reader.ReadInt16
            dt.GNO = Reader.ReadInt16
            dt.RID = Reader.ReadByte
            dt.typ = Reader.ReadByte
            dt.POJ = Reader.ReadByte
            dt.SGN = Reader.ReadByte
            dt.DCD = Reader.ReadInt16
            dt.Lzok = Reader.ReadByte
            dt.HZOK = Reader.ReadByte
            dt.psg = Reader.ReadInt16
            dt.R0 = Reader.ReadDouble
            dt.R1 = Reader.ReadDouble
            dt.R2 = Reader.ReadDouble
            dt.R3 = Reader.ReadDouble
            dt.R4 = Reader.ReadDouble
            dt.R5 = Reader.ReadDouble
            dt.R6 = Reader.ReadDouble
            dt.R7 = Reader.ReadDouble

        End Sub
        Public Sub Close()
            Reader.Close()
            Writer.Close()
            FS.Close()
        End Sub

    End Class
    ''' <summary>
    ''' Read-only counterpart of TFDTBinaryAccessor, with the same 80-byte layout and field order.
    ''' </summary>
    Public Class BinaryAccessor
        Dim FS As Stream
        Dim Accessor As BinaryReader
        Public Sub Open(ByVal FileName As String)
            ' Opened the same way with read-write access, so a read-only file cannot be opened
            ' here either.
            FS = File.Open(FileName, FileMode.Open)
            Accessor = New BinaryReader(FS)

        End Sub
        Public Sub GetRecorde(ByVal rec As Long, ByRef dt As TFDATA_MODULE.TFDATA)
            Accessor.BaseStream.Seek(rec * 80, SeekOrigin.Begin)
            dt.flg = Accessor.ReadByte
            dt.IID = Accessor.ReadByte
            dt.L = Accessor.ReadInt16
            dt.GNO = Accessor.ReadInt16
            dt.RID = Accessor.ReadByte
            dt.typ = Accessor.ReadByte
            dt.POJ = Accessor.ReadByte
            dt.SGN = Accessor.ReadByte
            dt.DCD = Accessor.ReadInt16
            dt.Lzok = Accessor.ReadByte
            dt.HZOK = Accessor.ReadByte
            dt.psg = Accessor.ReadInt16
            dt.R0 = Accessor.ReadDouble
            dt.R1 = Accessor.ReadDouble
            dt.R2 = Accessor.ReadDouble
            dt.R3 = Accessor.ReadDouble
            dt.R4 = Accessor.ReadDouble
            dt.R5 = Accessor.ReadDouble
            dt.R6 = Accessor.ReadDouble
            dt.R7 = Accessor.ReadDouble

        End Sub
        Public Sub Close()
            Accessor.Close()
            FS.Close()
        End Sub

    End Class

#End Region


    ''' <summary>
    ''' Writes text reports in code page 932. Writes are silently skipped whenever no file is open,
    ''' which is the state after the parameterless New or after Close.
    ''' </summary>
    Public Class ReportOut
        Implements System.IDisposable

#Region " レポート書出し "
        Private Writer As StreamWriter
        Private Flgs As Boolean = False
        Private Opens As Boolean = False
        Public Sub New()

        End Sub
        Public Sub New(ByVal FileName As String, Optional ByVal Append As Boolean = False)
            ' On a new instance Close does nothing, since Opens is still False. Append False
            ' overwrites an existing file.
            Close()
            Writer = New StreamWriter(FileName, Append, Encode)
            Opens = True
        End Sub
        ''' <summary>
        ''' Flgs records that something was written. Only the tab-positioning WriteLine sets it
        ''' itself, and assigning this property any value, even False, sets it True.
        ''' </summary>
        Public Property Writed As Boolean
            Get
                Return Flgs
            End Get
            Set(ByVal value As Boolean)
                '書き込みがあったことを宣言
                Flgs = True
            End Set
        End Property
        Public Sub Write(ByVal Value As String)
            If Opens = False Then Exit Sub

            Writer.Write(Value)
        End Sub
        Public Sub WriteLine(ByVal Value As String)
            If Opens = False Then Exit Sub

            Writer.WriteLine(Value)
        End Sub
        Public Sub WriteLine(ByVal Value As String, ByVal ParamArray style() As String)
            If Opens = False Then Exit Sub

            Writer.WriteLine(Value, style)
        End Sub
        Public Sub WriteLine(ByVal Value As String, ByVal value1 As Double, ByVal value2 As Double)
            If Opens = False Then Exit Sub

            ' CInt rounds halves to the nearest even integer, so 2.5 is written as 2 and 3.5 as 4.
            Writer.WriteLine(String.Format(Value, CInt(value1), CInt(value2)))
        End Sub

        Public Sub WriteLine(ByVal Value1 As String, ByVal TabCount As Integer, ByVal Value2 As String)
            If Opens = False Then Exit Sub
            'Value1 : 調書ーー指定　　　　TabCount : 出力位置　　　　Value2 : データ項目ーー文字列指定
            Dim Line As String = String.Format(Value1, vbNullChar, Value2)
            ' Value1 marks the tab stop with {0} and the data with {1}. The null character takes
            ' the place of {0} so its position can be found after formatting.
            Dim p As Integer = Line.IndexOf(vbNullChar)
            ' Spaces pad up to column TabCount, counting from 1: "Name{0}{1}" with TabCount 10 and
            ' "X" gives "Name", five spaces, then "X" in column 10. When the text before the
            ' marker already reaches that column, no space is added.
            If p >= 0 Then Line = Line.Remove(p, 1).Insert(p, Space(Math.Max(TabCount - 1 - p, 0)))
            Writer.WriteLine(Line)

            '書き込みがあったことを宣言
            Flgs = True
        End Sub
        ''' <summary>
        ''' Each element goes through WriteLine, so an unopened writer drops them all and Flgs is
        ''' not changed.
        ''' </summary>
        Public Sub WriteArray(ByVal Values() As String)
            For Each Value As String In Values
                WriteLine(Value)
            Next
        End Sub
        Public Sub WriteArray(ByVal Values As ArrayList)
            Dim Value As String

            For Each Value In Values
                WriteLine(Value)
            Next
        End Sub

        Public Sub Close()
            ' Close may be called repeatedly; only the first call after opening closes the writer.
            If Opens = True Then
                Writer.Close()
            End If
            Opens = False
        End Sub
#End Region


#Region "IDisposable Support"
        Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' The disposing flag is not consulted; both paths just call Close once.
            If Me.disposedValue = False Then
                Close()
            End If
            Me.disposedValue = True
        End Sub


        ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

End Module
