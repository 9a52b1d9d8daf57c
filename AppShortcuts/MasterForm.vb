Option Strict Off
Option Explicit On

Imports Mono.Data.Sqlite

''' <summary>
''' マスター（mas1）：システムデータ（qZzc_FilNme("bas", 0)）のマスター表 z1TblMas から、カテゴリー o1MasT.nCtg
''' （o1MasT.qKnd が空でなければその種類だけ）の行を Seq 順に表示する。各行の Clp は明細行の品名1～原価単価のタブ区切り。
''' o1MasT.nKnd 1：呼出（一行を選び、決定で o1MasT.qClp にその行の Clp）、3：編集（決定で変更した行の Clp を保存）。
''' どちらも決定で o1MasT.bEnt=True、それ以外で閉じれば False。
''' </summary>
Public Class MasterForm

    ''' <summary>
    ''' Set once in Load from o1MasT.nKnd and read by BtnOk1_Click to choose between returning one
    ''' row and saving edited rows.
    ''' </summary>
    Private b2Edt As Boolean = False            '編集（True）／呼出（False）

    Private Sub MasterForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim c As Integer : Dim n As Integer
        Dim qColA() As String
        Call AppCommon.a_FrmHid(Me, True)       'フォームを不可視とする
        With AppUtility.o1MasT
            .bEnt = False                       '決定するまでは取消
            ' Only nKnd 3 turns on editing; every other value, 1 included, gives the read-only
            ' recall mode.
            b2Edt = (.nKnd = 3)
            Dim qTtl As String = If(b2Edt, "マスター編集", "マスター呼出")
            Call AppUtility.aZzc_FrmSty(Me, StatusLabel, qTtl, If(b2Edt, "　マスターを編集して、決定してください。", "　呼び出すマスターを選択して、決定してください。"))
            Me.Text = qTtl
            '列：明細行の品名1～原価単価（見出しは明細行と同じ）
            GrdMas1.ReadOnly = Not b2Edt
            ' The header text comes from the item-entry form's spread, header row 0, column c - 1,
            ' because the z1Col* constants count from 1 and the sheet counts from 0.
            For c = AppFlow.z1ColAamHin1 To AppFlow.z1ColAamGenTnk
                GrdMas1.Columns.Add("Col" & c, CStr(FormLauncher.ItemEntryFormInstance.SpreadGrid.ActiveSheet.ColumnHeader.Cells.Get(0, c - 1).Value))
            Next
            Try
                Using oCon As SqliteConnection = oMas_Con(),
                      oCmd As New SqliteCommand("SELECT rowid, Clp FROM " & AppFlow.z1TblMas & " WHERE Ctg = @ctg AND (@knd = '' OR Knd = @knd) ORDER BY Seq", oCon)
                    ' The & "" turns a Nothing qKnd into "", so the parameter is never null and
                    ' the "@knd = ''" test lets every kind in the category through.
                    oCmd.Parameters.AddWithValue("@ctg", .nCtg) : oCmd.Parameters.AddWithValue("@knd", .qKnd & "")
                    Using oRdr As SqliteDataReader = oCmd.ExecuteReader()
                        Do While oRdr.Read()
                            ' A Clp with fewer fields than columns leaves the last cells empty;
                            ' fields past ColumnCount are not shown, because of the Math.Min on
                            ' the cell loop.
                            qColA = Split(CStr(oRdr("Clp")), vbTab)
                            n = GrdMas1.Rows.Add()
                            With GrdMas1.Rows(n)
                                ' The rowid is the key for the UPDATE when saving; the original
                                ' Clp is what recall returns and what editing compares against to
                                ' find changed rows.
                                .Tag = New KeyValuePair(Of Long, String)(CLng(oRdr("rowid")), CStr(oRdr("Clp")))   '行の rowid と元の Clp
                                For c = 0 To Math.Min(qColA.Length, GrdMas1.ColumnCount) - 1 : .Cells(c).Value = qColA(c) : Next
                            End With
                        Loop
                    End Using
                End Using
            Catch ex As Exception
                ' On a read failure an error box appears that closes itself after 30 seconds; rows
                ' already added stay in the grid and the form still opens.
                AppCommon.q0Msg = "マスターを読み込めませんでした。" & vbCrLf & vbCrLf & ex.Message
                AppCommon.q0Ttl = "■ " & qTtl & " ■" : AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(4, AppCommon.q0Msg, AppCommon.q0Ttl, 30, True)
            End Try
        End With
    End Sub

    Private Sub MasterForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call AppCommon.a_FrmCtr(Me, False)      'フォームを画面中央に表示
        GrdMas1.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnOk1_Click(sender As Object, e As EventArgs) Handles BtnOk1.Click
        Dim qClp As String
        If Not b2Edt Then
            '呼出：選んだ行のクリップ
            If GrdMas1.CurrentRow Is Nothing Then Exit Sub      '未選択
            ' Recall returns the stored Clp, not the cell text, so any fields beyond the grid's
            ' columns come back unchanged.
            AppUtility.o1MasT.qClp = CType(GrdMas1.CurrentRow.Tag, KeyValuePair(Of Long, String)).Value
        Else
            '編集：変更した行の項目をタブでつないで保存（末尾の空項目の有無は変更としない）
            GrdMas1.EndEdit()
            Try
                ' All updates share one transaction; if any statement throws before Commit,
                ' disposing the uncommitted transaction rolls it back, so either every changed row
                ' is saved or none is.
                Using oCon As SqliteConnection = oMas_Con(), oTrn As SqliteTransaction = oCon.BeginTransaction()
                    For Each oRow As DataGridViewRow In GrdMas1.Rows
                        ' CStr(Nothing) is "", so an empty cell still adds a field; for example
                        ' cells "A", "" and Nothing join to "A" & vbTab & vbTab.
                        qClp = String.Join(vbTab, oRow.Cells.Cast(Of DataGridViewCell)().Select(Function(o) CStr(o.Value)))
                        ' Trailing tabs are trimmed on both sides, so a stored "A" & vbTab & "B"
                        ' and the grid's "A" & vbTab & "B" & vbTab & vbTab count as equal and the
                        ' row is not rewritten.
                        If qClp.TrimEnd(CChar(vbTab)) = CType(oRow.Tag, KeyValuePair(Of Long, String)).Value.TrimEnd(CChar(vbTab)) Then Continue For
                        Using oCmd As New SqliteCommand("UPDATE " & AppFlow.z1TblMas & " SET Clp = @clp WHERE rowid = @id", oCon, oTrn)
                            oCmd.Parameters.AddWithValue("@clp", qClp)
                            oCmd.Parameters.AddWithValue("@id", CType(oRow.Tag, KeyValuePair(Of Long, String)).Key)
                            oCmd.ExecuteNonQuery()
                        End Using
                    Next
                    oTrn.Commit()
                End Using
            Catch ex As Exception
                AppCommon.q0Msg = "マスターを保存できませんでした。" & vbCrLf & vbCrLf & ex.Message
                AppCommon.q0Ttl = "■ マスター編集 ■" : AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(4, AppCommon.q0Msg, AppCommon.q0Ttl, 30, True)
                ' Leaving here keeps the form open with bEnt still False, so the user can try
                ' again or cancel.
                Exit Sub
            End Try
        End If
        ' Reached only after a recall with a selected row or a save that committed.
        AppUtility.o1MasT.bEnt = True
        Me.Close()
    End Sub

    Private Sub BtnCan1_Click(sender As Object, e As EventArgs) Handles BtnCan1.Click
        Me.Close()      'フォームを閉じる（bEnt=False のまま、編集は保存しない）
    End Sub

    '------------------------------------------------------------------------------------------------------
    '	システムデータ（SQLite）への接続
    '------------------------------------------------------------------------------------------------------
    Private Function oMas_Con() As SqliteConnection
        ' The caller owns the opened connection and disposes it with Using; the file is the data
        ' folder joined with the name from qZzc_FilNme("bas", 0).
        Dim oCon As New SqliteConnection("Data Source=" & AppUtility.qZzc_FolDat & AppUtility.qZzc_FilNme("bas", 0) & ";Version=3;")
        oCon.Open()
        Return oCon
    End Function
End Class
