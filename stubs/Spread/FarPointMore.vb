' Stand-in for FarPoint Spread for Windows Forms（続き）：FpSpread.KeyDown。
' FarPoint と同じく、スプレッドで押されたキー（編集中のセルのエディターを含む）を、スプレッドが処理する前に
' FpSpread.KeyDown として知らせる。Handled にしたキーは、スプレッドもエディターも処理しない。

Namespace FarPoint.Win.Spread

	Partial Public Class FpSpread
		Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
			Dim e As New KeyEventArgs(keyData)
			OnKeyDown(e)
			Return e.Handled OrElse MyBase.ProcessCmdKey(msg, keyData)
		End Function
	End Class

End Namespace
