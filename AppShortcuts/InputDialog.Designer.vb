<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class InputDialog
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
        Me.components = New System.ComponentModel.Container()
        Me.LblMsg1 = New System.Windows.Forms.Label()
        Me.LblInp1 = New System.Windows.Forms.Label()
        Me.TxtInp1 = New System.Windows.Forms.TextBox()
        Me.BtnOk1 = New System.Windows.Forms.Button()
        Me.BtnCan1 = New System.Windows.Forms.Button()
        Me.TmrCls1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'LblMsg1
        '
        Me.LblMsg1.Location = New System.Drawing.Point(16, 16)
        Me.LblMsg1.Name = "LblMsg1"
        '
        'LblInp1
        '
        Me.LblInp1.AutoSize = True
        Me.LblInp1.Name = "LblInp1"
        '
        'TxtInp1
        '
        Me.TxtInp1.Name = "TxtInp1"
        Me.TxtInp1.Size = New System.Drawing.Size(440, 20)
        Me.TxtInp1.TabIndex = 0
        '
        'BtnOk1
        '
        Me.BtnOk1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk1.Name = "BtnOk1"
        Me.BtnOk1.Size = New System.Drawing.Size(96, 28)
        Me.BtnOk1.TabIndex = 1
        Me.BtnOk1.Text = "OK"
        '
        'BtnCan1
        '
        Me.BtnCan1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCan1.Name = "BtnCan1"
        Me.BtnCan1.Size = New System.Drawing.Size(96, 28)
        Me.BtnCan1.TabIndex = 2
        Me.BtnCan1.Text = "キャンセル"
        '
        'InputDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BtnCan1
        Me.ClientSize = New System.Drawing.Size(472, 160)
        Me.Controls.Add(Me.LblMsg1)
        Me.Controls.Add(Me.LblInp1)
        Me.Controls.Add(Me.TxtInp1)
        Me.Controls.Add(Me.BtnOk1)
        Me.Controls.Add(Me.BtnCan1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InputDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LblMsg1 As Label
    Friend WithEvents LblInp1 As Label
    Friend WithEvents TxtInp1 As TextBox
    Friend WithEvents BtnOk1 As Button
    Friend WithEvents BtnCan1 As Button
    Friend WithEvents TmrCls1 As Timer
End Class
