' Loads and saves a list of Haifu records in an HBS text file that is kept encrypted on disk. Load
' and Save cast the PrimitiveFile to ParameterHbsFile and delegate to GetHbsFile and PutHbsFile;
' any exception is shown in a message box and reported as False. Both use the file's Name with an
' HBS extension, or System.hbs in SYS_DIR when that file does not exist. Reading decrypts the file
' in place when CheckCrypt finds it encrypted and encrypts it again afterwards; writing encrypts
' the file it has just written.
Imports Common

Namespace FilePackage
    Friend Class ParameterHbsFileBuilder
        Inherits ParameterFileBuilder

        Public Overrides Function Load(ByRef myFile As PrimitiveFile) As Boolean
            Try
                Dim hbs As ParameterHbsFile = myFile
                Load = GetHbsFile(hbs)
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        Public Overrides Function Save(ByRef myFile As PrimitiveFile) As Boolean
            Try
                Dim hbs As ParameterHbsFile = myFile
                Save = PutHbsFile(hbs)
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

#Region "HBSファイルの入出力"
        Private Function GetHbsFile(ByRef myFile As ParameterHbsFile) As Boolean
            '         2000.02.21
            Dim buf As String
            GetHbsFile = False
            Dim q As String
            Dim dp As String
            Dim iFile As IO.StreamReader
            With myFile
                ' Resets the counts and the array to a single entry with a default wp before
                ' looking for a file. A missing file therefore leaves that state and still returns
                ' True, without any encryption step.
                .nHaifu = 0
                .cHaifu = 0
                .ReDimHaifu(0, False)
                .Haifu(0).wp = "http://www.support-site.example/"

                q = ChangeExtention(.Name, "HBS")
                If Not GetFileExists(q) Then
                    q = DefHbsFile()
                End If
                If Not GetFileExists(q) Then
                    Return True
                End If

                ' Decryption happens in place before the reader opens the file, and the file stays
                ' decrypted on disk until the CryptFileBuf call after reading.
                If CheckCrypt(q) Then
                    CryptFileBuf(1, q, 1)
                End If
                iFile = New IO.StreamReader(q, FileUtility.Encode)
                ' The first line holds the declared count nHaifu; records read are counted
                ' separately in cHaifu, so the two can differ.
                buf = GetOneLine(iFile, False)
                dp = SeparateChr(buf)
                .nHaifu = CShort(Val(dp))
                While True
                    buf = GetOneLine(iFile, False)
                    If buf Is Nothing Then
                        Exit While
                    End If
                    ' Records continue while lines begin with a double quote; the first other line
                    ' or the end of the file ends reading.
                    If Left(buf, 1) <> """" Then Exit While
                    .ReDimHaifu(.cHaifu, True)
                    ' Fields are read in the order NO, nm, ar, ph, rn, fg, wp, ML, CF, sc, the
                    ' same order PutHbsFile writes them; co is not stored in the file and starts
                    ' at 0.
                    dp = SeparateChr(buf)     'No.
                    Haifu(.cHaifu).NO = CShort(Val(dp))
                    dp = SeparateChr(buf)
                    Haifu(.cHaifu).nm = dp
                    dp = SeparateChr(buf)
                    Haifu(.cHaifu).ar = dp
                    dp = SeparateChr(buf)
                    Haifu(.cHaifu).ph = dp
                    dp = SeparateChr(buf)
                    Haifu(.cHaifu).rn = dp
                    dp = SeparateChr(buf)
                    Haifu(.cHaifu).fg = CShort(Val(dp))
                    dp = SeparateChr(buf)
                    Haifu(.cHaifu).wp = dp
                    dp = SeparateChr(buf)
                    Haifu(.cHaifu).ML = dp
                    dp = SeparateChr(buf)
                    Haifu(.cHaifu).CF = dp
                    dp = SeparateChr(buf)
                    Haifu(.cHaifu).sc = dp
                    Haifu(.cHaifu).co = 0
                    .cHaifu = .cHaifu + 1S
                End While
                iFile.Dispose()
            End With
            ' Runs after every read that found a file, so a file that was plain on disk is left
            ' encrypted.
            CryptFileBuf(0, q, 1)
            GetHbsFile = True
        End Function

        Private Function PutHbsFile(ByRef myFile As ParameterHbsFile) As Boolean
            Dim i As Integer
            Dim buf, q As String
            ' Returns False without writing when cHaifu is 0. Otherwise it writes the quoted count
            ' line, such as "2" for nHaifu 2, then one line per record of ten quoted fields
            ' separated by single spaces, and finally encrypts the file in place.
            PutHbsFile = False
            Dim oFile As FileUtility.ReportOut
            With myFile
                If .cHaifu = 0 Then
                    Return False
                End If
                q = ChangeExtention(.Name, "HBS")
                If Not GetFileExists(q) Then
                    q = DefHbsFile()
                End If
                oFile = New FileUtility.ReportOut(q, False)
                buf = """" & .nHaifu & """"
                oFile.WriteLine(buf)
                For i = 0 To .cHaifu - 1
                    buf = """" & .Haifu(i).NO & """ """ &
                       .Haifu(i).nm & """ """ &
                       .Haifu(i).ar & """ """ &
                       .Haifu(i).ph & """ """ &
                       .Haifu(i).rn & """ """ &
                       .Haifu(i).fg & """ """ &
                       .Haifu(i).wp & """ """ &
                       .Haifu(i).ML & """ """ &
                       .Haifu(i).CF & """ """ &
                       .Haifu(i).sc & """"
                    oFile.WriteLine(buf)
                Next i
                oFile.Dispose()
            End With
            CryptFileBuf(0, q, 1)
            PutHbsFile = True
        End Function

        '１行に１ブロックのテキストファイルとして出力

        'buf  ,id=0:crypt,=1:decrypt   99.09

        '既存関数（モジュール）の利用
        Private Sub CryptFileBuf(ByVal id As Short, ByVal fn As String, ByVal tp As Integer)
            ' fsz is rounded up to a multiple of 4 for the length passed to the routine, so a
            ' 10-byte file gives 12. The whole file is then overwritten with the transformed
            ' bytes, and tp is passed through unchanged.
            Dim fsz, ks As Integer
            Dim buf1() As Byte
            fsz = GetFileSize(fn, -1)
            ks = CInt(fsz / 4)
            If ((fsz And 3) <> 0) Then
                fsz = 4 * (ks + 1)
            End If
            ReDim buf1(fsz - 1)
            buf1 = My.Computer.FileSystem.ReadAllBytes(fn)
            Select Case id
                Case 0
                    COM_VCMPEnCryptBuf(fsz, buf1(0), tp)
                Case 1
                    COM_VCMPDeCryptBuf(fsz, buf1(0), tp)
            End Select
            My.Computer.FileSystem.WriteAllBytes(fn, buf1, False)
            Return
        End Sub

        ''' <summary>
        ''' Treats the file as plain when each of its first four bytes is a double quote, a digit or
        ''' a carriage return, as at the start of a count line like "12". Any other byte among them
        ''' means the file is encrypted.
        ''' </summary>
        Private Function CheckCrypt(ByVal fn As String) As Boolean
            Dim fsz As Integer
            Dim buf() As Byte
            fsz = GetFileSize(fn, -1)
            ReDim buf(fsz - 1)
            buf = My.Computer.FileSystem.ReadAllBytes(fn)
            Dim Knt As Integer
            For Knt = 0 To 3
                If buf(Knt) <> &H22 And (buf(Knt) < &H30 Or buf(Knt) > &H39) And buf(Knt) <> &HD Then
                    Exit For
                End If
            Next Knt

            ' Knt is 3 or below only when the loop exited early on such a byte; a full loop leaves
            ' it at 4.
            If Knt <= 3 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Fallback HBS path in SYS_DIR, used for both reading and writing when the per-data file
        ''' is missing.
        ''' </summary>
        Private Function DefHbsFile() As String
            Dim p As String
            p = SYS_DIR & "System.hbs" '98.04
            DefHbsFile = p
        End Function
#End Region
    End Class
End Namespace
