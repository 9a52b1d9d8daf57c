Option Strict Off
Option Explicit On

''' <summary>
''' 弊社クラウドの利用部品（HTTP：アカウント・使用許可PC・通信速度、FTP：ファイル転送・使用記録・ログ、
''' SMTP：通知メール）。アドレスはすべて AppCommon.q_UrlMap を通す。
''' アカウント（.sku）・使用許可PC（.skv）はサーバーからのみ取得し、取得できなければ呼出側のエラー処理となる。
''' </summary>
Module CloudService

	'@------------------------------------------------------------------------------
	'　共通宣言（Public）
	'-------------------------------------------------------------------------------
	Public Structure SkyStr             'クラウド基本情報
		''' <summary>
		''' aSky_SetBas fills the FTP and HTTP locations, the base FTP login, qFilHed and qFolTpl;
		''' aSky_SetApp fills SSL, version, zip password and SMTP settings. qFilHed is written by
		''' both calls, so whichever runs later decides its value.
		''' </summary>
		Public qFtpRot As String            'FTP ルート
		Public qFtpEvrAco As String         'FTP エバー／アカウント
		Public qFtpEvrLog As String         'FTP エバー／ログ
		Public qFtpSkyAco As String         'FTP スカイ／アカウント
		Public qFtpSkyLog As String         'FTP スカイ／ログ
		Public qFtpLgi As String            'FTP ログインID
		Public qFtpPwd As String            'FTP パスワード
		Public qUrlRot As String            'HTTP ルート
		Public qUrlEvrAco As String         'HTTP エバー／アカウント
		Public qUrlSkyAco As String         'HTTP スカイ／アカウント
		Public qFilHed As String            'データファイル名の固定部
		Public qFolTpl As String            'テンプレートフォルダ
		''' <summary>
		''' One flag serves every FTP command in bSky_Ftp and the SMTP client in bSky_MalSnd, so FTP
		''' and mail cannot use different encryption settings.
		''' </summary>
		Public bSsl As Boolean              '暗号化通信（FTP・SMTP）
		Public qAppVer As String            'バージョン
		Public qPwdMdb As String            'バックアップ圧縮パスワード
		Public qAdrFrom As String           '差出人アドレス
		Public qNmeFrom As String           '差出人名称
		Public qSvrSmtp As String           'SMTP サーバー
		Public qSvrPrt As String            'SMTP ポート
		Public qCreUsr As String            'SMTP ログイン
		Public qCrePwd As String            'SMTP パスワード
	End Structure

	''' <summary>
	''' One entry per server. bSky_Ftp uses its login whenever the server number is above 0, and
	''' qSky_Dat builds the customer data folder from it.
	''' </summary>
	Public Structure SksStr             'サーバー別クラウド環境情報
		Public qFtpEvrDat As String         'エバー／データ
		Public qFtpEvrBak As String         'エバー／クラウドバックアップ
		Public qFtpSkyDat As String         'スカイ／データ
		Public qFtpLgi As String            'FTP ログインID
		Public qFtpPwd As String            'FTP パスワード
	End Structure

	''' <summary>
	''' Filled only by aSky_Sko, which sets bEnt on every call but changes the text fields only
	''' through its ByRef arguments.
	''' </summary>
	Public Structure SkoStr             '旧製品情報（入力）
		Public bEnt As Boolean              'True：入力確定
		Public qNbx As String               'お客様番号／製品番号
		Public qPwd As String               'パスワード
		Public qMal As String               'メールアドレス
	End Structure

	Public o0Sky As SkyStr                 'クラウド基本情報
	''' <summary>
	''' aSky_SetEch writes into this array and nSky_Svr takes its UBound, so it has to be sized
	''' before either runs. Indexes used start at 1, and nSky_Svr falls back to 1.
	''' </summary>
	Public o0SksA() As SksStr              'サーバー別クラウド環境情報（1～）
	Public o0SkoT As SkoStr                '旧製品情報

	''' <summary>
	''' Lives in the customer data folder returned by qSky_Dat. bSky_UseRec rewrites it and
	''' bSky_UseCls deletes it.
	''' </summary>
	Private Const z2FilUse As String = "use.txt"        '使用記録ファイル（お客様フォルダ内）
	Private Const z2FilSpd As String = "spd.dat"        '通信速度確認ファイル（HTTP ルート、先頭にアプリID）
	''' <summary>
	''' qSky_Sku pads or cuts every account line to exactly this many fields, so indexes 0 to 11 are
	''' always present.
	''' </summary>
	Private Const z2SkuS As Integer = 12                'アカウント情報の項目数

	'@------------------------------------------------------------------------------
	'　設定（Main から）
	'-------------------------------------------------------------------------------
	Public Sub aSky_SetBas(ByVal qFtpRot As String, ByVal qFtpEvrAco As String, ByVal qFtpEvrLog As String, ByVal qFtpSkyAco As String, ByVal qFtpSkyLog As String,
						   ByVal qFtpLgi As String, ByVal qFtpPwd As String, ByVal qUrlRot As String, ByVal qUrlEvrAco As String, ByVal qUrlSkyAco As String,
						   ByVal qFilHed As String, ByVal qFolTpl As String)
		With o0Sky
			.qFtpRot = qFtpRot : .qFtpEvrAco = qFtpEvrAco : .qFtpEvrLog = qFtpEvrLog : .qFtpSkyAco = qFtpSkyAco : .qFtpSkyLog = qFtpSkyLog
			.qFtpLgi = qFtpLgi : .qFtpPwd = qFtpPwd
			.qUrlRot = qUrlRot : .qUrlEvrAco = qUrlEvrAco : .qUrlSkyAco = qUrlSkyAco
			.qFilHed = qFilHed : .qFolTpl = qFolTpl
		End With
	End Sub

	' nGrpS・mCntS は呼出側の値（o1Max・o0App）をそのまま使うため保持しない
	Public Sub aSky_SetApp(ByVal bSsl As Boolean, ByVal qFilHed As String, ByVal nGrpS As Integer, ByVal nSvrS As Integer, ByVal qApp As String, ByVal qAppVer As String,
						   ByVal qPwdMdb As String, ByVal qMyPc As String, ByVal qMacAdr As String, ByVal mCntS As Long, ByVal qAdrFrom As String, ByVal qNmeFrom As String,
						   ByVal qSvrSmtp As String, ByVal qSvrPrt As String, ByVal qCreUsr As String, ByVal qCrePwd As String)
		With o0Sky
			.bSsl = bSsl : .qFilHed = qFilHed : .qAppVer = qAppVer : .qPwdMdb = qPwdMdb
			.qAdrFrom = qAdrFrom : .qNmeFrom = qNmeFrom : .qSvrSmtp = qSvrSmtp : .qSvrPrt = qSvrPrt : .qCreUsr = qCreUsr : .qCrePwd = qCrePwd
		End With
		' The server count, app name, PC name and MAC address go to the shared AppCommon.o0App
		' rather than o0Sky, because bSky_Adm and bSky_UseRec compare against o0App.
		With AppCommon.o0App
			.nSvrS = nSvrS : .qApp = qApp : .qMyPc = qMyPc : .qMacAdr = qMacAdr
		End With
	End Sub

	Public Sub aSky_SetEch(ByVal nSvr As Integer, ByVal qFtpEvrDat As String, ByVal qFtpEvrBak As String, ByVal qFtpSkyDat As String, ByVal qFtpLgi As String, ByVal qFtpPwd As String)
		' Writes slot nSvr in place, so the array must already reach index nSvr or this throws.
		With o0SksA(nSvr)
			.qFtpEvrDat = qFtpEvrDat : .qFtpEvrBak = qFtpEvrBak : .qFtpSkyDat = qFtpSkyDat : .qFtpLgi = qFtpLgi : .qFtpPwd = qFtpPwd
		End With
	End Sub

	'@------------------------------------------------------------------------------
	'　アカウント（.sku）・使用許可PC（.skv）
	'　　.sku は 1 行、タブ区切り：名称 エディション お客様番号 有効期限(年月日) 有料サービス
	'　　インストール数 有料オプション 停止(1) メール パスワード サーバー番号 ご利用登録
	'-------------------------------------------------------------------------------
	Public Function bSky_GetSku1(ByVal qUrl As String, ByRef qNme As String, ByRef qEdi As String, ByRef qNbx As String, ByRef nLmt As Integer, ByRef qCst As String,
								 ByRef nIstS As Integer, ByRef qPay As String, ByRef bStp As Boolean, ByRef qMal As String, ByRef qPwd As String, ByRef nSvr As Integer,
								 ByRef qReg As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Dim oDat() As Byte = Nothing
		' Any HTTP failure, including a server status such as 404, leaves the ByRef outputs
		' untouched and returns False with the code from nSky_Err.
		If Not bSky_Http(qUrl, oDat, nRetErr, qRetErr) Then Return False
		Dim q() As String = qSky_Sku(Text.Encoding.UTF8.GetString(oDat))
		' Unlike bSky_GetSku2, this copies the fields only to the caller and does not touch o0App.
		' Val gives 0 for empty or non-numeric text, so a missing date, count or server number
		' comes back as 0.
		qNme = q(0) : qEdi = q(1) : qNbx = q(2) : nLmt = CInt(Val(q(3))) : qCst = q(4) : nIstS = CInt(Val(q(5))) : qPay = q(6)
		' Only the exact text "1" marks the account as stopped; "0", empty or anything else leaves
		' bStp False.
		bStp = (q(7) = "1") : qMal = q(8) : qPwd = q(9) : nSvr = CInt(Val(q(10))) : qReg = q(11)
		Return True
	End Function

	' 取得したアカウントを o0App に設定する（停止中は拒否）
	Public Function bSky_GetSku2(ByVal qUrl As String, ByRef qRetClp As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Dim oDat() As Byte = Nothing
		If Not bSky_Http(qUrl, oDat, nRetErr, qRetErr) Then Return False
		Dim qClp As String = Text.Encoding.UTF8.GetString(oDat)
		Dim q() As String = qSky_Sku(qClp)
		' The stop check runs before o0App is written, so a stopped account leaves the previously
		' loaded account data unchanged.
		If q(7) = "1" Then
			nRetErr = -1 : qRetErr = "ご利用が停止されています。"
			Return False
		End If
		With AppCommon.o0App
			.qUsrNme = q(0) : .qEdi = q(1) : .qNbx = q(2) : .nLmt = CInt(Val(q(3))) : .qCst = q(4) : .nIstS = CInt(Val(q(5))) : .qPay = q(6)
			.qUsrMal = q(8) : .qPwd = q(9) : .nSvrNbr = CInt(Val(q(10)))
			' An empty registration field keeps whatever qUsrReg already held instead of clearing
			' it.
			If q(11) <> "" Then .qUsrReg = q(11)
		End With
		' The raw downloaded text is returned so callers such as aSky_Skp can edit it and upload
		' it again.
		qRetClp = qClp
		Return True
	End Function

	Public Function bSky_GetSkv(ByVal qUrl As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Dim oDat() As Byte = Nothing
		If Not bSky_Http(qUrl, oDat, nRetErr, qRetErr) Then Return False
		' The list is kept as raw text; bSky_Adm and aSky_Skv parse it when needed.
		AppCommon.o0App.qClpSkv = Text.Encoding.UTF8.GetString(oDat)
		Return True
	End Function

	' アカウント・使用許可PC をアカウントフォルダに送る（空の方は送らない）
	Public Function bSky_UplSkuSkv(ByVal qNbx As String, ByVal qClpSku As String, ByVal qClpSkv As String,
								   Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		' The folder is chosen by product kind through qSky_Knd. Both files are uploaded with bFol
		' False, so the account folder is not created here.
		Dim qFol As String = qSky_Knd(o0Sky.qFtpEvrAco, o0Sky.qFtpSkyAco) & qNbx
		' If .sku fails, .skv is not attempted. Passing "" for one list uploads only the other,
		' which is how aSky_Skv and aSky_Skp update a single file.
		If qClpSku <> "" AndAlso Not bSky_Upl(qFol & ".sku", 0, Text.Encoding.UTF8.GetBytes(qClpSku), False, nRetErr, qRetErr) Then Return False
		If qClpSkv <> "" AndAlso Not bSky_Upl(qFol & ".skv", 0, Text.Encoding.UTF8.GetBytes(qClpSkv), False, nRetErr, qRetErr) Then Return False
		Return True
	End Function

	' 有効期限：今日が nLmt（年月日）を過ぎていなければ True
	Public Function bSky_Lmt(ByVal nLmt As Integer) As Boolean
		' The comparison is <=, so the expiry value itself still counts as valid.
		Return AppCommon.n_Dte("now") <= nLmt
	End Function

	' 使用許可PC：この PC（名称と MAC アドレス）が一覧（1 列目 PC、2 列目 MAC）にあれば True
	Public Function bSky_Adm(ByVal qClpSkv As String) As Boolean
		' Blank lines are dropped here, unlike the slot search in aSky_Skv, which must keep them.
		For Each qRow As String In qClpSkv.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
			' The extra tab makes sure q(1) exists even for a row that holds only a PC name; that
			' row then has an empty MAC and matches only if qMacAdr is empty too.
			Dim q() As String = (qRow & vbTab).Split(vbTab)
			' Requiring a non-blank first column stops an empty slot row from matching a PC whose
			' name is empty.
			If q(0).Trim <> "" AndAlso q(0).Trim = AppCommon.o0App.qMyPc AndAlso q(1).Trim = AppCommon.o0App.qMacAdr Then Return True
		Next
		Return False
	End Function

	' 開発用クラウド接続：お客様番号のアカウントで、この PC を有料版に切り替える
	Public Sub aSky_Sku(ByVal qPwdMdb As String)
		Dim nErr As Integer = 0
		Dim qErr As String = ""
		Dim qClp As String = ""
		Dim qTtl As String = "■ クラウド接続 ■"
		Dim qNbx As String = InputDialog.q_InpBox(qTtl, "▼お客様番号", AppCommon.o0App.qNbx, False, "接続するお客様番号を入力してください。", 180).Trim
		If qNbx = "" Then Exit Sub
		Dim qUrl As String = qSky_Knd(o0Sky.qUrlEvrAco, o0Sky.qUrlSkyAco) & qNbx
		' OrElse skips the .skv fetch when .sku fails. By the time the password check runs,
		' bSky_GetSku2 has already loaded the account into o0App, and the password compared is the
		' one from that .sku.
		If Not bSky_GetSku2(qUrl & ".sku", qClp, nErr, qErr) OrElse Not bSky_GetSkv(qUrl & ".skv", nErr, qErr) Then
			aSky_ErrMsg(nErr, qErr, qTtl)
			Exit Sub
		End If
		If PasswordDialog.q_Pwd("パスワードを入力してください。", qTtl, "", False) <> AppCommon.o0App.qPwd Then
			AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(3, "パスワードが異なります。", qTtl, 30, True)
			Exit Sub
		End If
		With AppCommon.o0App
			' Sets the subscription flag to 1 and clears offline mode. The app name is then
			' rebuilt from the fetched edition and install count before aZza_RegSet runs.
			.nPrdSbs = 1 : .bOfflin = False
			.qAppNme = AppUtility.qZzc_AppNme(True, .qEdi, .nIstS)
		End With
		AppFlow.aZza_RegSet()
		AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(1, "お客様番号 " & qNbx & " でクラウド接続しました。" & vbCrLf & vbCrLf & AppFlow.z1AppNme & "を再起動してください。", qTtl, 30, True)
	End Sub

	' 使用許可：この PC を使用許可PC の空き行に設定する
	Public Sub aSky_Skv()
		Dim nErr As Integer = 0
		Dim qErr As String = ""
		Dim qTtl As String = "■ 使用許可PC ■"
		With AppCommon.o0App
			' Fetches a fresh list from the server rather than trusting qClpSkv in memory, then
			' checks whether this PC is already listed.
			If Not bSky_GetSkv(qSky_Knd(o0Sky.qUrlEvrAco, o0Sky.qUrlSkyAco) & .qNbx & ".skv", nErr, qErr) Then
				aSky_ErrMsg(nErr, qErr, qTtl)
				Exit Sub
			End If
			If bSky_Adm(.qClpSkv) Then
				AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(1, "このPC ≪" & .qMyPc & "≫ は、使用許可PCです。", qTtl, 30, True)
				Exit Sub
			End If
			' StringSplitOptions.None keeps empty lines, because a blank row is a free slot. For
			' example, "A\tm1" + CrLf + "" + CrLf + "C\tm3" gives three rows, and FindIndex
			' returns 1.
			Dim qRow As List(Of String) = .qClpSkv.Split({vbCrLf, vbLf}, StringSplitOptions.None).ToList
			Dim nRow As Integer = qRow.FindIndex(Function(q) q.Split(vbTab)(0).Trim = "")
			' A slot counts only if it is blank and its index is below nIstS. With nIstS = 2, the
			' example above (slot at index 1) is accepted, while a slot at index 2 is refused. A
			' list with no blank row at all returns -1 and is also refused.
			If nRow < 0 OrElse nRow >= .nIstS Then
				AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(3, "使用許可PCの台数（" & .nIstS & "台）に達しています。" & vbCrLf & vbCrLf & "他のPCの使用許可を解除してから、再試行してください。", qTtl, 30, True)
				Exit Sub
			End If
			If MessageBoxHelper.n_MsgBox(2, "このPC ≪" & .qMyPc & "≫ を、使用許可PCに設定しますか？", qTtl, 30, True) <> 1 Then Exit Sub
			' The new row has eight columns: PC name, MAC, four empty columns, the current time in
			' the culture's default format, and one empty column.
			qRow(nRow) = String.Join(vbTab, { .qMyPc, .qMacAdr, "", "", "", "", Now.ToString, ""})
			' Rows are always rejoined with CrLf, whatever line breaks the downloaded list used.
			Dim qClp As String = String.Join(vbCrLf, qRow)
			If Not bSky_UplSkuSkv(.qNbx, "", qClp, nErr, qErr) Then
				aSky_ErrMsg(nErr, qErr, qTtl)
				Exit Sub
			End If
			' The in-memory list is replaced only after the upload succeeds, so a failed upload
			' leaves the cache matching the server.
			.qClpSkv = qClp
			' The results of the log and the notification mail are discarded into the dummy
			' variables, so a failure of either still ends with the success message.
			AppCommon.b0Dmy = bSky_UplLog(qClp, 0, "")
			AppCommon.b0Dmy = bSky_MalSnd(.qApp & "製品の使用許可内容が、ユーザー様のPC ≪" & .qMyPc & "≫ により変更されました。", 0, "")
			AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(1, "使用許可処理できました。", qTtl, 30, True)
		End With
	End Sub

	' パスワード変更：アカウントのパスワードを書き換えてサーバーに送る
	Public Sub aSky_Skp()
		Dim nErr As Integer = 0
		Dim qErr As String = ""
		Dim qClp As String = ""
		Dim qTtl As String = "■ パスワード変更 ■"
		Dim qPwd As String = PasswordDialog.q_Pwd("新しいパスワードを入力してください。", qTtl, "", False)
		' An empty first entry is treated as cancel. An empty confirmation can therefore never
		' match.
		If qPwd = "" Then Exit Sub
		If PasswordDialog.q_Pwd("確認のため、新しいパスワードを再度入力してください。", qTtl, "", False) <> qPwd Then
			AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(3, "パスワードが一致しません。", qTtl, 30, True)
			Exit Sub
		End If
		With AppCommon.o0App
			' The current .sku is downloaded again rather than rebuilt from o0App, so fields this
			' program does not hold in memory are sent back unchanged. A stopped account is
			' refused here.
			If Not bSky_GetSku2(qSky_Knd(o0Sky.qUrlEvrAco, o0Sky.qUrlSkyAco) & .qNbx & ".sku", qClp, nErr, qErr) Then
				aSky_ErrMsg(nErr, qErr, qTtl)
				Exit Sub
			End If
			Dim q() As String = qSky_Sku(qClp)
			q(9) = qPwd
			' qSky_Sku returns exactly 12 fields, so the uploaded account is always one line of 12
			' tab-separated columns. Any further columns or lines in the old file are not kept.
			If Not bSky_UplSkuSkv(.qNbx, String.Join(vbTab, q), "", nErr, qErr) Then
				aSky_ErrMsg(nErr, qErr, qTtl)
				Exit Sub
			End If
			' The remembered password is cleared so the old one is not reused, and the registry is
			' updated afterwards by aZza_RegSet.
			.qPwd = qPwd : .qPwdMry = ""
		End With
		AppFlow.aZza_RegSet()
		AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(1, "パスワードを変更しました。", qTtl, 30, True)
	End Sub

	' 旧製品情報の入力（キャンセルは bEnt = False）
	Public Sub aSky_Sko(ByRef qNbx As String, ByRef qPwd As String, ByRef qMal As String)
		' The dialog is built in code. Rows sit 36 pixels apart, and only the second box (the
		' password) masks its input.
		Dim oTxt(2) As TextBox
		Dim qLbl() As String = {"お客様番号／製品番号", "パスワード", "メールアドレス"}
		Dim qVal() As String = {qNbx, qPwd, qMal}
		Using oFrm As New Form With {.Text = "■ 旧製品情報 ■", .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterScreen,
									 .MaximizeBox = False, .MinimizeBox = False, .ShowInTaskbar = False, .ClientSize = New Size(420, 170)}
			For i As Integer = 0 To 2
				oFrm.Controls.Add(New Label With {.Text = qLbl(i), .Location = New Point(12, 18 + i * 36), .AutoSize = True})
				oTxt(i) = New TextBox With {.Name = "TxtSko" & (i + 1), .Text = qVal(i), .Location = New Point(160, 15 + i * 36), .Width = 245, .UseSystemPasswordChar = (i = 1)}
				oFrm.Controls.Add(oTxt(i))
			Next
			Dim oOk As New Button With {.Name = "BtnOk1", .Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(230, 130)}
			Dim oCan As New Button With {.Name = "BtnCan1", .Text = "キャンセル", .DialogResult = DialogResult.Cancel, .Location = New Point(330, 130)}
			oFrm.Controls.AddRange({oOk, oCan})
			oFrm.AcceptButton = oOk : oFrm.CancelButton = oCan
			' bEnt is stored on every call, so a Cancel also resets o0SkoT.bEnt to False for the
			' caller to check.
			o0SkoT.bEnt = (oFrm.ShowDialog() = DialogResult.OK)
			If o0SkoT.bEnt Then
				' The number and mail address are trimmed; the password is taken exactly as typed.
				qNbx = oTxt(0).Text.Trim : qPwd = oTxt(1).Text : qMal = oTxt(2).Text.Trim
			End If
		End Using
	End Sub

	'@------------------------------------------------------------------------------
	'　ファイル転送（1 ファイル、サーバーにないファイルのダウンロードは何もせず True）
	'-------------------------------------------------------------------------------
	Public Function bSky_UplFilEch(ByVal nSvr As Integer, ByVal qSvrFol As String, ByVal qFolLcl As String, ByVal qFil As String,
								   Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Dim oDat() As Byte
		Try
			' The whole file is read into memory. A missing or locked file ends the call here with
			' the exception's number and message.
			oDat = IO.File.ReadAllBytes(qFolLcl & qFil)
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
		' nSky_Svr turns 0 or an out-of-range number into a real server, and bFol True first
		' creates the target folder.
		Return bSky_Upl(qSvrFol & qFil, nSky_Svr(nSvr), oDat, True, nRetErr, qRetErr)
	End Function

	Public Function bSky_DwlFilEch(ByVal nSvr As Integer, ByVal qSvrFol As String, ByVal qFolLcl As String, ByVal qFil As String,
								   Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		' A file missing on the server (FTP 550) returns True and leaves the local file untouched.
		Return bSky_Dwl(qSvrFol & qFil, nSky_Svr(nSvr), qFolLcl & qFil, nRetErr, qRetErr)
	End Function

	' 基本ログインで取得（旧製品データ等）
	Public Function bSky_DwlFilBas(ByVal qSvrFol As String, ByVal qFolLcl As String, ByVal qFil As String,
								   Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		' Passing 0 straight to bSky_Dwl, without nSky_Svr, makes bSky_Ftp use the base login from
		' o0Sky instead of a server login.
		Return bSky_Dwl(qSvrFol & qFil, 0, qFolLcl & qFil, nRetErr, qRetErr)
	End Function

	' グループファイルをこのお客様のサーバーに送る
	Public Function bSky_UplGrp(ByVal qSvrFol As String, ByVal qFolLcl As String, ByVal qFil As String,
								Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		' Server 0 is resolved inside bSky_UplFilEch to this customer's own server.
		Return bSky_UplFilEch(0, qSvrFol, qFolLcl, qFil, nRetErr, qRetErr)
	End Function

	' スカイ：データフォルダのファイルを送り、この PC の使用記録を外す
	Public Function bSky_UseUpl(ByVal qFil As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		' The server is resolved once so that the upload and the usage record go to the same
		' server.
		Dim nSvr As Integer = nSky_Svr(0)
		If Not bSky_UplFilEch(nSvr, qSky_Dat(nSvr, AppCommon.o0App.qNbx), AppUtility.qZzc_FolDat, qFil, nRetErr, qRetErr) Then Return False
		' The usage record is released only after the upload succeeds, so a failed upload leaves
		' this PC still holding the group.
		Return bSky_UseRec(2, AppCommon.o0App.qNbx, 0, nSvr, nRetErr, qRetErr)
	End Function

	' スカイ：グループ nGrp（1～）の使用を記録してから、ファイルをデータフォルダに取得する
	Public Function bSky_UseDwl(ByVal qFil As String, ByVal nGrp As Integer, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Dim nSvr As Integer = nSky_Svr(0)
		' Recording first means a group already held by another PC stops the download. A group of
		' 0 skips locking entirely.
		If nGrp > 0 AndAlso Not bSky_UseRec(1, AppCommon.o0App.qNbx, nGrp, nSvr, nRetErr, qRetErr) Then Return False
		Return bSky_DwlFilEch(nSvr, qSky_Dat(nSvr, AppCommon.o0App.qNbx), AppUtility.qZzc_FolDat, qFil, nRetErr, qRetErr)
	End Function

	'@------------------------------------------------------------------------------
	'　使用記録（排他管理）：お客様フォルダの use.txt、1 行「グループ PC MAC 日時」
	'-------------------------------------------------------------------------------
	' nKnd 1：使用開始（他の PC が同じグループを使用中なら拒否）、2：使用終了
	Public Function bSky_UseSttEnd(ByVal nKnd As Integer, ByVal qNbx As String, ByVal nGrp As Integer, ByVal nSvr As Integer, ByVal qClpSkv As String,
								   Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Return bSky_UseRec(nKnd, qNbx, nGrp, nSky_Svr(nSvr), nRetErr, qRetErr)
	End Function

	' 使用記録をすべて消す
	Public Function bSky_UseCls(ByVal qNbx As String, ByVal qClpSkv As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Dim nSvr As Integer = nSky_Svr(0)
		' Error 550 (no file to delete) also counts as success, so clearing an already empty
		' record still returns True.
		If bSky_Ftp(Net.WebRequestMethods.Ftp.DeleteFile, qSky_Dat(nSvr, qNbx) & z2FilUse, nSvr, Nothing, nRetErr, qRetErr) OrElse nRetErr = 550 Then Return True
		Return False
	End Function

	Private Function bSky_UseRec(ByVal nKnd As Integer, ByVal qNbx As String, ByVal nGrp As Integer, ByVal nSvr As Integer, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
		Dim qUrl As String = qSky_Dat(nSvr, qNbx) & z2FilUse
		Dim oDat() As Byte = Nothing
		' Reads, changes and writes back the record. A missing file (550) is treated as an empty
		' record; any other error aborts.
		If Not bSky_Ftp(Net.WebRequestMethods.Ftp.DownloadFile, qUrl, nSvr, oDat, nRetErr, qRetErr) Then
			If nRetErr <> 550 Then Return False
			oDat = {}
		End If
		Dim qOld As String = Text.Encoding.UTF8.GetString(oDat)
		Dim qNew As String = ""
		With AppCommon.o0App
			For Each qRow As String In qOld.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
				' The two extra tabs make sure q(1) and q(2) exist even for short rows.
				Dim q() As String = (qRow & vbTab & vbTab).Split(vbTab)
				' This PC's row is always dropped, whatever its group. Kind 1 then re-adds it with
				' the new group, and kind 2 simply removes it. A PC's own earlier row therefore
				' never blocks it.
				If q(1) = .qMyPc AndAlso q(2) = .qMacAdr Then Continue For                  'この PC の記録は置き換える
				' Only a row from another PC with the same group blocks a start. Example: the row
				' "2 PCA MACA …" refuses PCB when nGrp = 2, but not when nGrp = 3.
				If nKnd = 1 AndAlso q(0) = CStr(nGrp) Then
					nRetErr = -1 : qRetErr = "グループ" & nGrp & " は、PC ≪" & q(1) & "≫ で使用中です（" & q(3) & "〜）。"
					Return False
				End If
				qNew &= qRow & vbCrLf
			Next
			If nKnd = 1 Then qNew &= String.Join(vbTab, {CStr(nGrp), .qMyPc, .qMacAdr, Now.ToString("yyyy/MM/dd HH:mm:ss")}) & vbCrLf
		End With
		' When nothing changed, for example a kind 2 call from a PC with no row, the upload is
		' skipped.
		If qNew = qOld Then Return True
		Return bSky_Upl(qUrl, nSvr, Text.Encoding.UTF8.GetBytes(qNew), True, nRetErr, qRetErr)
	End Function

	'@------------------------------------------------------------------------------
	'　記録・バックアップ・伝言・メール・通信速度
	'-------------------------------------------------------------------------------
	' アクセス記録：ログフォルダの <アプリID><お客様番号>.acs に 1 行追記
	Public Function bSky_AcsUpl2(ByVal qAppId As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		With AppCommon.o0App
			' Ten tab-separated columns: time, customer number, PC, MAC, version, count,
			' subscription flag, product kind, edition and current group.
			Dim qRow As String = String.Join(vbTab, {Now.ToString("yyyy/MM/dd HH:mm:ss"), .qNbx, .qMyPc, .qMacAdr, o0Sky.qAppVer, CStr(.mCntS), CStr(.nPrdSbs), CStr(.nPrdKnd), .qEdi, CStr(.nGrpNow)}) & vbCrLf
			' AppendFile adds the line to the server file with the base login (0), so the access
			' log keeps growing and no folder is created.
			Return bSky_Ftp(Net.WebRequestMethods.Ftp.AppendFile, qSky_Knd(o0Sky.qFtpEvrLog, o0Sky.qFtpSkyLog) & qAppId & .qNbx & ".acs", 0, Text.Encoding.UTF8.GetBytes(qRow), nRetErr, qRetErr)
		End With
	End Function

	' ログ：ログフォルダに <お客様番号>_<日時>.log として送る
	Public Function bSky_UplLog(ByVal qTxt As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		With AppCommon.o0App
			' The first line is a header (time, customer, PC, MAC), followed by the caller's text.
			Dim qLog As String = String.Join(vbTab, {Now.ToString("yyyy/MM/dd HH:mm:ss"), .qNbx, .qMyPc, .qMacAdr}) & vbCrLf & qTxt
			' The file name carries a timestamp to the second, and the upload does not create the
			' log folder.
			Return bSky_Upl(qSky_Knd(o0Sky.qFtpEvrLog, o0Sky.qFtpSkyLog) & .qNbx & "_" & Now.ToString("yyyyMMddHHmmss") & ".log", 0, Text.Encoding.UTF8.GetBytes(qLog), False, nRetErr, qRetErr)
		End With
	End Function

	' クラウドバックアップ：データファイルをパスワード付き zip にしてバックアップフォルダへ送る（実行できたら b0CldBak = True）
	Public Sub aSky_Skb()
		Dim nErr As Integer = 0
		Dim qErr As String = ""
		Dim nSvr As Integer = nSky_Svr(0)
		' The name holds only the date, so each backup on the same day replaces the earlier one.
		Dim qZip As String = o0Sky.qFilHed & Now.ToString("yyyyMMdd") & ".zip"
		AppCommon.b0CldBak = False
		Do
			Try
				' The old temporary zip is removed first; File.Delete does not throw when the file
				' is absent.
				IO.File.Delete(AppCommon.o0App.qFolTmp & qZip)
				Using oZip As New Ionic.Zip.ZipFile(Text.Encoding.UTF8)
					oZip.Password = o0Sky.qPwdMdb
					' Every data file whose name starts with qFilHed is added at the archive root,
					' with no folder paths.
					oZip.AddFiles(IO.Directory.GetFiles(AppUtility.qZzc_FolDat, o0Sky.qFilHed & "*.*"), False, "")
					oZip.Save(AppCommon.o0App.qFolTmp & qZip)
				End Using
				' The customer's subfolder under the backup folder is created on upload. Only this
				' success path sets b0CldBak.
				If bSky_UplFilEch(nSvr, o0SksA(nSvr).qFtpEvrBak & AppCommon.o0App.qNbx & "/", AppCommon.o0App.qFolTmp, qZip, nErr, qErr) Then
					AppCommon.b0CldBak = True
					Exit Sub
				End If
			Catch ex As Exception
				nErr = Err.Number : qErr = ex.Message
			End Try
		Loop While MessageBoxHelper.b_ErrRetry(nErr, "クラウドバックアップエラー", qErr)
	End Sub

	' 共有伝言ファイルの日付スタンプ（yyyyMMddHHmmss）
	Public Function bSky_MesDtx(ByVal qFil As String, ByVal qNbx As String, ByRef qRetDtx As String,
								Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Dim nSvr As Integer = nSky_Svr(0)
		Dim oDat() As Byte = Nothing
		' bSky_Ftp returns MDTM results as the text bytes of LastModified, so this yields 14
		' digits in the form yyyyMMddHHmmss.
		If Not bSky_Ftp(Net.WebRequestMethods.Ftp.GetDateTimestamp, qSky_Dat(nSvr, qNbx) & qFil, nSvr, oDat, nRetErr, qRetErr) Then Return False
		qRetDtx = Text.Encoding.UTF8.GetString(oDat)
		Return True
	End Function

	' 通知メール（ご登録メールアドレスへ、Main が渡した差出人・サーバーで）
	Public Function bSky_MalSnd(ByVal qMsg As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Try
			' The server name is passed through q_UrlMap before the port is split off, so the
			' mapped value can carry its own port.
			Dim qSvr As String = AppCommon.q_UrlMap(o0Sky.qSvrSmtp)
			Dim nPrt As Integer = CInt(o0Sky.qSvrPrt)
			Dim nPos As Integer = qSvr.LastIndexOf(":"c)
			' A mapped value such as "host:587" overrides qSvrPrt with 587. A colon at position 0
			' is ignored.
			If nPos > 0 Then nPrt = CInt(qSvr.Substring(nPos + 1)) : qSvr = qSvr.Substring(0, nPos)
			' The recipient is the account mail address loaded by bSky_GetSku2. An empty or
			' malformed address throws here and returns False.
			Using oMal As New Net.Mail.MailMessage(New Net.Mail.MailAddress(o0Sky.qAdrFrom, o0Sky.qNmeFrom), New Net.Mail.MailAddress(AppCommon.o0App.qUsrMal))
				oMal.Subject = AppCommon.o0App.qApp & " ご通知"
				oMal.Body = qMsg
				oMal.SubjectEncoding = Text.Encoding.UTF8 : oMal.BodyEncoding = Text.Encoding.UTF8
				Using oSmtp As New Net.Mail.SmtpClient(qSvr, nPrt)
					oSmtp.EnableSsl = o0Sky.bSsl
					oSmtp.Credentials = New Net.NetworkCredential(o0Sky.qCreUsr, o0Sky.qCrePwd)
					oSmtp.Send(oMal)
				End Using
			End Using
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	' 通信速度確認：HTTP ルートの <アプリID>spd.dat を取得し、測った速度を表示する
	Public Sub aSky_Spd(ByVal qAppId As String)
		Dim nErr As Integer = 0
		Dim qErr As String = ""
		Dim oDat() As Byte = Nothing
		Dim qTtl As String = "■ 通信速度確認 ■"
		Cursor.Current = Cursors.WaitCursor
		' The measured time covers connection setup as well as the transfer, so small files report
		' lower speeds.
		Dim oSw As Stopwatch = Stopwatch.StartNew()
		Dim bRet As Boolean = bSky_Http(o0Sky.qUrlRot & qAppId & z2FilSpd, oDat, nErr, qErr)
		' The 1 ms floor prevents a division by zero.
		Dim dSec As Double = Math.Max(oSw.Elapsed.TotalSeconds, 0.001)
		Cursor.Current = Cursors.Default
		If bRet Then
			' Mbps is bytes × 8 ÷ seconds ÷ 1,000,000. For example, 1,250,000 bytes in 1 s shows
			' 10.00 Mbps.
			AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(1, "通信速度（ダウンロード）： " & (oDat.Length * 8 / dSec / 1000000).ToString("0.00") & " Mbps" & vbCrLf & vbCrLf &
											  "（" & oDat.Length.ToString("#,0") & " バイト ／ " & dSec.ToString("0.000") & " 秒）", qTtl, 60, True)
		Else
			aSky_ErrMsg(nErr, qErr, qTtl)
		End If
	End Sub

	'@------------------------------------------------------------------------------
	'　内部処理
	'-------------------------------------------------------------------------------
	' 製品種別でエバー／スカイのどちらかを選ぶ
	Private Function qSky_Knd(ByVal qEvr As String, ByVal qSky As String) As String
		' Only product kind 2 selects the second path; any other value, including 0, selects the
		' first.
		Return If(AppCommon.o0App.nPrdKnd = 2, qSky, qEvr)
	End Function

	' サーバー番号（0 はこのお客様のサーバー、未設定は 1：弊社テスト用サーバー）
	Public Function nSky_Svr(ByVal nSvr As Integer) As Integer
		' With nSvrNbr = 3 and UBound = 5, an argument of 0 gives 3. With nSvrNbr = 0 or 7, the
		' result is 1.
		If nSvr < 1 Then nSvr = AppCommon.o0App.nSvrNbr
		If nSvr < 1 OrElse nSvr > UBound(o0SksA) Then nSvr = 1
		Return nSvr
	End Function

	' お客様のデータフォルダ（製品種別による）
	Public Function qSky_Dat(ByVal nSvr As Integer, ByVal qNbx As String) As String
		' The trailing slash lets callers append a file name directly.
		Return qSky_Knd(o0SksA(nSvr).qFtpEvrDat, o0SksA(nSvr).qFtpSkyDat) & qNbx & "/"
	End Function

	' アカウント 1 行を項目に分ける（足りない項目は空）
	Private Function qSky_Sku(ByVal qClp As String) As String()
		' Only the first line is used. Twelve tabs are appended so the split yields at least 13
		' elements; for example, "A\tB" becomes A, B and ten empty strings before the ReDim.
		Dim q() As String = (qClp.Split({vbCr, vbLf}, StringSplitOptions.None)(0) & New String(CChar(vbTab), z2SkuS)).Split(vbTab)
		' Truncating to 12 drops the padding and any extra columns, so index 11 is the last field.
		ReDim Preserve q(z2SkuS - 1)
		Return q
	End Function

	Private Sub aSky_ErrMsg(ByVal nErr As Integer, ByVal qErr As String, ByVal qTtl As String)
		' Shows the server status code, such as 404 or 550, when nSky_Err found one, otherwise the
		' VB error number.
		AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(3, "クラウド接続で、エラー（" & nErr.ToString & "）がありました。" & vbCrLf & vbCrLf & "エラー内容： " & qErr & vbCrLf & vbCrLf &
										  "お客様番号を確認し、もし問題なければ 弊社にご連絡ください。", qTtl, 120, True)
	End Sub

	' HTTP 取得
	Private Function bSky_Http(ByVal qUrl As String, ByRef oRetDat() As Byte, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
		Try
			Using oWeb As New Net.WebClient
				' The URL is mapped through q_UrlMap, and the whole response is loaded into
				' memory.
				oRetDat = oWeb.DownloadData(AppCommon.q_UrlMap(qUrl))
			End Using
			Return True
		Catch ex As Exception
			nRetErr = nSky_Err(ex, Err.Number) : qRetErr = ex.Message
			Return False
		End Try
	End Function

	' FTP 送信（bFol：先にフォルダを作る、既にあれば何もしない）
	Private Function bSky_Upl(ByVal qUrl As String, ByVal nSvr As Integer, ByVal oDat() As Byte, ByVal bFol As Boolean, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
		' Creates only the last folder level. The result is discarded because the command fails
		' when the folder already exists.
		If bFol Then AppCommon.b0Dmy = bSky_Ftp(Net.WebRequestMethods.Ftp.MakeDirectory, qUrl.Substring(0, qUrl.LastIndexOf("/"c)), nSvr, Nothing, 0, "")
		Return bSky_Ftp(Net.WebRequestMethods.Ftp.UploadFile, qUrl, nSvr, oDat, nRetErr, qRetErr)
	End Function

	' FTP 取得（サーバーにないファイルは何もしない）
	Private Function bSky_Dwl(ByVal qUrl As String, ByVal nSvr As Integer, ByVal qPth As String, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
		Dim oDat() As Byte = Nothing
		' A 550 means the file is absent, which counts as success with nothing written; other
		' errors return False.
		If Not bSky_Ftp(Net.WebRequestMethods.Ftp.DownloadFile, qUrl, nSvr, oDat, nRetErr, qRetErr) Then Return (nRetErr = 550)
		Try
			IO.File.WriteAllBytes(qPth, oDat)
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	' FTP 1 コマンド（nSvr 0 は基本ログイン）。送る時は oDat を送り、受ける時は oDat に返す（MDTM は日時文字列）
	Private Function bSky_Ftp(ByVal qMth As String, ByVal qUrl As String, ByVal nSvr As Integer, ByRef oDat() As Byte, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
		Try
			Dim oReq As Net.FtpWebRequest = CType(Net.WebRequest.Create(AppCommon.q_UrlMap(qUrl)), Net.FtpWebRequest)
			With oReq
				.Method = qMth
				' Server numbers above 0 use that server's login; 0 uses the base login from
				' o0Sky.
				.Credentials = If(nSvr > 0, New Net.NetworkCredential(o0SksA(nSvr).qFtpLgi, o0SksA(nSvr).qFtpPwd), New Net.NetworkCredential(o0Sky.qFtpLgi, o0Sky.qFtpPwd))
				' KeepAlive False opens a new connection for every command.
				.UsePassive = True : .UseBinary = True : .KeepAlive = False : .EnableSsl = o0Sky.bSsl
				' Only upload and append send a body, so oDat may be Nothing for every other
				' method.
				If qMth = Net.WebRequestMethods.Ftp.UploadFile OrElse qMth = Net.WebRequestMethods.Ftp.AppendFile Then
					.ContentLength = oDat.Length
					Using oStm As IO.Stream = .GetRequestStream()
						oStm.Write(oDat, 0, oDat.Length)
					End Using
				End If
				Using oRes As Net.FtpWebResponse = CType(.GetResponse(), Net.FtpWebResponse), oMem As New IO.MemoryStream
					' The response is always read to the end, even for commands that return
					' nothing useful.
					oRes.GetResponseStream().CopyTo(oMem)
					' For methods other than download and timestamp, oDat comes back unchanged.
					If qMth = Net.WebRequestMethods.Ftp.DownloadFile Then oDat = oMem.ToArray()
					If qMth = Net.WebRequestMethods.Ftp.GetDateTimestamp Then oDat = Text.Encoding.UTF8.GetBytes(oRes.LastModified.ToString("yyyyMMddHHmmss"))
				End Using
			End With
			Return True
		Catch ex As Exception
			nRetErr = nSky_Err(ex, Err.Number) : qRetErr = ex.Message
			Return False
		End Try
	End Function

	' エラー番号：サーバーの応答コード（HTTP 403、FTP 550 等）、応答がなければ Err.Number
	Private Function nSky_Err(ByVal ex As Exception, ByVal nErr As Integer) As Integer
		Dim oRes As Net.WebResponse = If(TypeOf ex Is Net.WebException, CType(ex, Net.WebException).Response, Nothing)
		Dim nCod As Integer = 0
		' FTP 550 and HTTP 404 come from these enum values, which is what bSky_Dwl, bSky_UseRec
		' and bSky_UseCls compare against.
		If TypeOf oRes Is Net.FtpWebResponse Then nCod = CType(oRes, Net.FtpWebResponse).StatusCode
		If TypeOf oRes Is Net.HttpWebResponse Then nCod = CType(oRes, Net.HttpWebResponse).StatusCode
		' A timeout, DNS failure or non-web exception has no response, so the code falls back to
		' Err.Number.
		Return If(nCod > 0, nCod, nErr)
	End Function

End Module
