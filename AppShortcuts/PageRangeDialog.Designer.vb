<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PageRangeDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageRangeDialog))
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnEsc1 = New System.Windows.Forms.Button()
        Me.BtnEnt1 = New System.Windows.Forms.Button()
        Me.StaStr1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PageLabel = New System.Windows.Forms.Label()
        Me.NumPge1 = New System.Windows.Forms.NumericUpDown()
        Me.NumPgeS = New System.Windows.Forms.NumericUpDown()
        Me.PageCountLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.PnlTop1.SuspendLayout()
        Me.StaStr1.SuspendLayout()
        CType(Me.NumPge1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumPgeS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlTop1
        '
        Me.PnlTop1.Controls.Add(Me.BtnEsc1)
        Me.PnlTop1.Controls.Add(Me.BtnEnt1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(211, 56)
        Me.PnlTop1.TabIndex = 10
        '
        'BtnEsc1
        '
        Me.BtnEsc1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnEsc1.Image = CType(resources.GetObject("BtnEsc1.Image"), System.Drawing.Image)
        Me.BtnEsc1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEsc1.Location = New System.Drawing.Point(112, 8)
        Me.BtnEsc1.Name = "BtnEsc1"
        Me.BtnEsc1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEsc1.Size = New System.Drawing.Size(88, 39)
        Me.BtnEsc1.TabIndex = 51
        Me.BtnEsc1.Text = "取消"
        Me.BtnEsc1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEsc1.UseVisualStyleBackColor = True
        '
        'BtnEnt1
        '
        Me.BtnEnt1.Image = CType(resources.GetObject("BtnEnt1.Image"), System.Drawing.Image)
        Me.BtnEnt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEnt1.Location = New System.Drawing.Point(8, 8)
        Me.BtnEnt1.Name = "BtnEnt1"
        Me.BtnEnt1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEnt1.Size = New System.Drawing.Size(88, 39)
        Me.BtnEnt1.TabIndex = 50
        Me.BtnEnt1.Text = "決定"
        Me.BtnEnt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEnt1.UseVisualStyleBackColor = True
        '
        'StaStr1
        '
        Me.StaStr1.BackColor = System.Drawing.Color.Navy
        Me.StaStr1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StaStr1.Location = New System.Drawing.Point(0, 185)
        Me.StaStr1.Name = "StaStr1"
        Me.StaStr1.Size = New System.Drawing.Size(211, 25)
        Me.StaStr1.SizingGrip = False
        Me.StaStr1.TabIndex = 11
        '
        'StatusLabel
        '
        Me.StatusLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(22, 20)
        Me.StatusLabel.Text = "　"
        '
        'PageLabel
        '
        Me.PageLabel.AutoSize = True
        Me.PageLabel.Location = New System.Drawing.Point(33, 68)
        Me.PageLabel.Name = "PageLabel"
        Me.PageLabel.Size = New System.Drawing.Size(73, 13)
        Me.PageLabel.TabIndex = 12
        Me.PageLabel.Text = "開始ページ："
        '
        'NumPge1
        '
        Me.NumPge1.Location = New System.Drawing.Point(112, 66)
        Me.NumPge1.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumPge1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumPge1.Name = "NumPge1"
        Me.NumPge1.Size = New System.Drawing.Size(70, 20)
        Me.NumPge1.TabIndex = 13
        Me.NumPge1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumPge1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumPgeS
        '
        Me.NumPgeS.Location = New System.Drawing.Point(112, 92)
        Me.NumPgeS.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumPgeS.Name = "NumPgeS"
        Me.NumPgeS.Size = New System.Drawing.Size(70, 20)
        Me.NumPgeS.TabIndex = 15
        Me.NumPgeS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PageCountLabel
        '
        Me.PageCountLabel.AutoSize = True
        Me.PageCountLabel.Location = New System.Drawing.Point(46, 94)
        Me.PageCountLabel.Name = "PageCountLabel"
        Me.PageCountLabel.Size = New System.Drawing.Size(60, 13)
        Me.PageCountLabel.TabIndex = 14
        Me.PageCountLabel.Text = "ページ数："
        '
        'NoteLabel
        '
        Me.NoteLabel.BackColor = System.Drawing.Color.SkyBlue
        Me.NoteLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NoteLabel.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NoteLabel.Location = New System.Drawing.Point(12, 128)
        Me.NoteLabel.Name = "NoteLabel"
        Me.NoteLabel.Size = New System.Drawing.Size(187, 44)
        Me.NoteLabel.TabIndex = 16
        Me.NoteLabel.Text = "実際のページ出力でなく、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ページ数だけの変更です。"
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PageRangeDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(211, 210)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.NumPgeS)
        Me.Controls.Add(Me.PageCountLabel)
        Me.Controls.Add(Me.NumPge1)
        Me.Controls.Add(Me.PageLabel)
        Me.Controls.Add(Me.StaStr1)
        Me.Controls.Add(Me.PnlTop1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PageRangeDialog"
        Me.ShowInTaskbar = False
        Me.PnlTop1.ResumeLayout(False)
        Me.StaStr1.ResumeLayout(False)
        Me.StaStr1.PerformLayout()
        CType(Me.NumPge1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumPgeS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PnlTop1 As Panel
    Friend WithEvents BtnEsc1 As Button
    Friend WithEvents BtnEnt1 As Button
    Friend WithEvents StaStr1 As StatusStrip
    Friend WithEvents StatusLabel As ToolStripStatusLabel
    Friend WithEvents PageLabel As Label
    Friend WithEvents NumPge1 As NumericUpDown
    Friend WithEvents NumPgeS As NumericUpDown
    Friend WithEvents PageCountLabel As Label
    Friend WithEvents NoteLabel As Label
End Class
