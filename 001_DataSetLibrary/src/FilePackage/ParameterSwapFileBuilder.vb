' Reads and writes the SWP file that holds a ParameterSwapFile's NetChg records, keeping only
' records of type "p". Each line read gives a type, a reference and two pins and appends one
' record, and PutSwpFile writes the records back comma-separated in that same order. Load and Save
' turn any exception into a message and False.
Imports Common

Namespace FilePackage
Friend Class ParameterSwapFileBuilder
    Inherits ParameterFileBuilder

    Public Overrides Function Load(ByRef myFile As PrimitiveFile) As Boolean
        Try
            Dim mySwapFile As ParameterSwapFile = myFile
            Return GetSwpFile(mySwapFile)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    Public Overrides Function Save(ByRef myFile As PrimitiveFile) As Boolean
        Try
            Dim mySwapFile As ParameterSwapFile = myFile
            Return PutSwpFile(mySwapFile)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

    End Function

    Private Function GetSwpFile(ByRef myFile As ParameterSwapFile) As Boolean
        Dim oneline As String
        Dim prmwk As String = ""
        Dim prmval As Int16
        Dim swpfil As String
        Dim Tg As String
        Dim prm As String
        GetSwpFile = False

        If myFile.Name = "" Then Exit Function

        With myFile
            On Error GoTo err_ReadSwpFile
            swpfil = FileUtility.ChangeExtention(myFile.Name, "SWP")
            ' A missing SWP file counts as success and leaves NetChg as it was.
            If Not FileUtility.GetFileExists(swpfil) Then Return True
            Dim sw As IO.StreamReader
            sw = New IO.StreamReader(swpfil, FileUtility.Encode)

100:
            Do
110:
                oneline = GetOneLine(sw, True, False)
                If oneline Is Nothing Then Exit Do

                Tg = Left(oneline, 1)
                If Tg = "" Or Tg = ";" Then Continue Do

                ' Each GetVal2 call on the same line gives its next field: the type first, then
                ' for "p" the reference and the two pins.
                Call GetVal2(oneline, prmwk, prmval)
                prm = prmwk
                Select Case prm
                    Case "p"

                        ' NetChg grows to index nNetChg before the record is filled there, and the
                        ' count rises only after all the fields are set.
                        .ReDimNetChg(.nNetChg, True)
                        .NetChg(.nNetChg).tp = prm

                        Call GetVal2(oneline, prmwk, prmval)
                        .NetChg(.nNetChg).ref(0) = prmwk

                        ReDim_UTILITY.DoReDim(.NetChg(.nNetChg).pin, 1)
                        Call GetVal2(oneline, prmwk, prmval)
                        .NetChg(.nNetChg).pin(0) = prmwk
                        Call GetVal2(oneline, prmwk, prmval)
                        .NetChg(.nNetChg).pin(1) = prmwk
                        myFile.nNetChg = myFile.nNetChg + 1
                End Select
120:
            Loop
            sw.Dispose()
end_ReadSwpFile:
130:
            GetSwpFile = True
            Exit Function
err_ReadSwpFile:
            ' Errors marked 100 close the reader and return False. Errors marked 110, during
            ' reading or parsing, close it and return True with the records read so far. Any other
            ' error shows a message and returns False.
            If Erl() = 100 Then
                sw.Dispose()
                Exit Function
            End If

            If Erl() = 110 Then
                sw.Dispose()
                Resume end_ReadSwpFile
            End If

            MsgBox("mdlPTN_Input!GetSwpFile" & " Error (" & ErrorToString() & ")")
        End With

    End Function

    Private Function PutSwpFile(ByRef myFile As ParameterSwapFile) As Boolean
        Dim i As Integer
        Dim si As String
        Dim swpfil As String
        Dim myreport As FileUtility.ReportOut = Nothing

        PutSwpFile = False

        ' The output name comes from FileName, not from myFile.Name.
        If FileName = "" Then Exit Function

        With myFile
            On Error GoTo err_WriteSwpFile002
            swpfil = FileUtility.ChangeExtention(FileName, "SWP")
            myreport = New FileUtility.ReportOut(swpfil, False)

            For i = 0 To .nNetChg - 1
                si = ""
                ' A record of any type other than "p" is written as an empty line.
                Select Case .NetChg(i).tp
                    Case "p"
                        si = CStr(.NetChg(i).tp) & _
                        "," & .NetChg(i).ref(0) & _
                        "," & .NetChg(i).pin(0) & _
                        "," & .NetChg(i).pin(1)
                End Select
                myreport.WriteLine(si)
            Next i
            myreport.Close()

        End With
        PutSwpFile = True
        Exit Function
err_WriteSwpFile002:
        If myreport IsNot Nothing Then myreport.Close()
    End Function

End Class
End Namespace
