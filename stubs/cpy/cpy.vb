' 代替：自動更新が実行するコピー処理（cpy.exe）。一つ目のフォルダの全ファイルを二つ目のフォルダへ上書きコピーする。
' Mono の Process.Start は引数の「\ 」を一字にまとめるため、二つの絶対パスが一つの引数で届くことがある
'（「/prog/temp/prog/」）。そのときは後ろの絶対パスで前を始まるところで分ける。
Module cpy

	Function Main(ByVal qArg() As String) As Integer
		Dim qSrc As String = ""
		Dim qDst As String = ""

		If qArg.Length >= 2 Then
			qSrc = qArg(0) : qDst = qArg(1)
		ElseIf qArg.Length = 1 Then
			For nG_c As Integer = 1 To qArg(0).Length - 1
				qDst = qArg(0).Substring(nG_c)
				qSrc = qArg(0).Substring(0, nG_c)
				If qDst.StartsWith("/") AndAlso qSrc.StartsWith(qDst) Then Exit For
				qDst = ""
			Next
		End If
		If qDst = "" OrElse Not IO.Directory.Exists(qSrc) Then
			Console.Error.WriteLine("cpy: " & String.Join(" ", qArg))
			Return 1
		End If

		For Each qFil As String In IO.Directory.GetFiles(qSrc, "*", IO.SearchOption.AllDirectories)
			Dim qTgt As String = IO.Path.Combine(qDst, qFil.Substring(qSrc.TrimEnd("/"c, "\"c).Length + 1))
			IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(qTgt))
			IO.File.Copy(qFil, qTgt, True)
		Next
		Return 0
	End Function

End Module
