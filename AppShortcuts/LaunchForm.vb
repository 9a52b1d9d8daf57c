''' <summary>
''' Startup window that decides how the application will run, then closes and leaves the outcome in
''' the shared q1Flw flag and in o0App. nPrdSbs 0 starts without license checks; 1 is the licensed
''' route, with product kind 1 or 2 choosing between the Evr and Sky account URLs. Load sets q1Flw
''' to "end" and styles the form. Shown picks the tab from o0App.nPrdSbs and starts LaunchTimer,
''' whose single tick fetches the info text and starts maintenance polling. Activation buttons run
''' aFst_Att or aFst_Pay, which download the customer's .sku and .skv files and then ask for the
''' password through bFst_Pwd. Start buttons go through aFst_Nxt, which checks expiry and whether
''' this PC is permitted before closing; messages pass through the shared q0Msg and q0Ttl.
''' </summary>
Public Class LaunchForm

    ''' <summary>
    ''' Window title passed to aZzc_FrmSty in aFst_Prp.
    ''' </summary>
    Private Const z2FrmTtl As String = "初期接続"
    ''' <summary>
    ''' Applied to Me.Width in aFst_Prp during Load.
    ''' </summary>
    Public Const FormWidth As Integer = 922

    ''' <summary>
    ''' Never reset in this form, so wrong entries add up across every bFst_Pwd call from aFst_Att
    ''' or aFst_Pay while the form stays open.
    ''' </summary>
    Private n2InpS As Integer = 0       'パスワード入力回数

    Private Sub fst0_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Default outcome. Every path that continues overwrites it just before Me.Close, so
        ' closing with BtnEnd1, the window box or too many wrong passwords leaves "end".
        q1Flw = "end"
        a_FrmHid(Me, True)
        aFst_Prp()

    End Sub

    Private Sub fst0_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Licensed setups open on the second tab, filled with the saved customer number and
        ' license info; any other value shows the first tab.
        Select Case o0App.nPrdSbs
            Case 1
                aFst_TabCtl(2)
                aFst_SetCon23()
            Case Else
                aFst_TabCtl(1)
        End Select

        a_FrmCtr(Me, False)

        Me.Cursor = Cursors.Default
        ' The web fetch waits for the timer tick, so it runs after Shown has returned and the form
        ' has been displayed.
        LaunchTimer.Enabled = True

    End Sub

    Private Sub TmrFst1_Tick(sender As Object, e As EventArgs) Handles LaunchTimer.Tick

        ' Disabled first so the startup work runs only once; from here on, MaintenanceTimer drives
        ' the maintenance check.
        LaunchTimer.Enabled = False
        aFst_Fst()

        AppUtility.aZzc_Mnt(MaintenanceLabel, MaintenanceTimer)

    End Sub

    Private Sub TmrMnt1_Tick(sender As Object, e As EventArgs) Handles MaintenanceTimer.Tick

        AppUtility.aZzc_Mnt(MaintenanceLabel, MaintenanceTimer)

    End Sub

    Private Sub BtnAdm1_Click(sender As Object, e As EventArgs) Handles BtnAdm1.Click

        aSky_Skv()

    End Sub

    Private Sub BtnAtt1_Click(sender As Object, e As EventArgs) Handles BtnAtt1.Click

        aFst_Att()

    End Sub

    Private Sub BtnBuy1_Click(sender As Object, e As EventArgs) Handles BtnBuy1.Click

        b0Dmy = AppUtility.bZzc_Sit(True, "https://www.vendor.example/mib8/MibBuy.html")

    End Sub

    Private Sub BtnCldE_Click(sender As Object, e As EventArgs) Handles BtnCldE.Click

        ' Kind 1 picks the Evr account URL and kind 2 the Sky one in aFst_Att; it also chooses the
        ' offline rules in aFst_Ofl.
        o0App.nPrdKnd = 1
        aSky_Sku("mib8pwd")

    End Sub

    Private Sub BtnCldS_Click(sender As Object, e As EventArgs) Handles BtnCldS.Click

        o0App.nPrdKnd = 2
        aSky_Sku("mib8pwd")

    End Sub

    Private Sub BtnDev1_Click(sender As Object, e As EventArgs) Handles BtnDev1.Click

        GrpDev1.Visible = False

    End Sub

    Private Sub BtnEnd1_Click(sender As Object, e As EventArgs) Handles BtnEnd1.Click

        Me.Close()

    End Sub

    Private Sub BtnEvrH_Click(sender As Object, e As EventArgs) Handles EvrHyperButton.Click

        ' nPrdSbs 0 takes aFst_Nxt straight to aZza_Set and closing, with no expiry or PC check;
        ' the string sets the edition.
        aFst_Nxt(0, 1, False, "hyp", False)

    End Sub

    Private Sub BtnEvrL_Click(sender As Object, e As EventArgs) Handles EvrLiteButton.Click

        aFst_Nxt(0, 1, False, "lit", False)

    End Sub

    Private Sub BtnFol1_Click(sender As Object, e As EventArgs) Handles BtnFol1.Click

        AppUtility.aZzc_Fol(Me, 1)

    End Sub

    Private Sub BtnHlp1_Click(sender As Object, e As EventArgs) Handles HelpButton.Click

        AppUtility.aZzc_Hlp(Me, "fst0")

    End Sub

    Private Sub BtnLmt1_Click(sender As Object, e As EventArgs) Handles ExtendLicenseButton.Click

        b0Dmy = AppUtility.bZzc_Sit(True, "https://www.vendor.example/mib8/MibBuy.html")

    End Sub

    Private Sub BtnOfl1_Click(sender As Object, e As EventArgs) Handles BtnOfl1.Click

        aFst_Ofl()

    End Sub

    Private Sub BtnPayE_Click(sender As Object, e As EventArgs) Handles BtnPayE.Click

        aFst_Pay(1)

    End Sub

    Private Sub BtnPayS_Click(sender As Object, e As EventArgs) Handles BtnPayS.Click

        aFst_Pay(2)

    End Sub

    Private Sub BtnQue1_Click(sender As Object, e As EventArgs) Handles BtnQue1.Click

        ' Licensed setups open a different inquiry page than the others.
        Select Case o0App.nPrdSbs
            Case 1
                b0Dmy = AppUtility.bZzc_Sit(True, "https://www.vendor.example/qfrm/SslUsr.html")
            Case Else
                b0Dmy = AppUtility.bZzc_Sit(True, "https://www.vendor.example/qfrm/SslBfr.html")
        End Select

    End Sub

    Private Sub BtnSec1_Click(sender As Object, e As EventArgs) Handles BtnSec1.Click

        b0Dmy = AppUtility.bZzc_Sit(True, "https://www.vendor.example/bas/BasSec.html")

    End Sub

    Private Sub BtnSitM_Click(sender As Object, e As EventArgs) Handles BtnSitM.Click

        b0Dmy = AppUtility.bZzc_Sit(True, "https://www.vendor.example/mib8/")

    End Sub

    Private Sub BtnSitW_Click(sender As Object, e As EventArgs) Handles BtnSitW.Click

        b0Dmy = AppUtility.bZzc_Sit(True, "https://www.vendor.example/")

    End Sub

    Private Sub BtnSpc1_Click(sender As Object, e As EventArgs) Handles BtnSpc1.Click

        b0Dmy = AppUtility.bZzc_Sit(True, "https://www.vendor.example/mib8/MibSpc.html")

    End Sub

    Private Sub BtnSpd1_Click(sender As Object, e As EventArgs) Handles BtnSpd1.Click

        aSky_Spd(AppFlow.z1AppId)

    End Sub

    Private Sub BtnStt1_Click(sender As Object, e As EventArgs) Handles BtnStt1.Click

        With o0App
            ' Reuses the stored mode and edition. bFstMnu False means aFst_Nxt continues only when
            ' bZzc_Exc accepts the current group.
            aFst_Nxt(.nPrdSbs, .nPrdKnd, False, .qEdi, False)
        End With

    End Sub

    Private Sub BtnSttL_Click(sender As Object, e As EventArgs) Handles BtnSttL.Click

        aFst_LclStt()

    End Sub

    Private Sub BtnStt2_Click(sender As Object, e As EventArgs) Handles BtnStt2.Click

        With o0App
            ' Same as BtnStt1 but with bFstMnu True, which always passes the final gate and sets
            ' q1Flw to "fst".
            aFst_Nxt(.nPrdSbs, .nPrdKnd, False, .qEdi, True)
        End With

    End Sub

    Private Sub BtnUpd1_Click(sender As Object, e As EventArgs) Handles BtnUpd1.Click

        aFst_Upd()

    End Sub

    Private Sub PicCop1_Click(sender As Object, e As EventArgs) Handles CopyrightPicture.Click

        a_HidPrc(GrpDev1)

    End Sub

    ''' <summary>
    ''' Activates with the number typed in CustomerNoBox. Both license files must download before
    ''' the password is asked. Any download failure shows its error code and leaves the form on the
    ''' current tab.
    ''' </summary>
    Private Sub aFst_Att()

        Dim nErr As Integer = 0
        Dim qErr As String = ""

        Dim qUrl As String = ""
        Dim qNbx As String = CustomerNoBox.Text.Trim

        Select Case o0App.nPrdKnd
            Case 2
                qUrl = o0Sky.qUrlSkyAco
            Case Else
                qUrl = o0Sky.qUrlEvrAco
        End Select

        ' Trim drops surrounding spaces before the number reaches the URL. For example, number
        ' "A12" with kind 2 gives o0Sky.qUrlSkyAco & "A12.sku"; the .skv path below differs only
        ' by extension.
        Dim qPth1 As String = qUrl & qNbx & ".sku"
        Dim qClpSku As String = ""

        If bSky_GetSku2(qPth1, qClpSku, nErr, qErr) = False Then

            q0Msg = "クラウド接続で、エラー（" & nErr.ToString & "）がありました" & vbCrLf _
                & vbCrLf & "お客様番号を確認し、もし問題なければ 弊社にご連絡ください。"
            q0Ttl = "■ クラウドエラー ■"
            n0Dmy = MessageBoxHelper.n_MsgBox(3 _
                        , q0Msg, q0Ttl, 120, True)

            Exit Sub

        End If

        Dim qPth2 As String = qUrl & qNbx & ".skv"

        If bSky_GetSkv(qPth2, nErr, qErr) = False Then

            q0Msg = "クラウド接続で、エラー（" & nErr.ToString & "）がありました" & vbCrLf _
                & vbCrLf & "お客様番号を確認し、もし問題なければ 弊社にご連絡ください。"
            q0Ttl = "■ クラウドエラー ■"
            n0Dmy = MessageBoxHelper.n_MsgBox(3 _
                        , q0Msg, q0Ttl, 120, True)

            Exit Sub

        End If

        ' Only a matching password saves the remember flag, switches to the third tab and rebuilds
        ' the product name and license text. An empty entry just returns and leaves the tab as it
        ' was.
        If bFst_Pwd() Then

            o1Lcl.bPwdMry = RememberPasswordCheck.Checked
            b0Dmy = LocalSettings.bZzf_Sve("lcl", False)

            a_LmtDsp(o0App.nLmt, 7)

            aFst_TabCtl(3)
            aFst_Mes()

            With o0App
                .qAppNme = AppUtility.qZzc_AppNme(True, .qEdi, .nIstS)
                .qLicInf = "◆製品名：" & .qAppNme & vbCrLf _
                    & "◇有効期限：" & AppCommon.q_Dte(.nLmt, False, 11)
            End With

            aZza_RegSet()

        End If

    End Sub

    ''' <summary>
    ''' Shows the downloaded info text. A failed download and an empty reply both leave qWebTxt "",
    ''' and both get the sienna notice.
    ''' </summary>
    Private Sub aFst_Fst()

        Dim qInfTxt As String = ""
        Dim qWebTxt As String = ""

        LaunchTimer.Enabled = False

        Dim nErrNbr As Integer = 0
        Dim qErrMsg As String = ""
        If b_WebHttpGet(1, "https://www.vendor.example/mib8/mib8inf.dat", qInfTxt, nErrNbr, qErrMsg) = True Then
            qWebTxt = qInfTxt
        End If

        With TxtInf1
            If qWebTxt = "" Then
                .ForeColor = Color.Sienna
                .Text = vbCrLf & "※取得できませんでした。"
            Else
                .ForeColor = Color.Black
                .Text = qWebTxt
            End If
        End With

        StatusLabel.Text = "　詳細バージョン番号： " & AppCommon.q_StrLft(AppFlow.z1AppVer, 8, 0)

    End Sub

    ''' <summary>
    ''' Local start bypasses the cloud. The user picks the edition; o0App is then forced to
    ''' licensed, kind 1, online, with a date folder under q_AppPth, and the form closes with q1Flw
    ''' "fst". Any answer other than 1 or 2 cancels with nothing changed.
    ''' </summary>
    Private Sub aFst_LclStt()

        Dim qEdi As String = ""

        q0Msg = "ハイパエディションですか？" & vbCrLf _
            & vbCrLf & "（ライトエディションの場合、［いいえ］を選択してください）"
        q0Ttl = "■ ローカルスタート ■"

        Select Case MessageBoxHelper.n_MsgBox(-2, q0Msg, q0Ttl, 30, True)
            Case 1
                qEdi = "hyp"
            Case 2
                qEdi = "lit"
            Case Else
                Exit Sub
        End Select

        With o0App
            .bLclStt = True
            .nPrdSbs = 1
            .nPrdKnd = 1
            .bOfflin = False
            .qEdi = qEdi
            .qFolDatE = q_AppPth(True) & "date\"
        End With

        q1Flw = "fst"
        Me.Close()

    End Sub

    ''' <summary>
    ''' Flags unread shared messages. The label is hidden by giving its text the background colour,
    ''' and it only turns maroon when the fetched stamp sorts after o0App.qMesDtx.
    ''' </summary>
    Private Sub aFst_Mes()

        Dim nErrNbr As Integer = 0
        Dim qErrMsg As String = ""

        Dim qMesDtx As String = ""

        MessageLabel.ForeColor = MessageLabel.BackColor

        Dim qFilNme As String = AppUtility.qZzc_FilNme("etc", -21)     '共有伝言ファイルのファイル名を取得する

        If bSky_MesDtx(qFilNme, o0App.qNbx _
            , qMesDtx _
            , nErrNbr, qErrMsg) = True Then
            ' This is a plain string comparison, so both stamps must share one sortable format. A
            ' stored "" sorts below any non-empty fetched stamp, so the label shows.
            If o0App.qMesDtx < qMesDtx Then
                MessageLabel.ForeColor = Color.Maroon
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the chosen mode into o0App first, so even an aborted start leaves these values
    ''' changed. Only nPrdSbs 1 online runs the checks; offline starts and other nPrdSbs values skip
    ''' to closing.
    ''' </summary>
    Private Sub aFst_Nxt(ByVal nPrdSbs As Integer, ByVal nPrdKnd As Integer _
            , ByVal bOfflin As Boolean, ByVal qEdi As String, ByVal bFstMnu As Boolean)

        Dim btru As Boolean = True

        Dim n As Integer = 0

        With o0App
            .nPrdSbs = nPrdSbs
            .nPrdKnd = nPrdKnd
            .bOfflin = bOfflin
            .qEdi = qEdi
        End With

        Select Case o0App.nPrdSbs
            Case 0
                aZza_Set()
            Case 1
                Select Case bOfflin
                    ' btru is True, so this empty branch is the offline case: it skips expiry, PC
                    ' permission and user registration.
                    Case btru

                    Case Else

                        With o0App
                            If bSky_Lmt(.nLmt) = False Then
                                q0Msg = "有効期限が過ぎています。" _
                                & vbCrLf & vbCrLf & "有効期限：" _
                                & AppCommon.q_Dte(.nLmt, False, 11) _
                                & vbCrLf & vbCrLf & "お手数をおかけいたしますが、弊社までご連絡いただけますでしょうか。"
                                q0Ttl = "■ 有効期限 ■"
                                n0Dmy = MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 120, True)
                                Exit Sub
                            End If
                        End With

                        With o0App
                            ' When this PC is not yet permitted, bFst_AdmOk looks for a free row
                            ' in the permission table. n receives that row and becomes the row
                            ' bFst_AdmAdd fills for this PC.
                            If bSky_Adm(.qClpSkv) = False Then

                                If bFst_AdmOk(.qClpSkv, n) = True Then
                                    q0Msg = "現在ご使用のPCは、使用許可PCでありません。" & vbCrLf _
                                        & vbCrLf & "ここでは、簡易的に使用許可することができます。" & vbCrLf _
                                        & "（通常は、使用許可で 使用許可PCに設定します）" & vbCrLf _
                                        & vbCrLf & "簡易的に使用許可を実行しますか？" & vbCrLf _
                                        & vbCrLf & "※同処理には 数十秒程度の処理時間を要します。"
                                    q0Ttl = "■ 使用許可PC ■"

                                    Select Case MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 120, False)
                                        Case 1
                                            If bFst_AdmAdd(.nIstS, .qClpSkv, n) = False Then
                                                Exit Sub
                                            End If
                                        Case Else
                                            Exit Sub
                                    End Select

                                Else
                                    q0Msg = "現在ご使用のPCは、使用許可PCでありません。" & vbCrLf _
                                        & vbCrLf & "使用許可で、使用許可PCに設定してください。"
                                    q0Ttl = "■ 使用許可PC ■"
                                    n0Dmy = MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 120, True)
                                    Exit Sub
                                End If
                            End If
                        End With

                        ' Without the menu flag, the start continues only when bZzc_Exc accepts
                        ' the current group. Otherwise the form stays open and nothing is shown
                        ' here.
                        If bFstMnu = True OrElse AppUtility.bZzc_Exc(o0App.nGrpNow) = True Then
                            If o0App.qUsrReg = "" Then aFst_UsrReg()
                        Else
                            Exit Sub

                        End If

                End Select

        End Select

        ' q1Flw tells whoever runs after the form which route was taken: "fst" for the menu start,
        ' "" for the other starts.
        Select Case bFstMnu
            Case btru
                q1Flw = "fst"
            Case Else
                q1Flw = ""
        End Select

        Me.Close()

    End Sub

    ''' <summary>
    ''' Offline start uses only local group files. For kind 2, the mdx file of the current group is
    ''' moved over its bas file, and the bas files must then exist. A failure or a missing file
    ''' blocks the start and shows the error.
    ''' </summary>
    Private Sub aFst_Ofl()

        '　オフライン処理された場合

        Dim bExi As Boolean = False

        Dim nErr1 As Integer = 0
        Dim qErr1 As String = ""

        Dim nGrpIdx As Integer = 0
        Dim qFilNme As String = ""
        Dim qPthFrm As String = ""
        Dim qPthToo As String = ""

        Dim qTxt As String = ""
        Dim bNxt As Boolean = True

        Select Case o0App.nPrdKnd
            Case 2
                qTxt = "オフライン稼働は、前回終了グループファイルのみの使用で、あらゆる制限を伴う大変リスキーな処理となります。"
            Case Else
                qTxt = "オフライン稼働は、前回終了グループファイルのみの使用で、種々の制限があり、クラウドバックアップ機能も利用できません。"
        End Select

        q0Msg = qTxt & vbCrLf _
            & vbCrLf & "※この処理は、今だけ クラウド接続できない等、特殊な事情時のみご使用ください。" _
            & vbCrLf & vbCrLf & "オフライン稼働しますか？"

        q0Ttl = "■ オフライン稼働 ■"

        Select Case MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 120, False)
            Case 1

                Select Case o0App.nPrdKnd
                    Case 2
                        ' Visits group 0 and then nGrpNow. With nGrpNow 4 the step is 4, so i is 0
                        ' then 4; with nGrpNow 0 the step is 1 and only group 0 is checked.
                        For i As Integer = 0 To o0App.nGrpNow Step Math.Max(o0App.nGrpNow, 1)
                            nGrpIdx = i
                            ' Group 0 gets only the existence check, with no mdx move.
                            If nGrpIdx <> 0 Then

                                qPthToo = AppUtility.qZzc_FolDat & AppUtility.qZzc_FilNme("bas", nGrpIdx)
                                qFilNme = AppUtility.qZzc_FilNme("mdx", nGrpIdx)
                                qPthFrm = AppUtility.qZzc_FolDat & qFilNme

                                ' The loop body is empty: the move repeats until it succeeds or
                                ' b_ErrRetry returns False. A final failure still falls through to
                                ' the existence check.
                                Do
                                Loop Until b_FilMve(qPthFrm, qPthToo, nErr1, qErr1) = True OrElse MessageBoxHelper.b_ErrRetry(nErr1, "ファイルエラー", qErr1) = False

                            End If

                            '   対象のファイルが存在するか確認する

                            qFilNme = AppUtility.qZzc_FilNme("bas", nGrpIdx)

                            If b_Dir1(AppUtility.qZzc_FolDat & qFilNme, bExi, nErr1, qErr1) = False Then
                                bNxt = False
                                Exit For
                            End If

                            ' A missing file gets error code -1, so the message after the loop is
                            ' shown.
                            If bExi = False Then
                                nErr1 = -1
                                qErr1 = "必要ファイルが存在しません。"
                                bNxt = False
                                Exit For
                            End If

                        Next

                End Select

                ' For kinds other than 2 no files are checked, and the offline start goes ahead
                ' directly.
                If bNxt Then
                    With o0App
                        aFst_Nxt(.nPrdSbs, .nPrdKnd, True, .qEdi, False)
                    End With
                End If

        End Select

        ' nErr1 stays 0 when the user declines, so no message appears then.
        If nErr1 <> 0 Then
            q0Msg = "前回使用した必要ファイルがないか エラーのため、オフライン処理できません。" _
                    & vbCrLf & vbCrLf & "エラー内容(" & nErr1.ToString & ")： " & qErr1

            q0Ttl = "■ オフライン稼働 ■"
            n0Dmy = MessageBoxHelper.n_MsgBox(4, q0Msg, q0Ttl, 30, True)
        End If

    End Sub

    ''' <summary>
    ''' Buy-then-activate flow. Like aFst_Att, but the number comes from the purchase box of the
    ''' chosen kind, and o0App is switched to licensed mode and registered before the password
    ''' prompt. After a correct password the form always closes, with q1Flw left at "end".
    ''' </summary>
    Private Sub aFst_Pay(ByVal nPrdKnd As Integer)

        Dim nErr As Integer = 0
        Dim qErr As String = ""

        Dim qNbx As String = ""
        Dim qUrl As String = ""

        Select Case nPrdKnd

            Case 2
                qUrl = o0Sky.qUrlSkyAco
                qNbx = TxtBuyS.Text.Trim
            Case Else
                qUrl = o0Sky.qUrlEvrAco
                qNbx = TxtBuyE.Text.Trim

        End Select

        Dim qPth1 As String = qUrl & qNbx & ".sku"
        Dim qClpSku As String = ""

        If bSky_GetSku2(qPth1, qClpSku, nErr, qErr) = False Then

            q0Msg = "クラウド接続で、エラー（" & nErr.ToString & "）がありました" & vbCrLf _
                & vbCrLf & "お客様番号を確認し、もし問題なければ 弊社にご連絡ください。"
            q0Ttl = "■ クラウドエラー ■"
            n0Dmy = MessageBoxHelper.n_MsgBox(3 _
                        , q0Msg, q0Ttl, 120, True)

            Exit Sub

        End If

        Dim qPth2 As String = qUrl & qNbx & ".skv"

        If bSky_GetSkv(qPth2, nErr, qErr) = False Then

            q0Msg = "クラウド接続で、エラー（" & nErr.ToString & "）がありました" & vbCrLf _
                & vbCrLf & "お客様番号を確認し、もし問題なければ 弊社にご連絡ください。"
            q0Ttl = "■ クラウドエラー ■"
            n0Dmy = MessageBoxHelper.n_MsgBox(3 _
                        , q0Msg, q0Ttl, 120, True)

            Exit Sub

        End If

        With o0App
            .nPrdSbs = 1
            .nPrdKnd = nPrdKnd
            .qNbx = qNbx
            .bOfflin = False

            .qAppNme = AppUtility.qZzc_AppNme(True, .qEdi, .nIstS)

        End With

        ' Registration runs before bFst_Pwd. A cancelled or wrong password therefore leaves o0App
        ' already set to nPrdSbs 1 with this number.
        aZza_RegSet()

        If bFst_Pwd() Then

            q0Msg = "無料版データを、有料版で継続使用しますか？" & vbCrLf _
                    & vbCrLf & "（ハイパエディションで作成したデータは、ハイパエディションでご使用ください）" _
                    & vbCrLf & vbCrLf & "※既存ユーザー様や、マルチインストール製品ですでにデータがある場合は、［いいえ］をクリックしてください。"

            q0Ttl = "■ 有料版変更 ■"

            ' Answer 1 carries the free data over: a copy for kind 1, an upload for kind 2. Any
            ' other answer changes only the license.
            Select Case MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, False)
                Case 1
                    Me.Cursor = Cursors.WaitCursor
                    ' The status text is saved and restored around the data work, and Refresh
                    ' repaints StaStr1 before the blocking copy starts.
                    Dim qDspWrk As String = StatusLabel.Text
                    StatusLabel.Text = "　データ処理中です・・・"
                    StaStr1.Refresh()

                    Select Case o0App.nPrdKnd
                        Case 2
                            aFst_PaySky()

                        Case Else
                            aFst_PayEvr()

                    End Select

                    StatusLabel.Text = qDspWrk
                    Me.Cursor = Cursors.Default

                    q0Msg = "『見積番８』を有料版に変更し、無料版データを有料版に反映しました。" _
                            & vbCrLf & vbCrLf & "環境等整合性のため、『見積番８』を一度終了します。" _
                            & vbCrLf & vbCrLf & "お手数ですが、終了後『見積番８』を起動していただけますでしょうか。"
                    q0Ttl = "■ 有料版変更 ■"

                    n0Dmy = MessageBoxHelper.n_MsgBox(1, q0Msg, q0Ttl, 30, True)

                Case Else
                    q0Msg = "『見積番８』を有料版に変更いたしました。" _
                            & vbCrLf & vbCrLf & "環境等整合性のため、『見積番８』を一度終了します。" _
                            & vbCrLf & vbCrLf & "お手数ですが、終了後『見積番８』を起動していただけますでしょうか。"
                    q0Ttl = "■ 有料版変更 ■"
                    n0Dmy = MessageBoxHelper.n_MsgBox(1, q0Msg, q0Ttl, 30, True)

            End Select

            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Copies the bas files of groups 0 and 1 (n2Gr8 is 1) from o0App.qFolDatF into the qZzc_FolDat
    ''' folder. Each copy repeats until it succeeds or b_ErrRetry returns False; a group that still
    ''' fails is skipped and the next is tried.
    ''' </summary>
    Private Sub aFst_PayEvr()

        Dim nErr As Integer = 0
        Dim qErr As String = ""

        Dim n2Gr8 As Integer = 1

        Dim nGrpNbr As Integer
        Dim qFilNme As String
        Dim qPthFrm As String
        Dim qPthTo8 As String
        Dim i As Integer


        For i = 0 To n2Gr8
            nGrpNbr = i
            qFilNme = AppUtility.qZzc_FilNme("bas", nGrpNbr)
            qPthFrm = o0App.qFolDatF & qFilNme
            qPthTo8 = AppUtility.qZzc_FolDat & qFilNme

            Do
            Loop Until b_FilCpy(True, qPthFrm, qPthTo8, nErr, qErr) = True _
                OrElse MessageBoxHelper.b_ErrRetry(nErr, "ファイルエラー", qErr) = False

        Next

    End Sub

    ''' <summary>
    ''' Uploads the bas files of groups 0 and 1 from o0App.qFolDatF to the customer's folder on the
    ''' server chosen by o0App.nSvrNbr. Each upload follows the same retry rule as aFst_PayEvr.
    ''' </summary>
    Private Sub aFst_PaySky()

        Dim nErr As Integer = 0
        Dim qErr As String = ""

        Dim nGrpNbr As Integer = 0
        Dim nOrfNbr As Integer = 1

        Dim qSvrSabDat As String
        Dim qFolDatF As String

        Dim qFilNme As String = ""

        ' The server folder is that server's qFtpSkyDat plus the customer number and a slash, e.g.
        ' qFtpSkyDat & "A12/".
        qSvrSabDat = o0SksA(o0App.nSvrNbr).qFtpSkyDat & o0App.qNbx & "/"
        qFolDatF = o0App.qFolDatF

        For i As Integer = 0 To nOrfNbr

            nGrpNbr = i
            qFilNme = AppUtility.qZzc_FilNme("bas", nGrpNbr)

            Do
            Loop Until bSky_UplFilEch(o0App.nSvrNbr, qSvrSabDat, qFolDatF, qFilNme, nErr, qErr) = True _
                OrElse MessageBoxHelper.b_ErrRetry(nErr, "クラウドエラー", qErr) = False

        Next

    End Sub

    ''' <summary>
    ''' Runs on Load. GrpDev1 appears only when b_Dev is true, and BtnDev1 hides it again.
    ''' </summary>
    Private Sub aFst_Prp()

        AppUtility.aZzc_FrmSty(Me, StatusLabel, z2FrmTtl, "　最新情報取得中です・・・")

        a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        LblTtl1.Text = AppFlow.z1AppTtl

        Me.Width = FormWidth

        If b_Dev() Then
            GrpDev1.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Fills the licensed tab from saved settings. Kind 2 shows the Sky pay label in the Evr
    ''' label's place. Other kinds show the Evr controls plus the last cloud backup date, or "－"
    ''' when none is stored.
    ''' </summary>
    Private Sub aFst_SetCon23()

        Dim qBak As String = ""

        With o0App
            .qLicInf = "◆製品名：" & .qAppNme & vbCrLf _
                & "◇有効期限：" & AppCommon.q_Dte(.nLmt, False, 11)

            CustomerNoBox.Text = .qNbx
            RememberPasswordCheck.Checked = o1Lcl.bPwdMry
            LblApp1.Text = .qLicInf
            TxtAdm1.Text = .qMyPc

            Select Case .nPrdKnd

                Case 2
                    With LblPayS
                        .Left = LblPayE.Left
                        .Visible = True
                    End With
                    SkyIconPicture.Visible = True
                    SkyRunPicture.Visible = True

                Case Else
                    LblPayE.Visible = True
                    EvrIconPicture.Visible = True
                    EvrRunPicture.Visible = True

                    BackupGroup.Visible = True
                    qBak = .qCldBak
                    If qBak = "" Then qBak = "－"
                    LastBackupLabel.Text = "前回クラウドバックアップ日付" & vbCrLf & qBak

            End Select

        End With

    End Sub


    ''' <summary>
    ''' Shows exactly one of the three tab pages: 2 selects the second, 3 the third, and any other
    ''' value, including 1, the first.
    ''' </summary>
    Private Sub aFst_TabCtl(ByVal nFlw As Integer)

        With MainTabs

            Select Case nFlw

                Case 2

                    .TabPages(0).TabVisible = False
                    .TabPages(1).TabVisible = True
                    .TabPages(2).TabVisible = False

                Case 3

                    .TabPages(0).TabVisible = False
                    .TabPages(1).TabVisible = False
                    .TabPages(2).TabVisible = True

                Case Else

                    .TabPages(0).TabVisible = True
                    .TabPages(1).TabVisible = False
                    .TabPages(2).TabVisible = False

            End Select

        End With

    End Sub

    ''' <summary>
    ''' Forced update. Only when b_Upx2 returns True does the form close, with q1Flw "end";
    ''' otherwise it stays open.
    ''' </summary>
    Private Sub aFst_Upd()

        q0Msg = "『見積番８』 を強制更新します。" & vbCrLf _
            & vbCrLf & "よろしいですか？"

        q0Ttl = "■ ソフト強制更新 ■"

        Select Case MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True)
            Case 1
                Dim qUrlUpx As String = "https://www.vendor.example/upx/mib8/"
                Dim qFilUpx As String = "mib8.upx"
                Dim qVerUpx As String = "0.0.0.00"
                Dim qOptUpx As String = ""
                Dim bFlgUpx As Boolean = False

                If b_Upx2(qUrlUpx, qFilUpx, qVerUpx, qOptUpx, o0Upx2, bFlgUpx) = True Then
                    q1Flw = "end"
                    Me.Close()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Offers to open the user registration page. It then stamps o0App.qUsrReg and saves through
    ''' aZza_RegSet whether or not the user agreed, so aFst_Nxt won't ask again.
    ''' </summary>
    Private Sub aFst_UsrReg()
        q0Msg = "弊社製品のユーザーサポートサービスは ユーザー登録済みお客様のサービスとなっていますので、必ずユーザー登録していただけますよう ご協力をお願い申しあげます。" _
                & vbCrLf & vbCrLf & "このあと 「ユーザー登録」ページを表示するため、ブラウザを起動します。" _
                & vbCrLf & "ブラウザを起動してよろしいですか？"

        q0Ttl = "■ ブラウザ起動 ■"

        Select Case MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True)
            Case 1
                b0Dmy = AppUtility.bZzc_Sit(False, "https://www.vendor.example/qfrm/SslReg.html")
                a_Sleep(3) '   再登録した場合、Firefoxを使用しているとここで WebExplorer がエラーで落ちるため3秒まつ
        End Select

        With o0App
            .qUsrReg = AppCommon.q_Dte(-1, False, 11) & " " & AppCommon.q_Tme(-1)
        End With

        aZza_RegSet()

    End Sub

    ''' <summary>
    ''' Adds this PC to the permission table. The .skv text is loaded into LicenseSpread, row
    ''' nRowAdd gets the PC name, MAC address and a timestamp, and the table is uploaded. Returns
    ''' False only when that upload fails; the log upload and the mail only change the message.
    ''' </summary>
    Private Function bFst_AdmAdd(ByVal nIstS As Integer, ByVal qClpSkv As String, ByVal nRowAdd As Integer) As Boolean

        Dim bRetSky As Boolean = False

        Dim nErr As Integer = 0
        Dim qErr As String = ""
        Dim qDspWrk As String = ""

        Me.Cursor = Cursors.WaitCursor
        qDspWrk = StatusLabel.Text
        StatusLabel.Text = "　使用許可処理中です・・・"
        StaStr1.Refresh()

        ' Ten one-second pauses, about ten seconds in all, before the table is touched.
        For i As Integer = 1 To 10
            a_Sleep(1)
        Next

        ' Row count set to the install count nIstS, so the pasted and read-back text cover that
        ' many rows.
        LicenseSpread.ActiveSheet.RowCount = nIstS

        aXss_SetClp(LicenseSpread, 1, 1, 8, nIstS, qClpSkv, False, True)

        With o0App
            aXss_SetTxt(LicenseSpread, 1, nRowAdd, .qMyPc)
            aXss_SetTxt(LicenseSpread, 2, nRowAdd, .qMacAdr)
            ' Columns 3 to 8 of the row are cleared before column 7 gets the timestamp. Swapping
            ' these two calls would erase the timestamp.
            aXss_SetTxt(LicenseSpread, 3, nRowAdd, 8, nRowAdd, "")
            aXss_SetTxt(LicenseSpread, 7, nRowAdd, Now.ToString)

            qClpSkv = qXss_GetClp(LicenseSpread, 1, 1, 8, nIstS, False)

            If bSky_UplSkuSkv(.qNbx, "", qClpSkv _
                        , nErr, qErr) = False Then

                q0Msg = "エラーのため、使用許可処理できませんでした。" _
                    & vbCrLf & vbCrLf & "エラー内容(" & nErr.ToString & ")： " & qErr _
                    & vbCrLf & vbCrLf & "考えられる対策を施してから、再試行してください。"
                q0Ttl = "■ 使用許可エラー ■"
                n0Dmy = MessageBoxHelper.n_MsgBox(4 _
                            , q0Msg, q0Ttl, 180, True)

            Else
                ' Only columns 1 to 3 go into the log.
                Dim qClpTxt As String = qXss_GetClp(LicenseSpread, 1, 1, 3, nIstS, False)

                '   デバッグログにアップする

                b0Dmy = bSky_UplLog(qClpTxt, nErr, qErr)

                '   管理者にメールする

                q0Msg = .qApp & "製品の使用許可内容が、ユーザー様のPC ≪" & .qMyPc & "≫ により変更されました。" _
                        & vbCrLf & vbCrLf & "※もし おかしいと感じた場合は、" & .qApp & "製品の「使用許可」でご確認ください。"

                Dim q As String = q0Msg
                Dim n As Integer = 0
                Dim qMalErr As String = ""

                ' The mail result only decides whether the sent-mail sentence is added; bRetSky is
                ' forced to True afterwards.
                bRetSky = bSky_MalSnd(q, n, qMalErr)

                For i As Integer = 1 To 10
                    a_Sleep(1)
                Next

                q0Msg = "使用許可処理できました。"
                If bRetSky = True Then
                    q0Msg &= vbCrLf & vbCrLf & "使用許可変更確認用に、ご登録のメールアドレスにメール送信いたしました。"
                End If
                q0Ttl = "■ 使用許可 ■"

                '   本処理がOKの場合のエラーもこの関数のエラーだが、しかしいちおうＯｋをかえす

                n0Dmy = MessageBoxHelper.n_MsgBox(1 _
                            , q0Msg, q0Ttl, 30, True)

                bRetSky = True

            End If

            StatusLabel.Text = qDspWrk
            Me.Cursor = Cursors.Default

            Return bRetSky

        End With

    End Function

    ''' <summary>
    ''' Scans rows from 1 and returns the first whose column 1 is blank after trimming, putting its
    ''' index in nRetRow. Rows for which a_ClpAryCol reports -1 columns are skipped. With no such
    ''' row it returns False and leaves nRetRow untouched.
    ''' </summary>
    Private Function bFst_AdmOk(ByVal qClpSkv As String, ByRef nRetRow As Integer) As Boolean

        '   クリップテキストの中身の マイPCの許可OKならば nRetRow=list行 を返す

        Dim bRet As Boolean = False

        Dim nCols As Integer = 0
        Dim nRows As Integer = 0

        Dim i As Integer = 0

        Dim qCol(0) As String
        Dim qRow(0) As String

        a_ClpAryRow(qClpSkv, nRows, qRow)

        For i = 1 To nRows

            a_ClpAryCol(qRow(i), nCols, qCol)

            If nCols <> -1 Then
                If qCol(1).Trim = "" Then
                    nRetRow = i
                    bRet = True
                    Exit For
                End If
            End If

        Next

        Return bRet

    End Function

    ''' <summary>
    ''' Asks for the password, prefilled with the remembered one when o1Lcl.bPwdMry is set. Returns
    ''' True only on an exact match, which also stores the entry as the remembered password. An
    ''' empty entry returns False without counting as an attempt.
    ''' </summary>
    Private Function bFst_Pwd() As Boolean

        Dim bRet As Boolean = False
        Dim qInp As String = ""
        Dim qMry As String = ""

        If o1Lcl.bPwdMry = True Then
            qMry = o0App.qPwdMry
        End If

        q0Msg = "パスワードを入力してください。"
        q0Ttl = "■ パスワード入力 ■"

        qInp = PasswordDialog.q_Pwd(q0Msg, q0Ttl, qMry, False)

        Select Case qInp

            Case Is = ""

                Exit Function

            Case Is = o0App.qPwd

                o0App.qPwdMry = qInp

            Case Else

                n2InpS += 1

                ' Wrong attempts 1 to 3 show a warning and return False. The fourth closes the
                ' form after a five-second pause, leaving q1Flw at "end".
                Select Case n2InpS
                    Case 1 To 3

                        q0Msg = "パスワードが異なります。"
                        q0Ttl = "■ パスワード不合致 ■"

                        n0Dmy = MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 30, True)

                    Case Else

                        q0Msg = "パスワード不合致が3回をこえましたので、『見積番８』を一度終了します。" _
                                & vbCrLf & vbCrLf & "問題ない場合は、『見積番８』を再起動して 再試行してください。"

                        q0Ttl = "■ パスワード不合致 ■"

                        n0Dmy = MessageBoxHelper.n_MsgBox(4, q0Msg, q0Ttl, 30, True)

                        Me.Cursor = Cursors.WaitCursor
                        StatusLabel.Text = "　強制終了中です・・・"
                        StaStr1.Refresh()
                        a_Sleep(5)

                        Me.Cursor = Cursors.Default
                        Me.Close()

                End Select

                Exit Function

        End Select

        bRet = True

        Return bRet

    End Function



End Class
