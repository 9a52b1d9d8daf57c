<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DocumentForm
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
        Dim XssAaf1_Sheet1 As FarPoint.Win.Spread.SheetView = New FarPoint.Win.Spread.SheetView()
        Me.XssAaf1 = New FarPoint.Win.Spread.FpSpread()
        CType(Me.XssAaf1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XssAaf1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XssAaf1
        '
        Me.XssAaf1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XssAaf1.Name = "XssAaf1"
        Me.XssAaf1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {XssAaf1_Sheet1})
        Me.XssAaf1.TabIndex = 0
        '
        'XssAaf1_Sheet1（値は１列目、行は z1RowAaf* の位置：AnkNum～MrkI）
        '
        XssAaf1_Sheet1.Reset()
        XssAaf1_Sheet1.SheetName = "Sheet1"
        XssAaf1_Sheet1.ColumnCount = 1
        XssAaf1_Sheet1.RowCount = AppFlow.z1RowAafMrkI
        '
        'DocumentForm
        '
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.XssAaf1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "DocumentForm"
        Me.ShowInTaskbar = False
        Me.Text = "各種設定"
        CType(Me.XssAaf1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(XssAaf1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents XssAaf1 As FarPoint.Win.Spread.FpSpread
End Class
