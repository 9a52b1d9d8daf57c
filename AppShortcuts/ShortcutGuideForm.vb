' Displays a shortcut key guide form. On load, the form is hidden and its title, status message,
' help tooltip and grid are set up through aSht_Prp. Once shown, it is centred and focus goes to
' the close button. The help button opens help with the key "sht1", and the close button closes
' the form.
Option Strict Off
Option Explicit On

Public Class ShortcutGuideForm

#Region "Windows フォーム デザイナーで生成されたコード"

#End Region

#Region "Const"
    ''' <summary>
    ''' The title and message are applied together by AppUtility.aZzc_FrmSty in aSht_Prp, with
    ''' StatusLabel as the message target.
    ''' </summary>
    Private Const z2FrmTtl As String = "ショートカットキーガイド"             'フォームタイトル
    Private Const z2FrmMsg As String = "　ショートカットキーガイドを表示しています。"  'フォームメッセージ
#End Region

#Region "　フォームクロース"

    Private Sub ShortcutGuideForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The form is hidden first so aSht_Prp sets up the title and grid before the Shown handler
        ' centres it.
        Call AppCommon.a_FrmHid(Me, True)       'フォームを不可視とする
        '-------------------プロパティ設定
        Call aSht_Prp()

    End Sub

    Private Sub ShortcutGuideForm_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        Call AppCommon.a_FrmCtr(Me, False)      'フォームを画面中央に表示

        ' Focus is set here rather than in Load because a control can take focus only once the
        ' form is on screen.
        BtnClo1.Focus()
        Me.Cursor = Cursors.Default

    End Sub
#End Region

#Region "　ボタンクリック"
    '------------------------------------------------------------------------------------------------------（処理）
    '								閉じる
    '------------------------------------------------------------------------------------------------------
    Private Sub BtnClo1_Click(sender As System.Object, e As System.EventArgs) Handles BtnClo1.Click

        ' Closing ends the form.
        Me.Close()      'フォームを閉じる

    End Sub

    '------------------------------------------------------------------------------------------------------（処理）
    '								ヘルプ表示
    '------------------------------------------------------------------------------------------------------
    Private Sub HelpButton_Click(sender As Object, e As EventArgs) Handles HelpButton.Click

        Call AppUtility.aZzc_Hlp(Me, "sht1")      'ヘルプ表示

    End Sub

#End Region

#Region "　画面設定"

    '-----------------------------------------------------------------------------------------------------
    '               プロパティ設定
    '-----------------------------------------------------------------------------------------------------
    Private Sub aSht_Prp()

        '---------------------フォームタイトル
        Call AppUtility.aZzc_FrmSty(Me, StatusLabel, z2FrmTtl, z2FrmMsg)
        '--------------------見出しツールチップ
        Call AppCommon.a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
        '--------------------スプレッド初期化
        Call SpreadHelper.aXss_Ini(SpreadGrid, 2, True, True, True, False, False, False, False, True, True)
        '--------------------スプレッドクリア
        Call AppUtility.aZzc_XssClr(SpreadGrid, 1, 1)

    End Sub
#End Region


End Class
