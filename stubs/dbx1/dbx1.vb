' 代替：メインメニューの「データベース最適化」が実行するデータベース最適化ツール（dbx1.exe）。
' 引数「フォルダ パスワード」のフォルダにあるデータファイル（.mdb 等の SQLite）をすべて VACUUM で最適化する。
' Mono の Process.Start は引数の「\ 」を取り去るため、フォルダとパスワードが一続きで届くことがある
'（「/prog/tmpmib8pwd」）。そのときは存在するフォルダのうち最も長い先頭部分をフォルダとする。
Option Strict Off
Option Explicit On

Imports Mono.Data.Sqlite

Module dbx1

	Function Main(ByVal qArg() As String) As Integer
		Dim qAll As String = String.Join(" ", qArg)
		Dim qFol As String = ""

		For nG_c As Integer = qAll.Length To 1 Step -1                  'フォルダ部分を求める
			If IO.Directory.Exists(qAll.Substring(0, nG_c)) Then qFol = qAll.Substring(0, nG_c) : Exit For
		Next
		If qFol = "" Then Console.Error.WriteLine("dbx1: フォルダがありません：" & qAll) : Return 1

		Dim nRet As Integer = 0
		For Each qFil As String In IO.Directory.GetFiles(qFol)
			If Not bDbx_Sql(qFil) Then Continue For
			Try
				Using oCon As New SqliteConnection("Data Source=" & qFil & ";Version=3;")
					oCon.Open()
					Using oCmd As New SqliteCommand("VACUUM", oCon) : oCmd.ExecuteNonQuery() : End Using
				End Using
				Console.WriteLine("dbx1: 最適化 " & IO.Path.GetFileName(qFil))
			Catch ex As Exception
				Console.Error.WriteLine("dbx1: " & IO.Path.GetFileName(qFil) & "：" & ex.Message) : nRet = 2
			End Try
		Next
		Return nRet
	End Function

	'SQLite のデータファイルか（先頭16バイト）
	Private Function bDbx_Sql(ByVal qFil As String) As Boolean
		Dim oBuf(15) As Byte
		Using oStm As IO.FileStream = IO.File.OpenRead(qFil)
			If oStm.Read(oBuf, 0, 16) < 16 Then Return False
		End Using
		Return Text.Encoding.ASCII.GetString(oBuf) = "SQLite format 3" & Chr(0)
	End Function

End Module
