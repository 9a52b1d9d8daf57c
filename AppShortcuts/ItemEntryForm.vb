' Runs an item entry form built around a FarPoint Spread grid. Load lays out the grid, colours,
' focusable columns and column visibility, and Shown then switches on the shared flag
' AppCommon.b0Evt, so data model changes only count as edits once the initial formatting is done.
' A cell edit goes from SpreadGrid_Change to aAam_Chg, which recalculates the edited row through
' AppUtility and, under "x32", rebuilds a quantity total row. Clicks on button cells go through
' aAam_Btn to AppUtility.aZzc_Mas with an operation code of 1 to 3, and the bottom buttons pass
' fixed codes to EstimateCommands. Column widths are handled by aXss_ColWidFil with mode 1 on load
' and mode 2 on dispose, both using LocalSettings.o1Lcl.qClpAamCW.
Imports FarPoint.Win.Spread

Public Class ItemEntryForm

#Region " 定数宣言 "

    ''' <summary>
    ''' aAam_Chg compares this marker with the whole text of column AppFlow.z1ColAamHin1, so only an
    ''' exact match makes a row a quantity total row.
    ''' </summary>
    Const z2x32Sum As String = "【数量合計】"                            '認識付けのための数量合計文字列

#End Region

#Region " モジュール変数宣言 "

    ''' <summary>
    ''' Declared WithEvents so that oDataModel_Changed receives the model's Changed events. It is
    ''' assigned once in Load from the sheet that is active at that moment, so only that sheet's
    ''' data model is watched.
    ''' </summary>
    Private WithEvents oDataModel As FarPoint.Win.Spread.Model.DefaultSheetDataModel

#End Region

#Region " Finalizeイベント処理 "

    '-----------------------------------------------------------------------------------------------------------------
    '機能:フォームのFinalize時
    '
    '引数:sender, e
    '
    '備考:
    '	(1)フォームの切り替え毎に束縛状態の正常化と解放
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub ItemEntryForm_Disposed( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles Me.Disposed

        '---------- (1)
        SpreadHelper.aXss_ColWidFil(SpreadGrid, 2, 25, LocalSettings.o1Lcl.qClpAamCW)

    End Sub

#End Region

#Region " FormClosingイベント処理 "

    '-----------------------------------------------------------------------------------------------------------------
    '機能:フォームのFormClosing時
    '
    '引数:sender, e
    '
    '備考:
    '	(1)フォームにフォーカスを移す
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub ItemEntryForm_FormClosing( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.FormClosingEventArgs) _
            Handles Me.FormClosing

        '---------- (1)
        Me.Focus()

    End Sub

#End Region

#Region " Loadイベント処理 "

    '-----------------------------------------------------------------------------------------------------------------
    '機能:フォームのLoad時
    '
    '引数:sender, e
    '
    '備考:
    '	(1)当フォーム、及び標準見出しの初期フォーマットを行なう
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub ItemEntryForm_Load( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles MyBase.Load

        ' Clearing the flag first makes oDataModel_Changed ignore every cell write that the
        ' formatting steps below cause. Without it, opening the form would already set
        ' AppFlow.b1Chg. The flag is set again in Shown.
        AppCommon.b0Evt = False

        ' Assigning the WithEvents field is what hooks oDataModel_Changed to this model. Because
        ' b0Evt is still False, the writes done during Load are not recorded as edits.
        oDataModel = Me.SpreadGrid.ActiveSheet.Models.Data

        '---------- (1)
        aAam_Prp()
        ' Runs after aAam_Prp, so the visibility settings are applied to the grid that aAam_Prp
        ' has just set up and are not overwritten by it.
        aAam_Edi()
        AppUtility.aZzc_AamHedFmt(1, True)

    End Sub

#End Region

#Region " Shownイベント処理 "

    '-----------------------------------------------------------------------------------------------------------------
    '機能：フォームのShown時
    '
    '引数：sender, e
    '
    '備考:
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub ItemEntryForm_Shown( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles MyBase.Shown

        ' From now on, any change to the data model sets AppFlow.b1Chg and calls
        ' SpreadHelper.aXss_DelCpyPst, whether it comes from typing or from code.
        AppCommon.b0Evt = True

    End Sub

#End Region

#Region " Clickイベント処理 "

    '-----------------------------------------------------------------------------------------------------------------
    '機能:[BtnX31a]Click時
    '
    '引数:sender, e
    '
    '備考:
    '	(1)組込費の付加再計算処理を呼び出す(X31の場合)
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub BtnX31a_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles BtnX31a.Click

        '---------- (1)
        EstimateCommands.RecalculateBuiltInCost(1)

    End Sub

    '-----------------------------------------------------------------------------------------------------------------
    '機能:[BtnX31b]Click時
    '
    '引数:sender, e
    '
    '備考:
    '	(1)組込費の除去再計算処理を呼び出す(X31の場合)
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub BtnX31b_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles BtnX31b.Click

        '---------- (1)
        EstimateCommands.RecalculateBuiltInCost(2)

    End Sub

    '-----------------------------------------------------------------------------------------------------------------
    '機能:[BtnX31d]Click時
    '
    '引数:sender, e
    '
    '備考:
    '	(1)組込費の一括削除処理を呼び出す(X31の場合)
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub BtnX31d_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles BtnX31d.Click

        '---------- (1)
        EstimateCommands.RecalculateBuiltInCost(4)

    End Sub

    '-----------------------------------------------------------------------------------------------------------------
    '機能:[BtnX31m]Click時
    '
    '引数:sender, e
    '
    '備考:
    '	(1)通常行への複数行の商品マスター呼出処理を呼び出す(X31の場合)
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub BtnX31m_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles BtnX31m.Click

        '---------- (1)
        EstimateCommands.LoadMasterRows()

    End Sub

#End Region

#Region " ButtonClickedイベント処理 "

    '-----------------------------------------------------------------------------------------------------------------
    '機能:SpreadGridのButtonClicked時
    '
    '引数:sender, e
    '
    '備考:
    '	(1)ボタンCellがClickされたことの判別処理を呼出す
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub SpreadGrid_ButtonClicked( _
            ByVal sender As Object, _
            ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) _
            Handles SpreadGrid.ButtonClicked

        '---------- (1)
        With e
            ' The event gives zero-based indices. Adding 1 gives the one-based positions used by
            ' the AppFlow column constants, which the rest of this form turns back into indices
            ' with "- 1". A click in the first cell arrives as 0,0 and is passed on as 1,1.
            aAam_Btn(.Column + 1, .Row + 1)
        End With

    End Sub

#End Region

#Region " Changeイベント処理 "

    '-----------------------------------------------------------------------------------------------------------------
    '機能:SpreadGridのChange時
    '
    '引数:sender, e
    '
    '備考:
    '	(1)この画面の内容の供給データは変更されたことを記録する(b1Chg=True)
    '	(2)各列の変更時の振る舞い処理(再計算、再集計等)を呼び出す
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub SpreadGrid_Change( _
            ByVal sender As Object, _
            ByVal e As FarPoint.Win.Spread.ChangeEventArgs) _
            Handles SpreadGrid.Change

        '---------- (1)
        AppFlow.b1Chg = True

        '---------- (2)
        aAam_Chg()

    End Sub

#End Region

#Region " ColumnWidthChangedイベント処理 "

    '-----------------------------------------------------------------------------------------------------------------
    '機能:SpreadGridのColumnWidthChanged時
    '
    '引数:sender, e
    '
    '備考:
    '	(1)4行目の集計行の列幅も１行目に伸ばすための加工をする
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub SpreadGrid_ColumnWidthChanged( _
            ByVal sender As Object, _
            ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) _
            Handles SpreadGrid.ColumnWidthChanged

        '---------- (1)
        SpreadHelper.aXss_ColWidAdj(SpreadGrid)

    End Sub

#End Region

#Region " EditModeイベント処理 "

    '-----------------------------------------------------------------------------------------------------------------
    '機能:SpreadGridのEditModeイベント処理
    '
    '引数:sender, e
    '
    '備考:
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub SpreadGrid_EditModeOff( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles SpreadGrid.EditModeOff

        '特定キー(F9/End)検知時の処理ルーチンの割り当て（解除）
        RemoveHandler SpreadGrid.EditingControl.KeyDown, AddressOf SpreadHelper.aXss_EdtKeyDwn

    End Sub

    ''' <summary>
    ''' Every EditModeOn adds the key handler to the current editing control, and the matching
    ''' EditModeOff removes it. If the pair is broken, the handler stays attached to that control,
    ''' and if it is attached twice, each F9 or End key press is handled more than once.
    ''' </summary>
    Private Sub SpreadGrid_EditModeOn( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles SpreadGrid.EditModeOn

        '特定キー(F9/End)検知時の処理ルーチンの割り当て
        AddHandler SpreadGrid.EditingControl.KeyDown, AddressOf SpreadHelper.aXss_EdtKeyDwn

    End Sub

#End Region

#Region " PrintPreviewShowingイベント処理 "

    '-----------------------------------------------------------------------------------------------------------------
    '機能:SpreadGridのPrintPreviewShowing時
    '
    '引数:sender, e
    '
    '備考:
    '   (1)印刷プレビューのウィンドウの初期状態を設定する
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub SpreadGrid_PrintPreviewShowing( _
            ByVal sender As Object, _
            ByVal e As FarPoint.Win.Spread.PrintPreviewShowingEventArgs) _
            Handles SpreadGrid.PrintPreviewShowing

        '----------(1)
        With e.PreviewDialog
            ' The preview takes the form's icon and opens maximized each time it is shown.
            .Icon = Me.Icon
            .WindowState = FormWindowState.Maximized
        End With

    End Sub

#End Region


#Region " SubEditorOpeningイベント処理 "

    '-----------------------------------------------------------------------------------------------------------------
    '機能：
    '
    '引数：
    '
    '備考：商品マスタ検索/呼出しボタン以外でセル反転防止のため
    '      本イベントルーチン内でサブエディタのオープンを抑止する
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub SpreadGrid_SubEditorOpening(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.SubEditorOpeningEventArgs) Handles SpreadGrid.SubEditorOpening

        ' The test uses the sheet's active cell, not a cell taken from e. A plain text cell or a
        ' GcTextBox cell cancels the sub-editor, and every other cell type, such as the master
        ' search and call buttons, still opens it.
        With SpreadGrid.ActiveSheet
            If TypeOf .GetCellType(.ActiveRowIndex, .ActiveColumnIndex) Is FarPoint.Win.Spread.CellType.TextCellType _
            Or TypeOf .GetCellType(.ActiveRowIndex, .ActiveColumnIndex) Is GrapeCity.Win.Spread.InputMan.CellType.GcTextBoxCellType Then
                e.Cancel = True
            End If
        End With
    End Sub

#End Region

#Region " 汎用サブルーチン "

    '-----------------------------------------------------------------------------------------------------------------
    '機能:ボタンCellがClickされたことの判別処理
    '
    '引数:nCol, nRow ... Click発生行列
    '
    '備考:
    '	(1)Click発生行列の位置から、実施すべき操作を判断する(nFun)
    '	(2)各操作の実動ルーチンを呼び出す
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub aAam_Btn( _
            ByVal nCol As Integer, _
            ByVal nRow As Integer)

        ' 0 means no operation. A column that is not one of the three master button columns leaves
        ' the routine before aZzc_Mas is called.
        Dim nFun As Integer = 0                             'Click操作種別

        '---------- (1)
        Select Case nCol
            ' The operation code comes only from the column, so the same code is sent whichever
            ' row was clicked. A click in z1ColAamMasCll sends 1, z1ColAamMasReg sends 2 and
            ' z1ColAamMasEdt sends 3.
            Case AppFlow.z1ColAamMasCll                                         'ボタン呼出の確認  --> (2)
                nFun = 1
            Case AppFlow.z1ColAamMasReg                                         'ボタン登録の確認  --> (2)
                nFun = 2
            Case AppFlow.z1ColAamMasEdt                                         'ボタン編集の確認  --> (2)
                nFun = 3
            Case Else
                Exit Sub
        End Select

        '---------- (2)
        AppUtility.aZzc_Mas(SpreadGrid, nFun, nCol, nRow, 0)

    End Sub

    '-----------------------------------------------------------------------------------------------------------------
    '機能:変更時の振る舞い
    '
    '引数:なし
    '
    '備考:
    '	(1)粗利の計算処理を呼び出す(X31:5,7,10,15,16 / その他:5,7,10,16)
    '	(2)数量合計の再集計処理を呼び出す(X32, 3列目)
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub aAam_Chg()

        ' aXss_CelNow is given nCol and nRow to fill with the one-based position of the current
        ' cell. Both branches below compare that position with the one-based AppFlow column
        ' constants.
        Dim nCol As Integer = 0                             '件列位置
        Dim nRow As Integer = 0                             '件行位置

        SpreadHelper.aXss_CelNow(SpreadGrid, nCol, nRow)

        ' Under "x31", an edit in column z1ColAamHyo also triggers a recalculation, and under any
        ' other value it does not. The other four columns trigger it in both cases. For example, a
        ' change in z1ColAamHyo recalculates under "x31" and does nothing here otherwise.
        Select Case AppCommon.o0App.qCst

            Case "x31"
                Select Case nCol
                    Case AppFlow.z1ColAamSuu1, AppFlow.z1ColAamTnk, AppFlow.z1ColAamSuu2, AppFlow.z1ColAamHyo, AppFlow.z1ColAamGenTnk
                        '---------- (1)
                        With SpreadGrid
                            .SuspendLayout()
                            ' Passing nRow as both the first and the last row limits the row
                            ' calculation to the edited row. aZzc_Aam5CptY follows it, and both
                            ' calls run inside SuspendLayout and ResumeLayout so the grid is laid
                            ' out only once.
                            AppUtility.aZzc_Aam4CptX(nRow, nRow, False, False)
                            AppUtility.aZzc_Aam5CptY(False)
                            .ResumeLayout()
                        End With
                End Select
            Case Else
                Select Case nCol
                    Case AppFlow.z1ColAamSuu1, AppFlow.z1ColAamTnk, AppFlow.z1ColAamSuu2, AppFlow.z1ColAamGenTnk
                        '---------- (1)
                        With SpreadGrid
                            .SuspendLayout()
                            AppUtility.aZzc_Aam4CptX(nRow, nRow, False, False)
                            AppUtility.aZzc_Aam5CptY(False)
                            .ResumeLayout()
                        End With
                End Select
        End Select

        ' This Select is separate from the one above, so one edit can start a recalculation and a
        ' total check at the same time. Only "x32" takes part in the total row logic.
        Select Case AppCommon.o0App.qCst
            Case "x32"
                '---------- (2)
                If nCol = AppFlow.z1ColAamHin1 Then
                    ' The total is rebuilt only when the marker text itself is entered in column
                    ' z1ColAamHin1 of that row. A later change to a quantity above an existing
                    ' total row does not update it, because that edit is in another column.
                    If SpreadHelper.qXss_GetTxt(SpreadGrid, AppFlow.z1ColAamHin1, nRow) = z2x32Sum Then
                        aAam_x32Sum(nRow)
                    End If
                End If
        End Select

    End Sub

    '-----------------------------------------------------------------------------------------------------------------
    '機能:各列の表示/非表示処理
    '
    '引数:なし
    '
    '備考:
    '	(1)数量予備・単位予備は機能が無効なら表示しない
    '	(2)税区分は機能の有効/無効に従って表示する
    '	(3)原価関係は機能が無効なら表示しない
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub aAam_Edi()

        ' The column constants are one-based and Columns is zero-based, which is why each index
        ' below is reduced by 1.
        Dim nCol As Integer = 0                             '件列位置

        With SpreadGrid.ActiveSheet

            '---------- (1)
            If Not AppUtility.o1Fnc.bSuuS Then
                ' Every column from z1ColAamSuu2 through z1ColAamTni2 is hidden, so the columns in
                ' that range have to stay next to each other in the layout. When bSuuS is True
                ' they keep the visibility they already had.
                For nCol = AppFlow.z1ColAamSuu2 To AppFlow.z1ColAamTni2
                    .Columns(nCol - 1).Visible = False
                Next nCol
            End If

            '---------- (2)
            .Columns(AppFlow.z1ColAamTax - 1).Visible = AppUtility.o1Fnc.bTax

            '---------- (3)
            If Not AppUtility.o1Fnc.bCost Then
                ' Every column from z1ColAamHyo through z1ColAamAraRte is hidden when bCost is
                ' False, and they are left as they were when it is True.
                For nCol = AppFlow.z1ColAamHyo To AppFlow.z1ColAamAraRte
                    .Columns(nCol - 1).Visible = False
                Next nCol
            End If

        End With

    End Sub

    '-----------------------------------------------------------------------------------------------------------------
    '機能:各列のセルの位置・書式の設定/初期化処理
    '
    '引数:なし
    '
    '備考:
    '	(1)アクティブシートシートにアクセス
    '	(2)テーブル特有列の背景色を設定する
    '	(3)各列のCellTypeの割りつけを行なう
    '	(4)罫線を描画する
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub aAam_Prp()

        '---------- (1)
        SpreadHelper.aXss_Ini(SpreadGrid, 1, True, True, _
                 Not LocalSettings.o1Ini.bChkAamTab, LocalSettings.o1Ini.bChkAamEnt, True, False, False, True, True)

        '---------- (2), (3)
        AppUtility.aZzc_XssClr(SpreadGrid, 1, 1)

        With SpreadGrid

            .Dock = DockStyle.Fill

            With .ActiveSheet

                ' Freezing two columns keeps the first two columns in view when the grid scrolls
                ' sideways.
                .FrozenColumnCount = 2

                ' The number of rows is fixed here from AppUtility.o1Max.nAamRowS, and aAam_x32Sum
                ' adds up rows within this range.
                .RowCount = AppUtility.o1Max.nAamRowS

            End With

            ' Puts the combo box set-up from z1TaxNumS and q1TaxNumA on the tax column, the same
            ' column whose visibility aAam_Edi later sets from bTax.
            SpreadHelper.aXss_FmtCboSet(SpreadGrid, AppFlow.z1ColAamTax, -1, AppFlow.z1TaxNumS, AppFlow.q1TaxNumA, 8, False, _
                           True, False)

            '---------- (4)
            SpreadHelper.aXss_Clr(SpreadGrid, AppFlow.z1ColAamKin, -1, Color.Black, AppFlow.o1AamBakA(1))
            ' These five columns share the background o1AamBakA(1), and each of them is also made
            ' unable to take focus below. Keep both lists the same when a column is added or
            ' removed.
            SpreadHelper.aXss_Clr(SpreadGrid, AppFlow.z1ColAamGenKin, -1, Color.Black, AppFlow.o1AamBakA(1))
            SpreadHelper.aXss_Clr(SpreadGrid, AppFlow.z1ColAamAraTnk, -1, Color.Black, AppFlow.o1AamBakA(1))
            SpreadHelper.aXss_Clr(SpreadGrid, AppFlow.z1ColAamAraKin, -1, Color.Black, AppFlow.o1AamBakA(1))
            SpreadHelper.aXss_Clr(SpreadGrid, AppFlow.z1ColAamAraRte, -1, Color.Black, AppFlow.o1AamBakA(1))
            SpreadHelper.aXss_Clr(SpreadGrid, AppFlow.z1ColAamOboe, -1, Color.Black, Color.AntiqueWhite)

            ' Columns with CanFocus set to False are skipped by the focus, so the cursor cannot be
            ' moved onto these five columns.
            .ActiveSheet.Columns(AppFlow.z1ColAamKin - 1).CanFocus = False
            .ActiveSheet.Columns(AppFlow.z1ColAamGenKin - 1).CanFocus = False
            .ActiveSheet.Columns(AppFlow.z1ColAamAraTnk - 1).CanFocus = False
            .ActiveSheet.Columns(AppFlow.z1ColAamAraKin - 1).CanFocus = False
            .ActiveSheet.Columns(AppFlow.z1ColAamAraRte - 1).CanFocus = False

        End With

        ' Mode 1 is used here and mode 2 in ItemEntryForm_Disposed, and both use the same
        ' LocalSettings value.
        SpreadHelper.aXss_ColWidFil(SpreadGrid, 1, 25, LocalSettings.o1Lcl.qClpAamCW)

        ' Only "x31" shows the bottom panel, the cost group and BtnX31m, which are the controls
        ' whose click handlers call EstimateCommands. Any other value leaves them as the designer
        ' set them.
        Select Case AppCommon.o0App.qCst

            Case "x31"
                BottomPanel.Visible = True
                CostProcessingGroup.Visible = True
                BtnX31m.Visible = True
                EstimateCommands.HighlightLabels(0)
        End Select

    End Sub

    '-----------------------------------------------------------------------------------------------------------------
    '機能:摘要とネットが"【数量合計】"の場合に数量を再集計し算出する処理
    '
    '引数:nRowNow ... 最終行
    '
    '備考:
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub aAam_x32Sum(ByVal nRowNow As Integer)

        ' A Decimal total adds the quantity cells without any floating point rounding.
        Dim nRow As Integer = 0                             '行位置
        Dim jSum As Decimal = 0                             '再計算値

        With SpreadGrid.ActiveSheet
            ' The loop runs from row 1 through the row above nRowNow, so the total row's own
            ' quantity cell is not added again. With quantities 3 and 5 in rows 1 and 2 and total
            ' row 3, the sum is 8. A blank cell adds nothing. If nRowNow is 1 the loop does not run
            ' and 0 is written.
            For nRow = 1 To nRowNow - 1
                ' Row indices are one-based in the loop, so "- 1" turns them into the zero-based
                ' index that GetValue expects. The column is the one-based z1ColAamSuu1, changed
                ' in the same way.
                jSum += .GetValue(nRow - 1, AppFlow.z1ColAamSuu1 - 1)
            Next nRow
        End With
        ' Writes the total into the quantity column of the total row. After Shown this write goes
        ' through the data model like any other change.
        SpreadHelper.aXss_SetTxt(SpreadGrid, AppFlow.z1ColAamSuu1, nRowNow, jSum.ToString)

    End Sub

#End Region
   
#Region " 変更検知 "

    '-----------------------------------------------------------------------------------------------------------------
    '機能:changedイベント時処理
    '
    '引数:sender(as Object)
    '        e(as Model.SheetDataModelEventArgs)
    '
    '備考:修正点検出用（データモデルの変更を検知する）
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub oDataModel_Changed(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.Model.SheetDataModelEventArgs) Handles oDataModel.Changed

        ' Changes that come before Shown, which are the formatting writes from Load, are ignored
        ' here.
        If AppCommon.b0Evt = False Then Exit Sub

        ' The data is marked as changed whether the change was typed or written by code, for
        ' example the total that aAam_x32Sum writes.
        AppFlow.b1Chg = True
        SpreadHelper.aXss_DelCpyPst(SpreadGrid)

    End Sub

#End Region
End Class
