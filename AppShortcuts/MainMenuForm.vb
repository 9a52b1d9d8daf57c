''' <summary>
''' Serves as the start menu. On load it sets the flow value to "end" and styles the window by
''' product kind, and each button routes to one routine. The long routines (backup, restore,
''' optimization, conversion, lock clearing) share one pattern. Each asks for confirmation through
''' n_MsgBox, where 1 (MsgBoxResult.Ok) means go on. Then it rebuilds the temp folder o0App.qFolTmp
''' and branches on o0App.nPrdKnd: kind 2 moves files to and from the server folder of
''' o0SksA(o0App.nSvrNbr) under o0App.qNbx, while other kinds copy files in the local data folder.
''' Failures loop through b_ErrRetry or a retry prompt, and every exit passes through a label that
''' restores the status text and cursor. The global q0Msg/q0Ttl pair is reused as the message
''' buffer, o1Max.nGrpS is the upper file index, and only aFst_Stt clears q1Flw before closing.
''' </summary>
Public Class MainMenuForm
    '初期メニュー

    Private Const z2FrmTtl As String = "初期メニュー"
    Private Const z2FrmMsg As String = "　処理を選択してください。"


    Private Sub MainMenuForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The flow value is set to "end" before anything else. In this form only aFst_Stt clears
        ' it, so closing by any other button (end, data folder, conversion, restore, licence
        ' removal) leaves it as "end".
        q1Flw = "end"                                                           '流れ制御（ベースフォームの起動判断値）

        a_FrmHid(Me, True)

        aFst_Prp()

    End Sub


    Private Sub MainMenuForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        BtnStt1.Focus()
        a_FrmCtr(Me, False)
        Me.Cursor = Cursors.Default
        ' The developer group shows only when b_Dev() is True; BtnDev1 can hide it again for the
        ' rest of the session.
        GrpDev1.Visible = b_Dev()
        ' The same call runs once when the form is shown and again on every MaintenanceTimer tick,
        ' with the label and timer passed in each time.
        aZzc_Mnt(MaintenanceLabel, MaintenanceTimer)
    End Sub


    Private Sub MaintenanceTimer_Tick(sender As Object, e As EventArgs) Handles MaintenanceTimer.Tick
        aZzc_Mnt(MaintenanceLabel, MaintenanceTimer)
    End Sub


    Private Sub BtnBak1_Click(sender As Object, e As EventArgs) Handles BtnBak1.Click
        aFst_Bak()
    End Sub


    Private Sub ConvertButton_Click(sender As Object, e As EventArgs) Handles ConvertButton.Click
        aFst_Cnv()
    End Sub


    Private Sub BtnDat1_Click(sender As Object, e As EventArgs) Handles BtnDat1.Click
        ' The menu closes only when bZzc_FolSet returns True. q1Flw is still "end" at that point.
        If bZzc_FolSet(True) Then Me.Close()
    End Sub


    Private Sub BtnDatF_Click(sender As Object, e As EventArgs) Handles BtnDatF.Click
        aFst_DatFill()
    End Sub


    Private Sub BtnDev1_Click(sender As Object, e As EventArgs) Handles BtnDev1.Click
        GrpDev1.Visible = False
    End Sub


    Private Sub BtnEnd1_Click(sender As Object, e As EventArgs) Handles BtnEnd1.Click
        Me.Close()
    End Sub


    Private Sub BtnExcE_Click(sender As Object, e As EventArgs) Handles BtnExcE.Click
        aFst_ExcEvr()
    End Sub


    Private Sub BtnExcS_Click(sender As Object, e As EventArgs) Handles BtnExcS.Click
        aFst_Exc()
    End Sub


    Private Sub BtnGrp1_Click(sender As Object, e As EventArgs) Handles BtnGrp1.Click
        aFst_GrpSel()
    End Sub


    Private Sub BtnGrx1_Click(sender As Object, e As EventArgs) Handles BtnGrx1.Click
        OpenForm("grp1")
    End Sub


    Private Sub HelpButton_Click(sender As Object, e As EventArgs) Handles HelpButton.Click
        aZzc_Hlp(Me, "fst1")
    End Sub


    Private Sub BtnInf1_Click(sender As Object, e As EventArgs) Handles BtnInf1.Click
        q0Msg = o0App.qLicInf
        q0Ttl = "■ ライセンス情報 ■"
        ' The dialog result is discarded through n0Dmy; the box only shows the text held in
        ' o0App.qLicInf.
        n0Dmy = My.Forms.MessageBoxHelper.n_MsgBox(1, q0Msg, q0Ttl, 0, True)
    End Sub


    Private Sub BtnLix1_Click(sender As Object, e As EventArgs) Handles BtnLix1.Click
        aFst_Lix()
    End Sub


    Private Sub BtnMes1_Click(sender As Object, e As EventArgs) Handles BtnMes1.Click
        aFst_Mes()
    End Sub


    Private Sub BtnPak1_Click(sender As Object, e As EventArgs) Handles BtnPak1.Click
        aFst_Pak()
    End Sub


    Private Sub ChangePasswordButton_Click(sender As Object, e As EventArgs) Handles ChangePasswordButton.Click
        aFst_Pwd()
    End Sub


    Private Sub BtnRes1_Click(sender As Object, e As EventArgs) Handles BtnRes1.Click
        aFst_Res()
    End Sub


    Private Sub BtnSpd1_Click(sender As Object, e As EventArgs) Handles BtnSpd1.Click
        aSky_Spd(AppFlow.z1AppId)
    End Sub


    Private Sub BtnStt1_Click(sender As Object, e As EventArgs) Handles BtnStt1.Click
        aFst_Stt()
    End Sub


    Private Sub BtnVer1_Click(sender As Object, e As EventArgs) Handles BtnVer1.Click
        OpenForm("ver1")
    End Sub


    ''' <summary>
    ''' Makes a backup. It gathers every database file into the temp folder, by download for kind 2
    ''' or by a wildcard copy otherwise. It then zips each one, checks the zipped size against free
    ''' space on the target drive, and copies the zips into a new time-stamped folder under the
    ''' chosen path. Every exit, including success, goes through ExitPath, so the temp folder is
    ''' always rebuilt empty at the end.
    ''' </summary>
    Private Sub aFst_Bak()
        Dim mLenFil As Long = 0
        Dim mLenFre As Long = 0
        Dim nWrk As Integer = 0
        Dim nErr As Integer = 0
        Dim nIdx As Integer = 0
        Dim qMsg As String = ""
        Dim qFilTgt As String = ""
        Dim qFolTgt As String = ""
        Dim qSvrFol As String = ""
        ' File indexes run from -2 to nGrpS, which is nGrpS + 3 files. With nGrpS = 5, nZipMax is
        ' 7, and the zip loop below fills qFilNmeA(1) to qFilNmeA(8). The ReDim to nZipMax + 1
        ' makes index 8 valid.
        Dim nZipMax As Integer = 2 + o1Max.nGrpS
        Dim qPthTgt As String = "c:\"
        Dim qPthMdbA(2) As String                                               '.mdbファイル格納パス
        Dim qFilNmeA() As String                                                'ファイル名

        ReDim qFilNmeA(nZipMax + 1)

        q0Msg = "バックアップを実行します。" &
                vbCrLf &
                "（バックアップ先メディアとして、（空き容量の多い）USBメモリー等をご用意ください）" &
                vbCrLf &
                vbCrLf &
                "まず バックアップ先を指定します。" &
                vbCrLf &
                "よろしいですか？"
        q0Ttl = "■ バックアップ ■"
        ' Any answer but OK (1) leaves before any folder is touched. ExitPath then only resets the
        ' temp folder and the status text.
        If My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then GoTo ExitPath

        q0Msg = "USBメモリー等の バックアップ先を指定してください。" &
                vbCrLf &
                "指定後、バックアップを実行いたします。"
        qPthTgt = q_FolRef(q0Msg, qPthTgt, False)                               '共通

        ' An empty path from the folder dialog is treated as cancel.
        If qPthTgt = "" Then GoTo ExitPath

        qPthTgt = q_AddYen(qPthTgt)
        Me.Cursor = Cursors.WaitCursor

        Select Case o0App.nPrdKnd
            Case 2          'Skyの場合の処理
                StatusLabel.Text = "　バックアップを実行中です（スカイ製品ですので、長時間を要します）・・・"
            Case Else
                StatusLabel.Text = "　バックアップを実行中です・・・"
        End Select

        ' The status strip is refreshed by hand because the copy and zip work below runs on the UI
        ' thread and would otherwise hide the new text.
        StaStr1.Refresh()

        '一時フォルダーの準備
        a_FolDelMak(o0App.qFolTmp)
        ' The temp folder is rebuilt empty first, so files left over from an earlier run cannot be
        ' zipped into this backup.
        Select Case o0App.nPrdKnd
            Case 2          'Skyの場合の処理
                qSvrFol = o0SksA(o0App.nSvrNbr).qFtpSkyDat & o0App.qNbx & "/"
                ' For kind 2, each file from index -2 to nGrpS is downloaded separately. A failed
                ' download is retried while b_ErrRetry returns True, and otherwise the whole
                ' backup is abandoned.
                For nIdx = -2 To o1Max.nGrpS
                    qFilTgt = qZzc_FilNme("bas", nIdx)
                    Do
                        ' The wait cursor is set again on each attempt because a retry prompt may
                        ' have been shown in between.
                        Me.Cursor = Cursors.WaitCursor
                        If Not bSky_DwlFilEch(o0App.nSvrNbr, qSvrFol, o0App.qFolTmp, qFilTgt, nErr, qMsg) Then
                            If My.Forms.MessageBoxHelper.b_ErrRetry(nErr, "ファイルエラー", qMsg) Then Continue Do
                            GoTo ExitPath
                        End If
                        Exit Do
                    Loop
                Next
            Case Else
                Do
                    ' Success jumps to ZipPath; on failure, OK repeats the whole copy and any
                    ' other answer ends the backup.
                    If b_FilCpyWil(True, qZzc_FolDat, "mib8x*.*", o0App.qFolTmp, nErr, qMsg) Then GoTo ZipPath
                    q0Msg = "ファイル処理でエラーがありました。" &
                            vbCrLf &
                            vbCrLf &
                            "エラー内容(" & nErr.ToString & ")： " & qMsg &
                            vbCrLf &
                            vbCrLf &
                            "再試行しますか？"
                    q0Ttl = "■ バックアップ ■"
                Loop While My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True) = 1
                GoTo ExitPath
        End Select

