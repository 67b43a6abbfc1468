' Loads and saves a parameter file's list of entries as a text file with the HPG extension. Load
' and Save cast the generic file to ParameterHpgFile and hand it to GetHpgFile or PutHpgFile.
' Those two share one line layout: a quoted header line, then one line per entry with fourteen
' fixed fields followed by a variable list of extra values. cMitsum holds the index of the last
' entry, not the count. Both methods use the file next to the document if it exists, otherwise a
' System.hpg fallback.
Option Strict Off
Option Explicit On

Imports Common
Imports System.IO

Namespace FilePackage

    Partial Friend Class ParameterHpgFileBuilder

        Inherits ParameterFileBuilder

        ''' <summary>
        ''' Any exception while reading is shown in a message box, and Load returns False instead of
        ''' rethrowing.
        ''' </summary>
        Public Overrides Function Load(ByRef myFile As PrimitiveFile) As Boolean

            Try
                Return GetHpgFile(CType(myFile, ParameterHpgFile))
            Catch ex As Exception
                MsgBox(ex.Message)
                Load = False
            End Try

        End Function

        ''' <summary>
        ''' Any exception while writing is shown in a message box, and Save returns False.
        ''' </summary>
        Public Overrides Function Save(ByRef myFile As PrimitiveFile) As Boolean

            Try
                Return PutHpgFile(CType(myFile, ParameterHpgFile))
            Catch ex As Exception
                MsgBox(ex.Message)
                Save = False
            End Try
        End Function

        Private Function GetHpgFile(ByRef myFile As ParameterHpgFile) As Boolean


            Dim l_bRet As Boolean = False
            Dim l_file As String
            Dim l_string As String
            Dim l_Value As String
            Dim l_Reader As StreamReader

            With myFile

                ' Resets to a single default entry, so a missing file still leaves entry 0 usable.
                .cMitsum = 0
                .ReDimMitsum(0, False)
                Mitsum(0).wp = "http://www.pcbshop.example/"

                l_file = ChangeExtention(.Name, "HPG")
                If GetFileExists(l_file) = False Then
                    l_file = EXE_DIR & "SYS\System.hpg"
                    ' With neither file present, the result is True and holds only the default
                    ' entry.
                    If GetFileExists(l_file) = False Then

                        If License.IsX Then
                            Mitsum(0).nm = "PcbShop.example"
                        End If

                        Return True
                    End If
                End If

                l_Reader = New StreamReader(l_file, FileUtility.Encode)

                l_string = GetOneLine(l_Reader, False, True)
                l_Value = SeparateChr(l_string)
                ' The header's value goes into nMitsum. Save writes SYS_PARA3 as the header
                ' instead.
                .nMitsum = Val(l_Value)

                Do While True
                    l_string = GetOneLine(l_Reader, False, True)
                    If l_string Is Nothing Then Exit Do
                    ' The entry at index cMitsum is resized into place before its fields are
                    ' filled.
                    .ReDimMitsum(.cMitsum, True)

                    ' Successive SeparateChr calls give the fields in the same order PutHpgFile
                    ' writes them. NO, wd, ht and fg go through Val, so non-numeric text becomes
                    ' 0.
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).NO = Val(l_Value)
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).nm = l_Value
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).ar = l_Value
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).ph = l_Value
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).IM = l_Value
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).wd = Val(l_Value)
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).ht = Val(l_Value)
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).BT = l_Value
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).fg = Val(l_Value)
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).wp = l_Value
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).ML = l_Value
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).CF = l_Value
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).sc = l_Value
                    l_Value = SeparateChr(l_string)
                    Mitsum(cMitsum).ad = l_Value

                    .Mitsum(.cMitsum).pn = 0
                    ' Every token after the fixed fields goes into pr until an empty token, so an
                    ' empty quoted value also ends the list. pn ends as the number stored.
                    Do While True
                        l_Value = SeparateChr(l_string)
                        If l_Value = "" Then Exit Do
                        .Mitsum(.cMitsum).pr(.Mitsum(.cMitsum).pn) = l_Value
                        .Mitsum(.cMitsum).pn = .Mitsum(.cMitsum).pn + 1
                    Loop

                    .cMitsum = .cMitsum + 1

                Loop

                ' The loop leaves cMitsum one past the last entry, so it is stepped back. For
                ' example, two data lines take it 0, 1, 2, then back to 1. A file with only a
                ' header ends at -1.
                .cMitsum = .cMitsum - 1
                l_Reader.Dispose()

            End With

            l_bRet = True
            Return l_bRet

        End Function

        Private Function PutHpgFile(ByRef myFile As ParameterHpgFile) As Boolean


            Dim l_bRet As Boolean = False
            Dim lp As Integer, lq As Integer
            Dim l_File As String
            Dim l_String As String
            Dim l_Value As String
            Dim l_Writer As FileUtility.ReportOut

            With myFile

                ' Fails if cMitsum is not a valid index into Mitsum.
                If .cMitsum >= .Mitsum.Length Then Return l_bRet

                l_File = ChangeExtention(.Name, "HPG")

                If GetFileExists(l_File) = False Then
                    l_File = SYS_DIR & "System.hpg"
                    ' If neither file exists, nothing is written and True is returned. Save only
                    ' overwrites an existing file.
                    If GetFileExists(l_File) = False Then
                        Return True
                    End If
                End If

                l_Writer = New FileUtility.ReportOut(l_File, False)

                l_String = Chr(34) & SYS_PARA3 & Chr(34)
                l_Writer.WriteLine(l_String)

                ' Writes entries 0 through cMitsum inclusive. With cMitsum at -1, only the header
                ' line is written.
                For lp = 0 To .cMitsum
                    l_String = Chr(34) & Mitsum(lp).NO & Chr(34) & " " & Chr(34) & Mitsum(lp).nm & Chr(34) & " " & Chr(34) & Mitsum(lp).ar & Chr(34) & " " & Chr(34) & Mitsum(lp).ph & Chr(34) & " " & Chr(34) & Mitsum(lp).IM & Chr(34) & " " & Chr(34) & Mitsum(lp).wd & Chr(34) & " " & Chr(34) & Mitsum(lp).ht & Chr(34) & " " & Chr(34) & Mitsum(lp).BT & Chr(34) & " " & Chr(34) & Mitsum(lp).fg & Chr(34) & " " & Chr(34) & Mitsum(lp).wp & Chr(34) & " " & Chr(34) & Mitsum(lp).ML & Chr(34) & " " & Chr(34) & Mitsum(lp).CF & Chr(34) & " " & Chr(34) & Mitsum(lp).sc & Chr(34) & " " & Chr(34) & Mitsum(lp).ad & Chr(34)
                    ' Appends the pn extra values, each quoted, after the fourteen fixed fields.
                    For lq = 0 To .Mitsum(lp).pn - 1
                        l_Value = Chr(34) & .Mitsum(lp).pr(lq) & Chr(34)
                        l_String = l_String & " " & l_Value
                    Next
                    l_Writer.WriteLine(l_String)

                Next

                l_Writer.Dispose()

            End With

            Return True

        End Function

    End Class

End Namespace
