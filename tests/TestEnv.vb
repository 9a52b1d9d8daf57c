Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' テスト共通：プログラムフォルダ（bin）、一時フォルダ、代替サーバー、別プロセス起動
Public Module TestEnv
	''' <summary>
	''' Folder of the test assembly, taken from its CodeBase URI as a local path and ended with "/",
	''' because every path here is built by plain string concatenation.
	''' </summary>
	Public ReadOnly BinDir As String = IO.Path.GetDirectoryName(New Uri(GetType(TestEnv).Assembly.CodeBase).LocalPath) & "/"

	Public Function NewDir() As String
		' Each call makes a new folder under the system temp folder, named from the first 8 hex
		' digits of a GUID and ended with "/"; nothing here deletes it afterwards.
		Dim q As String = IO.Path.Combine(IO.Path.GetTempPath(), "mib8t_" & Guid.NewGuid().ToString("N").Substring(0, 8)) & "/"
		IO.Directory.CreateDirectory(q)
		Return q
	End Function

	''' <summary>
	''' Stub folder beside bin; StartApp also puts it first on PATH, so stub commands shadow real
	''' ones for the child.
	''' </summary>
	Public ReadOnly StubDir As String = BinDir & "../stubs/"
	' 代替サーバーのポート（HTTP, FTP, SMTP）：環境変数 TEST_PORTS で変えられる
	Public ReadOnly PortA() As String = If(Environment.GetEnvironmentVariable("TEST_PORTS"), "18180,18121,18125").Split(","c)

	' 一時のプログラムフォルダ：bin の写しと、代替サーバーへ向ける UrlMap を足した Tests.exe.config
	Public Function NewPrg() As String
		Dim q As String = NewDir()
		' Only the top-level files of bin are copied, not subfolders.
		For Each qFil As String In IO.Directory.GetFiles(BinDir)
			IO.File.Copy(qFil, q & IO.Path.GetFileName(qFil))
		Next
		' This folder becomes the child's HOME and TMPDIR, so its Mono registry (read by Reg) and
		' temp files stay inside this program folder.
		IO.Directory.CreateDirectory(q & "home")
		Dim oCfg As XDocument = XDocument.Load(q & "Tests.exe.config")
		' The vendor server config's appSettings element is appended as a new child of the root.
		oCfg.Root.Add(XDocument.Load(StubDir & "VendorServer/mib8.exe.config").Root.Element("appSettings"))
		oCfg.Save(q & "Tests.exe.config")
		' Ports are swapped by text: with TEST_PORTS "9000,9001,9002", ":18080/" becomes ":9000/";
		' the SMTP pattern has no trailing slash.
		IO.File.WriteAllText(q & "Tests.exe.config", IO.File.ReadAllText(q & "Tests.exe.config").Replace(":18080/", ":" & PortA(0) & "/").Replace(":18021/", ":" & PortA(1) & "/").Replace(":18025", ":" & PortA(2)))
		Return q
	End Function

	' 見積プログラムをシナリオ（クラス.メソッド）付きで子プロセスとして動かし、終わるまで待って記録を返す
	Public Function RunApp(ByVal qPrg As String, ByVal qScn As String, Optional ByVal nSec As Integer = 120) As String()
		Dim p As Process = StartApp(qPrg, qScn)
		' On timeout the child is killed, but the log is still read; ReadAllLines throws if
		' drive.log was never written.
		If Not p.WaitForExit(nSec * 1000) Then p.Kill()
		Return IO.File.ReadAllLines(qPrg & "drive.log")
	End Function

	Public Function StartApp(ByVal qPrg As String, ByVal qScn As String) As Process
		' The scenario is passed unquoted, so it must contain no spaces.
		Dim o As New ProcessStartInfo("mono", """" & qPrg & "Tests.exe"" " & qScn & " """ & qPrg & "drive.log""") With {.UseShellExecute = False}
		o.EnvironmentVariables("MONO_IOMAP") = "all"
		o.EnvironmentVariables("HOME") = qPrg & "home"
		o.EnvironmentVariables("TMPDIR") = qPrg & "home"
		o.EnvironmentVariables("XDG_OPEN_LOG") = qPrg & "xdg.log"
		o.EnvironmentVariables("PATH") = StubDir & ":" & Environment.GetEnvironmentVariable("PATH")
		Return Process.Start(o)
	End Function

	' 子プロセスのレジストリ値（なければ ""）
	Public Function Reg(ByVal qPrg As String, ByVal qSec As String, ByVal qKey As String) As String
		' Mono keeps the per-user registry as XML under HOME, one values.xml per section.
		Dim qFil As String = qPrg & "home/.mono/registry/CurrentUser/software/vb and vba program settings/mib8/" & qSec & "/values.xml"
		If Not IO.File.Exists(qFil) Then Return ""
		' If several value elements share the name, the first one wins.
		Dim oVal As XElement = XDocument.Load(qFil).Root.Elements("value").FirstOrDefault(Function(x) x.@name = qKey)
		Return If(oVal Is Nothing, "", oVal.Value)
	End Function

	Public Function RunMono(ByVal qExe As String, ByVal qArg As String) As Process
		' Only MONO_IOMAP is set, so the child inherits the test process's HOME and shares its
		' registry.
		Dim o As New ProcessStartInfo("mono", """" & qExe & """ " & qArg) With {.UseShellExecute = False}
		o.EnvironmentVariables("MONO_IOMAP") = "all"
		Return Process.Start(o)
	End Function

	' 代替サーバー（VendorServer）を root で起動し、ready を待つ
	Public Function StartServer(ByVal qRoot As String) As Process
		Dim o As New ProcessStartInfo("mono", """" & BinDir & "VendorServer.exe"" """ & qRoot & """ " & String.Join(" ", PortA)) With {
			.UseShellExecute = False, .RedirectStandardOutput = True}
		Dim p As Process = Process.Start(o)
		Dim q As String
		' The loop ends on "ready" or at end of stream; if the server dies first, the exited
		' process is returned, and there is no timeout.
		Do
			q = p.StandardOutput.ReadLine()
		Loop Until q Is Nothing OrElse q = "ready"
		Return p
	End Function

	Public Function WaitFor(ByVal f As Func(Of Boolean), Optional ByVal nSec As Integer = 60) As Boolean
		Dim oEnd As Date = Now.AddSeconds(nSec)
		' Polls every 200 ms and returns False once the deadline passes with f still false.
		Do Until f()
			If Now > oEnd Then Return False
			Threading.Thread.Sleep(200)
		Loop
		Return True
	End Function
End Module
