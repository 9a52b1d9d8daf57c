<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SummaryForm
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
        Dim XssAas1_Sheet1 As FarPoint.Win.Spread.SheetView = New FarPoint.Win.Spread.SheetView()
        Me.XssAas1 = New FarPoint.Win.Spread.FpSpread()
        CType(Me.XssAas1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XssAas1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XssAas1
        '
        Me.XssAas1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XssAas1.Name = "XssAas1"
        Me.XssAas1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {XssAas1_Sheet1})
        Me.XssAas1.TabIndex = 0
        '
        'XssAas1_Sheet1（列は z1ColAas* の位置：Ext0～IdzCpy、行は書類一件ごと）
        '
        XssAas1_Sheet1.Reset()
        XssAas1_Sheet1.SheetName = "Sheet1"
        XssAas1_Sheet1.ColumnCount = AppFlow.z1ColAasIdz
        XssAas1_Sheet1.RowCount = 0
        '
        'SummaryForm
        '
        Me.ClientSize = New System.Drawing.Size(640, 240)
        Me.Controls.Add(Me.XssAas1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "SummaryForm"
        Me.ShowInTaskbar = False
        Me.Text = "計算後処理部"
        CType(Me.XssAas1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(XssAas1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents XssAas1 As FarPoint.Win.Spread.FpSpread
End Class