' Both branches arrive here: kind 2 by falling out of the Select, and other kinds by the jump
' after a successful copy.
ZipPath: 'COMパッケージファイル全体をコピーした場合、zip（Bak）化は必要ないが、
        '今後の理由付与により、敢えてzip化
        For nIdx = -2 To o1Max.nGrpS
            ' nWrk counts from 1, so the first zip path lands in qFilNmeA(1) and slot 0 stays
            ' empty.
            nWrk += 1
            qFilTgt = qZzc_FilNme("bas", nIdx)                                  '共通
            qPthMdbA(1) = o0App.qFolTmp & qFilTgt                               '.Mdb path
            qFilNmeA(nWrk) = qPthMdbA(1) & ".zip"
            Do
                ' Each database is zipped alone, with a fixed password, into the temp folder under
                ' its own base name. qFilNmeA records the matching path with ".zip" appended so
                ' that the size check can find it.
                If Not bXc1_ZipFilPak(1, qPthMdbA, o0App.qFolTmp, "mib8pwd", qFilTgt, "", nErr, qMsg) Then
                    If My.Forms.MessageBoxHelper.b_ErrRetry(nErr, "ファイルエラー", qMsg) Then Continue Do
                    GoTo ExitPath
                End If
                Exit Do
            Loop
        Next

        'DBサイズを計算（得られた値は処理を要する）
        mLenFil = mZzc_DatCapacity(nZipMax, qFilNmeA, nErr, qMsg)
        ' A return of -1 is the failure value. Any other value is taken as the byte total compared
        ' with free space below.
        If mLenFil = -1 Then
            q0Msg = "データ処理でエラーがありました。" &
                    vbCrLf &
                    vbCrLf &
                    "エラー内容(" & nErr.ToString & ")： " & qMsg &
                    vbCrLf &
                    vbCrLf &
                    "エラーを確認し、ご対応の程お願い申しあげます。"
            q0Ttl = "■ バックアップ ■"
            n0Dmy = My.Forms.MessageBoxHelper.n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            GoTo ExitPath
        End If

        'バックアップ先OSメディアの空き容量を算出し、次の判断に供する
        Dim oDrv As System.IO.DriveInfo = Nothing
        Try
            ' The constructor throws ArgumentException for paths it cannot treat as a drive. oDrv
            ' then stays Nothing and the free-space check is skipped.
            oDrv = New System.IO.DriveInfo(qPthTgt)
        Catch ex As ArgumentException                                           'ネットワーク上のフォルダ等はドライブとして扱えず、空き容量は確認しない
        End Try
        ' Free space is compared only when the drive object exists and is ready; otherwise the
        ' copy is attempted without the check.
        If oDrv IsNot Nothing AndAlso oDrv.IsReady Then
            mLenFre = oDrv.TotalFreeSpace                                       'ドライブの空き容量が返る（バイト単位）
            ' mLenFil is the size computed from the zip files, not from the original databases.
            If mLenFre < mLenFil Then
                q0Msg = "バックアップ先の空き容量が、不足しています。" &
                        vbCrLf &
                        vbCrLf &
                        "●ソフトデータ容量： " & Format(mLenFil, "#,###,###,###,###,##0") & "バイト" &
                        vbCrLf &
                        "◯バックアップ先空き容量： " & Format(mLenFre, "#,###,###,###,###,##0") & "バイト" &
                        vbCrLf &
                        vbCrLf &
                        "別の空き容量の多い USBメモリー等を用意し、処理をやり直してください。"
                q0Ttl = "■ バックアップ ■"
                n0Dmy = My.Forms.MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                GoTo ExitPath
            End If
        End If

        'フォルダーはOSの標準は採用せず独自設定とした
        qFolTgt = qPthTgt &
            n_Dte("now").ToString &
            q_StrRit((n_Tme("now") + 1000000).ToString, 6, 0) & "\"
        ' The result of folder creation is ignored. A failure there surfaces as an error in the
        ' copy loop that follows.
        b0Dmy = b_FolMak(qFolTgt, 0, "")

        Do
            ' Only the zipped files are copied to the target; the unzipped copies in the temp
            ' folder are not.
            If b_FilCpyWil(True, o0App.qFolTmp, "mib8x*.*.zip", qFolTgt, nErr, qMsg) Then GoTo DonePath
            q0Msg = "ファイル処理でエラーがありました。" &
                    vbCrLf &
                    vbCrLf &
                    "エラー内容(" & nErr.ToString & ")： " & qMsg &
                    vbCrLf &
                    vbCrLf &
                    "再試行しますか？"
            q0Ttl = "■ バックアップ ■"
        Loop While My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True) = 1
        GoTo ExitPath

