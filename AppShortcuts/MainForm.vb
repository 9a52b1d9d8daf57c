Option Strict Off
Option Explicit On

''' <summary>
''' 入力部（aaa1）：見積書／請求書作成のメイン画面。共有の５フォームを o0App.nMdiWin が 2 なら MDI 子として、
''' 1 なら別ウインドウとして表示する。位置・大きさは o0App.nMdiLft/Top/Wid/Hei から取り、閉じる時に戻す。
''' </summary>
Public Class MainForm

    Private Const z2FrmTtl As String = "見積書／請求書作成"
    Private Const z2FrmMsg As String = "　見積書／請求書を作成してください。"

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call AppUtility.aZzc_FrmSty(Me, StatusLabel, z2FrmTtl, z2FrmMsg)
        With AppCommon.o0App
            ' These bounds come from the values that FormClosing saved to o0App the last time this
            ' form closed.
            Me.SetBounds(.nMdiLft, .nMdiTop, .nMdiWid, .nMdiHei)        '前回の位置・大きさ
            ' This must be set before Shown runs, because Shown checks IsMdiContainer to choose
            ' MDI children or separate windows.
            Me.IsMdiContainer = (.nMdiWin = 2)                          'MDI表示／新規表示
        End With
        ' The menu item is disabled rather than hidden when o1Fnc.bMlx is False.
        MnuMlx1.Enabled = AppUtility.o1Fnc.bMlx                         '独自メーラー（体験版はなし）
    End Sub

    Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim n As Integer = 0
        ' 入力部が表示されてから共有フォームを出す（モーダル中でも操作できるように）
        For Each oFrm As Form In New Form() {DocumentFormInstance, OptionFormInstance, ItemEntryFormInstance, ReportFormInstance, SummaryFormInstance}
            ' As MDI children the five forms stay inside this window and are tiled afterwards.
            If Me.IsMdiContainer Then
                oFrm.MdiParent = Me
            Else
                ' 別ウインドウ：枠を付け、閉じるボタンは出さない（共有フォームは入力部の終了後に破棄する）
                n += 1
                oFrm.FormBorderStyle = FormBorderStyle.SizableToolWindow : oFrm.ControlBox = False
                ' Each window is offset 32 px further right and down than the one before, so the
                ' first sits at +32 and the fifth at +160.
                oFrm.StartPosition = FormStartPosition.Manual : oFrm.Location = New Point(Me.Left + 32 * n, Me.Top + 32 * n)
                ' With the owner set to this form, the windows stay above it and minimise with it.
                oFrm.Owner = Me
            End If
            oFrm.Show()
        Next
        ' The tiling runs after all five forms are shown, so every child is included in the
        ' layout.
        If Me.IsMdiContainer Then Me.LayoutMdi(MdiLayout.TileHorizontal)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' 最大化・最小化中は元の大きさを記録する
        Dim oRct As Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' Only o0App is updated here; the next Load reads these values back.
        With AppCommon.o0App
            .nMdiLft = oRct.Left : .nMdiTop = oRct.Top : .nMdiWid = oRct.Width : .nMdiHei = oRct.Height
        End With
    End Sub

    '------------------------------------------------------------------------------------------------------
    '	メニュー：他から開かれない画面
    '------------------------------------------------------------------------------------------------------
    Private Sub MnuPra1_Click(sender As Object, e As EventArgs) Handles MnuPra1.Click
        ' The print variables are reset first so the print screen starts from the same state as
        ' when it is opened from mail.
        Call AppUtility.aZzc_IniPrn()           '印刷変数初期化（メールからの呼出と同じ）
        FormLauncher.OpenForm("pra1")           '印刷前
    End Sub

    Private Sub MnuMlx1_Click(sender As Object, e As EventArgs) Handles MnuMlx1.Click
        FormLauncher.OpenForm("mlx1")           '独自メーラー
    End Sub

    Private Sub MnuGrj1_Click(sender As Object, e As EventArgs) Handles MnuGrj1.Click
        FormLauncher.OpenForm("grj1")           'グループ情報
    End Sub

    Private Sub MnuSht1_Click(sender As Object, e As EventArgs) Handles MnuSht1.Click
        FormLauncher.OpenForm("sht1")           'ショートカットキーガイド
    End Sub
End Class
