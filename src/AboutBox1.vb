''' <summary>
''' Fills the about dialog's labels and description box from the application's assembly information
''' when the form loads, and closes the form from the OK handler.
''' </summary>
Public NotInheritable Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' テキストをダイアログに書き込む
        labelProductName.Text = My.Application.Info.ProductName                     '   製品名
        labelVersion.Text = String.Format("バージョン {0}", My.Application.Info.Version.ToString)  '   バージョン
        labelCopyright.Text = My.Application.Info.Copyright                         '   著作権
        labelCompanyName.Text = My.Application.Info.CompanyName                     '   会社名
        textBoxDescription.Text = My.Application.Info.Description                   '   説明
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub tableLayoutPanel_Paint(sender As Object, e As PaintEventArgs) Handles tableLayoutPanel.Paint

    End Sub
End Class