DonePath:
        q0Msg = "バックアップを完了いたしました。" &
                vbCrLf &
                vbCrLf &
                "バックアップ先：" & qFolTgt
        q0Ttl = "■ バックアップ ■"
        n0Dmy = My.Forms.MessageBoxHelper.n_MsgBox(1, q0Msg, q0Ttl, 30, True)

' Success, cancel and error all pass here, so the temp folder is always cleared and the cursor
' restored.
ExitPath:
        '一時フォルダーの削除
        a_FolDelMak(o0App.qFolTmp)

        StatusLabel.Text = z2FrmMsg
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Lets the user confirm a conversion of older data and hands it to the kind-specific routine.
    ''' The arrays are indexed by version number, so only slots 6 and 7 are filled, and each array
    ''' is sized nDat7 + 1 so that index 7 exists. The form closes only when the chosen routine
    ''' returns True.
    ''' </summary>
    Private Sub aFst_Cnv()
        Dim nDat6 As Integer = 6
        Dim nDat7 As Integer = 7                                                'フォーム種類の上限
        Dim qPthChkMdbA(nDat7 + 1) As String                                    'データベース存在チェック用 結果がある場合 実行方式をカスタマイズ（確認後 実行の制御が必要）
        Dim qPthChkZipA(nDat7 + 1) As String                                    'zip圧縮有かチェック用
        Dim qPwdMdbA(nDat7 + 1) As String                                       'パスワードチェック用

        qPthChkMdbA(nDat6) = "mib6x000.mdb"
        qPthChkMdbA(nDat7) = "mib7x000.mdb"
        qPthChkZipA(nDat6) = "mib6x000.zip"
        qPthChkZipA(nDat7) = "mib7x000.zip"
        qPwdMdbA(nDat6) = "mib6pwd"
        qPwdMdbA(nDat7) = "mib7pwd"

        q0Msg = "旧『見積番』データを、『見積番８』データに " &
                "コンバージョン（データ変換）します。" &
                vbCrLf &
                "（設定値等は、仕様変更で変換できないデータも多くありますので、ご了承ください）" &
                vbCrLf &
                vbCrLf &
                "『見積番８』の既存データがあれば 上書きされますので、ご留意ください。" &
                vbCrLf &
                vbCrLf &
                "マルチ（複数）インストールや スカイ製品の場合、他のユーザーが『見積番８』を使用していないことを確認の上、実行してください。" &
                vbCrLf &
                vbCrLf &
                "コンバージョンを実行してよろしいですか？" &
                vbCrLf &
                vbCrLf &
                "※コンバージョンは、（二重保存を回避する意味で）一回のみの実行をお願いいたします。" &
                vbCr &
                "　そして 整合性保持のため、コンバージョン実行後『見積番８』を終了します。"
        q0Ttl = "■ コンバージョン ■"
        If My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 60, True) = 1 Then
            Select Case o0App.nPrdKnd
                Case 2          'Skyの場合の処理
                    ' Only the version-7 limit and the .mdb name table go to the kind-2 routine.
                    If Not bFst_CnvSky(nDat7, qPthChkMdbA) Then GoTo ExitPath
                Case Else
                    If Not bFst_CnvEvr(nDat6, nDat7, qPthChkMdbA, qPthChkZipA, qPwdMdbA) Then GoTo ExitPath
            End Select
            q0Msg = "コンバージョンを終了しました。" &
                    vbCrLf &
                    vbCrLf &
                    "整合性保持のため、『見積番８』を終了します。"
            q0Ttl = "■ コンバージョン ■"
            n0Dmy = My.Forms.MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 30, True)
            ' Closing happens only after a successful conversion. A cancel or a failure inside the
            ' helper skips straight to ExitPath and leaves the menu open.
            Me.Close()
        End If

ExitPath:
    End Sub


    ''' <summary>
    ''' Fills the data folder after confirmation, then closes the form only when bZzc_DatFill
    ''' returns True. On False the menu stays open and no message is shown here.
    ''' </summary>
    Private Sub aFst_DatFill()
        q0Msg = "次のデータフォルダーに データ補充します。" &
                vbCrLf &
                vbCrLf &
                qZzc_FolDat() &
                vbCrLf &
                vbCrLf &
                vbCrLf &
                "よろしいですか？" &
                vbCrLf &
                "（既存データに上書きしませんので、安心して実行してください）" &
                vbCrLf &
                vbCrLf &
                vbCrLf &
                "※データ補充後、整合性保持のため、『見積番８』を終了します。"
        q0Ttl = "■ データ補充 ■"
        If My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then GoTo ExitPath

        If bZzc_DatFill(qZzc_FolDat()) Then
            q0Msg = "データ補充を完了しました。" &
                    vbCrLf &
                    vbCrLf &
                    "整合性保持のため、『見積番８』を終了します。"
            q0Ttl = "■ データ補充 ■"
            n0Dmy = My.Forms.MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 30, True)
            Me.Close()
        End If

