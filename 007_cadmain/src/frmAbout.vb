' Fills an About dialog when it loads, closes it on OK, and opens the product web page in the
' default browser when the link label is clicked. Apart from the model name and version number,
' its text comes from numbered resource strings fetched through UpgradeUtility.ResourcesGetString.
Imports DataSetLibrary.FilePackage
Imports Common

Public NotInheritable Class frmAbout

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        If License.PROTECT_K_SW = 0 Then i = -1 Else i = License.MODELNO
        Text = ModelName & " " & UpgradeUtility.ResourcesGetString(6967)

        LabelProductName.Text = ""
        LabelTitle.Text = ModelName 'モデル名
        LabelVersion.Text = UpgradeUtility.ResourcesGetString(9824, My.Application.Info.Version.ToString(3)) 'バージョン(リビジョンを含まない)
        ' Model numbers 21 and 22 get their own descriptions. In that branch the Select reads
        ' LicenseKey.MODELNO, so any other value there leaves the description box as it was.
        If License.MODELNO = 21 Or License.MODELNO = 22 Then
            Select Case LicenseKey.MODELNO
                Case 21
                    TextBoxDescription.Text = UpgradeUtility.ResourcesGetString(8779) '●説明
                Case 22
                    TextBoxDescription.Text = UpgradeUtility.ResourcesGetString(8780) '●説明
            End Select
        Else
            ' PayViewSim picks among three descriptions. A value outside 0 to 2 leaves the
            ' description text unchanged.
            Select Case PayViewSim
                Case 0
                    TextBoxDescription.Text = UpgradeUtility.ResourcesGetString(1389) '●説明
                Case 1
                    TextBoxDescription.Text = UpgradeUtility.ResourcesGetString(9411)
                Case 2
                    TextBoxDescription.Text = UpgradeUtility.ResourcesGetString(9410)
            End Select
        End If
        LabelCompanyName.Text = UpgradeUtility.ResourcesGetString(9825)
        LabelHomePage.Text = UpgradeUtility.ResourcesGetString(9826)
        LabelCopyright.Text = UpgradeUtility.ResourcesGetString(9827)
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub LinkLabelHomePage_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelHomePage.LinkClicked
        System.Diagnostics.Process.Start("http://www.pcb-tools.example")
    End Sub


End Class
