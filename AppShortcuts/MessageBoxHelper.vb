Option Strict Off
Option Explicit On

''' <summary>
''' 共通メッセージボックス（ボタン：BtnOk1 OK／再試行、BtnCan1 キャンセル、BtnYes1 はい、BtnNo1 いいえ）
''' 呼出ごとに新しいフォームをモーダルで表示する。
''' </summary>
Public Class MessageBoxHelper

    ''' <summary>
    ''' Buttons in the order the caller passed to aSet; oShw uses this order for their left-to-right
    ''' layout and for the Enter and Esc buttons.
    ''' </summary>
    Private o2BtnA() As Button                                  '表示ボタン（左から）
    ''' <summary>
    ''' Recomputed by oShw on every show and returned by the timer tick as the dialog's result.
    ''' </summary>
    Private o2TmrRes As DialogResult = DialogResult.Cancel      '時間切れの答え

    '@------------------------------------------------------------------------------
    '　メッセージ（nKnd 1 情報、2 確認[OK／キャンセル]、3 警告、4 エラー、-2 はい／いいえ／キャンセル）
    '　　戻り値 1：OK・はい、2：キャンセル・いいえ、3：（-2 の）キャンセル
    '　　nSec > 0：その秒数で自動的に閉じる（OK のみは OK、確認は キャンセル：ユーザーの同意なしには進めない）
    '　　bDef：True 既定ボタン（Enter）が OK・はい、False キャンセル
    '-------------------------------------------------------------------------------
    Public Function n_MsgBox(ByVal nKnd As Integer, ByVal qMsg As String, ByVal qTtl As String,
                             ByVal nSec As Integer, ByVal bDef As Boolean) As Integer
        ' A new form on each call means button visibility, captions and timer state never carry
        ' over from an earlier call; Using disposes it once ShowDialog returns.
        Using oFrm As New MessageBoxHelper
            With oFrm
                Select Case nKnd
                    Case 2 : .aSet(SystemIcons.Question, .BtnOk1, .BtnCan1)
                    Case -2 : .aSet(SystemIcons.Question, .BtnYes1, .BtnNo1, .BtnCan1)
                    Case 3 : .aSet(SystemIcons.Warning, .BtnOk1)
                    Case 4 : .aSet(SystemIcons.Error, .BtnOk1)
                    Case Else : .aSet(SystemIcons.Information, .BtnOk1)
                End Select
                Select Case .oShw(qMsg, qTtl, nSec, bDef)
                    Case DialogResult.OK, DialogResult.Yes : Return 1
                    Case DialogResult.No : Return 2
                    ' Cancel, the window's close box, Esc and a timeout all land here: kind -2
                    ' gives 3, kind 2 gives 2 and every other kind gives 1; for example a kind 2
                    ' box left for its nSec seconds times out with Cancel and returns 2.
                    Case Else : Return If(nKnd = -2, 3, If(nKnd = 2, 2, 1))
                End Select
            End With
        End Using
    End Function

    '@------------------------------------------------------------------------------
    '　エラー表示と再試行の確認（True：再試行）
    '-------------------------------------------------------------------------------
    Public Function b_ErrRetry(ByVal nErr As Integer, ByVal qTtl As String, ByVal qMsg As String) As Boolean
        Using oFrm As New MessageBoxHelper
            With oFrm
                ' Only the caption changes; the answer is still compared with DialogResult.OK, and
                ' nSec is 0, so the box waits for the user.
                .BtnOk1.Text = "再試行"
                .aSet(SystemIcons.Error, .BtnOk1, .BtnCan1)
                Return .oShw("エラーが発生しました。" & vbCrLf & vbCrLf & "エラー内容(" & nErr.ToString & ")： " & qMsg &
                             vbCrLf & vbCrLf & "再試行しますか？", "■ " & qTtl & " ■", 0, True) = DialogResult.OK
            End With
        End Using
    End Function

    '@------------------------------------------------------------------------------
    '　閉じる前の確認（bChg：変更あり、qVrb：保存の動詞）
    '　　戻り値 -1：保存して閉じる、0：閉じない、1：保存せずに閉じる（変更なしも 1）
    '-------------------------------------------------------------------------------
    Public Function n_UnloadCnf(ByVal bChg As Boolean, ByVal qVrb As String) As Integer
        ' Nothing changed, so no dialog is shown and the caller closes.
        If bChg = False Then Return 1
        Using oFrm As New MessageBoxHelper
            With oFrm
                .aSet(SystemIcons.Question, .BtnYes1, .BtnNo1, .BtnCan1)
                Select Case .oShw("内容が変更されています。" & vbCrLf & vbCrLf & "変更内容を" & qVrb & "しますか？" & vbCrLf &
                                  "（［いいえ］は" & qVrb & "せずに閉じ、［キャンセル］は閉じません）", "■ 終了確認 ■", 0, True)
                    Case DialogResult.Yes : Return -1
                    Case DialogResult.No : Return 1
                    ' Cancel, the close box and Esc (BtnCan1 is the last button and so the
                    ' CancelButton) all return 0, keeping the caller open.
                    Case Else : Return 0
                End Select
            End With
        End Using
    End Function

    '@------------------------------------------------------------------------------
    '　アイコンと表示ボタンの設定
    '-------------------------------------------------------------------------------
    Private Sub aSet(ByVal oIco As Icon, ByVal ParamArray oBtnA() As Button)
        ' Each of the four buttons is hidden unless it was passed, so a box shows exactly the
        ' buttons its kind asks for.
        For Each oBtn As Button In {BtnYes1, BtnNo1, BtnOk1, BtnCan1}
            oBtn.Visible = Array.IndexOf(oBtnA, oBtn) >= 0
        Next
        PicIco1.Image = oIco.ToBitmap()
        o2BtnA = oBtnA
    End Sub

    '@------------------------------------------------------------------------------
    '　配置してモーダル表示
    '-------------------------------------------------------------------------------
    Private Function oShw(ByVal qMsg As String, ByVal qTtl As String, ByVal nSec As Integer, ByVal bDef As Boolean) As DialogResult
        Dim nBtnS As Integer = o2BtnA.Length
        Me.Text = qTtl
        LblMsg1.Text = qMsg
        ' The label wraps at 520 pixels and gets 8 by 4 pixels of padding around the measured
        ' text.
        LblMsg1.Size = TextRenderer.MeasureText(qMsg, LblMsg1.Font, New Size(520, 0), TextFormatFlags.WordBreak) + New Size(8, 4)
        ' The button row starts 20 pixels below whichever is lower, the message or the icon.
        Dim nTop As Integer = Math.Max(LblMsg1.Bottom, PicIco1.Bottom) + 20
        ' The width covers both the message and the buttons at 108 pixels each plus 24; for
        ' example three buttons need at least 348.
        Dim nWid As Integer = Math.Max(LblMsg1.Right + 16, nBtnS * 108 + 24)
        For nIdx As Integer = 0 To nBtnS - 1
            ' Buttons are packed against the right edge, 108 pixels apart; with nWid 348 and three
            ' buttons they sit at x 20, 128 and 236.
            o2BtnA(nIdx).Location = New Point(nWid - 16 - (nBtnS - nIdx) * 108 + 12, nTop)
        Next
        Me.ClientSize = New Size(nWid, nTop + 44)
        ' With bDef False, Enter presses the last button, the same one Esc presses.
        Me.AcceptButton = If(bDef, o2BtnA(0), o2BtnA(nBtnS - 1))
        ' Esc always takes the last button: Cancel for kinds 2 and -2 and for the retry box, OK
        ' for a one-button box.
        Me.CancelButton = o2BtnA(nBtnS - 1)
        Me.ActiveControl = CType(Me.AcceptButton, Button)
        ' A one-button box times out as OK; any box with a choice times out as Cancel.
        o2TmrRes = If(nBtnS = 1, DialogResult.OK, DialogResult.Cancel)
        If nSec > 0 Then
            ' Seconds to milliseconds, for example 30 becomes 30000.
            TmrCls1.Interval = nSec * 1000
            TmrCls1.Start()
        End If
        Return Me.ShowDialog()
    End Function

    Private Sub TmrCls1_Tick(sender As Object, e As EventArgs) Handles TmrCls1.Tick
        ' Stopped first, so the tick fires only once per show.
        TmrCls1.Stop()
        ' Setting DialogResult ends ShowDialog in oShw with the timeout answer.
        Me.DialogResult = o2TmrRes
    End Sub

End Class
