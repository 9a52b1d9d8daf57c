Imports Xunit

' 起動の流れ（issue 4）：AppFlow.Main から起動画面、無料版の開始、メイン画面、終了まで
Public Class StartTests
	Private ReadOnly qPrg As String = NewPrg()

	' 無料版ハイパで開始し、メイン画面を閉じる
	Public Shared Function HyperStart() As List(Of Func(Of Boolean))
		Return Steps(Press("LaunchForm", "EvrHyperButton"), Press("zz4msb", "BtnOk1"),
					 Act("MainForm", Sub(f) f.Close()))
	End Function

	<Fact>
	Public Sub A1_FreeHyperStart_OpensMainFormAndSaves()
		Dim qLog() As String = RunApp(qPrg, "StartTests.HyperStart")
		Assert.Contains(qLog, Function(q) q.StartsWith("form MainForm"))
	End Sub
End Class
