''' <summary>
''' Shows a month-by-month preview of blood-pressure and pulse records taken from the owner form's
''' table, and prints one chosen month to a chosen printer. On load, the owner's table is copied and
''' the months from Startp to Endp are counted into pages and listed in comboBox1. printDocument1
''' then feeds the preview one month per page in that same order, so a combo index and a preview
''' page index name the same month. Printing uses printDocument2 for the month shown in the combo.
''' Both documents draw through PrintOnePage, whose helpers apply the hard-margin offset only when
''' printType is False.
''' </summary>
Public Class frmPreview2

    ''' <summary>
    ''' Private copy of the owner's table, so the row filters set here never touch the data the
    ''' owner form shows.
    ''' </summary>
    Private dtData As DataTable
    ''' <summary>
    ''' Default view of dtData; its RowFilter is narrowed to one month before each page is drawn,
    ''' and PrintOnePage reads that month's rows from it.
    ''' </summary>
    Private dtView As DataView

    ''' <summary>
    ''' The caller must set RecordName, ListStyle, Currentp, Startp and Endp before the form loads,
    ''' because Load builds the page list and the combo from them. RecordName heads the page title.
    ''' </summary>
    Public RecordName As String
    ''' <summary>
    ''' ListStyle 0 gives a green header with yellow bands on days 1, 3, 5 and so on. Any other
    ''' value gives a blue header, and ListStyle 1 also adds light blue bands on days that
    ''' Class1.CheckDate accepts.
    ''' </summary>
    Public ListStyle As Integer '一覧表形式
    ''' <summary>
    ''' Picks the month first selected in comboBox1; if it falls outside Startp..Endp, nothing is
    ''' selected and printing does nothing.
    ''' </summary>
    Public Currentp As Date '基準日
    ''' <summary>
    ''' Only the year and month of Startp and Endp are used, and both end months are included.
    ''' </summary>
    Public Startp As Date   '開始月
    Public Endp As Date     '終了月
    '横ずらし　縦ずらし
    Private xd As Single
    ''' <summary>
    ''' xd and yd hold the printer's hard margins in millimetres. They are subtracted from every
    ''' coordinate when really printing, so layout positions measure from the paper edge rather than
    ''' from the printable area's corner.
    ''' </summary>
    Private yd As Single
    ''' <summary>
    ''' True while previewing and False once the print command runs; every drawing helper branches
    ''' on it.
    ''' </summary>
    Private printType As Boolean ' プリンタの種類

    ''' <summary>
    ''' Number of months, and so of preview pages, as counted by MaxPageCount.
    ''' </summary>
    Private MaxPrintPage As Integer
    ''' <summary>
    ''' Index into DataDate of the next preview page to draw; printDocument1_PrintPage advances it.
    ''' </summary>
    Private PrintingPage As Integer
    ''' <summary>
    ''' One entry per page, each holding year*100+month in ascending order, filled by SetComboBox2.
    ''' </summary>
    Private DataDate() As Long

    '
    ' フォームロード時の処理
    '
    Private Sub frmPreview2_Load(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles Me.Load
        printPreviewControl1.AutoZoom = True
        ' CType fails unless the owner is a frmMain. Copy gives this form its own table to filter.
        dtData = CType(Me.Owner, frmMain).dtData.Copy
        dtView = dtData.DefaultView
        dtView.Sort = "Date ASC"
        ' The page count must come before Resize and SetComboBox2, which writes DataDate by index
        ' up to that count.
        MaxPrintPage = MaxPageCount()
        PrintingPage = 0
        Array.Resize(DataDate, MaxPrintPage)
        Call SetComboBox2()
        printType = True
        ' With no month in the range there is no page to preview.
        If MaxPrintPage > 0 Then printPreviewControl1.Document = printDocument1
    End Sub

    '
    ' フォームクローズ時の処理
    '
    Private Sub frmPreview2_FormClosing(ByVal sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes the Hide done in Shown, so the owner reappears when the preview closes.
        Me.Owner.Show()
        Me.Owner.Refresh()
    End Sub

    ' 
    ' フォーム表示時の処理
    ' 
    Private Sub frmPreview2_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' The owner is hidden only once this form is on screen.
        Me.Owner.Hide()
    End Sub

    '
    ' メニューのズームを全面表示に変更する
    '
    Private Sub Zoom1ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Zoom1ToolStripMenuItem.Click
        ' Each zoom item acts only when it is not already checked, and it leaves exactly one of
        ' the three items checked. Assigning Zoom in the other two handlers turns AutoZoom off in
        ' PrintPreviewControl, so AutoZoom must be set back here for the fit-to-window view.
        If Me.Zoom1ToolStripMenuItem.Checked = False Then
            Me.printPreviewControl1.AutoZoom = True
            Me.Zoom1ToolStripMenuItem.Checked = True
            Me.Zoom2ToolStripMenuItem.Checked = False
            Me.Zoom3ToolStripMenuItem.Checked = False
        End If
    End Sub

    '
    ' メニューのズームを100%表示に変更する
    '
    Private Sub Zoom2ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Zoom2ToolStripMenuItem.Click
        If Me.Zoom2ToolStripMenuItem.Checked = False Then
            Me.printPreviewControl1.Zoom = 1
            Me.Zoom1ToolStripMenuItem.Checked = False
            Me.Zoom2ToolStripMenuItem.Checked = True
            Me.Zoom3ToolStripMenuItem.Checked = False
        End If
    End Sub

    '
    ' メニューのズームを150%表示に変更する
    '
    Private Sub Zoom3ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Zoom3ToolStripMenuItem.Click
        If Me.Zoom3ToolStripMenuItem.Checked = False Then
            Me.printPreviewControl1.Zoom = 1.5
            Me.Zoom1ToolStripMenuItem.Checked = False
            Me.Zoom2ToolStripMenuItem.Checked = False
            Me.Zoom3ToolStripMenuItem.Checked = True
        End If
    End Sub

    ' 
    ' ズーム倍率の自動切替
    ' 
    Private Sub AutoZoomToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AutoZoomToolStripMenuItem.Click
        ' Cycles full view → 100% → 150% → full view, moving to the item after the checked one.
        ' With no item checked, nothing changes.
        If Me.Zoom1ToolStripMenuItem.Checked = True Then
            Me.Zoom2ToolStripMenuItem_Click(sender, e)
        ElseIf Me.Zoom2ToolStripMenuItem.Checked = True Then
            Me.Zoom3ToolStripMenuItem_Click(sender, e)
        ElseIf Me.Zoom3ToolStripMenuItem.Checked = True Then
            Me.Zoom1ToolStripMenuItem_Click(sender, e)
        End If
    End Sub

    '
    ' メニューの印刷実行
    '
    Private Sub PrintToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        ' With no month selected there is no month to print.
        If comboBox1.SelectedIndex < 0 Then Return
        ' A Cancel result stops here; any other result goes on to print to the dialog's
        ' PrinterName.
        Dim dlg As New PrinterSelect
        dlg.ShowDialog(Me)
        If dlg.DialogResult = Windows.Forms.DialogResult.Cancel Then
            dlg.Dispose()
            Return
        End If
        dlg.Dispose()
        Me.PrintToolStripMenuItem.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        ' Print runs synchronously, so the form is disabled until it returns or fails and is then
        ' re-enabled in Finally. A failure is reported and the form stays open.
        Me.Enabled = False

        Dim myyear As Integer
        Dim mymonth As Integer
        Dim cls As New Class1
        Dim mydays As Integer

        ' Combo text has the form year 年 month 月: the four-digit year is at positions 0–3, 年 is at
        ' 4, and the two-digit month is at 5–6.
        myyear = Convert.ToInt16(comboBox1.Text.Substring(0, 4))
        mymonth = Convert.ToInt16(comboBox1.Text.Substring(5, 2))
        mydays = cls.MaxDays(myyear, mymonth)
        Dim tmpDate As String = myyear.ToString("0000") + "/" + mymonth.ToString("00") + "/"
        ' The filter spans day 1 to the month's last day from Class1.MaxDays. PrintOnePage sets
        ' the same filter again when it draws.
        dtView.RowFilter = "Date >= #" + tmpDate + "1# and Date <= #" + tmpDate + mydays.ToString() + "#"
        dtView.Sort = "Date ASC"

        Dim myPaperSize As Printing.PaperSize

        printDocument2.PrinterSettings.PrinterName = dlg.PrinterName

        ' Keeps the last A4 size the printer reports; if it reports none, the paper size stays as
        ' it was.
        For Each myPaperSize In printDocument2.PrinterSettings.PaperSizes
            If myPaperSize.Kind = Printing.PaperKind.A4 Then printDocument2.DefaultPageSettings.PaperSize = myPaperSize
        Next

        printDocument2.DefaultPageSettings.Landscape = False
        ' HardMarginX and HardMarginY are in hundredths of an inch, and 0.254 turns them into
        ' millimetres to match the Millimeter page unit; for example, 25 becomes 6.35 mm.
        xd = printDocument2.DefaultPageSettings.HardMarginX * 0.254F
        yd = printDocument2.DefaultPageSettings.HardMarginY * 0.254F
        ' StandardPrintController prints without the progress dialog that the default controller
        ' shows.
        printDocument2.PrintController = New Printing.StandardPrintController()
        ' From here on, the drawing helpers subtract xd and yd.
        printType = False
        Try
            ' Raises printDocument2.PrintPage only once, since that handler sets HasMorePages to
            ' False.
            printDocument2.Print()
        Catch ex As Exception
            MessageBox.Show("印刷できませんでした。" & vbCrLf & ex.Message, "印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            PrintToolStripMenuItem.Enabled = True
        End Try
    End Sub

    Private Sub SetComboBox()
        Dim maxmonth As Integer
        Dim minmonth As Integer
        Dim i As Integer = 0
        For j As Integer = Endp.Year To Startp.Year Step -1
            If j = Endp.Year Then
                maxmonth = Endp.Month
            Else
                maxmonth = 12
            End If
            If j = Startp.Year Then
                minmonth = Startp.Month
            Else
                minmonth = 1
            End If
            For k As Integer = maxmonth To minmonth Step -1
                DataDate(i) = j * 100 + k
                comboBox1.Items.Add(j.ToString("0000") + "年" + k.ToString("00") + "月")
                i += 1
            Next
        Next
        comboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills DataDate and comboBox1 in ascending month order, the same order MaxPageCount counts
    ''' and printDocument1 draws, so combo index i is preview page i. The first year starts at
    ''' Startp.Month, the last year stops at Endp.Month, and years between take 1 to 12; for
    ''' example, November of one year to February of the next gives 11, 12, 1, 2. SelectedIndex ends
    ''' at Currentp's month, or at -1 when that month is absent.
    ''' </summary>
    Private Sub SetComboBox2()
        Dim maxmonth As Integer
        Dim minmonth As Integer
        Dim cyear As Integer = Me.Currentp.Year
        Dim cmonth As Integer = Me.Currentp.Month
        Dim i As Integer = 0
        Dim j As Integer
        Dim CurrentIndex As Integer = -1
        For j = Startp.Year To Endp.Year
            If j = Endp.Year Then
                maxmonth = Endp.Month
            Else
                maxmonth = 12
            End If
            If j = Startp.Year Then
                minmonth = Startp.Month
            Else
                minmonth = 1
            End If
            For k As Integer = minmonth To maxmonth
                DataDate(i) = j * 100 + k
                comboBox1.Items.Add(j.ToString("0000") + "年" + k.ToString("00") + "月")
                If j = cyear And k = cmonth Then
                    CurrentIndex = i
                End If
                i += 1
            Next
        Next
        comboBox1.SelectedIndex = CurrentIndex
    End Sub

    ''' <summary>
    ''' Counts the months from Startp to Endp inclusive, using the same year and month bounds as
    ''' SetComboBox2; for example, March to May of one year counts 3. An end before the start counts
    ''' 0.
    ''' </summary>
    Private Function MaxPageCount() As Integer
        Dim j As Integer
        Dim maxmonth As Integer
        Dim minmonth As Integer
        Dim cnt As Integer = 0
        For j = Startp.Year To Endp.Year
            If j = Startp.Year Then
                minmonth = Startp.Month
            Else
                minmonth = 1
            End If
            If j = Endp.Year Then
                maxmonth = Endp.Month
            Else
                maxmonth = 12
            End If
            For k As Integer = minmonth To maxmonth
                cnt += 1
            Next
        Next
        Return cnt
    End Function

    '
    '     印刷プレビューのページを印刷ページに渡す部分
    '
    Private Sub printDocument1_PrintPage(ByVal sender As System.Object, _
        ByVal e As Printing.PrintPageEventArgs) Handles printDocument1.PrintPage
        Dim myyear As Integer
        Dim mymonth As Integer
        ' Decodes year*100+month: the floor of value/100 gives the year, and Mod 100 gives the
        ' month.
        myyear = CInt(Math.Floor(DataDate(PrintingPage) / 100))
        mymonth = CInt(DataDate(PrintingPage) Mod 100)
        Call PrintOnePage(sender, e, myyear, mymonth)
        ' Preview pages are requested in order, so the counter matches the page just drawn.
        ' HasMorePages goes False once all MaxPrintPage months are drawn.
        PrintingPage += 1
        If PrintingPage = MaxPrintPage Then
            e.HasMorePages = False
        Else
            e.HasMorePages = True
        End If
        Me.Refresh()
    End Sub

    '
    '     実際の印刷部分
    '
    Private Sub printDocument2_PrintPage(ByVal sender As System.Object, _
            ByVal e As Printing.PrintPageEventArgs) Handles printDocument2.PrintPage
        Dim myyear As Integer
        Dim mymonth As Integer
        ' Parses the combo text the same way as the print command does.
        myyear = Convert.ToInt16(Me.comboBox1.Text.Substring(0, 4))
        mymonth = Convert.ToInt16(Me.comboBox1.Text.Substring(5, 2))
        Call PrintOnePage(sender, e, myyear, mymonth)
        ' Only the selected month is printed, as a single page.
        e.HasMorePages = False
    End Sub

    '
    '   一ページ分の印刷
    '
    Private Sub PrintOnePage(ByVal sender As System.Object, _
            ByVal e As Printing.PrintPageEventArgs, ByVal myear As Integer, ByVal mmonth As Integer)

        Dim Gothic As String = "ＭＳ Ｐゴシック"
        Dim cls As New Class1
        Dim maxdays As Integer
        maxdays = cls.MaxDays(myear, mmonth)
        Dim tmpDate As String = myear.ToString("0000") + "/" + mmonth.ToString("00") + "/"
        ' Narrows the view to the given month, so the record loop below reads only that month's
        ' rows.
        dtView.RowFilter = "Date >= #" + tmpDate + "1# and Date <= #" + tmpDate + maxdays.ToString() + "#"
        ' All coordinates below are in millimetres. The table runs from x 15 to 195, the header
        ' band from y 36 to 54, and then one 7 mm row per day.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        Dim f As New System.Drawing.StringFormat
        f.Alignment = StringAlignment.Center
        f.LineAlignment = StringAlignment.Far
        ' The title is centred over the table and bottom-aligned in a box ending at 29 mm. The
        ' month label is right-aligned and ends at 35 mm, just above the table.
        DrawString(Me.RecordName + "の血圧・脈拍記録", New Font(Gothic, 20), Brushes.Black, New RectangleF(15, 0, 180, 29), f, e)
        f.Alignment = StringAlignment.Far
        DrawString(myear.ToString + "年" + mmonth.ToString + "月", New Font(Gothic, 15), Brushes.Black, New RectangleF(15, 0, 180, 35), f, e)

        Dim t As New StringFormat
        t.Alignment = StringAlignment.Center
        t.LineAlignment = StringAlignment.Center
        If ListStyle = 0 Then
            FillRectAngle(New SolidBrush(Color.LawnGreen), 15, 36, 180, 18, e)
            ' Stepping by 2 from 0 bands rows 0, 2, 4 and so on, which hold days 1, 3, 5 and so
            ' on.
            For i As Integer = 0 To maxdays - 1 Step 2
                FillRectAngle(New SolidBrush(Color.Yellow), 15, 54 + i * 7, 180, 7, e)
            Next
        Else
            FillRectAngle(New SolidBrush(Color.DodgerBlue), 15, 36, 180, 18, e)
        End If
        ' Columns are 20 mm wide: the date takes 15–35, morning 35–115 and afternoon 115–195. Each
        ' half is split into time, high, low and pulse.
        DrawString("日付", New Font(Gothic, 12), Brushes.Black, New RectangleF(15, 42, 20, 6), t, e)
        DrawString("午前", New Font(Gothic, 12), Brushes.Black, New RectangleF(35, 36, 80, 6), t, e)
        DrawString("時刻", New Font(Gothic, 12), Brushes.Black, New RectangleF(35, 42, 20, 12), t, e)
        DrawString("最高血圧" & vbCrLf & "(mmHg)", New Font(Gothic, 12), Brushes.Black, New RectangleF(55, 42, 20, 12), t, e)
        DrawString("最低血圧" & vbCrLf & "(mmHg)", New Font(Gothic, 12), Brushes.Black, New RectangleF(75, 42, 20, 12), t, e)
        DrawString("脈拍" & vbCrLf & "(回/分)", New Font(Gothic, 12), Brushes.Black, New RectangleF(95, 42, 20, 12), t, e)
        DrawString("午後", New Font(Gothic, 12), Brushes.Black, New RectangleF(115, 36, 80, 6), t, e)
        DrawString("時刻", New Font(Gothic, 12), Brushes.Black, New RectangleF(115, 42, 20, 12), t, e)
        DrawString("最高血圧" & vbCrLf & "(mmHg)", New Font(Gothic, 12), Brushes.Black, New RectangleF(135, 42, 20, 12), t, e)
        DrawString("最低血圧" & vbCrLf & "(mmHg)", New Font(Gothic, 12), Brushes.Black, New RectangleF(155, 42, 20, 12), t, e)
        DrawString("脈拍" & vbCrLf & "(回/分)", New Font(Gothic, 12), Brushes.Black, New RectangleF(175, 42, 20, 12), t, e)

        t.Alignment = StringAlignment.Far
        Dim tDate As Date
        ' Builds each day of the month. Days for which Class1.CheckDate returns True get red text
        ' and, in ListStyle 1, a light blue band.
        For i As Integer = 1 To maxdays
            tDate = Convert.ToDateTime("#" + tmpDate + i.ToString + "#")
            If cls.CheckDate(tDate) Then
                If ListStyle = 1 Then FillRectAngle(New SolidBrush(Color.LightBlue), 15, 54 + (i - 1) * 7, 180, 7, e)
                ' The format "d日(ddd)" gives the day number and the current culture's abbreviated
                ' weekday name.
                DrawString(tDate.ToString("d日(ddd)"), New Font(Gothic, 12), Brushes.Red, New RectangleF(15, 54 + (i - 1) * 7, 20, 7), t, e)
            Else
                DrawString(tDate.ToString("d日(ddd)"), New Font(Gothic, 12), Brushes.Black, New RectangleF(15, 54 + (i - 1) * 7, 20, 7), t, e)
            End If
        Next

        t.Alignment = StringAlignment.Center
        ' The two full-height verticals separate date, morning and afternoon. The shorter ones
        ' split the four sub-columns below the 42 mm line.
        DrawLine(New Pen(Color.Black, 0.25), 35, 36, 35, 54, e)
        DrawLine(New Pen(Color.Black, 0.25), 115, 36, 115, 54, e)
        DrawLine(New Pen(Color.Black, 0.25), 55, 42, 55, 54, e)
        DrawLine(New Pen(Color.Black, 0.25), 75, 42, 75, 54, e)
        DrawLine(New Pen(Color.Black, 0.25), 95, 42, 95, 54, e)
        DrawLine(New Pen(Color.Black, 0.25), 135, 42, 135, 54, e)
        DrawLine(New Pen(Color.Black, 0.25), 155, 42, 155, 54, e)
        DrawLine(New Pen(Color.Black, 0.25), 175, 42, 175, 54, e)
        DrawLine(New Pen(Color.Black, 0.25), 35, 42, 195, 42, e)
        DrawLine(New Pen(Color.Black, 0.25), 15, 54, 195, 54, e)
        ' The outer frame is the 18 mm header plus 7 mm per day; for example, 31 days give 235 mm,
        ' ending at 271 mm.
        RectAngle(New Pen(Color.Black, 0.25), 15, 36, 180, maxdays * 7 + 18, e)
        For i As Integer = 1 To maxdays - 1
            Dim Yp As Single = 54 + i * 7
            DrawLine(New Pen(Color.Black, 0.25), 15, Yp, 195, Yp, e)
        Next
        ' Eight verticals at x 35, 55 … 175 divide the day rows into the date column and the eight
        ' value columns.
        For i As Integer = 0 To 7
            Dim Xp As Single = 35 + i * 20
            DrawLine(New Pen(Color.Black, 0.25), Xp, 54, Xp, 54 + maxdays * 7, e)
        Next
        For i As Integer = 0 To dtView.Count - 1
            Dim tDay As Integer
            ' Each row goes to its day's band at Yp = 54 + 7*(day-1), so day 10 lands at 117 mm.
            ' Rows sharing a day are drawn into the same band.
            tDay = DateTime.Parse(dtView.Item(i).Item("Date")).Day
            Dim Yp As Single = 54 + 7 * (tDay - 1)
            DrawString(dtView.Item(i).Item("Time1"), New Font(Gothic, 12), Brushes.Black, New RectangleF(35, Yp, 20, 7), t, e)
            Dim tStr As String = dtView.Item(i).Item("High1")
            ' An empty reading is left blank. A systolic value of 135 or more is drawn red, and a
            ' lower one black.
            If tStr <> "" Then
                If Convert.ToInt16(tStr) >= 135 Then
                    DrawString(tStr, New Font(Gothic, 12), Brushes.Red, New RectangleF(55, Yp, 20, 7), t, e)
                Else
                    DrawString(tStr, New Font(Gothic, 12), Brushes.Black, New RectangleF(55, Yp, 20, 7), t, e)
                End If
            End If
            tStr = dtView.Item(i).Item("Low1")
            If tStr <> "" Then
                ' A diastolic value of 85 or more is drawn red.
                If Convert.ToInt16(tStr) >= 85 Then
                    DrawString(tStr, New Font(Gothic, 12), Brushes.Red, New RectangleF(75, Yp, 20, 7), t, e)
                Else
                    DrawString(tStr, New Font(Gothic, 12), Brushes.Black, New RectangleF(75, Yp, 20, 7), t, e)
                End If
            End If
            ' Pulse is shown wrapped in square brackets.
            If dtView.Item(i).Item("Palse1") <> "" Then
                DrawString("[" + dtView.Item(i).Item("Palse1") + "]", New Font(Gothic, 12), Brushes.Black, New RectangleF(95, Yp, 20, 7), t, e)
            End If
            ' The afternoon columns repeat the morning rules 80 mm to the right.
            DrawString(dtView.Item(i).Item("Time2"), New Font(Gothic, 12), Brushes.Black, New RectangleF(115, Yp, 20, 7), t, e)
            tStr = dtView.Item(i).Item("High2")
            If tStr <> "" Then
                If Convert.ToInt16(tStr) >= 135 Then
                    DrawString(tStr, New Font(Gothic, 12), Brushes.Red, New RectangleF(135, Yp, 20, 7), t, e)
                Else
                    DrawString(tStr, New Font(Gothic, 12), Brushes.Black, New RectangleF(135, Yp, 20, 7), t, e)
                End If
            End If
            tStr = dtView.Item(i).Item("Low2")
            If tStr <> "" Then
                If Convert.ToInt16(tStr) >= 85 Then
                    DrawString(tStr, New Font(Gothic, 12), Brushes.Red, New RectangleF(155, Yp, 20, 7), t, e)
                Else
                    DrawString(tStr, New Font(Gothic, 12), Brushes.Black, New RectangleF(155, Yp, 20, 7), t, e)
                End If
            End If
            If dtView.Item(i).Item("Palse2") <> "" Then
                DrawString("[" + dtView.Item(i).Item("Palse2") + "]", New Font(Gothic, 12), Brushes.Black, New RectangleF(175, Yp, 20, 7), t, e)
            End If
        Next

        f.Dispose()
        t.Dispose()
    End Sub

    ''' <summary>
    ''' All drawing goes through these helpers. When printType is True (preview), coordinates are
    ''' used as given. When it is False (real print), the hard margin offset xd and yd is
    ''' subtracted. Text is added to a GraphicsPath at the font's size in millimetres and filled,
    ''' because libgdiplus places DrawString text in device units whatever the PageUnit.
    ''' </summary>
    Private Sub DrawString(ByVal moji As String, _
        ByVal FontStyle As Font, ByVal ColorStyle As Brush, _
        ByVal Area As RectangleF, ByVal format As StringFormat, _
        ByVal e As Printing.PrintPageEventArgs)
        Dim gp As New Drawing2D.GraphicsPath
        If printType = True Then
            ' The em size is the font's point size converted to millimetres: 12 pt × 25.4 / 72 ≈
            ' 4.23 mm, and 20 pt ≈ 7.06 mm.
            gp.AddString(moji, FontStyle.FontFamily, FontStyle.Style, FontStyle.SizeInPoints * 25.4F / 72, Area, format)
        Else
            gp.AddString(moji, FontStyle.FontFamily, FontStyle.Style, FontStyle.SizeInPoints * 25.4F / 72, New RectangleF(Area.Left - xd, Area.Top - yd, Area.Width, Area.Height), format)
        End If
        ' The text outline is filled with ColorStyle, which is how red and black values get their
        ' colour.
        e.Graphics.FillPath(ColorStyle, gp)
        gp.Dispose()
    End Sub

    Private Sub FillEllipse(ByVal ColorStyle As SolidBrush, ByVal left As Single, _
                ByVal top As Single, ByVal width As Single, ByVal height As Single, _
                ByVal e As Printing.PrintPageEventArgs)
        If printType = True Then
            e.Graphics.FillEllipse(ColorStyle, left, top, width, height)
        Else
            e.Graphics.FillEllipse(ColorStyle, left - xd, top - yd, width, height)
        End If
    End Sub

    ''' <summary>
    ''' Like the other shape helpers, this shifts only the top-left corner by the margin; width and
    ''' height are unchanged.
    ''' </summary>
    Private Sub FillRectAngle(ByVal ColorStyle As SolidBrush, ByVal left As Single, _
                ByVal top As Single, ByVal width As Single, ByVal height As Single, _
                ByVal e As Printing.PrintPageEventArgs)
        If printType = True Then
            e.Graphics.FillRectangle(ColorStyle, left, top, width, height)
        Else
            e.Graphics.FillRectangle(ColorStyle, left - xd, top - yd, width, height)
        End If
    End Sub

    Private Sub RectAngle(ByVal PenStyle As Pen, ByVal left As Single, _
                ByVal top As Single, ByVal width As Single, ByVal height As Single, _
                ByVal e As Printing.PrintPageEventArgs)
        If printType = True Then
            e.Graphics.DrawRectangle(PenStyle, left, top, width, height)
        Else
            e.Graphics.DrawRectangle(PenStyle, left - xd, top - yd, width, height)
        End If
    End Sub

    ''' <summary>
    ''' Both end points are shifted, so the line keeps its length and direction.
    ''' </summary>
    Private Sub DrawLine(ByVal PenStyle As Pen, ByVal left As Single, _
                ByVal top As Single, ByVal right As Single, ByVal bottom As Single, _
                ByVal e As Printing.PrintPageEventArgs)
        If printType = True Then
            e.Graphics.DrawLine(PenStyle, left, top, right, bottom)
        Else
            e.Graphics.DrawLine(PenStyle, left - xd, top - yd, right - xd, bottom - yd)
        End If
    End Sub

    ' 
    '   ページの移動
    ' 
    Private Sub printPreviewControl1_StartPageChanged(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles printPreviewControl1.StartPageChanged
        ' Paging in the preview selects the matching month in the combo, because page i and combo
        ' index i are the same month.
        comboBox1.SelectedIndex = Me.printPreviewControl1.StartPage
    End Sub

    Private Sub comboBox1_SelectedIndexChanged(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles comboBox1.SelectedIndexChanged
        ' Picking a month in the combo moves the preview to that month's page.
        Me.printPreviewControl1.StartPage = comboBox1.SelectedIndex
    End Sub
End Class
