''' <summary>
''' Lets the user edit the group table held in AppCommon.o0GrpA through a spreadsheet grid and save
''' it. On Load the grid is styled and sized with one row per group. On Shown the rows are filled
''' from o0GrpA and AppCommon.b0Evt is switched on. Edits raise the b2Chg flag through the spread
''' Change handler and the data-model Changed handler. Saving copies the grid back into o0GrpA and
''' calls AppUtility.qZzc_GrpSveLod with "sve". Closing with unsaved changes asks whether to save
''' and can cancel the close.
''' </summary>
Public Class GroupManagementForm

#Region "定数"
    Private Const z2FrmTtl As String = "グループ管理"
    Private Const z2FrmMsg As String = "　変更したいグループ名を、編集してください。"
    Private Const z2FrmMinHei As Integer = 600
    Private Const z2FrmMinWid As Integer = 500
#End Region

    ''' <summary>
    ''' Unsaved-changes flag. It is cleared after a successful save and when a close goes ahead.
    ''' </summary>
    Private b2Chg As Boolean = False

#Region "フォーム"
    Private Sub GroupManagementForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Me.Focus()
        ' A result of -1 means save first, and the close is cancelled if the save fails. A result
        ' of 0 cancels the close. Any other value closes without saving.
        Select Case MessageBoxHelper.n_UnloadCnf(b2Chg, "保存")
            Case -1
                If bGrp_Sve() = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Case 0
                e.Cancel = True
                Exit Sub
        End Select
        b2Chg = False

    End Sub

    Private Sub GroupManagementForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Keeps oDataModel_Changed from marking the grid dirty while aGrp_SetCon fills it. The
        ' flag is turned back on at the end of the Shown handler.
        AppCommon.b0Evt = False

        ' Assigning the WithEvents field hooks oDataModel_Changed to this sheet's model, so it
        ' must happen before the grid is filled.
        oDataModel = DirectCast(GroupSpread.ActiveSheet.Models.Data, FarPoint.Win.Spread.Model.DefaultSheetDataModel)

        AppCommon.a_FrmHid(Me, True)
        aGrp_Prp()

    End Sub

    Private Sub GroupManagementForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        aGrp_SetCon()

        AppCommon.a_FrmCtr(Me, False)

        SpreadHelper.aXss_CelMve(GroupSpread, 3, 1, True, False, False)

        Me.Cursor = Cursors.Default
        AppCommon.b0Evt = True

    End Sub
#End Region

#Region "クリック"
    Private Sub BtnClo1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()
    End Sub

    Private Sub BtnSve1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSve1.Click

        ' The result is discarded here. A failed save leaves b2Chg set, so closing will prompt
        ' again.
        AppCommon.b0Dmy = bGrp_Sve()

    End Sub
#End Region

#Region "スプレッド"
    Private Sub GroupSpread_Change(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ChangeEventArgs) Handles GroupSpread.Change
        b2Chg = True
    End Sub

    Private Sub GroupSpread_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles GroupSpread.ColumnWidthChanged
        SpreadHelper.aXss_ColWidAdj(GroupSpread)
    End Sub

    Private Sub GroupSpread_EditModeOff(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupSpread.EditModeOff
        ' Pairs with the AddHandler in EditModeOn, so the key handler is attached only for the
        ' length of one edit.
        RemoveHandler GroupSpread.EditingControl.KeyDown, AddressOf SpreadHelper.aXss_EdtKeyDwn
    End Sub

    Private Sub GroupSpread_EditModeOn(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupSpread.EditModeOn
        AddHandler GroupSpread.EditingControl.KeyDown, AddressOf SpreadHelper.aXss_EdtKeyDwn
    End Sub

    Private Sub GroupSpread_SubEditorOpening(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.SubEditorOpeningEventArgs) Handles GroupSpread.SubEditorOpening

        With GroupSpread.ActiveSheet

            ' For plain text cells and InputMan text box cells, the sub-editor is suppressed.
            If TypeOf .GetCellType(.ActiveRowIndex, .ActiveColumnIndex) Is FarPoint.Win.Spread.CellType.TextCellType Or _
            TypeOf .GetCellType(.ActiveRowIndex, .ActiveColumnIndex) Is GrapeCity.Win.Spread.InputMan.CellType.GcTextBoxCellType Then
                e.Cancel = True
            End If

        End With

    End Sub

#End Region

#Region "定義"
    Private Sub aGrp_Prp()

        Dim nDsk_Hei As Integer = 0
        Dim nDsk_Wid As Integer = 0

        AppUtility.aZzc_FrmSty(Me, StatusLabel, z2FrmTtl, z2FrmMsg)

        SpreadHelper.aXss_Ini(GroupSpread, 1, True, True, True, False, True, False, False, True, True)
        AppUtility.aZzc_XssClr(GroupSpread, 1, 1)
        With GroupSpread

            .Dock = DockStyle.Fill
            .BorderStyle = BorderStyle.Fixed3D
            ' One row per group, matching the loop bounds in aGrp_SetCon and aGrp_SetDat.
            .ActiveSheet.RowCount = AppUtility.o1Max.nGrpS
            SpreadHelper.aXss_FmtTxt(GroupSpread, 3, -1, True, 60, False, "", False)
            SpreadHelper.aXss_RowAlternation(GroupSpread, AppFlow.o1ClrEdt1, AppFlow.o1ClrEdt2)

        End With

        AppCommon.a_ScreenSiz(1, nDsk_Wid, nDsk_Hei)

        Me.MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)   ' フォームの最小サイズ
        ' Height is 95% of the height reported by a_ScreenSiz; for example, 1080 gives 1026.
        Me.Height = CInt(nDsk_Hei * 0.95)

    End Sub

    Private Sub aGrp_SetCon()

        Dim nGrp As Integer = 0

        With GroupSpread
            .SuspendLayout()


            With .ActiveSheet
                ' Group n goes to row n-1, e.g. group 1 to row 0. The columns are nCla, qCla,
                ' qGrp, nFilS and qExt, in that order.
                For nGrp = 1 To AppUtility.o1Max.nGrpS
                    .SetValue(nGrp - 1, 0, AppCommon.o0GrpA(nGrp).nCla)
                    .SetValue(nGrp - 1, 1, AppCommon.o0GrpA(nGrp).qCla)
                    .SetValue(nGrp - 1, 2, AppCommon.o0GrpA(nGrp).qGrp)
                    .SetValue(nGrp - 1, 3, AppCommon.o0GrpA(nGrp).nFilS)
                    .SetValue(nGrp - 1, 4, AppCommon.o0GrpA(nGrp).qExt)
                Next nGrp
            End With

            .ResumeLayout()
        End With

    End Sub
    Private Sub aGrp_SetDat()

        Dim nGrp As Integer = 0

        With GroupSpread
            .SuspendLayout()

            With .ActiveSheet
                For nGrp = 1 To AppUtility.o1Max.nGrpS

                    ' Reads the same column layout that aGrp_SetCon writes. An empty cell converts
                    ' to 0 for the Integer fields and to Nothing for the String fields.
                    AppCommon.o0GrpA(nGrp).nCla = CType(.GetValue(nGrp - 1, 0), Integer)
                    AppCommon.o0GrpA(nGrp).qCla = CType(.GetValue(nGrp - 1, 1), String)
                    AppCommon.o0GrpA(nGrp).qGrp = CType(.GetValue(nGrp - 1, 2), String)
                    AppCommon.o0GrpA(nGrp).nFilS = CType(.GetValue(nGrp - 1, 3), Integer)
                    AppCommon.o0GrpA(nGrp).qExt = CType(.GetValue(nGrp - 1, 4), String)

                Next nGrp
            End With

            .ResumeLayout()
        End With

    End Sub
    Private Function bGrp_Sve() As Boolean

        Dim nErr As Integer = 0
        Dim qMsg As String = ""

        aGrp_SetDat()

        ' An empty return string counts as success. On any other result the function keeps its
        ' default value of False, and b2Chg stays set.
        If AppUtility.qZzc_GrpSveLod("sve", 0, 0, nErr, qMsg) = "" Then

            b2Chg = False
            ' The confirmation box is shown only when the bDiaFin setting is on.
            If LocalSettings.o1Ini.bDiaFin Then
                AppCommon.q0Msg = "保存しました。"
                AppCommon.q0Ttl = "■ グループ管理保存 ■"
                AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(1, AppCommon.q0Msg, AppCommon.q0Ttl, 10, True)
            End If

            bGrp_Sve = True

        End If

    End Function


#End Region

#Region "モデル"

    Private WithEvents oDataModel As FarPoint.Win.Spread.Model.DefaultSheetDataModel
    Private Sub oDataModel_Changed(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.Model.SheetDataModelEventArgs) Handles oDataModel.Changed

        ' Ignores model changes made while b0Evt is False, such as the initial fill during load.
        If AppCommon.b0Evt = True Then
            b2Chg = True
            SpreadHelper.aXss_DelCpyPst(GroupSpread)
        End If

    End Sub
#End Region

End Class