ExitPath:
    End Sub


    ''' <summary>
    ''' Clears all lock information through the server call bSky_UseCls for o0App.qNbx. OK on the
    ''' error prompt repeats the call, and any other answer ends without sending mail.
    ''' </summary>
    Private Sub aFst_Exc()
        Dim nErr As Integer = 0
        Dim qMsg As String = ""
        Dim bExc As Boolean
        Dim mbRes As MsgBoxResult

        q0Msg = "排他管理情報を、すべてクリアします。" &
                vbCrLf &
                vbCrLf &
                "マルチ（複数）インストールの場合、他のユーザーが『見積番８』を使用していないことを確認の上、実行してください。" &
                vbCrLf &
                vbCrLf &
                "他のユーザーが使用中の場合、データ矛盾やデータ破損等 重大なトラブルが発生します。" &
                vbCrLf &
                vbCrLf &
                vbCrLf &
                "以上、リスキーな処理ということを理解の上、クリアしますか？" &
                vbCrLf &
                vbCrLf &
                "（※処理後、登録メールアドレスに送信いたします）"
        q0Ttl = "■ 排他クリア ■"
        ' MsgBoxResult.Ok has the value 1, so this test matches the "<> 1" checks used by the
        ' other routines.
        mbRes = My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True)
        If mbRes <> MsgBoxResult.Ok Then GoTo ExitPath

        Me.Cursor = Cursors.WaitCursor
        StatusLabel.Text = "　クラウド処理中です。しばらくお待ちください・・・"
        ' The refresh makes the waiting message visible before the blocking server call.
        StaStr1.Refresh()
        Do
            With o0App
                bExc = bSky_UseCls(.qNbx, .qClpSkv, nErr, qMsg)
            End With
            If bExc Then GoTo ExcSend

            q0Msg = "排他クリアで、エラーが発生しました。" &
                    vbCrLf &
                    vbCrLf &
                    "エラー内容(" & nErr.ToString & ")： " & qMsg &
                    vbCrLf &
                    vbCrLf &
                    "再試行しますか？"
            q0Ttl = "■ 排他クリア ■"
            mbRes = My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True)
        Loop While mbRes = MsgBoxResult.Ok
        GoTo ExitPath

ExcSend:
        With o0App
            q0Msg = .qApp & "製品で、ユーザー様のPC ≪" & .qMyPc & "≫ により 排他管理クリアされました。"
        End With

        ' nErr and qMsg are reset so that values from failed attempts are not carried into the
        ' mail call. Its result is ignored, so the user sees the success message even if the mail
        ' fails.
        nErr = 0
        qMsg = ""
        b0Dmy = bSky_MalSnd(q0Msg, nErr, qMsg)

        q0Msg = "排他管理情報を、全クリアしました。"
        q0Ttl = "■ 排他クリア ■"
        mbRes = My.Forms.MessageBoxHelper.n_MsgBox(1, q0Msg, q0Ttl, 30, True)

ExitPath:
        StatusLabel.Text = z2FrmMsg
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Clears locks through n_Exc on the lock file in the local data folder, chosen by index -11 of
    ''' the "etc" names. The button that runs it is visible only when o1Fnc.bCstExcEvr is set.
    ''' </summary>
    Private Sub aFst_ExcEvr()
        Dim bExc As Boolean = False
        Dim qMsg As String = ""
        Dim nErr As Integer
        Dim mbRes As MsgBoxResult

        q0Msg = "排他管理情報を、すべてクリアします。" &
                vbCrLf &
                vbCrLf &
                "マルチ（複数）インストールの場合、他のユーザーが『見積番８』を使用していないことを確認の上、実行してください。" &
                vbCrLf &
                vbCrLf &
                "他のユーザーが使用中の場合、データ矛盾やデータ破損等 重大なトラブルが発生します。" &
                vbCrLf &
                vbCrLf &
                vbCrLf &
                "以上、リスキーな処理ということを理解の上、クリアしますか？" &
                vbCrLf &
                vbCrLf &
                "（※処理後、登録メールアドレスに送信いたします）"
        q0Ttl = "■ エバー排他クリア ■"
        mbRes = My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True)
        If mbRes <> MsgBoxResult.Ok Then Exit Sub

        '排他ファイルに対する操作
Exec:
        ' Mode 4 is passed with an empty ExcStr, and a return of 1 counts as success. Any other
        ' value shows the retry prompt, where OK jumps back to Exec and any other answer leaves
        ' without sending mail.
        nErr = n_Exc(4, qZzc_FolDat() & qZzc_FilNme("etc", -11), 0, New ExcStr, bExc, qMsg)
        If nErr <> 1 Then                                                       'EXCファイルの処理でエラーが発生
            q0Msg = "排他クリアで、エラーが発生しました。" &
                    vbCrLf &
                    vbCrLf &
                    "エラー内容(" & nErr.ToString & ")： " & qMsg &
                    vbCrLf &
                    vbCrLf &
                    "再試行しますか？"
            q0Ttl = "■ エバー排他クリア ■"
            mbRes = My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True)
            If mbRes = MsgBoxResult.Ok Then GoTo Exec
            Exit Sub
        End If

        With o0App                                                              'ユーザー様への通知メール
            q0Msg = .qApp & "製品で、ユーザー様のPC ≪" & .qMyPc & "≫ により 排他管理クリアされました。"
        End With
        ' The notice mail is sent with literal error arguments and its result is ignored.
        b0Dmy = bSky_MalSnd(q0Msg, 0, "")

        q0Msg = "排他管理情報を、全クリアしました。"
        q0Ttl = "■ エバー排他クリア ■"
        n0Dmy = My.Forms.MessageBoxHelper.n_MsgBox(1, q0Msg, q0Ttl, 30, True)
    End Sub


    ''' <summary>
    ''' Seeds the selection form with the current group, and adopts the choice only when the form
    ''' sets .bEnt. Cancelling leaves o0App.nGrpNow and the label unchanged.
    ''' </summary>
    Private Sub aFst_GrpSel()
        ' The shared selection parameters are reset first so that values from an earlier call are
        ' not reused.
        aZzc_IniSel()                                                           'グループ選択共通ルーチン用　複数呼出色分けのパラメータ初期化
        With o1SelT                                                             '色分け用パラメータ設定
            .nSel = o0App.nGrpNow
            OpenForm("selg")
            If Not .bEnt Then GoTo ExitPath
            o0App.nGrpNow = .nSel
            PreviousGroupLabel.Text = .qSel                                     'メニュー 開始済番号
        End With
ExitPath:
    End Sub


    Private Sub aFst_Lix()
        Dim nErr As Integer = 0
        Dim qMsg As String = ""

        q0Msg = "現在 登録しているライセンスを 削除します。" &
                vbCrLf &
                vbCrLf &
                "一度ライセンスを削除しますと、再度ライセンス登録が必要となります。" &
                vbCrLf &
                vbCrLf &
                "ライセンスを削除しますか？"
        q0Ttl = "■ ライセンス削除 ■"
        ' This prompt passes False as its last argument, unlike the other prompts in this form.
        If My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, False) <> 1 Then GoTo ExitPath

        ' On success the message is shown and the form closes. On failure the error is shown and
        ' the menu stays open.
        If bZza_RegLix(nErr, qMsg) Then
            q0Msg = "ライセンスを 削除しました。" &
                    vbCrLf &
                    vbCrLf &
                    "整合性保持のため、『見積番８』を終了します。"
            q0Ttl = "■ ライセンス削除 ■"
            n0Dmy = My.Forms.MessageBoxHelper.n_MsgBox(1, q0Msg, q0Ttl, 30, True)
        Else
            q0Msg = "ライセンス削除処理でエラーがありました。" &
                    vbCrLf &
                    vbCrLf &
                    "エラー内容(" & nErr.ToString & ")： " & qMsg
            q0Ttl = "■ ライセンス削除 ■"
            n0Dmy = My.Forms.MessageBoxHelper.n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            GoTo ExitPath
        End If

        Me.Close()

