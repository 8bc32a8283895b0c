Imports System.Drawing.Printing

''' <summary>
''' 印刷に使うプリンタを選ぶダイアログ。OK で閉じたとき、選んだプリンタ名が PrinterName に入る。
''' </summary>
Public Class PrinterSelect

    ''' <summary>
    ''' Stays Nothing unless OK is clicked, because only OK_Button_Click assigns it; the caller
    ''' reads it after the dialog closes.
    ''' </summary>
    Public PrinterName As String    '選択したプリンタ名

    Private Sub PrinterSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Every installed printer name becomes an item, so the default printer chosen below can
        ' match one of them.
        For Each p As String In PrinterSettings.InstalledPrinters
            comboBox1.Items.Add(p)
        Next
        ' 通常使うプリンタを選んでおく
        comboBox1.SelectedItem = New PrinterSettings().PrinterName
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        PrinterName = comboBox1.Text
    End Sub

End Class
