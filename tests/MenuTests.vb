Imports Xunit
Imports App.Shortcuts
Imports AC = App.Shortcuts.AppCommon

' 初期メニュー：ローカルスタートから開く初期メニューの仕事と、その土台の規則
Public Class MenuTests
	''' <summary>
	''' xUnit builds a new MenuTests instance for each Fact, so every test gets its own program
	''' folder from NewPrg and no registry or data file carries over between tests.
	''' </summary>
	Private ReadOnly qPrg As String = NewPrg()

	' ■ 手順の部品
	' ローカルスタート（起動画面の開発用パネルは隠れているだけなので直接押す）：はい ハイパ、いいえ ライト
	Private Shared Function LclStt(ByVal bHyp As Boolean, ByVal ParamArray oStp() As Func(Of Boolean)) As List(Of Func(Of Boolean))
		' The scenario always begins with the LaunchForm click on BtnSttL and the message-box
		' answer (BtnYes1 when bHyp, else BtnNo1); the caller's steps are appended after these two
		' in the order given.
		Return Steps({Act("LaunchForm", Sub(f) Driver.Click(f, "BtnSttL")), Press("MessageBoxHelper", If(bHyp, "BtnYes1", "BtnNo1"))}.Concat(oStp).ToArray())
	End Function

	Private Shared Function Menu(ByVal qBtn As String) As Func(Of Boolean)
		' Shorthand for pressing a named button on the initial menu; every menu action in the
		' scenarios goes through it.
		Return Press("MainMenuForm", qBtn)
	End Function

	Private Shared Function Ok(Optional ByVal qBtn As String = "BtnOk1") As Func(Of Boolean)
		' Answers the message box; the default BtnOk1 covers plain notices, while callers pass
		' BtnCan1, BtnYes1 or BtnNo1 where the prompt offers a choice.
		Return Press("MessageBoxHelper", qBtn)
	End Function

	' フォルダ選択（Mono の FolderBrowserDialog）：利用者と同じく木でフォルダを選んで OK（木がたどれるのはホームの下）
	Private Shared Function Pick(ByVal oFol As Func(Of String)) As Func(Of Boolean)
		' The folder path is taken from oFol only when the step runs, not when the scenario is
		' built; the last restore pick depends on this because the dated backup folder exists only
		' after the backup step.
		Return Act("Browse For Folder", Sub(f)
					Dim oTre As TreeView = Driver.Controls(f).OfType(Of TreeView)().First()
					' SelectedPath is set by reflection on the tree's run-time type, by name, so
					' the test does not bind to any particular TreeView subclass; the log then
					' shows which node the tree actually selected, or "-" when none is.
					oTre.GetType().GetProperty("SelectedPath").SetValue(oTre, oFol())
					Driver.Log("pick " & If(oTre.SelectedNode Is Nothing, "-", oTre.SelectedNode.FullPath))
					Driver.Click(f, "OK")
				End Sub)
	End Function

	Private Shared Function Pick(ByVal qSub As String) As Func(Of Boolean)
		' The path is built inside a lambda, so it is still evaluated late, under the child's
		' BinDir "home/".
		Return Pick(Function() BinDir & "home/" & qSub)
	End Function

	' 入力画面（PasswordDialog・旧製品情報）に書いて OK
	Private Shared Function Enter(ByVal qFrm As String, ByVal ParamArray qTxt() As String) As Func(Of Boolean)
		Return Act(qFrm, Sub(f)
					' qTxt holds control-name/text pairs; the loop stops at Length - 2, so with
					' six items it writes pairs 0, 2 and 4, and an odd trailing item is ignored.
					For n As Integer = 0 To qTxt.Length - 2 Step 2 : Driver.Ctl(f, qTxt(n)).Text = qTxt(n + 1) : Next
					Driver.Click(f, "BtnOk1")
				End Sub)
	End Function

	' 利用者と同じく、前の表示が終わるまで待つ
	Private Shared Function Wait(ByVal nSec As Integer) As Func(Of Boolean)
		' oEnd is captured by the returned closure; Date Nothing is its minimum value, which marks
		' "not started yet".
		Dim oEnd As Date = Nothing
		Return Function()
				' The deadline is fixed on the first poll, not when Wait is called, so the wait
				' counts from the moment the previous step finished; each Wait call has its own
				' closure and deadline.
				If oEnd = Nothing Then oEnd = Now.AddSeconds(nSec)
				Return Now > oEnd
			End Function
	End Function

	' ■ 準備と確認の部品
	' 子プロセスのレジストリに値（AppFlow.aZza_RegSet と同じ符号化）
	Private Shared Sub RegSet(ByVal ParamArray qKv() As String)
		' Keys and values come in pairs, as in Enter; each value is encoded with q_PwdEnc level 2
		' before being stored under mib8/app, so the app reads it as one of its own saved values.
		For n As Integer = 0 To qKv.Length - 2 Step 2
			SaveSetting("mib8", "app", qKv(n), AC.q_PwdEnc(2, qKv(n + 1), False))
		Next
	End Sub

	Private Shared Function RegDec(ByVal qPrg As String, ByVal qKey As String) As String
		' Reads the same key back from the given program folder and reverses the level-2 encoding
		' that RegSet applies.
		Return AC.q_PwdDec(2, Reg(qPrg, "app", qKey), False)
	End Function

	' データフォルダ（date）に今の版のデータファイル（グループ 1 まで）
	Private Shared Sub DatFill()
		' The group cap is set before the fill, and asserting the fill's result stops the scenario
		' before any step is built if the data files could not be made.
		AppUtility.o1Max.nGrpS = 1
		Assert.True(AppUtility.bZzc_DatFill(BinDir & "date/"))
	End Sub

	' SQLite ファイルに SQL を順に実行し、最後の先頭の値を返す
	Private Shared Function Sql(ByVal qFil As String, ByVal ParamArray qSqlA() As String) As Object
		Dim oRet As Object = Nothing
		' The SQLite connection type is loaded by name through Activator, so the tests need no
		' compile-time reference to Mono.Data.Sqlite.
		Using oCon As IDbConnection = CType(Activator.CreateInstance(System.Type.GetType("Mono.Data.Sqlite.SqliteConnection, Mono.Data.Sqlite"), "Data Source=" & qFil & ";Version=3;"), IDbConnection)
			oCon.Open()
			For Each q As String In qSqlA
				Using oCmd As IDbCommand = oCon.CreateCommand()
				' Every statement goes through ExecuteScalar and overwrites oRet, so only the last
				' statement's first column of its first row is returned; DDL and INSERT give
				' Nothing, and COUNT(*) gives a Long.
				oCmd.CommandText = q : oRet = oCmd.ExecuteScalar()
				End Using
			Next
		End Using
		' With no statements passed, the connection is only opened and Nothing is returned.
		Return oRet
	End Function

	' 代替サーバーの root の写し（更新リストは除く：2 回目以降の起動で更新確認を出さない）
	Private Shared Function Root() As String
		Dim q As String = NewDir()
		For Each qF As String In IO.Directory.GetFiles(StubDir & "VendorServer/root", "*", IO.SearchOption.AllDirectories)
			' Each file keeps its path relative to the stub root, and its parent folders are
			' created first because File.Copy does not create them.
			Dim qT As String = q & qF.Substring((StubDir & "VendorServer/root/").Length)
			IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(qT))
			IO.File.Copy(qF, qT)
		Next
		' Directory.Delete throws if the folder is missing, so the stub root must contain
		' www/site/upx.
		IO.Directory.Delete(q & "www/site/upx", True)
		Return q
	End Function

	Private Shared Function Has(ByVal qLog() As String, ByVal qTxt As String) As Boolean
		' Matches on a substring of any log line, unlike Assert.Contains on the array, which needs
		' an exact whole line.
		Return qLog.Any(Function(q) q.Contains(qTxt))
	End Function

	' ■ 稼働・グループ選択・グループ管理
	Private Shared Function GrpCel(ByVal f As Form) As DataGridViewCell
		' The DataGridView indexer takes the column first, so (2, 1) is column 2 of row 1.
		Return Driver.Controls(Driver.Ctl(f, "GroupSpread")).OfType(Of DataGridView)().First()(2, 1)  'グループ 2 の名称
	End Function

	Public Shared Function Groups1() As List(Of Func(Of Boolean))
		' These registry values are written while the scenario is being built, before its first
		' step runs.
		RegSet("sbs", "1", "knd", "1", "edi", "lit", "nbx", "T001")  '有料ライト（グループ 20）
		' The first close with changes is cancelled so the form stays open, the second close is
		' answered Yes to save, and the last cancel answers the prompt shown when MainForm closes.
		Return LclStt(False, Menu("BtnGrx1"),
				Act("GroupManagementForm", Sub(f)
					GrpCel(f).Value = "営業二課"
					f.Close()
				End Sub), Ok("BtnCan1"),  '変更あり：［キャンセル］で留まる
				Act("GroupManagementForm", Sub(f) f.Close()), Ok("BtnYes1"), Ok(),  '［はい］で保存して閉じる
				Menu("BtnGrp1"), Act("SelectGroupForm", Sub(f)
					' Index 1 is the second list entry; the test then expects grp to read "2" and
					' the menu label to show the renamed group.
					CType(Driver.Ctl(f, "LstSel1"), ListBox).SelectedIndex = 1
					Driver.Click(f, "BtnOk1")
				End Sub),
				Act("MainMenuForm", Sub(f)
					Driver.Log("label " & Driver.Ctl(f, "PreviousGroupLabel").Text)
					Driver.Click(f, "BtnStt1")
				End Sub), Ok(), Act("MainForm", Sub(f) f.Close()), Ok("BtnCan1"))
	End Function

	Public Shared Function Groups2() As List(Of Func(Of Boolean))
		Return LclStt(False, Menu("BtnGrx1"),
				Act("GroupManagementForm", Sub(f)
					' Logs the name loaded from disk, which proves that Groups1's Yes really saved
					' it, before overwriting it with a value that must not be saved.
					Driver.Log("name " & CStr(GrpCel(f).Value))
					GrpCel(f).Value = "破棄"
					f.Close()
				End Sub), Ok("BtnNo1"), Menu("BtnEnd1"))  '［いいえ］は保存せずに閉じる
	End Function

	<Fact>
	Public Sub StartGroupSelectAndManage()
		Dim oSvr As Process = StartServer(Root())
		Try
			' Groups1 and Groups2 run against the same program folder, so the second run sees what
			' the first one saved.
			Dim qLog() As String = RunApp(qPrg, "MenuTests.Groups1", 90)
			Assert.True(Has(qLog, "form MainForm"), String.Join(vbLf, qLog))
			Assert.Contains("label 営業二課", qLog)
			Assert.Equal("2", Reg(qPrg, "app", "grp"))
			qLog = RunApp(qPrg, "MenuTests.Groups2", 60)
			Assert.Contains("name 営業二課", qLog)
			' Reading the group database directly shows that answering No in Groups2 left the
			' earlier saved name in place.
			Assert.Equal("営業二課", Sql(qPrg & "date/mib8xgrp.mdb", "SELECT Nme FROM TblGrp WHERE Grp = 2"))
		Finally
			' The stub server is killed in Finally so a failed assertion does not leave it
			' running.
			oSvr.Kill()
		End Try
	End Sub

	' ■ バックアップ・リストア
	Public Shared Function BackupRestore() As List(Of Func(Of Boolean))
		DatFill()
		IO.Directory.CreateDirectory(BinDir & "home/bak")
		' The restore first picks home/bak itself, which holds only the dated subfolder, so the
		' app asks for another folder; the next pick takes that subfolder, looked up only when the
		' step runs.
		Return LclStt(True, Menu("BtnBak1"), Ok(), Pick("bak"), Ok(),
				Act("MainMenuForm", Sub(f)
					' Deleting 001 just before restore lets the test show that restore brought the
					' file back.
					IO.File.Delete(BinDir & "date/mib8x001.mdb")
					Driver.Click(f, "BtnRes1")
				End Sub), Ok(), Pick("bak"), Ok(),  'ファイルのないフォルダ：再指定
				Pick(Function() IO.Directory.GetDirectories(BinDir & "home/bak")(0)), Ok())
	End Function

	<Fact>
	Public Sub BackupToDatedZipsAndRestore()
		Dim qLog() As String = RunApp(qPrg, "MenuTests.BackupRestore", 60)
		Dim qFol() As String = IO.Directory.GetDirectories(qPrg & "home/bak")
		Assert.Single(qFol)
		' Exactly one backup folder must exist, named with 14 digits.
		Assert.Matches("/\d{14}$", qFol(0))
		Dim qZip() As String = IO.Directory.GetFiles(qFol(0)).Select(Function(q) IO.Path.GetFileName(q)).OrderBy(Function(q) q).ToArray()
		Assert.Equal({"mib8x000.mdb.zip", "mib8x001.mdb.zip", "mib8xgrp.mdb.zip", "mib8xtpl.mdb.zip"}, qZip)
		Using oZip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(qFol(0) & "/mib8x001.mdb.zip")
			Assert.True(oZip("mib8x001.mdb").UsesEncryption)
			' A wrong password throwing BadPasswordException shows the entry is encrypted with a
			' password other than "x".
			Assert.Throws(Of Ionic.Zip.BadPasswordException)(Sub() oZip("mib8x001.mdb").ExtractWithPassword(New IO.MemoryStream, "x"))
		End Using
		Assert.True(Has(qLog, "msg バックアップ元に 必要なファイルがないようです"))
		Assert.True(Has(qLog, "msg リストアを完了いたしました"))
		' ExecuteScalar returns the first row only, so this checks that TblAax is the first table
		' in the restored file.
		Assert.Equal("TblAax", Sql(qPrg & "date/mib8x001.mdb", "SELECT name FROM sqlite_master"))
	End Sub

	' 空き容量の足りないバックアップ先（4 KB の小さなファイルシステム）は断る
	Public Shared Function BackupFull() As List(Of Func(Of Boolean))
		DatFill()
		' 16000 random bytes hardly compress, so the backup cannot fit on the 4 KB target and the
		' app must refuse it.
		Sql(BinDir & "date/mib8x000.mdb", "CREATE TABLE Big (B BLOB)", "INSERT INTO Big VALUES (randomblob(16000))")
		Return LclStt(True, Menu("BtnBak1"), Ok(), Pick("usb"), Ok(), Menu("BtnEnd1"))
	End Function

	<Fact>
	Public Sub Backup_RefusesTargetWithTooLittleRoom()
		Dim qUsb As String = qPrg & "home/usb"
		IO.Directory.CreateDirectory(qUsb)
		Dim p As Process = Process.Start("mount", "-t tmpfs -o size=4k /dev/mib8usb " & qUsb)  'Mono は /dev/ 名のものだけをドライブとする
		p.WaitForExit()
		' Mounting needs root; the assertion message says so instead of letting the test fail
		' later for an unclear reason.
		Assert.True(p.ExitCode = 0, "a small filesystem is needed (mount, as root)")
		Try
			Dim qLog() As String = RunApp(qPrg, "MenuTests.BackupFull", 60)
			Assert.True(Has(qLog, "msg バックアップ先の空き容量が、不足しています"), String.Join(vbLf, qLog))
			' The refusal must happen before any file or zip is written to the target.
			Assert.Empty(IO.Directory.GetFileSystemEntries(qUsb))
		Finally
			' umount runs in Finally so the mount never outlives the test.
			Process.Start("umount", qUsb).WaitForExit()
		End Try
	End Sub

	' ■ コンバージョン
	' 旧版 nVer のファイル（グループ情報 .grp、データ 000・001）をフォルダに作る：bZip はパスワード zip で
	Private Shared Sub OldFiles(ByVal qFol As String, ByVal nVer As Integer, ByVal qGrp As String, ByVal bZip As Boolean)
		Dim qTmp As String = NewDir()
		IO.Directory.CreateDirectory(qFol)
		For Each qNme As String In {"", "000", "001"}
			' An empty qNme gives the group file mib{nVer}x.grp; "000" and "001" give .mdb files,
			' and each row stores qGrp so the test can tell which version was converted.
			Dim qFil As String = qTmp & "mib" & nVer & "x" & If(qNme = "", ".grp", qNme & ".mdb")
			Select Case qNme
				Case "" : Sql(qFil, "CREATE TABLE TblGrp (Grp INTEGER PRIMARY KEY, Cla INTEGER, Cod TEXT, Nme TEXT, FilS INTEGER, Ext TEXT)",
					"INSERT INTO TblGrp VALUES (1, 0, '', '" & qGrp & "', 3, '')")
				Case "000" : Sql(qFil, "CREATE TABLE TblIni (Nme TEXT PRIMARY KEY, Val TEXT)", "INSERT INTO TblIni VALUES ('qOld', '" & qGrp & "')")
				Case Else : Sql(qFil, "CREATE TABLE TblAax (Ank INTEGER PRIMARY KEY, Aas TEXT, Aaf TEXT, Aao TEXT, Aam TEXT, Aar TEXT)",
					"INSERT INTO TblAax VALUES (7, '" & qGrp & "', '', '', '', '')")
			End Select
			If bZip Then
				' The zip password follows the pattern mib{nVer}pwd; the file goes at the zip
				' root, and the zip for the group file is named mib{nVer}x.zip.
				Using oZip As New Ionic.Zip.ZipFile With {.Password = "mib" & nVer & "pwd"}
					oZip.AddFile(qFil, "")
					oZip.Save(qFol & "mib" & nVer & "x" & qNme & ".zip")
				End Using
			Else
				IO.File.Copy(qFil, qFol & IO.Path.GetFileName(qFil))
			End If
		Next
	End Sub

	Public Shared Function Conv() As List(Of Func(Of Boolean))
		IO.Directory.CreateDirectory(BinDir & "home/empty")
		' Both versions go into one folder, so the conversion has to choose between v6 .mdb files
		' and v7 zips.
		OldFiles(BinDir & "home/old/", 6, "六", False)  'v6 の .mdb と v7 の zip：v7 を取る
		OldFiles(BinDir & "home/old/", 7, "七", True)
		Return LclStt(True, Act("MainMenuForm", Sub(f)
					' The product kind is changed on the live app object just before the click, so
					' the menu runs the other product's conversion path; it is set back to 1
					' before the second attempt.
					AC.o0App.nPrdKnd = 2  'スカイ製品の初期メニュー
					Driver.Click(f, "ConvertButton")
				End Sub), Ok(), Enter("■ 旧製品情報 ■", "TxtSko1", "12345", "TxtSko2", "pw", "TxtSko3", "old@example.jp"),
				Ok("BtnCan1"),  'リファレンスは断られる：再試行しない
				Act("MainMenuForm", Sub(f)
					AC.o0App.nPrdKnd = 1
					Driver.Click(f, "ConvertButton")
				End Sub), Ok(), Pick("empty"), Ok(), Pick("old"), Ok(), Ok())
	End Function

	<Fact>
	Public Sub Conversion_SkyRefusedThenV7FromZips()
		Dim oSvr As Process = StartServer(Root())
		Try
			Dim qLog() As String = RunApp(qPrg, "MenuTests.Conv", 90)
			Assert.True(Has(qLog, "msg エラーが発生しました"), String.Join(vbLf, qLog))
			' Picking the empty folder first produces a message that names the folder, and the old
			' folder is then picked.
			Assert.True(Has(qLog, "msg 指定した「" & qPrg & "home/empty」フォルダーには、"))
			Assert.True(Has(qLog, "msg コンバージョンを終了しました"))
		Finally
			oSvr.Kill()
		End Try
		Assert.Equal("七", Sql(qPrg & "date/mib8xgrp.mdb", "SELECT Nme FROM TblGrp WHERE Grp = 1"))
		Assert.Equal("七", Sql(qPrg & "date/mib8x000.mdb", "SELECT Val FROM TblIni WHERE Nme = 'qOld'"))
		Assert.Equal("七", Sql(qPrg & "date/mib8x001.mdb", "SELECT Aas FROM TblAax WHERE Ank = 7"))
		' Checks every folder under the program folder, at any depth, so no ProgramWxTmp
		' extraction folder survives the conversion.
		Assert.DoesNotContain(IO.Directory.GetDirectories(qPrg, "*", IO.SearchOption.AllDirectories), Function(q) q.Contains("ProgramWxTmp"))  '展開先は片付ける
	End Sub

	' 同じ版の .mdb と zip があれば .mdb を取る
	Public Shared Function ConvertMdb() As List(Of Func(Of Boolean))
		' Zips and .mdb files of the same version (7) sit side by side; the row text "ZIP" or
		' "MDB" shows which ones were read.
		OldFiles(BinDir & "home/old/", 7, "ZIP", True)
		OldFiles(BinDir & "home/old/", 7, "MDB", False)
		Return LclStt(True, Menu("ConvertButton"), Ok(), Pick("old"), Ok(), Ok())
	End Function

	<Fact>
	Public Sub Conversion_PrefersMdbOverZip()
		RunApp(qPrg, "MenuTests.ConvertMdb", 60)
		Assert.Equal("MDB", Sql(qPrg & "date/mib8xgrp.mdb", "SELECT Nme FROM TblGrp WHERE Grp = 1"))
	End Sub

	' ■ データフォルダー設定・データ補充
	Public Shared Function FillData() As List(Of Func(Of Boolean))
		IO.Directory.CreateDirectory(BinDir & "date")
		' A marker table in an existing 000 file lets the test check that data fill does not
		' overwrite files that are already there.
		Sql(BinDir & "date/mib8x000.mdb", "CREATE TABLE Mark (V TEXT)", "INSERT INTO Mark VALUES ('keep')")
		Return LclStt(True, Menu("BtnDatF"), Ok(), Ok())
	End Function

	Public Shared Function SetFolder() As List(Of Func(Of Boolean))
		' Multi-install with 2 seats; the test expects BtnDat1 to be enabled in this setup.
		RegSet("ist", "2")  'マルチインストール（2 台）
		IO.Directory.CreateDirectory(BinDir & "home/shared")
		Return LclStt(True, Act("MainMenuForm", Sub(f)
					Driver.Log("enabled " & Driver.Ctl(f, "BtnDat1").Enabled)
					Driver.Click(f, "BtnDat1")
				End Sub), Ok(), Pick("shared"), Ok())
	End Function

	<Fact>
	Public Sub DataFillKeepsExistingAndDataFolderSet()
		Dim qLog() As String = RunApp(qPrg, "MenuTests.FillData", 60)
		Assert.True(Has(qLog, "msg データ補充を完了しました"), String.Join(vbLf, qLog))
		Assert.Equal("keep", Sql(qPrg & "date/mib8x000.mdb", "SELECT V FROM Mark"))  '既存のファイルはそのまま
		' SQLite's COUNT(*) comes back as a Long, hence 0L; zero shows that no TblIni was added to
		' the kept file.
		Assert.Equal(0L, Sql(qPrg & "date/mib8x000.mdb", "SELECT COUNT(*) FROM sqlite_master WHERE name = 'TblIni'"))
		Assert.Equal("TblGrp", Sql(qPrg & "date/mib8xgrp.mdb", "SELECT name FROM sqlite_master"))
		Assert.Equal("TblAax", Sql(qPrg & "date/mib8xtpl.mdb", "SELECT name FROM sqlite_master"))
		Assert.Equal("TblAax", Sql(qPrg & "date/mib8x001.mdb", "SELECT name FROM sqlite_master"))

		qLog = RunApp(qPrg, "MenuTests.SetFolder", 60)
		Assert.Contains("enabled True", qLog)
		Assert.True(Has(qLog, "msg データフォルダーを変更しました"))
		' The stored folder ends with a slash, and it is read back through the same level-2
		' decoding.
		Assert.Equal(qPrg & "home/shared/", RegDec(qPrg, "fol"))
	End Sub

	' ■ エバー排他クリア・排他クリア
	Public Shared Function ExcClear() As List(Of Func(Of Boolean))
		RegSet("nbx", "T001", "mal", "user@example.jp")
		IO.Directory.CreateDirectory(BinDir & "date")
		' One tab-separated lock entry held by another PC, which the local clear must remove.
		IO.File.WriteAllText(BinDir & "date/mib8xexc.dat", "1" & vbTab & "OTHERPC" & vbTab & "2026/01/01 09:00:00" & vbCrLf)
		' Steps is used directly instead of LclStt because bCstExcEvr must be set inside the same
		' step, just before BtnSttL is clicked.
		Return Steps(Act("LaunchForm", Sub(f)
					AppUtility.o1Fnc.bCstExcEvr = True  'エバー排他管理のある製品
					Driver.Click(f, "BtnSttL")
				End Sub), Ok("BtnYes1"),
				Act("MainMenuForm", Sub(f)
					Driver.Log("shown " & Driver.Ctl(f, "BtnExcE").Visible)
					Driver.Click(f, "BtnExcE")
				End Sub), Ok(), Ok(), Menu("BtnExcS"), Ok(), Ok(), Menu("BtnEnd1"))
	End Function

	<Fact>
	Public Sub ExclusiveClear_FileAndCloud()
		Dim qRot As String = Root()
		' The cloud lock file sits in the stub server's tree under the customer number T001, which
		' ExcClear writes to the registry.
		Dim qUse As String = qRot & "ftp/public_html/mib8/evr/dat/T001/use.txt"
		IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(qUse))
		IO.File.WriteAllText(qUse, "1" & vbTab & "OTHERPC" & vbTab & "MAC" & vbTab & "2026/01/01 09:00:00" & vbCrLf)
		Dim oSvr As Process = StartServer(qRot)
		Try
			Dim qLog() As String = RunApp(qPrg, "MenuTests.ExcClear", 90)
			Assert.Contains("shown True", qLog)
			' Both clears, the cloud one and the local one, must each show the completion message
			' once.
			Assert.Equal(2, qLog.Count(Function(q) q.StartsWith("msg 排他管理情報を、全クリアしました")))
			Assert.DoesNotContain("OTHERPC", IO.File.ReadAllText(qPrg & "date/mib8xexc.dat"))
			Assert.False(IO.File.Exists(qUse))
			Dim qMal() As String = IO.Directory.GetFiles(qRot & "mail", "*.eml")
			' Each clear sends one mail to the registered address.
			Assert.Equal(2, qMal.Length)
			Assert.All(qMal, Sub(q) Assert.Contains("user@example.jp", IO.File.ReadAllText(q)))
		Finally
			oSvr.Kill()
		End Try
	End Sub

	' ■ ライセンス情報・ライセンス削除
	Public Shared Function Licence() As List(Of Func(Of Boolean))
		' The lmt value 20991231 is expected back as 2099/12/31 in the licence message.
		RegSet("sbs", "1", "knd", "1", "edi", "lit", "nbx", "T001", "app", "見本ソフト ライトエディション", "lmt", "20991231")
		Return LclStt(False, Menu("BtnInf1"), Ok(), Menu("BtnLix1"), Ok(), Ok())
	End Function

	Public Shared Function AfterLicence() As List(Of Func(Of Boolean))
		Return Steps(Act("LaunchForm", Sub(f)
					' Runs in a fresh process after deletion and logs what the app loaded, so the
					' test can check that nothing licensed came back.
					Driver.Log("sbs " & AC.o0App.nPrdSbs & " edi " & AC.o0App.qEdi & " nbx " & AC.o0App.qNbx)
					Driver.Click(f, "BtnEnd1")
				End Sub))
	End Function

	<Fact>
	Public Sub LicenceInfoAndDelete()
		Dim qLog() As String = RunApp(qPrg, "MenuTests.Licence", 60)
		Assert.True(Has(qLog, "msg ◆製品名：見本ソフト ライトエディション ◇有効期限：2099/12/31"), String.Join(vbLf, qLog))
		Assert.True(Has(qLog, "msg ライセンスを 削除しました"))
		Assert.Equal("", Reg(qPrg, "app", "sbs"))
		qLog = RunApp(qPrg, "MenuTests.AfterLicence", 60)
		Assert.Contains("sbs 0 edi  nbx ", qLog)
	End Sub

	' ■ 共有伝言・バージョン情報
	Public Shared Function Message() As List(Of Func(Of Boolean))
		RegSet("nbx", "T001")
		Return LclStt(True, Menu("BtnMes1"), Enter("MessageForm", "TxtMes1", "明日は休業です"),
				Menu("BtnVer1"), Press("VersionForm", "BtnCan1"), Menu("BtnEnd1"))
	End Function

	' 起動画面の伝言ラベル（有料版の接続後に呼ばれる aFst_Mes）：新しい伝言があれば色が付く
	Private Shared Function MesLabel() As Func(Of Boolean)
		Return Act("LaunchForm", Sub(f)
					' aFst_Mes is private, so it is invoked by reflection; the label turning
					' Maroon is what "new message" looks like.
					f.GetType().GetMethod("aFst_Mes", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
					Driver.Log("label " & (CType(f, LaunchForm).MessageLabel.ForeColor = Color.Maroon))
				End Sub)
	End Function

	' 同じお客様の別の PC：伝言ラベルを見てから初期メニューで共有伝言を開き、表示された伝言を記録して閉じる
	Public Shared Function MessageOther() As List(Of Func(Of Boolean))
		RegSet("nbx", "T001")
		Dim o As List(Of Func(Of Boolean)) = LclStt(True, Menu("BtnMes1"), Act("MessageForm", Sub(f)
					Driver.Log("mes " & Driver.Ctl(f, "TxtMes1").Text)
					Driver.Click(f, "BtnCan1")
				End Sub), Menu("BtnEnd1"))
		' The label check goes first, on LaunchForm before the local start, so it sees the state
		' before the menu opens the message.
		o.Insert(0, MesLabel())
		Return o
	End Function

	Public Shared Function MessageAgain() As List(Of Func(Of Boolean))
		Return Steps(MesLabel(), Press("LaunchForm", "BtnEnd1"))
	End Function

	<Fact>
	Public Sub SharedMessageAndVersion()
		Dim qRot As String = Root()
		' A second program folder acts as another PC of the same customer.
		Dim qOth As String = NewPrg()
		Dim oSvr As Process = StartServer(qRot)
		Try
			Dim qLog() As String = RunApp(qPrg, "MenuTests.Message", 60)
			Assert.True(Has(qLog, "form VersionForm"), String.Join(vbLf, qLog))
			Assert.Equal("明日は休業です", IO.File.ReadAllText(qRot & "ftp/public_html/mib8/evr/dat/T001/mib8xmes.txt"))
			' 別のプログラムフォルダ（別の HOME）：ラベルに色が付き、伝言はクラウドの写し。メニューで開いた後は色が付かない
			qLog = RunApp(qOth, "MenuTests.MessageOther", 60)
			Assert.True(qLog.Contains("label True"), String.Join(vbLf, qLog))
			Assert.Contains("mes 明日は休業です", qLog)
			' drive.log is removed so the repeat run starts with an empty file.
			IO.File.Delete(qOth & "drive.log")
			qLog = RunApp(qOth, "MenuTests.MessageAgain", 60)
			Assert.True(qLog.Contains("label False"), String.Join(vbLf, qLog))
		Finally
			oSvr.Kill()
		End Try
	End Sub

	' ■ データベース最適化・パスワード変更
	Public Shared Function PakPwd() As List(Of Func(Of Boolean))
		DatFill()
		' Filling and dropping a 300000-byte table leaves free pages, so only compaction can bring
		' the file under the 50000-byte limit, while the kept row proves no data was lost.
		Sql(BinDir & "date/mib8x001.mdb", "INSERT INTO TblAax (Ank, Aas) VALUES (1, 'keep')", "CREATE TABLE Big (B BLOB)",
			"INSERT INTO Big VALUES (zeroblob(300000))", "DROP TABLE Big")
		RegSet("nbx", "T001")
		' The password is stored with level 1 encoding and then level 2 on top.
		SaveSetting("mib8", "app", "pwd", AC.q_PwdEnc(2, AC.q_PwdEnc(1, "secret", False), False))
		' A wrong old password gives a message, and Wait(4) lets it finish before the retry; then
		' the old password and the new one twice are entered.
		Return LclStt(True, Menu("BtnPak1"), Ok(), Ok(),
				Menu("ChangePasswordButton"), Enter("PasswordDialog", "TxtPwd1", "wrong"), Ok(), Wait(4),
				Menu("ChangePasswordButton"), Enter("PasswordDialog", "TxtPwd1", "secret"), Enter("PasswordDialog", "TxtPwd1", "newpw"),
				Enter("PasswordDialog", "TxtPwd1", "newpw"), Ok(), Menu("BtnEnd1"))
	End Function

	<Fact>
	Public Sub CompactAndPasswordChange()
		Dim oSvr As Process = StartServer(Root())
		Try
			Dim qLog() As String = RunApp(qPrg, "MenuTests.PakPwd", 90)
			Assert.True(Has(qLog, "msg データベース最適化を終了しました"), String.Join(vbLf, qLog))
			Assert.True(Has(qLog, "msg パスワードが異なります"))
			Assert.True(Has(qLog, "msg クラウド接続で、エラー"))  'アカウントは代替サーバーが断る
		Finally
			oSvr.Kill()
		End Try
		' The upper bound is far below the 300000 bytes that were freed, so it fails if compaction
		' did not run.
		Assert.InRange(New IO.FileInfo(qPrg & "date/mib8x001.mdb").Length, 1, 50000)
		Assert.Equal("keep", Sql(qPrg & "date/mib8x001.mdb", "SELECT Aas FROM TblAax WHERE Ank = 1"))
	End Sub

	' ■ 規則：ファイル名、グループ情報の保存・読込
	<Fact>
	Public Sub Rule_FileNames()
		' Seven names cover group 0, a positive group, negative codes and another extension; they
		' must all be different and match mib8x*.*.
		Dim qNme() As String = {AppUtility.qZzc_FilNme("bas", 0), AppUtility.qZzc_FilNme("bas", 12), AppUtility.qZzc_FilNme("bas", -1),
				AppUtility.qZzc_FilNme("bas", -2), AppUtility.qZzc_FilNme("mdx", 12), AppUtility.qZzc_FilNme("etc", -11), AppUtility.qZzc_FilNme("etc", -21)}
		Assert.Equal("mib8x000.mdb", qNme(0))
		Assert.Equal("mib8x012.mdb", qNme(1))
		Assert.Equal("mib8x012.mdx", qNme(4))
		Assert.Equal(qNme.Length, qNme.Distinct().Count())
		Assert.All(qNme, Sub(q) Assert.True(q Like "mib8x*.*", q))
	End Sub

	<Fact>
	Public Sub Rule_GroupSaveLoadRoundTrip()
		With AC.o0App
			.nPrdSbs = 1 : .nPrdKnd = 1 : .qFolDatE = qPrg & "grp"
		End With
		AppUtility.o1Max.nGrpS = 3
		' ReDim (3) allocates indices 0 to 3 and clears them, and loading before any file exists
		' must return a non-empty error.
		ReDim AC.o0GrpA(3)
		Assert.NotEqual("", AppUtility.qZzc_GrpSveLod("lod", 0, 0))  'ファイルがなければエラー
		AC.o0GrpA(3).qGrp = "三課"
		AC.o0GrpA(3).qCla = "C3"
		' Saving with arguments 2 and 9 shows up after the reload as group 2's nFilS = 9.
		Assert.Equal("", AppUtility.qZzc_GrpSveLod("sve", 2, 9))
		' Clearing the array again makes the reload the only way the values can come back.
		ReDim AC.o0GrpA(3)
		Assert.Equal("", AppUtility.qZzc_GrpSveLod("lod", 0, 0))
		With AC.o0GrpA(3)
			Assert.Equal("三課", .qGrp)
			Assert.Equal("C3", .qCla)
		End With
		Assert.Equal(9, AC.o0GrpA(2).nFilS)
	End Sub
End Class