ExitPath:
    End Sub


    ''' <summary>
    ''' Opens the "mes1" form first and fetches the message data only after it closes. The fetch
    ''' reads the file at index -21 of the "etc" names for o0App.qNbx; success stores the text in
    ''' o0App.qMesDtx and calls aZza_RegSet, and a failure is ignored.
    ''' </summary>
    Private Sub aFst_Mes()
        Dim nErr As Integer = 0
        Dim qDtx As String = ""
        Dim qMsg As String = ""

        OpenForm("mes1")
        If bSky_MesDtx(qZzc_FilNme("etc", -21), o0App.qNbx, qDtx, nErr, qMsg) Then
            o0App.qMesDtx = qDtx
            aZza_RegSet()
        End If

    End Sub


    ''' <summary>
    ''' Optimizes the databases in three steps: copy them into the temp folder, run dbx1.exe over
    ''' that folder, then copy the results back. For kind 2, files are downloaded from index -1 to
    ''' nGrpS, and only files that exist in the temp folder afterwards are uploaded again.
    ''' </summary>
    Private Sub aFst_Pak()
        Dim bExi As Boolean = False
        Dim nErr As Integer = 0
        Dim nIdx As Integer = 0
        Dim qCmd As String = ""
        Dim qMsg As String = ""
        Dim qFil As String = ""
        Dim qSvrFol As String = ""

        q0Msg = "『見積番８』データベースのファイルを、最適化します。" &
                vbCrLf &
                vbCrLf &
                "マルチ（複数）インストールの場合、他のユーザーが『見積番８』を使用していないことを確認の上、実行してください。" &
                vbCrLf &
                vbCrLf &
                "最適化してよろしいですか？"
        q0Ttl = "■ データベース最適化 ■"
        If My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then GoTo ExitPath

        Me.Cursor = Cursors.WaitCursor
        StatusLabel.Text = "　DB最適化実行中です。長時間を要しますが、お待ちください・・・"
        StaStr1.Refresh()

        '一時フォルダーの準備
        a_FolDelMak(o0App.qFolTmp)
        Select Case o0App.nPrdKnd
            Case 2          'Skyの場合の処理
                qSvrFol = o0SksA(o0App.nSvrNbr).qFtpSkyDat & o0App.qNbx & "/"
                ' Unlike backup and restore, this loop starts at index -1, so the file at index -2
                ' is neither downloaded nor re-uploaded.
                For nIdx = -1 To o1Max.nGrpS
                    qFil = qZzc_FilNme("bas", nIdx)
                    Do
                        If Not bSky_DwlFilEch(o0App.nSvrNbr, qSvrFol, o0App.qFolTmp, qFil, nErr, qMsg) Then
                            If My.Forms.MessageBoxHelper.b_ErrRetry(nErr, "クラウドエラー", qMsg) Then Continue Do
                            GoTo ExitPath
                        End If
                        Exit Do
                    Loop
                Next
            Case Else
                Do
                    If Not b_FilCpyWil(True, qZzc_FolDat, "mib8x*.*", o0App.qFolTmp, nErr, qMsg) Then
                        If My.Forms.MessageBoxHelper.b_ErrRetry(nErr, "ファイルエラー", qMsg) Then Continue Do
                        GoTo ExitPath
                    End If
                    Exit Do
                Loop
        End Select

        '最適化実行
        qCmd = o0App.qFolTmp & " mib8pwd"
        ' WaitForExit blocks until the tool ends. The copy back must not start before then, or
        ' unfinished files would be returned.
        With Process.Start(q_AppPth(True) & "dbx1.exe", qCmd)
            .WaitForExit()
            .Dispose()
        End With

        '作業ドライブにコピー戻し
        Select Case o0App.nPrdKnd
            Case 2          'Skyの場合の処理
                qSvrFol = o0SksA(o0App.nSvrNbr).qFtpSkyDat & o0App.qNbx & "/"
                For nIdx = -1 To o1Max.nGrpS
                    qFil = qZzc_FilNme("bas", nIdx)
                    ' A file whose existence check fails, or that is missing, is skipped silently
                    ' rather than treated as an error.
                    If b_Dir1(o0App.qFolTmp & qFil, bExi, nErr, qMsg) Then      '該当ファイルが存在するか(True:存在)
                        If bExi Then
                            Do
                                If Not bSky_UplGrp(qSvrFol, o0App.qFolTmp, qFil, nErr, qMsg) Then
                                    If My.Forms.MessageBoxHelper.b_ErrRetry(nErr, "クラウドエラー", qMsg) Then Continue Do
                                    GoTo ExitPath
                                End If
                                Exit Do
                            Loop
                        End If
                    End If
                Next
            Case Else
                Do
                    ' For other kinds the whole set of matching files is copied back over the data
                    ' folder in one wildcard copy.
                    If Not b_FilCpyWil(True, o0App.qFolTmp, "mib8x*.*", qZzc_FolDat, nErr, qMsg) Then
                        If My.Forms.MessageBoxHelper.b_ErrRetry(nErr, "ファイルエラー", qMsg) Then Continue Do
                        GoTo ExitPath
                    End If
                    Exit Do
                Loop
        End Select

        '一時フォルダー削除
        a_FolDelMak(o0App.qFolTmp)

        q0Msg = "データベース最適化を終了しました。"
        q0Ttl = "■ データベース最適化 ■"
        n0Dmy = My.Forms.MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 30, True)

