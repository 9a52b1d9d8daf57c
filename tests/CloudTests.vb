Imports Xunit
Imports App.Shortcuts

' クラウド：起動画面の有料版の流れと、クラウド部品のエラー処理
Public Class CloudTests
	''' <summary>
	''' Set anew by each Run and read by the test after it returns, so every file check looks at the
	''' program folder and server copy of the latest scenario.
	''' </summary>
	Private qPrg, qRoot As String
	''' <summary>
	''' Customer number that Paid writes, and also the folder and file name under the cloud tree of
	''' the server copy, which is why the tests build paths from it.
	''' </summary>
	Private Const z2Nbx As String = "E0001"
	''' <summary>
	''' Path inside the server copy that holds the dat/, bak/, log/ and aco/ folders the tests
	''' inspect.
	''' </summary>
	Private Const z2Cld As String = "ftp/public_html/mib8/evr/"

	' 代替サーバー（sample root の写し）を起動し、新しいプログラムフォルダでシナリオを動かす
	Private Function Run(ByVal qScn As String, Optional ByVal aSet As Action = Nothing) As String()
		' Each run gets a fresh program folder and a fresh copy of the server root, so files one
		' scenario writes, such as use.txt or backups, cannot leak into the next.
		qPrg = NewPrg()
		qRoot = NewDir()
		Dim qSrc As String = IO.Path.GetFullPath(StubDir & "VendorServer/root/")
		For Each q As String In IO.Directory.GetFiles(qSrc, "*", IO.SearchOption.AllDirectories)
			Dim qTo As String = qRoot & q.Substring(qSrc.Length)
			IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(qTo))
			IO.File.Copy(q, qTo)
		Next
		' The child process has its own copy of this class with qRoot unset, so it learns the
		' server root from this file through Root.
		IO.File.WriteAllText(qPrg & "root.txt", qRoot)
		' aSet runs after the copy and before the server starts, so it can change server files
		' first, as CloudFail does.
		If aSet IsNot Nothing Then aSet()
		Dim oSvr As Process = StartServer(qRoot)
		Try
			Return RunApp(qPrg, "CloudTests." & qScn, 90)
		Finally
			' The server is killed even when RunApp throws, so a failed scenario leaves no server
			' running for the next one.
			oSvr.Kill()
		End Try
	End Function

	''' <summary>
	''' Counts lines that contain qTxt anywhere, whereas Assert.Contains on the log array needs one
	''' whole line to match exactly.
	''' </summary>
	Private Shared Function CountOf(ByVal qLog() As String, ByVal qTxt As String) As Integer
		Return qLog.Count(Function(q) q.Contains(qTxt))
	End Function

	'--- 子プロセス側 ---
	' 有料版のインストール（AppFlow.aZza_RegSet と同じ符号化）
	Private Shared Sub Paid(ByVal nKnd As Integer, ByVal nLmt As Integer)
		' Runs in the child when Driver invokes the scenario method, which happens before
		' AppFlow.Main, so the application starts with these five settings already saved.
		For Each q() As String In {({"sbs", "1"}), ({"knd", CStr(nKnd)}), ({"nbx", z2Nbx}), ({"lmt", CStr(nLmt)}), ({"edi", "hyp"})}
			SaveSetting("mib8", "app", q(0), App.Shortcuts.AppCommon.q_PwdEnc(2, q(1), False))
		Next
	End Sub

	Private Shared Function Lmt(ByVal nDay As Integer) As Integer
		' Lmt(0) is today and Lmt(-1) yesterday as an eight-digit yyyyMMdd number, so a later date
		' is always the larger integer.
		Return CInt(Today.AddDays(nDay).ToString("yyyyMMdd"))
	End Function

	' メッセージ（本文に qTxt を含む MessageBoxHelper）のボタンを押す
	Private Shared Function Ans(ByVal qTxt As String, ByVal qBtn As String) As Func(Of Boolean)
		' The step succeeds only when the latest visible MessageBoxHelper shows qTxt in LblMsg1;
		' otherwise it returns False and Driver retries next tick, so a message with other text
		' stalls the scenario rather than being answered.
		Dim oAct As Func(Of Boolean) = Press("MessageBoxHelper", qBtn)
		Return Function()
				   Dim f As Form = FindForm("MessageBoxHelper")
				   Return f IsNot Nothing AndAlso Ctl(f, "LblMsg1").Text.Contains(qTxt) AndAlso oAct()
			   End Function
	End Function

	Private Shared Function Typ(ByVal qTxt As String, ByVal qBtn As String, ByVal qVal As String) As Func(Of Boolean)
		' The text is set and the button clicked in one posted action, so the click always sees
		' the new value.
		Return Act("LaunchForm", Sub(f)
									 Ctl(f, qTxt).Text = qVal
									 Click(f, qBtn)
								 End Sub)
	End Function

	' 起動画面のタブ（無料・有料・稼働）の表示を記録する
	Private Shared Function Tabs() As Func(Of Boolean)
		Return Act("LaunchForm", Sub(f)
									 ' CObj makes TabVisible late bound because Ctl returns only a
									 ' Control; "tabs False True False" means only the second tab
									 ' shows.
									 Log("tabs " & String.Join(" ", From n In {1, 2, 3} Select CObj(Ctl(f, "C1DockingTabPage" & n)).TabVisible))
								 End Sub)
	End Function

	Private Shared Sub Xdo(ByVal qArg As String)
		' Waits for xdotool to exit, so the input has been sent before the step returns.
		Process.Start(New ProcessStartInfo("xdotool", qArg) With {.UseShellExecute = False}).WaitForExit()
	End Sub

	' 隠し開発パネル：Shift+Ctrl+Alt を押したまま著作権画像をクリックする（X の入力として）
	Private Shared Function DevPanel() As Func(Of Boolean)()
		' Four steps: hold the three modifiers with the pointer over the picture, click once this
		' process sees them held, release them, and log whether GrpDev1 became visible.
		Return {Act("LaunchForm", Sub(f)
									  ' PointToScreen because xdotool moves the pointer in screen
									  ' coordinates; the point is 40,20 from the picture's
									  ' top-left corner.
									  Dim o As Point = Ctl(f, "CopyrightPicture").PointToScreen(New Point(40, 20))
									  Xdo("mousemove " & o.X & " " & o.Y & " keydown shift ctrl alt")
								  End Sub),
				Function()
					' Returns False until the keydown has arrived and exactly these three
					' modifiers are held; Driver retries each tick, so the click is sent only once
					' the state is right.
					If Control.ModifierKeys <> (Keys.Shift Or Keys.Control Or Keys.Alt) Then Return False
					Xdo("click 1")
					Return True
				End Function,
				Function()
					Xdo("keyup shift ctrl alt")
					Return True
				End Function,
				Act("LaunchForm", Sub(f) Log("dev " & Ctl(f, "GrpDev1").Visible))}
	End Function

	' ローカルスタート（ハイパ）
	Private Shared Function LclStt() As Func(Of Boolean)()
		' The hyper-edition question is answered Yes straight after BtnSttL.
		Return DevPanel().Concat({Press("LaunchForm", "BtnSttL"), Ans("ハイパエディションですか", "BtnYes1")}).ToArray()
	End Function

	Private Shared Function Root() As String
		' Shared and called in the child, so the path comes from the root.txt Run wrote into the
		' program folder.
		Return IO.File.ReadAllText(App.Shortcuts.AppCommon.q_AppPth(True) & "root.txt")
	End Function

	'--- 有料版変更・クラウド接続はライセンスサーバーに拒否され、何も切り替わらない ---
	Public Shared Function PayRefused() As List(Of Func(Of Boolean))
		' Both purchases (E and S numbers) and the dev panel's cloud connection with the number
		' typed into InputDialog must each end in the 403 message, three in all.
		Dim o As List(Of Func(Of Boolean)) = Steps(Typ("TxtBuyE", "BtnPayE", "E0001"), Ans("クラウド接続で、エラー（403）", "BtnOk1"),
												   Typ("TxtBuyS", "BtnPayS", "S0001"), Ans("クラウド接続で、エラー（403）", "BtnOk1"))
		o.AddRange(DevPanel())
		' Tabs runs after the refusals; the test expects the free tab alone, showing that nothing
		' switched.
		o.AddRange({Press("LaunchForm", "BtnCldE"), Act("InputDialog", Sub(f)
																  Ctl(f, "TxtInp1").Text = "E0001"
																  Click(f, "BtnOk1")
															  End Sub),
					Ans("クラウド接続で、エラー（403）", "BtnOk1"), Tabs(), Press("LaunchForm", "BtnEnd1")})
		Return o
	End Function

	Public Shared Function AttRefused() As List(Of Func(Of Boolean))
		' Already paid, so Tabs before and after the refused attach must both log the paid tab
		' alone, two lines in all.
		Paid(1, Lmt(30))
		Return Steps(Tabs(), Typ("CustomerNoBox", "BtnAtt1", z2Nbx), Ans("クラウド接続で、エラー（403）", "BtnOk1"),
					 Tabs(), Press("LaunchForm", "BtnEnd1"))
	End Function

	<Fact>
	Public Sub PaySwitchAndCloudConnect_RefusedNothingSwitched()
		Dim qLog() As String = Run("PayRefused")
		Assert.True(CountOf(qLog, "msg クラウド接続で、エラー（403）") = 3, String.Join(vbLf, qLog))
		Assert.Contains("tabs True False False", qLog)
		' sbs is the first setting a paid install writes (see Paid); the test expects it empty, so
		' the refused purchases saved nothing.
		Assert.Equal("", Reg(qPrg, "app", "sbs"))
		qLog = Run("AttRefused")
		Assert.True(CountOf(qLog, "msg クラウド接続で、エラー（403）") = 1, String.Join(vbLf, qLog))
		Assert.Equal(2, CountOf(qLog, "tabs False True False"))
	End Sub

	'--- 有料版の起動画面、直接稼働の有効期限、オフライン稼働（エバー・スカイ） ---
	' 直接稼働（BtnStt1）は接続成功後の稼働タブにある：ライセンスサーバーは常に拒否するため、ボタンの処理を直接押す
	Public Shared Function EvrExpired() As List(Of Func(Of Boolean))
		' The limit was yesterday, so the direct start is refused as expired while the offline
		' start still opens MainForm; the test also expects no dat folder for the customer on the
		' server.
		Paid(1, Lmt(-1))
		Return Steps(Tabs(), Press("LaunchForm", "BtnStt1"), Ans("有効期限が過ぎています", "BtnOk1"),
					 Press("LaunchForm", "BtnOfl1"), Ans("オフライン稼働しますか", "BtnOk1"),
					 Press("MessageBoxHelper", "BtnOk1"), Act("MainForm", Sub(f) f.Close()))
	End Function

	Public Shared Function SkyOffline() As List(Of Func(Of Boolean))
		' Product kind 2 with a valid limit; the first offline attempt is refused, then the data
		' folder is filled and mib8x001.mdb renamed before BtnOfl1 is pressed again.
		Paid(2, Lmt(30))
		Return Steps(Press("LaunchForm", "BtnOfl1"), Ans("オフライン稼働しますか", "BtnOk1"), Ans("オフライン処理できません", "BtnOk1"),
					 Act("LaunchForm", Sub(f)
										   Dim q As String = App.Shortcuts.AppCommon.o0App.qFolDatS
										   AppUtility.bZzc_DatFill(q)
										   IO.File.Move(q & "mib8x001.mdb", q & "mib8x001.mdx")
										   Click(f, "BtnOfl1")
									   End Sub),
					 Ans("オフライン稼働しますか", "BtnOk1"), Press("MessageBoxHelper", "BtnOk1"),
					 Act("MainForm", Sub(f)
										 Dim q As String = App.Shortcuts.AppCommon.o0App.qFolDatS
										 ' The test expects "mdb True False": once MainForm is
										 ' open the .mdb exists and the .mdx does not.
										 Log("mdb " & IO.File.Exists(q & "mib8x001.mdb") & " " & IO.File.Exists(q & "mib8x001.mdx"))
										 f.Close()
									 End Sub))
	End Function

	<Fact>
	Public Sub PaidInstall_ExpiryAndOfflineStart()
		Dim qLog() As String = Run("EvrExpired")
		Assert.True(qLog.Contains("tabs False True False"), String.Join(vbLf, qLog))
		Assert.Equal(1, CountOf(qLog, "msg 有効期限が過ぎています"))
		Assert.Equal(1, CountOf(qLog, "form MainForm"))
		Assert.False(IO.Directory.Exists(qRoot & z2Cld & "dat/" & z2Nbx))
		qLog = Run("SkyOffline")
		Assert.True(CountOf(qLog, "msg 前回使用した必要ファイルがないか") = 1, String.Join(vbLf, qLog))
		Assert.Contains("mdb True False", qLog)
	End Sub

	'--- 弊社ページ（確認してから開く）・フォルダ・ヘルプ ---
	Public Shared Function Pages() As List(Of Func(Of Boolean))
		Dim o As New List(Of Func(Of Boolean))
		' Each page button must ask first; a second BtnSitW is cancelled and must open nothing,
		' while BtnFol1 and BtnHlp1 open without asking.
		For Each q As String In {"BtnSitW", "BtnSitM", "BtnSec1", "BtnSpc1", "BtnBuy1", "BtnQue1"}
			o.Add(Press("LaunchForm", q))
			o.Add(Ans("ブラウザを起動して", "BtnOk1"))
		Next
		o.AddRange({Press("LaunchForm", "BtnSitW"), Ans("ブラウザを起動して", "BtnCan1"),
					Press("LaunchForm", "BtnFol1"), Press("LaunchForm", "BtnHlp1"), Press("LaunchForm", "BtnEnd1")})
		Return o
	End Function

	Public Shared Function PaidPages() As List(Of Func(Of Boolean))
		' Paid install: ExtendLicenseButton must open the buy page, and BtnQue1 must open
		' qfrm/SslUsr.html instead of the free version's SslBfr.html.
		Paid(1, Lmt(30))
		Return Steps(Press("LaunchForm", "ExtendLicenseButton"), Ans("ブラウザを起動して", "BtnOk1"),
					 Press("LaunchForm", "BtnQue1"), Ans("ブラウザを起動して", "BtnOk1"), Press("LaunchForm", "BtnEnd1"))
	End Function

	<Fact>
	Public Sub PageButtons_AskThenOpenMappedPages()
		' PortA(0) is the HTTP port, also used for the cloud URL further down; PortA(1) is the FTP
		' port.
		Dim qSit As String = "http://127.0.0.1:" & PortA(0) & "/site/"
		Run("Pages")
		' Eight targets in press order: six pages for the confirmed buttons, the program folder
		' for BtnFol1 and the help page in mib8.chm for BtnHlp1; the cancelled press adds none.
		Dim qExp() As String = {qSit, qSit & "mib8/", qSit & "bas/BasSec.html", qSit & "mib8/MibSpc.html", qSit & "mib8/MibBuy.html",
								qSit & "qfrm/SslBfr.html", qPrg, "ms-its:" & qPrg & "mib8.chm::/fst0.htm"}
		' Polls until xdg.log holds eight lines before comparing, so a late write does not break
		' the comparison.
		Assert.True(WaitFor(Function() IO.File.Exists(qPrg & "xdg.log") AndAlso IO.File.ReadAllLines(qPrg & "xdg.log").Length >= 8, 10))
		Assert.Equal(qExp, IO.File.ReadAllLines(qPrg & "xdg.log"))
		Run("PaidPages")
		' Run made a new program folder, so this xdg.log starts empty and must hold exactly the
		' two paid targets.
		Assert.True(WaitFor(Function() IO.File.Exists(qPrg & "xdg.log") AndAlso IO.File.ReadAllLines(qPrg & "xdg.log").Length >= 2, 10))
		Assert.Equal({qSit & "mib8/MibBuy.html", qSit & "qfrm/SslUsr.html"}, IO.File.ReadAllLines(qPrg & "xdg.log"))
	End Sub

	'--- 通信速度確認、隠し開発パネルのローカルスタート ---
	Public Shared Function SpeedDev() As List(Of Func(Of Boolean))
		' The speed result is recognised by "Mbps" alone before LclStt starts the dev panel.
		Dim o As List(Of Func(Of Boolean)) = Steps(Press("LaunchForm", "BtnSpd1"), Ans("Mbps", "BtnOk1"))
		o.AddRange(LclStt())
		o.Add(Act("MainMenuForm", Sub(f) f.Close()))
		Return o
	End Function

	<Fact>
	Public Sub SpeedCheckAndDevPanelLocalStart()
		Dim qLog() As String = Run("SpeedDev")
		' The message must give the size of mib8spd.dat with thousands separators; 1234567 bytes,
		' for example, reads "1,234,567".
		Dim nLen As Long = New IO.FileInfo(qRoot & "www/cloud/mib8/mib8spd.dat").Length
		Assert.True(CountOf(qLog, "Mbps  （" & nLen.ToString("#,0") & " バイト") = 1, String.Join(vbLf, qLog))
		Assert.Contains("dev True", qLog)
		Assert.Equal(1, CountOf(qLog, "form MainMenuForm"))
	End Sub

	'--- ローカルスタート（エバー）のクラウド処理：使用開始・終了、バックアップ、アクセス記録 ---
	Public Shared Function CloudRun() As List(Of Func(Of Boolean))
		Paid(1, Lmt(30))
		' Copies LclStt's array into a new list so that more steps can be appended.
		Dim o As New List(Of Func(Of Boolean))(LclStt())
		o.AddRange({Press("MainMenuForm", "BtnStt1"), Press("MessageBoxHelper", "BtnOk1"),
					Act("MainForm", Sub(f)
										' Logs the first tab-separated field of use.txt on the
										' server; the test expects 1 while MainForm is open, and
										' an empty file once the backup question is answered.
										Log("use " & IO.File.ReadAllText(Root() & z2Cld & "dat/" & z2Nbx & "/use.txt").Split(vbTab)(0))
										f.Close()
									End Sub),
					Ans("クラウドバックアップを実行しますか", "BtnOk1")})
		Return o
	End Function

	Public Shared Function CloudFail() As List(Of Func(Of Boolean))
		Paid(1, Lmt(30))
		Dim o As New List(Of Func(Of Boolean))(LclStt())
		' OK on the first retry question and Cancel on the second, after which the start must end
		' without MainForm.
		o.AddRange({Press("MainMenuForm", "BtnStt1"), Ans("再試行しますか", "BtnOk1"), Ans("再試行しますか", "BtnCan1")})
		Return o
	End Function

	<Fact>
	Public Sub LocalStartEvr_UseRecordsBackupAndAccess()
		Dim qLog() As String = Run("CloudRun")
		Assert.True(qLog.Contains("use 1"), String.Join(vbLf, qLog))
		Assert.Equal("", IO.File.ReadAllText(qRoot & z2Cld & "dat/" & z2Nbx & "/use.txt"))
		' The backup is named mib8x plus today's yyyyMMdd under bak/ and the customer number; it
		' must contain mib8x001.mdb.
		Dim qZip As String = qRoot & z2Cld & "bak/" & z2Nbx & "/mib8x" & Today.ToString("yyyyMMdd") & ".zip"
		Assert.True(IO.File.Exists(qZip))
		Using oZip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(qZip)
			Assert.Contains("mib8x001.mdb", oZip.EntryFileNames)
		End Using
		Assert.Contains(z2Nbx, IO.File.ReadAllText(qRoot & z2Cld & "log/mib8" & z2Nbx & ".acs"))
		' 使用記録を書けないサーバー：再試行を断ると、メイン画面を開かずに終わる
		qLog = Run("CloudFail", Sub() IO.File.WriteAllText(qRoot & z2Cld & "dat/" & z2Nbx, ""))
		' The empty file aSet wrote sits where the customer's dat folder would be, so no use.txt
		' can be made there; one error message per retry question gives two.
		Assert.True(CountOf(qLog, "msg エラーが発生しました") = 2, String.Join(vbLf, qLog))
		Assert.Equal(0, CountOf(qLog, "form MainForm"))
		Assert.False(IO.File.Exists(qRoot & z2Cld & "log/mib8" & z2Nbx & ".acs"))
	End Sub

	'--- エラー処理：ライセンス拒否（読込・書込）、有効期限の境目、使用許可PC でない ---
	Public Shared Function NotPermitted() As List(Of Func(Of Boolean))
		' Lmt(0) is today, which still counts as valid, so the only refusal expected is that this
		' PC is not permitted.
		Paid(1, Lmt(0))
		Return Steps(Press("LaunchForm", "BtnStt1"), Ans("使用許可PCでありません", "BtnOk1"), Press("LaunchForm", "BtnEnd1"))
	End Function

	<Fact>
	Public Sub Errors_LicenceRefusedExpiryPcNotPermitted()
		Dim qLog() As String = Run("NotPermitted")
		Assert.True(CountOf(qLog, "msg 現在ご使用のPCは、使用許可PCでありません") = 1, String.Join(vbLf, qLog))
		Assert.Equal(0, CountOf(qLog, "有効期限が過ぎています"))
		' Run killed its server, so a new one serves the same root for direct CloudService calls
		' from the test process.
		Dim oSvr As Process = StartServer(qRoot)
		Try
			Dim nErr As Integer = 0, qErr As String = ""
			Dim qFtp As String = "ftp://127.0.0.1:" & PortA(1) & "/public_html/mib8/evr/", qUrl As String = "http://127.0.0.1:" & PortA(0) & "/cloud/mib8/evr/aco/"
			CloudService.aSky_SetBas("", qFtp & "aco/", qFtp & "log/", "", "", "u", "p", "", qUrl, "", "mib8x", "")
			CloudService.aSky_SetApp(False, "mib8x", 80, 1, "", "", "", "PC1", "00AA", 0, "", "", "", "", "", "")
			App.Shortcuts.AppCommon.o0App.nPrdKnd = 1
			' Cleared first, so the check after the refused download proves nothing was stored.
			App.Shortcuts.AppCommon.o0App.qClpSkv = ""
			' The HTTP refusal comes back as 403 in nErr and the FTP upload refusal as 550;
			' neither leaves a file behind.
			Assert.False(CloudService.bSky_GetSkv(qUrl & z2Nbx & ".skv", nErr, qErr))
			Assert.Equal(403, nErr)
			Assert.Equal("", App.Shortcuts.AppCommon.o0App.qClpSkv)
			Assert.False(CloudService.bSky_UplSkuSkv(z2Nbx, "x", "", nErr, qErr))
			Assert.Equal(550, nErr)
			Assert.False(IO.File.Exists(qRoot & z2Cld & "aco/" & z2Nbx & ".sku"))
		Finally
			oSvr.Kill()
		End Try
		' The limit day itself is still valid, the day before it is not.
		Assert.True(CloudService.bSky_Lmt(Lmt(0)))
		Assert.False(CloudService.bSky_Lmt(Lmt(-1)))
		' True when some line holds PC1 with 00AA, the pair given to aSky_SetApp, even with a
		' further field; a different second field or an empty list gives False.
		Assert.True(CloudService.bSky_Adm("PC0" & vbTab & "0011" & vbCrLf & "PC1" & vbTab & "00AA" & vbTab & "x"))
		Assert.False(CloudService.bSky_Adm("PC1" & vbTab & "00BB"))
		Assert.False(CloudService.bSky_Adm(""))
	End Sub
End Class
