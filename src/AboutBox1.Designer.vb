<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBox1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutBox1))
        Me.okButton = New System.Windows.Forms.Button()
        Me.labelCompanyName = New System.Windows.Forms.Label()
        Me.labelCopyright = New System.Windows.Forms.Label()
        Me.labelVersion = New System.Windows.Forms.Label()
        Me.labelProductName = New System.Windows.Forms.Label()
        Me.logoPictureBox = New System.Windows.Forms.PictureBox()
        Me.tableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.textBoxDescription = New System.Windows.Forms.TextBox()
        CType(Me.logoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'okButton
        '
        Me.okButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.okButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.okButton.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.okButton.Location = New System.Drawing.Point(544, 264)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(99, 28)
        Me.okButton.TabIndex = 24
        Me.okButton.Text = "&OK"
        '
        'labelCompanyName
        '
        Me.labelCompanyName.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelCompanyName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCompanyName.Location = New System.Drawing.Point(186, 105)
        Me.labelCompanyName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.labelCompanyName.Name = "labelCompanyName"
        Me.labelCompanyName.Size = New System.Drawing.Size(457, 19)
        Me.labelCompanyName.TabIndex = 22
        Me.labelCompanyName.Text = "会社名"
        Me.labelCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelCopyright
        '
        Me.labelCopyright.AutoSize = True
        Me.labelCopyright.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelCopyright.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCopyright.Location = New System.Drawing.Point(186, 82)
        Me.labelCopyright.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.labelCopyright.Name = "labelCopyright"
        Me.labelCopyright.Size = New System.Drawing.Size(457, 23)
        Me.labelCopyright.TabIndex = 21
        Me.labelCopyright.Text = "著作権"
        Me.labelCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelVersion
        '
        Me.labelVersion.AutoSize = True
        Me.labelVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelVersion.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelVersion.Location = New System.Drawing.Point(186, 59)
        Me.labelVersion.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.labelVersion.Name = "labelVersion"
        Me.labelVersion.Size = New System.Drawing.Size(457, 23)
        Me.labelVersion.TabIndex = 0
        Me.labelVersion.Text = "バージョン"
        Me.labelVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelProductName
        '
        Me.labelProductName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelProductName.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelProductName.Location = New System.Drawing.Point(186, 0)
        Me.labelProductName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.labelProductName.Name = "labelProductName"
        Me.labelProductName.Size = New System.Drawing.Size(457, 59)
        Me.labelProductName.TabIndex = 19
        Me.labelProductName.Text = "製品名"
        Me.labelProductName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'logoPictureBox
        '
        Me.logoPictureBox.Image = CType(resources.GetObject("logoPictureBox.Image"), System.Drawing.Image)
        Me.logoPictureBox.Location = New System.Drawing.Point(3, 3)
        Me.logoPictureBox.Name = "logoPictureBox"
        Me.tableLayoutPanel.SetRowSpan(Me.logoPictureBox, 6)
        Me.logoPictureBox.Size = New System.Drawing.Size(174, 289)
        Me.logoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.logoPictureBox.TabIndex = 12
        Me.logoPictureBox.TabStop = False
        '
        'tableLayoutPanel
        '
        Me.tableLayoutPanel.ColumnCount = 2
        Me.tableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tableLayoutPanel.Controls.Add(Me.logoPictureBox, 0, 0)
        Me.tableLayoutPanel.Controls.Add(Me.labelProductName, 1, 0)
        Me.tableLayoutPanel.Controls.Add(Me.labelVersion, 1, 1)
        Me.tableLayoutPanel.Controls.Add(Me.labelCopyright, 1, 2)
        Me.tableLayoutPanel.Controls.Add(Me.labelCompanyName, 1, 3)
        Me.tableLayoutPanel.Controls.Add(Me.textBoxDescription, 1, 4)
        Me.tableLayoutPanel.Controls.Add(Me.okButton, 1, 5)
        Me.tableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tableLayoutPanel.Location = New System.Drawing.Point(9, 8)
        Me.tableLayoutPanel.Name = "tableLayoutPanel"
        Me.tableLayoutPanel.RowCount = 6
        Me.tableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.0!))
        Me.tableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.0!))
        Me.tableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.tableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 17.0!))
        Me.tableLayoutPanel.Size = New System.Drawing.Size(646, 295)
        Me.tableLayoutPanel.TabIndex = 1
        '
        'textBoxDescription
        '
        Me.textBoxDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.textBoxDescription.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.textBoxDescription.Location = New System.Drawing.Point(186, 128)
        Me.textBoxDescription.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.textBoxDescription.Multiline = True
        Me.textBoxDescription.Name = "textBoxDescription"
        Me.textBoxDescription.ReadOnly = True
        Me.textBoxDescription.Size = New System.Drawing.Size(457, 112)
        Me.textBoxDescription.TabIndex = 23
        Me.textBoxDescription.TabStop = False
        Me.textBoxDescription.Text = "説明"
        '
        'AboutBox1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(664, 311)
        Me.Controls.Add(Me.tableLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox1"
        Me.Padding = New System.Windows.Forms.Padding(9, 8, 9, 8)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "バージョン情報"
        CType(Me.logoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tableLayoutPanel.ResumeLayout(False)
        Me.tableLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents okButton As System.Windows.Forms.Button
    Private WithEvents labelCompanyName As System.Windows.Forms.Label
    Private WithEvents labelCopyright As System.Windows.Forms.Label
    Private WithEvents labelVersion As System.Windows.Forms.Label
    Private WithEvents labelProductName As System.Windows.Forms.Label
    Private WithEvents logoPictureBox As System.Windows.Forms.PictureBox
    Private WithEvents tableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Private WithEvents textBoxDescription As System.Windows.Forms.TextBox

End Class
