' Routes a short string key to the matching modal form, so callers open any screen through
' OpenForm instead of creating forms themselves. Most keys create a fresh form, show it with
' ShowDialog, which blocks until the user closes it, and then dispose it. Six forms are instead
' shared as module fields, created when the module is first used, and the main-form path shows one
' of them and disposes all six. The print and mail paths chain forms by calling OpenForm again and
' pass their choices through fields of o1PrnT, such as nKndFlw, nKndDoc and nCpyS.
Option Strict Off
Option Explicit On

Module FormLauncher
    '================================<Public Object>
    '○メインとなるオブジェクト
    Public MainFormInstance As New MainForm                 '入力部
    ''' <summary>
    ''' These shared forms live from the module's first use until OpenMainForm disposes them, and
    ''' other code reaches them through these fields, as OpenMailerForm does with
    ''' OptionFormInstance.TxtPdf1.
    ''' </summary>
    Public DocumentFormInstance As New DocumentForm             '各種設定　　　　　　
    Public OptionFormInstance As New OptionForm         '入力受付部
    Public ItemEntryFormInstance As New ItemEntryForm            '入力前処理部　
    Public ReportFormInstance As New ReportForm             '計算部　
    Public SummaryFormInstance As New SummaryForm           '計算後処理部

    '================================================================================
    'プロシージャー処理
    '================================================================================
    Public Sub OpenForm(ByVal qKnd As String)
        ' There is no Case Else, so a key that matches no case, including Nothing or an empty
        ' string, opens nothing and returns quietly.
        Select Case qKnd
            Case "aaa1" : Call OpenMainForm()
            Case "amx1" : Call OpenAmountForm()
            Case "dcp1" : Call OpenDocumentCopyForm()
            Case "dio1" : Call OpenDataIOForm()
            Case "flx1" : Call OpenFlexLayoutForm()
            Case "fnd1" : Call OpenFindForm()
            Case "fst0" : Call OpenLaunchForm()
            Case "fst1" : Call OpenMainMenuForm()
            Case "grj1" : Call OpenGroupInfoForm()
            Case "grp1" : Call OpenGroupManagementForm()
            Case "hed1" : Call OpenHeaderForm()
            Case "ini1" : Call OpenInitForm()
            Case "mas1" : Call OpenMasterForm()
            Case "mes1" : Call OpenMessageForm()
            Case "mlx1" : Call OpenMailerForm()
            Case "pgs1" : Call OpenPageSetupForm()
            Case "pra1" : Call OpenPrintSelectionForm()
            Case "pri1" : Call OpenPrintForm()
            Case "prs1" : Call OpenPrinterSetupForm()
            Case "prv1" : Call OpenPreviewForm()
            Case "rmx1" : Call OpenRemoveForm()
            Case "sch1" : Call OpenSearchForm()
            Case "sel1" : Call OpenSelectForm()
            Case "selg" : Call OpenSelectGroupForm()
            Case "sht1" : Call OpenShortcutGuideForm()
            Case "srt1" : Call OpenSortForm()
            Case "tnk1" : Call OpenTankForm()
            Case "ver1" : Call OpenVersionForm()
            Case "x31m" : Call OpenForm31M()
            Case "x31p" : Call OpenPageRangeDialog()
        End Select
    End Sub

    '================================<入力部>
    Private Sub OpenMainForm()
        ' MainForm is the only shared instance shown here, and ShowDialog returns only after the
        ' user closes it.
        With MainFormInstance
            .Cursor = Cursors.WaitCursor
            .ShowDialog()                           '入力部
        End With
        ' After the main form closes, all six shared forms are disposed, including ones this
        ' procedure never showed. The fields still point to the disposed objects, so nothing
        ' should show or read them afterwards, and this path suits a single run per process.
        ReportFormInstance.Dispose() : ItemEntryFormInstance.Dispose()
        OptionFormInstance.Dispose() : DocumentFormInstance.Dispose() : SummaryFormInstance.Dispose() : MainFormInstance.Dispose()
    End Sub

    '================================<ファンクション>
    Private Sub OpenAmountForm()
        Dim o1Frm As New AmountForm                   '再計算
        ' Every per-key opener below uses this pattern: a new form on each call, a wait cursor set
        ' before display, ShowDialog blocking until close, then Dispose, because a form closed
        ' after ShowDialog is hidden rather than released.
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenDocumentCopyForm()
        Dim o1Frm As New DocumentCopyForm                   '単価集計
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenDataIOForm()
        Dim o1Frm As New DataIOForm                   '出帳集計
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenFlexLayoutForm()
        Dim o1Frm As New FlexLayoutForm                   '交換集計
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenFindForm()
        Dim o1Frm As New FindForm                   '帳票検索
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenLaunchForm()
        Dim o1Frm As New LaunchForm                   'ファイル管理
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenMainMenuForm()
        Dim o1Frm As New MainMenuForm                   'ファイル検索
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub

    '2010.02.20
    Private Sub OpenGroupInfoForm()
        Dim o1Frm As New GroupInfoForm                   '月次支払集計
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub

    '2010.01.12
    Private Sub OpenGroupManagementForm()
        Dim o1Frm As New GroupManagementForm                   '物流パレット集計表
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenHeaderForm()
        Dim o1Frm As New HeaderForm                   'ヘルプ
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenInitForm()
        Dim o1Frm As New InitForm
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenMasterForm()
        Dim o1Frm As New MasterForm                   'マスター
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenMessageForm()
        Dim o1Frm As New MessageForm                   'エラー
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenMailerForm()
        Dim o1Frm As New MailerForm

        ' The PDF prompt appears only when bMlxPdf is True and TxtPdf1 is blank after trailing
        ' spaces are trimmed. Because And does not short-circuit, TxtPdf1 is read even when
        ' bMlxPdf is False.
        If LocalSettings.o1Lcl.bMlxPdf = True And OptionFormInstance.TxtPdf1.Text.TrimEnd = "" Then
            AppCommon.q0Msg = "現在の書類を（独自メーラーで）メール添付するため、PDF出力しますか？"
            AppCommon.q0Ttl = "■ 独自メーラー ■"
            ' Only a result of 1 runs the PDF step, and any other result goes straight on to the
            ' mailer.
            Select Case MessageBoxHelper.n_MsgBox(2, AppCommon.q0Msg, AppCommon.q0Ttl, 30, True)
                Case 1                                  'ＯＫ
                    Call AppUtility.aZzc_IniPrn()       '変数初期化
                    ' This is set after aZzc_IniPrn so that 13 is the flow value
                    ' OpenPrintSelectionForm reads. Unless nKndDoc comes back as -1 or -2, flow 13
                    ' there sets nCpyS to 1 and opens PrintForm, and that whole chain finishes
                    ' before control returns here.
                    o1PrnT.nKndFlw = 13                 'Flow"13"
                    Call OpenForm("pra1")               'プレビュー起動
            End Select
        End If

        With o1Frm
            ' The mailer opens in every case, after any PDF chain has finished.
            .Cursor = Cursors.WaitCursor : .ShowDialog() : .Dispose()
        End With
    End Sub
    Private Sub OpenPageSetupForm()
        Dim o1Frm As New PageSetupForm                   'プログレス
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenPrintSelectionForm()
        Dim o1Frm As New PrintSelectionForm                             'プレビュー　印刷プレビュー
        ' The selection form is disposed before its follow-up opens, so only one of them is live
        ' at a time.
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()

        ' nKndDoc and nKndFlw are read only after the dialog closes, so whatever o1PrnT holds at
        ' that point decides the next step. For example, nKndDoc 0 with nKndFlw 12 sets nCpyS to 1
        ' and opens PreviewForm, while nKndDoc -1 calls aZzc_PrvAas whatever the flow is.
        Select Case o1PrnT.nKndDoc
            Case -1 : Call AppUtility.aZzc_PrvAas()
            Case -2 : Call AppUtility.aZzc_PrvAam()
            Case Else
                With o1PrnT
                    ' Flow 11 leaves nCpyS as it stands, while 12 and 13 force it to 1. Any other
                    ' flow value ends here with no further form.
                    Select Case .nKndFlw
                        Case 11                      '(印刷)
                            Call OpenForm("pri1")
                        Case 12                      '(プレビュー)
                            .nCpyS = 1
                            Call OpenForm("prv1")
                        Case 13                      '(メール)
                            .nCpyS = 1
                            Call OpenForm("pri1")
                    End Select
                End With
        End Select
    End Sub
    Private Sub OpenPrintForm()
        ' PrintForm is reached directly through key "pri1" and also from OpenPrintSelectionForm
        ' for flows 11 and 13.
        Dim o1Frm As New PrintForm                   '印刷
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenPrinterSetupForm()
        Dim o1Frm As New PrinterSetupForm                   'プリンター設定
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenPreviewForm()
        ' PreviewForm is reached directly through key "prv1" and also from OpenPrintSelectionForm
        ' for flow 12.
        Dim o1Frm As New PreviewForm                   'プレビュー
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenRemoveForm()
        Dim o1Frm As New RemoveForm                   'エクセル再読込み
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenSearchForm()
        Dim o1Frm As New SearchForm                   '検索
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenSelectForm()
        Dim o1Frm As New SelectForm                   '品名検索
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenSelectGroupForm()
        Dim o1Frm As New SelectGroupForm                   '項目選択
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenShortcutGuideForm()
        Dim o1Frm As New ShortcutGuideForm                   '表想定
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenSortForm()
        Dim o1Frm As New SortForm                   'ソート
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenTankForm()
        Dim o1Frm As New TankForm                   '他年度データ統合
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenVersionForm()
        Dim o1Frm As New VersionForm                   'バージョン
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenForm31M()
        Dim o1Frm As New Form31M                   '３１マスター
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
    Private Sub OpenPageRangeDialog()
        ' This form is reached only through key "x31p", and unlike the print chain, nothing reads
        ' o1PrnT after it closes.
        Dim o1Frm As New PageRangeDialog                   '３１確認未確認一覧表
        o1Frm.Cursor = Cursors.WaitCursor : o1Frm.ShowDialog() : o1Frm.Dispose()
    End Sub
End Module
