<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class VersionForm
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnCan1 = New System.Windows.Forms.Button()
        Me.StaStr1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TxtLic1 = New System.Windows.Forms.TextBox()
        Me.LblNme1 = New System.Windows.Forms.Label()
        Me.LblTtl1 = New System.Windows.Forms.Label()
        Me.LblVer1 = New System.Windows.Forms.Label()
        Me.LblCpy1 = New System.Windows.Forms.Label()
        Me.PnlTop1.SuspendLayout()
        Me.StaStr1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlTop1
        '
        Me.PnlTop1.Controls.Add(Me.BtnCan1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(420, 56)
        Me.PnlTop1.TabIndex = 10
        '
        'BtnCan1
        '
        Me.BtnCan1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCan1.Location = New System.Drawing.Point(8, 8)
        Me.BtnCan1.Name = "BtnCan1"
        Me.BtnCan1.Size = New System.Drawing.Size(88, 39)
        Me.BtnCan1.TabIndex = 51
        Me.BtnCan1.Text = "閉じる"
        Me.BtnCan1.UseVisualStyleBackColor = True
        '
        'StaStr1
        '
        Me.StaStr1.BackColor = System.Drawing.Color.Navy
        Me.StaStr1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StaStr1.Name = "StaStr1"
        Me.StaStr1.SizingGrip = False
        Me.StaStr1.TabIndex = 11
        '
        'StatusLabel
        '
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Text = "　"
        '
        'TxtLic1
        '
        Me.TxtLic1.Location = New System.Drawing.Point(16, 176)
        Me.TxtLic1.Multiline = True
        Me.TxtLic1.Name = "TxtLic1"
        Me.TxtLic1.ReadOnly = True
        Me.TxtLic1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtLic1.Size = New System.Drawing.Size(388, 88)
        Me.TxtLic1.TabIndex = 0
        '
        'LblNme1
        '
        Me.LblNme1.AutoSize = True
        Me.LblNme1.Location = New System.Drawing.Point(16, 68)
        Me.LblNme1.Name = "LblNme1"
        Me.LblNme1.TabIndex = 1
        '
        'LblTtl1
        '
        Me.LblTtl1.AutoSize = True
        Me.LblTtl1.Location = New System.Drawing.Point(16, 96)
        Me.LblTtl1.Name = "LblTtl1"
        Me.LblTtl1.TabIndex = 1
        '
        'LblVer1
        '
        Me.LblVer1.AutoSize = True
        Me.LblVer1.Location = New System.Drawing.Point(16, 124)
        Me.LblVer1.Name = "LblVer1"
        Me.LblVer1.TabIndex = 1
        '
        'LblCpy1
        '
        Me.LblCpy1.AutoSize = True
        Me.LblCpy1.Location = New System.Drawing.Point(16, 152)
        Me.LblCpy1.Name = "LblCpy1"
        Me.LblCpy1.TabIndex = 1
        '
        'VersionForm
        '
        Me.CancelButton = Me.BtnCan1
        Me.ClientSize = New System.Drawing.Size(420, 300)
        Me.Controls.Add(Me.TxtLic1)
        Me.Controls.Add(Me.LblNme1)
        Me.Controls.Add(Me.LblTtl1)
        Me.Controls.Add(Me.LblVer1)
        Me.Controls.Add(Me.LblCpy1)
        Me.Controls.Add(Me.StaStr1)
        Me.Controls.Add(Me.PnlTop1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VersionForm"
        Me.ShowInTaskbar = False
        Me.PnlTop1.ResumeLayout(False)
        Me.StaStr1.ResumeLayout(False)
        Me.StaStr1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PnlTop1 As Panel
    Friend WithEvents BtnCan1 As Button
    Friend WithEvents StaStr1 As StatusStrip
    Friend WithEvents StatusLabel As ToolStripStatusLabel
    Friend WithEvents TxtLic1 As TextBox
    Friend WithEvents LblNme1 As Label
    Friend WithEvents LblTtl1 As Label
    Friend WithEvents LblVer1 As Label
    Friend WithEvents LblCpy1 As Label
End Class
