<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form31M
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
        Me.BtnOk1 = New System.Windows.Forms.Button()
        Me.BtnCan1 = New System.Windows.Forms.Button()
        Me.StaStr1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GrdMas1 = New System.Windows.Forms.DataGridView()
        Me.PnlTop1.SuspendLayout()
        Me.StaStr1.SuspendLayout()
        CType(Me.GrdMas1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlTop1
        '
        Me.PnlTop1.Controls.Add(Me.BtnOk1)
        Me.PnlTop1.Controls.Add(Me.BtnCan1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(760, 56)
        Me.PnlTop1.TabIndex = 10
        '
        'BtnOk1
        '
        Me.BtnOk1.Location = New System.Drawing.Point(8, 8)
        Me.BtnOk1.Name = "BtnOk1"
        Me.BtnOk1.Size = New System.Drawing.Size(88, 39)
        Me.BtnOk1.TabIndex = 50
        Me.BtnOk1.Text = "決定"
        Me.BtnOk1.UseVisualStyleBackColor = True
        '
        'BtnCan1
        '
        Me.BtnCan1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCan1.Location = New System.Drawing.Point(112, 8)
        Me.BtnCan1.Name = "BtnCan1"
        Me.BtnCan1.Size = New System.Drawing.Size(88, 39)
        Me.BtnCan1.TabIndex = 51
        Me.BtnCan1.Text = "取消"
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
        'GrdMas1
        '
        Me.GrdMas1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrdMas1.AllowUserToAddRows = False
        Me.GrdMas1.AllowUserToDeleteRows = False
        Me.GrdMas1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrdMas1.MultiSelect = False
        Me.GrdMas1.Name = "GrdMas1"
        Me.GrdMas1.ReadOnly = True
        Me.GrdMas1.RowHeadersVisible = False
        Me.GrdMas1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GrdMas1.TabIndex = 0
        '
        'Form31M
        '
        Me.CancelButton = Me.BtnCan1
        Me.ClientSize = New System.Drawing.Size(760, 360)
        Me.Controls.Add(Me.GrdMas1)
        Me.Controls.Add(Me.StaStr1)
        Me.Controls.Add(Me.PnlTop1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form31M"
        Me.ShowInTaskbar = False
        Me.PnlTop1.ResumeLayout(False)
        Me.StaStr1.ResumeLayout(False)
        Me.StaStr1.PerformLayout()
        CType(Me.GrdMas1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PnlTop1 As Panel
    Friend WithEvents BtnOk1 As Button
    Friend WithEvents BtnCan1 As Button
    Friend WithEvents StaStr1 As StatusStrip
    Friend WithEvents StatusLabel As ToolStripStatusLabel
    Friend WithEvents GrdMas1 As DataGridView
End Class
