' Lets the user choose a document kind, a page range, copies and print options, then writes those
' choices into the shared print state (o1PrnT, o1Lcl) and closes so the caller can print, preview
' or export to PDF. Load builds and limits the controls. Shown fills them from the shared state
' and from the option form's selected tab. Each output button passes a flow code and a document
' kind to aPra_Out, which reads the spreads back and copies the text picked by sheet number into
' the main form's spread. The electronic-archive button instead builds a PDF path, sets flow 31,
' opens "pri1" and keeps this form open.
Imports FarPoint.Win.Spread.CellType

Public Class PrintSelectionForm
    '------------------------------------------------------------------------------------------------------------------------
    '　項　目：印刷処理
    '　日　付：2020/07/01
    '------------------------------------------------------------------------------------------------------------------------
    Private Const z2FrmTtl = "印刷前" : Private Const z2FrmMsg = "　書類種類を選択し、印刷範囲を指定して、実行してください。"
    ''' <summary>
    ''' When False, the next Closing is cancelled once; BtnEle1_Click sets it False after an archive
    ''' save, and aPra_Out sets it True before closing.
    ''' </summary>
    Private b2Clo As Boolean = True
    '------------------------------------------------------------------------------------------------------------------------
    '　項　目：フォームクロージング時
    '　日　付：2020/07/01
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub pra1_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Only a single close request is refused, because the flag is reset here, so the next
        ' attempt closes normally.
        If b2Clo = False Then : e.Cancel = True : b2Clo = True : End If
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    '　項　目：フォームロード時
    '　日　付：2020/07/01
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub pra1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' aPra_Prp runs before aPra_Edi, so the feature-flag enabling in aPra_Edi is applied to
        ' controls that have already been styled and formatted.
        a_FrmHid(Me, True)
        aPra_Prp() : aPra_Edi()
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    '　項　目：フォームシェーン時
    '　日　付：2020/07/01
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub pra1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Values are loaded here rather than in Load, into cells whose numeric formats and limits
        ' aPra_Prp has already set.
        aPra_SetCon()
        ' nKndFlw was used by aPra_Prp to highlight the previous output button and is cleared
        ' here, so closing without an output button leaves flow 0.
        a_FrmCtr(Me, False) : aXss_CelMve(LeftSpread, 1, 1, True, False, False) : o1PrnT.nKndFlw = 0
        Cursor = Cursors.Default
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    '　項　目：ボタンのクリック時
    '　日　付：2020/07/01
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub BtnClo1_Click(sender As Object, e As EventArgs) Handles BtnClo1.Click
        ' Nothing is written to o1PrnT here, so the flow stays 0 from Shown, unless b2Clo is False
        ' and this close is refused.
        Close()
    End Sub
    Private Sub BtnEle1_Click(sender As Object, e As EventArgs) Handles BtnEle1.Click
        ' The flag is cleared only after aPra_Ele returns, so the close refused is the first one
        ' requested after the save.
        aPra_Ele() : b2Clo = False
    End Sub
    Private Sub BtnHlp1_Click(sender As Object, e As EventArgs) Handles HelpButton.Click
        aZzc_Hlp(Me, "pra1")
    End Sub
    Private Sub BtnPdf1_Click(sender As Object, e As EventArgs) Handles PdfButton.Click
        ' Flow codes: 11 is print, 12 is preview, 13 is PDF. aPra_Prp uses the same codes to
        ' highlight a button.
        ' The option index is zero-based, so +1 gives nKndDoc 1 to 9. For example, 請求書 is index 3,
        ' which becomes 4 and matches Case 4 in qPra_EleNme.
        aPra_Out(13, n_Cchg(qXss_GetTxt(LeftSpread, 1, 1)) + 1)
    End Sub
    Private Sub BtnPrn1_Click(sender As Object, e As EventArgs) Handles BtnPrn1.Click
        ' Same document-kind mapping as the PDF button, with flow 11 (print).
        aPra_Out(11, n_Cchg(qXss_GetTxt(LeftSpread, 1, 1)) + 1)
    End Sub
    Private Sub BtnPrv1_Click(sender As Object, e As EventArgs) Handles PreviewButton.Click
        aPra_Out(12, n_Cchg(qXss_GetTxt(LeftSpread, 1, 1)) + 1)
    End Sub
    Private Sub BtnAasI_Click(sender As Object, e As EventArgs) Handles BtnAasI.Click
        ' Negative kinds -1 and -2 tell aPra_Out to skip copying the per-sheet text into the main
        ' form's spread; the range and options are still recorded.
        aPra_Out(12, -1)
    End Sub
    Private Sub BtnAam1_Click(sender As Object, e As EventArgs) Handles DetailPreviewButton.Click
        aPra_Out(12, -2)
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    '　項　目：スプレッド　EditMode
    '　日　付：2010/10/11
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub XssPra1_EditModeOff(sender As Object, e As EventArgs) Handles LeftSpread.EditModeOff
        ' The handler is removed on every EditModeOff and added on every EditModeOn, so one
        ' subscription exists per edit session and none accumulate.
        RemoveHandler Me.LeftSpread.EditingControl.KeyDown, AddressOf aXss_EdtKeyDwn
    End Sub
    Private Sub XssPra1_EditModeOn(sender As Object, e As EventArgs) Handles LeftSpread.EditModeOn
        AddHandler Me.LeftSpread.EditingControl.KeyDown, AddressOf aXss_EdtKeyDwn
    End Sub
    Private Sub XssPra2_EditModeOff(sender As Object, e As EventArgs) Handles RightSpread.EditModeOff
        RemoveHandler Me.RightSpread.EditingControl.KeyDown, AddressOf aXss_EdtKeyDwn
    End Sub
    Private Sub XssPra2_EditModeOn(sender As Object, e As EventArgs) Handles RightSpread.EditModeOn
        AddHandler Me.RightSpread.EditingControl.KeyDown, AddressOf aXss_EdtKeyDwn
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    '　項　目：コントロール初期化
    '　日　付：2020/07/01
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub aPra_Edi()
        ' PDF output and electronic archiving are each enabled only when the matching o1Fnc flag
        ' is True; the archive label is also greyed when disabled.
        PdfButton.Enabled = o1Fnc.bPdf '...2021/01/16
        If o1Fnc.bEle = False Then '2021/08/26
            ElectronicLabel.BackColor = Color.Gray : BtnEle1.Enabled = False
        End If
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    '　項　目：電子帳簿保存出力
    '　日　付：2021/08/26
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub aPra_Ele()
        Dim nKndDoc As Integer = 0 : Dim qFilEle As String = ""
        ' If the configured folder is missing, only a warning is shown and no name is asked for or
        ' file produced.
        If System.IO.Directory.Exists(o1Lcl.qFolEle) = False Then
            q0Msg = "電子帳簿保存フォルダーが存在しません。" + vbCrLf + vbCrLf + "「初期値設定」で、電子帳簿保存フォルダーを設定してください。"
            q0Ttl = "■ 電子帳簿保存フォルダー ■" : n0Dmy = MessageBoxHelper.n_MsgBox(3, q0Msg, q0Ttl, 10, True)
        Else
            FormLauncher.MainFormInstance.Focus() '...保存する時にフォーカスはずさないと取得できない
            ' The kind uses the same zero-based tab index plus one as the output buttons; an empty
            ' name from qPra_EleNme means nothing is saved.
            nKndDoc = n_Cchg(qXss_GetTxt(LeftSpread, 1, 1)) + 1 : qFilEle = qPra_EleNme(nKndDoc)
            If qFilEle <> "" Then
                aZzc_Msg(True, "　しばらくお待ちください・・・")
                ' The full path is set, then aPra_EleSet fills o1PrnT with flow 31 and the kind,
                ' all before "pri1" is opened.
                q1FilEle = q_AddYen(o1Lcl.qFolEle) + qFilEle + ".pdf" : aPra_EleSet(nKndDoc) : FormLauncher.OpenForm("pri1")
                ' The success message appears only when o1Ini.bDiaFin is True after "pri1"
                ' returns.
                If o1Ini.bDiaFin = True Then
                    q0Msg = "電子帳簿保存しました。" : q0Ttl = "■ 電子帳簿保存 ■"
                    n0Dmy = MessageBoxHelper.n_MsgBox(1, q0Msg, q0Ttl, 10, True)
                End If
            End If
        End If : aZzc_Msg(False, "　しばらくお待ちください・・・")
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    '　項　目：電子帳簿保存設定
    '　日　付：2021/08/26
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub aPra_EleSet(ByVal nKndDoc As Integer)
        ' Does the sheet lookup and text copy that aPra_Out does, but records no range, copies or
        ' options, only flow 31 and the kind.
        Dim nCol As Integer = 0 : Dim nSht1 As Integer = 0 : Dim qClp1 As String = ""
        '...クリップボード設定
        With FormLauncher.DocumentFormInstance : nCol = .XssAaf1.ActiveSheet.ColumnCount : End With
        ' The sheet number is read from the last column of the document form's spread at row
        ' z1RowAafSelPrf; o1Prs is also assigned to o1PrsT.
        nSht1 = nXss_GetNum(FormLauncher.DocumentFormInstance.XssAaf1, nCol, z1RowAafSelPrf) : o1PrsT = o1Prs
        With o1Prs
            ' Sheet numbers 2 to 20 pick qClp02 to qClp20; any other value, such as 1, 0 or 21,
            ' falls through to qClp01.
            Select Case nSht1
                Case 2 : qClp1 = .qClp02
                Case 3 : qClp1 = .qClp03
                Case 4 : qClp1 = .qClp04
                Case 5 : qClp1 = .qClp05
                Case 6 : qClp1 = .qClp06
                Case 7 : qClp1 = .qClp07
                Case 8 : qClp1 = .qClp08
                Case 9 : qClp1 = .qClp09
                Case 10 : qClp1 = .qClp10
                Case 11 : qClp1 = .qClp11
                Case 12 : qClp1 = .qClp12
                Case 13 : qClp1 = .qClp13
                Case 14 : qClp1 = .qClp14
                Case 15 : qClp1 = .qClp15
                Case 16 : qClp1 = .qClp16
                Case 17 : qClp1 = .qClp17
                Case 18 : qClp1 = .qClp18
                Case 19 : qClp1 = .qClp19
                Case 20 : qClp1 = .qClp20
                Case Else : qClp1 = .qClp01
            End Select
        End With
        With FormLauncher.MainFormInstance : aXss_SetClp(.XssPrf1, 1, 1, z1PrfColS, z1PrfRowS, qClp1, False, True) : End With
        ' The flow and kind are written after the aZzc_IniPrn call, so they are the last values
        ' set on o1PrnT here.
        aZzc_IniPrn() : With o1PrnT : .nKndFlw = 31 : .nKndDoc = nKndDoc : End With
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    '　項　目：印刷処理
    '　日　付：2020/07/01
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub aPra_Out(ByVal nKndFlw As Integer, ByVal nKndDoc As Integer)
        Dim nCol As Integer = 0 : Dim nSht1 As Integer = 0 : Dim qClp1 As String = "" : Dim nWrk As Integer = 0
        '...Sheetを調べる
        With FormLauncher.DocumentFormInstance : nCol = .XssAaf1.ActiveSheet.ColumnCount : End With
        ' The sheet number and the o1PrsT assignment are obtained the same way as in aPra_EleSet.
        nSht1 = nXss_GetNum(FormLauncher.DocumentFormInstance.XssAaf1, nCol, z1RowAafSelPrf) : o1PrsT = o1Prs
        aZzc_IniPrn()
        With o1PrnT : .nKndFlw = nKndFlw : .nKndDoc = nKndDoc
            ' Start, end and copies come from column 1, rows 1 to 3, of the right-hand spread.
            .nStt = nXss_GetNum(RightSpread, 1, 1) : .nEnd = nXss_GetNum(RightSpread, 1, 2) : .nCpyS = nXss_GetNum(RightSpread, 1, 3)
            ' A reversed range is swapped, so start 5 and end 2 become 2 to 5; equal values are
            ' left as they are.
            If .nStt > .nEnd Then : nWrk = .nStt : .nStt = .nEnd : .nEnd = nWrk : End If
            ' Only for customer code "x31" is the page-select check recorded, and "x31p" is opened
            ' when it is ticked.
            Select Case o0App.qCst
                Case "x31"
                    .bX31Pge = PageSelectCheck.Checked
                    If .bX31Pge = True Then : FormLauncher.OpenForm("x31p") : End If
            End Select
            With o1Lcl
                ' Rows 4 to 6 are check cells; the two check boxes below them are stored in the
                ' same o1Lcl object, which aPra_SetCon reads back next time.
                .bPrnChg = bXss_GetChk(RightSpread, 1, 4) : .bPrnMono = bXss_GetChk(RightSpread, 1, 5) : .bPrvCustom = bXss_GetChk(RightSpread, 1, 6)
                .bPrvSmt = SmartSizeCheck.Checked
                .bPrvMono = MonoPreviewCheck.Checked '2022/07/11
            End With
            ' For kinds -1 and -2 no text is copied; every other kind copies the sheet's text into
            ' the main form's XssPrf1 before the form closes.
            If o1PrnT.nKndDoc <> -2 And o1PrnT.nKndDoc <> -1 Then
                With o1Prs
                    Select Case nSht1
                        Case 2 : qClp1 = .qClp02
                        Case 3 : qClp1 = .qClp03
                        Case 4 : qClp1 = .qClp04
                        Case 5 : qClp1 = .qClp05
                        Case 6 : qClp1 = .qClp06
                        Case 7 : qClp1 = .qClp07
                        Case 8 : qClp1 = .qClp08
                        Case 9 : qClp1 = .qClp09
                        Case 10 : qClp1 = .qClp10
                        Case 11 : qClp1 = .qClp11
                        Case 12 : qClp1 = .qClp12
                        Case 13 : qClp1 = .qClp13
                        Case 14 : qClp1 = .qClp14
                        Case 15 : qClp1 = .qClp15
                        Case 16 : qClp1 = .qClp16
                        Case 17 : qClp1 = .qClp17
                        Case 18 : qClp1 = .qClp18
                        Case 19 : qClp1 = .qClp19
                        Case 20 : qClp1 = .qClp20
                        Case Else : qClp1 = .qClp01
                    End Select
                End With
                With FormLauncher.MainFormInstance : aXss_SetClp(.XssPrf1, 1, 1, z1PrfColS, z1PrfRowS, qClp1, False, True) : End With
            End If
        End With : b2Clo = True : Me.Close()
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    '　項　目：プロパティセット
    '　日　付：2020/07/01
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub aPra_Prp()
        ' dMax2 caps the page numbers and dMax1 caps the copies.
        Dim nRow As Integer = 0 : Dim dMax1 As Double = 999 : Dim dMax2 As Double = 99999
        '...コントロール初期化
        aZzc_FrmSty(Me, StatusLabel, z2FrmTtl, z2FrmMsg)
        a_TolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
        '---------------------------------------------------------------------------------------------------------------------------------
        '---書類種類
        '---------------------------------------------------------------------------------------------------------------------------------
        aXss_Ini(LeftSpread, 1, True, False, True, False, False, False, False, True, True)
        '---------------------------------------------------------------------------------------------------------------------------------
        '---印刷範囲／オプション
        '---------------------------------------------------------------------------------------------------------------------------------
        aXss_Ini(RightSpread, 1, True, False, True, False, False, False, False, True, True) : aZzc_XssClr(LeftSpread, 1, 1) : aZzc_XssClr(RightSpread, 1, 1)
        aXss_Clr(LeftSpread, 1, 1, Color.Black, Color.Azure) : LeftSpread.EditModePermanent = True
        ' Rows 1 and 2 (start and end) accept 0 to 99999, and row 3 (copies) accepts 1 to 999;
        ' column 2 shows each range as a hint, such as "（0～99999）".
        For nRow = 1 To 2 : aXss_FmtNum(RightSpread, 1, nRow, True, True, True, True, 0, True, 0, dMax2, True) : aXss_SetTxt(RightSpread, 2, nRow, "（0～" + dMax2.ToString + "）") : Next
        aXss_FmtNum(RightSpread, 1, 3, True, True, True, True, 0, True, 1, dMax1, True) : aXss_SetTxt(RightSpread, 2, 3, "（1～" + dMax1.ToString + "）")
        ' The highlighted background follows the flow code left from the previous run (11, 12 or
        ' 13); any other code highlights none.
        Select Case o1PrnT.nKndFlw
            Case 11 : PrintBackLabel.Visible = True '印刷出力
            Case 12 : PreviewBackLabel.Visible = True 'プレビュー
            Case 13 : PdfBackLabel.Visible = True 'PDF出力
        End Select
        ' The page-select check is shown only for customer code "x31", matching the only case in
        ' which aPra_Out reads it.
        Select Case o0App.qCst
            Case "x31" : PageSelectCheck.Visible = True
        End Select
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    '　項　目：コントロール代入
    '　日　付：2020/08/21
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub aPra_SetCon()
        ' The option form's tab index is stored as text; every output button reads it back and
        ' adds 1 to get the document kind.
        aXss_SetTxt(LeftSpread, 1, 1, FormLauncher.OptionFormInstance.TabAao2.SelectedIndex.ToString) '前フォームの情報セット
        With o1PrnT
            ' The range and copies from the last run are shown again, and they are later read back
            ' in the same row order by aPra_Out.
            aXss_SetTxt(RightSpread, 1, 1, .nStt.ToString) : aXss_SetTxt(RightSpread, 1, 2, .nEnd.ToString) : aXss_SetTxt(RightSpread, 1, 3, .nCpyS.ToString)
        End With '印刷オプション
        With o1Lcl
            aXss_SetChk(RightSpread, 1, 4, .bPrnChg) : aXss_SetChk(RightSpread, 1, 5, .bPrnMono) : aXss_SetChk(RightSpread, 1, 6, .bPrvCustom) : SmartSizeCheck.Checked = .bPrvSmt : MonoPreviewCheck.Checked = .bPrvMono
        End With
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    '　項　目：電子帳簿保存用ファイル名取得
    '　日　付：2016/06/22
    '　備　考：
    '　　　　　保存用ファイル名は直接入力とする、ただし、初期値として保存年月日＋保存時刻をセットする
    '------------------------------------------------------------------------------------------------------------------------
    Private Function qPra_EleNme(ByVal nKndDoc As Integer) As String
        ' Builds a default name of kind, date, time and a suffix, lets the user edit it, and
        ' returns the edited name.
        Dim qFilNme As String = ""
        '...初期ファイル名を取得
        Select Case nKndDoc
            Case 2 : qFilNme = "注文請書"
            Case 3 : qFilNme = "納品書"
            Case 4 : qFilNme = "請求書"
            Case 5 : qFilNme = "領収書"
            Case 6 : qFilNme = "注文書"
            Case 7 : qFilNme = "受領書"
            Case 8 : qFilNme = "検収書"
            Case 9 : qFilNme = "その他"
            Case Else : qFilNme = "見積書"
        End Select
        qFilNme += "_" + n_Dte("now").ToString() + "_" + n_Tme("now").ToString() + "_"
        ' The suffix source follows o1Lcl.nCboEle: 2 and 3 use the document form's Oboe rows, 4
        ' uses the option form's number row, and anything else uses the Ank row.
        Select Case o1Lcl.nCboEle
            Case 2 : qFilNme += qXss_GetTxt(FormLauncher.DocumentFormInstance.XssAaf1, 1, z1RowAafOboe1)
            Case 3 : qFilNme += qXss_GetTxt(FormLauncher.DocumentFormInstance.XssAaf1, 1, z1RowAafOboe2)
            Case 4 : qFilNme += qXss_GetTxt(FormLauncher.OptionFormInstance.XssAao1, 1, z1RowAaoNbr)
            Case Else : qFilNme += qXss_GetTxt(FormLauncher.DocumentFormInstance.XssAaf1, 1, z1RowAafAnk)
        End Select
        q0Msg = "電子帳簿保存ファイルを 上記ファイル名で保存します。" +
                vbNewLine + "（もし変更する場合は、直接編集してください）" +
                vbNewLine + vbNewLine + "※保存フォルダーは、「初期値設定」の電子帳簿保存フォルダー設定値です。"
        ' The default name is shown for editing, and whatever the dialog returns becomes the name.
        q0Ttl = "■ 電子帳簿保存 ■" : qFilNme = InputDialog.q_InpBox(q0Ttl, "▼電子帳簿保存ファイル名", qFilNme, False, q0Msg, 180)
        ' Only trailing whitespace is trimmed, so an all-blank entry becomes "" and aPra_Ele then
        ' saves nothing.
        Return qFilNme.TrimEnd
    End Function
End Class
