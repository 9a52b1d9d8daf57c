Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

''' <summary>
''' スプレッド（FpSpread）の共通処理。対象はアクティブシート。
''' 行・列の番号は 1 から（シートの番号 + 1、AppFlow の z1Col*・z1Row* と同じ）、-1 は全行（全列）。
''' </summary>
Module SpreadHelper

	''' <summary>
	''' Used only by aXss_ColWidAdj, in the sheet's own column width units.
	''' </summary>
	Private Const z2ColWidMin As Integer = 10                           '列幅の下限（これより狭い列は見失う）
	''' <summary>
	''' Value is {Tab stays in the sheet, Enter moves right}; having an entry also means the KeyDown
	''' handler is attached, and the entry is removed when the spread is disposed.
	''' </summary>
	Private ReadOnly o2KeyA As New Dictionary(Of FpSpread, Boolean())   'aXss_Ini のキー設定（0 Tab はシート内を移動、1 Enter は右へ移動）
	''' <summary>
	''' Filled by aXss_DelCpyPst; aXss_KeyDwn handles Delete, Ctrl+C and Ctrl+V only for spreads in
	''' this set.
	''' </summary>
	Private ReadOnly o2ClpA As New HashSet(Of FpSpread)                 'Delete・Ctrl+C・Ctrl+V を受け付けるスプレッド

	'@------------------------------------------------------------------------------
	'　初期化（行数・列数・見出し・セル型はデザイナーのまま）
	'　　nKnd：1 入力用、2 表示用（編集しない）
	'　　bHed：列見出しを表示、bClp：Delete・Ctrl+C・Ctrl+V を受け付ける
	'　　bTab：Tab でシート内を移動（False は次のコントロールへ）、bEnt：Enter で右のセルへ（False は下へ）
	'　　bColSiz：列幅を変えられる、bHedSiz：行見出しの幅を変えられる、bEdtPrm：常に編集状態
	'　　bScrH・bScrV：スクロールバーを使う（False は出さない）
	'-------------------------------------------------------------------------------
	Public Sub aXss_Ini(ByVal oXss As FpSpread, ByVal nKnd As Integer, ByVal bHed As Boolean, ByVal bClp As Boolean,
						ByVal bTab As Boolean, ByVal bEnt As Boolean, ByVal bColSiz As Boolean, ByVal bHedSiz As Boolean,
						ByVal bEdtPrm As Boolean, ByVal bScrH As Boolean, ByVal bScrV As Boolean)
		With oXss
			.EditModePermanent = bEdtPrm
			If Not bScrH Then .HorizontalScrollBarPolicy = ScrollBarPolicy.Never
			If Not bScrV Then .VerticalScrollBarPolicy = ScrollBarPolicy.Never
			With .ActiveSheet
				' Only nKnd 2 makes the sheet read-only; any other value, 1 included, leaves it in
				' normal mode.
				.OperationMode = If(nKnd = 2, OperationMode.ReadOnly, OperationMode.Normal)
				.ColumnHeader.Visible = bHed
				.RowHeader.Columns.Default.Resizable = bHedSiz
				' Applies only to the columns that exist at this moment.
				For nCol As Integer = 0 To .ColumnCount - 1
					.Columns(nCol).Resizable = bColSiz
				Next
			End With
		End With
		' aKey_Add stores the defaults only for a new spread; the next line then overwrites them,
		' so calling aXss_Ini again changes the settings without attaching a second handler.
		aKey_Add(oXss)
		o2KeyA(oXss) = {bTab, bEnt}
		' Passing bClp False does not remove a registration made by an earlier call.
		If bClp Then aXss_DelCpyPst(oXss)
	End Sub

	'@------------------------------------------------------------------------------
	'　セルの文字・値
	'-------------------------------------------------------------------------------
	Public Function qXss_GetTxt(ByVal oXss As FpSpread, ByVal nCol As Integer, ByVal nRow As Integer) As String
		' Converts from 1-based to 0-based, so column 3, row 2 reads GetText(1, 2).
		Return oXss.ActiveSheet.GetText(nRow - 1, nCol - 1)
	End Function

	Public Sub aXss_SetTxt(ByVal oXss As FpSpread, ByVal nCol As Integer, ByVal nRow As Integer, ByVal qTxt As String)
		oXss.ActiveSheet.SetText(nRow - 1, nCol - 1, qTxt)
	End Sub

	'　範囲（nCol1, nRow1）～（nCol2, nRow2）の全セルに同じ文字
	Public Sub aXss_SetTxt(ByVal oXss As FpSpread, ByVal nCol1 As Integer, ByVal nRow1 As Integer, ByVal nCol2 As Integer, ByVal nRow2 As Integer, ByVal qTxt As String)
		' The range is inclusive on both corners.
		oXss.ActiveSheet.Cells(nRow1 - 1, nCol1 - 1, nRow2 - 1, nCol2 - 1).Text = qTxt
	End Sub

	'　数値として読む（空・数字でないものは 0）
	Public Function nXss_GetNum(ByVal oXss As FpSpread, ByVal nCol As Integer, ByVal nRow As Integer) As Integer
		' The value is turned into invariant-culture text, and Val reads the leading number; for
		' example 12.7 becomes 13 after CInt, "12abc" becomes 12, and an empty cell becomes 0.
		Return CInt(Val(Convert.ToString(oXss.ActiveSheet.GetValue(nRow - 1, nCol - 1), Globalization.CultureInfo.InvariantCulture)))
	End Function

	'　チェックボックスセル
	Public Function bXss_GetChk(ByVal oXss As FpSpread, ByVal nCol As Integer, ByVal nRow As Integer) As Boolean
		' True only when the cell text equals Boolean.TrueString ("True"); any other text, empty
		' included, reads False.
		Return oXss.ActiveSheet.GetText(nRow - 1, nCol - 1) = Boolean.TrueString
	End Function

	Public Sub aXss_SetChk(ByVal oXss As FpSpread, ByVal nCol As Integer, ByVal nRow As Integer, ByVal bChk As Boolean)
		oXss.ActiveSheet.SetValue(nRow - 1, nCol - 1, bChk)
	End Sub

	'@------------------------------------------------------------------------------
	'　範囲のクリップ（セルの間はタブ、各行の終わりに CrLf）。bVal：文字でなく値で
	'-------------------------------------------------------------------------------
	Public Function qXss_GetClp(ByVal oXss As FpSpread, ByVal nCol1 As Integer, ByVal nRow1 As Integer, ByVal nCol2 As Integer, ByVal nRow2 As Integer, ByVal bVal As Boolean) As String
		Dim oSb As New System.Text.StringBuilder
		With oXss.ActiveSheet
			' Every row, the last one included, ends with CrLf; for example two by two cells give
			' "a" Tab "b" CrLf "c" Tab "d" CrLf.
			For nRow As Integer = nRow1 - 1 To nRow2 - 1
				For nCol As Integer = nCol1 - 1 To nCol2 - 1
					' A tab goes before every cell except the first in the row.
					If nCol > nCol1 - 1 Then oSb.Append(vbTab)
					oSb.Append(If(bVal, Convert.ToString(.GetValue(nRow, nCol)), .GetText(nRow, nCol)))
				Next
				oSb.Append(vbCrLf)
			Next
		End With
		Return oSb.ToString
	End Function

	'　クリップを範囲に入れる（範囲の外へははみ出さない）。bClr：先に範囲の値を消す
	Public Sub aXss_SetClp(ByVal oXss As FpSpread, ByVal nCol1 As Integer, ByVal nRow1 As Integer, ByVal nCol2 As Integer, ByVal nRow2 As Integer, ByVal qClp As String, ByVal bVal As Boolean, ByVal bClr As Boolean)
		' Clearing passes True, so only the values are removed and the cell formatting stays.
		If bClr Then aXss_Cls(oXss, nCol1, nRow1, nCol2, nRow2, True)
		aClp_Put(oXss.ActiveSheet, nRow1 - 1, nCol1 - 1, nRow2 - 1, nCol2 - 1, qClp, bVal, False)
	End Sub

	'　クリップを（nRow1, nCol1）から入れる（0 から、nRow2・nCol2 まで）。bEdt：編集できるセルだけ
	Private Sub aClp_Put(ByVal oSht As SheetView, ByVal nRow1 As Integer, ByVal nCol1 As Integer, ByVal nRow2 As Integer, ByVal nCol2 As Integer, ByVal qClp As String, ByVal bVal As Boolean, ByVal bEdt As Boolean)
		' CrLf becomes Lf and trailing Lf characters are dropped, so text from qXss_GetClp does
		' not add an empty row; Nothing counts as "", which still yields one empty field and
		' clears the first cell.
		Dim qLin() As String = If(qClp, "").Replace(vbCrLf, vbLf).TrimEnd(ControlChars.Lf).Split(ControlChars.Lf)
		' Extra lines are dropped; for example 5 lines into a 3-row range fill only 3 rows.
		For nLin As Integer = 0 To Math.Min(qLin.Length - 1, nRow2 - nRow1)
			Dim qCel() As String = qLin(nLin).Split(ControlChars.Tab)
			' Extra fields on a line are dropped in the same way, so nothing is written past
			' nCol2.
			For nCel As Integer = 0 To Math.Min(qCel.Length - 1, nCol2 - nCol1)
				Dim nRow As Integer = nRow1 + nLin, nCol As Integer = nCol1 + nCel
				' When pasting from the keyboard, locked, unfocusable and button cells and
				' non-editable sheets are skipped, but the remaining fields keep their columns.
				If bEdt AndAlso Not bCel_Edt(oSht, nRow, nCol) Then Continue For
				If bVal Then oSht.SetValue(nRow, nCol, qCel(nCel)) Else oSht.SetText(nRow, nCol, qCel(nCel))
			Next
		Next
	End Sub

	'@------------------------------------------------------------------------------
	'　範囲を消す（bVal：値だけ、False はセルの書式も）
	'-------------------------------------------------------------------------------
	Public Sub aXss_Cls(ByVal oXss As FpSpread, ByVal nCol1 As Integer, ByVal nRow1 As Integer, ByVal nCol2 As Integer, ByVal nRow2 As Integer, ByVal bVal As Boolean)
		' ClearRange takes a start and counts, so columns 2 to 4 give a count of 3.
		oXss.ActiveSheet.ClearRange(nRow1 - 1, nCol1 - 1, nRow2 - nRow1 + 1, nCol2 - nCol1 + 1, bVal)
	End Sub

	'@------------------------------------------------------------------------------
	'　行の編集（"ins"：nRow の前に nRowS 行を挿入、qClp があれば挿入した行に入れる）
	'-------------------------------------------------------------------------------
	Public Sub aXss_RowEdt(ByVal oXss As FpSpread, ByVal qKnd As String, ByVal nRow As Integer, ByVal nRowS As Integer, ByVal qClp As String)
		With oXss.ActiveSheet
			Select Case qKnd
				Case "ins"
					' New rows fill 0-based rows nRow - 1 to nRow + nRowS - 2, the range handed to
					' aClp_Put, so the clip cannot spill into the rows below; for example nRow 5
					' and nRowS 2 give rows 4 and 5.
					.AddRows(nRow - 1, nRowS)
					If qClp <> "" Then aClp_Put(oXss.ActiveSheet, nRow - 1, 0, nRow + nRowS - 2, .ColumnCount - 1, qClp, False, False)
			End Select
		End With
	End Sub

	'@------------------------------------------------------------------------------
	'　アクティブセル
	'　　aXss_CelMve：（nCol, nRow）へ移す。bFcs：スプレッドにフォーカス、bEdt：編集を始める、
	'　　　bRel：nCol・nRow を今のセルからの差とする
	'-------------------------------------------------------------------------------
	Public Sub aXss_CelMve(ByVal oXss As FpSpread, ByVal nCol As Integer, ByVal nRow As Integer, ByVal bFcs As Boolean, ByVal bEdt As Boolean, ByVal bRel As Boolean)
		With oXss.ActiveSheet
			' Offsets are added to the current cell in 1-based form; with ActiveColumnIndex 3,
			' nCol 1 becomes 5, one column to the right.
			If bRel Then nCol += .ActiveColumnIndex + 1 : nRow += .ActiveRowIndex + 1
			.SetActiveCell(nRow - 1, nCol - 1)
		End With
		If bFcs Then oXss.Focus()
		' BeginInvoke starts editing after the pending messages, such as the focus change, are
		' handled; it needs a window handle, so editing is skipped before the handle exists.
		If bEdt AndAlso oXss.IsHandleCreated Then oXss.BeginInvoke(New MethodInvoker(Sub() oXss.EditMode = True))
	End Sub

	Public Sub aXss_CelNow(ByVal oXss As FpSpread, ByRef nCol As Integer, ByRef nRow As Integer)
		nCol = oXss.ActiveSheet.ActiveColumnIndex + 1
		nRow = oXss.ActiveSheet.ActiveRowIndex + 1
	End Sub

	'@------------------------------------------------------------------------------
	'　キー
	'　　aXss_EdtKeyDwn：編集中のセルのエディターの KeyDown（フォームが EditModeOn で付け、EditModeOff で外す）
	'　　aXss_KeyDwn：スプレッドの KeyDown（aXss_Ini が付ける）
	'　　　Enter・Tab は aXss_Ini の設定どおりに移動、Delete・Ctrl+C・Ctrl+V は編集中でなければアクティブセルに
	'-------------------------------------------------------------------------------
	Public Sub aXss_EdtKeyDwn(ByVal sender As Object, ByVal e As KeyEventArgs)
		' The cell editor is a child control of the spread, so the loop walks up Parent until it
		' finds the FpSpread; keys from an editor with no spread above it are ignored.
		Dim oCtl As Control = TryCast(sender, Control)
		Do Until oCtl Is Nothing OrElse TypeOf oCtl Is FpSpread
			oCtl = oCtl.Parent
		Loop
		If oCtl IsNot Nothing Then aXss_KeyDwn(oCtl, e)
	End Sub

	Private Sub aXss_KeyDwn(ByVal sender As Object, ByVal e As KeyEventArgs)
		Dim oXss As FpSpread = sender
		Dim bKey() As Boolean = Nothing
		' Spreads never passed to aKey_Add have no entry and are left alone.
		If Not o2KeyA.TryGetValue(oXss, bKey) Then Exit Sub
		Dim bEdt As Boolean = oXss.EditMode
		' Clipboard keys act only outside edit mode, so the in-cell editor keeps its own Delete,
		' copy and paste.
		Dim bClp As Boolean = Not bEdt AndAlso o2ClpA.Contains(oXss)
		With oXss.ActiveSheet
			Dim nRow As Integer = .ActiveRowIndex, nCol As Integer = .ActiveColumnIndex
			Select Case e.KeyData
				Case Keys.Enter                                             '右のセルへ（行末は次の行の先頭）
					' Leaving without setting Handled lets the spread apply its own Enter
					' movement.
					If Not bKey(1) Then Exit Sub
					oXss.StopCellEditing()
					nCol = nCol_Nxt(oXss.ActiveSheet, nRow, nCol)
					' Past the last focusable column it wraps to the first one in the next row;
					' for example from column 2 of 3 in row 0 it moves to row 1, column 0. On the
					' last row nothing moves, but the key is still consumed.
					If nCol < 0 AndAlso nRow + 1 < .RowCount Then nRow += 1 : nCol = nCol_Nxt(oXss.ActiveSheet, nRow, -1)
					If nCol >= 0 Then aXss_CelMve(oXss, nCol + 1, nRow + 1, False, False, False)
				Case Keys.Tab, Keys.Tab Or Keys.Shift                       '次（前）のコントロールへ
					' With Tab kept in the sheet, the spread's own Tab handling runs instead.
					If bKey(0) Then Exit Sub
					oXss.StopCellEditing()
					Dim oCtl As Control = oXss
					Do
						oCtl = oXss.FindForm.GetNextControl(oCtl, Not e.Shift)
					Loop Until oCtl Is Nothing OrElse (Not oXss.Contains(oCtl) AndAlso oCtl.CanSelect AndAlso oCtl.TabStop)
					If oCtl IsNot Nothing Then oCtl.Select()
				Case Keys.Delete
					If Not bClp Then Exit Sub
					' A locked or otherwise non-editable cell keeps its value, but the key is
					' still consumed.
					If bCel_Edt(oXss.ActiveSheet, nRow, nCol) Then .SetValue(nRow, nCol, Nothing)
				Case Keys.C Or Keys.Control
					If Not bClp Then Exit Sub
					Dim qTxt As String = .GetText(nRow, nCol)
					' An empty cell clears the clipboard, because Clipboard.SetText does not
					' accept an empty string.
					If qTxt = "" Then Clipboard.Clear() Else Clipboard.SetText(qTxt)
				Case Keys.V Or Keys.Control
					If Not bClp Then Exit Sub
					' The paste starts at the active cell and may fill cells to the right and
					' below, up to the sheet's last row and column.
					If Clipboard.ContainsText Then aClp_Put(oXss.ActiveSheet, nRow, nCol, .RowCount - 1, .ColumnCount - 1, Clipboard.GetText, False, True)
				Case Else
					' Other keys keep their default handling.
					Exit Sub
			End Select
		End With
		e.Handled = True
		' Both flags are set, so the spread does not process a key that was already handled here.
		e.SuppressKeyPress = True
	End Sub

	'　行 nRow の nCol より右で、表示されていてフォーカスできる列（0 から、無ければ -1）
	Private Function nCol_Nxt(ByVal oSht As SheetView, ByVal nRow As Integer, ByVal nCol As Integer) As Integer
		' Starting at nCol + 1 means passing -1 searches from column 0.
		For nNxt As Integer = nCol + 1 To oSht.ColumnCount - 1
			If oSht.Columns(nNxt).Visible AndAlso oSht.Cells(nRow, nNxt).CanFocus Then Return nNxt
		Next
		Return -1
	End Function

	'　利用者が編集できるセルか（0 から）
	Private Function bCel_Edt(ByVal oSht As SheetView, ByVal nRow As Integer, ByVal nCol As Integer) As Boolean
		With oSht.Cells(nRow, nCol)
			' Read-only or other operation modes make every cell non-editable; button cells count
			' as non-editable even when unlocked.
			Return (oSht.OperationMode = OperationMode.Normal OrElse oSht.OperationMode = OperationMode.RowMode) AndAlso
				Not .Locked AndAlso .CanFocus AndAlso Not TypeOf .CellType Is ButtonCellType
		End With
	End Function

	'@------------------------------------------------------------------------------
	'　Delete（消去）・Ctrl+C（コピー）・Ctrl+V（貼り付け）をアクティブセルで受け付ける
	'　　フォームはデータが変わるたびに呼ぶ：付けるのはスプレッドごとに一度
	'-------------------------------------------------------------------------------
	Public Sub aXss_DelCpyPst(ByVal oXss As FpSpread)
		aKey_Add(oXss)
		' HashSet.Add ignores a spread that is already registered, so calling this again on every
		' data change is harmless.
		o2ClpA.Add(oXss)
	End Sub

	'　スプレッドの KeyDown に aXss_KeyDwn を付ける（一度だけ、キー設定は Tab・Enter とも標準）。破棄で外す
	Private Sub aKey_Add(ByVal oXss As FpSpread)
		If o2KeyA.ContainsKey(oXss) Then Exit Sub
		' The defaults {True, False} leave both Tab and Enter to the spread's own handling.
		o2KeyA(oXss) = {True, False}
		AddHandler oXss.KeyDown, AddressOf aXss_KeyDwn
		' Removing the spread on Disposed keeps both collections from holding disposed controls.
		AddHandler oXss.Disposed, Sub()
									  o2KeyA.Remove(oXss)
									  o2ClpA.Remove(oXss)
								  End Sub
	End Sub

	'@------------------------------------------------------------------------------
	'　列幅
	'　　aXss_ColWidFil：nKnd 1 クリップ（タブ区切りの幅）から列 1～nColS に付ける（0 は表示しない）、
	'　　　2 列 1～nColS の幅をクリップに書く
	'　　aXss_ColWidAdj：利用者が列幅を変えた後、見失うほど狭くなった列を下限の幅に戻す
	'-------------------------------------------------------------------------------
	Public Sub aXss_ColWidFil(ByVal oXss As FpSpread, ByVal nKnd As Integer, ByVal nColS As Integer, ByRef qClp As String)
		With oXss.ActiveSheet
			' Capped so a list of widths longer than the sheet cannot address missing columns.
			nColS = Math.Min(nColS, .ColumnCount)
			Select Case nKnd
				Case 1
					' For example "80" Tab "0" Tab "120" gives widths 80 and 120 with the middle
					' column hidden; text that is not a number reads as 0 and hides the column,
					' and columns without an entry keep their width.
					Dim qWid() As String = If(qClp, "").Split(ControlChars.Tab)
					For nCol As Integer = 0 To Math.Min(nColS, qWid.Length) - 1
						.Columns(nCol).Width = CSng(Val(qWid(nCol)))
						If .Columns(nCol).Width = 0 Then .Columns(nCol).Visible = False
					Next
				Case 2
					' Widths are rounded by CInt before being joined with tabs.
					qClp = String.Join(vbTab, Enumerable.Range(0, nColS).Select(Function(nCol) CInt(.Columns(nCol).Width).ToString))
			End Select
		End With
	End Sub

	Public Sub aXss_ColWidAdj(ByVal oXss As FpSpread)
		With oXss.ActiveSheet
			For nCol As Integer = 0 To .ColumnCount - 1
				' Hidden columns are skipped, so a column hidden by a 0 width stays hidden.
				If .Columns(nCol).Visible AndAlso .Columns(nCol).Width < z2ColWidMin Then .Columns(nCol).Width = z2ColWidMin
			Next
		End With
	End Sub

	'@------------------------------------------------------------------------------
	'　色
	'　　aXss_Clr：列 nCol（nRow が -1 なら列全体、他はそのセル）の文字色・背景色
	'　　aXss_RowAlternation：行ごとに背景色を交互に（Nothing は編集エリア色１・２）
	'-------------------------------------------------------------------------------
	Public Sub aXss_Clr(ByVal oXss As FpSpread, ByVal nCol As Integer, ByVal nRow As Integer, ByVal oClrFor As Color, ByVal oClrBak As Color)
		With oSty_Get(oXss, nCol, nRow)
			.ForeColor = oClrFor
			.BackColor = oClrBak
		End With
	End Sub

	Public Sub aXss_RowAlternation(ByVal oXss As FpSpread, ByVal oClr1 As Color, ByVal oClr2 As Color)
		' Color.Empty, which is what Nothing gives, selects the edit-area colours.
		If oClr1.IsEmpty Then oClr1 = AppFlow.o1ClrEdt1
		If oClr2.IsEmpty Then oClr2 = AppFlow.o1ClrEdt2
		With oXss.ActiveSheet
			For nRow As Integer = 0 To .RowCount - 1
				' Even 0-based rows take oClr1, so the first row always uses the first colour.
				.Rows(nRow).BackColor = If(nRow Mod 2 = 0, oClr1, oClr2)
			Next
		End With
	End Sub

	'@------------------------------------------------------------------------------
	'　セル型（nRow が -1 なら列全体、他はそのセル）
	'　　aXss_FmtNum：数値。bEdt 編集できる、bSpn スピンボタン、bFix 小数桁を固定、bRgt 右寄せ、nDec 小数桁、
	'　　　bLmt dMin～dMax に制限、bSep 桁区切り
	'　　aXss_FmtTxt：文字。bEdt 編集できる、nLen 文字数（0 は制限なし）、
	'　　　bMul 複数行・qChr 入力できる文字・bIme 日本語入力（代替スプレッドの文字セルは一行・文字も入力方式も自由）
	'　　aXss_FmtCboSet：コンボ。項目は qItmA(1)～qItmA(nItmS)、bIdx 値を項目の番号（False は項目の文字）、
	'　　　bAln 縦位置をそろえる、nDrpS 一覧の行数・bEdt 手入力（代替スプレッドのコンボは一覧から選ぶだけ、8 行）
	'-------------------------------------------------------------------------------
	Public Sub aXss_FmtNum(ByVal oXss As FpSpread, ByVal nCol As Integer, ByVal nRow As Integer, ByVal bEdt As Boolean, ByVal bSpn As Boolean,
						   ByVal bFix As Boolean, ByVal bRgt As Boolean, ByVal nDec As Integer, ByVal bLmt As Boolean,
						   ByVal dMin As Double, ByVal dMax As Double, ByVal bSep As Boolean)
		Dim oTyp As New NumberCellType With {.SpinButton = bSpn, .FixedPoint = bFix, .DecimalPlaces = nDec, .ShowSeparator = bSep}
		' Without bLmt the cell type keeps its default limits and dMin and dMax are ignored.
		If bLmt Then oTyp.MinimumValue = dMin : oTyp.MaximumValue = dMax
		With oSty_Get(oXss, nCol, nRow)
			.CellType = oTyp
			.Locked = Not bEdt
			' bRgt False leaves the existing alignment as it is.
			If bRgt Then .HorizontalAlignment = CellHorizontalAlignment.Right
		End With
	End Sub

	Public Sub aXss_FmtTxt(ByVal oXss As FpSpread, ByVal nCol As Integer, ByVal nRow As Integer, ByVal bEdt As Boolean, ByVal nLen As Integer,
						   ByVal bMul As Boolean, ByVal qChr As String, ByVal bIme As Boolean)
		With oSty_Get(oXss, nCol, nRow)
			.CellType = New TextCellType With {.MaxLength = nLen}
			' A locked cell also fails bCel_Edt, so Delete and keyboard paste skip it.
			.Locked = Not bEdt
		End With
	End Sub

	Public Sub aXss_FmtCboSet(ByVal oXss As FpSpread, ByVal nCol As Integer, ByVal nRow As Integer, ByVal nItmS As Integer, ByVal qItmA() As String,
							  ByVal nDrpS As Integer, ByVal bEdt As Boolean, ByVal bAln As Boolean, ByVal bIdx As Boolean)
		With oSty_Get(oXss, nCol, nRow)
			'デザイナーのコンボ（矢印キー・ボタンの設定）があれば、それに項目を入れる
			Dim oTyp As ComboBoxCellType = If(TryCast(.CellType, ComboBoxCellType), New ComboBoxCellType)
			' Skip(1) because qItmA counts from 1; for example {"", "A", "B", "C"} with nItmS 2
			' gives "A" and "B".
			oTyp.Items = qItmA.Skip(1).Take(nItmS).ToArray
			' With bIdx the cell's value is the chosen item's index instead of its text.
			oTyp.EditorValue = If(bIdx, EditorValue.Index, EditorValue.String)
			oTyp.AllowEditorVerticalAlign = bAln
			.CellType = oTyp
		End With
	End Sub

	Private Function oSty_Get(ByVal oXss As FpSpread, ByVal nCol As Integer, ByVal nRow As Integer) As StyleInfo
		With oXss.ActiveSheet
			' Changes made through the returned style apply to the whole column when nRow is -1,
			' and to that single cell otherwise.
			Return If(nRow = -1, CType(.Columns(nCol - 1), StyleInfo), .Cells(nRow - 1, nCol - 1))
		End With
	End Function

End Module
