Option Strict Off
Option Explicit On

''' <summary>
''' 選択（sel1）：o1SelT.qKnd の選択肢（"ctg" はカテゴリー q1CtgA(1～o1Max.nCtgS)）から一つ選ぶ。
''' 決定で o1SelT.nSel（1 から）・qSel・bEnt=True、それ以外で閉じれば bEnt=False。
''' </summary>
Public Class SelectForm

    Private Sub SelectForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim n As Integer
        Call AppCommon.a_FrmHid(Me, True)       'フォームを不可視とする
        ' o1SelT is shared with the caller, which sets qKnd, qDsp and nSel before showing the form
        ' and reads nSel, qSel and bEnt afterwards.
        With AppUtility.o1SelT
            .bEnt = False                       '決定するまでは取消
            Call AppUtility.aZzc_FrmSty(Me, StatusLabel, .qDsp, "　" & .qDsp & "を選択してください。")
            Me.Text = .qDsp
            ' Any qKnd other than "ctg" leaves the list empty, so OK does nothing and only
            ' cancelling closes the form.
            Select Case .qKnd
                Case "ctg"                      'カテゴリー
                    ' List index 0 holds category 1, so a list index plus 1 is the category
                    ' number.
                    For n = 1 To AppUtility.o1Max.nCtgS : LstSel1.Items.Add(AppFlow.q1CtgA(n)) : Next
            End Select
            ' An nSel outside 1 to the item count, such as 0, leaves nothing selected.
            If .nSel >= 1 And .nSel <= LstSel1.Items.Count Then LstSel1.SelectedIndex = .nSel - 1     '現在の選択
        End With
    End Sub

    Private Sub SelectForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call AppCommon.a_FrmCtr(Me, False)      'フォームを画面中央に表示
        LstSel1.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnOk1_Click(sender As Object, e As EventArgs) Handles BtnOk1.Click
        If LstSel1.SelectedIndex < 0 Then Exit Sub      '未選択
        With AppUtility.o1SelT
            ' For example choosing the third item stores nSel 3 and that item's text in qSel.
            .nSel = LstSel1.SelectedIndex + 1 : .qSel = CStr(LstSel1.SelectedItem) : .bEnt = True
        End With
        Me.Close()
    End Sub

    Private Sub BtnCan1_Click(sender As Object, e As EventArgs) Handles BtnCan1.Click
        Me.Close()      'フォームを閉じる（bEnt=False のまま）
    End Sub
End Class
