Option Strict Off
Option Explicit On

''' <summary>
''' パスワード入力（TxtPwd1、ボタン BtnOk1／BtnCan1）
''' </summary>
Public Class PasswordDialog

    '@------------------------------------------------------------------------------
    '　パスワード入力（qDef 初期値：記憶したパスワード）　キャンセルは ""
    '　　bDsp：True 入力文字を表示、False 伏字
    '-------------------------------------------------------------------------------
    Public Function q_Pwd(ByVal qMsg As String, ByVal qTtl As String, ByVal qDef As String, ByVal bDsp As Boolean) As String
        ' A new dialog is shown for each call; the instance on which q_Pwd is called is not itself
        ' displayed.
        Using oFrm As New PasswordDialog
            With oFrm
                .Text = qTtl
                .LblMsg1.Text = qMsg
                .TxtPwd1.Text = qDef
                ' Assigning Nothing to the Char property gives Chr(0), which turns masking off.
                If bDsp Then .TxtPwd1.PasswordChar = Nothing
                .ActiveControl = .TxtPwd1
                ' Only OK returns the text; any other result falls through to "", so a cancel
                ' looks the same as an empty password.
                If .ShowDialog() = DialogResult.OK Then Return .TxtPwd1.Text
            End With
        End Using
        Return ""
    End Function

End Class
