''' <summary>
''' Shows one row per group with that group's document file count against the per-group maximum,
''' plus a grand total against the overall maximum. Loading hides the form and prepares it through
''' aGrj_Prp, which leaves the spread hidden. The Shown event then fills it through aGrj_SetCon, so
''' the counts are written only once the form is first displayed. The detail button runs a slower
''' recount through LocalSettings.bZzf_Dat and, if that succeeds, calls aGrj_SetCon again. Counts
''' come from AppCommon.o0GrpA, except for the currently open group, whose count is read from the
''' summary form's spread.
''' </summary>
Public Class GroupInfoForm

    ' 定数の宣言
    Private Const z2FrmTtl As String = "グループ情報表示"                          ' フォームのタイトル
    ''' <summary>
    ''' Set at load, and put back in the status label after every recount attempt, whether it was
    ''' confirmed or not.
    ''' </summary>
    Private Const z2FrmMsg As String = "　グループの書類ファイル数を表示しています。" ' 操作説明メッセージ
    Private Const z2FrmMinHei As Integer = 600                                   ' フォーム最低高さ（Pixel）
    Private Const z2FrmMinWid As Integer = 520                                   ' フォーム最低幅（Pixel）

    ''' <summary>
    ''' Runs before the form appears. It hides the form and builds the empty layout, leaving the
    ''' counts to the Shown handler.
    ''' </summary>
    Private Sub grj1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '-------------------------------------------------------------------------------
        ' 処理概要：フォームロード（定義）
        ' 　　引数：なし
        ' 戻り値　：なし
        '-------------------------------------------------------------------------------

        ' フォームをひとまず隠す
        AppCommon.a_FrmHid(Me, True)

        ' グループ情報を表示する
        aGrj_Prp()
    End Sub

    Private Sub grj1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        '-------------------------------------------------------------------------------
        ' 処理概要：フォームロード（表示）
        ' 　　引数：なし
        ' 戻り値　：なし
        '-------------------------------------------------------------------------------

        ' フォームの表示設定
        aGrj_SetCon()
        AppCommon.a_FrmCtr(Me, False)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        '-------------------------------------------------------------------------------
        ' 処理概要：閉じるボタンクリック
        ' 　　引数：なし
        ' 戻り値　：なし
        '-------------------------------------------------------------------------------

        ' フォーム終了
        Me.Close()
    End Sub

    Private Sub BtnDtl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDtl1.Click
        '-------------------------------------------------------------------------------
        ' 処理概要：細部調査
        ' 　　引数：なし
        ' 戻り値　：なし
        '-------------------------------------------------------------------------------

        aGrj_Dtl()
    End Sub

    Private Sub BtnHlp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        '-------------------------------------------------------------------------------
        ' 処理概要：ヘルプボタンクリック
        ' 　　引数：なし
        ' 戻り値　：なし
        '-------------------------------------------------------------------------------

        AppUtility.aZzc_Hlp(Me, "grj1")
    End Sub

    ''' <summary>
    ''' Any change the user makes to a column width sends the spread to aXss_ColWidAdj for
    ''' readjustment.
    ''' </summary>
    Private Sub XssGrj1_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles GroupSpread.ColumnWidthChanged
        '-------------------------------------------------------------------------------
        ' 処理概要：列幅が変更された
        ' 　　引数：sender、e　：使用しない
        ' 戻り値　：なし
        '-------------------------------------------------------------------------------

        SpreadHelper.aXss_ColWidAdj(GroupSpread)
    End Sub

    Private Sub aGrj_Dtl()
        '-------------------------------------------------------------------------------
        ' 処理概要：細部調査
        ' 　　引数：なし
        ' 戻り値　：なし
        '-------------------------------------------------------------------------------

        Dim nRecCnt As Integer = 0
        Dim qErr As String = ""

        ' 実行してよいか
        AppCommon.q0Msg = "グループ情報のファイル数を、厳密に調査します。" & vbCrLf & vbCrLf & "少し時間を要しますが、実行してよろしいですか？"
        AppCommon.q0Ttl = "■ 厳密調査 ■"
        ' The recount runs only when the confirmation dialog returns 1. Any other result skips
        ' straight to restoring the status message and cursor.
        If My.Forms.MessageBoxHelper.n_MsgBox(2, AppCommon.q0Msg, AppCommon.q0Ttl, 30, True) = 1 Then

            ' グループ生成できれば、表示更新する
            Me.Cursor = Cursors.WaitCursor
            StatusLabel.Text = "　ファイル処理中です。しばらくお待ちください・・・"
            ' Repaints the status strip now, so the waiting message can appear before the recount
            ' below runs on the same thread.
            StaStr1.Refresh()
            ' The spread is redrawn only when bZzf_Dat returns True; otherwise the counts already
            ' shown remain.
            If LocalSettings.bZzf_Dat("grj", 0, nRecCnt, qErr) Then aGrj_SetCon()
        End If
        StatusLabel.Text = z2FrmMsg
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub aGrj_Prp()
        '-------------------------------------------------------------------------------
        ' 処理概要：グループ情報を表示する
        ' 　　引数：なし
        ' 戻り値　：なし
        '-------------------------------------------------------------------------------

        Dim nHei As Integer = 0
        Dim nWid As Integer = 0

        ' フォーム画面設定
        AppUtility.aZzc_FrmSty(Me, StatusLabel, z2FrmTtl, z2FrmMsg)

        ' ツールチップを設定する
        AppCommon.a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        ' 上部枠
        LblAllD.Text = ""

        ' 全体情報
        SpreadHelper.aXss_Ini(GroupSpread, 2, True, True, True, False, True, False, False, True, True)
        AppUtility.aZzc_XssClr(GroupSpread, 1, 1)
        With GroupSpread
            ' The spread stays hidden until aGrj_SetCon has filled it.
            .Visible = False
            .Dock = DockStyle.Fill
        End With

        ' スプレッドの隔行色を設定する
        SpreadHelper.aXss_RowAlternation(GroupSpread, Nothing, Nothing)

        ' The detail recount button is enabled only when o0App.nPrdKnd is 1.
        BtnDtl1.Enabled = (AppCommon.o0App.nPrdKnd = 1)

        ' 画面サイズを設定する
        AppCommon.a_ScreenSiz(1, nWid, nHei)
        Me.MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)         ' フォーム下限
        ' Height is 95% of the height a_ScreenSiz returns, e.g. 1000 gives 950. MinimumSize above
        ' keeps it at 600 or more.
        Me.Height = CInt(nHei * 0.95)
    End Sub

    Private Sub aGrj_SetCon()
        '-------------------------------------------------------------------------------
        ' 処理概要：グループ情報を更新する
        ' 　　引数：なし
        ' 戻り値　：なし
        '-------------------------------------------------------------------------------

        Dim nFilS As Integer = 0
        Dim nRow As Integer = 0
        Dim nAll As Integer = 0

        ' 表示書式
        Dim qFmt1 As String = "/" & AppCommon.q_NumFmt(True, True, AppFlow.n1KtaSuu, 0, AppUtility.o1Max.nAasRowS)                                 ' 1行当たり
        ' The total's denominator is the per-group maximum times the number of groups, e.g. 100
        ' rows per group and 5 groups gives 500.
        Dim qFmt2 As String = "/" & AppCommon.q_NumFmt(True, True, AppFlow.n1KtaSuu, 0, AppUtility.o1Max.nAasRowS * AppUtility.o1Max.nGrpS)      ' 全体

        ' 全体のカウント数を表示する
        With GroupSpread
            .SuspendLayout()

            With .ActiveSheet
                ' One sheet row per group. Setting the count here also removes rows left over from
                ' an earlier, larger group count.
                .RowCount = AppUtility.o1Max.nGrpS

                ' グループ数だけ繰り返し
                For nRow = 1 To AppUtility.o1Max.nGrpS
                    ' Group entries are 1-based while sheet rows are 0-based, hence nRow - 1.
                    ' Column 2 gets the group name and column 3 the count.
                    .SetValue(nRow - 1, 2, AppCommon.o0GrpA(nRow).qGrp)

                    ' 現在開いているグループは、対象レコード数を利用する
                    If nRow = AppCommon.o0App.nGrpNow Then
                        ' For the open group, the row count of the summary form's spread is used
                        ' instead of the stored nFilS.
                        nFilS = FormLauncher.SummaryFormInstance.XssAas1.ActiveSheet.RowCount      ' 画面項目数（ヘッダ除く）
                    Else
                        nFilS = AppCommon.o0GrpA(nRow).nFilS                                 ' 内部設定のレコード数
                    End If
                    ' Written as count/maximum, e.g. 42 files with a per-group maximum of 100
                    ' appears as 42/100, in the digit format q_NumFmt applies.
                    .SetValue(nRow - 1, 3, AppCommon.q_NumFmt(True, True, AppFlow.n1KtaSuu, 0, nFilS) & qFmt1)

                    ' レコードが一件も無い場合は、網掛けにする（ある場合は戻す）
                    .Rows(nRow - 1).ForeColor = If(nFilS = 0, Color.Gray, Color.Empty)
                    ' The total adds the same value shown in each row, so the open group
                    ' contributes its live count.
                    nAll += nFilS
                Next
            End With

            .ResumeLayout()
            ' Shown only after every row is written, undoing the hiding done in aGrj_Prp.
            .Visible = True
        End With

        ' 全体集計を表示
        LblAllD.Text = AppCommon.q_NumFmt(True, True, AppFlow.n1KtaSuu, 0, nAll) & qFmt2
    End Sub
End Class
