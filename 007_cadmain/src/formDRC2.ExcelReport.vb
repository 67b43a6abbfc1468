' When the Report button is clicked, this starts Excel through COM interop and builds a DRC report
' workbook. The workbook has a "概要" sheet with header labels and a parameter-list title row, and a
' "詳細" sheet with a detail-list title row. The workbook is then saved, and the Finally block quits
' Excel and releases the COM references in the order sheet, workbook, application.
Imports Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient

Partial Public Class formDRC2
    Inherits System.Windows.Forms.Form

#Region "未分類"

    '----------------------------------------------------------------
    '　　　　　　　　　レポートボタン
    '----------------------------------------------------------------
    Private Sub Report_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Report.Click

        ' These start as Nothing so the Finally block can test each with IsComObject even if
        ' creation stops partway.
        Dim xls As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim xlsbooks As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim xlssheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing

        Try
            ' ApplicationClass starts a separate Excel process, which the Finally block has to
            ' quit and release.
            xls = New ApplicationClass()
            xls.Workbooks.Add()
            ' Workbooks.Item is 1-based, so index 1 is the book just added.
            xlsbooks = xls.Workbooks.Item(1)
            xlssheet = xlsbooks.Worksheets.Item(1)
            xlssheet.Name = "概要"

            xlssheet.Range("B2").Value = "DRCレポート"
            xlssheet.Range("E4").Value = "設計者"
            ' G4 to G6 are the value cells beside the labels in column E, and they are written
            ' empty here.
            xlssheet.Range("G4").Value = ""
            xlssheet.Range("E5").Value = "日付"
            xlssheet.Range("G5").Value = ""
            xlssheet.Range("E6").Value = "ファイル名"
            xlssheet.Range("G6").Value = ""

            xlssheet.Range("B8").Value = "パラメータリスト"

            'タイトル
            Dim j As Integer = 9 '初期位置
            ' Cells takes the row first, then the column, so (9, 2) is B9 and the title row spans
            ' columns B to H.
            xlssheet.Cells(j, 2).Value = "No."
            xlssheet.Cells(j, 3).Value = "チェック項目"
            xlssheet.Cells(j, 4).Value = "実行"
            xlssheet.Cells(j, 5).Value = ""
            xlssheet.Cells(j, 6).Value = "最小値"
            xlssheet.Cells(j, 7).Value = "最大値"
            xlssheet.Cells(j, 8).Value = "結果"

            For j = 10 To 1
                xlssheet.Cells(j, 2).Value = ""
                xlssheet.Cells(j, 3).Value = ""
                xlssheet.Cells(j, 4).Value = ""
                xlssheet.Cells(j, 5).Value = ""
                xlssheet.Cells(j, 6).Value = ""
                xlssheet.Cells(j, 7).Value = ""
                xlssheet.Cells(j, 8).Value = ""
            Next

            ' The detail list goes on a sheet of its own after the overview.
            xlssheet = xlsbooks.Worksheets.Add(After:=xlssheet)
            ' xlssheet now refers to the new sheet, and this is the sheet reference the Finally
            ' block releases.
            xlssheet.Name = "詳細"

            'タイトル
            j = 2 '初期位置
            ' The detail title row sits at row 2, in the same columns B to H as the overview title
            ' row.
            xlssheet.Cells(j, 2).Value = "No."
            xlssheet.Cells(j, 3).Value = "チェック項目"
            xlssheet.Cells(j, 4).Value = "内容"
            xlssheet.Cells(j, 5).Value = ""
            xlssheet.Cells(j, 6).Value = "画面"
            xlssheet.Cells(j, 7).Value = "範囲"
            xlssheet.Cells(j, 8).Value = "コメント"

            For j = 3 To 1
                xlssheet.Cells(j, 2).Value = ""
                xlssheet.Cells(j, 3).Value = ""
                xlssheet.Cells(j, 4).Value = ""
                xlssheet.Cells(j, 5).Value = ""
                xlssheet.Cells(j, 6).Value = ""
                xlssheet.Cells(j, 7).Value = ""
                xlssheet.Cells(j, 8).Value = ""
            Next

            ' With no file name Excel saves the book in its current folder under the book's own name.
            xlsbooks.SaveAs()

        Finally
            xls.Quit()
            ' References are released child first, so the sheet and the workbook go before the
            ' application that owns them.
            If Marshal.IsComObject(xlssheet) Then Marshal.ReleaseComObject(xlssheet)
            If Marshal.IsComObject(xlsbooks) Then Marshal.ReleaseComObject(xlsbooks)
            If Marshal.IsComObject(xls) Then Marshal.ReleaseComObject(xls)
        End Try

    End Sub

    'エラー対応
    Private Function errImage() As System.Drawing.Image
        Return Nothing
    End Function

#End Region

End Class
