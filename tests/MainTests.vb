Imports System.Drawing.Printing

''' <summary>The main window and the windows it opens, with data/sample.txt loaded.</summary>
Public Class MainTests

    <Fact>
    Public Sub OpenFile_LoadsTheSampleAndKeepsItWhenAFileIsRefused()
        ' Ui.Run executes the body on its own STA thread and rethrows any failure, so the windows
        ' are created and driven on that thread.
        Ui.Run(Sub()
                   Using main As New frmMain
                       main.Show()
                       ' No file is loaded yet, so the graph menu starts disabled.
                       Assert.False(Item(main, "GraphToolStripMenuItem").Enabled)
                       main.OpenFile(Sample)
                       Dim loaded As DataTable = main.dtData
                       ' The sample's data lines, without the header and name lines, give 90 rows.
                       Assert.Equal(90, loaded.Rows.Count)
                       Assert.Equal("山田 花子", main.RecordName)
                       ' Startp and Endp are the smallest and largest dates found, and Currentp
                       ' starts at Endp.
                       Assert.Equal(New Date(2025, 9, 1), main.Startp)
                       Assert.Equal(New Date(2025, 11, 30), main.Endp)
                       Assert.Equal(main.Endp, main.Currentp)
                       ' 測定値のない日は DBNull ではなく ""
                       Assert.Equal("", loaded.Select("Date = #2025/10/05#")(0)("High1"))
                       Assert.True(Item(main, "GraphToolStripMenuItem").Enabled)

                       ' A temporary file does not have the .txt extension, so CheckFile refuses
                       ' it and OpenFile shows its message box.
                       Dim bad As String = Path.GetTempFileName()
                       ' WithWindow finds the newest visible form, the box rather than the main
                       ' window, and closes it so OpenFile can return.
                       WithWindow(Of Form)(Sub() main.OpenFile(bad), Sub(box) Assert.NotSame(main, box))
                       ' The same table object is still loaded, so the refused file changed
                       ' nothing.
                       Assert.Same(loaded, main.dtData)
                       Assert.Equal("山田 花子", main.RecordName)
                       File.Delete(bad)
                   End Using
               End Sub)
    End Sub

    ' At least 15 of the 25 pixels around (x, y) are blue: a dot, not a line through it.
    Private Shared Function BlueDot(bmp As Bitmap, x As Integer, y As Integer) As Boolean
        Dim n As Integer = 0
        For dx As Integer = -2 To 2
            For dy As Integer = -2 To 2
                ' Only exact pure blue counts, so anti-aliased edges and other colours are
                ' ignored.
                If bmp.GetPixel(x + dx, y + dy).ToArgb() = Color.Blue.ToArgb() Then n += 1
            Next
        Next
        ' A one-pixel line through the centre colours 5 of the 25 pixels and a two-pixel line
        ' about 10, both below 15.
        Return n >= 15
    End Function

    <Fact>
    Public Sub Graph1_ShowsTheMonthsReadingsAndMovesBetweenMonths()
        Ui.Run(Sub()
                   Using main As frmMain = MainWithSample()
                       WithWindow(Of Graph1)(
                           Sub() Item(main, "GraphToolStripMenuItem").PerformClick(),
                           Sub(g)
                               Dim months = Ctl(Of ComboBox)(g, "comboBox1")
                               Dim picture = Ctl(Of PictureBox)(g, "pictureBox1")
                               Dim before = Ctl(Of Button)(g, "BeforeButton")
                               Dim nxt = Ctl(Of Button)(g, "NextButton")
                               ' One item per month from Startp to Endp, written as year, 年,
                               ' two-digit month and 月.
                               Assert.Equal({"2025年09月", "2025年10月", "2025年11月"}, months.Items.Cast(Of String)())
                               ' Index 2 is the month of Currentp, which OpenFile set to Endp.
                               Assert.Equal(2, months.SelectedIndex)
                               ' Next is disabled on the last month.
                               Assert.False(nxt.Enabled)
                               ' 11月1日 午前の最高血圧: x = 60 + 22 * 日 - 11, y = 490 - (値 - 50) * 2
                               Dim row As DataRow = main.dtData.Select("Date = #2025/11/01#")(0)
                               ' For day 1, x is 60 + 22 - 11 = 71; a reading of 130 would give y
                               ' = 490 - 80 * 2 = 330.
                               Assert.True(BlueDot(CType(picture.Image, Bitmap), 71, 490 - (CInt(row("High1")) - 50) * 2))

                               ' 脈拍: y = 490 - 値 * 4
                               Dim bloodPressure As Image = picture.Image
                               Ctl(Of RadioButton)(g, "radioButton2").Checked = True
                               ' Switching to pulse creates a new Image rather than redrawing the
                               ' old one.
                               Assert.NotSame(bloodPressure, picture.Image)
                               ' A pulse of 70 would sit at y = 490 - 280 = 210.
                               Assert.True(BlueDot(CType(picture.Image, Bitmap), 71, 490 - CInt(row("Palse1")) * 4))

                               ' Moving back from the last month selects the middle one and
                               ' re-enables Next.
                               before.PerformClick()
                               Assert.Equal(1, months.SelectedIndex)
                               Assert.True(nxt.Enabled)
                               ' 10月5日は測定値がないので、その日の列に点はない
                               Dim bmp As Bitmap = CType(picture.Image, Bitmap)
                               ' The day-5 column: 60 + 110 - 11 = 159.
                               Dim x As Integer = 60 + 22 * 5 - 11
                               ' Range(92, 396) scans y from 92 to 487, and no dot may appear
                               ' anywhere in that column.
                               Assert.False(Enumerable.Range(92, 396).Any(Function(y) BlueDot(bmp, x, y)))
                               ' The next day's column, 22 pixels to the right, does have its dot,
                               ' so the empty column is not just an empty image.
                               Assert.True(BlueDot(bmp, x + 22, 490 - CInt(main.dtData.Select("Date = #2025/10/06#")(0)("Palse1")) * 4))
                               before.PerformClick()
                               Assert.Equal(0, months.SelectedIndex)
                               ' Back on the first month, Before is disabled; Next then moves
                               ' forward again.
                               Assert.False(before.Enabled)
                               nxt.PerformClick()
                               Assert.Equal(1, months.SelectedIndex)
                               Assert.True(before.Enabled)
                           End Sub)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Graph1_WithNoMonthSelectedMovesOnlyForward()
        Ui.Run(Sub()
                   Using main As frmMain = MainWithSample()
                       ' No item matches this month, so the graph opens with nothing selected.
                       main.Currentp = New Date(2026, 1, 1)    '記録の範囲外の月
                       WithWindow(Of Graph1)(
                           Sub() Item(main, "GraphToolStripMenuItem").PerformClick(),
                           Sub(g)
                               Dim months = Ctl(Of ComboBox)(g, "comboBox1")
                               Dim picture = Ctl(Of PictureBox)(g, "pictureBox1")
                               Assert.Equal(-1, months.SelectedIndex)
                               ' With nothing selected, Before, a wheel turn and a radio change
                               ' must neither move the selection nor throw.
                               Ctl(Of Button)(g, "BeforeButton").PerformClick()
                               ' OnMouseWheel is protected, so it is invoked through reflection
                               ' with a delta of 120.
                               picture.GetType().GetMethod("OnMouseWheel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(picture, {New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120)})
                               Ctl(Of RadioButton)(g, "radioButton2").Checked = True
                               Assert.Equal(-1, months.SelectedIndex)
                               ' From no selection, Next goes to the first month and draws an
                               ' image.
                               Ctl(Of Button)(g, "NextButton").PerformClick()
                               Assert.Equal(0, months.SelectedIndex)
                               Assert.NotNull(picture.Image)
                           End Sub)
                   End Using
               End Sub)
    End Sub

    <Theory>
    <InlineData("RecordPrintToolStripMenuItem", GetType(frmPreview2))>
    <InlineData("GraphPrintToolStripMenuItem", GetType(frmPreview3))>
    <InlineData("BlankPrintToolStripMenuItem", GetType(frmPreview4))>
    Public Sub Previews_WithNoMonthShowAndPrintNothing(menu As String, window As Type)
        Ui.Run(Sub()
                   Using main As frmMain = MainWithSample()
                       ' 基準日が範囲外なら月は選ばれず、印刷は何もしない (プリンタを聞かれたら OK)
                       main.Currentp = New Date(2026, 1, 1)
                       ' Polls every 200 ms and clicks OK on any open PrinterSelect, so the test
                       ' passes whether or not a printer is asked for.
                       Dim ok As New Timer With {.Interval = 200}
                       AddHandler ok.Tick, Sub() Application.OpenForms.OfType(Of PrinterSelect)().ToList().ForEach(Sub(d) Ctl(Of Button)(d, "OK_Button").PerformClick())
                       WithWindow(Of Form)(
                           Sub() Item(main, menu).PerformClick(),
                           Sub(p)
                               Assert.Equal(-1, Ctl(Of ComboBox)(p, "comboBox1").SelectedIndex)
                               ok.Start()
                               ' Printing with no month selected must return with the preview
                               ' still enabled.
                               Item(p, "PrintToolStripMenuItem").PerformClick()
                               ' Dispose stops the polling once the print click has returned.
                               ok.Dispose()
                               Assert.True(p.Enabled)
                           End Sub)
                       ' 開始月が終了月より後なら月はなく、プレビューするページもない
                       Dim empty As Object = Activator.CreateInstance(window)
                       empty.Currentp = main.Endp
                       ' Startp one month after Endp leaves no month between them.
                       empty.Startp = main.Endp.AddMonths(1)
                       empty.Endp = main.Endp
                       ' Shown modeless with main as owner, so the checks below run after the
                       ' window has loaded.
                       empty.Show(main)
                       Assert.Equal(0, Ctl(Of ComboBox)(empty, "comboBox1").Items.Count)
                       Assert.Null(Ctl(Of PrintPreviewControl)(empty, "printPreviewControl1").Document)
                       empty.Close()
                   End Using
               End Sub)
    End Sub

    <Theory>
    <InlineData("RecordPrintToolStripMenuItem", GetType(frmPreview2))>
    <InlineData("GraphPrintToolStripMenuItem", GetType(frmPreview3))>
    <InlineData("BlankPrintToolStripMenuItem", GetType(frmPreview4))>
    Public Sub Previews_ListTheMonthsFollowTheChoiceAndCycleTheZoom(menu As String, window As Type)
        Ui.Run(Sub()
                   Using main As frmMain = MainWithSample()
                       WithWindow(Of Form)(
                           Sub() Item(main, menu).PerformClick(),
                           Sub(p)
                               Assert.IsType(window, p)
                               ' The main window is hidden while a preview is open and shown again
                               ' once it closes.
                               Assert.False(main.Visible)
                               Dim months = Ctl(Of ComboBox)(p, "comboBox1")
                               Dim preview = Ctl(Of PrintPreviewControl)(p, "printPreviewControl1")
                               Assert.Equal({"2025年09月", "2025年10月", "2025年11月"}, months.Items.Cast(Of String)())
                               Assert.Equal(2, months.SelectedIndex)
                               ' StartPage follows the selected month index, so the preview holds
                               ' one page per month.
                               Assert.Equal(2, preview.StartPage)
                               months.SelectedIndex = 0
                               Assert.Equal(0, preview.StartPage)

                               ' Zoom2 sets 100 percent and unchecks the other zoom items.
                               Item(p, "Zoom2ToolStripMenuItem").PerformClick()
                               Assert.Equal(1.0, preview.Zoom)
                               Assert.False(Item(p, "Zoom1ToolStripMenuItem").Checked)
                               Dim ctrlZ = Item(p, "AutoZoomToolStripMenuItem")
                               ' Ctrl+Z cycles the zoom: from 100 percent to 150 percent with
                               ' Zoom3 checked, then to automatic with Zoom1 checked.
                               Assert.Equal(Keys.Control Or Keys.Z, ctrlZ.ShortcutKeys)
                               ctrlZ.PerformClick()
                               Assert.Equal(1.5, preview.Zoom)
                               Assert.True(Item(p, "Zoom3ToolStripMenuItem").Checked)
                               ctrlZ.PerformClick()
                               Assert.True(preview.AutoZoom)
                               Assert.True(Item(p, "Zoom1ToolStripMenuItem").Checked)
                           End Sub)
                       Assert.True(main.Visible)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub DataList_PreviewsTheRecordsOnTwoPagesAndPrintsNothingWhenClosed()
        Ui.Run(Sub()
                   Using main As frmMain = MainWithSample()
                       ' printDocument1 is a WithEvents property, which Field tries before looking
                       ' for a plain field.
                       Dim doc = CType(Field(main, "printDocument1"), PrintDocument)
                       ' Snapshot of the existing PDFs, used later to show that no print job was
                       ' sent.
                       Dim before As String() = Pdfs()
                       ' The preview is closed without choosing print, so
                       ' DataListToolStripMenuItem_Click prints nothing.
                       WithWindow(Of frmPreview)(
                           Sub() Item(main, "DataListToolStripMenuItem").PerformClick(),
                           Sub(p) Assert.Same(doc, p.printPreviewControl1.Document))
                       ' 90 日分は 1 ページに収まらない
                       Dim pages As New PreviewPrintController
                       ' PreviewPrintController renders pages in memory; BeginPrint resets
                       ' PrintingLine, so this run starts again at row 0.
                       doc.PrintController = pages
                       doc.Print()
                       ' 90 rows do not fit on one page and end on the second.
                       Assert.Equal(2, pages.GetPreviewPageInfo().Length)
                       ' Gives a print job, had one been sent, time to appear as a PDF.
                       Threading.Thread.Sleep(3000)
                       Assert.Empty(Pdfs().Except(before))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutBox_ShowsTheProductNameAndVersion()
        Ui.Run(Sub()
                   Using main As frmMain = MainWithSample()
                       WithWindow(Of AboutBox1)(
                           Sub() Item(main, "AboutToolStripMenuItem").PerformClick(),
                           Sub(a)
                               Assert.Equal("血圧・脈拍記録", Ctl(Of Label)(a, "labelProductName").Text)
                               Assert.Equal("バージョン 1.0.0.0", Ctl(Of Label)(a, "labelVersion").Text)
                           End Sub)
                   End Using
               End Sub)
    End Sub
End Class
