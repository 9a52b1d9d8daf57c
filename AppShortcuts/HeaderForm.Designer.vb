<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class HeaderForm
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
        Me.BtnCan1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BtnCan1
        '
        Me.BtnCan1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCan1.Location = New System.Drawing.Point(8, 8)
        Me.BtnCan1.Name = "BtnCan1"
        Me.BtnCan1.Size = New System.Drawing.Size(88, 39)
        Me.BtnCan1.TabIndex = 0
        Me.BtnCan1.Text = "閉じる"
        Me.BtnCan1.UseVisualStyleBackColor = True
        '
        'HeaderForm
        '
        Me.CancelButton = Me.BtnCan1
        Me.ClientSize = New System.Drawing.Size(320, 120)
        Me.Controls.Add(Me.BtnCan1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HeaderForm"
        Me.ShowInTaskbar = False
        Me.Text = "ヘルプ"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtnCan1 As Button
End Class
