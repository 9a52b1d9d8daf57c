<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OptionForm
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
        Dim XssAao1_Sheet1 As FarPoint.Win.Spread.SheetView = New FarPoint.Win.Spread.SheetView()
        Me.XssAao1 = New FarPoint.Win.Spread.FpSpread()
        Me.TxtPdf1 = New System.Windows.Forms.TextBox()
        Me.TabAao2 = New System.Windows.Forms.TabControl()
        CType(Me.XssAao1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XssAao1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XssAao1
        '
        Me.XssAao1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XssAao1.Name = "XssAao1"
        Me.XssAao1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {XssAao1_Sheet1})
        Me.XssAao1.TabIndex = 1
        '
        'XssAao1_Sheet1（値は１列目、行は z1RowAao* の位置：Nbr～Obo）
        '
        XssAao1_Sheet1.Reset()
        XssAao1_Sheet1.SheetName = "Sheet1"
        XssAao1_Sheet1.ColumnCount = 1
        XssAao1_Sheet1.RowCount = AppFlow.z1Aao1RowS
        '
        'TxtPdf1（PDF出力先）
        '
        Me.TxtPdf1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TxtPdf1.Name = "TxtPdf1"
        Me.TxtPdf1.TabIndex = 2
        '
        'TabAao2（書類種類：並びは印刷前画面の書類種類の番号と同じ）
        '
        For Each qNme As String In {"見積書", "注文請書", "納品書", "請求書", "領収書", "注文書", "受領書", "検収書", "その他"}
            Me.TabAao2.TabPages.Add(qNme)
        Next
        Me.TabAao2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabAao2.Name = "TabAao2"
        Me.TabAao2.Size = New System.Drawing.Size(480, 24)
        Me.TabAao2.TabIndex = 0
        '
        'OptionForm
        '
        Me.ClientSize = New System.Drawing.Size(480, 280)
        Me.Controls.Add(Me.XssAao1)
        Me.Controls.Add(Me.TxtPdf1)
        Me.Controls.Add(Me.TabAao2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "OptionForm"
        Me.ShowInTaskbar = False
        Me.Text = "入力受付部"
        CType(Me.XssAao1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(XssAao1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TabAao2 As TabControl
    Friend WithEvents TxtPdf1 As TextBox
    Friend WithEvents XssAao1 As FarPoint.Win.Spread.FpSpread
End Class
