<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreview4
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreview4))
        Me.menuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ZoonMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zoom1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zoom2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zoom3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AutoZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.printDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.printDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.printPreviewControl1 = New System.Windows.Forms.PrintPreviewControl()
        Me.comboBox1 = New System.Windows.Forms.ComboBox()
        Me.menuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'menuStrip1
        '
        Me.menuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoonMenuToolStripMenuItem, Me.PrintMenuToolStripMenuItem})
        Me.menuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.menuStrip1.Name = "menuStrip1"
        Me.menuStrip1.Size = New System.Drawing.Size(1264, 24)
        Me.menuStrip1.TabIndex = 2
        Me.menuStrip1.Text = "menuStrip1"
        '
        'ZoonMenuToolStripMenuItem
        '
        Me.ZoonMenuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Zoom1ToolStripMenuItem, Me.Zoom2ToolStripMenuItem, Me.Zoom3ToolStripMenuItem, Me.toolStripMenuItem1, Me.AutoZoomToolStripMenuItem})
        Me.ZoonMenuToolStripMenuItem.Name = "ZoonMenuToolStripMenuItem"
        Me.ZoonMenuToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.ZoonMenuToolStripMenuItem.Text = "表示(&V)"
        '
        'Zoom1ToolStripMenuItem
        '
        Me.Zoom1ToolStripMenuItem.Checked = True
        Me.Zoom1ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Zoom1ToolStripMenuItem.Name = "Zoom1ToolStripMenuItem"
        Me.Zoom1ToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.Zoom1ToolStripMenuItem.Tag = "1"
        Me.Zoom1ToolStripMenuItem.Text = "(&1) 全面表示"
        '
        'Zoom2ToolStripMenuItem
        '
        Me.Zoom2ToolStripMenuItem.Name = "Zoom2ToolStripMenuItem"
        Me.Zoom2ToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.Zoom2ToolStripMenuItem.Tag = "2"
        Me.Zoom2ToolStripMenuItem.Text = "(&2) 倍率100%表示"
        '
        'Zoom3ToolStripMenuItem
        '
        Me.Zoom3ToolStripMenuItem.Name = "Zoom3ToolStripMenuItem"
        Me.Zoom3ToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.Zoom3ToolStripMenuItem.Text = "(&3) 倍率150%表示"
        '
        'toolStripMenuItem1
        '
        Me.toolStripMenuItem1.Name = "toolStripMenuItem1"
        Me.toolStripMenuItem1.Size = New System.Drawing.Size(198, 6)
        '
        'AutoZoomToolStripMenuItem
        '
        Me.AutoZoomToolStripMenuItem.Name = "AutoZoomToolStripMenuItem"
        Me.AutoZoomToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.AutoZoomToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.AutoZoomToolStripMenuItem.Text = "表示倍率切替(&V)"
        '
        'PrintMenuToolStripMenuItem
        '
        Me.PrintMenuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintToolStripMenuItem})
        Me.PrintMenuToolStripMenuItem.Name = "PrintMenuToolStripMenuItem"
        Me.PrintMenuToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.PrintMenuToolStripMenuItem.Text = "印刷(&P)"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.PrintToolStripMenuItem.Text = "(&1) 表示しているページの印刷実行"
        '
        'printDocument1
        '
        '
        'printDocument2
        '
        '
        'printPreviewControl1
        '
        Me.printPreviewControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.printPreviewControl1.AutoZoom = False
        Me.printPreviewControl1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.printPreviewControl1.Location = New System.Drawing.Point(0, 26)
        Me.printPreviewControl1.Name = "printPreviewControl1"
        Me.printPreviewControl1.Size = New System.Drawing.Size(1264, 636)
        Me.printPreviewControl1.TabIndex = 3
        Me.printPreviewControl1.TabStop = False
        Me.printPreviewControl1.UseAntiAlias = True
        Me.printPreviewControl1.Zoom = 0.6107784431137725R
        '
        'comboBox1
        '
        Me.comboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.comboBox1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comboBox1.FormattingEnabled = True
        Me.comboBox1.Location = New System.Drawing.Point(21, 43)
        Me.comboBox1.Name = "comboBox1"
        Me.comboBox1.Size = New System.Drawing.Size(120, 27)
        Me.comboBox1.TabIndex = 0
        '
        'frmPreview4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 662)
        Me.Controls.Add(Me.comboBox1)
        Me.Controls.Add(Me.printPreviewControl1)
        Me.Controls.Add(Me.menuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPreview4"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "月間記録表（記入用）の印刷プレビュー"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.menuStrip1.ResumeLayout(False)
        Me.menuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents menuStrip1 As System.Windows.Forms.MenuStrip
    Private WithEvents ZoonMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Zoom1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Zoom2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Zoom3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents AutoZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents PrintMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents printDocument1 As System.Drawing.Printing.PrintDocument
    Private WithEvents printDocument2 As System.Drawing.Printing.PrintDocument
    Public WithEvents printPreviewControl1 As System.Windows.Forms.PrintPreviewControl
    Private WithEvents comboBox1 As System.Windows.Forms.ComboBox

End Class