ExitPath:
        StatusLabel.Text = z2FrmMsg
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Applies the title and status text, then switches the logo and button states by product kind.
    ''' </summary>
    Private Sub aFst_Prp()
        aZzc_FrmSty(Me, StatusLabel, z2FrmTtl, z2FrmMsg)
        a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
        Select Case o0App.nPrdKnd
            Case 2          'Skyの場合の処理
                SkyLogoPicture.Visible = True
            Case Else
                EverLogoPicture.Visible = True
        End Select

        '起動制御
        With o0App
            ' Kind 1 enables this button only when nIstS is above 1. For example, nIstS = 1 leaves
            ' it disabled and nIstS = 2 enables it.
            BtnDat1.Enabled = (.nPrdKnd = 1 And .nIstS > 1)                     '1/2：エバー/スカイ、nIstSが1以上はマルチ（複数）
            BtnDatF.Enabled = (.nPrdKnd = 1)                                    '表示するが操作を制御（エバーのみ）
        End With

        ' The local lock-clearing button is shown only when o1Fnc.bCstExcEvr is True.
        BtnExcE.Visible = o1Fnc.bCstExcEvr

    End Sub


    Private Sub aFst_Pwd()
        Dim qPwd1 As String

        q0Msg = "パスワードを入力してください。"
        q0Ttl = "■ パスワード入力 ■"
        ' An empty entry is treated as cancel, so an empty stored password can never be matched
        ' from here.
        qPwd1 = My.Forms.PasswordDialog.q_Pwd(q0Msg, q0Ttl, "", False)
        If qPwd1 = "" Then GoTo ExitPath                                        'パスワード未入力で終了

        If qPwd1 <> o0App.qPwd Then
            q0Msg = "パスワードが異なります。"
            q0Ttl = "■ パスワード不合致 ■"
            n0Dmy = My.Forms.MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 30, True)
            ' The pause runs after the message box is closed, which delays the return to the menu
            ' after a wrong entry.
            a_Sleep(3)                                                          '一定時間表示する
            GoTo ExitPath
        End If

        ' aSky_Skp runs only when the entry equals o0App.qPwd exactly, including case.
        aSky_Skp()

ExitPath:
    End Sub


    ''' <summary>
    ''' Restores data from a folder the user picks. It unzips every zip found there into the temp
    ''' folder, then uploads the files (kind 2) or copies them over the data folder. bSta becomes
    ''' True only on full success, and the form closes only after ExitPath has cleaned up.
    ''' </summary>
    Private Sub aFst_Res()
        Dim bExi As Boolean = False
        Dim bSta As Boolean = False
        Dim nErr As Integer = 0
        Dim nFilS As Integer = 0
        Dim nIdx As Integer = 0
        Dim qMsg As String = ""
        Dim qFilTgt As String = ""
        Dim qSvrDir As String = ""
        Dim qPthTgt As String = "c:\"
        Dim qPthRefA(2) As String
        Dim mbRes As MsgBoxResult

        q0Msg = "リストア（復元）を実行します。" &
                vbCrLf &
                vbCrLf &
                "リストアは、既存ファイルをバックアップ元ファイルで上書きします。" &
                vbCrLf &
                "（一度上書きされたファイルを元に戻すことはできませんので、慎重に実行してください）" &
                vbCrLf &
                vbCrLf &
                "※マルチ（複数）インストール使用の場合、他のユーザーが『見積番８』を使用していないことを確認の上、実行してください。" &
                vbCrLf &
                vbCrLf &
                "まず バックアップ元を指定します。" &
                vbCrLf &
                "よろしいですか？"
        q0Ttl = "■ リストア ■"
        mbRes = My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True)

        If mbRes <> MsgBoxResult.Ok Then GoTo ExitPath

' Control returns here when the user agrees to pick another folder after no matching files were
' found.
ReFolder:
        q0Msg = "USBメモリー等の バックアップ元を指定してください。" &
                vbCrLf &
                "指定後、リストアを実行いたします。"
        ' The previous choice is passed back in, so a second pick starts from the folder chosen
        ' before.
        qPthTgt = q_FolRef(q0Msg, qPthTgt, False)
        If qPthTgt = "" Then GoTo ExitPath

        qPthTgt = q_AddYen(qPthTgt)
        ' nFilS gets the match count; only a count above zero lets restore go on, and zero
        ' offers to pick the folder again.
        If Not b_Dir2(qPthTgt & "mib8x*.*", nFilS, nErr, qMsg) Then             '.mdbが７ファイルと 管理ファイル一式の存在で評価
            q0Msg = "データ処理でエラーがありました。" &
                    vbCrLf &
                    vbCrLf &
                    "エラー内容(" & nErr.ToString & ")： " & qMsg &
                    vbCrLf &
                    vbCrLf &
                    "エラーを確認し、ご対応の程お願い申しあげます。"
            q0Ttl = "■ リストア ■"
            n0Dmy = My.Forms.MessageBoxHelper.n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            GoTo ExitPath
        ElseIf nFilS > 0 Then                                                   'リストア対象条件を満たしている
        Else
            q0Msg = "バックアップ元に 必要なファイルがないようです。" &
                    vbCrLf &
                    "バックアップ元：" & qPthTgt &
                    vbCrLf &
                    vbCrLf &
                    "バックアップ元を再指定しますか？"
            q0Ttl = "■ リストア ■"
            mbRes = My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True)
            If mbRes = MsgBoxResult.Ok Then GoTo ReFolder
            GoTo ExitPath
        End If

        Me.Cursor = Cursors.WaitCursor

        Select Case o0App.nPrdKnd
            Case 2          'Skyの場合の処理
                StatusLabel.Text = "　リストアを実行中です（スカイ製品ですので、長時間を要します）・・・"
            Case Else
                StatusLabel.Text = "　リストアを実行中です・・・"
        End Select

        StaStr1.Refresh()

        '一時フォルダーの準備
        a_FolDelMak(o0App.qFolTmp)

        ' Each index from -2 to nGrpS is checked for its own zip in the source folder. Missing
        ' zips are skipped, so a partial backup restores only what it holds.
        For nIdx = -2 To o1Max.nGrpS
            qFilTgt = qZzc_FilNme("bas", nIdx)
            qPthRefA(1) = qPthTgt & qFilTgt & ".zip"
            ' Literal error arguments are passed, so a failing existence check is not reported;
            ' that file is simply skipped.
            If b_Dir1(qPthRefA(1), bExi, 0, "") Then                            '該当ファイルが存在するか(True:存在)
                If bExi Then
                    Do
                        If Not bXc1_ZipFilExp(1, qPthRefA, o0App.qFolTmp, "mib8pwd", nErr, qMsg) Then
                            If My.Forms.MessageBoxHelper.b_ErrRetry(nErr, "ファイルエラー", qMsg) Then Continue Do
                            GoTo ExitPath
                        End If
                        Exit Do
                    Loop
                End If
            End If
        Next

        Select Case o0App.nPrdKnd
            Case 2          'Skyの場合の処理
                qSvrDir = o0SksA(o0App.nSvrNbr).qFtpSkyDat & o0App.qNbx & "/"
                For nIdx = -2 To o1Max.nGrpS
                    qFilTgt = qZzc_FilNme("bas", nIdx)
                    ' Only files that were actually unzipped into the temp folder are uploaded.
                    If b_Dir1(o0App.qFolTmp & qFilTgt, bExi, 0, "") Then           '該当ファイルが存在するか(True:存在)
                        If bExi Then
                            Do
                                Me.Cursor = Cursors.WaitCursor
                                If Not bSky_UplFilEch(o0App.nSvrNbr, qSvrDir, o0App.qFolTmp, qFilTgt, nErr, qMsg) Then
                                    If My.Forms.MessageBoxHelper.b_ErrRetry(nErr, "ファイルエラー", qMsg) Then Continue Do
                                    GoTo ExitPath
                                End If
                                Exit Do
                            Loop
                        End If
                    End If
                Next

            Case Else
                Do
                    ' A copy failure repeats the whole wildcard copy on OK. Any other answer ends
                    ' without the success message, so bSta stays False.
                    If b_FilCpyWil(True, o0App.qFolTmp, "mib8x*.*", qZzc_FolDat, nErr, qMsg) Then GoTo Process
                    q0Msg = "ファイル処理でエラーがありました。" &
                            vbCrLf &
                            vbCrLf &
                            "エラー内容(" & nErr.ToString & ")： " & qMsg &
                            vbCrLf &
                            vbCrLf &
                            "再試行しますか？"
                    q0Ttl = "■ リストア ■"
                    mbRes = My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True)
                Loop While mbRes = MsgBoxResult.Ok
                GoTo ExitPath
        End Select

