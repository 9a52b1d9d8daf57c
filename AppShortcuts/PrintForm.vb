Option Strict Off
Option Explicit On

''' <summary>
''' 代替：印刷・PDF 出力・電子帳簿保存の印刷エンジン（描画・プリンター・PDF 作成）の代わり。作り直さず、何も出力しない
''' （電子帳簿保存の「保存しました」もファイルは書かない）。ここに届くもの：出力の種類（o1PrnT.nKndFlw 11 印刷、13 PDF・メール、
''' 31 電子帳簿保存）、書類（o1PrnT.nKndDoc）、印刷範囲と部数（o1PrnT.nStt・nEnd・nCpyS、ページ指定 nX31PgeStt・nX31PgeS）、
''' PDF の出力先（OptionForm.TxtPdf1）、電子帳簿保存のファイル（AppFlow.q1FilEle）。
''' 印刷（題名と閉じるボタンだけの画面）。Esc でも閉じる（CancelButton）。
''' </summary>
Public Class PrintForm

    Private Sub PrintForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call AppCommon.a_FrmHid(Me, True)       'フォームを不可視とする
    End Sub

    Private Sub PrintForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call AppCommon.a_FrmCtr(Me, False)      'フォームを画面中央に表示
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnCan1_Click(sender As Object, e As EventArgs) Handles BtnCan1.Click
        Me.Close()      'フォームを閉じる
    End Sub
End Class
