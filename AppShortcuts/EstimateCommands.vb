''' <summary>
''' Runs three commands on the item entry grid: recalculating built-in costs in one of several
''' modes, marking the mode last run, and inserting several product master rows at the cursor.
''' RecalculateBuiltInCost asks for confirmation and may first clear the unit price and built-in
''' cost columns. It then reruns the X and Y cost passes over the used rows and calls
''' HighlightLabels to turn that mode's marker red. LoadMasterRows goes through category choice,
''' master load, row selection and a capacity check before inserting and filling rows. It then runs
''' Aam2Prw, Aam3Prp, Aam4CptX and Aam5CptY in that order.
''' </summary>
Module EstimateCommands

    ''' <summary>
    ''' Each Select checks one label, so at most one label turns red: 1, 2 and 4 pick A, B and D,
    ''' while 3 or any other value leaves all three transparent.
    ''' </summary>
    Public Sub HighlightLabels(ByVal nKnd As Integer)
        With ItemEntryFormInstance
            Select Case nKnd
                Case 1 : .MarkerLabelA.BackColor = Color.Red
                Case Else : .MarkerLabelA.BackColor = Color.Transparent
            End Select
            Select Case nKnd
                Case 2 : .MarkerLabelB.BackColor = Color.Red
                Case Else : .MarkerLabelB.BackColor = Color.Transparent
            End Select
            Select Case nKnd
                Case 4 : .MarkerLabelD.BackColor = Color.Red
                Case Else : .MarkerLabelD.BackColor = Color.Transparent
            End Select
        End With
    End Sub

    ''' <summary>
    ''' nKnd 1 recalculates adding the built-in cost, 2 recalculates removing it, and 4 clears unit
    ''' prices and built-in costs first; 3 and any other value return with nothing done.
    ''' </summary>
    Public Sub RecalculateBuiltInCost(ByVal nKnd As Integer)
        Dim bAbk As Boolean = False
        Dim nRowSm As Integer = 0

        Select Case nKnd

            Case 1 '組込費付加再(f)計算
                q0Msg = "組込費付加再計算を実行します。" & vbNewLine & vbNewLine & "よろしいですか？"
                q0Ttl = "■ 組込費付加再計算 ■"
                ' Any answer other than 1 returns before anything on the sheet changes.
                If MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then Exit Sub
                bAbk = False

            Case 2 '組込費除去再(g)計算
                q0Msg = "組込費除去再計算を実行します。" & vbNewLine & vbNewLine & "よろしいですか？"
                q0Ttl = "■ 組込費除去再計算 ■"
                If MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then Exit Sub
                ' bAbk is the only difference from case 1, and it is passed on to aZzc_Aam4CptX.
                bAbk = True

            Case 4 '単価・組込費一括削除
                q0Msg = "単価・組込費一括削除を実行します。" & vbNewLine & vbNewLine & "よろしいですか？"
                q0Ttl = "■ 単価・組込費一括削除 ■"
                If MessageBoxHelper.n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then Exit Sub
                bAbk = False
                With ItemEntryFormInstance
                    '単価(7)・組込費(他)の削除
                    aXss_Cls(.SpreadGrid, z1ColAamTnk, 1, z1ColAamTnk, o1Max.nAamRowS, True)
                    aXss_Cls(.SpreadGrid, z1ColAamHyo, 1, z1ColAamHyo, o1Max.nAamRowS, True)
                End With

            Case 3 : Exit Sub

            Case Else : Exit Sub

        End Select

        aZzc_Msg(True, "　組込費処理中です・・・")
        ' The cost pass runs from row 1 to this count, so rows after it are not recomputed.
        nRowSm = nZzc_AamExiRowS()
        With ItemEntryFormInstance.SpreadGrid
            .SuspendLayout()
            aZzc_Aam4CptX(1, nRowSm, False, bAbk)
            aZzc_Aam5CptY(False)
            .Focus()
            .ResumeLayout()
        End With

        ' Reached only after a confirmed pass has finished, so the red label marks the mode last
        ' applied.
        HighlightLabels(nKnd)
        aZzc_Msg(False, "　しばらくお待ちください・・・")
    End Sub

    Public Sub LoadMasterRows()
        '***************************************
        '　商品マスター(x31)複数行呼出
        '***************************************

        Dim nRow As Integer
        aZzc_Msg(True, "　しばらくお待ちください・・・")

        '-------------------------------------------------
        '　マスター準備
        '-------------------------------------------------

        '○マスター・選択の初期化
        aZzc_IniMas()
        '　カテゴリー(同時)
        If o1Max.nCtgS > 1 Then
            '○選択の初期化
            aZzc_IniSel()
            With o1SelT
                .qKnd = "ctg"
                .qDsp = "カテゴリー"
                ' Preselects the category used last, and the new choice is written back to
                ' o0App.nCtg so the next call preselects it.
                .nSel = o0App.nCtg
                OpenForm("sel1")
                If Not .bEnt Then GoTo Finish
                o1MasT.nCtg = .nSel
                o0App.nCtg = .nSel
            End With
        End If

        '-------------------------------------------------
        '　マスター処理
        '-------------------------------------------------

        aZzc_Msg(True, "　しばらくお待ちください・・・")

        '○マスタデータの呼出
        With o1MasT
            ' Kind 3001 also picks the label text later through q1AamPrpA(nKnd - 3000), which
            ' gives index 1.
            .nKnd = 3001
            If Not bZzf_Lod("mas") Then GoTo Finish
            If .nRowS = 0 Then
                '該当マスタ無し
                q0Msg = "マスター呼出する " & .qKnd & " のデータがありません。"
                q0Ttl = "■ マスター呼出 ■"
                n0Dmy = MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 10, True)
                GoTo Finish
            End If
            OpenForm("x31m")
            If Not .bEnt Then GoTo Finish
            Dim nRowSm As Integer = nZzc_AamExiRowS()
            Dim nActRowI As Integer = 0
            With ItemEntryFormInstance
                ' ActiveRowIndex is zero-based, so adding one gives the one-based row number used
                ' in the ranges below.
                nActRowI = .SpreadGrid.ActiveSheet.ActiveRowIndex + 1 'アクティブ行
                ' Rejects the load when the filled rows plus the new block exceed capacity, or
                ' when the block would run past the last row: with 100 rows, active row 98 and 5
                ' master rows, 98 + 5 - 1 = 102 > 100.
                If nRowSm + o1MasT.nRowS > o1Max.nAamRowS _
                Or nActRowI + o1MasT.nRowS - 1 > o1Max.nAamRowS Then
                    '複数行呼出時の行数の場合
                    q0Msg = "マスターデータ（行数：" & o1MasT.nRowS & "）を反映させると、最後の方の行が消失します。" _
                            & vbNewLine & vbNewLine & "再度 指定してください。"
                    q0Ttl = "■ 商品マスター複数行呼出 ■"
                    n0Dmy = MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 10, True)
                    GoTo Finish
                End If
                aZzc_Msg(True, "　しばらくお待ちください・・・")

                .SuspendLayout()
                aXss_RowEdt(.SpreadGrid, "ins", nActRowI, o1MasT.nRowS, Nothing)
                ' Inserting grows the sheet by nRowS, so the count is cut back to keep the sheet
                ' size fixed and drop the rows pushed past the end.
                .SpreadGrid.ActiveSheet.RowCount -= o1MasT.nRowS 'シートの拡張前の最終行へ戻す
                ' Pastes the master form's clipboard text into columns Hin1 to GenTnk of the
                ' inserted rows.
                aXss_SetClp(.SpreadGrid, z1ColAamHin1, nActRowI, z1ColAamGenTnk, nActRowI + o1MasT.nRowS - 1, o1MasT.qClp, False, True)
                aXss_SetTxt(.SpreadGrid, z1ColAamPrp, nActRowI, z1ColAamPrp, nActRowI + o1MasT.nRowS - 1, q1AamPrpA(o1MasT.nKnd - 3000)) '判別名称
            End With
            With DocumentFormInstance
                aZzc_Aam2Prw(SpreadHelper.nXss_GetNum(.XssAaf1, 1, z1RowAafAamRowS), SpreadHelper.nXss_GetNum(.XssAaf1, 1, z1RowAafAamAddS), False)
            End With
            ' Aam3Prp and Aam4CptX run only over the inserted rows.
            For nRow = nActRowI To nActRowI + o1MasT.nRowS - 1
                aZzc_Aam3Prp(nRow, nRow, False)
            Next nRow
            aZzc_Aam4CptX(nActRowI, nActRowI + o1MasT.nRowS - 1, False, False)
            aZzc_Aam5CptY(False)

            With ItemEntryFormInstance
                aXss_CelMve(.SpreadGrid, z1ColAamHin1, nActRowI, True, False, False)
                .ResumeLayout()
                .Focus()
            End With

            ' Marks the estimate as changed, which happens only when rows were actually inserted.
            b1Chg = True
        End With

' Every early exit jumps here, so the wait message is always cleared.
Finish:
        aZzc_Msg(False, "　しばらくお待ちください・・・")
    End Sub

End Module
