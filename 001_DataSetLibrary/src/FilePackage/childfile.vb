' Keeps the list of child boards attached to a board, read from and written to an XML file that
' has the board's name and a CLD extension. Load walks the ChildBoard/CHILD elements. It asks the
' user to repick or drop any entry whose source file is missing, and it drops entries that no
' index-274 record refers to. It then renumbers the rest so values run 1, 2, 3 in order, rewriting
' the matching records to match. Save writes the list back with Source paths made relative to the
' chosen base, then sets KT(9) on the active board. The three CLD_ helpers share one scan over the
' records from TF_IX(274).SP to EP.
Namespace FilePackage

Public Class ChildFile
    Inherits PrimitiveFile

    ''' <summary>
    ''' Each entry stores Source as a path relative to LoadPath, the file the list was read from.
    ''' </summary>
    Private CHILD_DT As System.Collections.Generic.List(Of Common.CLD_MODULE.CLD)    '子基板情報チャイルド(0)
    Private LoadPath As String = ""

    Public Function DataCount() As Integer
        Return CHILD_DT.Count
    End Function

    Default Public ReadOnly Property GetAt(ByVal index As Integer) As Common.CLD_MODULE.CLD
        Get
            Return CType(CHILD_DT.Item(index), Common.CLD_MODULE.CLD)
        End Get
    End Property

    ''' <summary>
    ''' Returns the Value of the first entry whose Name matches exactly, or -1 when none does.
    ''' </summary>
    Public Function SearchName(ByVal NAME As String) As Integer
        For Each p As Common.CLD_MODULE.CLD In CHILD_DT
            If p.Name = NAME Then
                Return p.Value
            End If
        Next

        Return -1
    End Function

    Public Sub ItemAdd(ByVal NewData As Common.CLD_MODULE.CLD)
        CHILD_DT.Add(NewData)
    End Sub

    Public Sub New()
        MyBase.New()
        CHILD_DT = New System.Collections.Generic.List(Of Common.CLD_MODULE.CLD)
    End Sub

    Public Overrides Function Clone() As Object
        Return Me   'copy not implemented
    End Function

    Public Overrides Function CreateBuilder() As FileBuilder
        Return Nothing
    End Function

    Public Overloads Function Load(ByRef filename As String) As Boolean
        Dim i As Integer
        Dim pfn As String
        Dim xxx As String
        Dim CLD As Common.CLD_MODULE.CLD

        ' Remembered so that Save can resolve the stored relative sources against the file they
        ' were read from.
        LoadPath = filename
        CHILD_DT = New System.Collections.Generic.List(Of Common.CLD_MODULE.CLD)

        If Common.FileUtility.GetFileExists(Common.FileUtility.ChangeExtention(filename, "CLD")) = False Then
            ' No CLD file means no children: the list stays empty and the function returns its
            ' default, False.
            Exit Function
        End If

        Dim xmlf As System.Xml.Linq.XDocument
        xmlf = System.Xml.Linq.XDocument.Load(Common.FileUtility.ChangeExtention(filename, "CLD"))

        Do
