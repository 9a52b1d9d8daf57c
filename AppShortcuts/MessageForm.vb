Option Strict Off
Option Explicit On

''' <summary>
''' 共有伝言（mes1）：共有伝言ファイル（qZzc_FilNme("etc", -21)）のクラウドの写し（bSky_MesDtx が日付を見るお客様のデータフォルダー）を
''' データフォルダーに取得して表示・編集し（取得できなければ手元の写し）、決定で保存してクラウドに送る。
''' </summary>
Public Class MessageForm

    Private Const z2FrmTtl As String = "共有伝言"
    Private Const z2FrmMsg As String = "　共有伝言を編集して、決定してください。"
    ''' <summary>
    ''' Worked out once in Load, so BtnOk1_Click writes the same file that was read.
    ''' </summary>
    Private q2Fol As String = ""                'データフォルダー
    Private q2Fil As String = ""                '共有伝言ファイル
    ''' <summary>
    ''' Server index and customer folder from Load, reused so the upload goes where the download
    ''' came from.
    ''' </summary>
    Private n2Svr As Integer = 0                'クラウドのサーバー
    Private q2Svr As String = ""                'クラウドのお客様データフォルダー

    Private Sub MessageForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call AppCommon.a_FrmHid(Me, True)       'フォームを不可視とする
        Call AppUtility.aZzc_FrmSty(Me, StatusLabel, z2FrmTtl, z2FrmMsg)
        Me.Text = z2FrmTtl
        q2Fol = AppUtility.qZzc_FolDat : q2Fil = AppUtility.qZzc_FilNme("etc", -21)
        n2Svr = CloudService.nSky_Svr(0) : q2Svr = CloudService.qSky_Dat(n2Svr, AppCommon.o0App.qNbx)
        ' The result is ignored; if the download fails, whatever local copy exists is shown
        ' instead.
        AppCommon.b0Dmy = CloudService.bSky_DwlFilEch(n2Svr, q2Svr, q2Fol, q2Fil)     'クラウドの写しを取得する
        If System.IO.File.Exists(q2Fol & q2Fil) Then TxtMes1.Text = System.IO.File.ReadAllText(q2Fol & q2Fil)     'まだ無ければ空
    End Sub

    Private Sub MessageForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call AppCommon.a_FrmCtr(Me, False)      'フォームを画面中央に表示
        ' SelectionLength 0 keeps the focused text from being fully selected, so typing does not
        ' replace it.
        TxtMes1.Focus() : TxtMes1.SelectionLength = 0
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnOk1_Click(sender As Object, e As EventArgs) Handles BtnOk1.Click
        ' The whole file is rewritten locally first, so the upload sends exactly this text; the
        ' upload result is ignored and the form closes either way.
        System.IO.File.WriteAllText(q2Fol & q2Fil, TxtMes1.Text)    '保存
        AppCommon.b0Dmy = CloudService.bSky_UplFilEch(n2Svr, q2Svr, q2Fol, q2Fil)      'クラウドに送る
        Me.Close()
    End Sub

    Private Sub BtnCan1_Click(sender As Object, e As EventArgs) Handles BtnCan1.Click
        Me.Close()      'フォームを閉じる（保存しない）
    End Sub
End Class
