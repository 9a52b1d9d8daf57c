' 業者のウェブサイト（www.vendor-site.example / www.vendor-cloud.example）の代替：root/www のファイルを返す HTTP
Imports System.IO
Imports System.Net.Sockets

Module HttpSite
	Public Sub aConn(ByVal oCli As TcpClient)
		oCli.ReceiveTimeout = 30000
		Dim oNs As NetworkStream = oCli.GetStream()
		Dim oRd As New StreamReader(oNs, o0L1)
		Dim qReq As String = oRd.ReadLine()
		If qReq Is Nothing Then Return
		aTrc("HTTP " & qReq)
		Dim oHdr As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
		Do
			Dim qLin As String = oRd.ReadLine()
			If String.IsNullOrEmpty(qLin) Then Exit Do
			Dim n As Integer = qLin.IndexOf(":"c)
			If n > 0 Then oHdr(qLin.Substring(0, n).Trim) = qLin.Substring(n + 1).Trim
		Loop
		'本文は読み捨て（100-continue 待ちの時は送らせない）
		Dim qLen As String = Nothing, qExp As String = Nothing
		oHdr.TryGetValue("Expect", qExp)
		If oHdr.TryGetValue("Content-Length", qLen) AndAlso qExp Is Nothing Then
			Dim nRst As Long = CLng(Val(qLen)), oBuf(8191) As Char
			Do While nRst > 0
				Dim n As Integer = oRd.Read(oBuf, 0, CInt(Math.Min(nRst, oBuf.Length)))
				If n <= 0 Then Exit Do
				nRst -= n
			Loop
		End If

		Dim qPrt() As String = qReq.Split(" "c)
		Dim qMth As String = qPrt(0).ToUpperInvariant()
		Dim bHed As Boolean = (qMth = "HEAD")
		If qPrt.Length < 2 Then aSnd(oNs, 400, "Bad Request", Nothing, bHed) : Return
		Dim qUrl As String = qPrt(1)
		Dim n2 As Integer = qUrl.IndexOf("://")
		If n2 >= 0 Then n2 = qUrl.IndexOf("/"c, n2 + 3) : qUrl = If(n2 < 0, "/", qUrl.Substring(n2))
		n2 = qUrl.IndexOfAny({"?"c, "#"c})
		If n2 >= 0 Then qUrl = qUrl.Substring(0, n2)
		Dim qPth As String = Uri.UnescapeDataString(qUrl)

		Dim qWww As String = Path.Combine(q0Rot, "www")
		Dim qFil As String = qReal(qWww, qPth)
		If bLic(qPth) Then
			aSnd(oNs, 403, "Forbidden", Nothing, bHed)
		ElseIf qMth <> "GET" AndAlso Not bHed Then
			aSnd(oNs, 405, "Method Not Allowed", Nothing, bHed)
		Else
			If qFil IsNot Nothing AndAlso Directory.Exists(qFil) Then qFil = Path.Combine(qFil, "index.html")
			If qFil Is Nothing OrElse Not File.Exists(qFil) Then
				aSnd(oNs, 404, "Not Found", Nothing, bHed)
			Else
				aSnd(oNs, 200, "OK", File.ReadAllBytes(qFil), bHed)
			End If
		End If
		'相手が閉じるまで待つ（未読データでの RST を避ける）
		Try
			oCli.Client.Shutdown(SocketShutdown.Send)
			oCli.ReceiveTimeout = 2000
			Dim oTmp(4095) As Byte
			Do While oNs.Read(oTmp, 0, oTmp.Length) > 0
			Loop
		Catch
		End Try
	End Sub

	Private Sub aSnd(ByVal oNs As Stream, ByVal nSts As Integer, ByVal qSts As String, ByVal oBdy() As Byte, ByVal bHed As Boolean)
		' Files are always sent as application/octet-stream whatever their extension, and error
		' bodies as text/plain, unlike a usual web server that picks the type from the extension;
		' each response also ends the connection, so keep-alive is never offered.
		Dim qTyp As String = "application/octet-stream"
		If oBdy Is Nothing Then oBdy = o0L1.GetBytes(nSts & " " & qSts & vbCrLf) : qTyp = "text/plain"
		Dim qHdr As String = "HTTP/1.1 " & nSts & " " & qSts & vbCrLf &
			"Content-Type: " & qTyp & vbCrLf &
			"Content-Length: " & oBdy.Length & vbCrLf &
			"Connection: close" & vbCrLf & vbCrLf
		Dim oH() As Byte = o0L1.GetBytes(qHdr)
		oNs.Write(oH, 0, oH.Length)
		If Not bHed Then oNs.Write(oBdy, 0, oBdy.Length)
		oNs.Flush()
	End Sub
End Module
