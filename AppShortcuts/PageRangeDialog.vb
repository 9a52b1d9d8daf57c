' Page-range prompt for printing that trades values with PrintSettings.o1PrnT. Load clears
' bX31Pge, hides the form and sets its title and status text. Shown fills both number inputs from
' the stored start and nX31PgeS values, centres the form and focuses the first input. OK writes
' both numbers back and sets bX31Pge; cancel only closes.
Option Strict Off
Option Explicit On

Public Class PageRangeDialog

#Region "メッセージ定数宣言"
    '************************************************************************************************
    '*  メッセージ定数宣言
    '************************************************************************************************
    Const z2FrmTtl = "ページ指定"
    Const z2FrmMsg = "　数値指定してください。"
#End Region

    Private Sub PageRangeDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        '********************************************************************************
        'ﾛｰﾄﾞｲﾍﾞﾝﾄ
        '   2014/01/08
        '*******************************************************************************/
        PrintSettings.o1PrnT.bX31Pge = False
        '本ウインドウを非表示にする
        AppCommon.a_FrmHid(Me, True)

        'フォームのプロパティ表示値をセット
        aX31_Prp()

    End Sub

    Private Sub PageRangeDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'フォームの表示
        aX31_SetCon()
        '位置指定
        AppCommon.a_FrmCtr(Me, False)
        'フォーカス
        Me.NumPge1.Focus()
        'カーソルを元に戻す
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub BtnEnt1_Click(sender As Object, e As EventArgs) Handles BtnEnt1.Click
        'OKボタン選択
        With PrintSettings.o1PrnT
            ' This is the only place the flag becomes True, marking the stored values as
            ' confirmed.
            .bX31Pge = True
            .nX31PgeStt = Convert.ToInt32(Me.NumPge1.Value)
            .nX31PgeS = Convert.ToInt32(Me.NumPgeS.Value)
        End With
        Me.Close()
    End Sub

    Private Sub BtnEsc1_Click(sender As Object, e As EventArgs) Handles BtnEsc1.Click
        'フォームを閉じる
        Me.Close()
    End Sub

    Private Sub aX31_Prp()
        'フォームのプロパティ表示値をセット
        '   2014/04/04
        AppUtility.aZzc_FrmSty(Me, Me.StatusLabel, z2FrmTtl, z2FrmMsg)
        Me.Text = z2FrmTtl
    End Sub

    Private Sub aX31_SetCon()
        '画面表面をセット
        '   2014/04/07
        With PrintSettings.o1PrnT
            ' Shows the last confirmed values, or whatever PrintSettings holds on first use.
            Me.NumPge1.Value = .nX31PgeStt
            Me.NumPgeS.Value = .nX31PgeS
        End With
    End Sub
End Class
