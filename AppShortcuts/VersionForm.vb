Option Strict Off
Option Explicit On

''' <summary>
''' バージョン情報（ver1）：ソフト名・説明・バージョン・著作権表示とライセンス情報（o0App.qLicInf）を表示する。
''' </summary>
Public Class VersionForm

    Private Const z2FrmTtl As String = "バージョン情報"
    Private Const z2FrmMsg As String = "　バージョン情報を表示しています。"

    Private Sub VersionForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call AppCommon.a_FrmHid(Me, True)       'フォームを不可視とする
        Call AppUtility.aZzc_FrmSty(Me, StatusLabel, z2FrmTtl, z2FrmMsg)
        ' The caption uses the same title constant passed to aZzc_FrmSty just above, so both show
        ' the same text.
        Me.Text = z2FrmTtl
        LblNme1.Text = AppFlow.z1AppNme
        LblTtl1.Text = AppFlow.z1AppTtl
        ' The word Version is prefixed, so a z1AppVer of 1.2 is shown as Version 1.2.
        LblVer1.Text = "Version " & AppFlow.z1AppVer
        LblCpy1.Text = AppFlow.z1AppCpy
        TxtLic1.Text = AppCommon.o0App.qLicInf  'ライセンス情報
    End Sub

    Private Sub VersionForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call AppCommon.a_FrmCtr(Me, False)      'フォームを画面中央に表示
        ' Focus goes to the close button once the form is shown, so Enter or Space closes it
        ' straight away.
        BtnCan1.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnCan1_Click(sender As Object, e As EventArgs) Handles BtnCan1.Click
        Me.Close()      'フォームを閉じる
    End Sub
End Class
