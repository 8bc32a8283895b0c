' Renders a monthly blood pressure and pulse chart from the owner frmMain's table, both as a
' scrollable preview with one page per month and as a printout of the selected month. Load copies
' the table, counts the months from Startp to Endp, and fills DataDate and comboBox1 in the same
' ascending order. It then gives printDocument1 to the preview control, whose PrintPage handler
' steps PrintingPage through DataDate. The Print menu item sends only the combo's month through
' printDocument2 to a chosen printer. Both documents draw through PrintOnePage, which refilters
' dtView to one month and uses helpers that shift every coordinate by the hard margins when
' printType is False.
Imports System.Drawing.Printing

Public Class frmPreview3

    ''' <summary>
    ''' dtView is the default view of the copied table, and its RowFilter is rewritten for each
    ''' month drawn, so it only ever shows one month at a time.
    ''' </summary>
    Dim dtData As DataTable, dtView As DataView
    Public RecordName As String, ListStyle As Integer
    ''' <summary>
    ''' Startp and Endp bound the months offered, and only their year and month are used. Currentp
    ''' chooses the month that is selected at first. All three must be set before the form loads.
    ''' </summary>
    Public Currentp As Date, Startp As Date, Endp As Date
    ''' <summary>
    ''' Hard-margin offsets in millimetres, set just before printing. HardMarginX is in hundredths
    ''' of an inch and 1/100 in = 0.254 mm, so a margin of 25 becomes 6.35 mm.
    ''' </summary>
    Dim xd As Single, yd As Single
    ''' <summary>
    ''' True while the preview renders at plain page coordinates. Set to False by the Print command,
    ''' which makes every drawing helper and the point lists subtract xd and yd.
    ''' </summary>
    Dim printType As Boolean
    ''' <summary>
    ''' MaxPrintPage is the number of months in range. PrintingPage is the DataDate index of the
    ''' next preview page to render.
    ''' </summary>
    Dim MaxPrintPage As Integer, PrintingPage As Integer
    ''' <summary>
    ''' Each slot packs a month as year * 100 + month, for example March 2024 becomes 202403. Slot
    ''' order matches both the combo items and the preview pages.
    ''' </summary>
    Dim DataDate() As Long

    Private Sub frmPreview3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.printPreviewControl1.AutoZoom = True

        ' The owner must be a frmMain. The table is copied so that the filter and sort changes
        ' made here act on a separate table.
        dtData = CType(Me.Owner, frmMain).dtData.Copy

        dtView = dtData.DefaultView
        dtView.Sort = "Date ASC"

        ' Must run before the ReDim and SetComboBox2, because both size and fill DataDate from
        ' this count.
        MaxPrintPage = MaxPageCount()
        PrintingPage = 0
        ' There is one slot per month of the Startp to Endp range. If Startp's month is after
        ' Endp's, MaxPrintPage is 0 and there is no page to preview.
        ReDim Preserve DataDate(MaxPrintPage - 1)

        SetComboBox2()

        Me.printType = True
        ' The document is attached only after DataDate and printType are ready, because preview
        ' rendering reads both of them.
        If MaxPrintPage > 0 Then Me.printPreviewControl1.Document = Me.printDocument1
    End Sub

    Private Sub frmPreview3_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Undoes the Hide done in the Shown handler, so the owner comes back whatever way this
        ' form is closed.
        Me.Owner.Show()
        Me.Owner.Refresh()
    End Sub

    Private Sub frmPreview3_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Owner.Hide()
    End Sub

    Private Sub Zoom1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Zoom1ToolStripMenuItem.Click
        ' Returning when the item is already checked keeps a repeated click from resetting the
        ' zoom.
        If Zoom1ToolStripMenuItem.Checked Then
            Return
        End If

        Me.printPreviewControl1.AutoZoom = True
        Me.Zoom1ToolStripMenuItem.Checked = True
        Me.Zoom2ToolStripMenuItem.Checked = False
        Me.Zoom3ToolStripMenuItem.Checked = False

    End Sub

    Private Sub Zoom2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Zoom2ToolStripMenuItem.Click
        If Zoom2ToolStripMenuItem.Checked Then
            Return
        End If

        ' Zoom2 shows the page at actual size (1.0) and Zoom3 enlarges it to 1.5.
        Me.printPreviewControl1.Zoom = 1.0
        Me.Zoom1ToolStripMenuItem.Checked = False
        Me.Zoom2ToolStripMenuItem.Checked = True
        Me.Zoom3ToolStripMenuItem.Checked = False
    End Sub

    Private Sub Zoom3ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Zoom3ToolStripMenuItem.Click
        If Zoom3ToolStripMenuItem.Checked Then
            Return
        End If
        Me.printPreviewControl1.Zoom = 1.5
        Me.Zoom1ToolStripMenuItem.Checked = False
        Me.Zoom2ToolStripMenuItem.Checked = False
        Me.Zoom3ToolStripMenuItem.Checked = True
    End Sub

    Private Sub AutoZoomToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutoZoomToolStripMenuItem.Click
        ' Cycles the three zoom modes in the order auto, 100%, 150%, auto. If no item is checked,
        ' nothing happens.
        If Me.Zoom1ToolStripMenuItem.Checked Then
            Me.Zoom2ToolStripMenuItem_Click(sender, e)
        ElseIf Me.Zoom2ToolStripMenuItem.Checked Then
            Me.Zoom3ToolStripMenuItem_Click(sender, e)
        ElseIf Me.Zoom3ToolStripMenuItem.Checked Then
            Me.Zoom1ToolStripMenuItem_Click(sender, e)
        End If
    End Sub

    Private Sub PrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintToolStripMenuItem.Click
        ' With no month selected there is no month to print.
        If Me.comboBox1.SelectedIndex < 0 Then Return

        Dim pselect As New PrinterSelect()
        pselect.ShowDialog(Me)
        ' Cancelling the printer dialog ends the command before the form is disabled.
        If pselect.DialogResult = Windows.Forms.DialogResult.Cancel Then
            pselect.Dispose()
            Return
        End If
        pselect.Dispose()

        ' The form stays disabled while Print runs synchronously and is enabled again after it
        ' returns or fails. A failure is reported and the form stays open.
        Me.PrintToolStripMenuItem.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False

        Dim dateUtil As New Class1()

        Dim pyear, pmonth, pDay As Integer
        Dim curYear, curMonth As String


        ' The combo text has the form yyyy年MM月, so characters 0–3 hold the year and 5–6 the month.
        ' For example, 2024年03月 gives year 2024 and month 3.
        pyear = Convert.ToInt16(Me.comboBox1.Text.Substring(0, 4))
        pmonth = Convert.ToInt16(Me.comboBox1.Text.Substring(5, 2))

        pDay = dateUtil.MaxDays(pyear, pmonth)

        curYear = pyear.ToString("0000")
        curMonth = pmonth.ToString("00")
        ' Builds a whole-month filter from day 1 to the month's last day as given by MaxDays, for
        ' example Date >= #2024/03/1# and Date <= #2024/03/31#.
        Me.dtView.RowFilter = "Date >= #" & curYear & "/" & curMonth & "/" & "1#" & " and Date <= #" & curYear & "/" & curMonth & "/" & pDay.ToString & "#"

        Me.dtView.Sort = "Date ASC"

        Dim ps As PaperSize

        Me.printDocument2.PrinterSettings.PrinterName = pselect.PrinterName

        ' Every A4 entry the printer lists is assigned, so the last one wins. If the printer lists
        ' no A4 size, its default paper is kept.
        For Each ps In Me.printDocument2.PrinterSettings.PaperSizes
            If ps.Kind = PaperKind.A4 Then
                Me.printDocument2.DefaultPageSettings.PaperSize = ps
            End If
        Next

        Me.printDocument2.DefaultPageSettings.Landscape = False


        ' The printer cannot mark inside its hard margins, and its origin sits at that margin.
        ' Subtracting these millimetre offsets later keeps the printout at the same page positions
        ' as the preview.
        xd = Me.printDocument2.DefaultPageSettings.HardMarginX * 0.254F
        yd = Me.printDocument2.DefaultPageSettings.HardMarginY * 0.254F

        ' StandardPrintController prints without the default progress dialog.
        Me.printDocument2.PrintController = New StandardPrintController()
        Me.printType = False
        Try
            ' Print raises printDocument2_PrintPage exactly once, because that handler always
            ' reports no more pages.
            Me.printDocument2.Print()
        Catch ex As Exception
            MessageBox.Show("印刷できませんでした。" & vbCrLf & ex.Message, "印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Me.PrintToolStripMenuItem.Enabled = True
        End Try

    End Sub

    Private Sub SetComboBox()
        Dim startMonth, endMonth As Integer
        Dim i As Integer = 0
        ' Lists the months newest first, so index 0 is Endp's month. The loop bounds per year
        ' match those in MaxPageCount.
        For pyear As Integer = Me.Endp.Year To Me.Startp.Year Step -1
            If pyear = Me.Endp.Year Then
                endMonth = Me.Endp.Month
            Else
                endMonth = 12
            End If
            If pyear = Me.Startp.Year Then
                startMonth = Me.Startp.Month
            Else
                startMonth = 1
            End If
            For pmonth As Integer = endMonth To startMonth Step -1
                Me.DataDate(i) = pyear * 100 + pmonth
                Me.comboBox1.Items.Add(pyear.ToString("0000") & "年" & pmonth.ToString("00") & "月")
                i += 1
            Next
        Next
        Me.comboBox1.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Fills DataDate and the combo in ascending month order, so combo index, DataDate index and
    ''' preview page number all agree. If Currentp falls outside the range, idx stays -1 and no
    ''' month is selected, which the Print command checks for.
    ''' </summary>
    Private Sub SetComboBox2()
        Dim startMonth, endMonth As Integer
        Dim curYear, curMonth As Integer

        curYear = Me.Currentp.Year
        curMonth = Me.Currentp.Month
        Dim idx As Integer = -1
        Dim i As Integer = 0
        For pyear As Integer = Me.Startp.Year To Me.Endp.Year
            If pyear = Me.Endp.Year Then
                endMonth = Me.Endp.Month
            Else
                endMonth = 12
            End If
            If pyear = Me.Startp.Year Then
                startMonth = Me.Startp.Month
            Else
                startMonth = 1
            End If
            For pmonth As Integer = startMonth To endMonth
                Me.DataDate(i) = pyear * 100 + pmonth
                Me.comboBox1.Items.Add(pyear.ToString("0000") & "年" & pmonth.ToString("00") & "月")
                If pyear = curYear And pmonth = curMonth Then
                    idx = i
                End If
                i += 1
            Next
        Next
        ' Setting the index raises SelectedIndexChanged, which moves the preview to that month's
        ' page.
        Me.comboBox1.SelectedIndex = idx
    End Sub

    ''' <summary>
    ''' Counts the months from Startp to Endp inclusive. For example, November 2023 to February 2024
    ''' gives 2 months for 2023 (11–12) and 2 for 2024 (1–2), a total of 4. If Startp's year is
    ''' after Endp's, the outer loop never runs and the result is 0.
    ''' </summary>
    Private Function MaxPageCount() As Integer
        Dim startMonth, endMonth As Integer

        MaxPageCount = 0

        For pyear As Integer = Me.Startp.Year To Me.Endp.Year
            If pyear = Me.Startp.Year Then
                startMonth = Me.Startp.Month
            Else
                startMonth = 1
            End If
            If pyear = Me.Endp.Year Then
                endMonth = Me.Endp.Month
            Else
                endMonth = 12
            End If
            For pmonth As Integer = startMonth To endMonth
                MaxPageCount = MaxPageCount + 1
            Next
        Next
    End Function

    Private Sub printDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles printDocument1.PrintPage
        Dim myear As Integer, mmonth As Integer

        ' Unpacks the yyyymm key, so 202403 gives Floor(2024.03) = 2024 and 202403 Mod 100 = 3.
        myear = Math.Floor(Me.DataDate(Me.PrintingPage) / 100)
        mmonth = Me.DataDate(Me.PrintingPage) Mod 100

        PrintOnePage(sender, e, myear, mmonth)

        Me.PrintingPage += 1
        ' The last month ends the document. PrintingPage is not reset here, because it starts at 0
        ' in Load.
        If Me.PrintingPage = Me.MaxPrintPage Then
            e.HasMorePages = False
        Else
            e.HasMorePages = True
        End If
        Me.Refresh()
    End Sub
    Private Sub printDocument2_PrintPage(sender As Object, e As PrintPageEventArgs) Handles printDocument2.PrintPage

        Dim myear As Integer, mmonth As Integer

        myear = Convert.ToInt16(Me.comboBox1.Text.Substring(0, 4))
        mmonth = Convert.ToInt16(Me.comboBox1.Text.Substring(5, 2))

        PrintOnePage(sender, e, myear, mmonth)

        ' Printing always covers only the one month shown in the combo.
        e.HasMorePages = False

    End Sub
    ''' <summary>
    ''' Draws one month on a millimetre page, with the blood pressure chart at y 50–140 and the
    ''' pulse chart at y 170–260. Both charts have a frame 15 mm from the left edge and a day column
    ''' width of 180/31 mm. Series 1 is drawn in blue and series 2 in red, matching the 午前/午後
    ''' legend.
    ''' </summary>
    Private Sub PrintOnePage(sender As Object, e As PrintPageEventArgs, myear As Integer, mmonth As Integer)
        Dim myFont As String = "ＭＳ Ｐゴシック"

        ' Each series holds rows of (day, value). Only rows 0–31 and columns 0–1 are used, one row
        ' per view row that has a value.
        Dim lowData1 As Integer(,) = New Integer(32, 2) {}
        Dim lowData2 As Integer(,) = New Integer(32, 2) {}
        Dim highData1 As Integer(,) = New Integer(32, 2) {}
        Dim highData2 As Integer(,) = New Integer(32, 2) {}
        Dim PulseData1 As Integer(,) = New Integer(32, 2) {}
        Dim PulseData2 As Integer(,) = New Integer(32, 2) {}
        Dim myDate As Date
        Dim nDatalow1 As Integer = 0
        Dim nDatalow2 As Integer = 0
        Dim nDatahigh1 As Integer = 0
        Dim nDatahigh2 As Integer = 0
        Dim nDataPulse1 As Integer = 0
        Dim nDataPulse2 As Integer = 0


        Dim dateUtil As New Class1()

        Dim pDay As Integer

        Dim curYear, curMonth As String


        pDay = dateUtil.MaxDays(myear, mmonth)

        curYear = myear.ToString("0000")
        curMonth = mmonth.ToString("00")
        Me.dtView.RowFilter = "Date >= #" & curYear & "/" & curMonth & "/" & "1#" & " and Date <= #" & curYear & "/" & curMonth & "/" & pDay.ToString & "#"

        For i As Integer = 0 To 31
            For j As Integer = 0 To 1
                lowData1(i, j) = 0
                highData1(i, j) = 0
                lowData2(i, j) = 0
                highData2(i, j) = 0
                PulseData1(i, j) = 0
                PulseData2(i, j) = 0
            Next
        Next

        ' The view is sorted by Date, so each series is built in day order. An empty cell skips
        ' that reading for that series only. Each value must convert with Convert.ToInt16.
        For i As Integer = 0 To dtView.Count - 1
            myDate = DateTime.Parse(dtView(i)("Date"))
            If dtView(i)("Low1") <> "" Then
                lowData1(nDatalow1, 0) = myDate.Day
                lowData1(nDatalow1, 1) = Convert.ToInt16(dtView(i)("Low1"))
                nDatalow1 += 1
            End If
            If dtView(i)("Low2") <> "" Then
                lowData2(nDatalow2, 0) = myDate.Day
                lowData2(nDatalow2, 1) = Convert.ToInt16(dtView(i)("Low2"))
                nDatalow2 += 1
            End If
            If dtView(i)("High1") <> "" Then
                highData1(nDatahigh1, 0) = myDate.Day
                highData1(nDatahigh1, 1) = Convert.ToInt16(dtView(i)("High1"))
                nDatahigh1 += 1
            End If
            If dtView(i)("High2") <> "" Then
                highData2(nDatahigh2, 0) = myDate.Day
                highData2(nDatahigh2, 1) = Convert.ToInt16(dtView(i)("High2"))
                nDatahigh2 += 1
            End If
            If dtView(i)("Palse1") <> "" Then
                PulseData1(nDataPulse1, 0) = myDate.Day
                PulseData1(nDataPulse1, 1) = Convert.ToInt16(dtView(i)("Palse1"))
                nDataPulse1 += 1
            End If
            If dtView(i)("Palse2") <> "" Then
                PulseData2(nDataPulse2, 0) = myDate.Day
                PulseData2(nDataPulse2, 1) = Convert.ToInt16(dtView(i)("Palse2"))
                nDataPulse2 += 1
            End If
        Next

        ' From here on every coordinate and size passed to the helpers is in millimetres on the A4
        ' page, which is 210 mm wide.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter

        Dim dotPen As Pen

        Dim stringF As New StringFormat()
        stringF.Alignment = StringAlignment.Center
        stringF.LineAlignment = StringAlignment.Far

        'タイトルを描画
        Me.DrawString(Me.RecordName & "の血圧・脈拍グラフ", New Font(myFont, 20), Brushes.Black, New RectangleF(0, 0, 210, 29), stringF, e)

        stringF.Alignment = StringAlignment.Far

        ' 日時の表示
        Me.DrawString("[" & myear.ToString & "年" & mmonth.ToString & "月" & "]", New Font(myFont, 17), Brushes.Black, New RectangleF(15, 0, 180, 36), stringF, e)

        stringF.Alignment = StringAlignment.Center

        '血圧グラフの表示
        Me.DrawString("血圧グラフ", New Font(myFont, 17, FontStyle.Underline), Brushes.Black, New RectangleF(15, 0, 180, 47), stringF, e)

        '血圧のグラフを描く

        '枠の描画

        ' 枠描画用のペン
        dotPen = New Pen(Color.Black, 0.25)
        dotPen.DashStyle = Drawing2D.DashStyle.Dot

        '縦横比1:2で名枠
        Dim xWidth, yWidth As Single
        Dim xPitch, yPitch As Single

        xWidth = 180
        yWidth = 90
        ' With 31 columns the width is 180/31 ≈ 5.806 mm per day. A 30-day month therefore gets a
        ' frame about 174.2 mm wide, so the frame narrows in shorter months.
        xPitch = xWidth / 31
        Me.RectAngle(New Pen(Color.Black, 0.25), 15, 50, xPitch * pDay, yWidth, e)

        '縦の罫線
        Dim xNext As Single
        For i As Integer = 1 To pDay - 1
            ' 縦の点線

            xNext = xPitch * i + 15
            ' Every fifth day line is drawn solid and the others dotted.
            If i Mod 5 = 0 Then
                Me.DrawLine(New Pen(Color.Black, 0.25), xNext, 50, xNext, 140, e)
            Else
                Me.DrawLine(dotPen, xNext, 50, xNext, 140, e)
            End If
        Next

        ' 横の罫線
        Dim yNext As Single

        ' There are 15 rows of 6 mm, each worth 10 mmHg, with 50 at the bottom (y 140) and 200 at
        ' the top (y 50).
        yPitch = yWidth / 15
        For i As Integer = 1 To 14
            ' 横の点線
            yNext = i * yPitch + 50
            xNext = 15 + xPitch * pDay
            If i Mod 5 = 0 Then
                Me.DrawLine(New Pen(Color.Black, 0.25), 15, yNext, xNext, yNext, e)
            Else
                Me.DrawLine(dotPen, 15, yNext, xNext, yNext, e)
            End If
        Next

        ' 85、135の罫線を強調
        With dotPen
            .Color = Color.DarkViolet
            .Width = 1
            .DashStyle = Drawing2D.DashStyle.Solid
        End With
        xNext = 15 + xPitch * pDay
        ' 85 mmHg lies 3.5 rows above 50, so its line is at y = 140 − 3.5 × 6 = 119 = 50 + 11.5 ×
        ' 6. 135 lies 8.5 rows up, at y = 89 = 50 + 6.5 × 6.
        yNext = 50 + (yPitch * 11.5F)
        Me.DrawLine(dotPen, 15, yNext, xNext, yNext, e)
        yNext = 50 + (yPitch * 6.5F)
        Me.DrawLine(dotPen, 15, yNext, xNext, yNext, e)

        '血圧の数字を書く

        stringF.Alignment = StringAlignment.Far
        stringF.LineAlignment = StringAlignment.Center
        ' Each 12 mm tall label box is centred on its value's y. For 50 the box runs from 134 to
        ' 146, which centres it on 140.
        Me.DrawString("50", New Font(myFont, 13), Brushes.Black, New RectangleF(0, 134, 15, 12), stringF, e)
        Me.DrawString("85", New Font(myFont, 13, FontStyle.Bold), Brushes.DarkViolet, New RectangleF(0, 113, 15, 12), stringF, e)
        Me.DrawString("100", New Font(myFont, 13), Brushes.Black, New RectangleF(0, 104, 15, 12), stringF, e)
        Me.DrawString("135", New Font(myFont, 13, FontStyle.Bold), Brushes.DarkViolet, New RectangleF(0, 83, 15, 12), stringF, e)
        Me.DrawString("150", New Font(myFont, 13), Brushes.Black, New RectangleF(0, 74, 15, 12), stringF, e)
        Me.DrawString("200", New Font(myFont, 13), Brushes.Black, New RectangleF(0, 44, 15, 12), stringF, e)
        Me.DrawString("(mmHg)", New Font(myFont, 15), Brushes.Black, New RectangleF(0, 39, 25, 12), stringF, e)

        Me.DrawLine(New Pen(Color.Blue, 0.75), 140, 40, 160, 40, e)
        Me.DrawLine(New Pen(Color.Red, 0.75), 140, 46, 160, 46, e)

        stringF.Alignment = StringAlignment.Near
        stringF.LineAlignment = StringAlignment.Center
        Me.DrawString("午前", New Font(myFont, 14), Brushes.Black, New RectangleF(161, 36, 25, 8), stringF, e)
        Me.DrawString("午後", New Font(myFont, 14), Brushes.Black, New RectangleF(161, 42, 25, 8), stringF, e)


        stringF.LineAlignment = StringAlignment.Near
        stringF.Alignment = StringAlignment.Center
        For i As Integer = 1 To pDay
            ' Each day number is centred over its column in a box 1 mm wider on each side. The
            ' same loop writes the labels under both charts, at y 141 and y 261.
            xNext = (i - 1) * xPitch + 15 - 1
            Dim ndate As Date
            ndate = New Date(myear, mmonth, i)
            ' Days for which CheckDate returns True get their number in red instead of black.
            If dateUtil.CheckDate(ndate) Then
                Me.DrawString(i.ToString, New Font(myFont, 12, FontStyle.Underline), Brushes.Red, New RectangleF(xNext, 141, xPitch + 2, 40), stringF, e)
                Me.DrawString(i.ToString, New Font(myFont, 12, FontStyle.Underline), Brushes.Red, New RectangleF(xNext, 261, xPitch + 2, 40), stringF, e)
            Else
                Me.DrawString(i.ToString, New Font(myFont, 12, FontStyle.Underline), Brushes.Black, New RectangleF(xNext, 141, xPitch + 2, 40), stringF, e)
                Me.DrawString(i.ToString, New Font(myFont, 12, FontStyle.Underline), Brushes.Black, New RectangleF(xNext, 261, xPitch + 2, 40), stringF, e)
            End If
        Next

        Me.DrawString("(日付)", New Font(myFont, 16), Brushes.Black, New RectangleF(15, 148, xWidth, 12), stringF, e)
        Me.DrawString("(日付)", New Font(myFont, 16), Brushes.Black, New RectangleF(15, 268, xWidth, 12), stringF, e)

        '血圧の点を描く

        Dim lowPt1(nDatalow1 - 1) As PointF
        Dim lowPt2(nDatalow2 - 1) As PointF
        Dim highPt1(nDatahigh1 - 1) As PointF
        Dim highPt2(nDatahigh2 - 1) As PointF

        Dim xp, yp As Single

        For i As Integer = 0 To nDatalow1 - 1
            ' Puts the point in the middle of its day column, so day 1 is at 15 + 5.806 × 0.5 ≈
            ' 17.9 mm. The value maps to 140 − (v − 50) × 0.6, so a reading of 120 lands at y =
            ' 98.
            xp = 15 + lowData1(i, 0) * xPitch - xPitch * 0.5F
            yp = 140 - ((lowData1(i, 1) - 50) * yPitch * 0.1F)
            Me.FillEllipse(Brushes.Blue, xp - 1, yp - 1, 2, 2, e)
            If Me.printType Then
                lowPt1(i) = New PointF(xp, yp)
            Else
                ' These points go straight to e.Graphics.DrawLines instead of through a helper, so
                ' the margin shift is applied here.
                lowPt1(i) = New PointF(xp - xd, yp - yd)
            End If
        Next
        For i As Integer = 0 To nDatalow2 - 1
            xp = 15 + lowData2(i, 0) * xPitch - xPitch * 0.5F
            yp = 140 - ((lowData2(i, 1) - 50) * yPitch * 0.1F)
            Me.FillEllipse(Brushes.Red, xp - 1, yp - 1, 2, 2, e)
            If Me.printType Then
                lowPt2(i) = New PointF(xp, yp)
            Else
                lowPt2(i) = New PointF(xp - xd, yp - yd)
            End If
        Next
        For i As Integer = 0 To nDatahigh1 - 1
            xp = 15 + highData1(i, 0) * xPitch - xPitch * 0.5F
            yp = 140 - ((highData1(i, 1) - 50) * yPitch * 0.1F)
            Me.FillEllipse(Brushes.Blue, xp - 1, yp - 1, 2, 2, e)
            If Me.printType Then
                highPt1(i) = New PointF(xp, yp)
            Else
                highPt1(i) = New PointF(xp - xd, yp - yd)
            End If
        Next
        For i As Integer = 0 To nDatahigh2 - 1
            xp = 15 + highData2(i, 0) * xPitch - xPitch * 0.5F
            yp = 140 - ((highData2(i, 1) - 50) * yPitch * 0.1F)
            Me.FillEllipse(Brushes.Red, xp - 1, yp - 1, 2, 2, e)
            If Me.printType Then
                highPt2(i) = New PointF(xp, yp)
            Else
                highPt2(i) = New PointF(xp - xd, yp - yd)
            End If
        Next


        ' DrawLines needs at least two points, so a series with zero or one reading shows only its
        ' dots.
        If lowPt1.Length > 1 Then
            e.Graphics.DrawLines(New Pen(Color.Blue, 0.75), lowPt1)
        End If
        If highPt1.Length > 1 Then
            e.Graphics.DrawLines(New Pen(Color.Blue, 0.75), highPt1)
        End If
        If lowPt2.Length > 1 Then
            e.Graphics.DrawLines(New Pen(Color.Red, 0.75), lowPt2)
        End If
        If highPt2.Length > 1 Then
            e.Graphics.DrawLines(New Pen(Color.Red, 0.75), highPt2)
        End If

        stringF.Alignment = StringAlignment.Center
        stringF.LineAlignment = StringAlignment.Far

        '脈拍のグラフを表示
        Me.DrawString("脈拍グラフ", New Font(myFont, 17, FontStyle.Underline), Brushes.Black, New RectangleF(15, 0, 180, 167), stringF, e)

        '枠の描画

        ' 枠描画用のペン
        dotPen = New Pen(Color.Black, 0.25)
        dotPen.DashStyle = Drawing2D.DashStyle.Dot

        '縦横比1:2で名枠

        xPitch = xWidth / 31
        ' Reuses xWidth and xPitch, so the pulse frame lines up day by day with the blood pressure
        ' frame above it.
        Me.RectAngle(New Pen(Color.Black, 0.25), 15, 170, xPitch * pDay, yWidth, e)

        '縦の罫線
        For i As Integer = 1 To pDay - 1
            ' 縦の点線

            xNext = xPitch * i + 15
            If i Mod 5 = 0 Then
                Me.DrawLine(New Pen(Color.Black, 0.25), xNext, 170, xNext, 260, e)
            Else
                Me.DrawLine(dotPen, xNext, 170, xNext, 260, e)
            End If
        Next

        ' 横の罫線

        yPitch = 9
        For i As Integer = 1 To 9
            ' 横の点線
            yNext = i * yPitch + 170
            xNext = 15 + xPitch * pDay
            If i Mod 5 = 0 Then
                Me.DrawLine(New Pen(Color.Black, 0.25), 15, yNext, xNext, yNext, e)
            Else
                Me.DrawLine(dotPen, 15, yNext, xNext, yNext, e)
            End If
        Next


        stringF.Alignment = StringAlignment.Far
        stringF.LineAlignment = StringAlignment.Center
        Me.DrawString("0", New Font(myFont, 13), Brushes.Black, New RectangleF(0, 254, 15, 12), stringF, e)
        Me.DrawString("50", New Font(myFont, 13), Brushes.Black, New RectangleF(0, 209, 15, 12), stringF, e)
        Me.DrawString("100", New Font(myFont, 13), Brushes.Black, New RectangleF(0, 164, 15, 12), stringF, e)
        Me.DrawString("(回/分)", New Font(myFont, 15), Brushes.Black, New RectangleF(0, 159, 25, 12), stringF, e)


        stringF.LineAlignment = StringAlignment.Near
        stringF.Alignment = StringAlignment.Center

        Dim PulsePt1(nDataPulse1 - 1) As PointF
        Dim PulsePt2(nDataPulse2 - 1) As PointF

        '脈拍の点を描く
        For i As Integer = 0 To nDataPulse1 - 1
            xp = 15 + PulseData1(i, 0) * xPitch - xPitch * 0.5F
            ' Maps a pulse reading p to y = 260 − p × 0.9, so p = 72 lands at y = 195.2.
            yp = 260 - (PulseData1(i, 1) * yPitch * 0.1F)
            Me.FillEllipse(Brushes.Blue, xp - 1, yp - 1, 2, 2, e)
            If Me.printType Then
                PulsePt1(i) = New PointF(xp, yp)
            Else
                PulsePt1(i) = New PointF(xp - xd, yp - yd)
            End If
        Next
        For i As Integer = 0 To nDataPulse2 - 1
            xp = 15 + PulseData2(i, 0) * xPitch - xPitch * 0.5F
            yp = 260 - (PulseData2(i, 1) * yPitch * 0.1F)
            Me.FillEllipse(Brushes.Red, xp - 1, yp - 1, 2, 2, e)
            If Me.printType Then
                PulsePt2(i) = New PointF(xp, yp)
            Else
                PulsePt2(i) = New PointF(xp - xd, yp - yd)
            End If
        Next

        If PulsePt1.Length > 1 Then
            e.Graphics.DrawLines(New Pen(Color.Blue, 0.75), PulsePt1)
        End If
        If PulsePt2.Length > 1 Then
            e.Graphics.DrawLines(New Pen(Color.Red, 0.75), PulsePt2)
        End If

        stringF.Dispose()
    End Sub

    ''' <summary>
    ''' All draw helpers take page-corner coordinates in millimetres and subtract xd and yd when
    ''' printType is False. Text is added to a GraphicsPath at the font's size in millimetres and
    ''' filled, because libgdiplus places DrawString text in device units whatever the PageUnit.
    ''' </summary>
    Private Sub DrawString(moji As String, FontStyle As Font, ColorStyle As Brush, Area As RectangleF, format As StringFormat, e As System.Drawing.Printing.PrintPageEventArgs)
        Dim gp As New Drawing2D.GraphicsPath
        If Me.printType Then
            ' The em size is converted from points to millimetres to match the millimetre page
            ' unit. For example, 12 pt × 25.4 / 72 ≈ 4.23 mm.
            gp.AddString(moji, FontStyle.FontFamily, FontStyle.Style, FontStyle.SizeInPoints * 25.4F / 72, Area, format)
        Else
            gp.AddString(moji, FontStyle.FontFamily, FontStyle.Style, FontStyle.SizeInPoints * 25.4F / 72, New RectangleF(Area.Left - Me.xd, Area.Top - Me.yd, Area.Width, Area.Height), format)
        End If
        e.Graphics.FillPath(ColorStyle, gp)
        gp.Dispose()
    End Sub
    ''' <summary>
    ''' Each helper draws at the given millimetre coordinates during preview, and shifts the
    ''' position by (−xd, −yd) when printing. Sizes are never shifted.
    ''' </summary>
    Private Sub FillEllipse(ColorStyle As SolidBrush, left As Single, top As Single, width As Single, height As Single, e As System.Drawing.Printing.PrintPageEventArgs)

        If Me.printType Then
            e.Graphics.FillEllipse(ColorStyle, left, top, width, height)
        Else
            e.Graphics.FillEllipse(ColorStyle, left - Me.xd, top - Me.yd, width, height)
        End If

    End Sub
    Private Sub FillRectAngle(ColorStyle As SolidBrush, left As Single, top As Single, width As Single, height As Single, e As System.Drawing.Printing.PrintPageEventArgs)

        If Me.printType Then
            e.Graphics.FillRectangle(ColorStyle, left, top, width, height)
        Else
            e.Graphics.FillRectangle(ColorStyle, left - Me.xd, top - Me.yd, width, height)
        End If

    End Sub
    Private Sub RectAngle(PenStyle As Pen, left As Single, top As Single, width As Single, height As Single, e As System.Drawing.Printing.PrintPageEventArgs)

        If Me.printType Then
            e.Graphics.DrawRectangle(PenStyle, left, top, width, height)
        Else
            e.Graphics.DrawRectangle(PenStyle, left - Me.xd, top - Me.yd, width, height)
        End If

    End Sub
    ''' <summary>
    ''' Both end points are shifted, so a line keeps its length and direction when printed.
    ''' </summary>
    Private Sub DrawLine(PenStyle As Pen, left As Single, top As Single, right As Single, bottom As Single, e As System.Drawing.Printing.PrintPageEventArgs)

        If Me.printType Then
            e.Graphics.DrawLine(PenStyle, left, top, right, bottom)
        Else
            e.Graphics.DrawLine(PenStyle, left - Me.xd, top - Me.yd, right - Me.xd, bottom - Me.yd)
        End If

    End Sub

    ''' <summary>
    ''' The combo index and the preview StartPage both count months in DataDate order. Each of these
    ''' two handlers copies one into the other, so scrolling the preview and picking a month stay in
    ''' step.
    ''' </summary>
    Private Sub printPreviewControl1_StartPageChanged(sender As Object, e As EventArgs) Handles printPreviewControl1.StartPageChanged
        Me.comboBox1.SelectedIndex = Me.printPreviewControl1.StartPage
    End Sub

    Private Sub comboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboBox1.SelectedIndexChanged
        Me.printPreviewControl1.StartPage = Me.comboBox1.SelectedIndex
    End Sub

End Class
