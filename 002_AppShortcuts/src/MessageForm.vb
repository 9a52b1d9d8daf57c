Option Strict Off
Option Explicit On

''' <summary>
''' 共有伝言（mes1）：データフォルダーの共有伝言ファイル（qZzc_FilNme("etc", -21)）を表示・編集し、決定で保存する。
''' </summary>
Public Class MessageForm

    Private Const z2FrmTtl As String = "共有伝言"
    Private Const z2FrmMsg As String = "　共有伝言を編集して、決定してください。"
    Private q2Fil As String = ""                '共有伝言ファイル

    Private Sub MessageForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call AppCommon.a_FrmHid(Me, True)       'フォームを不可視とする
        Call AppUtility.aZzc_FrmSty(Me, StatusLabel, z2FrmTtl, z2FrmMsg)
        Me.Text = z2FrmTtl
        q2Fil = AppUtility.qZzc_FolDat & AppUtility.qZzc_FilNme("etc", -21)
        If System.IO.File.Exists(q2Fil) Then TxtMes1.Text = System.IO.File.ReadAllText(q2Fil)     'まだ無ければ空
    End Sub

    Private Sub MessageForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call AppCommon.a_FrmCtr(Me, False)      'フォームを画面中央に表示
        TxtMes1.Focus() : TxtMes1.SelectionLength = 0
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnOk1_Click(sender As Object, e As EventArgs) Handles BtnOk1.Click
        System.IO.File.WriteAllText(q2Fil, TxtMes1.Text)    '保存
        Me.Close()
    End Sub

    Private Sub BtnCan1_Click(sender As Object, e As EventArgs) Handles BtnCan1.Click
        Me.Close()      'フォームを閉じる（保存しない）
    End Sub
End Class
