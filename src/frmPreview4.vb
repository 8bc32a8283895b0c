' Shows a monthly blood pressure and pulse record sheet in a print preview and prints the chosen
' month on an A4 portrait page. On load it counts the months from Startp to Endp and stores each
' one as a year*100+month number in DataDate. It lists the same months in the combo box and hands
' printDocument1 to the preview, whose PrintPage handler draws one page per month in that order.
' The print menu instead sends printDocument2 to a chosen printer, and that handler draws only the
' month read back from the combo text. Both handlers share PrintOnePage and the draw helpers,
' which read printType, xd and yd to decide whether to shift every shape by the printer's hard
' margins. The combo index and the preview start page are kept in step, because page k and combo
' item k are the same month.
Imports System.Drawing.Printing

Public Class frmPreview4

    Public RecordName As String '記録名
    ''' <summary>
    ''' A value of 0 gives a green header with yellow bands on alternate days. Any other value gives
    ''' a blue header, plus light blue rows on days for which CheckDate returns True.
    ''' </summary>
    Public ListStyle As Integer '印刷スタイル
    ''' <summary>
    ''' Only its year and month are used, to pick which combo item is selected after loading.
    ''' </summary>
    Public Currentp As Date
    ''' <summary>
    ''' Only the year and month of Startp and Endp count, and the range includes both end months.
    ''' </summary>
    Public Startp As Date       '印刷開始月
    Public Endp As Date         '印刷終了月

    ''' <summary>
    ''' Hard printer margins in millimetres. They are set in the print menu handler and subtracted
    ''' from every coordinate while printType is False.
    ''' </summary>
    Private xd As Single           '印刷開始・終了位置
    Private yd As Single
    ''' <summary>
    ''' True while drawing for the preview, and False once the print menu starts a job.
    ''' </summary>
    Private printType As Boolean

    ''' <summary>
    ''' Number of months in the range, which is also the number of preview pages.
    ''' </summary>
    Private MaxPrintPage As Integer
    ''' <summary>
    ''' Index into DataDate of the next preview page to draw. It is advanced by
    ''' printDocument1_PrintPage.
    ''' </summary>
    Private PrintingPage As Integer

    'Print用日付
    Private DataDate() As Long
    '--------------------------------------------------------------------------------
    'Formイベント処理
    Private Sub frmPreview4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '自動拡大モード
        Me.printPreviewControl1.AutoZoom = True

        Me.MaxPrintPage = MaxPageCount()
        Me.PrintingPage = 0
        ' The array gets one slot per month before SetComboBox2 fills it by index, so MaxPageCount
        ' must run first. An empty range, with Endp before Startp, gives zero months, an empty
        ' array and no page to preview.
        ReDim Preserve Me.DataDate(Me.MaxPrintPage - 1)

        ' Fills DataDate from Startp upward and selects the Currentp month. That selection change
        ' also sets the preview's StartPage through comboBox1_SelectedIndexChanged.
        SetComboBox2()
        printType = True

        '印刷プレビュー用ドキュメントデータの割り当て
        If Me.MaxPrintPage > 0 Then Me.printPreviewControl1.Document = Me.printDocument1
    End Sub

    ''' <summary>
    ''' Brings back the owner form that Shown hid. Both handlers use Owner directly, so the form
    ''' must be opened with an owner.
    ''' </summary>
    Private Sub frmPreview4_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Owner.Show()
        Me.Owner.Refresh()
    End Sub

    Private Sub frmPreview4_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        Me.Owner.Hide()
    End Sub

    '--------------------------------------------------------------------------------
    ' ツールバー セット

