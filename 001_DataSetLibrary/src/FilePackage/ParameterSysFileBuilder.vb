' Reads and writes a small key=value settings file holding SILKPOS, up to four recent file paths,
' C_DISP_SORT and LANGUAGE, moving them into and out of a _ParameterSysFile passed in as a
' PrimitiveFile. Save rewrites the file from scratch in a fixed key order, and Load parses those
' lines back. Both methods show errors in a message box and then return False.
Imports Common.FileUtility
Namespace FilePackage
Friend Class ParameterSysFileBuilder
  Inherits ParameterFileBuilder

  Public Overrides Function Load(ByRef myFile As PrimitiveFile) As Boolean
    On Error GoTo GetOut
    Dim iBuf As String
    Dim iChar As Integer
    Dim i As Integer
    Dim Item As String
    Dim IsStringNumber As String
    Dim FNum As System.IO.StreamReader = Nothing
    Dim myFile_Parameter_Sys As _ParameterSysFile = CType(myFile, _ParameterSysFile)

    ' SILKPOS defaults to 1 so that a missing file or an absent key still leaves a usable value.
    ' When the file does not exist, Load returns True with only this default set.
    myFile_Parameter_Sys.SILKPOS = 1
    If Common.FileUtility.GetFileExists(FileName) Then
      FNum = New System.IO.StreamReader(FileName, Common.FileUtility.Encode)
      Do While FNum.Peek() <> -1
        iBuf = FNum.ReadLine
        iBuf = Trim(iBuf)

        'remove the tabs that we added to make the file look pretty
        Item = ""
        ' Character code 9 is a tab, and every tab in the line is dropped, not only the leading
        ' ones.
        For i = 1 To Len(iBuf)
          IsStringNumber = Mid$(iBuf, i, 1)
          iChar = Asc(IsStringNumber)
          If iChar <> 9 Then Item = Item & IsStringNumber
        Next i
        iBuf = Item
        If UCase$(Left$(iBuf, 8)) = "SILKPOS=" Then
          Item = Right$(iBuf, Len(iBuf) - 8)
          ' Anything after the first ";" is ignored, so "SILKPOS=3;note" yields 3.
          iChar = InStr(Item, ";")
          If iChar <> 0 Then
            Item = Left$(Item, iChar - 1)
          End If
          myFile_Parameter_Sys.SILKPOS = CShort(Item)
        ElseIf UCase$(Left$(iBuf, 6)) = "RECENT" Then
          ' Only RECENT1= through RECENT4= match, because position 7 must be a digit from 1 to 4
          ' and position 8 must be "=". Digit n fills slot n-1.
          If Mid$(iBuf, 8, 1) = "=" Then
            IsStringNumber = Mid$(iBuf, 7, 1)
            If IsStringNumber = "1" Or IsStringNumber = "2" Or IsStringNumber = "3" Or IsStringNumber = "4" Then
              i = CShort(Mid$(iBuf, 7, 1))
              Item = Right$(iBuf, Len(iBuf) - 8)
              iChar = InStr(Item, ";")
              If iChar <> 0 Then
                Item = Left$(Item, iChar - 1)
              End If
              myFile_Parameter_Sys.RECENTFILES(i - 1) = Item
            End If
          End If
        ElseIf UCase$(Left$(iBuf, 12)) = "C_DISP_SORT=" Then
          ' An empty value leaves C_DISP_SORT unchanged, and Val turns non-numeric text into 0.
          If Len(iBuf) > 12 Then
            Item = Right$(iBuf, Len(iBuf) - 12)
            myFile_Parameter_Sys.C_DISP_SORT = CShort(Val(Item))
          End If
        ElseIf UCase$(Left$(iBuf, 9)) = "LANGUAGE=" Then
          Item = Right$(iBuf, Len(iBuf) - 9)
          myFile_Parameter_Sys.LANGUAGE = CShort(Val(Item))
        End If
      Loop
      FNum.Close()
      FNum.Dispose()
    End If
    Load = True
    Exit Function

' A conversion failure such as CShort on non-numeric SILKPOS text ends up here, and the function
' returns its default False.
GetOut:
    If FNum IsNot Nothing Then FNum.Close()
    MsgBox("AccsSVal Error (" & ErrorToString() & ")", MsgBoxStyle.OkOnly, "ERROR")
  End Function

  Public Overrides Function Save(ByRef myFile As PrimitiveFile) As Boolean
    On Error GoTo GetOut
    Dim iBuf As String
    Dim i, j As Short
    Dim StringCount As Integer
    Dim myFile_Parameter_Sys As _ParameterSysFile = CType(myFile, _ParameterSysFile)

    'kill the file first
    FileDelete(FileName)

    Dim f As New Common.FileUtility.ReportOut(FileName, False)
    For i = 1 To 2
      Select Case i
        Case 1
          iBuf = "SILKPOS=" & myFile_Parameter_Sys.SILKPOS
          f.WriteLine(iBuf)
        Case 2
          StringCount = 0 'stays same, if file not found then subtracted one
          For j = 0 To 3
            ' The first empty slot ends the list.
            If Len(myFile_Parameter_Sys.RECENTFILES(j)) = 0 Then Exit For
            ' Missing paths are skipped, and StringCount pulls later numbers down to keep them
            ' contiguous. With A present, B missing and C present, C is written as RECENT2
            ' (2+1-1).
            If Common.FileUtility.GetFileExists(myFile_Parameter_Sys.RECENTFILES(j)) = False Then
              StringCount = StringCount - 1
            Else
              iBuf = "RECENT" & j + 1 + StringCount & "=" & myFile_Parameter_Sys.RECENTFILES(j)
              f.WriteLine(iBuf)
            End If
          Next j

      End Select
    Next i
    ' Str puts a leading space before non-negative numbers, which is why Trim is needed.
    f.WriteLine("C_DISP_SORT=" & Trim(Str(myFile_Parameter_Sys.C_DISP_SORT)))
    f.WriteLine("LANGUAGE=" & Trim(Str(myFile_Parameter_Sys.LANGUAGE)))
    f.Close()
    Save = True
    Exit Function

GetOut:
    MsgBox("AccsSVal Error (" & ErrorToString() & ")", MsgBoxStyle.OkOnly, "ERROR")
  End Function
End Class
End Namespace