Process:
        q0Msg = "リストアを完了いたしました。" &
                vbCrLf &
                vbCrLf &
                "整合性保持のため、『見積番８』を終了します。"
        q0Ttl = "■ リストア ■"
        n0Dmy = My.Forms.MessageBoxHelper.n_MsgBox(1, q0Msg, q0Ttl, 30, True)
        ' bSta is set only after the completion message, so every error or cancel path leaves the
        ' form open.
        bSta = True                                                             'True:正しく処理された

ExitPath:
        '一時フォルダーの削除
        a_FolDelMak(o0App.qFolTmp)

        StatusLabel.Text = z2FrmMsg
        Me.Cursor = Cursors.Default

        ' The close comes after the temp folder is cleared, so no extracted files are left behind
        ' when the menu closes.
        If bSta Then Me.Close()

    End Sub


    ''' <summary>
    ''' This is the only path in this form that clears q1Flw before closing. It runs only when
    ''' bZzc_Exc accepts the current group o0App.nGrpNow.
    ''' </summary>
    Private Sub aFst_Stt()
        If bZzc_Exc(o0App.nGrpNow) Then                                         'グループの存在を確認、オッケーであれば処理
            q1Flw = ""                                                          '流れ制御（ベースフォームの起動判断値）
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Asks for the old data folder and finds the newest version whose .mdb or .zip exists there.
    ''' If the data is zipped, it expands every file into a fixed temp folder, then passes the
    ''' folder and version to aZzv_Aaa. It returns True only when that point is reached; each cancel
    ''' or failure jumps to CnvPath with False.
    ''' </summary>
    Private Function bFst_CnvEvr(ByVal nVer1 As Integer,
                                ByVal nVer2 As Integer,
                                ByVal qChkMdbA() As String,
                                ByVal qChkZipA() As String,
                                ByVal qPwdMdbA() As String) As Boolean
        ' False is the default result, so every early GoTo CnvPath returns failure without setting
        ' it again.
        bFst_CnvEvr = False                                                     'True:処理終了

        Dim bExi As Boolean = False
        Dim bZip As Boolean = False
        Dim nErr As Integer = 0
        Dim nIdx As Integer = 0
        Dim nVerNow As Integer = 0
        Dim qErr As String = ""
        Dim qZip As String = ""
        Dim qFilSub As String = ""
        Dim qPthRef As String = ""
        Dim qPthRefA(2) As String
        Dim mbRes As MsgBoxResult

RenewFolder:
        q0Msg = "旧『見積番』の存在するフォルダーを指定してください。" &
                vbCrLf &
                "（コンバージョンは、通常は最初一回のみ実行します）" &
                vbCrLf &
                "≪コンバージョン対象バージョン：6.0以降≫"
        qPthRef = q_FolRef(q0Msg, "", False)
        ' Cancelling the folder dialog returns False.
        If qPthRef = "" Then GoTo CnvPath                                       'Return False
        ' Versions are tried from nVer2 down to nVer1 (7, then 6), so when both are present the
        ' newer one wins; within a version the .mdb is checked before the .zip, and nVerNow keeps
        ' the version that was found.
        For nVerNow = nVer2 To nVer1 Step -1
            '.mdbは単体ファイルが存在するか
            If b_Dir1(q_AddYen(qPthRef) & qChkMdbA(nVerNow), bExi, 0, "") Then
                ' The existence result is read only when b_Dir1 itself succeeds; a failing check
                ' is treated the same as a missing file.
                If bExi Then GoTo CnvZip                                        '（バージョンの新・旧関わりなく）チェック対象ファイルが１つでも存在したら終了
            End If
            'Zipファイルが存在するか
            If b_Dir1(q_AddYen(qPthRef) & qChkZipA(nVerNow), bExi, 0, "") Then
                If bExi Then
                    bZip = True
                    GoTo CnvZip
                End If
            End If
        Next

        ' Reached only when neither version has an .mdb or a .zip in the folder. OK asks for the
        ' folder again.
        q0Msg = "指定した「" & qPthRef & "」フォルダーには、旧『見積番』のファイルが存在しません。" &
                vbCrLf &
                vbCrLf &
                "もう一度、旧『見積番』の存在するフォルダーを指定しますか？"
        q0Ttl = "■ コンバージョン ■"
        mbRes = My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True)
        If mbRes = MsgBoxResult.Ok Then GoTo RenewFolder
        GoTo CnvPath                                                            'Return False

