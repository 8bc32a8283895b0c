Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Helpers that drive the program's windows as a person would.</summary>
Module Ui
    Public ReadOnly Sample As String = FindSample()
    Public ReadOnly PdfDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    Private Function FindSample() As String
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(d, "data", "sample.txt"))
            d = Path.GetDirectoryName(d)
        Loop
        Return Path.Combine(d, "data", "sample.txt")
    End Function

    ' Runs a test body on its own UI thread, as the program's main thread would.
    Public Sub Run(body As Action)
        Dim err As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    err = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If err IsNot Nothing Then Throw New Exception(err.ToString())
    End Sub

    ' The main window with data/sample.txt loaded and shown.
    Public Function MainWithSample() As frmMain
        Dim main As New frmMain
        main.OpenFile(Sample)
        main.Show()
        Return main
    End Function

    ' A menu item at any depth (Mono's Items.Find does not look into drop-downs).
    Public Function Item(frm As Form, name As String) As ToolStripMenuItem
        Dim items As New Stack(Of ToolStripItem)(Ctl(Of MenuStrip)(frm, "menuStrip1").Items.Cast(Of ToolStripItem)())
        Do
            Dim i As ToolStripItem = items.Pop()
            If i.Name = name Then Return CType(i, ToolStripMenuItem)
            If TypeOf i Is ToolStripMenuItem Then
                For Each child As ToolStripItem In CType(i, ToolStripMenuItem).DropDownItems
                    items.Push(child)
                Next
            End If
        Loop
    End Function

    Public Function Ctl(Of T As Control)(frm As Form, name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    ' A private field (or WithEvents property) of a window.
    Public Function Field(obj As Object, name As String) As Object
        Dim p As PropertyInfo = obj.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance)
        If p IsNot Nothing Then Return p.GetValue(obj)
        Return obj.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obj)
    End Function

    ''' <summary>
    ''' Calls open, which shows a modal window; when the newest visible window of type T is up,
    ''' check runs inside its message loop, and the window is closed if check left it open.
    ''' </summary>
    Public Sub WithWindow(Of T As Form)(open As Action, check As Action(Of T))
        Dim err As Exception = Nothing
        Dim ran As Boolean = False
        Dim ticks As Integer = 0
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   ticks += 1
                                   Dim f As T = Application.OpenForms.OfType(Of T)().LastOrDefault(Function(x) x.Visible)
                                   If f Is Nothing AndAlso ticks < 50 Then Return
                                   timer.Stop()
                                   ran = f IsNot Nothing
                                   If Not ran Then Return
                                   Try
                                       Application.DoEvents()
                                       check(f)
                                   Catch ex As Exception
                                       err = ex
                                   End Try
                                   ' 失敗した確認が無効のまま残した画面も閉じる
                                   If f.Visible AndAlso f.DialogResult = DialogResult.None Then f.Enabled = True : f.Close()
                               End Sub
        timer.Start()
        open()
        timer.Dispose()
        If err IsNot Nothing Then Throw New Exception(err.ToString())
        If Not ran Then Throw New Exception(GetType(T).Name & " was not shown")
    End Sub

    ' Clicks a dialog button of the PrinterSelect that the action opens.
    Public Sub AnswerPrinter(open As Action, button As String)
        WithWindow(Of PrinterSelect)(open, Sub(d) Ctl(Of Button)(d, button).PerformClick())
    End Sub

    ' The PDF files that CUPS-PDF wrote so far.
    Public Function Pdfs() As String()
        If Not Directory.Exists(PdfDir) Then Return New String() {}
        Return Directory.GetFiles(PdfDir, "*.pdf")
    End Function

    ' Waits for the PDFs that came after "before" and returns their page counts.
    Public Function NewPdfPages(before As String()) As Integer()
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Do While Pdfs().Except(before).Count() = 0 AndAlso sw.Elapsed.TotalSeconds < 30
            Thread.Sleep(300)
        Loop
        Thread.Sleep(3000)
        Return Pdfs().Except(before).Select(Function(f) Text.RegularExpressions.Regex.Matches(File.ReadAllText(f, Text.Encoding.GetEncoding(28591)), "/Type\s*/Page[^s]").Count).ToArray()
    End Function
End Module
