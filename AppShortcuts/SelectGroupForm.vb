Option Strict Off
Option Explicit On

''' <summary>
''' グループ選択（selg）：グループ 1～o1Max.nGrpS を o0GrpA(n).qGrp の名前で並べ、o1SelT.nSel を選択しておく。
''' 決定で o1SelT.nSel・qSel（グループ名）・bEnt=True、それ以外で閉じれば bEnt=False。
''' </summary>
Public Class SelectGroupForm

    Private Const z2FrmTtl As String = "グループ選択"
    Private Const z2FrmMsg As String = "　作業するグループを選択してください。"

    Private Sub SelectGroupForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim n As Integer
        Call AppCommon.a_FrmHid(Me, True)       'フォームを不可視とする
        Call AppUtility.aZzc_FrmSty(Me, StatusLabel, z2FrmTtl, z2FrmMsg)
        Me.Text = z2FrmTtl
        ' Filled before nSel is read, so list index 0 is group 1 and the range check below sees
        ' the final count.
        For n = 1 To AppUtility.o1Max.nGrpS : LstSel1.Items.Add(AppCommon.o0GrpA(n).qGrp) : Next
        With AppUtility.o1SelT
            .bEnt = False                       '決定するまでは取消
            ' An nSel of 0 or above nGrpS leaves no group selected, and OK then does nothing until
            ' one is chosen.
            If .nSel >= 1 And .nSel <= LstSel1.Items.Count Then LstSel1.SelectedIndex = .nSel - 1     '現在のグループ
        End With
    End Sub

    Private Sub SelectGroupForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call AppCommon.a_FrmCtr(Me, False)      'フォームを画面中央に表示
        LstSel1.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnOk1_Click(sender As Object, e As EventArgs) Handles BtnOk1.Click
        If LstSel1.SelectedIndex < 0 Then Exit Sub      '未選択
        With AppUtility.o1SelT
            ' qSel receives the displayed group name; nSel is the group number, for example the
            ' second item gives 2.
            .nSel = LstSel1.SelectedIndex + 1 : .qSel = CStr(LstSel1.SelectedItem) : .bEnt = True
        End With
        Me.Close()
    End Sub

    Private Sub BtnCan1_Click(sender As Object, e As EventArgs) Handles BtnCan1.Click
        Me.Close()      'フォームを閉じる（bEnt=False のまま）
    End Sub
End Class
