''' <summary>Printing through PrinterSelect to the CUPS-PDF queue, and text placed on the page.</summary>
Public Class PrintTests

    <Theory>
    <InlineData("RecordPrintToolStripMenuItem")>
    <InlineData("GraphPrintToolStripMenuItem")>
    <InlineData("BlankPrintToolStripMenuItem")>
    Public Sub Previews_PrintTheShownMonthOnOnePageOnlyAfterOK(menu As String)
        Ui.Run(Sub()
                   Using main As frmMain = MainWithSample()
                       WithWindow(Of Form)(
                           Sub() Item(main, menu).PerformClick(),
                           Sub(p)
                               Dim print = Item(p, "PrintToolStripMenuItem")
                               Dim before As String() = Pdfs()
                               ' Cancel in the printer dialog must print nothing and leave the
                               ' preview and its Print item enabled.
                               AnswerPrinter(Sub() print.PerformClick(), "Cancel_Button")
                               Assert.True(p.Enabled)
                               Assert.True(print.Enabled)
                               ' After OK the shown month is printed; the assert below expects
                               ' exactly one new PDF of one page, so the cancelled attempt sent
                               ' nothing.
                               AnswerPrinter(Sub() print.PerformClick(), "OK_Button")
                               Assert.True(p.Enabled)
                               ' キャンセルでは何も印刷されず、OK で 1 ページの PDF が 1 つだけ
                               Assert.Equal({1}, NewPdfPages(before))
                           End Sub)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub RecordTablePreview_ReportsAFailedPrintAndStaysUsable()
        Ui.Run(Sub()
                   Using main As frmMain = MainWithSample()
                       WithWindow(Of frmPreview2)(
                           Sub() Item(main, "RecordPrintToolStripMenuItem").PerformClick(),
                           Sub(p)
                               ' 数字でない測定値 (全角の３) で印刷が失敗する
                               CType(Field(p, "dtData"), DataTable).Select("Date = #2025/11/01#")(0)("High1") = "13３"
                               Dim shown As String = Nothing
                               Dim box As New Timer With {.Interval = 200}
                               AddHandler box.Tick, Sub()
                                                        ' The error box is the newest visible form that is
                                                        ' not the preview, the main window or the printer
                                                        ' dialog.
                                                        Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible AndAlso x IsNot p AndAlso x IsNot main AndAlso TypeOf x IsNot PrinterSelect)
                                                        If f Is Nothing Then Return
                                                        ' Its title is kept for the assertion before it is
                                                        ' closed, so printing can return.
                                                        shown = f.Text
                                                        f.Close()
                                                    End Sub
                               box.Start()
                               Dim print = Item(p, "PrintToolStripMenuItem")
                               ' OK lets printing start, so it meets the bad reading.
                               AnswerPrinter(Sub() print.PerformClick(), "OK_Button")
                               box.Dispose()
                               Assert.Equal("印刷", shown)
                               ' After the failure the preview and its Print item stay usable.
                               Assert.True(p.Enabled)
                               Assert.True(print.Enabled)
                           End Sub)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub DataListPreview_PrintsAfterOKAndStaysOpenOnCancel()
        Ui.Run(Sub()
                   Using main As frmMain = MainWithSample()
                       Dim before As String() = Pdfs()
                       WithWindow(Of frmPreview)(
                           Sub() Item(main, "DataListToolStripMenuItem").PerformClick(),
                           Sub(p)
                               Dim print = Item(p, "PrintToolStripMenuItem")
                               AnswerPrinter(Sub() print.PerformClick(), "Cancel_Button")
                               ' Cancel leaves the preview open and the print item unchecked.
                               Assert.True(p.Visible)
                               Assert.False(p.PrintMenuToolStripMenuItem.Checked)
                               AnswerPrinter(Sub() print.PerformClick(), "OK_Button")
                               ' OK checks the item; WithWindow then closes the preview if it is
                               ' still open, and frmMain prints the data list.
                               Assert.True(p.PrintMenuToolStripMenuItem.Checked)
                           End Sub)
                       ' 90 rows print as one two-page PDF, matching the two preview pages.
                       Assert.Equal({2}, NewPdfPages(before))
                   End Using
               End Sub)
    End Sub

    ' Some pixel in the area (in millimetres on the page) is dark.
    Private Shared Function DarkIn(bmp As Bitmap, page As Point, left As Single, top As Single, right As Single, bottom As Single) As Boolean
        ' 96 / 25.4 is about 3.78 pixels per millimetre, so 10 mm spans about 38 pixels.
        Const PxPerMm As Single = 96 / 25.4F    'Mono の倍率100%のプレビューは 96dpi で描く
        ' Millimetres are measured from the page's top-left pixel and rounded; both ends of each
        ' range are included.
        For x As Integer = CInt(page.X + left * PxPerMm) To CInt(page.X + right * PxPerMm)
            For y As Integer = CInt(page.Y + top * PxPerMm) To CInt(page.Y + bottom * PxPerMm)
                Dim c As Color = bmp.GetPixel(x, y)
                ' Dark means every channel is below 100, which the white page never is.
                If c.R < 100 AndAlso c.G < 100 AndAlso c.B < 100 Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub RecordTablePreview_PlacesTheTitleAndReadingsInTheirAreas()
        Ui.Run(Sub()
                   Using main As frmMain = MainWithSample()
                       WithWindow(Of frmPreview2)(
                           Sub() Item(main, "RecordPrintToolStripMenuItem").PerformClick(),
                           Sub(p)
                               Dim preview = Ctl(Of PrintPreviewControl)(p, "printPreviewControl1")
                               ' 100 percent zoom makes the 96-dpi conversion in DarkIn hold;
                               ' DoEvents lets the preview repaint before it is captured.
                               Item(p, "Zoom2ToolStripMenuItem").PerformClick()
                               Application.DoEvents()
                               Dim bmp As New Bitmap(preview.Width, preview.Height)
                               preview.DrawToBitmap(bmp, New Rectangle(0, 0, preview.Width, preview.Height))
                               ' 用紙の左上 (最初の白い画素)
                               Dim white As Integer = Color.White.ToArgb()
                               ' Row 300 crosses from the non-white surround into the page, so the
                               ' first white pixel there is the page's left edge.
                               Dim px As Integer = Enumerable.Range(0, bmp.Width).First(Function(x) bmp.GetPixel(x, 300).ToArgb() = white)
                               ' The top edge is the first white pixel down the column 5 pixels
                               ' inside that left edge.
                               Dim page As New Point(px, Enumerable.Range(0, bmp.Height).First(Function(y) bmp.GetPixel(px + 5, y).ToArgb() = white))
                               ' 表題は 15～29mm の高さ、11月1日の午前の脈拍 [70] は x 95～115mm, y 54～61mm の枠の中
                               Assert.True(DarkIn(bmp, page, 15, 15, 195, 29))
                               ' The inner area keeps 1 mm clear of the cell's edges, so only the
                               ' reading's text, not the cell border, can be dark there.
                               Assert.True(DarkIn(bmp, page, 96, 55, 114, 60))
                               ' The band just below the title must stay blank.
                               Assert.False(DarkIn(bmp, page, 15, 30, 150, 35))
                           End Sub)
                   End Using
               End Sub)
    End Sub
End Class
