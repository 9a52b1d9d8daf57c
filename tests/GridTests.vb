Imports Xunit
Imports App.Shortcuts
Imports FarPoint.Win.Spread

' 明細行・マスター・印刷前・メール・グループ情報：無料版で開始し、メイン画面の共有フォームとメニューから操作する。
' 明細行への入力は利用者と同じ道（セルを選び、編集を始めてエディターに文字を入れ、編集を終える）で行う。
' x31・x32 は子プロセスのレジストリ app\cst（aZza_RegGet が q_PwdDec(2) で読む）に置いて開始する。
' 体験版には PDF 出力・電子帳簿保存・独自メーラーがないため、それを試す手順だけ o1Fnc.bPdf・bEle・bMlx を入れる（bMlx はメイン画面が開く前に）。
Public Class GridTests
	''' <summary>
	''' xUnit creates a new instance for each test, so each Fact runs in its own program folder.
	''' </summary>
	Private ReadOnly qPrg As String = NewPrg()

	' 入力で行の計算・小計・一覧の合計、変更フラグは表示の後だけ。商品マスターの登録・呼出・編集
	Public Shared Function LineGrid() As List(Of Func(Of Boolean))
		Return Scn("EvrHyperButton", "",
				   Act("ItemEntryForm", Sub(f)
											Dim x As FpSpread = Grid(f)
											' Logged once before Doc and once after typing; the
											' test expects exactly False, then True.
											Driver.Log("chg " & AppFlow.b1Chg)
											Doc(7)
											' Typ takes column, then row, both 1-based. Row 1: 3 ×
											' 1001 = 3003, cost 3 × 600 = 1800, gross unit 401,
											' gross amount 1203, rate 1203 / 3003 = 40.06%; row 2
											' is 5 × 333 = 1665, so the subtotal is 4668.
											Typ(x, 3, 1, "ネジ") : Typ(x, 5, 1, "3") : Typ(x, 7, 1, "1001") : Typ(x, 16, 1, "600")
											Typ(x, 5, 2, "5") : Typ(x, 7, 2, "333") : Typ(x, 3, 3, "【 小計 】") : Typ(x, 5, 4, "2") : Typ(x, 7, 4, "10")
											Driver.Log("chg " & AppFlow.b1Chg)
											Cel(x, 1, 8, 17, 18, 19, 20) : Cel(x, 3, 8)
											' Row 4 adds 2 × 10 = 20, so the list should hold net
											' 4688, tax 468 (468.8 with the fraction dropped) and
											' gross 5156.
											Driver.Log("aas " & String.Join("|", {13, 14, 15}.Select(Function(c) FormLauncher.SummaryFormInstance.XssAas1.ActiveSheet.GetText(0, c))))
											' Column 24 registers row 1 to the master; the
											' SelectForm and MessageBoxHelper answers complete it.
											Btn(x, 24, 1)
										End Sub),
				   Ok("SelectForm"), Ok("MessageBoxHelper"),
				   Act("ItemEntryForm", Sub(f) Btn(Grid(f), 23, 6)), Ok("SelectForm"), Act("MasterForm", Sub(f) Choose(f, "")),
				   Act("ItemEntryForm", Sub(f)
											' Column 23 has just called the master row into row 6,
											' which must be calculated like a typed row.
											Cel(Grid(f), 6, 3, 5, 7, 8)
											' Column 25 edits the master; Choose renames the item
											' to ボルト, so calling it into row 8 must show the new
											' name with the same amount.
											Btn(Grid(f), 25, 6)
										End Sub),
				   Ok("SelectForm"), Act("MasterForm", Sub(f) Choose(f, "ボルト")),
				   Act("ItemEntryForm", Sub(f) Btn(Grid(f), 23, 8)), Ok("SelectForm"), Act("MasterForm", Sub(f) Choose(f, "")),
				   Act("ItemEntryForm", Sub(f) Cel(Grid(f), 8, 3, 8)))
	End Function

	<Fact>
	Public Sub LineGrid_TypingFillsRowsAndTotals_MasterRegisterCallEdit()
		Dim q() As String = RunApp(qPrg, "GridTests.LineGrid")
		Assert.Equal({"chg False", "chg True"}, q.Where(Function(s) s.StartsWith("chg ")))
		Assert.Contains("r1 ¥3,003|¥1,800|¥401|¥1,203|40.06", q) '金額・原価金額・粗利単価・粗利金額・粗利率
		Assert.Contains("r3 ¥4,668", q) '小計
		Assert.Contains("aas 5156|4688|468", q) '一覧の税込・税抜・消費税
		Assert.Contains("msg マスター登録しました。", q)
		Assert.Contains("r6 ネジ|3.00|¥1,001|¥3,003", q) '呼出した行も計算する
		Assert.Contains("r8 ボルト|¥3,003", q) '編集した内容を呼び出す
	End Sub

	' x31：組込費の除去・付加・一括削除（確認・再計算・表示）、商品マスター複数行呼出（挿入、入りきらなければ拒否）
	Public Shared Function X31() As List(Of Func(Of Boolean))
		Return Scn("EvrHyperButton", "x31",
				   Act("ItemEntryForm", Sub(f)
											Dim x As FpSpread = Grid(f)
											' BottomPanel is expected visible with the x31 option.
											Driver.Log("panel " & Driver.Ctl(f, "BottomPanel").Visible)
											Typ(x, 3, 1, "A") : Typ(x, 5, 1, "2") : Typ(x, 7, 1, "100") : Typ(x, 15, 1, "30")
											Typ(x, 3, 2, "B") : Typ(x, 5, 2, "1") : Typ(x, 7, 2, "50")
											Cel(x, 1, 8)
											' Row 1 is 2 × (100 + 30) = 260 with the built-in fee;
											' BtnX31b removes the fee and gives 2 × 100 = 200.
											Driver.Click(f, "BtnX31b")
										End Sub), Ok("MessageBoxHelper"),
				   Act("ItemEntryForm", Sub(f)
											Cel(Grid(f), 1, 8) : Lbl(f)
											' BtnX31a adds the fee back, giving 260; Lbl logs
											' which of MarkerLabel A, B and D is red, here B from
											' the previous button.
											Driver.Click(f, "BtnX31a")
										End Sub), Ok("MessageBoxHelper"),
				   Act("ItemEntryForm", Sub(f)
											Cel(Grid(f), 1, 8) : Lbl(f)
											' Rows 1 and 2 are each registered, so Form31M lists
											' two master rows.
											Btn(Grid(f), 24, 1)
										End Sub), Ok("SelectForm"), Ok("MessageBoxHelper"),
				   Act("ItemEntryForm", Sub(f) Btn(Grid(f), 24, 2)), Ok("SelectForm"), Ok("MessageBoxHelper"),
				   Act("ItemEntryForm", Sub(f) MasRows(f, 10)), Ok("SelectForm"),
				   Act("Form31M", Sub(f)
									  Driver.Log("x31m " & CType(Driver.Ctl(f, "GrdMas1"), DataGridView).Rows.Count)
									  Driver.Click(f, "BtnOk1")
								  End Sub),
				   Act("ItemEntryForm", Sub(f)
											' Inserting at row 10 puts A and B in rows 10 and 11
											' and leaves row 12 empty.
											Cel(Grid(f), 10, 3, 8) : Cel(Grid(f), 11, 3, 8) : Cel(Grid(f), 12, 3)
											' The grid has 50 rows, so two rows from row 50 do not
											' fit and are refused with the message the test
											' counts.
											MasRows(f, 50) '最後の行から２行は入らない
										End Sub), Ok("SelectForm"), Ok("Form31M"), Ok("MessageBoxHelper"),
				   Act("ItemEntryForm", Sub(f)
											Typ(Grid(f), 3, 49, "C")
											MasRows(f, 20) '使用行 49 ＋ 2 行は入らない
										End Sub), Ok("SelectForm"), Ok("Form31M"), Ok("MessageBoxHelper"),
				   Act("ItemEntryForm", Sub(f)
											' After the second refusal the row count must still be
											' 50 and row 49 still hold C.
											Driver.Log("rows " & Grid(f).ActiveSheet.RowCount & " " & Grid(f).ActiveSheet.GetText(48, 2))
											Driver.Click(f, "BtnX31d")
										End Sub), Ok("MessageBoxHelper"),
				   Act("ItemEntryForm", Sub(f)
											' BtnX31d clears price and fee, and D's label is red.
											Cel(Grid(f), 1, 7, 8, 15) : Lbl(f)
										End Sub))
	End Function

	<Fact>
	Public Sub X31_BuiltInFeeAddRemoveDelete_MultiRowMasterFit()
		Dim q() As String = RunApp(qPrg, "GridTests.X31")
		Assert.Contains("panel True", q)
		Assert.Equal({"r1 ¥260", "r1 ¥200", "r1 ¥260"}, q.Where(Function(s) s.StartsWith("r1 ¥"))) '2×(100+30) → 除去 → 付加
		Assert.Equal({"lbl Transparent Red Transparent", "lbl Red Transparent Transparent", "lbl Transparent Transparent Red"}, q.Where(Function(s) s.StartsWith("lbl ")))
		Assert.Contains("msg 組込費除去再計算を実行します。  よろしいですか？", q)
		Assert.Contains("x31m 2", q)
		Assert.Contains("r10 A|¥260", q) : Assert.Contains("r11 B|¥50", q) : Assert.Contains("r12 ", q)
		Assert.Equal(2, q.Count(Function(s) s.StartsWith("msg マスターデータ（行数：2）を反映させると")))
		Assert.Contains("rows 50 C", q) '拒否した呼出は行を変えない
		Assert.Contains("r1 ||", q) '単価・組込費を消して金額も空
	End Sub

	' ライト・x32：ライトは原価・税区分の列を出さない。品名１が【数量合計】の行にそこまでの数量の合計
	Public Shared Function LiteX32() As List(Of Func(Of Boolean))
		Return Scn("EvrLiteButton", "x32",
				   Act("ItemEntryForm", Sub(f)
											Dim x As FpSpread = Grid(f)
											' Logs the 1-based numbers of the visible columns
											' among the first 20.
											Driver.Log("vis " & String.Join(",", Enumerable.Range(0, 20).Where(Function(c) x.ActiveSheet.Columns(c).Visible).Select(Function(c) c + 1)))
											' 3 + 5.5 makes the total row 3 show 8.50; row 4's
											' name lacks the brackets, so it gets no total.
											Typ(x, 5, 1, "3") : Typ(x, 5, 2, "5.5") : Typ(x, 3, 3, "【数量合計】") : Typ(x, 3, 4, "数量合計")
											Cel(x, 3, 5) : Cel(x, 4, 5)
											' Row 1 becomes 4 and row 3 is retyped: 4 + 5.5 =
											' 9.50, leaving out the 8.50 the row held before.
											Typ(x, 5, 1, "4") : Typ(x, 3, 3, "") : Typ(x, 3, 3, "【数量合計】") : Cel(x, 3, 5) '合計行の入れ直しは自分の数量を足さない
										End Sub))
	End Function

	<Fact>
	Public Sub LiteColumns_X32QuantityTotal()
		Dim q() As String = RunApp(qPrg, "GridTests.LiteX32")
		Assert.Contains("vis 1,2,3,4,5,6,7,8,9,12", q)
		Assert.Contains("r3 8.50", q)
		Assert.Contains("r3 9.50", q)
		Assert.Contains("r4 ", q)
	End Sub

	' 計算の決まり（行・端数処理・小計／中計／大計・雑費・値引・減量・外税／内税）：明細行の計算をそのまま呼ぶ
	<Fact>
	Public Sub Rule_RowAndTotalCalculations_Rounding_Tax()
		' Calc changes shared settings inside the test process, so they are saved here and put
		' back even when an assertion fails.
		Dim oIni As LocalSettings.IniStr = LocalSettings.o1Ini, oHed As LocalSettings.HedStr = LocalSettings.o1Hed, qPrpA() As String = AppFlow.q1AamPrpA, qTaxA() As String = AppFlow.q1TaxNumA
		Try : Calc() : Finally                                                                   '共通の値を戻す
			LocalSettings.o1Ini = oIni : LocalSettings.o1Hed = oHed : AppFlow.q1AamPrpA = qPrpA : AppFlow.q1TaxNumA = qTaxA
		End Try
	End Sub

	Private Sub Calc()
		With LocalSettings.o1Ini
			.qPrpSumS = "【 小計 】" : .qPrpSumM = "【 中計 】" : .qPrpSumL = "【 大計 】" : .qPrpNeb = "【 値引 】"
			.qPrpZap = "【 雑費 】" : .qPrpMmo = "【 メモ 】" : .qPrpKil = "【 相殺 】" : .dRteZap = 10
			.bChkArkRte = True : .bChkNebAra = True : .bChkNebGen = False : .qTaxNum = "10%"
		End With
		LocalSettings.o1Hed.qClpNumFmt = String.Join(vbCrLf, {1, 0, 0, 0, 0, 0, 0, 0, 0, 2}.Select(Function(n) "小数桁" & n))
		AppFlow.q1AamPrpA = {"", "+", "-", "S", "M", "L", "/", Nothing, "&", "0", Nothing}
		AppFlow.q1TaxNumA = {"", "－", "10%", "8%", "5%", "3%", "非課税", Nothing}
		AppCommon.o0App.qCst = "" : AppUtility.o1Fnc.bSuuS = False
		' Doc(9) gives the summary list one row, and Aas reads its totals from that row.
		Doc(9)
		Dim oSht As SheetView = FormLauncher.ItemEntryFormInstance.SpreadGrid.ActiveSheet
		oSht.RowCount = 10
		' Fields: row attribute | item name 1 | quantity | price | cost | tax class, written to
		' zero-based columns 1, 2, 4, 6, 15, 12.
		Dim qRowA() As String = {"||1.5|333|201", "|【 値引 】|0.5|333", "|【 小計 】", "||2", "-||2|50", "|【 雑費 】", "|【 大計 】", "||1|1000||8%", "|【 中計 】"}
		For r As Integer = 0 To 8 '行属性|品名１|数量|単価|原価単価|税区分
			' Padding makes every row split into at least six fields; "|【 小計 】" gives the name and
			' empty strings for the rest.
			Dim q() As String = (qRowA(r) & "|||||").Split("|"c)
			For c As Integer = 0 To 5 : oSht.SetText(r, {1, 2, 4, 6, 15, 12}(c), q(c)) : Next
		Next
		' Kin takes a 1-based row and column and returns the raw value, Nothing where nothing was
		' calculated.
		Dim Kin As Func(Of Integer, Integer, Object) = Function(r, c) oSht.GetValue(r - 1, c - 1)
		' Sets amount rounding, tax kind and tax rounding, then runs both calculation passes, so
		' each call recomputes every row from the same inputs.
		Dim Run As Action(Of Integer, Integer, Integer) = Sub(nFra, nTax, nTaxFra)
															  With LocalSettings.o1Ini : .nCboCptFra = nFra : .nCboTaxKnd = nTax : .nCboTaxFra = nTaxFra : End With
															  AppUtility.aZzc_Aam4CptX(1, 10, False, False) : AppUtility.aZzc_Aam5CptY(False)
														  End Sub
		Dim Aas As Func(Of String) = Function() String.Join("|", {13, 14, 15}.Select(Function(c) CDec(FormLauncher.SummaryFormInstance.XssAas1.ActiveSheet.GetValue(0, c))))
		Run(1, 1, 1) '切捨て・外税
		' Truncation: 1.5 × 333 = 499.5 → 499, cost 1.5 × 201 = 301.5 → 301, gross unit 132, gross
		' amount 198, rate 198 / 499 = 39.68.
		Assert.Equal({499D, 301D, 132D, 198D, 39.68D}, {8, 17, 18, 19, 20}.Select(Function(c) CDec(Kin(1, c))))
		' 0.5 × 333 = 166.5 is cut to 166 and made negative.
		Assert.Equal({-166D, 0D, 100D}, {8, 17, 20}.Select(Function(c) CDec(Kin(2, c)))) '値引は負、原価なし
		Assert.Equal(333D, CDec(Kin(3, 8))) '小計
		Assert.Null(Kin(4, 8)) '単価なしは計算しない
		' Row 5 gives −(2 × 50); 雑費 is 10% of 499 − 166 − 100 = 233, 23.3 → 23; 大計 sums 499 − 166
		' − 100 + 23 = 256; the 中計 counts only row 8's 1000.
		Assert.Equal({-100D, 23D, 256D}, {5, 6, 7}.Select(Function(r) CDec(Kin(r, 8)))) '減量は負、雑費 10%、大計は雑費も
		Assert.Equal(1000D, CDec(Kin(9, 8))) '中計は大計の後から
		' Net 256 + 1000 = 1256, tax 25 + 80 = 105, gross 1361.
		Assert.Equal("1361|1256|105", Aas()) '10%：25.6→25、8%：80
		Run(2, 2, 3) '四捨五入・内税（税は切上げ）
		' Rounding: 499.5 → 500, 301.5 → 302, rate 198 / 500 = 39.6; 大計 is again 500 − 167 − 100 +
		' 23 = 256.
		Assert.Equal({500D, 302D, 39.6D}, {8, 17, 20}.Select(Function(c) CDec(Kin(1, c))))
		Assert.Equal(-167D, CDec(Kin(2, 8)))
		' With inside tax the gross stays 1256 and the 99 of tax comes out of it, leaving 1157
		' net.
		Assert.Equal("1256|1157|99", Aas()) '256×10/110→24、1000×8/108→75
		Run(3, 1, 2) '切上げ（負は絶対値を上げる）
		Assert.Equal({500D, -167D}, {1, 2}.Select(Function(r) CDec(Kin(r, 8))))
	End Sub

	' 書類種類は入力受付部のタブ、範囲・部数を表示。印刷で範囲（逆は入れ替え）・部数・オプションを残し、選んだ定型設定を
	' XssPrf1 に読んで印刷画面。次に開くと前回の値。閉じるだけなら何も開かない
	Public Shared Function PrintSel() As List(Of Func(Of Boolean))
		Return Scn("EvrHyperButton", "",
				   Act("MainForm", Sub(f)
									   ' Tab 3 selects the document kind that the print dialog
									   ' logs as 3.
									   CType(Driver.Ctl(FormLauncher.OptionFormInstance, "TabAao2"), TabControl).SelectedIndex = 3
									   FormLauncher.DocumentFormInstance.XssAaf1.ActiveSheet.SetText(11, 0, "3")
									   Menu(f, "MnuPra1")
								   End Sub),
				   Act("PrintSelectionForm", Sub(f)
												 Dim r As FpSpread = Driver.Ctl(f, "RightSpread")
												 Pra(f)
												 ' Range 5 to 2, 2 copies, and the row 5 check box
												 ' for mono; the print form must receive 2 to 5, 2
												 ' copies, mono True.
												 Typ(r, 1, 1, "5") : Typ(r, 1, 2, "2") : Typ(r, 1, 3, "2") : Btn(r, 1, 5)
												 Driver.Click(f, "BtnPrn1")
											 End Sub),
				   Act("PrintForm", Sub(f) Prn(f)), Mnu("MnuPra1"),
				   Act("PrintSelectionForm", Sub(f)
												 Pra(f)
												 ' Gone holds the scenario until the dialog has
												 ' closed; the form count logged afterwards must be
												 ' 6, proving closing opened nothing.
												 Driver.Click(f, "BtnClo1")
											 End Sub), Gone("PrintSelectionForm"),
				   Act("MainForm", Sub(f) Driver.Log("open " & Application.OpenForms.Count)))
	End Function

	<Fact>
	Public Sub PrintSelection_StoresRangeCopiesOptions_LoadsFormat_OpensPrint()
		Dim q() As String = RunApp(qPrg, "GridTests.PrintSel")
		Assert.Contains("pra 3 1|99,999|1|False", q) '請求書、既定の範囲・部数
		Assert.Contains("prn 11 4 2 5 2 ＜定型設定3＞ True False 1 0", q) '5～2 は 2～5、2部、白黒、定型設定3
		Assert.Contains("pra 3 2|5|2|True", q)
		Assert.Contains("open 6", q)
	End Sub

	' 印刷の行き先の決まり（x31）：プレビューは１部でプレビュー画面、PDF は１部で印刷画面、一覧・明細はそのプレビュー、
	' 電子帳簿保存はフォルダーがなければその旨、あればファイル名を聞いて印刷画面。ページ指定はページ範囲画面を開き、数値を残す
	Public Shared Function Routing() As List(Of Func(Of Boolean))
		Return Scn("EvrHyperButton", "x31",
				   Act("MainForm", Sub(f)
									   ' Set inside MainForm's action, so the flags are on before
									   ' the menu runs.
									   AppUtility.o1Fnc.bPdf = True : AppUtility.o1Fnc.bEle = True
									   Menu(f, "MnuPra1")
								   End Sub),
				   Act("PrintSelectionForm", Sub(f) Out(f, "PreviewButton", False)), Act("PreviewForm", Sub(f) Prn(f)),
				   Mnu("MnuPra1"), Act("PrintSelectionForm", Sub(f) Out(f, "PdfButton", False)), Act("PrintForm", Sub(f) Prn(f)),
				   Mnu("MnuPra1"), Press("PrintSelectionForm", "BtnAasI"), Act("PrintPreviewDialog", Sub(f) Prv(f)),
				   Mnu("MnuPra1"), Press("PrintSelectionForm", "DetailPreviewButton"), Act("PrintPreviewDialog", Sub(f) Prv(f)),
				   Act("MainForm", Sub(f)
									   ' Appending none/ points electronic saving at a folder that
									   ' does not exist, which must give the folder message and
									   ' close the dialog; the next action removes it.
									   LocalSettings.o1Lcl.qFolEle &= "none/"
									   Menu(f, "MnuPra1")
								   End Sub),
				   Press("PrintSelectionForm", "BtnEle1"), Ok("MessageBoxHelper"), Gone("PrintSelectionForm"),
				   Act("MainForm", Sub(f)
									   LocalSettings.o1Lcl.qFolEle = LocalSettings.o1Lcl.qFolEle.Replace("none/", "")
									   Menu(f, "MnuPra1")
								   End Sub),
				   Press("PrintSelectionForm", "BtnEle1"),
				   Act("InputDialog", Sub(f)
									 ' The proposed file name must start with 見積書_; e1 typed here
									 ' must appear as /home/e1.pdf in q1FilEle.
									 Driver.Log("inp " & Driver.Ctl(f, "TxtInp1").Text.StartsWith("見積書_"))
									 Driver.Ctl(f, "TxtInp1").Text = "e1"
									 Driver.Click(f, "BtnOk1")
								 End Sub),
				   Act("PrintForm", Sub(f)
										Driver.Log("ele " & AppFlow.q1FilEle.EndsWith("/home/e1.pdf"))
										Prn(f)
									End Sub), Ok("MessageBoxHelper"), Gone("PrintSelectionForm"),
				   Mnu("MnuPra1"), Act("PrintSelectionForm", Sub(f) Out(f, "BtnPrn1", True)),
				   Act("PageRangeDialog", Sub(f) Pge(f, 3, 2, "BtnEnt1")), Act("PrintForm", Sub(f) Prn(f)),
				   Mnu("MnuPra1"), Act("PrintSelectionForm", Sub(f) Out(f, "PreviewButton", True)),
				   Act("PageRangeDialog", Sub(f) Pge(f, 0, 0, "BtnEsc1")), Act("PreviewForm", Sub(f) Prn(f)))
	End Function

	<Fact>
	Public Sub Rule_PrintRoutingByFlowAndKind_Ele_X31Pages()
		Dim q() As String = RunApp(qPrg, "GridTests.Routing")
		' Copies are typed as 3 each time, yet preview and PDF log 1; the page range dialog first
		' shows 1 0, keeps 3 2 once entered, and Esc leaves pages off but the numbers kept. msg
		' lines are cut to 12 characters.
		Assert.Equal({"prn 12 1 1 99999 1 ＜定型設定1＞ False False 1 0", "prn 13 1 1 99999 1 ＜定型設定1＞ False False 1 0", "prv SummaryForm", "prv ItemEntryForm",
					  "msg 電子帳簿保存フォ", "msg 電子帳簿保存ファ", "prn 31 1 1 99999 1 ＜定型設定1＞ False False 1 0", "msg 電子帳簿保存しま",
					  "pge 1 0", "prn 11 1 1 99999 3 ＜定型設定1＞ False True 3 2", "pge 3 2", "prn 12 1 1 99999 1 ＜定型設定1＞ False False 3 2"},
					 q.Where(Function(s) {"prn ", "prv ", "msg 電子", "pge "}.Any(Function(k) s.StartsWith(k))).Select(Function(s) If(s.StartsWith("msg"), s.Substring(0, 12), s)))
		Assert.Contains("inp True", q) : Assert.Contains("ele True", q)
	End Sub

	' メール（PDF 添付あり、PDF 出力先なし）は確認し、［OK］で印刷前（PDF 出力を指す）を経てメーラー、［キャンセル］ならすぐメーラー
	Public Shared Function Mail() As List(Of Func(Of Boolean))
		Dim o As List(Of Func(Of Boolean)) = Scn("EvrHyperButton", "",
				   Act("MainForm", Sub(f)
									   ' With PDF attach on and no PDF output folder, the mail
									   ' menu must ask before anything else.
									   LocalSettings.o1Lcl.bMlxPdf = True
									   Menu(f, "MnuMlx1")
								   End Sub), Ok("MessageBoxHelper"),
				   Act("PrintSelectionForm", Sub(f)
												 ' PdfBackLabel marks PDF output in the print dialog
												 ' reached through mail.
												 Driver.Log("pdf " & Driver.Ctl(f, "PdfBackLabel").Visible)
												 Driver.Click(f, "BtnPrn1")
											 End Sub),
				   Press("PrintForm", "BtnCan1"), Press("MailerForm", "BtnCan1"),
				   Mnu("MnuMlx1"), Press("MessageBoxHelper", "BtnCan1"), Press("MailerForm", "BtnCan1"))
		' Index 1 puts this step before the first MessageBoxHelper is answered, so bMlx is set
		' before MainForm opens.
		o.Insert(1, Act("MessageBoxHelper", Sub(f) AppUtility.o1Fnc.bMlx = True))
		Return o
	End Function

	<Fact>
	Public Sub MailWithPdfAttach_AsksRunsPrintSelectionThenMailer()
		Dim q() As String = RunApp(qPrg, "GridTests.Mail")
		' After Skip(8): with OK, message, print selection, print form and mailer; with Cancel,
		' message and mailer straight away.
		Assert.Equal({"form MessageBoxHelper ■ 独自メーラー ■", "form PrintSelectionForm 印刷前　" & AppFlow.z1AppNme, "form PrintForm 印刷", "form MailerForm 独自メーラー",
					  "form MessageBoxHelper ■ 独自メーラー ■", "form MailerForm 独自メーラー"}, q.Where(Function(s) s.StartsWith("form ")).Skip(8))
		Assert.Contains("pdf True", q)
	End Sub

	' グループごとの書類数／上限と全体。厳密調査はデータファイルから数え直す
	Public Shared Function GroupInfo() As List(Of Func(Of Boolean))
		Return Scn("EvrHyperButton", "",
				   Act("MainForm", Sub(f)
									   FormLauncher.SummaryFormInstance.XssAas1.ActiveSheet.RowCount = 3
									   AppUtility.bZzc_DatFill(AppUtility.qZzc_FolDat())
									   ' The two rows go straight into the data file, so only the
									   ' strict recount, which reads the file, sees them, unlike
									   ' the list count of 3.
									   Sql(AppUtility.qZzc_FolDat() & AppUtility.qZzc_FilNme("bas", 1), "INSERT INTO TblAax (Ank) VALUES (1), (2)")
									   Menu(f, "MnuGrj1")
								   End Sub),
				   Act("GroupInfoForm", Sub(f)
											Grj(f)
											Driver.Click(f, "BtnDtl1")
										End Sub), Ok("MessageBoxHelper"),
				   Act("GroupInfoForm", Sub(f)
											Grj(f)
											Driver.Click(f, "BtnClo1")
										End Sub))
	End Function

	<Fact>
	Public Sub GroupInfo_CountsOverLimits_StrictRecount()
		Dim q() As String = RunApp(qPrg, "GridTests.GroupInfo")
		Assert.Contains("grj ＜グループ1＞|3/10 3/10 True 0", q) '開いているグループは一覧の件数、上限 10
		Assert.Contains("msg グループ情報のファイル数を、厳密に調査します。  少し時間を要しますが、実行してよろしいですか？", q)
		Assert.Contains("grj ＜グループ1＞|3/10 3/10 True 2", q) 'データファイルの２件
	End Sub

	'================================================================================================
	' 子プロセス側の手助け
	' 開始（qCst があればレジストリに置く）、無料版のボタン、OS 確認、手順、メイン画面を閉じる
	Private Shared Function Scn(ByVal qBtn As String, ByVal qCst As String, ByVal ParamArray oStpA() As Func(Of Boolean)) As List(Of Func(Of Boolean))
		' Runs in the child before AppFlow.Main; an empty qCst writes nothing.
		If qCst <> "" Then SaveSetting("mib8", "app", "cst", App.Shortcuts.AppCommon.q_PwdEnc(2, qCst, False))
		' The free-edition button, OK on the first message, the scenario's steps, then closing
		' MainForm.
		Return Steps({Press("LaunchForm", qBtn), Ok("MessageBoxHelper")}.Concat(oStpA).Concat({Act("MainForm", Sub(f) f.Close())}).ToArray)
	End Function

	Private Shared Function Ok(ByVal qFrm As String) As Func(Of Boolean)
		Return Press(qFrm, "BtnOk1")
	End Function

	Private Shared Function Mnu(ByVal qMnu As String) As Func(Of Boolean)
		Return Act("MainForm", Sub(f) Menu(f, qMnu))
	End Function

	Private Shared Sub Menu(ByVal f As Form, ByVal qMnu As String)
		' Only non-public instance properties are searched, as WithEvents menu items are;
		' PerformClick runs the item as a user click would.
		CType(f.GetType().GetProperty(qMnu, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), ToolStripItem).PerformClick()
	End Sub

	Private Shared Function Gone(ByVal qFrm As String) As Func(Of Boolean)
		' Succeeds only once no visible form of that name is left, holding later steps until the
		' dialog has closed.
		Return Function() Driver.FindForm(qFrm) Is Nothing
	End Function

	Private Shared Function Grid(ByVal f As Form) As FpSpread
		Return CType(Driver.Ctl(f, "SpreadGrid"), FpSpread)
	End Function

	' 利用者の入力：セルを選び、編集を始めてエディターに文字を入れ、編集を終える（Change・Changed が起きる）
	Private Shared Sub Typ(ByVal x As FpSpread, ByVal nCol As Integer, ByVal nRow As Integer, ByVal qTxt As String)
		' The sheet is zero-based, so column and row are each shifted by one.
		x.ActiveSheet.SetActiveCell(nRow - 1, nCol - 1)
		x.Refresh()
		' EditMode opens the editor on the active cell; StopCellEditing commits its text.
		x.EditMode = True
		x.EditingControl.Text = qTxt
		x.StopCellEditing()
	End Sub

	' ボタン・チェックボックスのセルをクリックする
	Private Shared Sub Btn(ByVal x As FpSpread, ByVal nCol As Integer, ByVal nRow As Integer)
		' The spread's inner DataGridView gets a left click at 5,5 inside the cell through its
		' protected OnCellMouseClick; indexes are zero-based.
		GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
			x.Controls.OfType(Of DataGridView).First, {New DataGridViewCellMouseEventArgs(nCol - 1, nRow - 1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))})
	End Sub

	' 「r行 文字|文字…」（列は nColA）
	Private Shared Sub Cel(ByVal x As FpSpread, ByVal nRow As Integer, ByVal ParamArray nColA() As Integer)
		' Display text, so amounts read formatted, such as ¥3,003 or 3.00.
		Driver.Log("r" & nRow & " " & String.Join("|", nColA.Select(Function(c) x.ActiveSheet.GetText(nRow - 1, c - 1))))
	End Sub

	' 書類番号 n の書類を開いている（各種設定の書類番号と、一覧のその行）
	Private Shared Sub Doc(ByVal n As Integer)
		' The document number goes into cell 0,0 of XssAaf1 and column 1 of a single summary row,
		' where totals are read.
		FormLauncher.DocumentFormInstance.XssAaf1.ActiveSheet.SetText(0, 0, CStr(n))
		With FormLauncher.SummaryFormInstance.XssAas1.ActiveSheet : .RowCount = 1 : .SetText(0, 1, CStr(n)) : End With
	End Sub

	' マスター画面：１行目を選び（qHin があれば品名１を書き換えて）決定
	Private Shared Sub Choose(ByVal f As Form, ByVal qHin As String)
		Dim g As DataGridView = CType(Driver.Ctl(f, "GrdMas1"), DataGridView)
		g.CurrentCell = g(0, 0)
		' A one-line If, so BeginEdit, the text and EndEdit all run only for a non-empty qHin;
		' EndEdit commits before OK.
		If qHin <> "" Then g.BeginEdit(True) : g.EditingControl.Text = qHin : g.EndEdit()
		Driver.Click(f, "BtnOk1")
	End Sub

	Private Shared Sub MasRows(ByVal f As Form, ByVal nRow As Integer)
		' The active row in column 3 is where BtnX31m inserts the master rows.
		Grid(f).ActiveSheet.SetActiveCell(nRow - 1, 2) : Grid(f).Refresh()
		Driver.Click(f, "BtnX31m")
	End Sub

	Private Shared Sub Lbl(ByVal f As Form)
		Driver.Log("lbl " & String.Join(" ", {"A", "B", "D"}.Select(Function(c) Driver.Ctl(f, "MarkerLabel" & c).BackColor.Name)))
	End Sub

	' 印刷前：書類種類と範囲・部数・白黒
	Private Shared Sub Pra(ByVal f As Form)
		Dim r As SheetView = CType(Driver.Ctl(f, "RightSpread"), FpSpread).ActiveSheet
		Driver.Log("pra " & CType(Driver.Ctl(f, "LeftSpread"), FpSpread).ActiveSheet.GetText(0, 0) & " " & String.Join("|", {0, 1, 2, 4}.Select(Function(n) r.GetText(n, 0))))
	End Sub

	' 印刷前：部数 3、ページ指定（x31）で qBtn
	Private Shared Sub Out(ByVal f As Form, ByVal qBtn As String, ByVal bPge As Boolean)
		CType(Driver.Ctl(f, "PageSelectCheck"), CheckBox).Checked = bPge
		' Column 1, row 3 of RightSpread holds the copies.
		Typ(Driver.Ctl(f, "RightSpread"), 1, 3, "3")
		Driver.Click(f, qBtn)
	End Sub

	' 印刷・プレビュー画面：流れ・書類種類・範囲・部数・定型設定・白黒・ページ指定を記録して閉じる
	Private Shared Sub Prn(ByVal f As Form)
		With PrintSettings.o1PrnT
			Driver.Log(String.Join(" ", "prn", .nKndFlw, .nKndDoc, .nStt, .nEnd, .nCpyS, FormLauncher.MainFormInstance.XssPrf1.ActiveSheet.GetText(0, 0),
								   LocalSettings.o1Lcl.bPrnMono, .bX31Pge, .nX31PgeStt, .nX31PgeS))
		End With
		' BtnCan1 closes without printing once the settings are logged.
		Driver.Click(f, "BtnCan1")
	End Sub

	' 印刷プレビュー：明細のスプレッドなら PrintPreviewShowing で明細画面のアイコンが付く
	Private Shared Sub Prv(ByVal f As Form)
		' Icon reference equality tells the detail grid's preview from the summary list's.
		Driver.Log("prv " & If(f.Icon Is FormLauncher.ItemEntryFormInstance.Icon, "ItemEntryForm", "SummaryForm"))
		f.Close()
	End Sub

	Private Shared Sub Pge(ByVal f As Form, ByVal nStt As Integer, ByVal nPgeS As Integer, ByVal qBtn As String)
		Dim o1 As NumericUpDown = Driver.Ctl(f, "NumPge1"), o2 As NumericUpDown = Driver.Ctl(f, "NumPgeS")
		Driver.Log("pge " & o1.Value & " " & o2.Value)
		' A one-line If, so both values change only when nStt > 0, as with Esc left untouched;
		' they are logged first, showing defaults or remembered numbers.
		If nStt > 0 Then o1.Value = nStt : o2.Value = nPgeS
		Driver.Click(f, qBtn)
	End Sub

	Private Shared Sub Grj(ByVal f As Form)
		Dim s As SheetView = CType(Driver.Ctl(f, "GroupSpread"), FpSpread).ActiveSheet
		' Only nFilS should change with the strict recount: 0 before, 2 after counting the
		' inserted rows.
		Driver.Log("grj " & s.GetText(0, 2) & "|" & s.GetText(0, 3) & " " & Driver.Ctl(f, "LblAllD").Text & " " & Driver.Ctl(f, "BtnDtl1").Enabled & " " & AppCommon.o0GrpA(1).nFilS)
	End Sub

	' データファイルに SQL（プログラムの Mono.Data.Sqlite を遅延束縛で）
	Private Shared Sub Sql(ByVal qPth As String, ByVal qSql As String)
		' Loads the same Mono.Data.Sqlite assembly the program references and uses it late bound,
		' so no compile-time reference is needed here.
		Dim oAsm As Reflection.Assembly = Reflection.Assembly.Load(GetType(AppUtility).Assembly.GetReferencedAssemblies().First(Function(a) a.Name = "Mono.Data.Sqlite"))
		Dim oCon As Object = Activator.CreateInstance(oAsm.GetType("Mono.Data.Sqlite.SqliteConnection"), "Data Source=" & qPth & ";Version=3;")
		oCon.Open()
		Dim oCmd As Object = oCon.CreateCommand()
		oCmd.CommandText = qSql
		oCmd.ExecuteNonQuery()
		oCon.Close()
	End Sub
End Class
