' Defines product lineup enumerations and a module that learns a license key server port and
' derives password hashes. The port is read in two calls that share module state. A call with 1
' sets the Port.txt path and deletes any leftover copy, and a later call with 2 waits for that
' file, reads its first field and parses it. SafePassword hashes a user ID to make a salt, then
' either hashes salt and password once or chains the hash a fixed number of times. Both return
' lowercase hex SHA-256 text.
Imports Common
Imports System.Security.Cryptography
Imports System.Text

Public Enum PelranoLineUp

    ''' <summary>
    ''' ライセンスキー無し
    ''' </summary>
    NoLicense

    ''' <summary>
    ''' 必要無いキー
    ''' </summary>
    UnnecessaryKey

    ''' <summary>
    ''' 教育
    ''' </summary>
    Education

    ''' <summary>
    ''' 一般
    ''' </summary>
    License


    ''' <summary>
    ''' 流通Ｚ
    ''' </summary>
    InFlow

    ''' <summary>
    ''' 流通２Ｚ
    ''' </summary>
    InFlow2

    ''' <summary>
    ''' 流通３Ｚ
    ''' </summary>
    InFlow3

    ''' <summary>
    ''' 流通ＰＺ
    ''' </summary>
    InFlowPZ

    ''' <summary>
    ''' NewPara
    ''' </summary>
    NewPara

    ''' <summary>
    ''' Pro
    ''' </summary>
    Pro
End Enum


Public Enum PelranoLineUpDetail
    ''' <summary>
    ''' コンストラクト
    ''' </summary>
    NoLicense

    ''' <summary>
    ''' レビュー
    ''' </summary>
    Review

    ''' <summary>
    ''' エクスパリエンス
    ''' </summary>
    Experience

    ''' <summary>
    ''' 流通Ｚ
    ''' </summary>
    InFlowZ

    ''' <summary>
    ''' Cloud
    ''' </summary>
    Cloud
End Enum

Public Enum PelranoLineUpDetail2

    ''' <summary>
    ''' コンストラクト
    ''' </summary>
    NoLicense

    ''' <summary>
    ''' Hano
    ''' </summary>
    Hano
End Enum

Public Module LicenseUtility

    ''' <summary>
    ''' Shared between calls: FilePath is assigned only in the fg = 1 branch, so a fg = 2 call reads
    ''' whatever path an earlier fg = 1 call left.
    ''' </summary>
    Private FileText As String
    Private FilePoint As Short
    Private FilePath As String

    ''' ----------------------------------------------------------------------
    ''' <summary>
    ''' ライセンスキーサーバーのポートを取得する
    ''' </summary>
    ''' ----------------------------------------------------------------------
    Public Function ReceivePort(ByRef fg As Short) As Integer

        Dim Port As Integer = 0

        ' Any value other than 1 or 2 falls through and returns 0, and the fg = 1 branch also
        ' returns 0.
        Select Case fg
            Case 1
                FilePath = PathUtility.PUT_DIR & "Port.txt"

                ' 残った場合の削除
                FileUtility.FileDelete(FilePath)

            Case 2

                FilePoint = CShort(FreeFile())

                ' ファイル書き込み完了を待機
                Do Until FileUtility.GetFileExists(FilePath)
                    Declare_System.Sleep(100)
                Loop

                FileOpen(FilePoint, FilePath, OpenMode.Input)
                ' Input reads only the first delimited field of the file into FileText.
                Input(FilePoint, FileText)

                Dim s(0) As Integer
                s(0) = FilePoint
                FileClose(s)

                ' Val parses leading numeric text, so "8080" gives 8080 and non-numeric text gives
                ' 0.
                Port = CInt(Val(FileText))

        End Select

        Return Port

    End Function


    Public Class SafePassword
        ''' <summary>
        ''' Number of chained hash rounds in GetStretchedPassword.
        ''' </summary>
        Private Shared STRETCH_COUNT As Integer = 1000

        Public Sub New()

        End Sub

        '''--------------------------------------------------------------------
        ''' <summary>
        ''' ソルト値付加パスワード（１：１）
        ''' </summary>
        '''--------------------------------------------------------------------
        Public Shared Function GetSaltedPassword( _
                ByVal password As String, _
                ByVal userId As String) As String
            ' The salt is the 64-character hex digest of the user ID, so the same user ID always
            ' yields the same salt.
            Dim salt As String = GetSha256(userId)
            Return GetSha256(salt & password)
        End Function

        '''--------------------------------------------------------------------
        ''' <summary>
        ''' ストレッチングパスワード（１：１）
        ''' </summary>
        '''--------------------------------------------------------------------
        Public Shared Function GetStretchedPassword( _
                ByVal password As String, _
                ByVal userId As String) As String
            Dim salt As String = GetSha256(userId)
            Dim stretched As String = ""
            ' The first round hashes "" & salt & password, which equals GetSaltedPassword's
            ' result, and each later round prepends the previous 64-character digest.
            For i As Integer = 1 To STRETCH_COUNT
                stretched = GetSha256(stretched & salt & password)
            Next
            Return stretched
        End Function

        '''--------------------------------------------------------------------
        ''' <summary>
        ''' 文字列のSHA256ハッシュ値を取得する
        ''' </summary>
        '''--------------------------------------------------------------------
        Private Shared Function GetSha256(ByVal target As String) As String

            Dim sha256 As SHA256 = SHA256.Create()

            Dim bs As Byte() = Encoding.UTF8.GetBytes(target)
            Dim hs As Byte() = sha256.ComputeHash(bs)

            Dim result As New StringBuilder()
            For i As Integer = 0 To hs.Length - 1
                ' Each byte becomes two lowercase hex digits, e.g. 10 becomes "0a", giving 64
                ' characters for the 32-byte hash.
                result.AppendFormat("{0:x2}", hs(i))
            Next

            Return result.ToString()
        End Function

    End Class

End Module
