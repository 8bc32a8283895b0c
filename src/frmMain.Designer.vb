<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.menuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecordPrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphPrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlankPrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.StyleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Style0ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Style1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.DataListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dataGridView1 = New System.Windows.Forms.DataGridView()
        Me.openFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.printDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.menuStrip1.SuspendLayout()
        CType(Me.dataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'menuStrip1
        '
        Me.menuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuToolStripMenuItem, Me.ViewMenuToolStripMenuItem, Me.PrintMenuToolStripMenuItem, Me.HelpMenuToolStripMenuItem})
        Me.menuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.menuStrip1.Name = "menuStrip1"
        Me.menuStrip1.Size = New System.Drawing.Size(784, 24)
        Me.menuStrip1.TabIndex = 0
        Me.menuStrip1.Text = "menuStrip1"
        '
        'FileMenuToolStripMenuItem
        '
        Me.FileMenuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.toolStripMenuItem1, Me.ExitToolStripMenuItem})
        Me.FileMenuToolStripMenuItem.Name = "FileMenuToolStripMenuItem"
        Me.FileMenuToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.FileMenuToolStripMenuItem.Text = "ファイル(&F)"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.OpenToolStripMenuItem.Text = "開く(&O)..."
        '
        'toolStripMenuItem1
        '
        Me.toolStripMenuItem1.Name = "toolStripMenuItem1"
        Me.toolStripMenuItem1.Size = New System.Drawing.Size(177, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ExitToolStripMenuItem.Text = "終了(&X)"
        '
        'ViewMenuToolStripMenuItem
        '
        Me.ViewMenuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GraphToolStripMenuItem})
        Me.ViewMenuToolStripMenuItem.Name = "ViewMenuToolStripMenuItem"
        Me.ViewMenuToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.ViewMenuToolStripMenuItem.Text = "表示(&V)"
        '
        'GraphToolStripMenuItem
        '
        Me.GraphToolStripMenuItem.Enabled = False
        Me.GraphToolStripMenuItem.Name = "GraphToolStripMenuItem"
        Me.GraphToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.GraphToolStripMenuItem.Text = "月間グラフ(&G)"
        '
        'PrintMenuToolStripMenuItem
        '
        Me.PrintMenuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecordPrintToolStripMenuItem, Me.GraphPrintToolStripMenuItem, Me.BlankPrintToolStripMenuItem, Me.toolStripMenuItem2, Me.StyleToolStripMenuItem, Me.toolStripMenuItem3, Me.DataListToolStripMenuItem})
        Me.PrintMenuToolStripMenuItem.Name = "PrintMenuToolStripMenuItem"
        Me.PrintMenuToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.PrintMenuToolStripMenuItem.Text = "印刷(&P)"
        '
        'RecordPrintToolStripMenuItem
        '
        Me.RecordPrintToolStripMenuItem.Enabled = False
        Me.RecordPrintToolStripMenuItem.Name = "RecordPrintToolStripMenuItem"
        Me.RecordPrintToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.RecordPrintToolStripMenuItem.Text = "月間記録表"
        '
        'GraphPrintToolStripMenuItem
        '
        Me.GraphPrintToolStripMenuItem.Enabled = False
        Me.GraphPrintToolStripMenuItem.Name = "GraphPrintToolStripMenuItem"
        Me.GraphPrintToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.GraphPrintToolStripMenuItem.Text = "月間グラフ"
        '
        'BlankPrintToolStripMenuItem
        '
        Me.BlankPrintToolStripMenuItem.Enabled = False
        Me.BlankPrintToolStripMenuItem.Name = "BlankPrintToolStripMenuItem"
        Me.BlankPrintToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.BlankPrintToolStripMenuItem.Text = "記入用記録表"
        '
        'toolStripMenuItem2
        '
        Me.toolStripMenuItem2.Name = "toolStripMenuItem2"
        Me.toolStripMenuItem2.Size = New System.Drawing.Size(177, 6)
        '
        'StyleToolStripMenuItem
        '
        Me.StyleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Style0ToolStripMenuItem, Me.Style1ToolStripMenuItem})
        Me.StyleToolStripMenuItem.Name = "StyleToolStripMenuItem"
        Me.StyleToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.StyleToolStripMenuItem.Text = "印刷スタイル"
        '
        'Style0ToolStripMenuItem
        '
        Me.Style0ToolStripMenuItem.Checked = True
        Me.Style0ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Style0ToolStripMenuItem.Name = "Style0ToolStripMenuItem"
        Me.Style0ToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.Style0ToolStripMenuItem.Text = "(&1) 緑の見出し・黄色の縞"
        '
        'Style1ToolStripMenuItem
        '
        Me.Style1ToolStripMenuItem.Name = "Style1ToolStripMenuItem"
        Me.Style1ToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.Style1ToolStripMenuItem.Text = "(&2) 青の見出し・休日に色"
        '
        'toolStripMenuItem3
        '
        Me.toolStripMenuItem3.Name = "toolStripMenuItem3"
        Me.toolStripMenuItem3.Size = New System.Drawing.Size(177, 6)
        '
        'DataListToolStripMenuItem
        '
        Me.DataListToolStripMenuItem.Enabled = False
        Me.DataListToolStripMenuItem.Name = "DataListToolStripMenuItem"
        Me.DataListToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.DataListToolStripMenuItem.Text = "データ一覧"
        '
        'HelpMenuToolStripMenuItem
        '
        Me.HelpMenuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpMenuToolStripMenuItem.Name = "HelpMenuToolStripMenuItem"
        Me.HelpMenuToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.HelpMenuToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.AboutToolStripMenuItem.Text = "バージョン情報(&A)"
        '
        'dataGridView1
        '
        Me.dataGridView1.AllowUserToAddRows = False
        Me.dataGridView1.AllowUserToDeleteRows = False
        Me.dataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataGridView1.Location = New System.Drawing.Point(0, 24)
        Me.dataGridView1.Name = "dataGridView1"
        Me.dataGridView1.ReadOnly = True
        Me.dataGridView1.RowHeadersVisible = False
        Me.dataGridView1.Size = New System.Drawing.Size(784, 537)
        Me.dataGridView1.TabIndex = 1
        '
        'openFileDialog1
        '
        Me.openFileDialog1.Filter = "データファイル (*.txt;*.lnk)|*.txt;*.lnk"
        Me.openFileDialog1.Title = "データファイルを開く"
        '
        'printDocument1
        '
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.dataGridView1)
        Me.Controls.Add(Me.menuStrip1)
        Me.MainMenuStrip = Me.menuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "血圧・脈拍記録"
        Me.menuStrip1.ResumeLayout(False)
        Me.menuStrip1.PerformLayout()
        CType(Me.dataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents menuStrip1 As MenuStrip
    Private WithEvents FileMenuToolStripMenuItem As ToolStripMenuItem
    Private WithEvents OpenToolStripMenuItem As ToolStripMenuItem
    Private WithEvents toolStripMenuItem1 As ToolStripSeparator
    Private WithEvents ExitToolStripMenuItem As ToolStripMenuItem
    Private WithEvents ViewMenuToolStripMenuItem As ToolStripMenuItem
    Private WithEvents GraphToolStripMenuItem As ToolStripMenuItem
    Private WithEvents PrintMenuToolStripMenuItem As ToolStripMenuItem
    Private WithEvents RecordPrintToolStripMenuItem As ToolStripMenuItem
    Private WithEvents GraphPrintToolStripMenuItem As ToolStripMenuItem
    Private WithEvents BlankPrintToolStripMenuItem As ToolStripMenuItem
    Private WithEvents toolStripMenuItem2 As ToolStripSeparator
    Private WithEvents StyleToolStripMenuItem As ToolStripMenuItem
    Private WithEvents Style0ToolStripMenuItem As ToolStripMenuItem
    Private WithEvents Style1ToolStripMenuItem As ToolStripMenuItem
    Private WithEvents toolStripMenuItem3 As ToolStripSeparator
    Private WithEvents DataListToolStripMenuItem As ToolStripMenuItem
    Private WithEvents HelpMenuToolStripMenuItem As ToolStripMenuItem
    Private WithEvents AboutToolStripMenuItem As ToolStripMenuItem
    Private WithEvents dataGridView1 As DataGridView
    Private WithEvents openFileDialog1 As OpenFileDialog
    Private WithEvents printDocument1 As System.Drawing.Printing.PrintDocument
End Class