CnvZip:
        q0Msg = "次のフォルダーから コンバージョン（データ変換）を開始します。" &
                vbCrLf &
                qPthRef &
                vbCrLf &
                vbCrLf &
                "コンバージョンしてよろしいですか？"
        q0Ttl = "■ コンバージョン ■"
        mbRes = My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True)
        If mbRes <> MsgBoxResult.Ok Then GoTo CnvPath                           'Return False

        Me.Cursor = Cursors.WaitCursor
        StatusLabel.Text = "　コンバージョン中です。長時間を要しますが、お待ちください・・・"
        StaStr1.Refresh()

        If bZip Then
            ' The fixed temp folder is rebuilt before extraction so that files from an earlier
            ' attempt are not mixed in.
            a_FolDelMak("C:\ProgramWxTmp\")
            ' nVerNow still holds the version found by the loop above, so the prefix matches the
            ' zip that was detected.
            If nVerNow = 6 Then
                qFilSub = q_AddYen(qPthRef) & "mib6x"
            Else
                qFilSub = q_AddYen(qPthRef) & "mib7x"
            End If
            For nIdx = -2 To o1Max.nGrpS
                ' Index -1 has no zip. Jumping to 0 makes that pass handle index 0, and Next then
                ' continues at 1, so each of -2, 0 and 1 to nGrpS is handled once.
                If nIdx = -1 Then nIdx = 0
                If nIdx = -2 Then
                    qZip = ".zip"
                Else
                    ' 1000 + nIdx gives a four-digit string, and its last three characters form
                    ' the suffix. For example, nIdx 3 gives "1003", then "003", then
                    ' "mib7x003.zip"; index -2 uses the bare prefix, giving "mib7x.zip".
                    qZip = q_StrRit((nIdx + 1000).ToString, 3, 0) & ".zip"
                End If
                qPthRefA(1) = qFilSub & qZip
                Do
                    ' The password comes from qPwdMdbA at the detected version, so version 6 and
                    ' version 7 zips each use their own entry.
                    If Not bXc1_ZipFilExp(1, qPthRefA, "C:\ProgramWxTmp\", qPwdMdbA(nVerNow), nErr, qErr) Then
                        If My.Forms.MessageBoxHelper.b_ErrRetry(nErr, "ファイルエラー", qErr) Then Continue Do
                        GoTo CnvPath                                            'Return False
                    End If
                    Exit Do
                Loop
            Next
            ' After extraction the conversion reads from the temp folder instead of the user's
            ' folder.
            qPthRef = "C:\ProgramWxTmp\"
        End If

        qPthRef = q_AddYen(qPthRef)
        ' The last argument is True here and False in the kind-2 routine.
        aZzv_Aaa(StaStr1, StatusLabel, nVerNow, qPthRef, True)

        ' The fixed temp folder is cleared even when nothing was unzipped into it.
        a_DelTmp("C:\ProgramWxTmp\")

        bFst_CnvEvr = True                                                      'True:正しく処理された

CnvPath:
        StatusLabel.Text = z2FrmMsg
        Me.Cursor = Cursors.Default
    End Function


    ''' <summary>
    ''' Checks the old account details the user enters against a reference record fetched from the
    ''' server. It then downloads the group file and each database, from index 0 to nGrpS, into
    ''' o0App.qFolTmp and runs aZzv_Aaa on that folder. It returns True only when every download
    ''' succeeds; cancel, mismatch or failure returns False.
    ''' </summary>
    Private Function bFst_CnvSky(ByVal nVer As Integer, ByVal qChkMdbA() As String) As Boolean
        bFst_CnvSky = False                                                     'True:処理終了

        Dim nErr As Integer = 0
        Dim nIdx As Integer = 0
        Dim qMsgSub As String
        Dim qErr As String = ""
        Dim qFilGrp As String = ""
        Dim qFilMdb As String = ""
        Dim qUrl As String = ""
        Dim qFilMal As String = ""                                              '旧製品でユーザーが入力する値 e-mail
        Dim qFilRef As String = ""                                              '旧製品でユーザーが入力する値 お客様NO
        Dim qFilPwd As String = ""                                              '旧製品でユーザーが入力する値 パスワード
        Dim qUrlGrp As String = ""
        Dim qExt As String = ".sky"
        Dim qUrlDat As String = "ftp://ftp.example/public_html/mib7/dat/"
        Dim qFilSub As String = "mib7x"                                         'コンバージョン元ファイル名（固定部）
        Dim qRef As String = "https://www.example/mib7/aco/"

        With o0SkoT                                                             'パスチェック結果（true=登録内容と一致）
            ' The entry fields are cleared once before the first prompt. A retry after a mismatch
            ' returns to SkoPath without clearing them again.
            .bEnt = False
            .qNbx = ""
            .qPwd = ""
            .qMal = ""

SkoPath:
            aSky_Sko(.qNbx, .qPwd, .qMal)
            ' .bEnt stays False when the entry is cancelled, which ends the conversion.
            If Not .bEnt Then GoTo CnvPath                                      'キャンセルチェック

            ' A number made only of trailing blanks counts as empty and also cancels.
            If .qNbx.TrimEnd = "" Then GoTo CnvPath

            qUrl = qRef & .qNbx & qExt                                          'リファレンス
            Do
                ' The reference record is located by the entered number plus a fixed extension.
                ' The call fills qFilRef, qFilMal and qFilPwd with the stored values used in the
                ' checks below.
                If Not bSky_GetSku1(qUrl, "", "", qFilRef, 0, "", 0, "", False, qFilMal, qFilPwd, 0, "", nErr, qErr) Then
                    If My.Forms.MessageBoxHelper.b_ErrRetry(nErr, "クラウドエラー", qErr) Then Continue Do
                    GoTo CnvPath
                End If
                Exit Do
            Loop

            qMsgSub = ""
            ' Each later check overwrites qMsgSub, so the message names only the last mismatch in
            ' the order number, password, mail. For example, a wrong number and a wrong mail
            ' address report only the mail address.
            If .qNbx <> qFilRef Then qMsgSub = "お客様番号／製品番号"
            If .qPwd <> qFilPwd Then qMsgSub = "パスワード"
            If .qMal <> qFilMal Then qMsgSub = "メールアドレス"
            If qMsgSub <> "" Then
                q0Msg = "ご登録の" & qMsgSub & "と、入力した情報が異なります。" &
                        vbCrLf &
                        vbCrLf &
                        "再度 旧製品情報を入力しますか？"
                q0Ttl = "■ 旧製品情報相違 ■"
                If My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True) = 1 Then GoTo SkoPath
                GoTo CnvPath
            End If
        End With

        q0Msg = "スカイ製品のコンバージョンは、かなり長時間となります。" &
                vbCrLf &
                vbCrLf &
                "実行してよろしいですか？"
        q0Ttl = "■ コンバージョン ■"
        If My.Forms.MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then GoTo CnvPath   'Return False

        Me.Cursor = Cursors.WaitCursor
        StatusLabel.Text = "　コンバージョン中です。長時間を要しますが、お待ちください・・・"
        StaStr1.Refresh()

        '一時フォルダーの準備
        a_FolDelMak(o0App.qFolTmp)

        '基本情報グループファイルの取得
        qUrlGrp = qUrlDat & qFilRef & "/"
        ' The group file is fetched first. A failure there ends before any database is downloaded.
        qFilGrp = qFilSub & ".grp"                                              '特定のファイル名はグループ情報のみ
        Do
            If Not bSky_DwlFilBas(qUrlGrp, o0App.qFolTmp, qFilGrp, nErr, qErr) Then
                If My.Forms.MessageBoxHelper.b_ErrRetry(nErr, "クラウドエラー", qErr) Then Continue Do
                GoTo CnvPath
            End If
            Exit Do
        Loop

        'mdb
        For nIdx = 0 To o1Max.nGrpS
            ' Same padding: 1000 + nIdx gives a 4-digit string, and 3 characters of it form the
            ' database suffix.
            qFilMdb = qFilSub & q_StrRit((1000 + nIdx).ToString, 3, 0) & ".mdb"
            Do
                If Not bSky_DwlFilBas(qUrlGrp, o0App.qFolTmp, qFilMdb, nErr, qErr) Then
                    If My.Forms.MessageBoxHelper.b_ErrRetry(nErr, "クラウドエラー", qErr) Then Continue Do
                    GoTo CnvPath
                End If
                Exit Do
            Loop
        Next

        ' nVer is the version-7 limit passed by aFst_Cnv, and the temp folder is the only source
        ' for this conversion.
        aZzv_Aaa(StaStr1, StatusLabel, nVer, q_AddYen(o0App.qFolTmp), False)
        bFst_CnvSky = True                                                      'True:正しく処理された

CnvPath:
        StatusLabel.Text = z2FrmMsg
        Me.Cursor = Cursors.Default
    End Function

End Class
