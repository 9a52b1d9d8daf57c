Option Strict Off
Option Explicit On

''' <summary>
''' 商品マスター複数行呼出（x31m）：bZzf_Lod("mas") が読んだ o1MasT の行（qClp：行は改行、項目はタブ区切り、nRowS 行）を
''' 明細行の品名1～原価単価の列で表示する。決定で o1MasT.bEnt=True、それ以外で閉じれば False。
''' </summary>
Public Class Form31M

    Private Const z2FrmTtl As String = "商品マスター複数行呼出"
    Private Const z2FrmMsg As String = "　呼び出すマスターの行を確認して、決定してください。"

    Private Sub Form31M_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim c As Integer : Dim r As Integer
        Dim qRowA() As String : Dim qColA() As String
        Call AppCommon.a_FrmHid(Me, True)       'フォームを不可視とする
        Call AppUtility.aZzc_FrmSty(Me, StatusLabel, z2FrmTtl, z2FrmMsg)
        Me.Text = z2FrmTtl
        '列：明細行の品名1～原価単価（見出しは明細行と同じ）
        For c = AppFlow.z1ColAamHin1 To AppFlow.z1ColAamGenTnk
            ' The application's column numbers start at 1, while the grid's header cells start at
            ' 0, so c - 1 reads the matching header text.
            GrdMas1.Columns.Add("Col" & c, CStr(FormLauncher.ItemEntryFormInstance.SpreadGrid.ActiveSheet.ColumnHeader.Cells.Get(0, c - 1).Value))
        Next
        With AppUtility.o1MasT
            ' bEnt is reset on every load, so closing by the title bar or Esc counts as a cancel
            ' just like BtnCan1.
            .bEnt = False                       '決定するまでは取消
            ' This splits on vbCrLf, which matches the separator that bZzf_LodMas uses to join the
            ' rows.
            qRowA = Split(.qClp, vbCrLf)
            ' The loop count is nRowS, not the array length. When nRowS is 0, the single empty
            ' element that Split returns is never added.
            For r = 0 To .nRowS - 1
                qColA = Split(qRowA(r), vbTab)
                ' Fields beyond the column count are dropped, because Rows.Add does not accept
                ' more values than there are columns. Fewer values simply leave the last cells
                ' empty.
                If qColA.Length > GrdMas1.ColumnCount Then ReDim Preserve qColA(GrdMas1.ColumnCount - 1)
                GrdMas1.Rows.Add(qColA)
            Next
        End With
    End Sub

    Private Sub Form31M_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call AppCommon.a_FrmCtr(Me, False)      'フォームを画面中央に表示
        ' BtnOk1 has the focus, so Enter confirms the rows shown.
        BtnOk1.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnOk1_Click(sender As Object, e As EventArgs) Handles BtnOk1.Click
        AppUtility.o1MasT.bEnt = True
        Me.Close()
    End Sub

    Private Sub BtnCan1_Click(sender As Object, e As EventArgs) Handles BtnCan1.Click
        Me.Close()      'フォームを閉じる（bEnt=False のまま）
    End Sub
End Class
