' 業者のウェブサイト・クラウド（HTTP／FTP／SMTP）の代替：起動処理と共通部品
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
	Public q0Rot As String                                       'ルートフォルダ（www, ftp, mail）
	Public ReadOnly o0L1 As Text.Encoding = Text.Encoding.GetEncoding(28591)   'バイトそのまま
	Public ReadOnly b0Trc As Boolean = Environment.GetEnvironmentVariable("VENDORSERVER_TRACE") = "1"

	'使い方：VendorServer.exe <root> [httpPort ftpPort smtpPort]
	Function Main(ByVal args() As String) As Integer
		If args.Length < 1 Then
			Console.Error.WriteLine("usage: VendorServer.exe <root folder> [httpPort ftpPort smtpPort]")
			Return 2
		End If
		q0Rot = Path.GetFullPath(args(0)).TrimEnd(Path.DirectorySeparatorChar)
		' These defaults differ from the standard HTTP, FTP and SMTP ports 80, 21 and 25, so
		' clients must be pointed at these ports.
		Dim nPrt() As Integer = {18080, 18021, 18025}
		For i As Integer = 0 To 2
			If args.Length > i + 1 Then nPrt(i) = CInt(args(i + 1))
		Next
		Try
			For Each qSub As String In {"www", "ftp", "mail"}
				Directory.CreateDirectory(Path.Combine(q0Rot, qSub))
			Next
			aLsn(nPrt(0), AddressOf HttpSite.aConn)
			aLsn(nPrt(1), AddressOf FtpSite.aConn)
			aLsn(nPrt(2), AddressOf SmtpSink.aConn)
		Catch ex As Exception
			Console.Error.WriteLine("VendorServer: " & ex.Message)
			Return 1
		End Try
		Console.WriteLine("ready")
		Console.Out.Flush()
		Thread.Sleep(Timeout.Infinite)
		Return 0
	End Function

	'待受け開始：接続ごとにスレッド、例外はその接続だけで終わる
	Private Sub aLsn(ByVal nPrt As Integer, ByVal aHnd As Action(Of TcpClient))
		' Bound to loopback only, these servers take no connections from other machines, unlike
		' public servers.
		Dim oLsn As New TcpListener(IPAddress.Loopback, nPrt)
		'Mono はソケットに SO_REUSEADDR を既定で付ける（ReuseAddress を指定すると SO_REUSEPORT も付き二重起動できてしまう）
		oLsn.Start()
		aThr(Sub()
				 Do
					 Try
						 Dim oCli As TcpClient = oLsn.AcceptTcpClient()
						 aThr(Sub()
								  Try
									  aHnd(oCli)
								  Catch ex As Exception
									  aTrc("! " & ex.Message)
								  Finally
									  oCli.Close()
								  End Try
							  End Sub)
					 Catch ex As Exception
						 aTrc("! accept " & ex.Message)
						 Thread.Sleep(100)
					 End Try
				 Loop
			 End Sub)
	End Sub

	Public Sub aThr(ByVal aRun As ThreadStart)
		Dim oThr As New Thread(aRun)
		oThr.IsBackground = True
		oThr.Start()
	End Sub

	Public Sub aTrc(ByVal qTxt As String)
		If b0Trc Then Console.Error.WriteLine(qTxt)
	End Sub

	'ライセンスデータ（.sku/.skv、旧製品の ref）は常に拒否
	Public Function bLic(ByVal qPth As String) As Boolean
		Dim q As String = qPth.Replace("\"c, "/"c).ToLowerInvariant()
		Return q.EndsWith(".sku") OrElse q.EndsWith(".skv") OrElse (q & "/").Contains("/ref/")
	End Function

	'仮想パス（/ 区切り）→ 実パス。ルート外は Nothing
	Public Function qReal(ByVal qBas As String, ByVal qVp As String) As String
		Try
			Dim qRel As String = qVp.Replace("\"c, "/"c).TrimStart("/"c).Replace("/"c, Path.DirectorySeparatorChar)
			Dim qFul As String = Path.GetFullPath(Path.Combine(qBas, qRel)).TrimEnd(Path.DirectorySeparatorChar)
			If qFul = qBas OrElse qFul.StartsWith(qBas & Path.DirectorySeparatorChar) Then Return qFul
		Catch
		End Try
		Return Nothing
	End Function
End Module
