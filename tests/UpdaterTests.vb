Imports Xunit
Imports AutoUpdater

' 自動更新（AutoUpdater.exe を別プロセスで起動し、レジストリ mib8\zzz\upx で指令する）
Public Class UpdaterTests
	''' <summary>
	''' xUnit makes a new instance for each test, so every test gets fresh server-root and program
	''' folders.
	''' </summary>
	Private ReadOnly qRoot As String = NewDir()
	Private ReadOnly qPrg As String = NewDir()

	Private Function Upx() As String
		' Reads the test process's own registry; because RunMono keeps HOME, this is the store the
		' updater writes.
		Return GetSetting("mib8", "zzz", "upx", "")
	End Function

	' 更新リストを置き、プログラムフォルダを用意して自動更新を起動する
	Private Function StartUpdater(ByVal qLst As String, Optional ByVal qReg As String = "") As Process
		IO.Directory.CreateDirectory(qRoot & "www/upd")
		IO.File.WriteAllText(qRoot & "www/upd/mib8.upx", qLst)
		IO.File.WriteAllText(qRoot & "www/upd/mib8new1.txt", "one")
		IO.File.WriteAllText(qRoot & "www/upd/mib8new2.txt", "two")
		IO.File.Copy(BinDir & "AutoUpdater.exe", qPrg & "AutoUpdater.exe")
		IO.File.Copy(BinDir & "cpy.exe", qPrg & "cpy.exe")
		' A fake program that only writes a "started" marker, so a restart by the updater can be
		' detected.
		IO.File.WriteAllText(qPrg & "mib8.exe", "#!/bin/sh" & vbLf & "echo ok > """ & qPrg & "started""" & vbLf)
		Process.Start("chmod", "+x " & qPrg & "mib8.exe").WaitForExit()
		SaveSetting("mib8", "zzz", "upx", qReg)
		Return RunMono(qPrg & "AutoUpdater.exe", "<stt> mib8 8.0.2.07 mib8.exe mib8 http://127.0.0.1:" & PortA(0) & "/upd/ mib8.upx <end>")
	End Function

	Private Function Run(ByVal qLst As String, ByVal qCmd As String) As Process
		Dim oSvr As Process = StartServer(qRoot)
		Try
			Dim p As Process = StartUpdater(qLst)
			' Waits up to 60 s for any reply; only "nec" is answered with qCmd, while other values
			' such as "non" are left alone.
			Assert.True(WaitFor(Function() Upx() <> ""))
			If Upx() = "nec" Then SaveSetting("mib8", "zzz", "upx", qCmd)
			Assert.True(p.WaitForExit(90000))
			Return p
		Finally
			' The server is killed even when an assertion above fails.
			oSvr.Kill()
		End Try
	End Function

	<Fact>
	Public Sub NewerList_DownloadsCopiesRestartsAndClears()
		' List format: the version on the first line, then one file name per line.
		Run("8.0.2.08" & vbLf & "mib8new1.txt" & vbLf & "mib8new2.txt" & vbLf, "upd")
		Assert.Equal("one", IO.File.ReadAllText(qPrg & "mib8new1.txt"))
		Assert.Equal("two", IO.File.ReadAllText(qPrg & "mib8new2.txt"))
		Assert.True(WaitFor(Function() IO.File.Exists(qPrg & "started"), 10))
		Assert.Equal("", Upx())
	End Sub

	<Fact>
	Public Sub ListNotNewer_WritesNonAndEnds()
		Run("8.0.2.07" & vbLf & "mib8new1.txt" & vbLf, "upd")
		Assert.Equal("non", Upx())
		Assert.False(IO.File.Exists(qPrg & "mib8new1.txt"))
	End Sub

	<Fact>
	Public Sub NameOutsideTempFolder_RefusedNothingCopied()
		' The "../x" entry makes the whole update refused, so even the valid mib8new1.txt is not
		' copied.
		Run("8.0.2.08" & vbLf & "mib8new1.txt" & vbLf & "../x" & vbLf, "upd")
		Assert.False(IO.File.Exists(qPrg & "mib8new1.txt"))
		Assert.False(IO.File.Exists(qPrg & "x"))
		Assert.Equal("", Upx())
	End Sub

	<Fact>
	Public Sub EndCommand_EndsWithoutUpdate()
		Run("8.0.2.08" & vbLf & "mib8new1.txt" & vbLf, "end")
		Assert.False(IO.File.Exists(qPrg & "mib8new1.txt"))
		Assert.False(IO.File.Exists(qPrg & "started"))
		Assert.Equal("", Upx())
	End Sub

	' 起動時に nec（応答済み）なら、更新リストを読まずに指令を待つ
	<Fact>
	Public Sub NecAtStart_WaitsForCommand()
		Dim p As Process = StartUpdater("8.0.2.07" & vbLf, "nec")
		' WaitFor returning False means upx stayed "nec" for the full 8 seconds.
		Assert.False(WaitFor(Function() Upx() <> "nec", 8))
		SaveSetting("mib8", "zzz", "upx", "end")
		Assert.True(p.WaitForExit(30000))
		Assert.Equal("", Upx())
	End Sub

	' 更新リストの判定：新しい／同じ・古い／読めない
	<Fact>
	Public Sub WebUpx_ComparesVersionAndReadsList()
		Dim nS As Integer = 0
		Dim qA() As String = Nothing
		IO.File.WriteAllText(qRoot & "a.upx", "8.0.2.08" & vbCrLf & "a.dll" & vbCrLf & "sub/b.txt" & vbCrLf)
		' nS receives the file count 2, and names start at index 1, so qA(2) is the second name.
		Assert.True(AppCommon.b_WebUpx("file://" & qRoot & "a.upx", "8.0.2.07", nS, qA))
		Assert.Equal(2, nS)
		Assert.Equal("sub/b.txt", qA(2))
		Assert.False(AppCommon.b_WebUpx("file://" & qRoot & "a.upx", "8.0.2.08", nS, qA))
		Assert.False(AppCommon.b_WebUpx("file://" & qRoot & "a.upx", "8.0.2.09", nS, qA))
		' A missing list file gives False rather than an exception.
		Assert.False(AppCommon.b_WebUpx("file://" & qRoot & "none.upx", "8.0.2.07", nS, qA))
	End Sub
End Class
