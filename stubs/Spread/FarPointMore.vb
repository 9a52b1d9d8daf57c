' Stand-in for FarPoint Spread for Windows Forms（続き）：FpSpread.KeyDown と、Mono の DataGridView の違いの手直し。
' FarPoint と同じく、スプレッドで押されたキー（編集中のセルのエディターを含む）を、スプレッドが処理する前に
' FpSpread.KeyDown として知らせる。Handled にしたキーは、スプレッドもエディターも処理しない。

Namespace FarPoint.Win.Spread

	Partial Public Class FpSpread
		Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
			Dim e As New KeyEventArgs(keyData)
			OnKeyDown(e)
			Return e.Handled OrElse MyBase.ProcessCmdKey(msg, keyData)
		End Function

		' 編集の終わり（EditModeOff は EditModeOn 一回に一回）
		Private Sub EditEnd()
			If _edit Is Nothing Then Return
			RaiseEvent EditModeOff(Me, EventArgs.Empty)
			_edit = Nothing
		End Sub

		Private Sub G_EditCanceled(sender As Object, e As EventArgs) Handles G.EditCanceled
			EditEnd()
		End Sub

		' Mono の DataGridView は、キーを離したときや Ctrl・Alt 付きの文字キーでも編集を始め、
		' Esc で編集を取り消しても CellEndEdit を起こさない。その二つを FarPoint の動きにそろえる。
		Private Class Grid
			Inherits DataGridView

			Friend Event EditCanceled As EventHandler

			Protected Overrides Function ProcessKeyEventArgs(ByRef m As Message) As Boolean
				Dim bUp As Boolean = (m.Msg = &H101 OrElse m.Msg = &H105)          'WM_KEYUP・WM_SYSKEYUP
				Dim bDwn As Boolean = (m.Msg = &H100 OrElse m.Msg = &H104)         'WM_KEYDOWN・WM_SYSKEYDOWN
				If bUp OrElse (bDwn AndAlso Not IsCurrentCellInEditMode AndAlso (ModifierKeys And (Keys.Control Or Keys.Alt)) <> 0) Then
					Dim e As New KeyEventArgs(CType(m.WParam.ToInt32() And &HFFFF, Keys) Or ModifierKeys)
					If bUp Then OnKeyUp(e) Else OnKeyDown(e)
					Return e.Handled
				End If
				Return MyBase.ProcessKeyEventArgs(m)
			End Function

			Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
				Dim bEdt As Boolean = IsCurrentCellInEditMode
				ProcessDataGridViewKey = MyBase.ProcessDataGridViewKey(e)
				If bEdt AndAlso Not IsCurrentCellInEditMode Then
					Focus()                                 '取り消しで外したエディターからグリッドへ
					RaiseEvent EditCanceled(Me, EventArgs.Empty)
				End If
			End Function
		End Class
	End Class

End Namespace
