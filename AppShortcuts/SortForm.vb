Option Strict Off
Option Explicit On

''' <summary>
''' ソート（題名と閉じるボタンだけの画面）。Esc でも閉じる（CancelButton）。
''' </summary>
Public Class SortForm

    Private Sub SortForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call AppCommon.a_FrmHid(Me, True)       'フォームを不可視とする
    End Sub

    ''' <summary>
    ''' Centering happens in Shown, after Load kept the form hidden.
    ''' </summary>
    Private Sub SortForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call AppCommon.a_FrmCtr(Me, False)      'フォームを画面中央に表示
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Esc also performs this click, through the form's CancelButton.
    ''' </summary>
    Private Sub BtnCan1_Click(sender As Object, e As EventArgs) Handles BtnCan1.Click
        Me.Close()      'フォームを閉じる
    End Sub
End Class
