Option Strict Off
Option Explicit On

''' <summary>
''' 代替：印刷エンジンのプレビュー（描画）の代わり。作り直さず、何も描かない。ここに届くもの：出力の種類（o1PrnT.nKndFlw 12）、
''' 書類（o1PrnT.nKndDoc）、印刷範囲（o1PrnT.nStt・nEnd、ページ指定 nX31PgeStt・nX31PgeS）、部数（常に 1）。
''' プレビュー（題名と閉じるボタンだけの画面）。Esc でも閉じる（CancelButton）。
''' </summary>
Public Class PreviewForm

    Private Sub PreviewForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call AppCommon.a_FrmHid(Me, True)       'フォームを不可視とする
    End Sub

    ''' <summary>
    ''' Centering waits for Shown, when the form's final size is known.
    ''' </summary>
    Private Sub PreviewForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call AppCommon.a_FrmCtr(Me, False)      'フォームを画面中央に表示
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Esc reaches this handler as well, through the form's CancelButton.
    ''' </summary>
    Private Sub BtnCan1_Click(sender As Object, e As EventArgs) Handles BtnCan1.Click
        Me.Close()      'フォームを閉じる
    End Sub
End Class
