''' <summary>
''' Runs as a hidden helper that updates another program and coordinates with it through one
''' registry value. Load takes six command-line arguments between &lt;stt&gt; and &lt;end&gt;, has
''' b_WebUpx fill the file list (n2FilS, q2FilA) from the update file address and version, and
''' writes "nec" or "non" into the value. If it wrote "nec", UpdateTimer then polls the value every
''' 500 ms until "upd" or "end" appears there; this class never writes either of those. On "upd",
''' aUpx_Upd downloads each listed file into a temp folder beside this program, runs cpy.exe on that
''' folder, deletes it, starts o2Cmd.qExe again and finishes through aUpx_End. o2Cmd and the file
''' list are filled during Load and read later by the timer-driven update.
''' </summary>
Public Class MainForm
    Private Const z2AppId As String = "upx1"
    Private Const z2ExeCpy As String = "cpy.exe"
    Private Const z2FrmTtl As String = "自動更新"
    ''' <summary>
    ''' Section and key of the registry value that carries "nec", "non", "upd" and "end"; each
    ''' access is also keyed by o2Cmd.qIda.
    ''' </summary>
    Private Const z2RegSec As String = "zzz"
    Private Const z2RegKey As String = "upx"
    ''' <summary>
    ''' Pause in seconds for a_Sleep: aUpx_Upd waits five times when the download succeeds (15 s)
    ''' and four times when it fails (12 s).
    ''' </summary>
    Private Const z2TmeSpan As Integer = 3

    Private n2FilS As Integer = 0           '更新対象のファイル総数
    Private q2FilA() As String              '更新対象のファイル群
    Public o2Cmd As CmdStr                 '指令群１

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim qRet As String = ""

        'アプリケーションの二重起動をチェック
        If AppCommon.b_Dev() = False Then
            ' A False result from the "stt" check skips the hiding, the argument parsing and the
            ' timer, and jumps straight to TPass.
            If AppCommon.b_AppOne("stt", z2AppId, z2FrmTtl, True) = False Then
                GoTo TPass
            End If
        End If

        'フォーム（非表示）設定
        AppCommon.a_FrmHid(Me, True)

        'コマンドライン取得（引数文字に全角文字使えない不具合対応）
        If bUpx_Cmd() = False Then
            '異常があれば停止
            Call aUpx_End()
            GoTo TPass
        End If
        '更新対象をレジストリからの取得
        Call aUpx_Reg(1, qRet)
        '指令：停止
        If qRet = "nec" Then
            'タイマー起動
            With Me.UpdateTimer
                .Interval = 500
                .Enabled = True
            End With
            GoTo TPass
        End If

        '更新ファイルの取得
        If AppCommon.b_WebUpx(o2Cmd.qPth & o2Cmd.qUpx, o2Cmd.qVer, n2FilS, q2FilA) = True Then
            '指令：可動
            Call aUpx_Reg(2, "nec")
            'タイマー起動
            With Me.UpdateTimer
                .Interval = 500
                .Enabled = True
            End With
        Else
            '指令：停止
            Call aUpx_Reg(2, "non")
            ' With no update, closing the main form ends the process under the application's
            ' AfterMainFormCloses setting.
            Me.Close()
        End If

    TPass:
        'アプリケーションの二重起動をチェック
        If AppCommon.b_Dev() = False Then
            ' TPass is reached on every path out of Load, including straight after a failed "stt"
            ' check; outside development mode, this "end" call pairs with that check.
            AppCommon.b0Dmy = AppCommon.b_AppOne("end", z2AppId, z2FrmTtl, True)
        End If
    End Sub

    Private Sub UpdateTimer_Tick(sender As Object, e As EventArgs) Handles UpdateTimer.Tick
        Dim qGet As String = ""

        '対象反映の確認
        Call aUpx_Reg(1, qGet)
        ' Any other value, such as "nec" still waiting or the "" returned by a failed read, leaves
        ' the timer running for the next tick.
        Select Case qGet
            Case "upd"      '更新指示
                ' The timer is disabled before acting, so the update or the shutdown runs only
                ' once.
                Me.UpdateTimer.Enabled = False
                Call aUpx_Upd()
            Case "end"      '終了指示
                Me.UpdateTimer.Enabled = False
                Call aUpx_End()
            Case Else
        End Select
    End Sub

    Private Sub aUpx_End()
        '終了
        Call aUpx_Reg(4, "")
        Me.Close()
    End Sub

    Private Sub aUpx_HidErrDsp(ByVal nErr As Integer, ByVal qErr As String)
        Dim bCtl As Boolean = False
        Dim bShf As Boolean = False
        Dim bAlt As Boolean = False

        Try
            Call AppCommon.a_SftCtlAlt(bShf, bCtl, bAlt)
            ' All three modifier keys must be held at that moment; otherwise nothing is shown and
            ' the error is dropped.
            If bShf = True And bCtl = True And bAlt = True Then
                AppCommon.q0Msg = "エラー内容(" & nErr.ToString & ")： " & qErr
                AppCommon.q0Ttl = "■ 自動更新 ■"
                MessageBox.Show(AppCommon.q0Msg, AppCommon.q0Ttl, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub aUpx_Reg(ByVal nKnd As Integer, ByRef qRetGet As String)
        Dim qGet As String = ""

        Dim qIda As String = o2Cmd.qIda

        Select Case nKnd
            Case 2
                ' nKnd 2 writes qRetGet (the "nec" and "non" calls), 4 is used only by aUpx_End,
                ' and any other number reads into qRetGet, which becomes "" when b_Reg returns
                ' False.
                AppCommon.b0Dmy = AppCommon.b_Reg(2, qIda, z2RegSec, z2RegKey, qRetGet, 0, "")
            Case 4
                AppCommon.b0Dmy = AppCommon.b_Reg(4, qIda, z2RegSec, z2RegKey, "", 0, "")
            Case Else
                If AppCommon.b_Reg(1, qIda, z2RegSec, z2RegKey, qGet, 0, "") = True Then
                    qRetGet = qGet
                Else
                    qRetGet = ""
                End If
        End Select

    End Sub

    Private Sub aUpx_Upd()
        Dim bRet As Boolean = False         '結果
        Dim nRet As Integer = 0             'エラー結果
        Dim qRet As String = ""             'エラー結果
        Dim qFol As String = ""             '更新フォルダ
        Dim qKey As String = ""             'キーワード

        'ラベル
        Me.StatusLabel.Text = "更新準備中です・・・" & vbCrLf &
                                                "しばらくお待ちください。"
        'フォーカス
        Me.ForeColor = Color.LightYellow
        ' Each stage has its own background: dim grey while waiting, brown while downloading and
        ' copying, black on success, deep pink on error.
        Me.BackColor = Color.DimGray
        Me.TopMost = True
        'リフレッシュ
        Me.Refresh()

        Call AppCommon.a_FrmCtr(Me, False)

        '開始待機開始(s)
        AppCommon.a_Sleep(z2TmeSpan)

        'ラベル
        Me.StatusLabel.Text = o2Cmd.qNme & " 更新処理中です・・・" & vbCrLf &
                                        "しばらくお待ちください。"
        'フォーカス
        Me.BackColor = Color.Brown
        'リフレッシュ
        Me.Refresh()

        '更新フォルダ
        qFol = AppCommon.q_AppPth(True) & "temp\"
        '更新用フォルダの取得
        bRet = bUpx_UpdDwl(qFol, nRet, qRet)
        If (bRet) Then
            '開始待機開始(s)
            AppCommon.a_Sleep(z2TmeSpan)

            Try
                'キーワード
                qKey = qFol & " " & AppCommon.q_AppPth(True)
                With Process.Start(AppCommon.q_AppPth(True) & z2ExeCpy, qKey)
                    .WaitForExit()
                    .Dispose()
                End With
            Catch ex As Exception
                bRet = False
                ' A failure to start cpy.exe is reported the same way as a download failure,
                ' through bRet, nRet and qRet.
                nRet = Err.Number : qRet = Err.Description
            End Try
        End If

        '開始待機開始(s)
        AppCommon.a_Sleep(z2TmeSpan)

        ' bRet is True when every download succeeded and cpy.exe ran to exit.
        If bRet = True Then
            Me.StatusLabel.Text = "更新を終了しました。 " & vbCrLf &
                                            o2Cmd.qNme & "を再起動します。"
            'フォーカス
            Me.BackColor = Color.Black
            'リフレッシュ(エラー内容)
            Me.Refresh()
        Else
            Me.StatusLabel.Text = "更新途中でエラー(" & nRet.ToString & ")があり、更新できませんでした。 " & vbCrLf &
                                            o2Cmd.qNme & "を再起動します。"
            'フォーカス
            Me.BackColor = Color.DeepPink
            'リフレッシュ(エラー内容)
            Me.Refresh()
        End If

        '開始待機開始(s)
        AppCommon.a_Sleep(z2TmeSpan)
        'エラー内容
        Call aUpx_HidErrDsp(nRet, qRet)

        'フォルダ削除
        AppCommon.b0Dmy = AppCommon.b_FolDel(qFol, 0, "")

        '開始待機開始(s)
        AppCommon.a_Sleep(z2TmeSpan)
        'エラー内容
        Call aUpx_HidErrDsp(nRet, qRet)

        '再起動
        Try
            ' The target program is started from the program folder even after a failure; a start
            ' error is ignored.
            Process.Start(AppCommon.q_AppPth(True) & o2Cmd.qExe)
        Catch ex As Exception
        End Try

        Call aUpx_End()
    End Sub

    Private Function bUpx_Cmd() As Boolean
        Dim bPrm As Boolean = False
        Dim bPrg As Boolean = False
        Dim nCnt As Integer = 0
        ' Element 0 is this program's own path; it is skipped because collecting starts only after
        ' the <stt> marker.
        Dim qArg() As String = Environment.GetCommandLineArgs()
        For Each qArg2 In qArg
            Select Case qArg2
                Case "<stt>"
                    bPrm = True
                    Continue For
                Case "<end>"
                    ' Reading stops at <end>; arguments after the sixth are ignored, and any that
                    ' are missing leave their fields unset.
                    Exit For
            End Select

            If bPrm = True Then
                nCnt += 1
                Select Case nCnt
                    Case 1      '識別非英数半角のため
                        Me.o2Cmd.qIda = qArg2
                    Case 2
                        Me.o2Cmd.qVer = qArg2
                    Case 3
                        Me.o2Cmd.qExe = qArg2
                    Case 4
                        Me.o2Cmd.qNme = qArg2
                    Case 5
                        Me.o2Cmd.qPth = qArg2
                    Case 6
                        Me.o2Cmd.qUpx = qArg2
                End Select
            End If
        Next

        bPrg = True
        bUpx_Cmd = bPrg
    End Function

    Private Function bUpx_UpdDwl(ByVal qFolTmp As String,
                                Optional ByRef nRetErr As Integer = 0,
                                Optional ByRef qRetErr As String = "") As Boolean
        Dim bSts As Boolean = False     '成否
        Dim nIdx As Integer = 0         'count
        Dim qDwlSrc As String = ""      'ダウンロード元
        Dim qDwlFil As String = ""      'ダウンロード先

        '初期化（古いフォルダが残っていたら消す)
        AppCommon.b0Dmy = AppCommon.b_FolDel(qFolTmp, 0, "")
        'フォルダ生成
        If AppCommon.b_FolMak(qFolTmp, nRetErr, qRetErr) = False Then
            Exit Function
        End If

        '対象ファイルの数だけループ
        For nIdx = 1 To Me.n2FilS
            '元
            qDwlSrc = Me.o2Cmd.qPth & Me.q2FilA(nIdx)
            '先
            qDwlFil = qFolTmp & Me.q2FilA(nIdx)
            '先が更新フォルダ内であることの確認
            If bUpx_InFol(qFolTmp, qDwlFil) = False Then
                nRetErr = -1 : qRetErr = qDwlFil
                Exit Function
            End If
            'ダウンロード
            If AppCommon.b_WebHttpDwl(qDwlSrc, qDwlFil, nRetErr, qRetErr) = False Then
                ' Stops at the first failed download; files already fetched stay until aUpx_Upd
                ' deletes the folder.
                Exit Function
            End If
        Next

        ' This point is reached only when the folder exists and every file downloaded; each early
        ' exit returns False, the default.
        bSts = True
        bUpx_UpdDwl = bSts
    End Function

    Private Function bUpx_InFol(ByVal qBas As String, ByVal qTgt As String) As Boolean
        Try
            Dim qSep As String = IO.Path.DirectorySeparatorChar.ToString()
            Dim qB As String = IO.Path.GetFullPath(qBas)
            ' The trailing separator keeps C:\app\temp2\x from passing as inside C:\app\temp.
            If Not qB.EndsWith(qSep) Then qB &= qSep
            Dim qT As String = IO.Path.GetFullPath(qTgt)
            ' Requiring a longer path rules out the base folder itself. With base C:\app\temp, a
            ' target of C:\app\temp\..\x.exe resolves to C:\app\x.exe and fails the prefix test,
            ' which ignores case.
            Return qT.Length > qB.Length AndAlso qT.StartsWith(qB, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Invalid characters or any other GetFullPath error count as outside.
            Return False
        End Try
    End Function

#Region " 構造体 "
    ''' <summary>
    ''' bUpx_Cmd fills the fields in argument order: qIda, qVer, qExe, qNme, qPth, qUpx.
    ''' </summary>
    Public Structure CmdStr
        Dim qIda As String       '識別
        Dim qVer As String       '最新バージョン
        Dim qExe As String       '実行ファイル名
        Dim qNme As String       '名前
        Dim qPth As String       'パス
        Dim qUpx As String       '更新ファイル名
    End Structure
#End Region
End Class
