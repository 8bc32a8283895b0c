''' <summary>
''' Shows a print preview while the form that owns it is hidden, lets the user switch between three
''' zoom levels, and lets them pick a printer before closing. The three zoom menu items act as a
''' radio group: each handler sets the preview's zoom and leaves only its own item checked. The
''' cycling item steps through those same handlers in turn. Closing the form by any route shows and
''' refreshes the owner again.
''' </summary>
Public Class frmPreview

    Private Sub frmPreview_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        printPreviewControl1.AutoZoom = True

    End Sub

    Private Sub frmPreview_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' The owner was hidden in Shown, so it must be restored here whichever way the form
        ' closes; this needs an owner to have been set.
        Owner.Show()
        Owner.Refresh()

    End Sub

    Private Sub frmPreview_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Owner.Hide()
    End Sub

    Private Sub Zoom1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Zoom1ToolStripMenuItem.Click

        ' Clicking the item that is already checked changes nothing.
        If Not Zoom1ToolStripMenuItem.Checked Then
            printPreviewControl1.AutoZoom = True
            Zoom1ToolStripMenuItem.Checked = True
            Zoom2ToolStripMenuItem.Checked = False
            Zoom3ToolStripMenuItem.Checked = False
        End If

    End Sub

    Private Sub Zoom2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Zoom2ToolStripMenuItem.Click

        If Not Zoom2ToolStripMenuItem.Checked Then
            printPreviewControl1.Zoom = 1.0
            Zoom1ToolStripMenuItem.Checked = False
            Zoom2ToolStripMenuItem.Checked = True
            Zoom3ToolStripMenuItem.Checked = False
        End If


    End Sub

    Private Sub Zoom3ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Zoom3ToolStripMenuItem.Click

        If Not Zoom3ToolStripMenuItem.Checked Then
            printPreviewControl1.Zoom = 1.5
            Zoom1ToolStripMenuItem.Checked = False
            Zoom2ToolStripMenuItem.Checked = False
            Zoom3ToolStripMenuItem.Checked = True
        End If

    End Sub

    Private Sub AutoZoomToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutoZoomToolStripMenuItem.Click

        ' Cycles auto, then 100%, then 150%, then back to auto; if no item is checked, the click
        ' does nothing.
        If Zoom1ToolStripMenuItem.Checked Then
            Zoom2ToolStripMenuItem_Click(sender, e)
        ElseIf Zoom2ToolStripMenuItem.Checked Then
            Zoom3ToolStripMenuItem_Click(sender, e)
        ElseIf Zoom3ToolStripMenuItem.Checked Then
            Zoom1ToolStripMenuItem_Click(sender, e)
        End If

    End Sub

    Private Sub PrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintToolStripMenuItem.Click

        Dim PrinterSelector As New PrinterSelect

        PrinterSelector.ShowDialog(Me)

        ' Cancel leaves the printer settings alone and keeps the preview open.
        If PrinterSelector.DialogResult = Windows.Forms.DialogResult.Cancel Then
            PrinterSelector.Dispose()
            Exit Sub
        End If

        PrinterSelector.Dispose()
        printPreviewControl1.Document.PrinterSettings.PrinterName = PrinterSelector.PrinterName

        ' No printing happens in this form; checking this item and closing are the only effects of
        ' choosing a printer.
        PrintMenuToolStripMenuItem.Checked = True

        Me.Close()


    End Sub

End Class
