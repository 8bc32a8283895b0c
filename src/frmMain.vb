Imports System.Globalization
Imports System.IO
Imports System.Text

''' <summary>
''' 主画面。データファイルを読み込んで一覧に表示し、グラフと印刷の各画面を開く。
''' </summary>
Public Class frmMain

    Public dtData As DataTable      '測定データ
    Public RecordName As String     '測定者名
    Public ListStyle As Integer     '印刷スタイル
    ''' <summary>
    ''' Set to Endp on load and handed to each window by ShowWindow.
    ''' </summary>
    Public Currentp As Date         '基準日
    Public Startp As Date           '最初の記録日
    Public Endp As Date             '最後の記録日
    ''' <summary>
    ''' Carries the row position between PrintPage calls; BeginPrint resets it.
    ''' </summary>
    Private PrintingLine As Integer 'データ一覧の次に印刷する行

    '
    ' ファイルを開く
    '
    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        If openFileDialog1.ShowDialog(Me) = DialogResult.OK Then OpenFile(openFileDialog1.FileName)
    End Sub

    ''' <summary>
    ''' データファイル (.lnk はそのリンク先) を読み込む。データファイルでなければ、読み込み済みのデータはそのまま残す。
    ''' 1行目は見出し、2行目は測定者名、3行目からは1日1行で 日付,時刻1,最高1,最低1,脈拍1,時刻2,最高2,最低2,脈拍2。
    ''' </summary>
    Public Sub OpenFile(fname As String)
        Dim cls As New Class1
        ' Case is ignored, so ".LNK" is followed too; a shortcut is replaced by its target path
        ' before the check below.
        If String.Compare(Path.GetExtension(fname), ".lnk", True) = 0 Then fname = cls.GetlnkFile(fname)
        ' A refused file returns before anything changes, so the earlier data, name, title and
        ' menu states stay as they were.
        If Not cls.CheckFile(fname) Then
            MessageBox.Show(fname & vbCrLf & "はデータファイルではありません。", "ファイルを開く", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim lines() As String = File.ReadAllLines(fname, Encoding.GetEncoding("shift_jis"))
        ' Assigned to dtData only after every line parses, so a failing line leaves the old table
        ' in place.
        Dim dt As New DataTable
        dt.Columns.Add("Date", GetType(Date))
        For Each col As String In {"Time1", "High1", "Low1", "Palse1", "Time2", "High2", "Low2", "Palse2"}
            dt.Columns.Add(col, GetType(String))
        Next
        ' Starting at index 2 skips the header and name lines; blank lines further down are
        ' skipped too.
        For i As Integer = 2 To lines.Length - 1
            If lines(i).Trim() = "" Then Continue For
            Dim f() As String = lines(i).Split(","c)
            Dim values(8) As Object
            ' Each line needs at least nine comma-separated fields; extra fields are ignored, and
            ' empty fields stay as "" rather than DBNull.
            Array.Copy(f, values, 9)
            ' The first field must be exactly yyyy/MM/dd with zero-padded month and day, or
            ' ParseExact throws.
            values(0) = Date.ParseExact(f(0), "yyyy/MM/dd", CultureInfo.InvariantCulture)
            dt.Rows.Add(values)
        Next

        dtData = dt
        ' A file with just the header line, or a name line of only spaces, gives an empty name and
        ' the "no name" title.
        RecordName = If(lines.Length > 1, lines(1).Trim(), "")
        If RecordName = "" Then
            Me.Text = "血圧・脈拍記録 [測定者名なし]"
        Else
            Me.Text = "血圧・脈拍記録 [" & RecordName & "]"
        End If
        dataGridView1.DataSource = dtData

        ' 記録が1日もなければグラフと印刷は使えない
        Dim loaded As Boolean = dtData.Rows.Count > 0
        If loaded Then
            ' Min and Max give the first and last record days whatever the line order in the file.
            Startp = CDate(dtData.Compute("Min(Date)", ""))
            Endp = CDate(dtData.Compute("Max(Date)", ""))
            ' With no rows these three keep their earlier values; the menus below are disabled in
            ' that case.
            Currentp = Endp
        End If
        GraphToolStripMenuItem.Enabled = loaded
        RecordPrintToolStripMenuItem.Enabled = loaded
        GraphPrintToolStripMenuItem.Enabled = loaded
        BlankPrintToolStripMenuItem.Enabled = loaded
        DataListToolStripMenuItem.Enabled = loaded
    End Sub

    ' 一覧の列見出しを日本語にする (列は表示されたときに作られる)
    Private Sub dataGridView1_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dataGridView1.DataBindingComplete
        Dim headers() As String = {"日付", "午前 時刻", "午前 最高血圧", "午前 最低血圧", "午前 脈拍", "午後 時刻", "午後 最高血圧", "午後 最低血圧", "午後 脈拍"}
        For i As Integer = 0 To dataGridView1.Columns.Count - 1
            dataGridView1.Columns(i).HeaderText = headers(i)
        Next
        dataGridView1.Columns(0).DefaultCellStyle.Format = "yyyy/MM/dd"
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    '
    ' 各画面に記録の情報を渡し、この画面を親として開く
    '
    Private Sub ShowWindow(frm As Object)
        ' frm is Object, so these assignments are late-bound and each window passed in must expose
        ' these public members.
        frm.RecordName = RecordName
        frm.Currentp = Currentp
        frm.Startp = Startp
        frm.Endp = Endp
        ' Only the print previews receive the print style chosen in the Style menu.
        If TypeOf frm IsNot Graph1 Then frm.ListStyle = ListStyle
        ' Modal with this window as owner; Dispose runs only after the window has closed.
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Private Sub GraphToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GraphToolStripMenuItem.Click
        ShowWindow(New Graph1)
    End Sub

    Private Sub RecordPrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecordPrintToolStripMenuItem.Click
        ShowWindow(New frmPreview2)
    End Sub

    Private Sub GraphPrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GraphPrintToolStripMenuItem.Click
        ShowWindow(New frmPreview3)
    End Sub

    Private Sub BlankPrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BlankPrintToolStripMenuItem.Click
        ShowWindow(New frmPreview4)
    End Sub

    '
    ' 印刷スタイルの切替 (0: 緑の見出しと黄色の縞、1: 青の見出しと休日の色付け)
    '
    Private Sub StyleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Style0ToolStripMenuItem.Click, Style1ToolStripMenuItem.Click
        ' Any sender other than the Style1 item means style 0, and exactly one of the two items
        ' stays checked.
        ListStyle = If(sender Is Style1ToolStripMenuItem, 1, 0)
        Style0ToolStripMenuItem.Checked = (ListStyle = 0)
        Style1ToolStripMenuItem.Checked = (ListStyle = 1)
    End Sub

    '
    ' データ一覧のプレビュー。プレビューで印刷が選ばれたら印刷する。
    '
    Private Sub DataListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DataListToolStripMenuItem.Click
        Dim frm As New frmPreview
        ' The preview and the later Print share printDocument1, so both pass through BeginPrint
        ' and PrintPage.
        frm.printPreviewControl1.Document = printDocument1
        frm.ShowDialog(Me)
        ' The preview checks this item when printing is chosen; closing it any other way prints
        ' nothing.
        If frm.PrintMenuToolStripMenuItem.Checked Then
            ' StandardPrintController prints without the progress dialog that the default
            ' controller shows.
            printDocument1.PrintController = New Printing.StandardPrintController()
            printDocument1.Print()
        End If
        frm.Dispose()
    End Sub

    Private Sub printDocument1_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles printDocument1.BeginPrint
        ' The preview has already run the document once; without this reset a later print would
        ' start past the last row.
        PrintingLine = 0
    End Sub

    Private Sub printDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles printDocument1.PrintPage
        Dim fnt As New Font(FontFamily.GenericMonospace, 10)
        Dim y As Single = e.MarginBounds.Top
        ' 1行に1日: 日付、午前の時刻・最高・最低・脈拍、午後の時刻・最高・最低・脈拍
        Do While PrintingLine < dtData.Rows.Count AndAlso y + fnt.GetHeight(e.Graphics) <= e.MarginBounds.Bottom
            ' ItemArray gives the nine values in column order; times are right-aligned to width 5
            ' and readings to width 4.
            e.Graphics.DrawString(String.Format("{0:yyyy/MM/dd}  {1,5} {2,4} {3,4} {4,4}   {5,5} {6,4} {7,4} {8,4}", dtData.Rows(PrintingLine).ItemArray), fnt, Brushes.Black, e.MarginBounds.Left, y)
            y += fnt.GetHeight(e.Graphics)
            PrintingLine += 1
        Loop
        ' While rows remain another page is requested, and PrintPage resumes from PrintingLine
        ' where this page stopped.
        e.HasMorePages = PrintingLine < dtData.Rows.Count
        fnt.Dispose()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        Dim frm As New AboutBox1
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

End Class
