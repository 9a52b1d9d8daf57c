Option Strict Off
Option Explicit On

''' <summary>
''' 共通入力ボックス（TxtInp1、ボタン BtnOk1／BtnCan1）
''' </summary>
Public Class InputDialog

    '@------------------------------------------------------------------------------
    '　文字入力（qTtl タイトル、qLbl 入力欄の見出し、qDef 初期値、qMsg 説明）　キャンセルは ""
    '　　bEnt：True Enter で確定（False は IME 変換の Enter で確定させない）
    '　　nSec > 0：その秒数で キャンセルとして閉じる
    '-------------------------------------------------------------------------------
    Public Function q_InpBox(ByVal qTtl As String, ByVal qLbl As String, ByVal qDef As String, ByVal bEnt As Boolean,
                             ByVal qMsg As String, ByVal nSec As Integer) As String
        ' Each call builds and disposes its own dialog, so the method does not use the instance it
        ' is called on.
        Using oFrm As New InputDialog
            With oFrm
                .Text = qTtl
                .LblMsg1.Text = qMsg
                .LblInp1.Text = qLbl
                ' The message label's height comes from wrapping qMsg at the text box width, plus
                ' 8×4 pixels of padding.
                .LblMsg1.Size = TextRenderer.MeasureText(qMsg, .LblMsg1.Font, New Size(.TxtInp1.Width, 0), TextFormatFlags.WordBreak) + New Size(8, 4)
                ' The controls below are stacked from the message's bottom edge, so a longer
                ' message moves the input and buttons down.
                .LblInp1.Location = New Point(16, .LblMsg1.Bottom + 12)
                .TxtInp1.Location = New Point(16, .LblInp1.Bottom + 4)
                .TxtInp1.Text = qDef
                ' Both buttons line up with the text box's right edge: OK starts 204 px left of it
                ' and Cancel 96 px left of it.
                .BtnOk1.Location = New Point(.TxtInp1.Right - 204, .TxtInp1.Bottom + 16)
                .BtnCan1.Location = New Point(.TxtInp1.Right - 96, .BtnOk1.Top)
                .ClientSize = New Size(.TxtInp1.Right + 16, .BtnOk1.Bottom + 16)
                ' When bEnt is False there is no AcceptButton, so an Enter pressed to confirm IME
                ' conversion does not close the dialog.
                If bEnt Then .AcceptButton = .BtnOk1
                .ActiveControl = .TxtInp1
                If nSec > 0 Then
                    ' Example: nSec 30 sets an Interval of 30000 ms.
                    .TmrCls1.Interval = nSec * 1000
                    .TmrCls1.Start()
                End If
                ' Any result other than OK, including the timer close, ends in the "" below. The
                ' caller therefore cannot tell a cancel from an empty entry.
                If .ShowDialog() = DialogResult.OK Then Return .TxtInp1.Text
            End With
        End Using
        Return ""
    End Function

    Private Sub TmrCls1_Tick(sender As Object, e As EventArgs) Handles TmrCls1.Tick
        TmrCls1.Stop()
        ' Setting DialogResult on a modal form closes it. Stop comes first so the tick cannot fire
        ' again.
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
