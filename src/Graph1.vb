' Draws one month of blood-pressure or pulse readings as a chart on a bitmap, which is then shown
' in a picture box. On load, the month list is filled from Startp to Endp and the entry for
' Currentp's month is selected. Every change of that selection ends in
' comboBox1_SelectedIndexChanged, which rebuilds the whole image; the list, the previous and next
' buttons, the mouse wheel and the radio buttons all trigger it. That method reads the month's
' rows from the owner form's table and copies each non-blank reading into per-series day and value
' arrays held in fields. It then plots them, drawing series ending in 1 in blue and series ending
' in 2 in red, to match the legend.
Imports System.Data
Public Class Graph1
    ''' <summary>
    ''' Load and SetComboBox read RecordName, Currentp, Startp and Endp, so these must be assigned
    ''' before the form is shown.
    ''' </summary>
    Public RecordName As String
    Public Currentp As Date
    Public Startp As Date
    Public Endp As Date
    ''' <summary>
    ''' Each series has a pair of arrays: the Day array holds the day of the month and the Data
    ''' array holds the reading at the same index, filled in date order. The matching count field
    ''' says how many leading entries are valid, and indices 0 to 32 exist.
    ''' </summary>
    Dim date1LowDay(32), date1LowData(32) As Integer
    Dim date1HighDay(32), date1HighData(32) As Integer
    Dim date1PalseDay(32), date1PalseData(32) As Integer
    Dim date2LowDay(32), date2LowData(32) As Integer
    Dim date2HighDay(32), date2HighData(32) As Integer
    Dim date2PalseDay(32), date2PalseData(32) As Integer
    Dim count1Low As Integer = 0
    Dim count1High As Integer = 0
    Dim count1Palse As Integer = 0
    Dim count2Low As Integer = 0
    Dim count2High As Integer = 0
    Dim count2Palse As Integer = 0
    ''' <summary>
    ''' maxcount is the number of days in the shown month, and it sets how many day columns the
    ''' chart has.
    ''' </summary>
    Dim maxcount As Integer
    ''' <summary>
    ''' x0 and y0 are the top-left corner of the plot frame in pixels. x1 and y1 are its
    ''' bottom-right corner, recomputed on each redraw. Each day column is xkizami pixels wide.
    ''' </summary>
    Dim x0 As Integer = 60, y0 As Integer = 90
    Dim x1, y1 As Integer
    Dim xkizami As Integer = 22
    Dim myear, mmonth As Integer
    Dim xd, yd As Single
    Dim printType As Boolean
    Dim FontName As String = "ＭＳ Ｐゴシック"
    Dim mousePointerDay As Integer = -1
    Dim mousePointerX, mousePointerY As Integer
    Dim moji As String = ""

    '==============<Borland対策>====================
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim CP As CreateParams = MyBase.CreateParams()
            CP.ClassStyle = CP.ClassStyle Or &H200
            Return CP
        End Get
    End Property
    '================================================
    Private Sub Graph1_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' When no name is set, the title shows a placeholder instead of empty brackets.
        If RecordName = "" Then
            Me.Text = "月間グラフ" & " " & "[測定者名なし]" & " " & Startp.ToString("yyyy年M月d日以降=")
        Else
            Me.Text = "月間グラフ" & " " & "[" & RecordName & "]" & " " & "=" & Startp.ToString("yyyy年M月d日以降=")
        End If
        ' Setting SelectedIndex inside SetComboBox raises SelectedIndexChanged, so the first chart
        ' is drawn here, unless no month matched Currentp.
        Call SetComboBox()
        ' The buttons are disabled at the ends of the list. On an empty list, Count - 1 is -1,
        ' which equals SelectedIndex, so Next is disabled. If no month is selected but the list is
        ' not empty, both buttons stay enabled.
        If comboBox1.SelectedIndex = 0 Then BeforeButton.Enabled = False
        If comboBox1.SelectedIndex = comboBox1.Items.Count - 1 Then NextButton.Enabled = False
        ' These are wired only after the list is filled, so Load never draws through them. With no
        ' month selected a radio change draws nothing. Each switch raises CheckedChanged on both
        ' buttons, so the chart is drawn twice.
        AddHandler Me.radioButton1.CheckedChanged, AddressOf comboBox1_SelectedIndexChanged
        AddHandler Me.radioButton2.CheckedChanged, AddressOf comboBox1_SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Adds one entry in the form yyyy年MM月 for each month from Startp's month to Endp's month,
    ''' inclusive. The first and last years are clipped to those months, and the years between them
    ''' get all 12. The entry for Currentp's month is selected, or -1 if that month falls outside
    ''' the range. If Startp is later than Endp, no entries are added.
    ''' </summary>
    Private Sub SetComboBox()
        Dim Last, First As Integer
        Dim i As Integer = Currentp.Year
        Dim j As Integer = Currentp.Month
        Dim innum As Integer = 0
        Dim selectnum As Integer = -1

        For k As Integer = Startp.Year To Endp.Year
            If k = Endp.Year Then Last = Endp.Month Else Last = 12
            If k = Startp.Year Then First = Startp.Month Else First = 1
            For l As Integer = First To Last
                Me.comboBox1.Items.Add(k.ToString("0000") & "年" & l.ToString("00") & "月")
                If k = i And l = j Then
                    selectnum = innum
                End If
                innum = innum + 1
            Next
        Next
        Me.comboBox1.SelectedIndex = selectnum
    End Sub

    Private Sub Graph1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub
    Private Sub CloseToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub
    Private Sub pictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pictureBox1.MouseClick
        ' Giving the picture box focus lets it receive the mouse wheel events handled below.
        pictureBox1.Focus()
    End Sub

    Private Sub pictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pictureBox1.MouseMove
    End Sub

    Private Sub PictureBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pictureBox1.MouseWheel
        ' Rolling the wheel down (negative Delta) moves to the next month, and rolling it up moves
        ' to the previous one. Each index change redraws the chart through SelectedIndexChanged.
        ' Because the buttons' Enabled states gate the wheel, it stops at the ends of the list
        ' exactly as the buttons do.
        If e.Delta < 0 And NextButton.Enabled Then
            If comboBox1.SelectedIndex < comboBox1.Items.Count - 1 Then comboBox1.SelectedIndex += 1
            If comboBox1.SelectedIndex <> 0 Then BeforeButton.Enabled = True
            If comboBox1.SelectedIndex = comboBox1.Items.Count - 1 Then NextButton.Enabled = False
        End If
        If e.Delta > 0 And BeforeButton.Enabled Then
            If comboBox1.SelectedIndex > 0 Then comboBox1.SelectedIndex -= 1
            If comboBox1.SelectedIndex <> comboBox1.Items.Count - 1 Then NextButton.Enabled = True
            If comboBox1.SelectedIndex = 0 Then BeforeButton.Enabled = False
        End If
    End Sub

    Private Sub BeforeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeforeButton.Click
        If comboBox1.SelectedIndex > 0 Then comboBox1.SelectedIndex -= 1
        If comboBox1.SelectedIndex <> comboBox1.Items.Count - 1 Then NextButton.Enabled = True
        ' On a single-line If, both statements after Then are conditional. Focus moves to the
        ' other button because the button just disabled can no longer hold it.
        If comboBox1.SelectedIndex = 0 Then BeforeButton.Enabled = False : NextButton.Focus()
    End Sub

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        If comboBox1.SelectedIndex < comboBox1.Items.Count - 1 Then comboBox1.SelectedIndex += 1
        If comboBox1.SelectedIndex <> 0 Then BeforeButton.Enabled = True
        ' As in BeforeButton_Click, focus moves to the other button only when Next becomes
        ' disabled at the last month.
        If comboBox1.SelectedIndex = comboBox1.Items.Count - 1 Then NextButton.Enabled = False : BeforeButton.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole chart for the selected month in this order: reset the series, load the
    ''' rows, draw the frame and grid, draw points and lines, draw the labels, then swap the new
    ''' image into the picture box.
    ''' </summary>
    Private Sub comboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBox1.SelectedIndexChanged
        ' With no month selected the text is empty and there is nothing to draw.
        If comboBox1.SelectedIndex < 0 Then Return
        ' The text has the form yyyy年MM月, with 年 as the single character at index 4. So the year
        ' is characters 0 to 3 and the month is characters 5 and 6.
        myear = Convert.ToInt16(comboBox1.Text.Substring(0, 4))
        mmonth = Convert.ToInt16(comboBox1.Text.Substring(5, 2))

        'その月の日数を求める
        Dim cls As New Class1
        ' The value from MaxDays is used both as the number of day columns and as the last day in
        ' the row filter below.
        maxcount = cls.MaxDays(myear, mmonth)   'その月の日数
        'その月の測定結果を取得する
        'まずは、該当する月の最初の日を求める
        Dim firstday As String
        firstday = comboBox1.Text.Substring(0, 4) & "/" & comboBox1.Text.Substring(5, 2) & "/"
        ' The filter keeps rows whose Date falls between day 1 and day maxcount of the month,
        ' sorted ascending so that each series' points run left to right. Owner must be a frmMain
        ' whose dtData has the Date, Low, High and Palse columns read below.
        Dim drs As DataRow() = CType(Owner, frmMain).dtData.Select("Date >= #" & firstday & "1# and Date <= #" & firstday & maxcount.ToString() & "#", "Date ASC")
        Dim i As Integer
        Dim recDate As Date
        'データの初期化
        For i = 0 To 31
            date1LowDay(i) = 0
            date1HighDay(i) = 0
            date1PalseDay(i) = 0
            date2LowDay(i) = 0
            date2HighDay(i) = 0
            date2PalseDay(i) = 0
            date1LowData(i) = 0
            date1HighData(i) = 0
            date1PalseData(i) = 0
            date2LowData(i) = 0
            date2HighData(i) = 0
            date2PalseData(i) = 0
        Next
        ' These counts are what limit every later read of the arrays, so resetting them is what
        ' discards the previous month's data.
        count1Low = 0
        count2Low = 0
        count1High = 0
        count2High = 0
        count1Palse = 0
        count2Palse = 0

        'データの取得
        For i = 0 To drs.Length - 1
            recDate = CDate(drs(i).Item("Date"))
            'Low1
            If drs(i).Item("Low1") <> "" Then
                date1LowDay(count1Low) = recDate.Day
                date1LowData(count1Low) = Convert.ToInt16(drs(i).Item("Low1"))
                count1Low += 1
            End If
            'High1
            If drs(i).Item("High1") <> "" Then
                date1HighDay(count1High) = recDate.Day
                date1HighData(count1High) = Convert.ToInt16(drs(i).Item("High1"))
                count1High += 1
            End If
            'Palse1
            If drs(i).Item("Palse1") <> "" Then
                date1PalseDay(count1Palse) = recDate.Day
                date1PalseData(count1Palse) = Convert.ToInt16(drs(i).Item("Palse1"))
                count1Palse += 1
            End If
            'Low2
            If drs(i).Item("Low2") <> "" Then
                date2LowDay(count2Low) = recDate.Day
                date2LowData(count2Low) = Convert.ToInt16(drs(i).Item("Low2"))
                count2Low += 1
            End If
            'High2
            If drs(i).Item("High2") <> "" Then
                date2HighDay(count2High) = recDate.Day
                date2HighData(count2High) = Convert.ToInt16(drs(i).Item("High2"))
                count2High += 1
            End If
            'Palse2
            If drs(i).Item("Palse2") <> "" Then
                date2PalseDay(count2Palse) = recDate.Day
                date2PalseData(count2Palse) = Convert.ToInt16(drs(i).Item("Palse2"))
                count2Palse += 1
            End If
        Next

        ' A fresh bitmap the size of the picture box is created on every redraw, and everything
        ' below is drawn onto it.
        Dim bmp As New Bitmap(pictureBox1.Width, pictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        ' The frame width grows with the month: 31 days gives lenx 682 and x1 742. The height is
        ' always 400, so y1 is always 490.
        Dim lenx As Integer = maxcount * xkizami
        Dim leny As Integer = 400
        x1 = x0 + lenx
        y1 = y0 + leny


        'グラフ枠とかきず
        Dim xikizami As Integer
        Dim ykizami As Integer = 0
        Dim p As New Pen(Color.Black, 1)
        p.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        g.DrawRectangle(Pens.Black, x0, y0, lenx, leny)
        ' One divider is drawn between each pair of day columns; every fifth one is solid and the
        ' rest are dotted.
        For i = 1 To maxcount - 1
            xikizami = i * xkizami + x0
            If (i Mod 5) = 0 Then
                g.DrawLine(Pens.Black, xikizami, y0, xikizami, y1)
            Else
                g.DrawLine(p, xikizami, y0, xikizami, y1)
            End If
        Next
        'フォーマット
        Dim dtformat As New StringFormat
        dtformat.LineAlignment = StringAlignment.Center
        dtformat.Alignment = StringAlignment.Far

        ' radioButton1 selects the blood-pressure chart; otherwise the pulse chart is drawn.
        If radioButton1.Checked Then
            '血圧
            'グラフ枠と軸目盛を描く
            Dim kizamisu As Integer = 20
            Dim kizami As Integer
            ' Dividing 400 by 20 gives bands of 20 pixels, each worth 10 mmHg, with 50 at the
            ' bottom edge, so the scale runs from 50 to 250. The solid lines at i = 5, 10 and 15
            ' fall at 200, 150 and 100.
            ykizami = leny / kizamisu
            For i = 1 To kizamisu - 1
                kizami = i * ykizami + y0
                If (i Mod 5) = 0 Then
                    g.DrawLine(Pens.Black, x0, kizami, x1, kizami)
                Else
                    g.DrawLine(p, x0, kizami, x1, kizami)
                End If
            Next
            Dim yy As Integer
            ' The two violet lines sit 35 and 85 units above the 50 baseline, which puts them at
            ' the values 85 and 135, matching the bold labels drawn later.
            yy = y1 - 35 * ykizami / 10
            g.DrawLine(New Pen(Color.DarkViolet, 3), x0, yy, x1, yy)   '基準の表示
            yy = y1 - 85 * ykizami / 10
            g.DrawLine(New Pen(Color.DarkViolet, 3), x0, yy, x1, yy)   '基準の表示

            'データの結びの線を描くための定義
            Dim date1LowPoint(count1Low - 1) As Point
            Dim date1HighPoint(count1High - 1) As Point
            Dim date2LowPoint(count2Low - 1) As Point
            Dim date2HighPoint(count2High - 1) As Point
            'データ（まる）を描く
            'Low1
            Dim xx As Integer
            For i = 0 To count1Low - 1
                ' Worked example: day 1 gives xx = 60 + 22 - 11 = 71, the centre of the first
                ' column. A reading of 120 gives yy = 490 - 70 * 20 / 10 = 350. Each point is also
                ' stored for the connecting line.
                xx = x0 + date1LowDay(i) * xkizami - xkizami / 2
                yy = y1 - (date1LowData(i) - 50) * ykizami / 10
                g.FillEllipse(Brushes.Blue, xx - 4, yy - 4, 8, 8)
                date1LowPoint(i) = New Point(xx, yy)
            Next
            'Low2
            For i = 0 To count2Low - 1
                xx = x0 + date2LowDay(i) * xkizami - xkizami / 2
                yy = y1 - (date2LowData(i) - 50) * ykizami / 10
                g.FillEllipse(Brushes.Red, xx - 4, yy - 4, 8, 8)
                date2LowPoint(i) = New Point(xx, yy)
            Next
            'High1
            For i = 0 To count1High - 1
                xx = x0 + date1HighDay(i) * xkizami - xkizami / 2
                yy = y1 - (date1HighData(i) - 50) * ykizami / 10
                g.FillEllipse(Brushes.Blue, xx - 4, yy - 4, 8, 8)
                date1HighPoint(i) = New Point(xx, yy)
            Next
            'High2
            For i = 0 To count2High - 1
                xx = x0 + date2HighDay(i) * xkizami - xkizami / 2
                yy = y1 - (date2HighData(i) - 50) * ykizami / 10
                g.FillEllipse(Brushes.Red, xx - 4, yy - 4, 8, 8)
                date2HighPoint(i) = New Point(xx, yy)
            Next
            'データとデータを線でつなげる
            'Low1
            If date1LowPoint.Length > 1 Then
                g.DrawLines(New Pen(Color.Blue, 2), date1LowPoint)
            End If
            'High1
            If date1HighPoint.Length > 1 Then
                g.DrawLines(New Pen(Color.Blue, 2), date1HighPoint)
            End If
            'Low2
            If date2LowPoint.Length > 1 Then
                g.DrawLines(New Pen(Color.Red, 2), date2LowPoint)
            End If
            'High2
            If date2HighPoint.Length > 1 Then
                g.DrawLines(New Pen(Color.Red, 2), date2HighPoint)
            End If
            '目盛の数字
            g.DrawString("50", New Font(FontName, 12), Brushes.Black, New Rectangle(10, y1 - ykizami, 50, ykizami * 2), dtformat)
            g.DrawString("85", New Font(FontName, 12, FontStyle.Bold), Brushes.DarkViolet, New Rectangle(10, y1 - 35 * ykizami / 10 - ykizami, 50, ykizami * 2), dtformat)
            g.DrawString("100", New Font(FontName, 12), Brushes.Black, New Rectangle(10, y1 - 50 * ykizami / 10 - ykizami, 50, ykizami * 2), dtformat)
            g.DrawString("135", New Font(FontName, 12, FontStyle.Bold), Brushes.DarkViolet, New Rectangle(10, y1 - 85 * ykizami / 10 - ykizami, 50, ykizami * 2), dtformat)
            g.DrawString("150", New Font(FontName, 12), Brushes.Black, New Rectangle(10, y1 - 100 * ykizami / 10 - ykizami, 50, ykizami * 2), dtformat)
            g.DrawString("200", New Font(FontName, 12), Brushes.Black, New Rectangle(10, y1 - 150 * ykizami / 10 - ykizami, 50, ykizami * 2), dtformat)
            g.DrawString("250", New Font(FontName, 12), Brushes.Black, New Rectangle(10, y1 - 200 * ykizami / 10 - ykizami, 50, ykizami * 2), dtformat)
            g.DrawString("(mmHg)", New Font(FontName, 12), Brushes.Black, New Rectangle(0, 60, 65, 20), dtformat)
            dtformat.Alignment = StringAlignment.Near
            ' The final alignment is Center, so the title is centred across the full width.
            dtformat.Alignment = StringAlignment.Center
            g.DrawString(RecordName & "の" & myear.ToString & "年" & mmonth.ToString & "月の血圧グラフ", New Font(FontName, 20), Brushes.Black, New Rectangle(0, 5, pictureBox1.Width, 30), dtformat)
        Else
            '脈拍
            'グラフ枠と軸目盛を描く
            Dim kizamisu As Integer = 10
            Dim kizami As Integer
            ' Dividing 400 by 10 gives bands of 40 pixels, each worth 10 beats per minute, running
            ' from 0 at the bottom to 100 at the top. There is no offset, so a reading of 72 gives
            ' yy = 490 - 72 * 40 / 10 = 202.
            ykizami = leny / kizamisu
            For i = 1 To kizamisu - 1
                kizami = i * ykizami + y0
                If (i Mod 5) = 0 Then
                    g.DrawLine(Pens.Black, x0, kizami, x1, kizami)
                Else
                    g.DrawLine(p, x0, kizami, x1, kizami)
                End If
            Next
            'データの結びの線を描くための定義
            Dim date1PalsePoint(count1Palse - 1) As Point
            Dim date2PalsePoint(count2Palse - 1) As Point
            'データ（まる）を描く
            'Palse1
            Dim xx, yy As Integer
            For i = 0 To count1Palse - 1
                xx = x0 + date1PalseDay(i) * xkizami - xkizami / 2
                yy = y1 - date1PalseData(i) * ykizami / 10
                g.FillEllipse(Brushes.Blue, xx - 4, yy - 4, 8, 8)
                date1PalsePoint(i) = New Point(xx, yy)
            Next
            'Palse2
            For i = 0 To count2Palse - 1
                xx = x0 + date2PalseDay(i) * xkizami - xkizami / 2
                yy = y1 - date2PalseData(i) * ykizami / 10
                g.FillEllipse(Brushes.Red, xx - 4, yy - 4, 8, 8)
                date2PalsePoint(i) = New Point(xx, yy)
            Next
            'データとデータを線でつなげる
            'Palse1
            If date1PalsePoint.Length > 1 Then
                g.DrawLines(New Pen(Color.Blue, 2), date1PalsePoint)
            End If
            'Palse2
            If date2PalsePoint.Length > 1 Then
                g.DrawLines(New Pen(Color.Red, 2), date2PalsePoint)
            End If
            '目盛の数字
            For i = 0 To 100 Step 10
                g.DrawString(i.ToString, New Font(FontName, 12), Brushes.Black, New Rectangle(10, y1 - i * ykizami / 10 - ykizami, 50, ykizami * 2), dtformat)
            Next
            g.DrawString("(回/分)", New Font(FontName, 12), Brushes.Black, New Rectangle(0, 40, 65, 20), dtformat)
            dtformat.Alignment = StringAlignment.Near
            dtformat.Alignment = StringAlignment.Center
            g.DrawString(RecordName & "の" & myear.ToString & "年" & mmonth.ToString & "月の脈拍グラフ", New Font(FontName, 20), Brushes.Black, New Rectangle(0, 5, pictureBox1.Width, 30), dtformat)
        End If
        dtformat.LineAlignment = StringAlignment.Near
        dtformat.Alignment = StringAlignment.Center
        For i = 1 To maxcount
            'x軸の日付の文字を書く
            Dim xs As Integer = x0 + (i - 1) * xkizami - xkizami * 2 + xkizami / 2
            ' When CheckDate returns True for the day, its number is drawn in red; otherwise it is
            ' black.
            If (cls.CheckDate(New Date(myear, mmonth, i))) Then   '祝日
                g.DrawString(i.ToString, New Font(FontName, 12, FontStyle.Underline), Brushes.Red, New Rectangle(xs, y1 + 5, xkizami * 4, ykizami * 2), dtformat)
            Else
                g.DrawString(i.ToString, New Font(FontName, 12, FontStyle.Underline), Brushes.Black, New Rectangle(xs, y1 + 5, xkizami * 4, ykizami * 2), dtformat)
            End If
        Next

        dtformat.LineAlignment = StringAlignment.Center
        dtformat.Alignment = StringAlignment.Near
        ' The legend uses fixed pixel positions: a blue sample line sits left of 午前 and a red one
        ' left of 午後, matching the series colours.
        g.DrawString("午前", New Font(FontName, 14), Brushes.Black, New Rectangle(540, 40, 60, 30), dtformat)
        g.DrawString("午後", New Font(FontName, 14), Brushes.Black, New Rectangle(665, 40, 60, 30), dtformat)
        g.DrawLine(New Pen(Color.Blue, 2), 475, 55, 535, 55)
        g.DrawLine(New Pen(Color.Red, 2), 600, 55, 660, 55)

        ' The pen, format and Graphics are released before the bitmap is handed to the picture
        ' box.
        dtformat.Dispose()
        p.Dispose()
        g.Dispose()
        ' The previous month's bitmap is released once the new one is shown.
        Dim oldImage As Image = pictureBox1.Image
        pictureBox1.Image = bmp
        If oldImage IsNot Nothing Then oldImage.Dispose()
        pictureBox1.Refresh()
        ' mousePointerDay goes back to -1 after every redraw.
        mousePointerDay = -1
    End Sub

End Class
