' 業者クラウドのメール送信サーバー（smtp.vendor-cloud.example）の代替：受けたメールを root/mail に 1 通 1 ファイルで保存
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading

Module SmtpSink
	Private n0Cnt As Integer

	Public Sub aConn(ByVal oCli As TcpClient)
		oCli.ReceiveTimeout = 300000
		Dim oNs As NetworkStream = oCli.GetStream()
		Dim oRd As New StreamReader(oNs, o0L1)
		Dim oWr As New StreamWriter(oNs, o0L1)
		Dim aRep As Action(Of String) = Sub(q)
											 aTrc("SMTP < " & q)
											 oWr.Write(q & vbCrLf)
											 oWr.Flush()
										 End Sub
		Dim qFrm As String = "", oTo As New List(Of String)
		aRep("220 127.0.0.1 VendorServer SMTP ready")
		Do
			Dim qLin As String = oRd.ReadLine()
			If qLin Is Nothing Then Exit Do
			aTrc("SMTP > " & qLin)
			Dim qUp As String = qLin.ToUpperInvariant()
			Dim qCmd As String = qUp.Split(" "c)(0)
			Select Case qCmd
				Case "EHLO"
					' SIZE is advertised, but DATA never checks the message size against it.
					aRep("250-127.0.0.1 Hello" & vbCrLf & "250-AUTH LOGIN PLAIN" & vbCrLf & "250-8BITMIME" & vbCrLf & "250 SIZE 52428800")
				Case "HELO" : aRep("250 127.0.0.1 Hello")
				Case "MAIL" : qFrm = qArg(qLin) : oTo.Clear() : aRep("250 OK")
				Case "RCPT" : oTo.Add(qArg(qLin)) : aRep("250 OK")
				Case "RSET" : qFrm = "" : oTo.Clear() : aRep("250 OK")
				Case "NOOP" : aRep("250 OK")
				Case "VRFY" : aRep("252 Cannot verify")
				Case "QUIT" : aRep("221 Bye") : Exit Do
				' Any mechanism and any credentials get 235: the credential lines sent are read
				' and discarded without checking, unlike a real mail server.
				Case "AUTH"
					Dim s() As String = qLin.Split(" "c)
					If s.Length >= 2 AndAlso s(1).ToUpperInvariant() = "LOGIN" Then
						If s.Length < 3 Then aRep("334 VXNlcm5hbWU6") : oRd.ReadLine()
						aRep("334 UGFzc3dvcmQ6") : oRd.ReadLine()
					ElseIf s.Length = 2 Then
						aRep("334 ") : oRd.ReadLine()
					End If
					aRep("235 Authentication successful")
				Case "DATA"
					aRep("354 End data with <CR><LF>.<CR><LF>")
					Dim oSb As New Text.StringBuilder
					oSb.Append("X-Envelope-From: " & qFrm & vbCrLf)
					For Each q As String In oTo
						oSb.Append("X-Envelope-To: " & q & vbCrLf)
					Next
					Do
						Dim qDat As String = oRd.ReadLine()
						If qDat Is Nothing Then Return
						If qDat = "." Then Exit Do
						If qDat.StartsWith(".") Then qDat = qDat.Substring(1)
						oSb.Append(qDat & vbCrLf)
					Loop
					Dim n As Integer = Interlocked.Increment(n0Cnt)
					Dim qFil As String = Path.Combine(q0Rot, "mail", Date.Now.ToString("yyyyMMddHHmmssfff") & "_" & n & ".eml")
					File.WriteAllText(qFil & ".tmp", oSb.ToString, o0L1)
					File.Move(qFil & ".tmp", qFil)
					qFrm = "" : oTo.Clear()
					aRep("250 OK queued as " & n)
				Case Else : aRep("502 Command not implemented")
			End Select
		Loop
	End Sub

	'「MAIL FROM:<a@b> SIZE=..」→ a@b
	Private Function qArg(ByVal qLin As String) As String
		Dim n1 As Integer = qLin.IndexOf("<"c), n2 As Integer = qLin.IndexOf(">"c)
		If n1 >= 0 AndAlso n2 > n1 Then Return qLin.Substring(n1 + 1, n2 - n1 - 1)
		n1 = qLin.IndexOf(":"c)
		Return If(n1 < 0, "", qLin.Substring(n1 + 1).Trim.Split(" "c)(0))
	End Function
End Module
