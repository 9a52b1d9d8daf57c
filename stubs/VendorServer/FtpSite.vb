' 業者クラウドの FTP サーバー（ftp.vendor-cloud.example）の代替：root/ftp を公開、ログインは何でも可
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Module FtpSite
	Private ReadOnly o0Ci As CultureInfo = CultureInfo.InvariantCulture

	Public Sub aConn(ByVal oCli As TcpClient)
		Dim oSes As New FtpSes
		oSes.aRun(oCli)
	End Sub

	Private Class FtpSes
		Private oWr As StreamWriter
		Private qCwd As String = "/"
		Private oPsv As TcpListener
		Private qRnf As String
		Private qFtp As String = Path.Combine(q0Rot, "ftp")

		Private Sub aRep(ByVal qTxt As String)
			aTrc("FTP < " & qTxt)
			oWr.Write(qTxt & vbCrLf)
			oWr.Flush()
		End Sub

		Public Sub aRun(ByVal oCli As TcpClient)
			Dim oNs As NetworkStream = oCli.GetStream()
			Dim oRd As New StreamReader(oNs, New Text.UTF8Encoding(False))
			oWr = New StreamWriter(oNs, New Text.UTF8Encoding(False))
			aRep("220 VendorServer FTP ready")
			Try
				Do
					Dim qLin As String = oRd.ReadLine()
					If qLin Is Nothing Then Exit Do
					aTrc("FTP > " & qLin)
					Dim n As Integer = qLin.IndexOf(" "c)
					Dim qCmd As String = If(n < 0, qLin, qLin.Substring(0, n)).ToUpperInvariant()
					Dim qArg As String = If(n < 0, "", qLin.Substring(n + 1))
					Try
						If Not bCmd(qCmd, qArg) Then Exit Do
					Catch ex As Exception
						aRep("550 " & ex.Message.Replace(vbCr, " ").Replace(vbLf, " "))
					End Try
				Loop
			Finally
				If oPsv IsNot Nothing Then oPsv.Stop()
			End Try
		End Sub

		'仮想パス（/ 始まり、. と .. を解決）
		Private Function qVp(ByVal qArg As String) As String
			Dim q As String = qArg.Replace("\"c, "/"c)
			If Not q.StartsWith("/") Then q = qCwd.TrimEnd("/"c) & "/" & q
			Dim oSeg As New List(Of String)
			For Each s As String In q.Split("/"c)
				If s = "" OrElse s = "." Then Continue For
				If s = ".." Then
					If oSeg.Count > 0 Then oSeg.RemoveAt(oSeg.Count - 1)
				Else
					oSeg.Add(s)
				End If
			Next
			Return "/" & String.Join("/", oSeg)
		End Function

		'False で接続を閉じる
		Private Function bCmd(ByVal qCmd As String, ByVal qArg As String) As Boolean
			Select Case qCmd
				' Any user name and password are accepted, and no command waits for login, whereas
				' a standard FTP server checks credentials and refuses commands sent before login.
				Case "USER" : aRep("331 Password required") : Return True
				Case "PASS" : aRep("230 Logged in") : Return True
				Case "QUIT" : aRep("221 Bye") : Return False
				Case "OPTS", "TYPE", "MODE", "STRU", "NOOP" : aRep("200 OK") : Return True
				Case "ALLO" : aRep("202 Not needed") : Return True
				Case "SYST" : aRep("215 UNIX Type: L8") : Return True
				Case "FEAT"
					aRep("211-Features:" & vbCrLf & " SIZE" & vbCrLf & " MDTM" & vbCrLf &
						 " PASV" & vbCrLf & " EPSV" & vbCrLf & " UTF8" & vbCrLf & "211 End") : Return True
				Case "PWD" : aRep("257 """ & qCwd.Replace("""", """""") & """ is current directory") : Return True
				Case "PASV", "EPSV"
					If oPsv IsNot Nothing Then oPsv.Stop()
					oPsv = New TcpListener(IPAddress.Loopback, 0)
					oPsv.Start()
					Dim nP As Integer = CType(oPsv.LocalEndpoint, IPEndPoint).Port
					If qCmd = "PASV" Then
						aRep("227 Entering Passive Mode (127,0,0,1," & (nP \ 256) & "," & (nP Mod 256) & ")")
					Else
						aRep("229 Entering Extended Passive Mode (|||" & nP & "|)")
					End If
					Return True
			End Select

			'以下はパスを取るコマンド
			If qCmd = "LIST" OrElse qCmd = "NLST" Then
				Dim qA As String = ""
				For Each s As String In qArg.Split(" "c)
					If s <> "" AndAlso Not s.StartsWith("-") Then qA = If(qA = "", s, qA & " " & s)
				Next
				qArg = qA
			End If
			Dim qV As String = qVp(qArg)
			Dim qR As String = qReal(qFtp, qV)
			Select Case qCmd
				Case "CWD", "CDUP", "LIST", "NLST", "RETR", "STOR", "APPE", "DELE", "SIZE", "MDTM", "MKD", "RMD", "RNFR", "RNTO"
					If qCmd = "CDUP" Then qV = qVp("..") : qR = qReal(qFtp, qV)
					If qR Is Nothing OrElse bLic(qV) Then aClsDat() : aRep("550 Permission denied") : Return True
				Case Else
					' Active mode (PORT, EPRT) and every other command not listed above get 502
					' here, so clients must use PASV or EPSV, while a standard server also offers
					' active transfers.
					aRep("502 Command not implemented") : Return True
			End Select

			Dim bFil As Boolean = File.Exists(qR), bDir As Boolean = Directory.Exists(qR)
			Select Case qCmd
				Case "CWD", "CDUP"
					If bDir Then qCwd = qV : aRep("250 Directory changed to " & qV) Else aRep("550 No such directory")
				Case "SIZE"
					If bFil Then aRep("213 " & New FileInfo(qR).Length) Else aRep("550 No such file")
				Case "MDTM"
					If bFil Then aRep("213 " & File.GetLastWriteTimeUtc(qR).ToString("yyyyMMddHHmmss", o0Ci)) Else aRep("550 No such file")
				Case "DELE"
					If bFil Then File.Delete(qR) : aRep("250 Deleted") Else aRep("550 No such file")
				Case "MKD"
					If bFil OrElse bDir OrElse Not Directory.Exists(Path.GetDirectoryName(qR)) Then
						aRep("550 Cannot create directory")
					Else
						Directory.CreateDirectory(qR) : aRep("257 """ & qV & """ created")
					End If
				Case "RMD"
					If bDir AndAlso qV <> "/" Then Directory.Delete(qR) : aRep("250 Removed") Else aRep("550 No such directory")
				Case "RNFR"
					If bFil OrElse bDir Then qRnf = qR : aRep("350 Ready for RNTO") Else aRep("550 No such file")
				Case "RNTO"
					If qRnf Is Nothing OrElse bFil OrElse bDir Then
						aRep("550 Rename failed")
					ElseIf Directory.Exists(qRnf) Then
						Directory.Move(qRnf, qR) : aRep("250 Renamed")
					Else
						File.Move(qRnf, qR) : aRep("250 Renamed")
					End If
					qRnf = Nothing
				Case "LIST", "NLST"
					If Not bFil AndAlso Not bDir Then aClsDat() : aRep("550 No such file or directory") : Return True
					Dim oSb As New Text.StringBuilder
					Dim oEnt As IEnumerable(Of FileSystemInfo)
					If bDir Then oEnt = New DirectoryInfo(qR).GetFileSystemInfos().OrderBy(Function(o) o.Name, StringComparer.Ordinal) Else oEnt = {New FileInfo(qR)}
					For Each o As FileSystemInfo In oEnt
						If qCmd = "NLST" Then
							oSb.Append(o.Name & vbCrLf)
						Else
							Dim bD As Boolean = TypeOf o Is DirectoryInfo
							oSb.Append(If(bD, "drwxr-xr-x", "-rw-r--r--") & " 1 owner group " &
									   If(bD, 0, CType(o, FileInfo).Length).ToString.PadLeft(10) & " " &
									   o.LastWriteTime.ToString("MMM dd HH:mm", o0Ci) & " " & o.Name & vbCrLf)
						End If
					Next
					Dim oLst() As Byte = Text.Encoding.UTF8.GetBytes(oSb.ToString)
					aXfr(Sub(oDs) oDs.Write(oLst, 0, oLst.Length))
				Case "RETR"
					If Not bFil Then aClsDat() : aRep("550 No such file") : Return True
					Using oFs As New FileStream(qR, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
						aXfr(Sub(oDs) oFs.CopyTo(oDs))
					End Using
				Case "STOR", "APPE"
					If bDir OrElse Not Directory.Exists(Path.GetDirectoryName(qR)) Then aClsDat() : aRep("553 Cannot store here") : Return True
					Using oFs As New FileStream(qR, If(qCmd = "APPE", FileMode.Append, FileMode.Create), FileAccess.Write, FileShare.Read)
						aXfr(Sub(oDs) oDs.CopyTo(oFs))
					End Using
			End Select
			Return True
		End Function

		'パッシブのデータ接続で転送（150 → 転送 → 226）
		Private Sub aXfr(ByVal aDo As Action(Of Stream))
			Dim oDc As TcpClient = Nothing
			Try
				If oPsv Is Nothing Then aRep("425 Use PASV first") : Return
				Dim oTsk = oPsv.AcceptTcpClientAsync()
				aRep("150 Opening data connection")
				If Not oTsk.Wait(20000) Then Throw New IOException("no data connection")
				oDc = oTsk.Result
				Using oDs As NetworkStream = oDc.GetStream()
					aDo(oDs)
				End Using
				oDc.Close()
				aRep("226 Transfer complete")
			Catch ex As Exception
				If oDc IsNot Nothing Then oDc.Close()
				aRep("426 Transfer aborted: " & ex.Message.Replace(vbCr, " ").Replace(vbLf, " "))
			Finally
				aClsDat()
			End Try
		End Sub

		Private Sub aClsDat()
			If oPsv IsNot Nothing Then oPsv.Stop() : oPsv = Nothing
		End Sub
	End Class
End Module
