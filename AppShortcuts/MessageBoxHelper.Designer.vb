<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MessageBoxHelper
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
        Me.PicIco1 = New System.Windows.Forms.PictureBox()
        Me.LblMsg1 = New System.Windows.Forms.Label()
        Me.BtnYes1 = New System.Windows.Forms.Button()
        Me.BtnNo1 = New System.Windows.Forms.Button()
        Me.BtnOk1 = New System.Windows.Forms.Button()
        Me.BtnCan1 = New System.Windows.Forms.Button()
        Me.TmrCls1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PicIco1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PicIco1
        '
        Me.PicIco1.Location = New System.Drawing.Point(16, 16)
        Me.PicIco1.Name = "PicIco1"
        Me.PicIco1.Size = New System.Drawing.Size(32, 32)
        Me.PicIco1.TabStop = False
        '
        'LblMsg1
        '
        Me.LblMsg1.Location = New System.Drawing.Point(60, 18)
        Me.LblMsg1.Name = "LblMsg1"
        '
        'BtnYes1
        '
        Me.BtnYes1.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.BtnYes1.Name = "BtnYes1"
        Me.BtnYes1.Size = New System.Drawing.Size(96, 28)
        Me.BtnYes1.TabIndex = 1
        Me.BtnYes1.Text = "はい"
        '
        'BtnNo1
        '
        Me.BtnNo1.DialogResult = System.Windows.Forms.DialogResult.No
        Me.BtnNo1.Name = "BtnNo1"
        Me.BtnNo1.Size = New System.Drawing.Size(96, 28)
        Me.BtnNo1.TabIndex = 2
        Me.BtnNo1.Text = "いいえ"
        '
        'BtnOk1
        '
        Me.BtnOk1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk1.Name = "BtnOk1"
        Me.BtnOk1.Size = New System.Drawing.Size(96, 28)
        Me.BtnOk1.TabIndex = 3
        Me.BtnOk1.Text = "OK"
        '
        'BtnCan1
        '
        Me.BtnCan1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCan1.Name = "BtnCan1"
        Me.BtnCan1.Size = New System.Drawing.Size(96, 28)
        Me.BtnCan1.TabIndex = 4
        Me.BtnCan1.Text = "キャンセル"
        '
        'MessageBoxHelper
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(360, 120)
        Me.Controls.Add(Me.PicIco1)
        Me.Controls.Add(Me.LblMsg1)
        Me.Controls.Add(Me.BtnYes1)
        Me.Controls.Add(Me.BtnNo1)
        Me.Controls.Add(Me.BtnOk1)
        Me.Controls.Add(Me.BtnCan1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MessageBoxHelper"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.PicIco1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PicIco1 As PictureBox
    Friend WithEvents LblMsg1 As Label
    Friend WithEvents BtnYes1 As Button
    Friend WithEvents BtnNo1 As Button
    Friend WithEvents BtnOk1 As Button
    Friend WithEvents BtnCan1 As Button
    Friend WithEvents TmrCls1 As Timer
End Class
