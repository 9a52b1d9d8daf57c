Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports Mono.Data.Sqlite

''' <summary>
''' 見積プログラムの共通処理（画面の体裁・ヘルプ・サイト・データファイル・グループ情報・明細行計算・マスター・印刷前設定）。
''' データファイルは SQLite（Mono.Data.Sqlite）で、ファイル名は qZzc_FilNme だけが決める。
''' </summary>
Module AppUtility

	'@------------------------------------------------------------------------------
	'　共通宣言（Public）
	'-------------------------------------------------------------------------------
	Public Structure FncStr             '機能の有無（aZza_Set・aZza_LicPay が設定）
		''' <summary>
		''' Each flag switches one feature on or off. aZzc_AamHedFmt ANDs bSuuS, bTax and bCost with
		''' the header's own use flags, so a column stays hidden while its feature is off.
		''' aZzc_Aam4CptX applies the second quantity only when bSuuS is set. bZzc_Exc takes the
		''' group lock only when bCstExcEvr is set.
		''' </summary>
		Public bAamAdd As Boolean
		Public bAarPge As Boolean
		Public bCldBak As Boolean           'クラウドバックアップ
		Public bCost As Boolean             '原価・粗利列
		Public bEle As Boolean              '電子帳簿保存
		Public bFra As Boolean
		Public bMal As Boolean
		Public bMlx As Boolean
		Public bNbx As Boolean
		Public bPdf As Boolean
		Public bPrnKub As Boolean
		Public bPrsUtl As Boolean
		Public bRowKil As Boolean
		Public bRowZap As Boolean
		Public bSch As Boolean
		Public bSir As Boolean
		Public bSumS As Boolean
		Public bSuuS As Boolean             '数量予備・単位予備列
		Public bTax As Boolean              '税区分列
		Public bTnk As Boolean
		Public bTpl As Boolean
		Public bZipAdr As Boolean           '郵便番号辞書
		Public bDcp As Boolean              '書類クラウド提示
		Public bSx0 As Boolean              '弊社サーバー送信
		Public bCstExcEvr As Boolean        'エバー排他管理
	End Structure

	Public Structure MaxStr             '最大数制限
		''' <summary>
		''' nGrpS sets the upper bound of the file loops in bZzc_DatFill, nZzc_MdbS and
		''' qZzc_GrpSveLod, and the valid range checked by bZzc_Exc. nMasS caps the total master
		''' rows. nAamMin is the last fallback page length in aZzc_Aam2Prw. An nCtgS above 1 makes
		''' aZzc_Mas ask for a category.
		''' </summary>
		Public nAamAdd As Integer           '最大明細行追加分
		Public nAamMax As Integer           '最大明細行数（頁）
		Public nAamMin As Integer           '最小明細行数（頁）
		Public nAamRowS As Integer          '明細行総数
		Public nAarOneRowS As Integer
		Public nAasRowS As Integer          '書類登録数（グループ当たり）
		Public nCopS As Integer             '自社情報数
		Public nCtgS As Integer             'カテゴリー数
		Public nGrpS As Integer             'グループ数
		Public nJmpAas As Integer
		Public nJmpPrv As Integer
		Public nLgoS As Integer
		Public nMasS As Integer             'マスター登録数
		Public nPrfS As Integer             '印刷書式数
	End Structure

	Public Structure FndStr             '検索項目
		''' <summary>
		''' aZzc_IniSch resets every field here to False or an empty string.
		''' </summary>
		Public bEnt As Boolean
		Public qFnd1 As String
		Public qFnd2 As String
		Public qFnd3 As String
		Public qFnd4 As String
		Public qFnd5 As String
		Public qFnd6 As String
		Public qFnd7 As String
		Public qFnd8 As String
	End Structure

	Public Structure RowStr             '内部行情報
		Public nClpRowS As Integer
		Public qClp As String
	End Structure

	Public Structure MasStr             'マスター呼出・登録（MasterForm・Form31M との受け渡し）
		Public bEnt As Boolean              'ＯＫで True
		Public nCtg As Integer              'カテゴリー
		''' <summary>
		''' aZzc_Mas first stores the kind here (3000 plus the row-attribute index). Just before
		''' opening the master form it overwrites this with the operation code: 1 for recall, 3 for
		''' edit.
		''' </summary>
		Public nKnd As Integer              '種類（3000 ＋ 行属性番号）
		Public nRowS As Integer             '行数
		Public qClp As String               '行（品名１～原価単価の14列）のクリップ
		Public qKnd As String               '種類の名称
	End Structure

	Public Structure SelStr             '選択画面（SelectForm・SelectGroupForm との受け渡し）
		''' <summary>
		''' Callers treat bEnt = False as a cancel and abandon what they were doing. For example,
		''' aZzc_Mas exits when the category choice is not confirmed.
		''' </summary>
		Public bEnt As Boolean              'ＯＫで True
		Public nSel As Integer              '選択番号
		Public qDsp As String               '表示名
		Public qKnd As String               '選択肢の種類（"ctg" 等）
		Public qSel As String               '選択名称
	End Structure

	''' <summary>
	''' These module-level values are the shared hand-over area between this module and the forms.
	''' The matching aZzc_Ini* routine must run before a form is opened, so no answer from an
	''' earlier use leaks into the next one.
	''' </summary>
	Public o1Fnc As FncStr
	Public o1Max As MaxStr
	Public o1Fnd As FndStr
	Public o1Row As RowStr
	Public o1MasT As MasStr
	Public o1SelT As SelStr

	''' <summary>
	''' The same name is used to create, read and write the group table. Changing it here moves all
	''' three uses together.
	''' </summary>
	Private Const z2TblGrp As String = "TblGrp"                 'グループ情報テーブル
	Private Const z2MsgWai As String = "　しばらくお待ちください・・・"
	''' <summary>
	''' Together these two fields let nested wait displays keep the status text from before the
	''' first wait. Only that text is restored later.
	''' </summary>
	Private b2MsgWai As Boolean = False         'aZzc_Msg 待機表示中
	Private q2MsgBak As String = ""             'aZzc_Msg 待機前の状態表示

	'@------------------------------------------------------------------------------
	'　画面の体裁（タイトル・状態表示・背景色）
	'-------------------------------------------------------------------------------
	Public Sub aZzc_FrmSty(ByVal oFrm As Form, ByVal oLbl As ToolStripStatusLabel, ByVal qTtl As String, ByVal qMsg As String)
		oFrm.Text = qTtl & "　" & z1AppNme
		oFrm.BackColor = o1ClrBak
		oLbl.Text = qMsg
	End Sub

	'@------------------------------------------------------------------------------
	'　スプレッドの配色（nSht：シート番号、nKnd：1 編集色１、他 編集色２）
	'　　背景色を持たない列に編集エリア色を付ける
	'-------------------------------------------------------------------------------
	Public Sub aZzc_XssClr(ByVal oXss As FpSpread, ByVal nSht As Integer, ByVal nKnd As Integer)
		' An nKnd of 1 selects o1ClrEdt1; any other value, including 0, selects o1ClrEdt2. nSht is
		' one-based, so sheet 1 maps to Sheets(0).
		Dim oClr As Color = If(nKnd = 1, o1ClrEdt1, o1ClrEdt2)
		With oXss.Sheets(nSht - 1)
			For nCol As Integer = 0 To .ColumnCount - 1
				' Only columns with no colour of their own are painted. Columns that already have
				' a colour keep it, and calling this again does not repaint them.
				If .Columns(nCol).BackColor = Color.Empty Then .Columns(nCol).BackColor = oClr
			Next
		End With
	End Sub

	'@------------------------------------------------------------------------------
	'　ヘルプ（画面キーのページ）・フォルダ（1 ソフトのフォルダ、他 データフォルダ）・サイト
	'-------------------------------------------------------------------------------
	Public Sub aZzc_Hlp(ByVal oFrm As Form, ByVal qKey As String)
		oFrm.Cursor = Cursors.WaitCursor
		' Builds an ms-its URL of the form "ms-its:<app folder><help file>::/<key>.htm", so the
		' page named by qKey inside the compiled help file is opened. bPrc_Stt catches its own
		' errors, so the cursor is restored even when the launch fails.
		Call bPrc_Stt("ms-its:" & AppCommon.q_AppPth(True) & z1FilHlp & "::/" & qKey & ".htm")
		oFrm.Cursor = Cursors.Default
	End Sub

	Public Sub aZzc_Fol(ByVal oFrm As Form, ByVal nKnd As Integer)
		oFrm.Cursor = Cursors.WaitCursor
		' An nKnd of 1 opens the program folder; anything else opens the active data folder. Both
		' paths end with a separator.
		Call bPrc_Stt(If(nKnd = 1, AppCommon.q_AppPth(True), qZzc_FolDat()))
		oFrm.Cursor = Cursors.Default
	End Sub

	''' <summary>
	''' bAsk のとき確認し、［OK］でページを開く。開いたとき True。
	''' </summary>
	Public Function bZzc_Sit(ByVal bAsk As Boolean, ByVal qUrl As String) As Boolean
		If bAsk Then
			q0Msg = "ブラウザを起動して、次のページを表示します。" & vbCrLf & vbCrLf & qUrl & vbCrLf & vbCrLf & "よろしいですか？"
			q0Ttl = "■ ブラウザ起動 ■"
			' Any answer other than 1, the OK result, returns False without launching anything.
			If MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then Return False
		End If
		' The URL goes through q_UrlMap before launching. Returning bPrc_Stt's result means a
		' failed launch also gives False.
		Return bPrc_Stt(AppCommon.q_UrlMap(qUrl))
	End Function

	'　ページ・フォルダ・文書を開く（開けなければエラー表示）
	Private Function bPrc_Stt(ByVal qTgt As String) As Boolean
		Try
			If Environment.OSVersion.Platform = PlatformID.Unix Then
				'Mono は既定の開き方（xdg-open）を起動できないため、直接呼ぶ（引数の \ と " は逃がす）
				Process.Start("xdg-open", """" & qTgt.Replace("\", "\\").Replace("""", "\""") & """")
			Else
				' On other platforms the shell resolves the target by itself, whether it is a URL,
				' a folder or a document.
				Process.Start(qTgt)
			End If
			Return True
		Catch ex As Exception
			q0Msg = "次の内容を開くことができませんでした。" & vbCrLf & vbCrLf & qTgt & vbCrLf & vbCrLf & "エラー内容： " & ex.Message
			q0Ttl = "■ 起動エラー ■"
			n0Dmy = MessageBoxHelper.n_MsgBox(4, q0Msg, q0Ttl, 30, True)
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　弊社サーバーメンテ表示（メンテファイル：空・"0" なし、"1" 既定の表示、他 その１行目を表示）
	'-------------------------------------------------------------------------------
	Public Sub aZzc_Mnt(ByVal oLbl As Label, ByVal oTmr As System.Windows.Forms.Timer)
		Dim qTxt As String = ""
		' A failed HTTP fetch is treated the same as an empty file, so the maintenance label is
		' hidden.
		If AppCommon.b_WebHttpGet(1, z1UrlMib & z1FilMnt, qTxt, 0, "") = False Then qTxt = ""
		qTxt = If(qTxt, "").Trim
		' An empty text or "0" means no maintenance. "1" shows the label with the text it already
		' has. Any other text replaces the label with that text's first line.
		Dim bMnt As Boolean = (qTxt <> "" AndAlso qTxt <> "0")
		' The split is on LF and the piece is then trimmed, so the CR of a CRLF file is dropped.
		' For example, "Stopped<CR><LF>details" shows "Stopped".
		If bMnt AndAlso qTxt <> "1" Then oLbl.Text = qTxt.Split(ControlChars.Lf)(0).Trim
		oLbl.Visible = bMnt
		oTmr.Enabled = True                                 '一定間隔で再確認
	End Sub

	'@------------------------------------------------------------------------------
	'　製品名称（bNme：ソフト名を付ける）
	'-------------------------------------------------------------------------------
	Public Function qZzc_AppNme(ByVal bNme As Boolean, ByVal qEdi As String, ByVal nIstS As Integer) As String
		' Any qEdi other than "hyp" yields the Lite name. The machine-count suffix is added only
		' when nIstS is above 1; for example, 3 gives "（マルチ3台）".
		Dim qRet As String = If(qEdi = "hyp", "ハイパエディション", "ライトエディション")
		If nIstS > 1 Then qRet &= "（マルチ" & nIstS & "台）"
		Return If(bNme, z1AppNme & " " & qRet, qRet)
	End Function

	'@------------------------------------------------------------------------------
	'　ファイル名（ファイル名を決める唯一の場所。すべて z1FilHed & "*.*" に合う）
	'　　"bas" 0 以上 z1FilHed & 3桁 & ".mdb"（000 システム）、-1 電子帳簿テンプレート、-2 グループ情報
	'　　"mdx" スカイの作業控え（"bas" の拡張子 .mdx）、"etc" -11 排他管理、-21 共有伝言
	'-------------------------------------------------------------------------------
	Public Function qZzc_FilNme(ByVal qKnd As String, ByVal nIdx As Integer) As String
		Select Case qKnd
			Case "bas"
				Select Case nIdx
					Case -1 : Return z1FilHed & "tpl.mdb"
					Case -2 : Return z1FilHed & "grp.mdb"
					' Format pads the index to three digits: 5 gives "005", and 0 gives "000", the
					' system file. Values above 999 produce more digits.
					Case Else : Return z1FilHed & Format(nIdx, "000") & ".mdb"
				End Select
			Case "mdx"
				' The backup name is derived from the "bas" name, so the two always pair up. For
				' example, ...012.mdb becomes ...012.mdx.
				Return IO.Path.ChangeExtension(qZzc_FilNme("bas", nIdx), ".mdx")
			Case "etc"
				Select Case nIdx
					Case -11 : Return z1FilHed & "exc.dat"
					Case -21 : Return z1FilHed & "mes.txt"
				End Select
		End Select
		' Unknown kinds, and "etc" indexes other than -11 and -21, return an empty name. A caller
		' that prepends a folder then gets the folder path alone.
		Return ""
	End Function

	'@------------------------------------------------------------------------------
	'　使用中のデータフォルダ（末尾に区切り文字）：無料版 qFolDatF、スカイ qFolDatS、他 qFolDatE
	'-------------------------------------------------------------------------------
	Public Function qZzc_FolDat() As String
		With AppCommon.o0App
			' When nPrdSbs is not 1, qFolDatF is used. When it is 1 and nPrdKnd is 2, qFolDatS is
			' used. Otherwise qFolDatE is used. Every result is normalised, so callers can append
			' a file name directly.
			If .nPrdSbs <> 1 Then Return qPth_Nrm(.qFolDatF)
			If .nPrdKnd = 2 Then Return qPth_Nrm(.qFolDatS)
			Return qPth_Nrm(.qFolDatE)
		End With
	End Function

	'　フォルダパスをこの環境の区切り文字にそろえ、末尾に区切り文字を付ける
	Private Function qPth_Nrm(ByVal qFol As String) As String
		Dim cSep As Char = IO.Path.DirectorySeparatorChar
		qFol = If(qFol, "")
		qFol = AppCommon.q_PthOs(qFol)
		' An empty input stays empty, so no bare separator (a root path) is returned. For example,
		' "/data/est" becomes "/data/est/", and "/data/est/" is left unchanged.
		If qFol <> "" AndAlso Not qFol.EndsWith(cSep) Then qFol &= cSep
		Return qFol
	End Function

	'@------------------------------------------------------------------------------
	'　データフォルダ設定（変更してレジストリに保存、変更したとき True）
	'-------------------------------------------------------------------------------
	Public Function bZzc_FolSet(ByVal bAsk As Boolean) As Boolean
		Dim qFol As String
		q0Ttl = "■ データフォルダー設定 ■"
		If bAsk Then
			q0Msg = "データフォルダーを変更します。" & vbCrLf & vbCrLf & "現在のデータフォルダー：" & AppCommon.o0App.qFolDatE & vbCrLf & vbCrLf & "よろしいですか？"
			If MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then Return False
		End If
		' An empty result from the folder picker counts as a cancel. Nothing is changed, and False
		' is returned.
		qFol = AppCommon.q_FolRef("データフォルダーを指定してください。", AppCommon.o0App.qFolDatE, False)
		If qFol = "" Then Return False
		With AppCommon.o0App
			.qFolDatE = AppCommon.q_AddYen(qFol)
			' The new folder is encoded with q_PwdEnc before it is written under the app's
			' "app/fol" setting. The success flag is not checked.
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "fol", AppCommon.q_PwdEnc(2, .qFolDatE, False), 0, "")    '格納フォルダ
			q0Msg = "データフォルダーを変更しました。" & vbCrLf & vbCrLf & .qFolDatE & vbCrLf & vbCrLf & "整合性保持のため、" & z1AppNme & "を終了します。"
		End With
		n0Dmy = MessageBoxHelper.n_MsgBox(1, q0Msg, q0Ttl, 30, True)
		' True tells the caller the folder changed. The message announces that the program will
		' close, but nothing here closes it.
		Return True
	End Function

	'@------------------------------------------------------------------------------
	'　データ補充：フォルダにないデータファイルを作る（あるファイルには触れない）
	'
	'　データファイルの構成（SQLite）
	'　　000（システム）：z1TblIni・z1TblHed・z1TblPrs（Nme TEXT PRIMARY KEY, Val TEXT）
	'　　　　　　　　　　　構造体のフィールドごとに一行（Nme フィールド名、Val 値）
	'　　　　　　　　　　　z1TblMas（Ctg INTEGER, Knd TEXT, Seq INTEGER, Clp TEXT）
	'　　　　　　　　　　　マスター一行ごとに一行（Ctg カテゴリー、Knd 種類 CStr(o1MasT.nKnd)、
	'　　　　　　　　　　　Seq カテゴリー・種類内の順、Clp 品名１～原価単価14列のタブ区切り）
	'　　001～（グループ）・-1（電子帳簿テンプレート）：z1TblAax（Ank INTEGER PRIMARY KEY,
	'　　　　　　　　　　　Aas TEXT, Aaf TEXT, Aao TEXT, Aam TEXT, Aar TEXT）書類一件ごとに一行
	'　　　　　　　　　　　（Ank 書類番号、他 各シートのクリップ）
	'　　-2（グループ情報）：TblGrp（Grp INTEGER PRIMARY KEY, Cla INTEGER, Cod TEXT, Nme TEXT,
	'　　　　　　　　　　　FilS INTEGER, Ext TEXT）o0GrpA の一件ごとに一行
	'-------------------------------------------------------------------------------
	Public Function bZzc_DatFill(ByVal qFol As String) As Boolean
		Dim qPth As String = ""
		Try
			' The folder is normalised first, so the file names can be appended. CreateDirectory
			' does nothing when the folder already exists.
			qFol = qPth_Nrm(qFol)
			IO.Directory.CreateDirectory(qFol)
			' The loop covers -2 (group info), -1 (template), 0 (system) and 1 to nGrpS (groups).
			' Index -1 falls into Case Else, so the template gets the same document table as a
			' group file.
			For nIdx As Integer = -2 To o1Max.nGrpS
				qPth = qFol & qZzc_FilNme("bas", nIdx)
				' Files that already exist are skipped entirely, even when a table is missing from
				' them. Later code such as aZzc_Mas therefore uses CREATE TABLE IF NOT EXISTS.
				If Not IO.File.Exists(qPth) Then
					' Opening an SQLite connection on a path that does not exist creates the empty
					' file. The tables are then added on that connection.
					Using oCon As SqliteConnection = oDb_Opn(qPth)
						Select Case nIdx
							Case -2
								Call oDb_Exe(oCon, False, "CREATE TABLE " & z2TblGrp & " (Grp INTEGER PRIMARY KEY, Cla INTEGER, Cod TEXT, Nme TEXT, FilS INTEGER, Ext TEXT)")
							Case 0
								For Each qTbl As String In {z1TblIni, z1TblHed, z1TblPrs}
									Call oDb_Exe(oCon, False, "CREATE TABLE " & qTbl & " (Nme TEXT PRIMARY KEY, Val TEXT)")
								Next
								Call oDb_Exe(oCon, False, "CREATE TABLE " & z1TblMas & " (Ctg INTEGER, Knd TEXT, Seq INTEGER, Clp TEXT)")
							Case Else
								Call oDb_Exe(oCon, False, "CREATE TABLE " & z1TblAax & " (Ank INTEGER PRIMARY KEY, Aas TEXT, Aaf TEXT, Aao TEXT, Aam TEXT, Aar TEXT)")
						End Select
					End Using
				End If
			Next
			Return True
		Catch ex As Exception
			q0Msg = "データ補充でエラーがありました。" & vbCrLf & vbCrLf & qPth & vbCrLf & "エラー内容： " & ex.Message
			q0Ttl = "■ データ補充 ■"
			n0Dmy = MessageBoxHelper.n_MsgBox(4, q0Msg, q0Ttl, 30, True)
			Return False
		End Try
	End Function

	'　データファイルを開く
	Private Function oDb_Opn(ByVal qPth As String) As SqliteConnection
		Dim oCon As New SqliteConnection("Data Source=" & qPth & ";Version=3;")
		oCon.Open()
		Return oCon
	End Function

	'　SQL 実行（値は @p0, @p1 … で渡す）、bScl：先頭の値を返す
	Private Function oDb_Exe(ByVal oCon As SqliteConnection, ByVal bScl As Boolean, ByVal qSql As String, ByVal ParamArray oPrm() As Object) As Object
		Using oCmd As New SqliteCommand(qSql, oCon)
			' Values bind as @p0, @p1 and so on, in argument order. With no extra arguments,
			' UBound of the empty array is -1 and nothing is bound.
			For nIdx As Integer = 0 To UBound(oPrm)
				oCmd.Parameters.AddWithValue("@p" & nIdx, oPrm(nIdx))
			Next
			' With bScl, the first column of the first row is returned as an object. Otherwise the
			' affected-row count is returned, boxed.
			If bScl Then Return oCmd.ExecuteScalar()
			Return oCmd.ExecuteNonQuery()
		End Using
	End Function

	'@------------------------------------------------------------------------------
	'　データファイルの合計バイト数（qFilA(1)～qFilA(nMax + 1)、失敗は -1）
	'-------------------------------------------------------------------------------
	Public Function mZzc_DatCapacity(ByVal nMax As Integer, ByVal qFilA() As String,
									 Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Long
		Dim mRet As Long = 0
		Try
			' Index 0 is ignored. The loop runs from 1 to the smaller of nMax + 1 and the array's
			' upper bound. For example, nMax 3 with qFilA(0 To 10) sums indexes 1 to 4.
			For nIdx As Integer = 1 To Math.Min(nMax + 1, UBound(qFilA))
				' Empty entries are skipped. A listed file that does not exist makes
				' FileInfo.Length throw, so the whole call returns -1 with the error number and
				' text.
				If qFilA(nIdx) <> "" Then mRet += New IO.FileInfo(qFilA(nIdx)).Length
			Next
			Return mRet
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return -1
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　データフォルダにある作業ファイル（-1～nGrpS）の名前と控え（.mdx）名、件数を返す
	'-------------------------------------------------------------------------------
	Public Function nZzc_MdbS(ByRef qMdb() As String, ByRef qMdbBak() As String) As Integer
		Dim nRet As Integer = 0
		' The scan starts at -1, so the template is counted but the group-info file (-2) is not.
		For nIdx As Integer = -1 To o1Max.nGrpS
			If IO.File.Exists(qZzc_FolDat() & qZzc_FilNme("bas", nIdx)) Then
				nRet += 1
				' Results are stored from index 1. Both arrays are grown together only when qMdb
				' is too short, and entries past the returned count keep whatever the caller had
				' there. For example, if the template and groups 1 and 3 exist, the call returns
				' 3: tpl, 001, 003.
				If nRet > UBound(qMdb) Then ReDim Preserve qMdb(nRet) : ReDim Preserve qMdbBak(nRet)
				qMdb(nRet) = qZzc_FilNme("bas", nIdx)
				qMdbBak(nRet) = qZzc_FilNme("mdx", nIdx)
			End If
		Next
		Return nRet
	End Function

	'@------------------------------------------------------------------------------
	'　グループ情報の読込（"lod"）・保存（"sve"、nGrp が 1 以上ならその書類数 nRowS も）
	'　　成功は ""、失敗はエラー内容
	'-------------------------------------------------------------------------------
	Public Function qZzc_GrpSveLod(ByVal qKnd As String, ByVal nGrp As Integer, ByVal nRowS As Integer,
								   Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As String
		Dim qPth As String = qZzc_FolDat() & qZzc_FilNme("bas", -2)
		Dim nIdx As Integer
		Try
			Select Case qKnd
				Case "lod"
					If Not IO.File.Exists(qPth) Then
						' 53 is the Visual Basic "file not found" error number. The message is
						' returned instead of creating the file.
						nRetErr = 53 : qRetErr = "グループ情報ファイルがありません。（" & qPth & "）"
						Return qRetErr
					End If
					Using oCon As SqliteConnection = oDb_Opn(qPth),
						  oCmd As New SqliteCommand("SELECT Grp, Cla, Cod, Nme, FilS, Ext FROM " & z2TblGrp, oCon),
						  oRdr As SqliteDataReader = oCmd.ExecuteReader()
						Do While oRdr.Read()
							nIdx = CInt(oRdr(0))
							' Rows whose Grp is outside 1 to UBound(o0GrpA) are ignored. Array
							' slots with no row keep their previous values.
							If nIdx >= 1 AndAlso nIdx <= UBound(AppCommon.o0GrpA) Then
								With AppCommon.o0GrpA(nIdx)
									.nCla = CInt(oRdr(1))
									.qCla = Convert.ToString(oRdr(2))
									.qGrp = Convert.ToString(oRdr(3))
									.nFilS = CInt(oRdr(4))
									.qExt = Convert.ToString(oRdr(5))
								End With
							End If
						Loop
					End Using
				Case "sve"
					' The document count is updated in memory first, so the loop below writes it
					' along with the rest.
					If nGrp > 0 Then AppCommon.o0GrpA(nGrp).nFilS = nRowS
					' Missing data files are created before opening. If that fails, the insert
					' below raises an error, and the error text is returned.
					If Not IO.File.Exists(qPth) Then Call bZzc_DatFill(qZzc_FolDat())
					' All groups from 1 to nGrpS are written in one transaction. INSERT OR REPLACE
					' on the Grp primary key overwrites each group's row. If an error happens
					' before Commit, disposing the uncommitted transaction discards the writes.
					Using oCon As SqliteConnection = oDb_Opn(qPth), oTrn As SqliteTransaction = oCon.BeginTransaction()
						For nIdx = 1 To o1Max.nGrpS
							With AppCommon.o0GrpA(nIdx)
								Call oDb_Exe(oCon, False, "INSERT OR REPLACE INTO " & z2TblGrp & " (Grp, Cla, Cod, Nme, FilS, Ext) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
											 nIdx, .nCla, If(.qCla, ""), If(.qGrp, ""), .nFilS, If(.qExt, ""))
							End With
						Next
						oTrn.Commit()
					End Using
			End Select
			' An unrecognised qKnd falls through and also returns "", meaning success.
			Return ""
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return qRetErr
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　作業グループの開始確認（グループ番号の範囲、エバー排他管理ではその排他を取る）
	'-------------------------------------------------------------------------------
	Public Function bZzc_Exc(ByVal nGrp As Integer) As Boolean
		Dim oExc As AppCommon.ExcStr = Nothing
		Dim bExc As Boolean = False
		Dim qMsg As String = ""
		Dim nRet As Integer
		q0Ttl = "■ グループ確認 ■"
		' This range check always runs. Without the exclusive-lock feature it is the only test.
		If nGrp < 1 OrElse nGrp > o1Max.nGrpS Then
			q0Msg = "グループ（" & nGrp & "）が存在しません。" & vbCrLf & vbCrLf & "グループ選択で、グループ（1～" & o1Max.nGrpS & "）を選択してください。"
			n0Dmy = MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 30, True)
			Return False
		End If
		If o1Fnc.bCstExcEvr Then
			' Mode 1 takes the lock for nGrp in the exc.dat file in the data folder. Only a return
			' of 1 counts as success; any other code is shown with n_Exc's message.
			nRet = AppCommon.n_Exc(1, qZzc_FolDat() & qZzc_FilNme("etc", -11), nGrp, oExc, bExc, qMsg)     '排他を取る
			If nRet <> 1 Then
				q0Msg = "グループ（" & AppCommon.o0GrpA(nGrp).qGrp & "）を開始できません。" & vbCrLf & vbCrLf & "エラー内容(" & nRet & ")： " & qMsg
				n0Dmy = MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 30, True)
				Return False
			End If
		End If
		Return True
	End Function

	'@------------------------------------------------------------------------------
	'　クラウドバックアップの通知（前回から qCldBax のスパン「毎日／毎週／毎月」を過ぎていれば確認、［OK］で True）
	'-------------------------------------------------------------------------------
	Public Function bZzc_CldBak() As Boolean
		Dim oLst As Date
		Dim oNxt As Date
		With AppCommon.o0App
			' Parsing uses the current culture and the four listed layouts. An empty or unreadable
			' last date skips the interval test, so the prompt appears at once.
			If Date.TryParseExact(.qCldBak, {"yyyy/MM/dd", "yyyyMMdd", "yyyy-MM-dd", "yyyy年MM月dd日"}, Nothing, Globalization.DateTimeStyles.None, oLst) Then
				' The default interval is one day. "毎週" makes it seven days and "毎月" one month.
				' Because the monthly check runs last, it wins when both words appear.
				oNxt = oLst.AddDays(1)
				If InStr(.qCldBax, "毎週") > 0 Then oNxt = oLst.AddDays(7)
				If InStr(.qCldBax, "毎月") > 0 Then oNxt = oLst.AddMonths(1)
				' No prompt appears before the next due date. For example, a weekly backup done
				' seven days ago is due today.
				If Today < oNxt Then Return False
			End If
			q0Msg = "クラウドバックアップを実行しますか？" & vbCrLf & vbCrLf &
					"前回クラウドバックアップ日付：" & If(.qCldBak = "", "－", .qCldBak) & vbCrLf & .qCldBax & vbCrLf & vbCrLf & .qCldBaq
		End With
		q0Ttl = "■ クラウドバックアップ ■"
		Return MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True) = 1
	End Function

	'@------------------------------------------------------------------------------
	'　一覧（XssAas1）の書類数
	'-------------------------------------------------------------------------------
	Public Function nZzc_XssRowS() As Integer
		' RowCount counts every row of the list's active sheet, not just filled ones.
		Return FormLauncher.SummaryFormInstance.XssAas1.ActiveSheet.RowCount
	End Function

	'@------------------------------------------------------------------------------
	'　初期化（検索・マスター・選択・印刷前）
	'-------------------------------------------------------------------------------
	Public Sub aZzc_IniSch()
		With o1Fnd
			.bEnt = False
			.qFnd1 = "" : .qFnd2 = "" : .qFnd3 = "" : .qFnd4 = ""
			.qFnd5 = "" : .qFnd6 = "" : .qFnd7 = "" : .qFnd8 = ""
		End With
	End Sub

	Public Sub aZzc_IniMas()
		With o1MasT
			.bEnt = False
			' Unlike the other fields, the category is not cleared. It starts from the category
			' last chosen in the application.
			.nCtg = AppCommon.o0App.nCtg
			.nKnd = 0
			.nRowS = 0
			.qClp = ""
			.qKnd = ""
		End With
	End Sub

	Public Sub aZzc_IniSel()
		With o1SelT
			.bEnt = False
			.nSel = 0
			.qDsp = ""
			.qKnd = ""
			.qSel = ""
		End With
	End Sub

	''' <summary>
	''' 流れ・書類種類を消す。印刷範囲・部数・ページ指定は前回の値を残し、未設定のときだけ既定値（1～99999、1部、1頁目）にする。
	''' </summary>
	Public Sub aZzc_IniPrn()
		With PrintSettings.o1PrnT
			.nKndFlw = 0
			.nKndDoc = 0
			.bX31Pge = False
			' The start page is reset only together with the end page. A valid earlier end keeps
			' the earlier start as well.
			If .nEnd < 1 Then .nStt = 1 : .nEnd = 99999
			If .nCpyS < 1 Then .nCpyS = 1
			If .nX31PgeStt < 1 Then .nX31PgeStt = 1
		End With
	End Sub

	'@------------------------------------------------------------------------------
	'　印刷書式の初期値（名称と、z1PrfColS 列 × z1PrfRowS 行のクリップ：１行１列目が名称）
	'-------------------------------------------------------------------------------
	Public Sub aZzc_IniPrf(ByVal nIdx As Integer, ByRef qNme As String, ByRef qClp As String)
		Dim qLin(z1PrfRowS - 1) As String
		qNme = "＜定型設定" & nIdx & "＞"
		For nRow As Integer = 0 To z1PrfRowS - 1
			' Each line is z1PrfColS - 1 tabs, which gives z1PrfColS empty cells. The name is then
			' put in the first cell of the first line. For example, with 3 columns, 2 rows and
			' index 4, the result is "＜定型設定4＞<tab><tab>", CRLF, then "<tab><tab>".
			qLin(nRow) = New String(ControlChars.Tab, z1PrfColS - 1)
		Next
		qLin(0) = qNme & qLin(0)
		qClp = String.Join(vbCrLf, qLin)
	End Sub

	'　印刷書式名称を、読み込んだ印刷設定（o1Prs.qClp01～）の名称に合わせる
	Public Sub aZzc_PrfNme()
		Dim qNme As String
		For nIdx As Integer = 1 To z1UltPrf
			' The qClp01 to qClpNN properties of o1Prs are read by name through CallByName, so
			' they must keep that two-digit naming up to z1UltPrf.
			qNme = Convert.ToString(CallByName(LocalSettings.o1Prs, "qClp" & Format(nIdx, "00"), CallType.Get))
			' The name is the first tab field of the first line, the cell aZzc_IniPrf fills. An
			' empty name leaves the current entry in q1PrfNmeA unchanged.
			qNme = qNme.Split(ControlChars.Cr, ControlChars.Lf)(0).Split(ControlChars.Tab)(0).Trim
			If qNme <> "" Then q1PrfNmeA(nIdx) = qNme
		Next
	End Sub

	'@------------------------------------------------------------------------------
	'　メイン画面の待機表示（True：砂時計と qMsg、False：元の表示に戻す）
	'-------------------------------------------------------------------------------
	Public Sub aZzc_Msg(ByVal bWai As Boolean, ByVal qMsg As String)
		Dim oLbl As ToolStripItem = Nothing
		With FormLauncher.MainFormInstance
			.Cursor = If(bWai, Cursors.WaitCursor, Cursors.Default)
			For Each oCtl As Control In .Controls
				' The first item of a status strip on the main form is used. If there are several
				' strips, the last one found wins.
				If TypeOf oCtl Is StatusStrip AndAlso CType(oCtl, StatusStrip).Items.Count > 0 Then oLbl = CType(oCtl, StatusStrip).Items(0)
			Next
		End With
		' Without a status label only the cursor changes.
		If oLbl Is Nothing Then Exit Sub
		If bWai Then
			' The original text is saved only on the first wait. A second wait call, made before
			' the restore, does not overwrite it with the wait text.
			If Not b2MsgWai Then q2MsgBak = oLbl.Text : b2MsgWai = True
			oLbl.Text = qMsg
		ElseIf b2MsgWai Then
			oLbl.Text = q2MsgBak : b2MsgWai = False
		End If
		' The strip is repainted at once, so the text shows before the caller's long loop holds
		' the UI thread.
		oLbl.Owner.Refresh()
	End Sub

	'@------------------------------------------------------------------------------
	'　印刷プレビュー（一覧 XssAas1・明細 ItemEntryFormInstance）
	'-------------------------------------------------------------------------------
	Public Sub aZzc_PrvAas()
		Call aPrv_Xss(FormLauncher.SummaryFormInstance.XssAas1)
	End Sub

	Public Sub aZzc_PrvAam()
		Call aPrv_Xss(FormLauncher.ItemEntryFormInstance.SpreadGrid)
	End Sub

	Private Sub aPrv_Xss(ByVal oXss As FpSpread)
		' Preview stays True on that sheet after the call.
		oXss.ActiveSheet.PrintInfo.Preview = True
		oXss.PrintSheet(oXss.ActiveSheet)
	End Sub

	'@------------------------------------------------------------------------------
	'　明細行の見出しと列の使用（o1Hed、機能のない列は使わない）
	'-------------------------------------------------------------------------------
	Public Sub aZzc_AamHedFmt(ByVal nSht As Integer, ByVal bUse As Boolean)
		' nSht is one-based. Labels are always set; visibility is changed only when bUse is True.
		Dim oSht As SheetView = FormLauncher.ItemEntryFormInstance.SpreadGrid.Sheets(nSht - 1)
		With LocalSettings.o1Hed
			' The attribute, item name 1, quantity, unit price and amount columns are always
			' shown. The other columns follow the header's use flags, and some are also gated by a
			' feature flag.
			aHed_Set(oSht, bUse, z1ColAamPrp, .qAamPrp, True)
			aHed_Set(oSht, bUse, z1ColAamHin1, .qAamHin1, True)
			aHed_Set(oSht, bUse, z1ColAamHin2, .qAamHin2, .bAamHin2Use)
			aHed_Set(oSht, bUse, z1ColAamSuu1, .qAamSuu1, True)
			aHed_Set(oSht, bUse, z1ColAamTni1, .qAamTni1, .bAamTni1Use)
			aHed_Set(oSht, bUse, z1ColAamTnk, .qAamTnk, True)
			aHed_Set(oSht, bUse, z1ColAamKin, .qAamKin, True)
			aHed_Set(oSht, bUse, z1ColAamTek, .qAamTek, .bAamTekUse)
			aHed_Set(oSht, bUse, z1ColAamSuu2, .qAamSuu2, .bAamSuu2Use And o1Fnc.bSuuS)
			aHed_Set(oSht, bUse, z1ColAamTni2, .qAamTni2, .bAamTni2Use And o1Fnc.bSuuS)
			aHed_Set(oSht, bUse, z1ColAamOboe, .qAamOboe, .bAamOboeUse)
			aHed_Set(oSht, bUse, z1ColAamTax, .qAamTax, .bAamTaxUse And o1Fnc.bTax)
			aHed_Set(oSht, bUse, z1ColAamHyo, .qAamHyo, .bAamHyoUse And o1Fnc.bCost)
			aHed_Set(oSht, bUse, z1ColAamGenTnk, .qAamGenT, .bAamGenTUse And o1Fnc.bCost)
			aHed_Set(oSht, bUse, z1ColAamGenKin, .qAamGenK, .bAamGenKUse And o1Fnc.bCost)
			aHed_Set(oSht, bUse, z1ColAamAraTnk, .qAamAraT, .bAamAraTUse And o1Fnc.bCost)
			aHed_Set(oSht, bUse, z1ColAamAraKin, .qAamAraK, .bAamAraKUse And o1Fnc.bCost)
			aHed_Set(oSht, bUse, z1ColAamAraRte, .qAamAraR, .bAamAraRUse And o1Fnc.bCost)
		End With
	End Sub

	Private Sub aHed_Set(ByVal oSht As SheetView, ByVal bUse As Boolean, ByVal nCol As Integer, ByVal qLbl As String, ByVal bVis As Boolean)
		oSht.Columns(nCol - 1).Label = qLbl
		If bUse Then oSht.Columns(nCol - 1).Visible = bVis
	End Sub

	'@------------------------------------------------------------------------------
	'　明細行の計算（ItemEntryFormInstance の明細行、行・列は 1 から）
	'　　行の種類は品名１の文字（o1Ini.qPrpSumS 小計・qPrpSumM 中計・qPrpSumL 大計・qPrpNeb 値引・
	'　　qPrpKil 相殺・qPrpZap 雑費・qPrpMmo メモ）と行属性（q1AamPrpA(2) "-" は減量）で決まる
	'　　端数：o1Ini.nCboCptFra（1 切捨て、2 四捨五入、3 切上げ）、小数桁：o1Hed.qClpNumFmt
	'　　bMsg：メイン画面に待機表示する
	'-------------------------------------------------------------------------------

	'　頁－行の表示（一頁目 nRowS 行、二頁目以降 nRowS ＋ nAddS 行）
	Public Sub aZzc_Aam2Prw(ByVal nRowS As Integer, ByVal nAddS As Integer, ByVal bMsg As Boolean)
		Dim nPge As Integer = 1
		Dim nLin As Integer = 0
		' If no row count is given, both counts come from the settings, and o1Max.nAamMin is the
		' final fallback for the first count.
		If nRowS < 1 Then nRowS = LocalSettings.o1Ini.nAamRowS : nAddS = LocalSettings.o1Ini.nAamAddS
		If nRowS < 1 Then nRowS = o1Max.nAamMin
		Dim nMax As Integer = nRowS
		If bMsg Then aZzc_Msg(True, z2MsgWai)
		With FormLauncher.ItemEntryFormInstance.SpreadGrid.ActiveSheet
			For nRow As Integer = 1 To .RowCount
				nLin += 1
				' The first page holds nRowS rows and each later page holds nRowS + nAddS. For
				' example, with 20 and 5, row 21 shows "2-1", row 45 shows "2-25" and row 46 shows
				' "3-1".
				If nLin > nMax Then nPge += 1 : nLin = 1 : nMax = nRowS + nAddS
				.SetValue(nRow - 1, z1ColAamPrw - 1, z1Pge & nPge & "-" & nLin)
			Next
		End With
		If bMsg Then aZzc_Msg(False, z2MsgWai)
	End Sub

	'　行属性の色（行属性セルに o1AamBakA、属性なしは列の色）
	Public Sub aZzc_Aam3Prp(ByVal nRow1 As Integer, ByVal nRow2 As Integer, ByVal bMsg As Boolean)
		Dim oSht As SheetView = FormLauncher.ItemEntryFormInstance.SpreadGrid.ActiveSheet
		Dim nIdx As Integer
		If bMsg Then aZzc_Msg(True, z2MsgWai)
		' The range is clamped to 1 to RowCount. With nRow1 greater than nRow2, nothing is done.
		For nRow As Integer = Math.Max(nRow1, 1) To Math.Min(nRow2, oSht.RowCount)
			nIdx = Array.IndexOf(q1AamPrpA, qAam_Txt(oSht, nRow, z1ColAamPrp))
			' Index 0 of q1AamPrpA counts as "no attribute", as does an unmatched value (-1). Both
			' get Color.Empty, so the column colour shows through.
			oSht.Cells(nRow - 1, z1ColAamPrp - 1).BackColor = If(nIdx > 0, o1AamBakA(nIdx), Color.Empty)
		Next
		If bMsg Then aZzc_Msg(False, z2MsgWai)
	End Sub

	''' <summary>
	''' 行ごとに 金額 = 数量（× 数量予備）× 単価、原価金額 = 数量 × 原価単価、粗利単価・粗利金額・粗利率。
	''' 数量が空なら 1、単価が空なら計算列を空にする。値引・相殺・減量は負、値引・相殺の原価は o1Ini.bChkNebGen のときだけ。
	''' x31 は単価に組込費（標準価格列）を足す（bAbk のとき足さない）。集計行・雑費行は aZzc_Aam5CptY が計算する。
	''' </summary>
	Public Sub aZzc_Aam4CptX(ByVal nRow1 As Integer, ByVal nRow2 As Integer, ByVal bMsg As Boolean, ByVal bAbk As Boolean)
		Dim oSht As SheetView = FormLauncher.ItemEntryFormInstance.SpreadGrid.ActiveSheet
		Dim qHin As String
		Dim bNul1 As Boolean, bNul2 As Boolean, bNul3 As Boolean, bNeb As Boolean
		Dim jSuu As Decimal, jTnk As Decimal, jWrk As Decimal, jGen As Decimal, jKin As Decimal, jGenK As Decimal
		If bMsg Then aZzc_Msg(True, z2MsgWai)
		With LocalSettings.o1Ini
			For nRow As Integer = Math.Max(nRow1, 1) To Math.Min(nRow2, oSht.RowCount)
				qHin = qAam_Txt(oSht, nRow, z1ColAamHin1)
				' Subtotal, middle-total, grand-total and misc rows are left untouched here,
				' because aZzc_Aam5CptY computes them from running sums.
				If bPrp_Eq(qHin, .qPrpSumS) OrElse bPrp_Eq(qHin, .qPrpSumM) OrElse bPrp_Eq(qHin, .qPrpSumL) OrElse bPrp_Eq(qHin, .qPrpZap) Then Continue For
				jSuu = jAam_Num(oSht, nRow, z1ColAamSuu1, bNul1)
				jTnk = jAam_Num(oSht, nRow, z1ColAamTnk, bNul2)
				If AppCommon.o0App.qCst = "x31" AndAlso Not bAbk Then                      '組込費付加
					' For "x31", the standard-price column is added to the unit price. bNul2 stays
					' True only when both are empty, so a row with only the add-on price is still
					' calculated.
					jTnk += jAam_Num(oSht, nRow, z1ColAamHyo, bNul3) : bNul2 = bNul2 And bNul3
				End If
				' An empty price, or a memo row, clears all five calculated cells.
				If bNul2 OrElse bPrp_Eq(qHin, .qPrpMmo) Then
					aAam_Set(oSht, nRow, Nothing, Nothing, Nothing, Nothing, Nothing)
					Continue For
				End If
				' An empty quantity counts as 1. For example, a price of 500 with a blank quantity
				' gives 500.
				If bNul1 Then jSuu = 1
				If o1Fnc.bSuuS Then
					jWrk = jAam_Num(oSht, nRow, z1ColAamSuu2, bNul3)
					' The second quantity multiplies only when the feature is on and the cell is
					' numeric, so a blank second quantity leaves the quantity unchanged.
					If Not bNul3 Then jSuu *= jWrk
				End If
				bNeb = bPrp_Eq(qHin, .qPrpNeb) OrElse bPrp_Eq(qHin, .qPrpKil)
				jGen = jAam_Num(oSht, nRow, z1ColAamGenTnk)
				jKin = jRnd(jSuu * jTnk, nDec(z1RowAaf2Kin), .nCboCptFra)
				' Discount and offset rows carry zero cost unless bChkNebGen is set.
				jGenK = If(bNeb AndAlso Not .bChkNebGen, 0D, jRnd(jSuu * jGen, nDec(z1RowAaf2GenKin), .nCboCptFra))
				If bNeb OrElse qAam_Txt(oSht, nRow, z1ColAamPrp) = q1AamPrpA(2) Then
					' -Abs makes the amount negative whether the user typed a positive or a
					' negative price. For example, a discount priced 1000 or -1000 gives -1000.
					' q1AamPrpA(2) is the reduction attribute.
					jKin = -Math.Abs(jKin) : jGenK = -Math.Abs(jGenK)
				End If
				' Worked example, with 0 decimals and truncation: quantity 3, price 1200, cost 800
				' gives amount 3600, cost amount 2400, margin per unit 400 and margin 1200. The
				' rate is 1200 / 3600 × 100 = 33.333…, which shows as 33.33 with two rate
				' decimals. The margin per unit is never negated.
				aAam_Set(oSht, nRow, jKin, jGenK, jRnd(jTnk - jGen, nDec(z1RowAaf2AraTnk), .nCboCptFra), jKin - jGenK, oAam_Rte(jKin, jKin - jGenK, bNeb))
			Next
		End With
		If bMsg Then aZzc_Msg(False, z2MsgWai)
	End Sub

	''' <summary>
	''' 上から集計：小計（前の集計行から）、中計（前の中計・大計から）、大計（前の大計から）、
	''' 雑費 = 前の大計からの金額 × o1Ini.dRteZap %。書類の税抜額・消費税額・税込額を一覧（XssAas1）の
	''' その書類の行に書く。税：行の税区分（空・"－" は o1Ini.qTaxNum、"非課税" は 0）ごとに o1Ini.nCboTaxKnd
	''' （1 外税、2 内税、他 なし）、端数 o1Ini.nCboTaxFra。
	''' </summary>
	Public Sub aZzc_Aam5CptY(ByVal bMsg As Boolean)
		Dim oSht As SheetView = FormLauncher.ItemEntryFormInstance.SpreadGrid.ActiveSheet
		Dim oTax As New Dictionary(Of Decimal, Decimal)
		Dim qHin As String, qTax As String
		Dim bNul As Boolean
		Dim jKin As Decimal, jGen As Decimal, jRte As Decimal
		Dim jKinS As Decimal = 0, jGenS As Decimal = 0, jKinM As Decimal = 0, jGenM As Decimal = 0, jKinL As Decimal = 0, jGenL As Decimal = 0
		Dim jAll As Decimal = 0, jTax As Decimal = 0
		If bMsg Then aZzc_Msg(True, z2MsgWai)
		With LocalSettings.o1Ini
			' Only rows up to the last used row are scanned, so trailing blank rows cost nothing.
			For nRow As Integer = 1 To nZzc_AamExiRowS()
				qHin = qAam_Txt(oSht, nRow, z1ColAamHin1)
				' A subtotal row gets the sums since the previous total row of any level, and then
				' clears only the subtotal sums.
				If bPrp_Eq(qHin, .qPrpSumS) Then
					aAam_Set(oSht, nRow, jKinS, jGenS, Nothing, jKinS - jGenS, oAam_Rte(jKinS, jKinS - jGenS, False))
					jKinS = 0 : jGenS = 0
					' Total rows are not added to any running sum or to the tax base, so a total
					' is never counted twice.
					Continue For
				ElseIf bPrp_Eq(qHin, .qPrpSumM) Then
					' A middle total clears the subtotal and middle sums. The grand total below
					' clears all three, so each level restarts at its own boundary.
					aAam_Set(oSht, nRow, jKinM, jGenM, Nothing, jKinM - jGenM, oAam_Rte(jKinM, jKinM - jGenM, False))
					jKinS = 0 : jGenS = 0 : jKinM = 0 : jGenM = 0
					Continue For
				ElseIf bPrp_Eq(qHin, .qPrpSumL) Then
					aAam_Set(oSht, nRow, jKinL, jGenL, Nothing, jKinL - jGenL, oAam_Rte(jKinL, jKinL - jGenL, False))
					jKinS = 0 : jGenS = 0 : jKinM = 0 : jGenM = 0 : jKinL = 0 : jGenL = 0
					Continue For
				ElseIf bPrp_Eq(qHin, .qPrpZap) Then
					' The misc row takes a percentage of the amounts since the last grand total,
					' with zero cost. It then falls through, so it is added to the running sums
					' and taxed like a normal line. For example, 15000 at 3% gives 450.
					jKin = jRnd(jKinL * CDec(.dRteZap) / 100, nDec(z1RowAaf2Kin), .nCboCptFra) : jGen = 0
					aAam_Set(oSht, nRow, jKin, jGen, Nothing, jKin, oAam_Rte(jKin, jKin, False))
				Else
					jKin = jAam_Num(oSht, nRow, z1ColAamKin, bNul)
					' Rows with a non-numeric amount, such as cleared or memo rows, are skipped
					' completely, tax included.
					If bNul Then Continue For
					jGen = jAam_Num(oSht, nRow, z1ColAamGenKin)
				End If
				jKinS += jKin : jKinM += jKin : jKinL += jKin : jGenS += jGen : jGenM += jGen : jGenL += jGen
				qTax = qAam_Txt(oSht, nRow, z1ColAamTax)
				' An empty tax code, or q1TaxNumA(1), uses the default rate. Any code not ending
				' in "%", such as "非課税", gives a rate of 0.
				jRte = jTax_Rte(If(qTax = "" OrElse qTax = q1TaxNumA(1), .qTaxNum, qTax))
				' Amounts are summed per rate, so tax is rounded once per rate rather than once
				' per row.
				oTax(jRte) = If(oTax.ContainsKey(jRte), oTax(jRte), 0D) + jKin
				jAll += jKin
			Next
			For Each oRte As KeyValuePair(Of Decimal, Decimal) In oTax
				Select Case .nCboTaxKnd
					' External tax: 10450 at 10% gives 1045. Internal tax: 10800 at 8% gives 10800
					' × 8 / 108 = 800.
					Case 1 : jTax += jRnd(oRte.Value * oRte.Key / 100, 0, .nCboTaxFra)                     '外税
					Case 2 : jTax += jRnd(oRte.Value * oRte.Key / (100 + oRte.Key), 0, .nCboTaxFra)        '内税
				End Select
			Next
			' For internal tax the pre-tax total is the entered total minus the tax, so jAll +
			' jTax gives back the entered total. Any other tax kind leaves jTax at 0.
			If .nCboTaxKnd = 2 Then jAll -= jTax
		End With
		Call aAas_Sum(jAll, jTax, jAll + jTax)
		If bMsg Then aZzc_Msg(False, z2MsgWai)
	End Sub

	'　書類の合計を一覧（XssAas1）の同じ書類番号の行に書く
	Private Sub aAas_Sum(ByVal jNon As Decimal, ByVal jTax As Decimal, ByVal jInc As Decimal)
		' The document number comes from the document form's Aaf1 sheet. With no number, nothing
		' is written to the list.
		Dim qAnk As String = SpreadHelper.qXss_GetTxt(FormLauncher.DocumentFormInstance.XssAaf1, 1, z1RowAafAnk)
		If qAnk = "" Then Exit Sub
		With FormLauncher.SummaryFormInstance.XssAas1.ActiveSheet
			For nRow As Integer = 0 To .RowCount - 1
				' Only the first list row whose trimmed document number matches is updated.
				If Convert.ToString(.GetValue(nRow, z1ColAasAnk - 1)).Trim = qAnk Then
					.SetValue(nRow, z1ColAasSumInc - 1, jInc)
					.SetValue(nRow, z1ColAasSumNon - 1, jNon)
					.SetValue(nRow, z1ColAasSumTax - 1, jTax)
					Exit For
				End If
			Next
		End With
	End Sub

	'　使用している明細行数（最後に内容のある行、計算列・税区分は見ない）
	Public Function nZzc_AamExiRowS() As Integer
		With FormLauncher.ItemEntryFormInstance.SpreadGrid.ActiveSheet
			For nRow As Integer = .RowCount To 1 Step -1
				' Amount, tax and every column from cost amount through margin rate are ignored. A
				' row holding only leftover calculated values therefore does not count as used.
				' Returns 0 when all rows are empty.
				For nCol As Integer = z1ColAamPrp To z1ColAamExt2
					Select Case nCol
						Case z1ColAamKin, z1ColAamTax, z1ColAamGenKin To z1ColAamAraRte
						Case Else
							If Convert.ToString(.GetValue(nRow - 1, nCol - 1)) <> "" Then Return nRow
					End Select
				Next
			Next
		End With
		Return 0
	End Function

	'　計算列（金額・原価金額・粗利単価・粗利金額・粗利率）に書く（Nothing は空）
	Private Sub aAam_Set(ByVal oSht As SheetView, ByVal nRow As Integer, ByVal oKin As Object, ByVal oGenK As Object, ByVal oAraT As Object, ByVal oAraK As Object, ByVal oAraR As Object)
		' Passing Nothing empties the cell.
		oSht.SetValue(nRow - 1, z1ColAamKin - 1, oKin)
		oSht.SetValue(nRow - 1, z1ColAamGenKin - 1, oGenK)
		oSht.SetValue(nRow - 1, z1ColAamAraTnk - 1, oAraT)
		oSht.SetValue(nRow - 1, z1ColAamAraKin - 1, oAraK)
		oSht.SetValue(nRow - 1, z1ColAamAraRte - 1, oAraR)
	End Sub

	'　粗利率（o1Ini.bChkArkRte、値引・相殺は bChkNebAra のとき、金額 0 は空）
	Private Function oAam_Rte(ByVal jKin As Decimal, ByVal jAra As Decimal, ByVal bNeb As Boolean) As Object
		With LocalSettings.o1Ini
			' Returns Nothing when the rate is turned off, when the amount is 0 (this also
			' prevents division by zero), or for discount and offset rows unless bChkNebAra is
			' set.
			If Not .bChkArkRte OrElse jKin = 0 OrElse (bNeb AndAlso Not .bChkNebAra) Then Return Nothing
		End With
		' The rate always rounds half away from zero (mode 2), whatever rounding the amounts use.
		Return jRnd(jAra / jKin * 100, nDec(z1RowAaf2AraRte), 2)
	End Function

	Private Function qAam_Txt(ByVal oSht As SheetView, ByVal nRow As Integer, ByVal nCol As Integer) As String
		' Empty cells give "", and the text is trimmed. Callers therefore compare against trimmed
		' setting values.
		Return Convert.ToString(oSht.GetValue(nRow - 1, nCol - 1)).Trim
	End Function

	Private Function jAam_Num(ByVal oSht As SheetView, ByVal nRow As Integer, ByVal nCol As Integer, Optional ByRef bNul As Boolean = False) As Decimal
		Dim oVal As Object = oSht.GetValue(nRow - 1, nCol - 1)
		' bNul is True for empty or non-numeric cells, and the value is then 0. Callers use bNul
		' to tell blank from zero.
		bNul = Not IsNumeric(oVal)
		Return If(bNul, 0D, CDec(oVal))
	End Function

	'　品名１が行の種類の文字と同じか（空の種類は合わない）
	Private Function bPrp_Eq(ByVal qHin As String, ByVal qPrp As String) As Boolean
		' An empty row-kind setting never matches, so a blank item name is not mistaken for an
		' unset kind.
		Return If(qPrp, "").Trim <> "" AndAlso qHin = qPrp.Trim
	End Function

	'　税率（"10%" → 10、他 0）
	Private Function jTax_Rte(ByVal qTax As String) As Decimal
		' Val reads the leading number: "10%" gives 10 and "8%" gives 8.
		Return If(If(qTax, "").Trim.EndsWith("%"), CDec(Val(qTax)), 0D)
	End Function

	'　小数桁（o1Hed.qClpNumFmt の nLin 行目「小数桁n」、行は z1RowAaf2*）
	Private Function nDec(ByVal nLin As Integer) As Integer
		Dim qLin() As String = Split(If(LocalSettings.o1Hed.qClpNumFmt, ""), vbCrLf)
		If nLin > qLin.Length Then Return 0
		' The number is read from the first tab field after "小数桁" is removed; for example, "小数桁2"
		' gives 2. A missing line gives 0 decimals.
		Return CInt(Val(qLin(nLin - 1).Split(ControlChars.Tab)(0).Replace("小数桁", "")))
	End Function

	'　端数処理（1 切捨て、2 四捨五入、3 切上げ）
	Private Function jRnd(ByVal jVal As Decimal, ByVal nDec As Integer, ByVal nFra As Integer) As Decimal
		Dim jPow As Decimal = CDec(10 ^ nDec)
		Select Case nFra
			' With 12.345 and 2 decimals, 1234.5 rounds to 1235, so mode 2 gives 12.35, and
			' -12.345 gives -12.35.
			Case 2 : Return Math.Round(jVal * jPow, MidpointRounding.AwayFromZero) / jPow
			' Mode 3 rounds away from zero: 12.341 gives 12.35 and -12.341 gives -12.35.
			Case 3 : Return Math.Sign(jVal) * Math.Ceiling(Math.Abs(jVal) * jPow) / jPow
			' Any other mode truncates toward zero: 12.349 gives 12.34 and -12.349 gives -12.34.
			Case Else : Return Decimal.Truncate(jVal * jPow) / jPow
		End Select
	End Function

	'@------------------------------------------------------------------------------
	'　明細行のマスター（ボタン列：1 呼出、2 登録、3 編集）
	'　　種類は nKnd（0 なら 3000 ＋ 行の行属性番号、属性なしは 3001）、カテゴリーは選択（カテゴリーが複数のとき）
	'　　呼出・編集：bZzf_Lod("mas") で o1MasT に読み（qKnd＝その種類）、nKnd に操作（1 呼出、3 編集）を入れて
	'　　　MasterForm（mas1）を開く。呼出は決定（bEnt）で qClp に残った行を明細行に書く
	'　　登録：行の品名１～原価単価を z1TblMas に足す（o1Max.nMasS 件まで）
	'-------------------------------------------------------------------------------
	Public Sub aZzc_Mas(ByVal oXss As FpSpread, ByVal nFun As Integer, ByVal nCol As Integer, ByVal nRow As Integer, ByVal nKnd As Integer)
		Dim nIdx As Integer = Array.IndexOf(q1AamPrpA, qAam_Txt(oXss.ActiveSheet, nRow, z1ColAamPrp))
		Dim qPth As String = qZzc_FolDat() & qZzc_FilNme("bas", 0)
		aZzc_IniMas()
		' The explicit nKnd wins. Otherwise the attribute index sets the kind, so index 2 gives
		' 3002, and no attribute (0 or -1) gives 3001.
		o1MasT.nKnd = If(nKnd <> 0, nKnd, 3000 + If(nIdx > 0, nIdx, 1))
		' The category question appears only when there is more than one category. A cancel ends
		' the whole operation. The chosen category becomes the application's default for next
		' time.
		If o1Max.nCtgS > 1 Then                                                     'カテゴリー選択
			aZzc_IniSel()
			With o1SelT
				.qKnd = "ctg"
				.qDsp = "カテゴリー"
				.nSel = AppCommon.o0App.nCtg
				FormLauncher.OpenForm("sel1")
				If Not .bEnt Then Exit Sub
				o1MasT.nCtg = .nSel
				AppCommon.o0App.nCtg = .nSel
			End With
		End If
		' A missing system file is created first. If that fails, nothing more is done.
		If Not IO.File.Exists(qPth) AndAlso Not bZzc_DatFill(qZzc_FolDat()) Then Exit Sub
		q0Ttl = "■ マスター ■"
		With o1MasT
			Select Case nFun
				Case 2                                                              '登録
					Try
						Using oCon As SqliteConnection = oDb_Opn(qPth)
							' bZzc_DatFill never touches an existing file, so the table is ensured
							' here before counting.
							Call oDb_Exe(oCon, False, "CREATE TABLE IF NOT EXISTS " & z1TblMas & " (Ctg INTEGER, Knd TEXT, Seq INTEGER, Clp TEXT)")
							' The limit counts rows across all categories and kinds.
							If CInt(oDb_Exe(oCon, True, "SELECT COUNT(*) FROM " & z1TblMas)) >= o1Max.nMasS Then
								q0Msg = "マスター登録数が上限（" & o1Max.nMasS & "件）です。" & vbCrLf & vbCrLf & "不要なマスターを削除してから、登録してください。"
								n0Dmy = MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 30, True)
								Exit Sub
							End If
							' Seq is computed inside the insert as one more than the highest Seq
							' for the same category and kind, so the first entry gets 1. The clip
							' covers item name 1 through cost unit price of this row, with the
							' trailing line break removed.
							Call oDb_Exe(oCon, False, "INSERT INTO " & z1TblMas & " (Ctg, Knd, Seq, Clp) VALUES (@p0, @p1, " &
										 "(SELECT IFNULL(MAX(Seq), 0) + 1 FROM " & z1TblMas & " WHERE Ctg = @p0 AND Knd = @p1), @p2)",
										 .nCtg, CStr(.nKnd), SpreadHelper.qXss_GetClp(oXss, z1ColAamHin1, nRow, z1ColAamGenTnk, nRow, True).TrimEnd(ControlChars.Cr, ControlChars.Lf))
						End Using
					Catch ex As Exception
						q0Msg = "マスター登録でエラーがありました。" & vbCrLf & vbCrLf & "エラー内容： " & ex.Message
						n0Dmy = MessageBoxHelper.n_MsgBox(4, q0Msg, q0Ttl, 30, True)
						Exit Sub
					End Try
					If LocalSettings.o1Ini.bDiaFin Then
						q0Msg = "マスター登録しました。"
						n0Dmy = MessageBoxHelper.n_MsgBox(1, q0Msg, q0Ttl, 10, True)
					End If
				Case 1, 3                                                           '呼出・編集
					If Not LocalSettings.bZzf_Lod("mas") Then Exit Sub
					' Recall with no rows stops with a message. Edit still opens, so entries can
					' be added.
					If nFun = 1 AndAlso .nRowS = 0 Then
						q0Msg = "マスター呼出する " & .qKnd & " のデータがありません。"
						n0Dmy = MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 10, True)
						Exit Sub
					End If
					' The kind is no longer needed once the rows are loaded, so the field now
					' carries the operation code for the master form.
					.nKnd = nFun
					FormLauncher.OpenForm("mas1")
					If nFun = 1 AndAlso .bEnt Then
						' Only the first line of the returned clip is pasted into this row. The
						' attribute colour, the row's values and the document totals are then
						' recalculated in that order, because the totals read the freshly computed
						' amount.
						SpreadHelper.aXss_SetClp(oXss, z1ColAamHin1, nRow, z1ColAamGenTnk, nRow, .qClp.Split(ControlChars.Cr, ControlChars.Lf)(0), False, True)
						aZzc_Aam3Prp(nRow, nRow, False)
						aZzc_Aam4CptX(nRow, nRow, False, False)
						aZzc_Aam5CptY(False)
						b1Chg = True
					End If
			End Select
		End With
	End Sub

End Module
