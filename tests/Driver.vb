Imports System.Reflection

' 子プロセス側（mono Tests.exe <クラス.シナリオ> <記録ファイル>）：
' シナリオの手順を開いている画面に対して順に行いながら、見積プログラムを AppFlow.Main から動かす。
' 画面が開くたびに「form 名前 表題」、メッセージには「msg 本文」を記録する。
Public Module Driver
	''' <summary>
	''' Scenario steps: each returns True when done, and False to be tried again next tick; nStp
	''' points at the next one.
	''' </summary>
	Private oStpA As New List(Of Func(Of Boolean))
	Private nStp As Integer
	Private oLog As IO.StreamWriter
	''' <summary>
	''' Forms already logged, so each form instance gives its form and msg lines once, when first
	''' seen visible.
	''' </summary>
	Private ReadOnly oSeen As New HashSet(Of Form)
	''' <summary>
	''' Stops a tick that arrives while another is still inside the handler from scanning and
	''' stepping a second time.
	''' </summary>
	Private bBsy As Boolean

	<STAThread>
	Public Function Main(ByVal qArg() As String) As Integer
		' Append mode with AutoFlush, so lines already written reach the file even if the process
		' is killed.
		oLog = New IO.StreamWriter(qArg(1), True) With {.AutoFlush = True}
		Dim nPos As Integer = qArg(0).LastIndexOf("."c)
		' qArg(0) is "Class.Scenario", split at the last dot; the Shared method runs before
		' AppFlow.Main, so its setup is in place when the application starts.
		Dim oTyp As Type = GetType(Driver).Assembly.GetType("Tests." & qArg(0).Substring(0, nPos))
		oStpA = CType(oTyp.GetMethod(qArg(0).Substring(nPos + 1)).Invoke(Nothing, Nothing), List(Of Func(Of Boolean)))
		' Ticks arrive every 150 ms on the thread of the message loop AppFlow.Main runs.
		Dim oTmr As New Timer With {.Interval = 150}
		AddHandler oTmr.Tick, AddressOf aTick
		oTmr.Start()
		AddHandler AppDomain.CurrentDomain.UnhandledException, Sub(s, e) Log("err " & e.ExceptionObject.ToString)
		App.Shortcuts.AppFlow.Main()
		Return 0
	End Function

	Public Sub Log(ByVal q As String)
		oLog.WriteLine(q.Replace(vbCrLf, " ").Replace(vbLf, " "))
	End Sub

	Private Sub aTick(sender As Object, e As EventArgs)
		If bBsy Then Return
		bBsy = True
		Try
			' A copy, since forms can open or close while the loop runs.
			For Each oFrm As Form In Application.OpenForms.Cast(Of Form).ToList()
				If oFrm.Visible AndAlso oSeen.Add(oFrm) Then
					Log("form " & oFrm.GetType().Name & " " & oFrm.Text)
					For Each oCtl As Control In oFrm.Controls.Find("LblMsg1", True)
						Log("msg " & oCtl.Text)
					Next
				End If
			Next
			' At most one step per tick, advanced only when it returns True.
			If nStp < oStpA.Count AndAlso oStpA(nStp)() Then nStp += 1
		Catch ex As Exception
			Log("err " & ex.ToString)
		Finally
			bBsy = False
		End Try
	End Sub

	' 名前（または表題）の画面のうち、最後に開いて表示中のもの
	Public Function FindForm(ByVal qFrm As String) As Form
		' LastOrDefault picks the most recently opened match; hidden forms are skipped.
		Return Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso (f.Name = qFrm OrElse f.GetType().Name = qFrm OrElse f.Text = qFrm))
	End Function

	' 画面 qFrm の上で oAct を行う手順（画面が開くまで待つ）
	Public Function Act(ByVal qFrm As String, ByVal oAct As Action(Of Form)) As Func(Of Boolean)
		Return Function()
				   Dim oFrm As Form = FindForm(qFrm)
				   If oFrm Is Nothing Then Return False
				   Log("act " & qFrm)
				   ' Posted with BeginInvoke so a modal dialog opened by the action cannot block
				   ' the tick; the step counts as done once posted, even if the action throws
				   ' later.
				   oFrm.BeginInvoke(New Action(Sub()
												   Try
													   oAct(oFrm)
												   Catch ex As Exception
													   Log("err " & ex.ToString)
												   End Try
											   End Sub))
				   Return True
			   End Function
	End Function

	' 画面 qFrm のボタン（名前または文字）を押す手順
	Public Function Press(ByVal qFrm As String, ByVal qBtn As String) As Func(Of Boolean)
		Return Act(qFrm, Sub(f) Click(f, qBtn))
	End Function

	Public Sub Click(ByVal oFrm As Form, ByVal qBtn As String)
		Dim oCtl As Control = Ctl(oFrm, qBtn)
		Log("press " & oFrm.Name & "." & qBtn)
		' Calls the protected OnClick, which raises Click on any control type; a name that finds
		' no control makes the call throw, and it is logged as err.
		GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oCtl, {EventArgs.Empty})
	End Sub

	' 画面の部品：設計時の名前（WithEvents のプロパティ）、Name、または文字で探す
	Public Function Ctl(ByVal oFrm As Form, ByVal qNme As String) As Control
		' VB compiles WithEvents fields into properties, so designer names are found even when not
		' public; otherwise a depth-first search by Name or Text.
		Dim oPrp As PropertyInfo = oFrm.GetType().GetProperty(qNme, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
		If oPrp IsNot Nothing Then Return CType(oPrp.GetValue(oFrm), Control)
		Return Controls(oFrm).FirstOrDefault(Function(c) c.Name = qNme OrElse c.Text = qNme)
	End Function

	Public Function Controls(ByVal oCtl As Control) As IEnumerable(Of Control)
		' Each control comes before its own children.
		Return oCtl.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
	End Function

	Public Function Steps(ByVal ParamArray oStp() As Func(Of Boolean)) As List(Of Func(Of Boolean))
		Return oStp.ToList()
	End Function
End Module
