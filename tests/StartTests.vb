Imports Xunit
Imports System.Reflection
Imports App.Shortcuts

' 起動の流れ：AppFlow.Main から起動画面、無料版の開始、メイン画面、終了まで
Public Class StartTests
	''' <summary>
	''' xUnit makes a new instance for each Fact, so each test's registry and files are kept apart
	''' in its own program folder.
	''' </summary>
	Private ReadOnly qPrg As String = NewPrg()
	''' <summary>
	''' qCodA and qFrmA are parallel, 28 entries each: the code at an index opens the form at the
	''' same index, so adding a code means adding its form at the same position.
	''' </summary>
	Private Shared ReadOnly qCodA() As String = {"amx1", "dcp1", "dio1", "flx1", "fnd1", "fst1", "grj1", "grp1", "hed1", "ini1", "mas1", "mes1", "mlx1", "pgs1", "pra1", "pri1", "prs1", "prv1", "rmx1", "sch1", "sel1", "selg", "sht1", "srt1", "tnk1", "ver1", "x31m", "x31p"}
	Private Shared ReadOnly qFrmA() As String = {"AmountForm", "DocumentCopyForm", "DataIOForm", "FlexLayoutForm", "FindForm", "MainMenuForm", "GroupInfoForm", "GroupManagementForm", "HeaderForm", "InitForm", "MasterForm", "MessageForm", "MailerForm", "PageSetupForm", "PrintSelectionForm", "PrintForm", "PrinterSetupForm", "PreviewForm", "RemoveForm", "SearchForm", "SelectForm", "SelectGroupForm", "ShortcutGuideForm", "SortForm", "TankForm", "VersionForm", "Form31M", "PageRangeDialog"}

	'------------------------------------------------------------------ 子プロセス側の手順

	' 起動画面のお知らせ取得が済んだら、お知らせとメンテ表示を記録する
	Private Shared Function News() As Func(Of Boolean)
		Return Function()
				   Dim f As LaunchForm = TryCast(FindForm("LaunchForm"), LaunchForm)
				   ' Returns False until LaunchForm exists and its status shows 詳細, so the step
				   ' keeps waiting until the news fetch is done.
				   If f Is Nothing OrElse Not f.StatusLabel.Text.Contains("詳細") Then Return False
				   Log("news " & f.TxtInf1.Text.Trim & " | mnt " & f.MaintenanceLabel.Visible & " " & f.MaintenanceLabel.Text)
				   Return True
			   End Function
	End Function

	' 明細行の表示列（1 から）と品名１の幅を記録する
	Private Shared Function Cols() As Func(Of Boolean)
		Return Act("ItemEntryForm", Sub(f)
										With CType(f, ItemEntryForm).SpreadGrid.ActiveSheet
											' Columns are reported 1-based, like the column lists
											' below; z1ColAamHin1 is 1-based too, hence the - 1
											' when looking up the width.
											Log("cols " & String.Join(",", Enumerable.Range(0, .ColumnCount).Where(Function(c) .Columns(c).Visible).Select(Function(c) c + 1)) & " w" & .Columns(AppFlow.z1ColAamHin1 - 1).Width)
										End With
									End Sub)
	End Function

	Private Shared Function WaitFile(ByVal qFil As String) As Func(Of Boolean)
		' Waits for a file in the app folder returned by q_AppPth(True); the test creates it to
		' tell the child to go on.
		Return Function() IO.File.Exists(AppCommon.q_AppPth(True) & qFil)
	End Function

	' 無料版（Hyper／Lite）で開始し、メイン画面で oAct を行って閉じる
	Private Shared Function FreeStart(ByVal qBtn As String, ByVal oAct As Action(Of Form)) As List(Of Func(Of Boolean))
		' News comes first so the start button is pressed only after the launch screen has
		' finished loading; Cols runs before MainForm so the column layout is logged for every
		' free start.
		Return Steps(News(), Press("LaunchForm", qBtn), Press("MessageBoxHelper", "BtnOk1"), Cols(),
					 Act("MainForm", Sub(f)
										 ' mCntS is the start counter that the tests expect to be
										 ' 1 on the first run and 2 on the next one.
										 Log("bounds " & f.Bounds.ToString & " cnt " & AppCommon.o0App.mCntS)
										 oAct(f)
										 f.Close()
									 End Sub))
	End Function

	Public Shared Function HyperStart() As List(Of Func(Of Boolean))
		Return FreeStart("EvrHyperButton", Sub(f) Log("mlx " & CType(f, MainForm).MnuMlx1.Enabled))
	End Function

	' ライトで開始し、ウインドウ位置と品名１の幅を変えて閉じる
	Public Shared Function LiteMove() As List(Of Func(Of Boolean))
		Return FreeStart("EvrLiteButton", Sub(f)
											  ' These bounds and the 333 width are what the next
											  ' LiteMove run must read back.
											  f.SetBounds(60, 50, 900, 700)
											  FormLauncher.ItemEntryFormInstance.SpreadGrid.ActiveSheet.Columns(AppFlow.z1ColAamHin1 - 1).Width = 333
										  End Sub)
	End Function

	' 前回の起動があった（レジストリの目印あり）として、ハイパで開始し更新を受ける
	Public Shared Function LaterUpdate() As List(Of Func(Of Boolean))
		' Writing the zzz marker makes this launch count as a later one, which is what shows the
		' update prompt.
		SaveSetting("mib8", "zzz", "app", "x")
		Return Steps(Press("LaunchForm", "EvrHyperButton"), Press("■ ソフト更新 ■", "OK"))
	End Function

	' 前回の起動があった（レジストリの目印あり）として、ハイパで開始し、郵便番号辞書の更新のお知らせに OK する
	Public Shared Function LaterZip() As List(Of Func(Of Boolean))
		SaveSetting("mib8", "zzz", "app", "x")
		Return Steps(Press("LaunchForm", "EvrHyperButton"), Press("■ 郵便番号辞書ファイル更新 ■", "BtnOk1"), Press("MessageBoxHelper", "BtnOk1"),
					 Act("MainForm", Sub(f) f.Close()))
	End Function

	Public Shared Function ForcedUpdate() As List(Of Func(Of Boolean))
		Return Steps(Press("LaunchForm", "BtnUpd1"), Press("MessageBoxHelper", "BtnOk1"))
	End Function

	' 起動画面で待ち、合図のファイル go ができたら終了ボタンを押す
	Public Shared Function EndButton() As List(Of Func(Of Boolean))
		' The first instance waits on the launch screen until the test writes go, so the second
		' instance is started while the first one is still running.
		Return Steps(News(), WaitFile("go"), Press("LaunchForm", "BtnEnd1"))
	End Function

	' 二重起動：出たメッセージに OK する
	Public Shared Function Second() As List(Of Func(Of Boolean))
		Return Steps(Press(AppFlow.z1AppNme, "OK"))
	End Function

	' メイン画面のメニューからショートカットキーガイドを開いて閉じる
	Public Shared Function Guide() As List(Of Func(Of Boolean))
		Return Steps(Press("LaunchForm", "EvrHyperButton"), Press("MessageBoxHelper", "BtnOk1"),
					 Act("MainForm", Sub(f) CType(f, MainForm).MnuSht1.PerformClick()),
					 Act("ShortcutGuideForm", Sub(f) f.Close()), Act("MainForm", Sub(f) f.Close()))
	End Function

	' FormLauncher.OpenForm：各コードの画面を開いて閉じる
	Public Shared Function OpenAll() As List(Of Func(Of Boolean))
		' aZzc_IniPrn and the data fill run first because some of the opened forms need print
		' settings and data files.
		Dim oStp As List(Of Func(Of Boolean)) = Steps(Press("LaunchForm", "EvrHyperButton"), Press("MessageBoxHelper", "BtnOk1"),
													   Act("MainForm", Sub(f)
																		   AppUtility.aZzc_IniPrn()                                  '印刷の流れの前の初期化
																		   AppUtility.bZzc_DatFill(AppUtility.qZzc_FolDat())          'マスター呼出の前のデータ補充（aZzc_Mas と同じ）
																	   End Sub))
		For nIdx As Integer = 0 To qCodA.Length - 1
			Dim qCod As String = qCodA(nIdx)
			' qCod is declared inside the loop, so each lambda captures its own code rather than
			' the last one.
			oStp.Add(Act("MainForm", Sub(f) FormLauncher.OpenForm(qCod)))
			oStp.Add(Act(qFrmA(nIdx), Sub(f) f.Close()))
		Next
		oStp.Add(Act("MainForm", Sub(f) f.Close()))
		Return oStp
	End Function

	' aZza_RegSet で書いた値を aZza_RegGet で読み戻し、aZza_RegGet の復号と範囲の規則を値ごとに確かめて記録する
	Public Shared Function RegRules() As List(Of Func(Of Boolean))
		' aZza_Ini and aZza_RegGet are private statics, so they are called by reflection; App
		' lists the named public fields of AppStr as name=value in GetFields order.
		Dim oIni As MethodInfo = GetType(AppFlow).GetMethod("aZza_Ini", BindingFlags.NonPublic Or BindingFlags.Static)
		Dim oGet As MethodInfo = GetType(AppFlow).GetMethod("aZza_RegGet", BindingFlags.NonPublic Or BindingFlags.Static)
		Dim rDsp As Rectangle = Screen.PrimaryScreen.WorkingArea
		Dim App As Func(Of String) = Function() String.Join(" ", GetType(AppCommon.AppStr).GetFields().Where(Function(o) "nPrdSbs nPrdKnd qNbx nLmt qEdi nIstS qUsrNme qUsrMal qPwd nSvrNbr qCst qPay qAppNme qLicInf qUsrReg qMesDtx qCldBak qCldBax qCldBaq qPwdMry nGrpNow nCtg qFolDatE mCntS nMdiWin nMdiLft nMdiTop nMdiWid nMdiHei".Split(" "c).Contains(o.Name)).Select(Function(o) o.Name & "=" & CStr(o.GetValue(AppCommon.o0App))))
		oIni.Invoke(Nothing, Nothing)
		With AppCommon.o0App
			.nPrdSbs = 1 : .nPrdKnd = 2 : .qNbx = "N-0042" : .nLmt = 20271231 : .qEdi = "hyp" : .nIstS = 5 : .qUsrNme = "見本 太郎" : .qUsrMal = "a@b.example" : .qPwd = "pw#1"
			.nSvrNbr = 2 : .qCst = "x32" : .qPay = "Sx0Dcp" : .qAppNme = "名称" : .qLicInf = "◆製品名" & vbCrLf & "◇期限" : .qUsrReg = "2026/01/02" : .qMesDtx = "m1" : .qCldBak = "b1"
			.qCldBax = "x1" : .qCldBaq = "q1" : .qPwdMry = "pm" : .nGrpNow = 7 : .nCtg = 3 : .qFolDatE = "/d/date/" : .mCntS = 6 : .nMdiWin = 1 : .nMdiLft = 60 : .nMdiTop = 50 : .nMdiWid = 900 : .nMdiHei = 700
		End With
		Log("set " & App())
		' After RegSet, o0App is cleared and re-initialised, so the values logged after RegGet can
		' only come from the registry.
		AppFlow.aZza_RegSet()
		AppCommon.o0App = Nothing
		oIni.Invoke(Nothing, Nothing)
		oGet.Invoke(Nothing, Nothing)
		Log("got " & App())
		' Removing the whole section means each case below starts with only its own single key.
		DeleteSetting("mib8", "app")
		Dim E As Func(Of String, String) = Function(q) AppCommon.q_PwdEnc(2, q, False)
		' Cases come as key/value pairs: encoded and raw values for sbs and knd, and window
		' positions 30 and 29 pixels short of the working area's width and height, to test the
		' boundary.
		Dim qCas() As String = {"sbs", E("1"), "sbs", E("2"), "sbs", "1", "sbs", E("1 "), "knd", E("1"), "knd", E("2"), "knd", E("3"), "knd", "2",
			"mdi", "1", "mdi", "3", "lft", "-5", "lft", "1", "lft", CStr(rDsp.Width - 30), "lft", CStr(rDsp.Width - 29),
			"top", CStr(rDsp.Height - 30), "top", CStr(rDsp.Height - 29), "wid", "0", "wid", "5000", "hei", "-1"}
		For nIdx As Integer = 0 To qCas.Length - 1 Step 2
			AppCommon.o0App = Nothing
			oIni.Invoke(Nothing, Nothing)
			SaveSetting("mib8", "app", qCas(nIdx), qCas(nIdx + 1))
			oGet.Invoke(Nothing, Nothing)
			' The seven fields are logged in the order the test's R helper compares, with a fresh
			' default object for each case.
			With AppCommon.o0App
				Log("reg " & qCas(nIdx) & " " & qCas(nIdx + 1) & " " & Join({ .nPrdSbs, .nPrdKnd, .nMdiWin, .nMdiLft, .nMdiTop, .nMdiWid, .nMdiHei}, "/"))
			End With
			DeleteSetting("mib8", "app", qCas(nIdx))
		Next
		Log("scr " & rDsp.Width & " " & rDsp.Height)
		Return Steps(Press("LaunchForm", "BtnEnd1"))
	End Function

	'------------------------------------------------------------------ テスト側

	' 代替サーバーの root の写し（更新リストとメンテ表示を変えられる）
	Private Function Root(ByVal qUpx As String, ByVal qMnt As String) As String
		Dim qRoot As String = NewDir()
		Dim qSrc As String = StubDir & "VendorServer/root/"
		For Each qFil As String In IO.Directory.GetFiles(qSrc, "*", IO.SearchOption.AllDirectories)
			Dim qToo As String = qRoot & qFil.Substring(qSrc.Length)
			IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(qToo))
			IO.File.Copy(qFil, qToo)
		Next
		' An empty qUpx keeps the stub's own update list, while the maintenance file is always
		' overwritten, even with "".
		If qUpx <> "" Then IO.File.WriteAllText(qRoot & "www/site/upx/mib8/mib8.upx", qUpx)
		IO.File.WriteAllText(qRoot & "www/site/mib8/mib8mnt.dat", qMnt)
		Return qRoot
	End Function

	' 自動更新と再起動される見積プログラムも代替サーバーへ向ける
	Private Sub MapCfg()
		For Each qExe As String In {"AutoUpdater", "mib8"}
			' Ports 18080, 18021 and 18025 in the stub configs are replaced by PortA(0), PortA(1)
			' and PortA(2), so the updater and the restarted program reach the same stub server.
			IO.File.WriteAllText(qPrg & qExe & ".exe.config", IO.File.ReadAllText(StubDir & "VendorServer/" & qExe & ".exe.config").Replace(":18080/", ":" & PortA(0) & "/").Replace(":18021/", ":" & PortA(1) & "/").Replace(":18025", ":" & PortA(2)))
		Next
	End Sub

	' 更新：子が終わったあと、自動更新が新しいファイルを置き見積プログラムを再起動するのを待ち、再起動したものを終える
	Private Function RunUpdate(ByVal qScn As String, ByVal qUpx As String) As String()
		MapCfg()
		Dim oSvr As Process = StartServer(Root(qUpx, ""))
		Try
			Dim qLog() As String = RunApp(qPrg, qScn)
			Dim nPid As Integer = 0
			' The restarted program's process id is read from home/mib8.one; TryParse fails while
			' the file is still being written, so polling goes on.
			Assert.True(WaitFor(Function() IO.File.Exists(qPrg & "home/mib8.one") AndAlso Integer.TryParse(IO.File.ReadAllText(qPrg & "home/mib8.one"), nPid), 90), "updater did not restart the program")
			Dim p As Process = Process.GetProcessById(nPid)
			' The restarted program is killed so it cannot outlive the test.
			p.Kill() : p.WaitForExit(10000)
			Return qLog
		Finally
			oSvr.Kill()
		End Try
	End Function

	Private Function Line(ByVal qLog() As String, ByVal qHed As String) As String
		' Returns the first line with the prefix, minus the prefix; First throws if no line has
		' it, which fails the test.
		Return qLog.First(Function(q) q.StartsWith(qHed)).Substring(qHed.Length)
	End Function

	Private Function Enc(ByVal q As String) As String
		Return AppCommon.q_PwdEnc(2, q, False)
	End Function

	' 明細行の表示列：ハイパは税区分（13）と標準価格～粗利率（15～20）も出す。数量予備・単位予備（10・11）はヘッダー設定の既定で未使用、
	' 幅 0 の Ext 列（14・21・22）は出さない
	Private Const qColLit As String = "1,2,3,4,5,6,7,8,9,12,23,24,25"
	Private Const qColHyp As String = "1,2,3,4,5,6,7,8,9,12,13,15,16,17,18,19,20,23,24,25"
	Private Function ColA(ByVal qLog() As String) As String
		' The cols line looks like "cols 1,2,... w333", so the first token is the column list.
		Return Line(qLog, "cols ").Split(" "c)(0)
	End Function

	<Fact>
	Public Sub FreeHyperStart_OpensMainFormAndSaves()
		Dim oSvr As Process = StartServer(Root("", "サーバーメンテ 3:00～5:00"))
		Dim qLog() As String
		Try
			qLog = RunApp(qPrg, "StartTests.HyperStart")
		Finally
			oSvr.Kill()
		End Try
		Assert.Equal("2026/12/01　修正版 8.0.2.08 を公開しました。 | mnt True サーバーメンテ 3:00～5:00", Line(qLog, "news "))
		Assert.Contains(qLog, Function(q) q.StartsWith("form MainForm"))
		Assert.Equal(qColHyp, ColA(qLog))
		Assert.Contains("mlx False", qLog)                              '体験版に独自メーラーはない
		' 閉じると符号化したレジストリ値とローカルデータを保存する
		Assert.Equal(Enc("hyp"), Reg(qPrg, "app", "edi"))
		' Checks that the stored value is not the plain text, in case Enc returned its input
		' unchanged.
		Assert.NotEqual("hyp", Reg(qPrg, "app", "edi"))
		Assert.Equal(Enc("0"), Reg(qPrg, "app", "sbs"))
		Assert.Equal(Enc("1"), Reg(qPrg, "app", "knd"))
		Assert.Equal(Enc("1"), Reg(qPrg, "app", "cnt"))
		Assert.True(IO.File.Exists(qPrg & "mib8lcl.dat"))
		' The tmp folder is gone only when the app ran its shutdown.
		Assert.False(IO.Directory.Exists(qPrg & "tmp"))
	End Sub

	<Fact>
	Public Sub LiteStart_LiteColumns_NextLaunchKeepsPlacementAndLocalData()
		Dim qLog() As String = RunApp(qPrg, "StartTests.LiteMove")
		Assert.Equal(qColLit, ColA(qLog))
		Assert.Equal(Enc("lit"), Reg(qPrg, "app", "edi"))
		Assert.Equal("60", Reg(qPrg, "app", "lft"))
		IO.File.Delete(qPrg & "drive.log")
		' 次の起動（代替サーバーなし）：お知らせは取得できず、更新の確認は何も出さず、保存値を読み戻す
		qLog = RunApp(qPrg, "StartTests.LiteMove")
		' No stub server runs this time, so the news cannot be fetched and the maintenance label
		' stays hidden.
		Assert.Equal("※取得できませんでした。 | mnt False 弊社サーバーメンテ中", Line(qLog, "news "))
		' The bounds, column width and a counter of 2 show that what the first run saved was read
		' back.
		Assert.Equal("{X=60,Y=50,Width=900,Height=700} cnt 2", Line(qLog, "bounds "))
		Assert.EndsWith(" w333", Line(qLog, "cols "))
		Assert.Equal(Enc("2"), Reg(qPrg, "app", "cnt"))
		' Without a server no update prompt may appear.
		Assert.DoesNotContain(qLog, Function(q) q.StartsWith("form MessageBoxForm"))
	End Sub

	<Fact>
	Public Sub LaterLaunch_NewerList_OkStartsUpdaterAndEnds()
		Dim qLog() As String = RunUpdate("StartTests.LaterUpdate", "")
		Assert.Contains("form MessageBoxForm ■ ソフト更新 ■", qLog)
		Assert.DoesNotContain(qLog, Function(q) q.StartsWith("form MainForm"))
		' cnt stays empty because a run that ends in an update saves no settings.
		Assert.Equal("", Reg(qPrg, "app", "cnt"))                  '更新で終わるときは保存しない
		Assert.True(IO.File.Exists(qPrg & "mib8new1.txt"))
	End Sub

	' 2 回目以降のオンライン起動（ハイパ）は、代替サーバーの郵便番号辞書の更新リストが新しければ記載ファイルとリストを取得する
	<Fact>
	Public Sub LaterOnlineHyperLaunch_UpdatesZipDictionary()
		Dim oSvr As Process = StartServer(Root("8.0.2.07" & vbLf, ""))
		Dim qLog() As String
		Try
			qLog = RunApp(qPrg, "StartTests.LaterZip")
		Finally
			oSvr.Kill()
		End Try
		Assert.Contains("form MessageBoxHelper ■ 郵便番号辞書ファイル更新 ■", qLog)
		Assert.Contains(qLog, Function(q) q.StartsWith("form MainForm"))
		For Each qFil As String In {AppFlow.z1UpyFil, "zipadr.dat"}
			' The local dictionary files must match the stub's upy copies byte for byte as text.
			Assert.Equal(IO.File.ReadAllText(StubDir & "VendorServer/root/www/site/upy/" & qFil), IO.File.ReadAllText(qPrg & qFil))
		Next
	End Sub

	<Fact>
	Public Sub ForcedUpdate_SameVersionList_StartsUpdaterAndEnds()
		' The update list here names mib8new1.txt, which must appear in the program folder once
		' the updater has run.
		Dim qLog() As String = RunUpdate("StartTests.ForcedUpdate", "8.0.2.07" & vbLf & "mib8new1.txt" & vbLf)
		Assert.Contains("form MessageBoxHelper ■ ソフト強制更新 ■", qLog)
		Assert.DoesNotContain(qLog, Function(q) q.StartsWith("form MainForm") OrElse q.StartsWith("form MessageBoxHelper ■ OS確認"))
		Assert.True(IO.File.Exists(qPrg & "mib8new1.txt"))
	End Sub

	<Fact>
	Public Sub SecondStartDoesNotOpen_EndButtonEndsWithoutSaving()
		Dim p As Process = StartApp(qPrg, "StartTests.EndButton")
		Try
			' Polls the first instance's log until its news line shows it reached the launch
			' screen.
			Assert.True(WaitFor(Function() IO.File.Exists(qPrg & "drive.log") AndAlso IO.File.ReadAllText(qPrg & "drive.log").Contains("news ")))
			Dim qLog() As String = RunApp(qPrg, "StartTests.Second", 60)
			Assert.Contains("form MessageBoxForm " & AppFlow.z1AppNme, qLog)
			Assert.DoesNotContain(qLog, Function(q) q.StartsWith("err "))      '終了処理まで例外なく終わる
			' Only one LaunchForm appears in the second instance's log: it shows the message and
			' ends.
			Assert.Single(qLog, Function(q) q.StartsWith("form LaunchForm"))
			IO.File.WriteAllText(qPrg & "go", "")
			Assert.True(p.WaitForExit(60000))
		Finally
			If Not p.HasExited Then p.Kill()
		End Try
		Assert.Equal("", Reg(qPrg, "app", "cnt"))
		Assert.Equal("", Reg(qPrg, "app", "edi"))
		Assert.False(IO.File.Exists(qPrg & "mib8lcl.dat"))
		' The instance marker file is removed when the program ends.
		Assert.False(IO.File.Exists(qPrg & "home/mib8.one"))              '保持を解いて終わる
	End Sub

	<Fact>
	Public Sub ShortcutGuideOpensFromMainForm()
		Dim qLog() As String = RunApp(qPrg, "StartTests.Guide")
		Assert.Contains(qLog, Function(q) q.StartsWith("form ShortcutGuideForm"))
		Assert.DoesNotContain(qLog, Function(q) q.StartsWith("err "))
	End Sub

	<Fact>
	Public Sub OpenForm_OpensEachCodesForm()
		Dim qLog() As String = RunApp(qPrg, "StartTests.OpenAll", 240)
		For Each qFrm As String In qFrmA
			Assert.Contains(qLog, Function(q) q.StartsWith("form " & qFrm & " "))
		Next
		' No master error message may appear, showing the data fill before opening the forms was
		' enough.
		Assert.DoesNotContain(qLog, Function(q) q.StartsWith("err ") OrElse q.StartsWith("form MessageBoxHelper ■ マスター"))
		Assert.False(IO.Directory.Exists(qPrg & "tmp"))              'すべて閉じ、終了処理まで進んだ
	End Sub

	' aZza_RegSet の値は aZza_RegGet でそのまま戻る（パスワードは二重の符号化）。aZza_RegGet は sbs は "1" だけ、knd は "1"／"2" だけを受け、
	' 符号化されていない値は捨てる。MDI は 1／2 だけ、ウインドウ位置は画面内（右・下端の 30 手前まで）、大きさは正の値だけ
	<Fact>
	Public Sub Registry_EncodeRoundTrip_DecodeRules_PlacementBounds()
		Dim qLog() As String = RunApp(qPrg, "StartTests.RegRules")
		' RegGet raises mCntS by one, from 6 to 7, so that field alone is changed before
		' comparing.
		Assert.Equal(Line(qLog, "set ").Replace("mCntS=6", "mCntS=7"), Line(qLog, "got "))     '読むたびに利用回数を一つ上げる
		Dim nW As Integer = CInt(Line(qLog, "scr ").Split(" "c)(0)), nH As Integer = CInt(Line(qLog, "scr ").Split(" "c)(1))
		' nPrdSbs/nPrdKnd/nMdiWin/nMdiLft/nMdiTop/nMdiWid/nMdiHei
		Dim R As Func(Of String, String, String) = Function(k, v) Line(qLog, "reg " & k & " " & v & " ")
		' Rejected values fall back to the defaults 0/0/2/0/0/840/800; for example, lft = nW - 30
		' is kept, but nW - 29 resets to 0.
		Assert.Equal("1/0/2/0/0/840/800", R("sbs", Enc("1")))
		Assert.Equal("0/0/2/0/0/840/800", R("sbs", Enc("2")))
		Assert.Equal("0/0/2/0/0/840/800", R("sbs", "1"))
		' A trailing space makes the decoded value differ from "1", so it is rejected.
		Assert.Equal("0/0/2/0/0/840/800", R("sbs", Enc("1 ")))
		Assert.Equal("0/1/2/0/0/840/800", R("knd", Enc("1")))
		Assert.Equal("0/2/2/0/0/840/800", R("knd", Enc("2")))
		Assert.Equal("0/0/2/0/0/840/800", R("knd", Enc("3")))
		Assert.Equal("0/0/2/0/0/840/800", R("knd", "2"))
		Assert.Equal("0/0/1/0/0/840/800", R("mdi", "1"))
		Assert.Equal("0/0/2/0/0/840/800", R("mdi", "3"))
		Assert.Equal("0/0/2/0/0/840/800", R("lft", "-5"))
		Assert.Equal("0/0/2/1/0/840/800", R("lft", "1"))
		Assert.Equal("0/0/2/" & (nW - 30) & "/0/840/800", R("lft", CStr(nW - 30)))
		Assert.Equal("0/0/2/0/0/840/800", R("lft", CStr(nW - 29)))
		Assert.Equal("0/0/2/0/" & (nH - 30) & "/840/800", R("top", CStr(nH - 30)))
		Assert.Equal("0/0/2/0/0/840/800", R("top", CStr(nH - 29)))
		Assert.Equal("0/0/2/0/0/840/800", R("wid", "0"))
		Assert.Equal("0/0/2/0/0/5000/800", R("wid", "5000"))
		Assert.Equal("0/0/2/0/0/840/800", R("hei", "-1"))
	End Sub

	' aZza_Set：エディション（hyp／その他）と期間（体験版 0／有料 1）の制限、自社情報数、作業グループの範囲
	<Fact>
	Public Sub Set_EditionAndTrialLimits()
		GetType(AppFlow).GetMethod("aZza_Ini", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
		Dim S As Func(Of String, Integer, Integer, Integer, String) =
			Function(qEdi, nSbs, nIst, nGrp)
				AppCommon.o0App.qEdi = qEdi : AppCommon.o0App.nPrdSbs = nSbs : AppCommon.o0App.nIstS = nIst : AppCommon.o0App.nGrpNow = nGrp
				' bDcp is forced True before each call, and every expected flag string ends in 0,
				' so aZza_Set clears it in all these cases.
				AppUtility.o1Fnc.bDcp = True
				AppFlow.aZza_Set()
				With AppUtility.o1Fnc
					Dim qFnc As String = String.Concat(From b In { .bCost, .bTax, .bSuuS, .bZipAdr, .bPdf, .bCldBak, .bTpl, .bFra, .bDcp} Select If(b, "1", "0"))
					With AppUtility.o1Max
						' Field 6 after the split is nCopS, which the later asserts use.
						Return Join({qFnc, .nAamRowS, .nAasRowS, .nCtgS, .nGrpS, .nLgoS, .nCopS, .nMasS, .nPrfS, .nJmpAas, AppCommon.o0App.nGrpNow}, "/")
					End With
				End With
			End Function
		'           cost tax suu zip pdf cld tpl fra dcp / 明細 集約 ctg grp lgo cop mas prf jmp / 作業グループ
		Assert.Equal("111111110/500/1800/40/80/6/3/50000/8/100/80", S("hyp", 1, 1, 80))
		' Paid lite caps groups at 20, so a working group of 21 falls back to 1.
		Assert.Equal("000001010/300/800/10/20/2/10/50000/8/100/1", S("lit", 1, 2, 21))
		Assert.Equal("000001010/300/800/10/20/2/10/50000/8/100/20", S("", 1, 20, 20))
		Assert.Equal("111100010/50/10/5/1/2/1/10/1/5/1", S("hyp", 0, 50, 5))
		Assert.Equal("000000010/50/10/5/1/2/1/10/1/5/1", S("lit", 0, 1, 0))
		' With paid hyp, nIstS 21 and 50 give nCopS 20, while 51 and 0 give 30, and nIstS 1 gives
		' 3.
		Assert.Equal("20", S("hyp", 1, 21, 1).Split("/"c)(6))
		Assert.Equal("20", S("hyp", 1, 50, 1).Split("/"c)(6))
		Assert.Equal("30", S("hyp", 1, 51, 1).Split("/"c)(6))
		Assert.Equal("30", S("hyp", 1, 0, 1).Split("/"c)(6))
	End Sub
End Class
