Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' テスト共通：プログラムフォルダ（bin）、一時フォルダ、代替サーバー、別プロセス起動
Public Module TestEnv
	Public ReadOnly BinDir As String = IO.Path.GetDirectoryName(New Uri(GetType(TestEnv).Assembly.CodeBase).LocalPath) & "/"

	Public Function NewDir() As String
		Dim q As String = IO.Path.Combine(IO.Path.GetTempPath(), "mib8t_" & Guid.NewGuid().ToString("N").Substring(0, 8)) & "/"
		IO.Directory.CreateDirectory(q)
		Return q
	End Function

	Public Function RunMono(ByVal qExe As String, ByVal qArg As String) As Process
		Dim o As New ProcessStartInfo("mono", """" & qExe & """ " & qArg) With {.UseShellExecute = False}
		o.EnvironmentVariables("MONO_IOMAP") = "all"
		Return Process.Start(o)
	End Function

	' 代替サーバー（VendorServer）を root で起動し、ready を待つ
	Public Function StartServer(ByVal qRoot As String) As Process
		Dim o As New ProcessStartInfo("mono", """" & BinDir & "VendorServer.exe"" """ & qRoot & """ 18180 18121 18125") With {
			.UseShellExecute = False, .RedirectStandardOutput = True}
		Dim p As Process = Process.Start(o)
		Dim q As String
		Do
			q = p.StandardOutput.ReadLine()
		Loop Until q Is Nothing OrElse q = "ready"
		Return p
	End Function

	Public Function WaitFor(ByVal f As Func(Of Boolean), Optional ByVal nSec As Integer = 60) As Boolean
		Dim oEnd As Date = Now.AddSeconds(nSec)
		Do Until f()
			If Now > oEnd Then Return False
			Threading.Thread.Sleep(200)
		Loop
		Return True
	End Function
End Module
