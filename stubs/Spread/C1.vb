' Stand-in for ComponentOne C1Command (C1DockingTab) and C1Preview: only the members this project uses.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace C1.Win.C1Command

	Public Enum VisualStyle
		[Default] = 0
	End Enum

	Public Enum TabStyleEnum
		[Default] = 0
	End Enum

	' タブコントロール：TabPages は非表示のページも含めて並び順どおり
	Public Class C1DockingTab
		Inherits TabControl
		Implements ISupportInitialize

		Private ReadOnly _all As New List(Of C1DockingTabPage)

		''' <summary>
		''' These four settings are only stored here and never change how the tabs look;
		''' C1DockingTab uses them for the spacing between tabs, the tab shape and the visual theme.
		''' </summary>
		Public Property TabsSpacing As Integer
		Public Property TabStyle As TabStyleEnum
		Public Property VisualStyle As VisualStyle
		Public Property VisualStyleBase As VisualStyle

		' 全ページ（TabVisible = False のものも含む）
		Public Shadows ReadOnly Property TabPages As ReadOnlyCollection(Of C1DockingTabPage)
			Get
				For Each p As TabPage In MyBase.TabPages
					Dim d = TryCast(p, C1DockingTabPage)
					If d IsNot Nothing AndAlso Not _all.Contains(d) Then _all.Add(d) : d.Owner = Me
				Next
				Return _all.AsReadOnly()
			End Get
		End Property

		' 表示するページだけをタブに並べ直す
		Friend Sub ShowTabs()
			Dim sel = SelectedTab
			Dim want As List(Of TabPage) = _all.Where(Function(p) p.TabVisible).Cast(Of TabPage)().ToList()
			If want.SequenceEqual(MyBase.TabPages.Cast(Of TabPage)()) Then Return
			SuspendLayout()
			MyBase.TabPages.Clear()
			For Each p In want : MyBase.TabPages.Add(p) : Next
			If sel IsNot Nothing AndAlso want.Contains(sel) Then SelectedTab = sel
			ResumeLayout()
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
		End Sub
	End Class

	Public Class C1DockingTabPage
		Inherits TabPage

		Friend Owner As C1DockingTab
		Private _tabVisible As Boolean = True

		' False でタブを隠す（ページは TabPages に残る）
		Public Property TabVisible As Boolean
			Get
				Return _tabVisible
			End Get
			Set(value As Boolean)
				If Owner Is Nothing Then
					Owner = TryCast(Parent, C1DockingTab)
					If Owner IsNot Nothing Then Dim all = Owner.TabPages
				End If
				_tabVisible = value
				If Owner IsNot Nothing Then Owner.ShowTabs()
			End Set
		End Property
	End Class

End Namespace

Namespace C1.C1Preview
	' 宣言されるだけの型
	Public Class C1PrintDocument
	End Class
End Namespace

Namespace C1.Win.C1Preview
	' 宣言されるだけの型
	Public Class C1PrintPreviewControl
	End Class
End Namespace
