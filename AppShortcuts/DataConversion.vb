Option Strict Off
Option Explicit On

Imports Mono.Data.Sqlite

''' <summary>
''' 旧版（v6／v7）データのコンバージョン
''' </summary>
Module DataConversion

	'@------------------------------------------------------------------------------
	'　コンバージョン（qPthRef の旧版 nVer のファイル「mib{nVer}x.grp」（グループ情報）、
	'　　「mib{nVer}x000.mdb」～（データ）を、この版のデータフォルダのファイルへ取り込む）
	'　　旧ファイルも SQLite：その表を、この版のファイルの同名の表と置き換える（グループ情報は qZzc_FilNme("bas", -2) へ）。
	'　　bEvr が False（スカイ）なら、取り込んだファイルをクラウドサーバーへ送る。最後にグループ情報を読み直す。
	'-------------------------------------------------------------------------------
	Public Sub aZzv_Aaa(ByVal oSta As StatusStrip, ByVal oLbl As ToolStripStatusLabel, ByVal nVer As Integer, ByVal qPthRef As String, ByVal bEvr As Boolean)
		' nErr and qErr are filled by the cloud upload below and passed to the retry prompt when
		' it fails.
		Dim nErr As Integer = 0
		Dim qErr As String = ""
		Dim qSrc As String
		Dim qFil As String

		' q_AddYen runs before the path conversion, so a bare file name can be appended to qPthRef
		' directly.
		qPthRef = AppCommon.q_PthOs(AppCommon.q_AddYen(qPthRef))      '「C:\…」も展開先と同じくこの OS の区切りで読む
		' Index -2 is the group information file and 1 to nGrpS are the data files. Each one is
		' converted, then uploaded, before the next one starts.
		For nIdx As Integer = -2 To AppUtility.o1Max.nGrpS
			If nIdx = -1 Then Continue For                          '電子帳簿テンプレートは変換しない
			' Example with nVer 7: index -2 gives "mib7x.grp". A data index adds 1000 before
			' q_StrRit is applied, and the name ends in ".mdb".
			qSrc = qPthRef & "mib" & nVer & "x" & If(nIdx = -2, ".grp", AppCommon.q_StrRit((nIdx + 1000).ToString, 3, 0) & ".mdb")
			' An old file that does not exist is skipped without a message, so only the groups the
			' old version actually has are converted.
			If Not IO.File.Exists(qSrc) Then Continue For
			' The target name uses the same index, so the .grp contents go to qZzc_FilNme("bas",
			' -2).
			qFil = AppUtility.qZzc_FilNme("bas", nIdx)
			oLbl.Text = "　コンバージョン中です（" & IO.Path.GetFileName(qSrc) & " → " & qFil & "）・・・"
			' Refresh repaints the strip straight away, because this loop holds the UI thread
			' until every file is done.
			oSta.Refresh()
			' aZzv_Tbl is retried until it succeeds or the user declines. Declining leaves this
			' target unchanged, but the upload below still runs for it.
			Do
				Try
					Call aZzv_Tbl(qSrc, AppUtility.qZzc_FolDat & qFil)
					Exit Do
				Catch ex As Exception
					If Not MessageBoxHelper.b_ErrRetry(Err.Number, "ファイルエラー", ex.Message) Then Exit Do
				End Try
			Loop
			' OrElse short-circuits, so when bEvr is True no upload is tried at all. Otherwise the
			' upload is repeated until it returns True or the user declines.
			Do Until bEvr OrElse CloudService.bSky_UplFilEch(AppCommon.o0App.nSvrNbr, CloudService.o0SksA(AppCommon.o0App.nSvrNbr).qFtpSkyDat & AppCommon.o0App.qNbx & "/", AppUtility.qZzc_FolDat, qFil, nErr, qErr)
				If Not MessageBoxHelper.b_ErrRetry(nErr, "クラウドエラー", qErr) Then Exit Do
			Loop
		Next
		' The group information is reloaded only after every file has been imported, so the
		' converted .grp contents take effect.
		AppCommon.q0Dmy = AppUtility.qZzc_GrpSveLod("lod", 0, 0, 0, "")        'グループ情報を読み直す
	End Sub

	'旧データファイルの表を、この版のファイルの同名の表として置き換える（ファイルがなければ作る）
	Private Sub aZzv_Tbl(ByVal qSrc As String, ByVal qDst As String)
		' The statements are gathered while the reader is open and run only after it is disposed,
		' all in one transaction.
		Dim qSqlA As New List(Of String)
		' There is no FailIfMissing here, so a missing target file is created.
		Using oCon As New SqliteConnection("Data Source=" & qDst & ";Version=3;")
			oCon.Open()
			' The old file's path is passed as a parameter value rather than pasted into the SQL
			' text.
			Using oCmd As New SqliteCommand("ATTACH DATABASE @src AS zold", oCon)
				oCmd.Parameters.AddWithValue("@src", qSrc) : oCmd.ExecuteNonQuery()
			End Using
			' Only tables are read. The "sqlite_%" filter leaves out SQLite's internal tables, and
			' the old file's indexes and triggers are not recreated.
			Using oCmd As New SqliteCommand("SELECT name, sql FROM zold.sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite_%'", oCon), oRdr As SqliteDataReader = oCmd.ExecuteReader()
				Do While oRdr.Read()
					' Each table gets three statements: drop it in main, run the old CREATE
					' statement, then copy its rows. The CREATE text has no schema prefix, so the
					' table is created in main. Tables that exist only in the target are left as
					' they are.
					qSqlA.Add("DROP TABLE IF EXISTS main.[" & CStr(oRdr(0)) & "]") : qSqlA.Add(CStr(oRdr(1)))
					qSqlA.Add("INSERT INTO main.[" & CStr(oRdr(0)) & "] SELECT * FROM zold.[" & CStr(oRdr(0)) & "]")
				Loop
			End Using
			' If any statement fails, the transaction is disposed without Commit and rolls back,
			' so the target keeps its earlier tables. The exception then reaches the retry prompt
			' in aZzv_Aaa.
			Using oTrn As SqliteTransaction = oCon.BeginTransaction()
				For Each qSql As String In qSqlA
					Using oCmd As New SqliteCommand(qSql, oCon, oTrn) : oCmd.ExecuteNonQuery() : End Using
				Next
				oTrn.Commit()
			End Using
		End Using
	End Sub

End Module