SKIP:
            ' Every pass starts from an empty list, so a restart through SKIP rebuilds the list
            ' from the elements that remain.
            Me.CHILD_DT.Clear()
            For Each ele As System.Xml.Linq.XElement In xmlf.Element("ChildBoard").Elements("CHILD")
                i = CInt(ele.Attribute("Value").Value)
                pfn = ele.Attribute("Source").Value
                ' Source is kept relative in the XML and is resolved against the board file for
                ' the existence check.
                pfn = Common.FileUtility.GetAbsoluteUri(filename, pfn)
                xxx = ele.Attribute("Layer").Value

                If Common.FileUtility.GetFileExists(pfn) = False Then       '項目はあるがファイルが存在しない

                    If MsgBox("子基板として指定された基板が存在しません。再設定しますか？" & vbCrLf & _
                                      "Yes(再設定)/No(削除)" & vbCrLf & _
                                      pfn, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                        ' Repeats until the chosen path exists. A cancelled dialog leaves pfn on
                        ' the missing file, so the dialog opens again.
                        Do
                            Dim pDlg As Common.DialogUtility.OpenFileDialogEX = New Common.DialogUtility.OpenFileDialogEX
                            pDlg.InitialDirectory = Common.PathUtility.PCB_DIR

                            pDlg.Filter = Common.UpgradeUtility.ResourcesGetFilter(4127)
                            pDlg.FilterIndex = 1
                            pDlg.RestoreDirectory = True
                            If pDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                ' The attribute gets the relative form, and pfn goes back to the
                                ' absolute form for the loop test.
                                pfn = Common.FileUtility.GetReletiveUri(filename, pDlg.FileName)
                                ele.Attribute("Source").Value = pfn
                                pfn = Common.FileUtility.GetAbsoluteUri(filename, pfn)
                            End If
                        Loop Until Common.FileUtility.GetFileExists(pfn)

                    Else                                                        'No!
                        '削除
                        CLD_DELETE_LPT(i)       'クリア
                        ele.Remove()
                        ' Removing the element changes the sequence being enumerated, so the scan
                        ' restarts over the remaining elements instead of continuing.
                        GoTo SKIP
                    End If
                End If

                If CLD_CHECK_LPT(i) = False Then                            '項目と実体整合性チェック
                    MsgBox("子基板として指定された基板が使用されていない為削除します")
                    ele.Remove()
                    GoTo SKIP
                End If

                '連番チェック
                If (i > Me.CHILD_DT.Count + 1) Then
                    ' Gaps are closed in place. With values 1 and 3, the second entry sees a count
                    ' of 1, so records using 3 are changed to 2 and the attribute becomes 2.
                    CLD_CHANGE_LPT(i, Me.CHILD_DT.Count + 1)
                    i = Me.CHILD_DT.Count + 1
                    ele.Attribute("Value").Value = i.ToString
                End If

                CLD = New Common.CLD_MODULE.CLD
                CLD.Initialize()
                CLD.Value = i
                pfn = Common.FileUtility.GetReletiveUri(filename, pfn)
                CLD.Source = pfn
                CLD.AddLays(Split(xxx, ","))
                Me.ItemAdd(CLD)
            Next

            Exit Do
        Loop

        ' Changes made to the XML during Load stay in memory only; Save rebuilds the file from the
        ' list.
        Return True
    End Function

    Public Overloads Function Save(ByRef filename As String, Optional ByVal tp As Integer = -1) As Boolean
        Dim CLD As Common.CLD_MODULE.CLD
        Dim xele As System.Xml.Linq.XElement

        Dim pfn As String
        Dim rfn As String

        ' With no entries nothing is written, and any existing .CLD file is removed.
        If CHILD_DT.Count < 1 Then                  '無ければ無視
            If Common.FileUtility.GetFileExists(Common.FileUtility.ChangeExtention(filename, "CLD")) Then
                System.IO.File.Delete(Common.FileUtility.ChangeExtention(filename, "CLD"))
            End If
            Return True
        End If

        '   @20170901  SWAP時のバグ対応   基板関連ファイルの場所はすべてロード時のものにあわせる

        If LoadPath = "" Then
            ' Without a prior Load, the target file itself becomes the base for resolving sources.
            LoadPath = filename
        End If

        Dim xmlf As System.Xml.Linq.XDocument = New System.Xml.Linq.XDocument
        xmlf.Add(New System.Xml.Linq.XElement("ChildBoard"))
        ' The file is first written with an empty root, then overwritten below with every entry.
        xmlf.Save(Common.FileUtility.ChangeExtention(filename, "CLD"))

        For Each CLD In CHILD_DT
            xele = New System.Xml.Linq.XElement("CHILD")
            xele.Add(New System.Xml.Linq.XAttribute("Value", CLD.Value))

            pfn = Common.FileUtility.GetAbsoluteUri(LoadPath, CLD.Source)
            ' With the default tp of -1, the path is made relative to the new file. Any tp of 0 or
            ' more keeps it relative to LoadPath.
            rfn = Common.FileUtility.GetReletiveUri(CStr(IIf(tp < 0, filename, LoadPath)), pfn)
            xele.Add(New System.Xml.Linq.XAttribute("Source", rfn))

            xele.Add(New System.Xml.Linq.XAttribute("Layer", CLD.Lay))
            xmlf.Element("ChildBoard").Add(xele)
        Next

        xmlf.Save(Common.FileUtility.ChangeExtention(filename, "CLD"))

        ActiveBoardFile().Pid.PCB_ID.KT(9) = 1     'CLDは「子基板情報」kt9

        Return True
    End Function

    Private Function CLD_CHECK_LPT(ByVal lpt As Integer) As Boolean
        Dim i As Integer

        ' A record with IID 9 makes the scan jump: i becomes R0 - 1 and Next adds one, so scanning
        ' resumes at record R0.
        For i = TF_IX(274).SP To TF_IX(274).EP - 1
            TFDT = TF_DT(i)
            If (TFDT.IID = 9) Then
                i = CInt(TFDT.R0) - 1
            Else
                ' Only records with a nonzero flag, IID 13 and typ 23 count. R7 holds the child's
                ' LPT number.
                If (TFDT.flg <> 0) AndAlso (TFDT.IID = 13) AndAlso (TFDT.typ = 23) Then
                    If (TFDT.R7 = lpt) Then         'LPT番号
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function

    Private Sub CLD_CHANGE_LPT(ByVal _old As Integer, ByVal _new As Integer)
        Dim i As Integer

        For i = TF_IX(274).SP To TF_IX(274).EP - 1
            TFDT = TF_DT(i)
            If (TFDT.IID = 9) Then
                i = CInt(TFDT.R0) - 1
            Else
                If (TFDT.flg <> 0) AndAlso (TFDT.IID = 13) AndAlso (TFDT.typ = 23) Then
                    If (TFDT.R7 = _old) Then         'LPT番号
                        ActiveBoardFile().Tfdt.SetR(i, 7, _new)
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub CLD_DELETE_LPT(ByVal lpt As Integer)
        Dim i As Integer

        For i = TF_IX(274).SP To TF_IX(274).EP - 1
            TFDT = TF_DT(i)
            If (TFDT.IID = 9) Then
                i = CInt(TFDT.R0) - 1
            Else
                If (TFDT.flg <> 0) AndAlso (TFDT.IID = 13) AndAlso (TFDT.typ = 23) Then
                    If (TFDT.R7 = lpt) Then         'LPT番号
                        ' Clearing the flag makes the record fail the flg test, so later scans
                        ' ignore it.
                        ActiveBoardFile().Tfdt.Setflg(i, 0)
                    End If
                End If
            End If
        Next
    End Sub

End Class
End Namespace
