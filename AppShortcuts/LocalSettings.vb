Option Strict Off
Option Explicit On

Imports System.Reflection
Imports Mono.Data.Sqlite

''' <summary>
''' 設定データ（ヘッダー・初期値・ローカル・印刷設定）の読込・保存と、マスター・グループ件数の取得。
''' ini／hed／prs はシステムデータ（qZzc_FilNme("bas", 0)）の z1TblIni／z1TblHed／z1TblPrs、
''' lcl はこのパソコンだけのファイル（プログラムフォルダの z1FilLcl）に、構造体の項目ごと一行（Nme, Val）で持つ。
''' </summary>
Module LocalSettings

	''' <summary>
	''' This file sits in the program folder, not the data folder, so its values belong to this PC
	''' only.
	''' </summary>
	Private Const z1FilLcl As String = "mib8lcl.dat"       'ローカルデータファイル名
	Private Const z1TblLcl As String = "TblLcl"             'ローカルデータ表

	''' <summary>
	''' These four fields are found by reflection as "o1" plus the kind in proper case, such as lcl
	''' → o1Lcl. Renaming one breaks both load and save for that kind.
	''' </summary>
	Public o1Hed As HedStr          'ヘッダーレイアウト情報
	Public o1Ini As IniStr          '初期値設定情報
	Public o1Lcl As LclStr          'ローカルデータ
	Public o1Prs As PrsStr          '印刷設定データ

	'ヘッダーレイアウト情報（明細行・宛先の見出し、使用、IME）
	Public Structure HedStr
		''' <summary>
		''' Each field name is saved as an Nme row. A renamed field loses its saved value, because
		''' rows that match no field are ignored on load.
		''' </summary>
		Dim bAaoNbrIme, bAaoZipIme, bAaoTelIme As Boolean
		Dim qAamPrp, qAamHin1, qAamHin2, qAamSuu1, qAamTni1, qAamTnk, qAamKin, qAamTek, qAamSuu2, qAamTni2, qAamOboe, qAamTax As String
		Dim qAamHyo, qAamGenT, qAamGenK, qAamAraT, qAamAraK, qAamAraR As String
		Dim bAamHin1Ime, bAamHin2Use, bAamHin2Ime, bAamTni1Use, bAamTni1Ime, bAamTekUse, bAamTekIme, bAamSuu2Use, bAamTni2Use, bAamTni2Ime As Boolean
		Dim bAamOboeUse, bAamOboeIme, bAamTaxUse, bAamHyoUse, bAamGenTUse, bAamGenKUse, bAamAraTUse, bAamAraKUse, bAamAraRUse As Boolean
		Dim qClpNumFmt As String        '番号フォーマット
	End Structure

	'初期値設定情報
	Public Structure IniStr
		''' <summary>
		''' This works like HedStr: loading matches stored rows to these fields by exact name, and
		''' saving writes one row per field.
		''' </summary>
		Dim nCboSttAax, nJumpAas, nJumpPrv, nCboTaxKnd, nCboTaxFra, nCboFraKnd, nCboFraMny, nSelPrf, nSelCop, nAamRowS, nAamAddS, nCboCptFra As Integer
		Dim bChkFndIme, bChkFndFzy, bChkEra, bChkSirCop, bChkNebGen, bChkNebAra, bChkArkRte, bChkZipPrf, bChkZipWid, bChkAamTab, bChkAamEnt, bDiaFin, bCnfDel As Boolean
		Dim qTaxNum, qNbxIni, qClpCtg, qClpCop As String
		Dim qClpAaoMit, qClpAaoUke, qClpAaoNou, qClpAaoSei, qClpAaoRyo, qClpAaoTyu, qClpAaoZyu, qClpAaoKen, qClpAaoSta As String     '書式別文言
		Dim qPrpNor, qPrpNeb, qPrpSumS, qPrpSumM, qPrpSumL, qPrpMmo, qPrpZap, qPrpKil As String        '行属性
		''' <summary>
		''' It is saved as invariant-culture text, so 2.5 is stored as "2.5" whatever the regional
		''' settings.
		''' </summary>
		Dim dRteZap As Double           '雑費率（%）
		Dim qMlxMal, qMlxNme, qMlxTtl, qMlxSmtp, qMlxPort, qMlxUsr, qMlxPwd, qMlxBdy As String         'メーラー
		Dim bChkMlxNme, bChkMlxBcc As Boolean
	End Structure

	'ローカルデータ
	Public Structure LclStr
		Dim qFilHyousi, qFilLgo01, qFilLgo02, qFilLgo03, qFilLgo04, qFilLgo05, qFilLgo06, qFilLgo07, qFilLgo08, qFilLgo09, qFilLgo10, qFilLgo11, qFilLgo12 As String
		Dim qClpAasCW, qClpAamCW, qClpMasGCW, qClpMasKCW, qClpMasMCW As String      '列幅
		Dim bMasFzy, bMasLrn, bMasDel As Boolean                                    'マスター処理
		Dim qFilDio, qFolDio, qFolEle As String
		Dim nCboMrkFld, nCboMrkDat, nSrtFld1, nSrtOdr1, nSrtFld2, nSrtOdr2, nSrtFld3, nSrtOdr3, nCboDte, nCboBak, nCboEle As Integer
		Dim bAddHed, bPrnChg, bPrnMono, bPrvCustom, bPrvSmt, bPrvMono, bAddYen, bPassive, bPdfDsp, bMlxPdf, bPwdMry As Boolean
		''' <summary>
		''' It is saved and read back with the invariant culture, so the decimal point does not
		''' depend on the PC's locale.
		''' </summary>
		Dim dPrvZoom As Double          'プレビュー倍率
		Dim bSkyMdb0A, bSkyMdb0B, bSkyTplA, bSkyTplB As Boolean                    'クラウドファイル取得（A）・送信（B）
	End Structure

	'印刷設定データ
	Public Structure PrsStr
		Dim qPrnSirCop1, qPrnSirCop2, qPrnSirCop3, qPrnSirPer1, qPrnSirPer2, qPrnSirPer3 As String
		Dim nCboStampS, nCboDteFmt, nCboPutStyle, nCboSumOrder As Integer
		Dim qPrnStampHed1, qPrnStampHed2, qPrnStampHed3, qPrnStampHed4, qPrnStampHed5 As String
		Dim qPrnDteNon, qPrnMinus, qPrnMnyFront, qPrnPutFront, qPrnPutBack, qPrnSumInc, qPrnSumNon, qPrnSumTax, qPrnBtmIka, qPrnBtmNxt, qPrnAarHed As String
		Dim bChkPaper, bChkPdfDetail As Boolean
		Dim qPrnPutMit, qPrnPutUke, qPrnPutNou, qPrnPutSei, qPrnPutRyo, qPrnPutTyu, qPrnPutZyu, qPrnPutKen, qPrnPutSta As String     '書式ごと金額呼称
		Dim qClp01, qClp02, qClp03, qClp04, qClp05, qClp06, qClp07, qClp08, qClp09, qClp10 As String    '定型設定クリップ
		Dim qClp11, qClp12, qClp13, qClp14, qClp15, qClp16, qClp17, qClp18, qClp19, qClp20 As String
	End Structure

	'@------------------------------------------------------------------------------
	'　読込（lcl／ini／hed／prs：保存値で既定値を置き換える、保存値なしは既定値のまま）
	'　　mas：o1MasT の種類・カテゴリーのマスター行を qClp（行 vbCrLf、項目 Tab）と nRowS に
	'-------------------------------------------------------------------------------
	Public Function bZzf_Lod(ByVal qKnd As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Dim qPth As String = "" : Dim qTbl As String = ""
		Try
			' The "mas" kind does not use the reflection path and has no matching struct field.
			If qKnd = "mas" Then Return bZzf_LodMas()
			Dim oFld As FieldInfo = oZzf_Fld(qKnd, qPth, qTbl)
			Dim oBox As ValueType = oFld.GetValue(Nothing)          '構造体の箱（Object 型にすると VB が写しを作るため ValueType 型）に読み込んでから戻す
			' bExi is True, so a missing file throws. The Catch then returns False before
			' SetValue, and the struct keeps its defaults.
			Using oCon As SqliteConnection = oZzf_Con(qPth, True), oCmd As New SqliteCommand("SELECT Nme, Val FROM " & qTbl, oCon), oRdr As SqliteDataReader = oCmd.ExecuteReader()
				Do While oRdr.Read()
					' The lookup is case-sensitive by name. A stored row for a field that no
					' longer exists returns Nothing and is skipped.
					Dim oItm As FieldInfo = oFld.FieldType.GetField(CStr(oRdr(0)))
					' Text converts with the invariant culture, so "True" becomes a Boolean and
					' "2.5" becomes a Double. One value that cannot be converted throws and
					' abandons the whole load, leaving the struct unchanged.
					If oItm IsNot Nothing Then oItm.SetValue(oBox, Convert.ChangeType(CStr(oRdr(1)), oItm.FieldType, Globalization.CultureInfo.InvariantCulture))
				Loop
			End Using
			' Only this line writes the updated box back into the module field. Without it, the
			' values read would be lost.
			oFld.SetValue(Nothing, oBox)
			Return True
		Catch ex As Exception
			' Err.Number is read inside the Catch, where it reflects the exception that was just
			' caught.
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　保存（lcl／ini／hed／prs の全項目、bMsg が True なら失敗を表示する）
	'-------------------------------------------------------------------------------
	Public Function bZzf_Sve(ByVal qKnd As String, ByVal bMsg As Boolean, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Dim qPth As String = "" : Dim qTbl As String = ""
		Try
			Dim oFld As FieldInfo = oZzf_Fld(qKnd, qPth, qTbl)
			Dim oBox As Object = oFld.GetValue(Nothing)
			' bExi is False, so the first save creates the file. The transaction makes the save
			' all-or-nothing.
			Using oCon As SqliteConnection = oZzf_Con(qPth, False), oTrn As SqliteTransaction = oCon.BeginTransaction()
				' Nme is the primary key, so INSERT OR REPLACE overwrites each field's row. Rows
				' for fields that have been removed stay in the table.
				Using oCmd As New SqliteCommand("CREATE TABLE IF NOT EXISTS " & qTbl & " (Nme TEXT PRIMARY KEY, Val TEXT)", oCon, oTrn) : oCmd.ExecuteNonQuery() : End Using
				For Each oItm As FieldInfo In oFld.FieldType.GetFields()
					Using oCmd As New SqliteCommand("INSERT OR REPLACE INTO " & qTbl & " (Nme, Val) VALUES (@nme, @val)", oCon, oTrn)
						oCmd.Parameters.AddWithValue("@nme", oItm.Name)
						' With the invariant culture, 2.5 is saved as "2.5" and True as "True". A
						' string field that is Nothing is saved as "", and it loads back as "".
						oCmd.Parameters.AddWithValue("@val", Convert.ToString(oItm.GetValue(oBox), Globalization.CultureInfo.InvariantCulture))
						oCmd.ExecuteNonQuery()
					End Using
				Next
				oTrn.Commit()
			End Using
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			' The message is shown only when bMsg is True; the error values are returned either
			' way.
			If bMsg Then AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(4, "設定データを保存できませんでした。" & vbCrLf & vbCrLf & ex.Message, "■ 設定データ保存 ■", 30, True)
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　データ調査（grj：グループ nGrp（0 は全グループ）の書類数をデータファイルから数え o0GrpA().nFilS に、
	'　　合計を nRetCnt に）
	'-------------------------------------------------------------------------------
	Public Function bZzf_Dat(ByVal qKnd As String, ByVal nGrp As Integer, Optional ByRef nRetCnt As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Dim qPth As String
		' The count starts at zero. After a failure it holds only the groups counted before the
		' error.
		nRetCnt = 0
		Try
			' nGrp 0 loops from 1 to nGrpS. Any other value loops over that one group, so nGrp 3
			' gives 3 To 3.
			For nIdx As Integer = If(nGrp = 0, 1, nGrp) To If(nGrp = 0, AppUtility.o1Max.nGrpS, nGrp)
				qPth = AppUtility.qZzc_FolDat & AppUtility.qZzc_FilNme("bas", nIdx)
				' The count is zeroed first, so a group whose file is missing counts as 0.
				AppCommon.o0GrpA(nIdx).nFilS = 0
				If IO.File.Exists(qPth) Then
					' The file's existence was just checked, but FailIfMissing still makes the
					' connection fail instead of creating an empty file.
					Using oCon As SqliteConnection = oZzf_Con(qPth, True), oCmd As New SqliteCommand("SELECT COUNT(*) FROM " & AppFlow.z1TblAax, oCon)
						AppCommon.o0GrpA(nIdx).nFilS = CInt(oCmd.ExecuteScalar())
					End Using
				End If
				' Each group's count is added even when it is 0, so nRetCnt equals the sum of the
				' nFilS values set in this call.
				nRetCnt += AppCommon.o0GrpA(nIdx).nFilS
			Next
			Return True
		Catch ex As Exception
			qRetErr = ex.Message
			Return False
		End Try
	End Function

	'マスター行の読込（o1MasT.nKnd・nCtg → qKnd（表の Knd：CStr(nKnd)）、qClp、nRowS）
	Private Function bZzf_LodMas() As Boolean
		Dim qRowA As New List(Of String)
		With AppUtility.o1MasT
			' The Knd column is compared as text, so nKnd 3001 is looked up as "3001".
			.qKnd = CStr(.nKnd)
			Using oCon As SqliteConnection = oZzf_Con(AppUtility.qZzc_FolDat & AppUtility.qZzc_FilNme("bas", 0), True),
				  oCmd As New SqliteCommand("SELECT Clp FROM " & AppFlow.z1TblMas & " WHERE Ctg = @ctg AND Knd = @knd ORDER BY Seq", oCon)
				' Both values are parameters, and Seq keeps the master rows in their stored order.
				oCmd.Parameters.AddWithValue("@ctg", .nCtg) : oCmd.Parameters.AddWithValue("@knd", .qKnd)
				Using oRdr As SqliteDataReader = oCmd.ExecuteReader()
					Do While oRdr.Read() : qRowA.Add(CStr(oRdr(0))) : Loop
				End Using
			End Using
			' This vbCrLf join is the format Form31M splits on. With no rows, qClp is "" and nRowS
			' is 0.
			.qClp = String.Join(vbCrLf, qRowA)
			.nRowS = qRowA.Count
		End With
		' This function always returns True when it returns. Any database error throws, and the
		' Catch in bZzf_Lod turns it into False.
		Return True
	End Function

	'種類 → 構造体（このモジュールの o1Xxx）、ファイル、表
	Private Function oZzf_Fld(ByVal qKnd As String, ByRef qPth As String, ByRef qTbl As String) As FieldInfo
		' The system data file is the default path; only "lcl" replaces it.
		qPth = AppUtility.qZzc_FolDat & AppUtility.qZzc_FilNme("bas", 0)
		Select Case qKnd
			Case "lcl" : qPth = AppCommon.q_AppPth(True) & z1FilLcl : qTbl = z1TblLcl
			Case "ini" : qTbl = AppFlow.z1TblIni
			Case "hed" : qTbl = AppFlow.z1TblHed
			Case "prs" : qTbl = AppFlow.z1TblPrs
			' An unknown kind throws here, and both callers' Catch blocks turn it into a False
			' result.
			Case Else : Throw New ArgumentException("種類が不正です：" & qKnd)
		End Select
		' StrConv ProperCase turns "ini" into "Ini", so this finds the public shared field o1Ini
		' of this module.
		Return GetType(LocalSettings).GetField("o1" & StrConv(qKnd, VbStrConv.ProperCase))
	End Function

	'データファイル（SQLite）への接続（bExi：ファイルがなければ作らずエラー）
	Private Function oZzf_Con(ByVal qPth As String, ByVal bExi As Boolean) As SqliteConnection
		' FailIfMissing is added only when bExi is True; without it, SQLite creates the file on
		' Open.
		oZzf_Con = New SqliteConnection("Data Source=" & qPth & ";Version=3;" & If(bExi, "FailIfMissing=True;", ""))
		oZzf_Con.Open()
	End Function

End Module
