Option Strict Off
Option Explicit On

''' <summary>
''' 共通部品（自動更新と見積プログラムの両方にコンパイルされる一つのファイル）。
''' フレームワーク以外のものは参照しない。
''' </summary>
Module AppCommon

	'@------------------------------------------------------------------------------
	'　共通宣言（Public）
	'-------------------------------------------------------------------------------
	Public q0Msg As String = ""         'メッセージ
	Public q0Ttl As String = ""         'タイトル
	Public q0Dmy As String = ""         'ダミー
	Public n0Dmy As Integer = 0         'ダミー
	''' <summary>
	''' Receives results that nobody checks, such as those in b_Upx2, a_DelTmp and a_FolDelMak.
	''' </summary>
	Public b0Dmy As Boolean = False     'ダミー
	Public b0Evt As Boolean = False     'イベント処理可否（画面表示後 True）
	Public b0CldBak As Boolean = False  'クラウドバックアップ実行済

	''' <summary>
	''' No procedure in this module reads o0App, o0GrpA or o0Upx2; b_Upx2 takes its Upx2Str as a
	''' parameter instead.
	''' </summary>
	Public o0App As AppStr              'アプリケーション制御情報
	Public o0GrpA() As GrpStr           'アプリケーショングループ情報
	Public o0Upx2 As Upx2Str            'Upx制御情報

	'アプリケーション制御情報
	Public Structure AppStr
		Dim bLclStt As Boolean          'ローカルスタート
		Dim bOfflin As Boolean          'オフライン稼働
		Dim mCntS As Long               '利用回数
		Dim nCtg As Integer             'カテゴリー
		Dim nGrpNow As Integer          '作業グループ番号
		Dim nIstS As Integer            '自社設定件数
		Dim nLmt As Integer             '有効期限（yyyymmdd）
		Dim nMdiHei As Integer          'MDI高
		Dim nMdiLft As Integer          'MDI左位置
		Dim nMdiTop As Integer          'MDI上位置
		Dim nMdiWid As Integer          'MDI幅
		Dim nMdiWin As Integer          'MDI表示(2)／新規表示(1)
		Dim nPrdKnd As Integer          '作業種別（1 Evr、2 Sky）
		Dim nPrdSbs As Integer          '作業種別（1 有料）
		Dim nSvrNbr As Integer          'サーバー番号
		Dim nSvrS As Integer            'サーバー数
		Dim qApp As String              'アプリケーション名
		Dim qAppNme As String           'アプリケーション名称（製品名）
		Dim qCldBak As String           '前回クラウドバックアップ日付
		Dim qCldBaq As String           'クラウドバックアップ通知確認
		Dim qCldBax As String           'クラウドバックアップ通知スパン
		Dim qClpSkv As String           'クラウドサーバー情報（使用許可PC）
		Dim qCst As String              '有料サービス
		Dim qEdi As String              '編集権限（エディション）
		Dim qFilPay As String           '有料サービスファイル
		Dim qFolDatE As String          'データフォルダ（Evr）
		Dim qFolDatF As String          'データフォルダ（初期データ）
		Dim qFolDatS As String          'データフォルダ（Sky）
		Dim qFolTmp As String           '一時格納フォルダ
		Dim qFolTpl As String           'テンプレートフォルダ
		Dim qLicInf As String           '制限解除メッセージ情報
		Dim qMacAdr As String           'MACアドレス
		Dim qMesDtx As String           '弊社からのメッセージ（日付）
		Dim qMyPc As String             'PC名
		Dim qNbx As String              '作業番号（お客様番号）
		Dim qPay As String              '有料オプション
		Dim qPwd As String              'パスワード
		Dim qPwdMry As String           'パスワードメモ
		Dim qUsrMal As String           'ご利用者メールアドレス
		Dim qUsrNme As String           'ご利用者名称
		Dim qUsrReg As String           'ユーザー登録日時
	End Structure

	'アプリケーショングループ情報
	Public Structure GrpStr
		Dim nCla As Integer             '状態（0 クリア）
		Dim nFilS As Integer            'ファイル総数
		Dim qCla As String              '区分コード
		Dim qExt As String              '拡張情報
		Dim qGrp As String              'グループ名称
	End Structure

	'Upx制御情報
	Public Structure Upx2Str
		Dim qExe As String              '再起動する実行ファイル名
		Dim qFol As String              '更新用フォルダ
		Dim qNme As String              'アプリケーション名称
	End Structure

	'排他管理情報（排他ファイルの一行：グループ、PC名、日時）
	Public Structure ExcStr
		''' <summary>
		''' Field order matches the tab-separated line layout that n_Exc reads and writes.
		''' </summary>
		Dim nGrp As Integer
		Dim qPc As String
		Dim qDte As String
	End Structure

	Private Const z0RegOne As String = ".one"         '二重起動管理ファイル拡張子
	Private Const z0CfgMap As String = "UrlMap"       'アドレス置換設定（.exe.config の appSettings）

	'@------------------------------------------------------------------------------
	'　開発環境（デバッガ接続中）か
	'-------------------------------------------------------------------------------
	Public Function b_Dev() As Boolean
		' True only while a debugger is attached, not merely for a debug build.
		b_Dev = Debugger.IsAttached
	End Function

	'@------------------------------------------------------------------------------
	'　二重起動チェック（"stt" 保持開始、"end" 保持解除）
	'　　他のプロセスが保持中なら False（bMsg のとき通知）
	'-------------------------------------------------------------------------------
	Public Function b_AppOne(ByVal qKnd As String, ByVal qIda As String, ByVal qTtl As String, ByVal bMsg As Boolean) As Boolean
		' The marker file sits in the temp folder, is named from qIda, and holds only the decimal
		' process id of the current holder.
		Dim qFil As String = IO.Path.Combine(IO.Path.GetTempPath(), qIda & z0RegOne)
		Dim nPid As Integer = Process.GetCurrentProcess().Id
		Dim nOth As Integer = 0

		Try
			' Val reads leading digits only, so an empty or garbled file gives 0, which the check
			' below treats as no holder.
			If IO.File.Exists(qFil) Then nOth = CInt(Val(IO.File.ReadAllText(qFil)))
			Select Case qKnd
				Case "stt"
					' A recorded id is ignored if it is this process or no longer running, so a
					' marker left by a crash never blocks start-up; the file is then overwritten
					' with this id.
					If nOth <> 0 AndAlso nOth <> nPid AndAlso b_PrcLiv(nOth) Then
						If bMsg Then MessageBox.Show(qTtl & " は既に起動しています。", qTtl, MessageBoxButtons.OK, MessageBoxIcon.Information)
						Return False
					End If
					IO.File.WriteAllText(qFil, CStr(nPid))
				Case "end"
					' Only the process whose id is recorded removes the marker, so a refused
					' second instance cannot release the first one's hold.
					If nOth = nPid Then IO.File.Delete(qFil)
			End Select
			Return True
		Catch ex As Exception
			' Any file error makes the call return False, the same as "already running"; an
			' unknown qKnd returns True without touching the file.
			Return False
		End Try
	End Function

	Private Function b_PrcLiv(ByVal nPid As Integer) As Boolean
		Try
			' GetProcessById throws when no process has that id, which the Catch turns into False.
			Return Not Process.GetProcessById(nPid).HasExited
		Catch ex As Exception
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　フォーム非表示（True）／表示（False）
	'-------------------------------------------------------------------------------
	Public Sub a_FrmHid(ByVal oFrm As Form, ByVal bHid As Boolean)
		' Opacity 0 keeps the form created and laid out but unseen; a_FrmCtr sets it back to 1
		' after positioning.
		oFrm.Opacity = If(bHid, 0, 1)
	End Sub

	'@------------------------------------------------------------------------------
	'　フォームを中央（bPar：親フォームの中央、他：画面の中央）に置いて表示
	'-------------------------------------------------------------------------------
	Public Sub a_FrmCtr(ByVal oFrm As Form, ByVal bPar As Boolean)
		' The default area is the working area, without the taskbar, of the screen that shows the
		' form.
		Dim oRct As Rectangle = Screen.FromControl(oFrm).WorkingArea
		If bPar AndAlso oFrm.Owner IsNot Nothing Then oRct = oFrm.Owner.Bounds
		' Integer division centres the form: an area 1920 wide starting at 0 with a form 800 wide
		' gives x = 560. A form larger than the area gets a negative offset.
		oFrm.Location = New Point(oRct.Left + (oRct.Width - oFrm.Width) \ 2, oRct.Top + (oRct.Height - oFrm.Height) \ 2)
		Call a_FrmHid(oFrm, False)
	End Sub

	'@------------------------------------------------------------------------------
	'　待機（秒）：画面の更新は続ける
	'-------------------------------------------------------------------------------
	Public Sub a_Sleep(ByVal nSec As Integer)
		' Polling every 50 ms with DoEvents keeps painting and input alive, so event handlers can
		' run during the wait; nSec of 0 or less returns at once.
		Dim oEnd As Date = Now.AddSeconds(nSec)
		Do While Now < oEnd
			Application.DoEvents()
			Threading.Thread.Sleep(50)
		Loop
	End Sub

	'@------------------------------------------------------------------------------
	'　Shift／Ctrl／Alt キーの押下状態
	'-------------------------------------------------------------------------------
	Public Sub a_SftCtlAlt(ByRef bShf As Boolean, ByRef bCtl As Boolean, ByRef bAlt As Boolean)
		bShf = (Control.ModifierKeys And Keys.Shift) = Keys.Shift
		bCtl = (Control.ModifierKeys And Keys.Control) = Keys.Control
		bAlt = (Control.ModifierKeys And Keys.Alt) = Keys.Alt
	End Sub

	'@------------------------------------------------------------------------------
	'　レジストリ（1 読込、2 書込、4 値削除）
	'-------------------------------------------------------------------------------
	Public Function b_Reg(ByVal nKnd As Integer, ByVal qApp As String, ByVal qSec As String, ByVal qKey As String, ByRef qVal As String,
						  Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		' vbNullChar as the default lets a missing key be told apart from a stored empty string.
		Const qNon As String = vbNullChar
		Dim qGet As String = ""

		' An empty application name is refused before the registry is touched.
		If qApp = "" Then Return False
		Try
			Select Case nKnd
				Case 1
					qGet = GetSetting(qApp, qSec, qKey, qNon)
					' For a missing key qVal is cleared and False returned, so callers can treat
					' False as "not set".
					If qGet = qNon Then qVal = "" : Return False
					qVal = qGet
				Case 2
					SaveSetting(qApp, qSec, qKey, qVal)
				Case 4
					' Deletion is attempted only when the key reads back, so a missing key is not
					' an error.
					If GetSetting(qApp, qSec, qKey, qNon) <> qNon Then DeleteSetting(qApp, qSec, qKey)
				Case Else
					Return False
			End Select
			Return True
		Catch ex As Exception
			' Failures report the VB error number and message through the optional ByRef
			' parameters; the file and web helpers below follow the same pattern.
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　「\」区切りのパスをこの OS の区切りにそろえる（Mono は「C:\…」等の「\」を変換せず、SQLite・圧縮部品はパスをそのまま OS に渡すため）
	'-------------------------------------------------------------------------------
	Public Function q_PthOs(ByVal qPth As String) As String
		' Only backslashes are replaced; where the separator is itself a backslash the path is
		' unchanged.
		Return qPth.Replace("\"c, IO.Path.DirectorySeparatorChar)
	End Function

	'@------------------------------------------------------------------------------
	'　フォルダ作成（あれば何もしない）
	'-------------------------------------------------------------------------------
	Public Function b_FolMak(ByVal qFol As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Try
			qFol = q_PthOs(qFol)
			' CreateDirectory also creates any missing parent folders.
			If Not IO.Directory.Exists(qFol) Then IO.Directory.CreateDirectory(qFol)
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　フォルダ削除（中身ごと、なければ何もしない）
	'-------------------------------------------------------------------------------
	Public Function b_FolDel(ByVal qFol As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Try
			qFol = q_PthOs(qFol)                   '作る時（b_FolMak）・展開する時と同じ綴りで消す
			' The recursive delete removes all contents; a locked or read-only file inside makes
			' it throw and return False, possibly after part of the tree is gone.
			If IO.Directory.Exists(qFol) Then IO.Directory.Delete(qFol, True)
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　アプリケーションのフォルダ（True：末尾に区切り文字）
	'-------------------------------------------------------------------------------
	Public Function q_AppPth(ByVal bSep As Boolean) As String
		' BaseDirectory normally ends with a separator; trimming it first lets bSep alone decide
		' whether one is present.
		Dim qPth As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
		q_AppPth = If(bSep, qPth & IO.Path.DirectorySeparatorChar, qPth)
	End Function

	'@------------------------------------------------------------------------------
	'　アドレス置換（.exe.config の UrlMap「元=先;元=先」、該当なしはそのまま）
	'-------------------------------------------------------------------------------
	Public Function q_UrlMap(ByVal qUrl As String) As String
		' The setting holds pairs such as "ab=xy;cd=zw"; pairs are tried in order and the first
		' prefix match wins, compared without regard to case.
		Dim qMap As String = Configuration.ConfigurationManager.AppSettings(z0CfgMap)
		If qMap <> "" Then
			For Each qPar As String In qMap.Split(";"c)
				Dim nPos As Integer = qPar.IndexOf("="c)
				' nPos > 0 skips entries with no "=" or with an empty prefix.
				If nPos > 0 AndAlso qUrl.StartsWith(qPar.Substring(0, nPos), StringComparison.OrdinalIgnoreCase) Then
					' nPos equals the prefix length, so only the matched prefix is replaced: with
					' the pair "ab=xy", "abcd" becomes "xycd".
					Return qPar.Substring(nPos + 1) & qUrl.Substring(nPos)
				End If
			Next
		End If
		Return qUrl
	End Function

	'@------------------------------------------------------------------------------
	'　HTTP ダウンロード（ファイルへ）
	'-------------------------------------------------------------------------------
	Public Function b_WebHttpDwl(ByVal qUrl As String, ByVal qFil As String,
								 Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Try
			Using oWeb As New Net.WebClient
				' Both web helpers pass the address through q_UrlMap, so config remapping applies
				' to every download.
				oWeb.DownloadFile(q_UrlMap(qUrl), qFil)
			End Using
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　HTTP 取得（文字列）
	'-------------------------------------------------------------------------------
	Public Function b_WebHttpGet(ByVal qUrl As String, ByRef qRetTxt As String,
								 Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Try
			Using oWeb As New Net.WebClient
				' Sets UTF-8 as the encoding used to turn the response bytes into text.
				oWeb.Encoding = Text.Encoding.UTF8
				qRetTxt = oWeb.DownloadString(q_UrlMap(qUrl))
			End Using
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　更新リスト（.upx：１行目バージョン、以降ファイル名）の取得
	'　　qVer より新しければ True、nRetFilS に件数、qRetFilA(1～) にファイル名
	'-------------------------------------------------------------------------------
	Public Function b_WebUpx(ByVal qUrl As String, ByVal qVer As String, ByRef nRetFilS As Integer, ByRef qRetFilA() As String) As Boolean
		Dim qTxt As String = ""
		Dim qLin() As String

		' A failed download and a list that is not newer both return False, and the ByRef outputs
		' are then left as passed in.
		If b_WebHttpGet(qUrl, qTxt) = False Then Return False
		' CR characters are dropped and blank lines skipped, so CRLF or LF files and trailing
		' newlines give the same list.
		qLin = qTxt.Replace(vbCr, "").Split(New Char() {vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
		' Versions are compared as ordinal strings, character by character: with qVer "1.2", a
		' first line "1.3" counts as newer, while "1.2" or "1.1" does not. An empty response means
		' no update.
		If qLin.Length = 0 OrElse String.CompareOrdinal(qLin(0).Trim, qVer) <= 0 Then Return False

		' Each line after the version is a file name; the result array is 1-based with element 0
		' unset. A list holding only the version line returns True with nRetFilS = 0.
		nRetFilS = qLin.Length - 1
		ReDim qRetFilA(nRetFilS)
		For nIdx As Integer = 1 To nRetFilS
			qRetFilA(nIdx) = qLin(nIdx).Trim
		Next
		Return True
	End Function

	'@------------------------------------------------------------------------------
	'　HTTP 取得（文字列）：種別付き（nKnd 1：テキスト）
	'-------------------------------------------------------------------------------
	Public Function b_WebHttpGet(ByVal nKnd As Integer, ByVal qUrl As String, ByRef qRetTxt As String,
								 Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Return b_WebHttpGet(qUrl, qRetTxt, nRetErr, qRetErr)
	End Function

	'@------------------------------------------------------------------------------
	'　ソフト更新（更新リストが新しく、bAsk のとき同意を得たら 自動更新を起動する）
	'　　自動更新の応答（"nec" 更新要、"non" 不要）を待ち、"nec" なら "upd" を指示して True
	'-------------------------------------------------------------------------------
	Public Function b_Upx2(ByVal qUrl As String, ByVal qUpx As String, ByVal qVer As String, ByVal qMsg As String,
						   ByRef oUpx As Upx2Str, ByVal bAsk As Boolean) As Boolean
		Const qSec As String = "zzz", qKey As String = "upx"
		' The registry application name for the hand-shake is the executable name in oUpx.qExe
		' without its extension.
		Dim qIda As String = IO.Path.GetFileNameWithoutExtension(oUpx.qExe)
		Dim nFilS As Integer = 0
		Dim qFilA() As String = Nothing
		Dim qGet As String = ""

		If b_WebUpx(qUrl & qUpx, qVer, nFilS, qFilA) = False Then Return False
		If bAsk Then
			If MessageBox.Show(oUpx.qNme & " の新しいバージョンがあります。" & vbCrLf & vbCrLf & "更新しますか？" & qMsg,
							   "■ ソフト更新 ■", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then Return False
		End If
		' Clears any previous reply first, so a value left by an earlier run is not taken as the
		' updater's answer.
		b0Dmy = b_Reg(4, qIda, qSec, qKey, "")
		Try
			' Each argument is wrapped in double quotes so values with spaces stay single
			' arguments, and the list is framed by "<stt>" and "<end>"; the updater is started
			' from the application folder.
			Dim qArg As String = String.Join(" ", Array.ConvertAll({qIda, qVer, oUpx.qExe, oUpx.qNme, qUrl, qUpx}, Function(q) """" & q & """"))
			Process.Start(New ProcessStartInfo(q_AppPth(True) & "AutoUpdater.exe", "<stt> " & qArg & " <end>") With {.UseShellExecute = False})
		Catch ex As Exception
			Return False
		End Try
		' Polls the registry every 500 ms up to 120 times, about 60 seconds, pumping messages so
		' the UI stays responsive.
		For nIdx As Integer = 1 To 120                  '自動更新の応答待ち（最大60秒）
			Threading.Thread.Sleep(500)
			Application.DoEvents()
			If b_Reg(1, qIda, qSec, qKey, qGet) Then
				' On "nec" the reply "upd" is written, and the result of that write is returned;
				' True tells the caller the update goes ahead.
				If qGet = "nec" Then Return b_Reg(2, qIda, qSec, qKey, "upd")
				' "non" ends the wait early; both that and a timeout return False.
				If qGet = "non" Then Exit For
			End If
		Next
		Return False
	End Function

	'@------------------------------------------------------------------------------
	'　レジストリのセクション削除（"アプリ\セクション"、セクション省略でアプリ全体）
	'-------------------------------------------------------------------------------
	Public Function b_RegDel(ByVal qKey As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		' The key is split on backslashes: "App\Sec" removes one section, "App" alone removes the
		' whole application key, and any further parts are ignored.
		Dim qPrt() As String = qKey.Split("\"c)
		Try
			If qPrt.Length > 1 Then
				' GetAllSettings returns Nothing for a missing section, so a missing section is
				' skipped rather than raising.
				If GetAllSettings(qPrt(0), qPrt(1)) IsNot Nothing Then DeleteSetting(qPrt(0), qPrt(1))
			Else
				DeleteSetting(qPrt(0))
			End If
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　保存値の符号化／復号（nKnd 1：16進、2：Base64、鍵は別）　bOpt：呼出側は常に False
	'-------------------------------------------------------------------------------
	Public Function q_PwdEnc(ByVal nKnd As Integer, ByVal qTxt As String, ByVal bOpt As Boolean) As String
		' The UTF-8 bytes are mixed by oPwdXor, then written as uppercase hex without dashes for
		' nKnd 1, or as Base64 for any other value; Nothing is treated as empty.
		Dim oByt() As Byte = oPwdXor(nKnd, Text.Encoding.UTF8.GetBytes(If(qTxt, "")))
		If nKnd = 1 Then Return BitConverter.ToString(oByt).Replace("-", "")
		Return Convert.ToBase64String(oByt)
	End Function

	Public Function q_PwdDec(ByVal nKnd As Integer, ByVal qTxt As String, ByVal bOpt As Boolean) As String
		Dim oByt() As Byte
		Try
			If nKnd = 1 Then
				' Two hex digits make one byte, and an odd trailing character is ignored.
				ReDim oByt(Len(qTxt) \ 2 - 1)
				For nG_c As Integer = 0 To oByt.Length - 1
					oByt(nG_c) = Convert.ToByte(qTxt.Substring(nG_c * 2, 2), 16)
				Next
			Else
				oByt = Convert.FromBase64String(If(qTxt, ""))
			End If
			' Applying the same XOR again undoes it, because XOR with a byte is its own inverse;
			' malformed hex or Base64 falls into the Catch and gives empty text.
			Return Text.Encoding.UTF8.GetString(oPwdXor(nKnd, oByt))
		Catch ex As Exception
			Return ""
		End Try
	End Function

	Private Function oPwdXor(ByVal nKnd As Integer, ByVal oByt() As Byte) As Byte()
		Dim qKey As String = If(nKnd = 1, "zz421#Pwd1", "Ky2@zz421-Enc")
		For nG_c As Integer = 0 To oByt.Length - 1
			' Each byte is XORed with the key character at index mod key length, itself XORed with
			' (index × 7) And 255; at index 3 that is the key character XOR 21. The array is
			' changed in place and returned.
			oByt(nG_c) = oByt(nG_c) Xor CByte(AscW(qKey(nG_c Mod qKey.Length)) Xor ((nG_c * 7) And &HFF))
		Next
		Return oByt
	End Function

	'@------------------------------------------------------------------------------
	'　排他ファイル（一行：グループ Tab PC名 Tab 日時）　戻り値 1：正常、他：エラー番号（qRetErr）
	'　　1 取得（他PC使用中は 2、bRetExc = True、oExc に使用者）、3 終了時解放（このPCの該当グループ）、4 全クリア
	'-------------------------------------------------------------------------------
	Public Function n_Exc(ByVal nKnd As Integer, ByVal qFil As String, ByVal nGrp As Integer, ByRef oExc As ExcStr,
						  Optional ByRef bRetExc As Boolean = False, Optional ByRef qRetErr As String = "") As Integer
		' Ownership goes by machine name, so two sessions on the same PC count as the same user.
		Dim qPc As String = Environment.MachineName
		Dim oLin As New List(Of String)
		bRetExc = False
		Try
			' Kind 4 deletes the whole file, releasing every group for every PC.
			If nKnd = 4 Then
				If IO.File.Exists(qFil) Then IO.File.Delete(qFil)
				Return 1
			End If
			If IO.File.Exists(qFil) Then oLin.AddRange(IO.File.ReadAllLines(qFil))
			' Walking backwards keeps RemoveAt from shifting lines that have not been visited yet.
			For nIdx As Integer = oLin.Count - 1 To 0 Step -1
				' Two tabs are appended so short or blank lines still split into at least three
				' columns.
				Dim qCol() As String = (oLin(nIdx) & vbTab & vbTab).Split(CChar(vbTab))
				' Val of a non-numeric group column is 0, so such a line counts as group 0.
				If Val(qCol(0)) = nGrp Then
					' This PC's own lines for the group are dropped: kind 3 releases them, and
					' kind 1 adds a fresh one below.
					If qCol(1) = qPc Then
						oLin.RemoveAt(nIdx)
					ElseIf nKnd = 1 Then
						' When another PC holds the group, kind 1 returns its details before
						' anything is written, so the file stays unchanged; kind 3 keeps such
						' lines.
						oExc.nGrp = nGrp : oExc.qPc = qCol(1) : oExc.qDte = qCol(2)
						bRetExc = True
						qRetErr = "他のPC ≪" & oExc.qPc & "≫ が使用中です（" & oExc.qDte & "）。"
						Return 2
					End If
				End If
			Next
			' Kind 1 appends this PC with the current time; the whole file is rewritten even for
			' kind 3, and it is created if absent.
			If nKnd = 1 Then oLin.Add(nGrp & vbTab & qPc & vbTab & Now.ToString("yyyy/MM/dd HH:mm:ss"))
			IO.File.WriteAllLines(qFil, oLin)
			Return 1
		Catch ex As Exception
			qRetErr = ex.Message
			' Error number 1 would read as success, so it is mapped to -1.
			Return If(Err.Number = 1, -1, Err.Number)
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　ソフト実行場所チェック（取外し可能・ネットワーク・CD のドライブからは実行させない）
	'-------------------------------------------------------------------------------
	Public Function b_HddSsd(ByVal qApp As String) As Boolean
		Dim qPth As String = q_AppPth(True)
		Dim oDrv As IO.DriveInfo = Nothing
		For Each oD As IO.DriveInfo In IO.DriveInfo.GetDrives()
			Dim qRot As String = oD.RootDirectory.FullName
			' The longest matching root wins, so a volume mounted in a folder is chosen over the
			' drive that holds that folder.
			If qPth.StartsWith(qRot, StringComparison.OrdinalIgnoreCase) AndAlso (oDrv Is Nothing OrElse qRot.Length > oDrv.RootDirectory.FullName.Length) Then oDrv = oD
		Next
		' A UNC path matches no drive root and is treated as network; a path that is neither UNC
		' nor on a known drive is allowed.
		If qPth.StartsWith("\\") OrElse oDrv IsNot Nothing Then
			Select Case If(oDrv Is Nothing, IO.DriveType.Network, oDrv.DriveType)          'UNC パスはネットワーク
				Case IO.DriveType.Removable, IO.DriveType.Network, IO.DriveType.CDRom
					MessageBox.Show(qApp & " は、USBメモリー・ネットワーク・CD 等からは実行できません。" & vbCrLf & vbCrLf &
									"ハードディスク（HDD／SSD）にインストールして、実行してください。" & vbCrLf & "（実行場所：" & qPth & "）",
									"■ ソフト実行場所 ■", MessageBoxButtons.OK, MessageBoxIcon.Warning)
					Return False
			End Select
		End If
		Return True
	End Function

	'@------------------------------------------------------------------------------
	'　このPCの MACアドレス（稼働中の最初のネットワークアダプター）
	'-------------------------------------------------------------------------------
	Public Function q_MacAdr() As String
		' Adapters are checked in the order the system lists them; the first that is up, not
		' loopback and has an address wins. PhysicalAddress.ToString gives hex digits without
		' separators, and no match gives empty text.
		For Each oNic As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
			Dim qAdr As String = oNic.GetPhysicalAddress().ToString()
			If oNic.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Loopback AndAlso
			   oNic.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up AndAlso qAdr <> "" Then Return qAdr
		Next
		Return ""
	End Function

	'@------------------------------------------------------------------------------
	'　郵便番号辞書の更新（qUrl & qFil の更新リストがフォルダ内の写しより新しければ
	'　　記載ファイルを qFol にダウンロードし、リストを写す）　戻り値 21：更新した、0：更新なし、-1：エラー
	'-------------------------------------------------------------------------------
	Public Function n_ZipAdrUpd(ByVal qUrl As String, ByVal qFil As String, ByVal qFol As String,
								Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Integer
		Dim qVer As String = ""
		Dim qTxt As String = ""
		Dim nFilS As Integer = 0
		Dim qFilA() As String = Nothing
		Try
			' The version comes from the local copy of the list; if the copy is missing or
			' unreadable, qVer keeps its initial value and the error is ignored.
			If IO.File.Exists(qFol & qFil) Then qVer = IO.File.ReadAllLines(qFol & qFil)(0).Trim
		Catch ex As Exception
		End Try
		' A list that is not newer and a failed list download both return 0, so a network failure
		' here is not reported as -1.
		If b_WebUpx(qUrl & qFil, qVer, nFilS, qFilA) = False Then Return 0
		For nIdx As Integer = 1 To nFilS
			' Names are appended directly, so qFol must end with a separator and qUrl with a
			' slash. The loop stops at the first failed download, and files already fetched stay.
			If b_WebHttpDwl(qUrl & qFilA(nIdx), qFol & qFilA(nIdx), nRetErr, qRetErr) = False Then Return -1
		Next
		' The list is copied last, so after a partial failure the stored version stays old and the
		' next call fetches the whole set again.
		If b_WebHttpDwl(qUrl & qFil, qFol & qFil, nRetErr, qRetErr) = False Then Return -1
		Return 21
	End Function

	'@------------------------------------------------------------------------------
	'　フォルダ選択ダイアログ（キャンセルは ""）　bNew：新規フォルダ作成ボタン
	'-------------------------------------------------------------------------------
	Public Function q_FolRef(ByVal qMsg As String, ByVal qDef As String, ByVal bNew As Boolean) As String
		Using oDlg As New FolderBrowserDialog
			oDlg.Description = qMsg
			oDlg.SelectedPath = qDef
			oDlg.ShowNewFolderButton = bNew
			' Cancel or close returns empty text.
			If oDlg.ShowDialog() = DialogResult.OK Then Return oDlg.SelectedPath
		End Using
		Return ""
	End Function

	'@------------------------------------------------------------------------------
	'　ファイルの存在（bRetExi）　戻り値：確認できたか
	'-------------------------------------------------------------------------------
	Public Function b_Dir1(ByVal qPth As String, ByRef bRetExi As Boolean, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Try
			' File.Exists returns False instead of throwing for an invalid path, so bRetExi =
			' False can also mean a bad path.
			bRetExi = IO.File.Exists(qPth)
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　ワイルドカード（フォルダ＋名前）に合うファイルの数（nRetCnt）　戻り値：確認できたか
	'-------------------------------------------------------------------------------
	Public Function b_Dir2(ByVal qPth As String, ByRef nRetCnt As Integer, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		nRetCnt = 0
		Try
			Dim qFol As String = IO.Path.GetDirectoryName(qPth)
			' The name part may hold wildcards; a missing folder gives a count of 0 and still
			' returns True.
			If IO.Directory.Exists(qFol) Then nRetCnt = IO.Directory.GetFiles(qFol, IO.Path.GetFileName(qPth)).Length
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　ファイルコピー（bOvr：上書き）
	'-------------------------------------------------------------------------------
	Public Function b_FilCpy(ByVal bOvr As Boolean, ByVal qFrm As String, ByVal qToo As String,
							 Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Try
			' Without bOvr, an existing target makes Copy throw, so False is returned.
			IO.File.Copy(qFrm, qToo, bOvr)
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　ワイルドカードに合うファイルをフォルダからフォルダへコピー（bOvr：上書き）
	'-------------------------------------------------------------------------------
	Public Function b_FilCpyWil(ByVal bOvr As Boolean, ByVal qFolFrm As String, ByVal qWil As String, ByVal qFolToo As String,
								Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Try
			' The first failed copy stops the loop, and files already copied remain.
			For Each qFil As String In IO.Directory.GetFiles(qFolFrm, qWil)
				IO.File.Copy(qFil, q_AddYen(qFolToo) & IO.Path.GetFileName(qFil), bOvr)
			Next
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　ファイル移動（移動先があれば置き換える）
	'-------------------------------------------------------------------------------
	Public Function b_FilMve(ByVal qFrm As String, ByVal qToo As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Try
			' File.Move does not overwrite, so the target is deleted first; if the move then
			' fails, the old target is already gone.
			If IO.File.Exists(qToo) Then IO.File.Delete(qToo)
			IO.File.Move(qFrm, qToo)
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　一時フォルダの削除（中身ごと、エラーは無視）
	'-------------------------------------------------------------------------------
	Public Sub a_DelTmp(ByVal qFol As String)
		' The result goes to b0Dmy, so errors are not reported.
		b0Dmy = b_FolDel(qFol)
	End Sub

	'@------------------------------------------------------------------------------
	'　フォルダを削除して作り直す（空のフォルダにする）
	'-------------------------------------------------------------------------------
	Public Sub a_FolDelMak(ByVal qFol As String)
		' The folder is recreated only if the delete succeeded, so a locked folder is left as it
		' was.
		If b_FolDel(qFol) Then b0Dmy = b_FolMak(qFol)
	End Sub

	'@------------------------------------------------------------------------------
	'　ツールチップ（表示までの時間、表示時間：ミリ秒）
	'-------------------------------------------------------------------------------
	Public Sub a_TolTip(ByVal oCtl As Control, ByVal qTxt As String, ByVal nDly As Integer, ByVal nDsp As Integer)
		' Each call creates a new ToolTip; both times are in milliseconds.
		Dim oTip As New ToolTip With {.InitialDelay = nDly, .AutoPopDelay = nDsp}
		oTip.SetToolTip(oCtl, qTxt)
	End Sub

	'@------------------------------------------------------------------------------
	'　隠しコントロールの表示（Shift＋Ctrl＋Alt を押しながらのクリック）
	'-------------------------------------------------------------------------------
	Public Sub a_HidPrc(ByVal oCtl As Control)
		Dim bShf, bCtl, bAlt As Boolean
		Call a_SftCtlAlt(bShf, bCtl, bAlt)
		' All three keys must be held at the moment of the call.
		If bShf AndAlso bCtl AndAlso bAlt Then oCtl.Visible = True
	End Sub

	'@------------------------------------------------------------------------------
	'　有効期限（yyyymmdd）が nDay 日以内なら知らせる
	'-------------------------------------------------------------------------------
	Public Sub a_LmtDsp(ByVal nLmt As Integer, ByVal nDay As Integer)
		Dim oLmt As Date
		' An nLmt that is not a valid yyyymmdd date ends the call quietly.
		If Not Date.TryParseExact(CStr(nLmt), "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, oLmt) Then Exit Sub
		' Both dates are at midnight, so TotalDays is whole; a past date gives a negative count
		' and no message, and nDay 0 warns only on the day itself.
		Dim nRst As Integer = CInt((oLmt - Today).TotalDays)
		If nRst >= 0 AndAlso nRst <= nDay Then
			MessageBox.Show("有効期限（" & q_Dte(nLmt, False, 11) & "）まで、あと " & nRst & " 日です。" & vbCrLf & vbCrLf &
							"期限が過ぎると ご利用できなくなりますので、ご確認ください。", "■ 有効期限 ■", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
	End Sub

	'@------------------------------------------------------------------------------
	'　画面の大きさ（nKnd 1：作業領域、他：画面全体）
	'-------------------------------------------------------------------------------
	Public Sub a_ScreenSiz(ByVal nKnd As Integer, ByRef nRetWid As Integer, ByRef nRetHei As Integer)
		' Uses the primary screen only.
		Dim oRct As Rectangle = If(nKnd = 1, Screen.PrimaryScreen.WorkingArea, Screen.PrimaryScreen.Bounds)
		nRetWid = oRct.Width : nRetHei = oRct.Height
	End Sub

	'@------------------------------------------------------------------------------
	'　クリップテキストを行の配列へ（1～nRetRowS、末尾の改行は行にしない）
	'-------------------------------------------------------------------------------
	Public Sub a_ClpAryRow(ByVal qClp As String, ByRef nRetRowS As Integer, ByRef qRetRowA() As String)
		Dim qRow() As String = If(qClp, "").Replace(vbCr, "").Split(CChar(vbLf))
		' A trailing newline leaves an empty last element that is not counted: "a\nb\n" gives 2
		' rows, and empty input gives 0.
		nRetRowS = If(qRow(qRow.Length - 1) = "", qRow.Length - 1, qRow.Length)
		ReDim qRetRowA(nRetRowS)
		' Rows are stored from index 1, with element 0 unset.
		Array.Copy(qRow, 0, qRetRowA, 1, nRetRowS)
	End Sub

	'@------------------------------------------------------------------------------
	'　一行のクリップテキストを列の配列へ（1～nRetColS、空行は -1）
	'-------------------------------------------------------------------------------
	Public Sub a_ClpAryCol(ByVal qRow As String, ByRef nRetColS As Integer, ByRef qRetColA() As String)
		' An empty row returns -1 rather than one empty column; "x<Tab>y" gives 2.
		If qRow = "" Then nRetColS = -1 : ReDim qRetColA(0) : Exit Sub
		Dim qCol() As String = qRow.Split(CChar(vbTab))
		nRetColS = qCol.Length
		ReDim qRetColA(nRetColS)
		Array.Copy(qCol, 0, qRetColA, 1, nRetColS)
	End Sub

	'@------------------------------------------------------------------------------
	'　文字列を数値へ（数値でなければ 0）
	'-------------------------------------------------------------------------------
	Public Function n_Cchg(ByVal qTxt As String) As Integer
		Try
			' Val reads the leading number and stops at the first other character, and Fix drops
			' the fraction toward zero: "12.7kg" gives 12, "-3.9" gives -3, "abc" gives 0.
			' Out-of-range values reach the Catch and give 0.
			Return CInt(Fix(Val(qTxt)))
		Catch ex As Exception
			Return 0
		End Try
	End Function

	Public Function m_Cchg(ByVal qTxt As String) As Long
		Try
			' Same as n_Cchg but with the Long range.
			Return CLng(Fix(Val(qTxt)))
		Catch ex As Exception
			Return 0
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　パスの末尾に区切り文字を付ける
	'-------------------------------------------------------------------------------
	Public Function q_AddYen(ByVal qPth As String) As String
		' Either separator counts as already present.
		If qPth.EndsWith("\") OrElse qPth.EndsWith("/") Then Return qPth
		Return qPth & IO.Path.DirectorySeparatorChar
	End Function

	'@------------------------------------------------------------------------------
	'　日付文字列（nDte -1：今日、yyyymmdd：その日、0：""）nFmt 11："yyyy/MM/dd"、他："yyyyMMdd"　bWek：曜日付き
	'-------------------------------------------------------------------------------
	Public Function q_Dte(ByVal nDte As Integer, ByVal bWek As Boolean, ByVal nFmt As Integer) As String
		Dim oDte As Date = Today
		' -1 means today; any other value must be a valid yyyymmdd date or the result is empty, so
		' 0 gives empty text.
		If nDte <> -1 AndAlso Not Date.TryParseExact(CStr(nDte), "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, oDte) Then Return ""
		' The weekday is the abbreviated day name of the current culture, in parentheses.
		Return oDte.ToString(If(nFmt = 11, "yyyy/MM/dd", "yyyyMMdd")) & If(bWek, oDte.ToString("(ddd)"), "")
	End Function

	'@------------------------------------------------------------------------------
	'　時刻文字列 "HH:mm:ss"（nTme -1：現在、hhmmss：その時刻）
	'-------------------------------------------------------------------------------
	Public Function q_Tme(ByVal nTme As Integer) As String
		If nTme = -1 Then Return Now.ToString("HH:mm:ss")
		' The number is padded to six digits and split by colons, so 93005 gives "09:30:05";
		' values are not range-checked.
		Return Format(nTme, "00\:00\:00")
	End Function

	'@------------------------------------------------------------------------------
	'　日付・時刻の数値（"now"：現在、他：その日時の文字列）yyyymmdd／hhmmss
	'-------------------------------------------------------------------------------
	Public Function n_Dte(ByVal qDte As String) As Integer
		' CDate parses with the current culture and throws on text it cannot read; there is no
		' Catch here.
		Return CInt(If(qDte = "now", Now, CDate(qDte)).ToString("yyyyMMdd"))
	End Function

	Public Function n_Tme(ByVal qTme As String) As Integer
		Return CInt(If(qTme = "now", Now, CDate(qTme)).ToString("HHmmss"))
	End Function

	'@------------------------------------------------------------------------------
	'　左／右から n 文字（nKnd 0：文字単位）
	'-------------------------------------------------------------------------------
	Public Function q_StrLft(ByVal qTxt As String, ByVal nLen As Integer, ByVal nKnd As Integer) As String
		' Left and Right clip nLen to the string length and treat Nothing as empty.
		Return Left(qTxt, nLen)
	End Function

	Public Function q_StrRit(ByVal qTxt As String, ByVal nLen As Integer, ByVal nKnd As Integer) As String
		Return Right(qTxt, nLen)
	End Function

	'@------------------------------------------------------------------------------
	'　数値の書式（bCma：桁区切り、bZer：ゼロも表示、nKta：整数部桁数、nDec：小数桁数）
	'-------------------------------------------------------------------------------
	Public Function q_NumFmt(ByVal bCma As Boolean, ByVal bZer As Boolean, ByVal nKta As Integer, ByVal nDec As Integer, ByVal jVal As Decimal) As String
		' Zero gives empty text unless bZer is set.
		If jVal = 0 AndAlso Not bZer Then Return ""
		' nDec of 0 adds no decimal part. For example 1234.5 with bCma and nDec 2 gives
		' "1,234.50", and without bCma "1234.50"; separators follow the current culture.
		Return jVal.ToString(If(bCma, "#,##0", "0") & If(nDec > 0, "." & New String("0"c, nDec), ""))
	End Function

End Module