#Region "表示メニュー・ツールバーのイベントプロシージャ"
    '表示倍率変更　100％・全体・150％
    Private Sub Zoom1ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Zoom1ToolStripMenuItem.Click
        ' Clicking the item that is already checked changes nothing. Otherwise the clicked item
        ' becomes the only checked one of the three zoom items.
        If Zoom1ToolStripMenuItem.Checked = False Then
            printPreviewControl1.AutoZoom = True
            Zoom1ToolStripMenuItem.Checked = True
            Zoom2ToolStripMenuItem.Checked = False
            Zoom3ToolStripMenuItem.Checked = False
        End If
    End Sub

    Private Sub Zoom2ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Zoom2ToolStripMenuItem.Click
        If Zoom2ToolStripMenuItem.Checked = False Then
            'ZoomプロパティでZoom機能を使用するため、AutoZoomプロパティをFalseにする
            printPreviewControl1.Zoom = 1.0
            Zoom1ToolStripMenuItem.Checked = False
            Zoom2ToolStripMenuItem.Checked = True
            Zoom3ToolStripMenuItem.Checked = False
        End If
    End Sub

    Private Sub Zoom3ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Zoom3ToolStripMenuItem.Click
        If Zoom3ToolStripMenuItem.Checked = False Then
            'ZoomプロパティでZoom機能を使用するため、AutoZoomプロパティをFalseにする
            printPreviewControl1.Zoom = 1.5
            Zoom1ToolStripMenuItem.Checked = False
            Zoom2ToolStripMenuItem.Checked = False
            Zoom3ToolStripMenuItem.Checked = True
        End If
    End Sub

    Private Sub AutoZoomToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
         Handles AutoZoomToolStripMenuItem.Click
        ' Steps to the next zoom setting in the order fit-to-window, 100 %, 150 %, and then back
        ' to fit. If none of the three items is checked, nothing happens.
        If Zoom1ToolStripMenuItem.Checked = True Then
            Zoom2ToolStripMenuItem_Click(sender, e)
        Else
            If Zoom2ToolStripMenuItem.Checked = True Then
                Zoom3ToolStripMenuItem_Click(sender, e)
            Else
                If Zoom3ToolStripMenuItem.Checked = True Then
                    Zoom1ToolStripMenuItem_Click(sender, e)
                End If
            End If
        End If
    End Sub

    ' 印刷実行
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles PrintToolStripMenuItem.Click

        ' With no month selected there is no month to print.
        If comboBox1.SelectedIndex < 0 Then Exit Sub

        Dim PrinterSelectDialog As New PrinterSelect

        PrinterSelectDialog.ShowDialog(Me)
        ' Cancel returns with nothing changed, and any other result goes on to print with the
        ' printer name taken from the dialog.
        If (PrinterSelectDialog.DialogResult = Windows.Forms.DialogResult.Cancel) Then
            PrinterSelectDialog.Dispose()
            Exit Sub
        Else
            PrinterSelectDialog.Dispose()

            ' The menu item and the form stay disabled while the synchronous Print runs, so no
            ' second job starts and the combo cannot change mid-job. A failure is reported, and
            ' Finally enables them again.
            PrintToolStripMenuItem.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False

            'A4の縦向き印刷
            printDocument2.PrinterSettings.PrinterName = PrinterSelectDialog.PrinterName
            Dim x_size As PaperSize '用紙のサイズ
            ' If the printer lists several A4 entries, the last one wins. If it lists none, the
            ' paper size stays as it was.
            For Each x_size In printDocument2.PrinterSettings.PaperSizes
                If x_size.Kind = PaperKind.A4 Then
                    printDocument2.DefaultPageSettings.PaperSize = x_size
                End If
            Next

            printDocument2.DefaultPageSettings.Landscape = False
            ' HardMarginX and HardMarginY are in hundredths of an inch, and multiplying by 0.254
            ' gives millimetres, the unit PrintOnePage draws in. For example, a margin of 25
            ' becomes 6.35 mm.
            Me.xd = printDocument2.DefaultPageSettings.HardMarginX * 0.254F
            Me.yd = printDocument2.DefaultPageSettings.HardMarginY * 0.254F

            'プリンタコントローラの作成(ステータスダイアログなし)
            Me.printDocument2.PrintController = New StandardPrintController

            ' From here the draw helpers subtract xd and yd, because on a printer the Graphics
            ' origin sits at the hard margin rather than at the sheet edge.
            Me.printType = False

            Try
                Me.printDocument2.Print()
            Catch ex As Exception
                MessageBox.Show("印刷できませんでした。" & vbCrLf & ex.Message, "印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                PrintToolStripMenuItem.Enabled = True
            End Try

        End If
    End Sub
#End Region

    '--------------------------------------------------------------------------------
    'セット処理
    Private Sub SetComboBox()
        Dim y As Integer
        Dim m1 As Integer
        Dim m2 As Integer

        Dim Cy As Integer
        Dim Cm As Integer

        Dim i As Integer
        Dim tuki As Integer

        ' Lists the months newest first: the year loop runs from Endp down to Startp, and each
        ' year's months run from m2 down to m1. For Startp November 2023 and Endp February 2024,
        ' DataDate becomes 202402, 202401, 202312, 202311. It writes as many entries as
        ' MaxPageCount counts, so the array must already be sized. Index 0, the end month, is
        ' selected whatever Currentp is, since the match branch below does nothing.
        Cy = Currentp.Year
        Cm = Currentp.Month

        tuki = 0

        For y = Me.Endp.Year To Me.Startp.Year Step -1
            If y = Me.Endp.Year Then
                m2 = Me.Endp.Month
            Else
                m2 = 12
            End If
            If y = Me.Startp.Year Then
                m1 = Me.Startp.Month
            Else
                m1 = 1
            End If

            For i = m2 To m1 Step -1
                '日付を保存(後で印刷するため)
                Me.DataDate(tuki) = y * 100 + i
                'コンボボックスの表示
                comboBox1.Items.Add(y.ToString("0000") & "年" & i.ToString("00") & "月")
                If y = Cy And i = Cm Then
                    '指定された表示年月
                Else
                    '指定されたもの以外
                End If
                tuki = tuki + 1
            Next
        Next
        '表示月に戻す
        comboBox1.SelectedIndex = 0
    End Sub

    Private Sub SetComboBox2()
        Dim y As Integer
        Dim m1 As Integer
        Dim m2 As Integer

        Dim Cy As Integer
        Dim Cm As Integer

        Dim i As Integer
        Dim tuki As Integer
        Dim pos As Integer

        Cy = Currentp.Year
        Cm = Currentp.Month

        tuki = 0
        ' Stays -1 if Currentp lies outside the range, so the combo ends with no selection and the
        ' print menu then returns at once.
        pos = -1

        ' Months are listed oldest first. The first year starts at Startp's month, the last year
        ' stops at Endp's month, and the years between run from 1 to 12. When both dates fall in
        ' the same year, only m1 to m2 is used. For Startp November 2023, Endp February 2024 and
        ' Currentp January 2024, DataDate becomes 202311, 202312, 202401, 202402, and pos ends at
        ' 2.
        For y = Me.Startp.Year To Me.Endp.Year
            If y = Me.Endp.Year Then
                m2 = Me.Endp.Month
            Else
                m2 = 12
            End If
            If y = Me.Startp.Year Then
                m1 = Me.Startp.Month
            Else
                m1 = 1
            End If

            For i = m1 To m2
                '日付を保存(後で印刷するため)
                Me.DataDate(tuki) = y * 100 + i
                'コンボボックスの表示
                comboBox1.Items.Add(y.ToString("0000") & "年" & i.ToString("00") & "月")
                If y = Cy And i = Cm Then
                    '指定された表示年月
                    pos = tuki
                Else
                    '指定されたもの以外
                End If
                tuki = tuki + 1
            Next
        Next
        '表示月に戻す
        comboBox1.SelectedIndex = pos
    End Sub

    '印刷の最大ページ数を調べる
    Private Function MaxPageCount() As Integer
        Dim y As Integer
        Dim m1 As Integer
        Dim m2 As Integer

        Dim i As Integer
        Dim tuki As Integer

        tuki = 0

        ' Uses the same month bounds as SetComboBox2, so its count matches the entries written to
        ' DataDate. For November 2023 to February 2024 it returns 2 + 2 = 4. It returns 0 if
        ' Endp's year is before Startp's, or if both share a year and Endp's month is earlier.
        For y = Me.Startp.Year To Me.Endp.Year
            If y = Me.Startp.Year Then
                m1 = Me.Startp.Month
            Else
                m1 = 1
            End If
            If y = Me.Endp.Year Then
                m2 = Me.Endp.Month
            Else
                m2 = 12
            End If

            For i = m1 To m2
                tuki = tuki + 1
            Next
        Next
        Return tuki
    End Function
    '--------------------------------------------------------------------------------
    '印刷プレビュー用ドキュメント データ
    '  印刷プレビュー用のドキュメントに関連付けられている PrintPage イベント
    ' で DrawString メソッドにより必要な文字を表示します。
    Private Sub printDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                Handles printDocument1.PrintPage
        Dim myear As Integer
        Dim mmonth As Integer

        ' DataDate holds year*100+month, so for 202401 dividing by 100 and flooring gives 2024,
        ' and Mod 100 gives 1.
        myear = Math.Floor(Me.DataDate(PrintingPage) / 100)
        mmonth = Convert.ToInt32(Me.DataDate(PrintingPage) Mod 100)

        PrintOnePage(sender, e, myear, mmonth)

        ' Pages are drawn in DataDate order, so preview page k is combo month k, and the last
        ' month ends the document.
        PrintingPage = PrintingPage + 1
        If (PrintingPage = MaxPrintPage) Then
            e.HasMorePages = False
        Else
            e.HasMorePages = True
        End If
        Me.Refresh()
    End Sub

    '--------------------------------------------------------------------------------
    '印刷のためのドキュメント データ
    Private Sub printDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                Handles printDocument2.PrintPage

        Dim myear As Integer
        Dim mmonth As Integer

        ' Only the month selected in the combo is printed, always as one page. With nothing
        ' selected the print menu returns before Print.
        myear = Convert.ToInt16(Me.comboBox1.Text.Substring(0, 4))
        mmonth = Convert.ToInt16(Me.comboBox1.Text.Substring(5, 2))

        PrintOnePage(sender, e, myear, mmonth)
        e.HasMorePages = False
    End Sub


    Private Sub PrintOnePage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal myear As Integer, ByVal mmonth As Integer)
        Dim gothic As String
        Dim i As Integer
        Dim LastDay As Integer
        Dim CurrentDay As Date

        '表題の印刷
        gothic = "ＭＳ Ｐゴシック"

        Dim clsH As New Class1

        ' 月の日数を調べる
        LastDay = clsH.MaxDays(myear, mmonth)

        ' From here every coordinate is in millimetres. The table spans x 15 to 195, its header
        ' spans y 36 to 54, and day i sits in the row starting at 54 + (i - 1) * 7. For a 31-day
        ' month the table ends at 54 + 217 = 271 mm.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter

        '表題
        Dim strf As New StringFormat
        strf.Alignment = StringAlignment.Center
        strf.LineAlignment = StringAlignment.Far

        ' Both title strings are bottom-aligned in boxes that start at the top of the page. The
        ' record title ends 29 mm down, and the right-aligned year and month ends 35 mm down, just
        ' above the table.
        DrawString(Me.RecordName & "の血圧・脈拍記録", New Font(gothic, 20), Brushes.Black, New RectangleF(15, 0, 180, 29), strf, e)
        strf.Alignment = StringAlignment.Far
        DrawString(myear.ToString & "年" & mmonth.ToString & "月", New Font(gothic, 15), Brushes.Black, New RectangleF(15, 0, 180, 35), strf, e)

        Dim strf2 As New StringFormat
        strf2.Alignment = StringAlignment.Center
        strf2.LineAlignment = StringAlignment.Center

        '第１段
        '色付き長方形の描画
        If Me.ListStyle = 0 Then
            FillRectAngle(New SolidBrush(Color.LawnGreen), 15, 36, 180, 18, e)
            ' i steps 0, 2, 4, and so on, so the yellow bands fall on days 1, 3, 5 and onward. The
            ' fills come before any text so they do not cover it.
            For i = 0 To LastDay - 1 Step 2
                FillRectAngle(New SolidBrush(Color.Yellow), 15, 54 + i * 7, 180, 7, e)
            Next
        Else
            FillRectAngle(New SolidBrush(Color.DodgerBlue), 15, 36, 180, 18, e)
        End If

        ' Columns are 20 mm wide from x 35. The morning and afternoon captions each span four
        ' columns across the top 6 mm, and the column labels fill the lower 12 mm.
        DrawString("日付", New Font(gothic, 12), Brushes.Black, New RectangleF(15, 42, 20, 6), strf2, e)
        DrawString("午前", New Font(gothic, 12), Brushes.Black, New RectangleF(35, 36, 80, 6), strf2, e)
        DrawString("時刻", New Font(gothic, 12), Brushes.Black, New RectangleF(35, 42, 20, 12), strf2, e)
        DrawString("最高血圧" & vbCrLf & "(mmHg)", New Font(gothic, 12), Brushes.Black, New RectangleF(55, 42, 20, 12), strf2, e)
        DrawString("最低血圧" & vbCrLf & "(mmHg)", New Font(gothic, 12), Brushes.Black, New RectangleF(75, 42, 20, 12), strf2, e)
        DrawString("脈拍" & vbCrLf & "(回/分)", New Font(gothic, 12), Brushes.Black, New RectangleF(95, 42, 20, 12), strf2, e)
        DrawString("午後", New Font(gothic, 12), Brushes.Black, New RectangleF(115, 36, 80, 6), strf2, e)
        DrawString("時刻", New Font(gothic, 12), Brushes.Black, New RectangleF(115, 42, 20, 12), strf2, e)
        DrawString("最高血圧" & vbCrLf & "(mmHg)", New Font(gothic, 12), Brushes.Black, New RectangleF(135, 42, 20, 12), strf2, e)
        DrawString("最低血圧" & vbCrLf & "(mmHg)", New Font(gothic, 12), Brushes.Black, New RectangleF(155, 42, 20, 12), strf2, e)
        DrawString("脈拍" & vbCrLf & "(回/分)", New Font(gothic, 12), Brushes.Black, New RectangleF(175, 42, 20, 12), strf2, e)

        '日付の入力
        strf2.Alignment = StringAlignment.Far
        For i = 1 To LastDay
            ' Builds the day's date by parsing a year/month/day string. The ddd in the format
            ' below gives the weekday abbreviation of the current culture.
            CurrentDay = Convert.ToDateTime("#" & myear.ToString & "/" & mmonth.ToString & "/" & i.ToString & "#")
            ' Days for which CheckDate returns True get red text. In any non-zero ListStyle they
            ' also get a light blue row, drawn before the text.
            If clsH.CheckDate(CurrentDay) = True Then
                If Me.ListStyle = 1 Then
                    FillRectAngle(New SolidBrush(Color.LightBlue), 15, 54 + (i - 1) * 7, 180, 7, e)
                End If
                DrawString(CurrentDay.ToString("d日(ddd)"), New Font(gothic, 12), Brushes.Red, New RectangleF(15, 54 + (i - 1) * 7, 20, 7), strf2, e)
            Else
                DrawString(CurrentDay.ToString("d日(ddd)"), New Font(gothic, 12), Brushes.Black, New RectangleF(15, 54 + (i - 1) * 7, 20, 7), strf2, e)
            End If

        Next

        ' 表枠の描画
        strf2.Alignment = StringAlignment.Center

        ' The lines at 35 and 115 run the full header height to separate the date, morning and
        ' afternoon blocks. The others start at 42, under the captions.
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

        ' The outer frame draws the top and bottom edges, so the loop below adds only the LastDay
        ' - 1 lines between day rows.
        RectAngle(New Pen(Color.Black, 0.25), 15, 36, 180, LastDay * 7 + 18, e)

        '横罫線
        For i = 1 To LastDay - 1
            Dim y1 As Single
            y1 = 54 + i * 7
            DrawLine(New Pen(Color.Black, 0.25), 15, y1, 195, y1, e)
        Next
        '罫線
        For i = 0 To 7
            Dim x1 As Single
            ' x1 takes the values 35, 55, and so on up to 175. These eight lines split the body
            ' into the date column and eight 20 mm value columns, and the right edge at 195 comes
            ' from the frame.
            x1 = 35 + i * 20
            DrawLine(New Pen(Color.Black, 0.25), x1, 54, x1, 54 + LastDay * 7, e)
        Next

        strf.Dispose()
        strf2.Dispose()
    End Sub
    '--------------------------------------------------------------------------------
    '文字を描画する
    Private Sub DrawString(ByVal moji As String, ByVal FontStyle As Font, ByVal ColorStyle As Brush, ByVal Area As RectangleF, ByVal format As StringFormat, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' When printType is True the text is drawn at the given millimetre position. When it is
        ' False it is shifted left and up by the hard margins so the printed sheet matches the
        ' preview. The other draw helpers follow the same rule. The text is added to a
        ' GraphicsPath at the font's size in millimetres and filled, because libgdiplus places
        ' DrawString text in device units whatever the PageUnit.
        Dim gp As New Drawing2D.GraphicsPath
        If Me.printType = True Then
            ' The font size is converted from points to millimetres for the path, so 12 pt gives
            ' 12 * 25.4 / 72, about 4.23 mm.
            gp.AddString(moji, FontStyle.FontFamily, FontStyle.Style, FontStyle.SizeInPoints * 25.4F / 72, Area, format)
        Else
            ' Only the box's position is shifted, and its size stays the same.
            gp.AddString(moji, FontStyle.FontFamily, FontStyle.Style, FontStyle.SizeInPoints * 25.4F / 72, New RectangleF(Area.Left - xd, Area.Top - yd, Area.Width, Area.Height), format)
        End If
        e.Graphics.FillPath(ColorStyle, gp)
        gp.Dispose()
    End Sub


    '楕円を描画する
    Private Sub FillEllipse(ByVal ColorStyle As SolidBrush, ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If Me.printType = True Then
            e.Graphics.FillEllipse(ColorStyle, left, top, width, height)
        Else
            e.Graphics.FillEllipse(ColorStyle, left - xd, top - yd, width, height)
        End If
    End Sub

    'FillRectangleによる長方形の描画・色指定可
    Private Sub FillRectAngle(ByVal ColorStyle As SolidBrush, ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If Me.printType = True Then
            e.Graphics.FillRectangle(ColorStyle, left, top, width, height)
        Else
            e.Graphics.FillRectangle(ColorStyle, left - xd, top - yd, width, height)
        End If
    End Sub


    'DrawRectangleによる長方形の描画・色指定可
    Private Sub RectAngle(ByVal PenStyle As Pen, ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If Me.printType = True Then
            e.Graphics.DrawRectangle(PenStyle, left, top, width, height)
        Else
            e.Graphics.DrawRectangle(PenStyle, left - xd, top - yd, width, height)
        End If
    End Sub

    '線を描画する
    Private Sub DrawLine(ByVal PenStyle As Pen, ByVal left As Single, ByVal top As Single, ByVal right As Single, ByVal bottom As Single, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If Me.printType = True Then
            e.Graphics.DrawLine(PenStyle, left, top, right, bottom)
        Else
            ' Both end points move by the same offset, so the line keeps its length and direction.
            e.Graphics.DrawLine(PenStyle, left - xd, top - yd, right - xd, bottom - yd)
        End If
    End Sub
    '--------------------------------------------------------------------------------
    'ページ
    Private Sub printPreviewControl1_StartPageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles printPreviewControl1.StartPageChanged
        ' Preview page k shows month DataDate(k), which is combo item k, so the page number is
        ' used directly as the combo index.
        Me.comboBox1.SelectedIndex = printPreviewControl1.StartPage
    End Sub

    Private Sub comboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBox1.SelectedIndexChanged
        ' Choosing a month in the combo scrolls the preview to that month's page.
        printPreviewControl1.StartPage = Me.comboBox1.SelectedIndex
    End Sub
End Class
