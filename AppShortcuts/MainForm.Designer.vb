<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm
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
        Dim XssPrf1_Sheet1 As FarPoint.Win.Spread.SheetView = New FarPoint.Win.Spread.SheetView()
        Me.MnuStr1 = New System.Windows.Forms.MenuStrip()
        Me.MnuPra1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuMlx1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuGrj1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSht1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StaStr1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.XssPrf1 = New FarPoint.Win.Spread.FpSpread()
        Me.MnuStr1.SuspendLayout()
        Me.StaStr1.SuspendLayout()
        CType(Me.XssPrf1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XssPrf1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MnuStr1
        '
        Me.MnuStr1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuPra1, Me.MnuMlx1, Me.MnuGrj1, Me.MnuSht1})
        Me.MnuStr1.Location = New System.Drawing.Point(0, 0)
        Me.MnuStr1.Name = "MnuStr1"
        Me.MnuStr1.TabIndex = 0
        '
        'MnuPra1
        '
        Me.MnuPra1.Name = "MnuPra1"
        Me.MnuPra1.Text = "印刷(&P)"
        '
        'MnuMlx1
        '
        Me.MnuMlx1.Name = "MnuMlx1"
        Me.MnuMlx1.Text = "メール(&M)"
        '
        'MnuGrj1
        '
        Me.MnuGrj1.Name = "MnuGrj1"
        Me.MnuGrj1.Text = "グループ情報(&G)"
        '
        'MnuSht1
        '
        Me.MnuSht1.Name = "MnuSht1"
        Me.MnuSht1.Text = "ショートカットキーガイド(&K)"
        '
        'StaStr1
        '
        Me.StaStr1.BackColor = System.Drawing.Color.Navy
        Me.StaStr1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StaStr1.Name = "StaStr1"
        Me.StaStr1.SizingGrip = False
        Me.StaStr1.TabIndex = 1
        '
        'StatusLabel
        '
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Text = "　"
        '
        'XssPrf1（定型設定の作業用：非表示）
        '
        Me.XssPrf1.Name = "XssPrf1"
        Me.XssPrf1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {XssPrf1_Sheet1})
        Me.XssPrf1.TabIndex = 2
        Me.XssPrf1.Visible = False
        '
        'XssPrf1_Sheet1
        '
        XssPrf1_Sheet1.Reset()
        XssPrf1_Sheet1.SheetName = "Sheet1"
        XssPrf1_Sheet1.ColumnCount = AppFlow.z1PrfColS
        XssPrf1_Sheet1.RowCount = AppFlow.z1PrfRowS
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(824, 761)
        Me.Controls.Add(Me.XssPrf1)
        Me.Controls.Add(Me.StaStr1)
        Me.Controls.Add(Me.MnuStr1)
        Me.MainMenuStrip = Me.MnuStr1
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "MainForm"
        Me.MnuStr1.ResumeLayout(False)
        Me.MnuStr1.PerformLayout()
        Me.StaStr1.ResumeLayout(False)
        Me.StaStr1.PerformLayout()
        CType(Me.XssPrf1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(XssPrf1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MnuStr1 As MenuStrip
    Friend WithEvents MnuPra1 As ToolStripMenuItem
    Friend WithEvents MnuMlx1 As ToolStripMenuItem
    Friend WithEvents MnuGrj1 As ToolStripMenuItem
    Friend WithEvents MnuSht1 As ToolStripMenuItem
    Friend WithEvents StaStr1 As StatusStrip
    Friend WithEvents StatusLabel As ToolStripStatusLabel
    Friend WithEvents XssPrf1 As FarPoint.Win.Spread.FpSpread
End Class
