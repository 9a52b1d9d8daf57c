' Stand-in for FarPoint Spread for Windows Forms: only the members this project uses.
' シート（SheetView）がセルの値・書式・行列・見出し・アクティブセルを持ち、
' FpSpread はアクティブシートを内部の DataGridView に表示して入力を受ける。
' 利用者の編集だけが Change を起こす。データモデルの Changed は値が変わるたびに起きる（コードからの設定も含む）。
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Text
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win
	Public Enum ButtonAlign
		None
	End Enum
End Namespace

Namespace FarPoint.Win.SuperEdit
	Public Enum AcceptsArrowKeys
		None
	End Enum
End Namespace

Namespace FarPoint.Win.Spread.Model

	Public Enum ReferenceStyle
		A1 = 0
		R1C1 = 1
	End Enum

	Public Class SheetDataModelEventArgs
		Inherits EventArgs
		Public Sub New(r As Integer, c As Integer)
			Row = r
			Column = c
		End Sub
		Public ReadOnly Property Row As Integer
		Public ReadOnly Property Column As Integer
	End Class

	' データモデル：セルの値が変わるたびに Changed を起こす（値そのものはシートが持つ）
	Public Class DefaultSheetDataModel
		Public Event Changed As EventHandler(Of SheetDataModelEventArgs)
		Friend Sub OnChanged(r As Integer, c As Integer)
			RaiseEvent Changed(Me, New SheetDataModelEventArgs(r, c))
		End Sub
	End Class

End Namespace

Namespace FarPoint.Win.Spread.CellType

	' セル型の共通部分：値 → 文字列（Format）、文字列 → 値（Parse）、画面の表示（Show）
	Public MustInherit Class BaseCellType
		Friend Overridable Function Format(v As Object) As String
			Return If(v Is Nothing, "", Convert.ToString(v, CultureInfo.CurrentCulture))
		End Function
		Friend Overridable Function Parse(t As String) As Object
			Return If(String.IsNullOrEmpty(t), Nothing, t)
		End Function
		Friend Overridable Function Show(v As Object) As String
			Return Format(v)
		End Function
	End Class

	Public Class TextCellType
		Inherits BaseCellType
		' 入力できる文字数（0 は制限なし）
		Public Property MaxLength As Integer
	End Class

	' 数値：値は Double、Text は書式付き（小数桁・桁区切り）
	Public Class NumberCellType
		Inherits BaseCellType
		Public Property DecimalPlaces As Integer = 2
		Public Property FixedPoint As Boolean = True
		Public Property ShowSeparator As Boolean
		Public Property Separator As String = ","
		Public Property MinimumValue As Double = -99999999999999.0
		Public Property MaximumValue As Double = 99999999999999.0
		''' <summary>
		''' Only stored: no spin buttons are drawn here, while Spread shows up and down buttons in
		''' the cell when this is True.
		''' </summary>
		Public Property SpinButton As Boolean

		Friend Overridable Function Symbol() As String
			Return ""
		End Function

		Private Shared Function Strip(t As String, x As String) As String
			Return If(String.IsNullOrEmpty(x), t, t.Replace(x, ""))
		End Function

		Friend Function ToNumber(v As Object, ByRef d As Double) As Boolean
			If v Is Nothing OrElse TypeOf v Is Boolean Then Return False
			If TypeOf v Is String Then
				Dim t = Strip(Strip(CStr(v), Symbol()), Separator).Trim()
				Return Double.TryParse(t, NumberStyles.Float, CultureInfo.InvariantCulture, d)
			End If
			Try
				d = Convert.ToDouble(v, CultureInfo.InvariantCulture)
				Return True
			Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException
				Return False
			End Try
		End Function

		Friend Overrides Function Format(v As Object) As String
			Dim d As Double
			If Not ToNumber(v, d) Then Return MyBase.Format(v)
			Dim f = If(DecimalPlaces > 0, "0." & New String(If(FixedPoint, "0"c, "#"c), DecimalPlaces), "0")
			If ShowSeparator Then f = "#,##" & f
			Dim s = Math.Abs(d).ToString(f, CultureInfo.InvariantCulture)
			If ShowSeparator AndAlso Separator <> "," Then s = s.Replace(",", Separator)
			Return If(d < 0 AndAlso s.Trim("0"c, "."c, ","c) <> "", "-", "") & Symbol() & s
		End Function

		Friend Overrides Function Parse(t As String) As Object
			Dim d As Double
			If Not ToNumber(t, d) Then Return Nothing
			Return Math.Min(MaximumValue, Math.Max(MinimumValue, d))
		End Function
	End Class

	' 通貨：円記号・桁区切り付き、小数なし
	Public Class CurrencyCellType
		Inherits NumberCellType
		Public Sub New()
			DecimalPlaces = 0
			ShowSeparator = True
		End Sub
		Public Property ShowCurrencySymbol As Boolean = True
		Friend Overrides Function Symbol() As String
			' The symbol is fixed to ¥ here; by default Spread takes the currency symbol from the
			' culture's number format.
			Return If(ShowCurrencySymbol, "¥", "")
		End Function
	End Class

	' チェックボックス：値は Boolean
	Public Class CheckBoxCellType
		Inherits BaseCellType
		Public Property Caption As String = ""
		Friend Shared Function IsOn(v As Object) As Boolean
			If TypeOf v Is Boolean Then Return CBool(v)
			Dim s = Convert.ToString(v).Trim()
			Return s = "1" OrElse s.Equals("True", StringComparison.OrdinalIgnoreCase)
		End Function
		Friend Overrides Function Format(v As Object) As String
			Return If(v Is Nothing, "", IsOn(v).ToString())
		End Function
		Friend Overrides Function Parse(t As String) As Object
			Return If(String.IsNullOrEmpty(t), Nothing, CObj(IsOn(t)))
		End Function
		Friend Overrides Function Show(v As Object) As String
			' The check box is shown as ☑ or ☐ text before the caption; Spread draws an actual
			' check box.
			Return If(IsOn(v), "☑ ", "☐ ") & Caption
		End Function
	End Class

	' 択一（ラジオボタンの並び）：値は選んだ項目の番号（0 から）、Text はその番号
	Public Class MultiOptionCellType
		Inherits BaseCellType
		Public Property Items As String() = {}
		Friend Shared Function Index(v As Object) As Integer
			Dim n As Double
			If v IsNot Nothing AndAlso Double.TryParse(v.ToString(), NumberStyles.Float, CultureInfo.InvariantCulture, n) Then Return CInt(n)
			Return -1
		End Function
		Friend Overrides Function Format(v As Object) As String
			Dim i = Index(v)
			Return If(i < 0, "", i.ToString())
		End Function
		Friend Overrides Function Parse(t As String) As Object
			Dim i = Index(t)
			If i < 0 Then i = Array.IndexOf(Items, t)
			Return If(i < 0, Nothing, CObj(i))
		End Function
		Friend Overrides Function Show(v As Object) As String
			Dim i = Index(v)
			' The options are shown as lines of ● and ○ text, where Spread draws radio buttons.
			Return String.Join(vbLf, Items.Select(Function(s, k) If(k = i, "● ", "○ ") & s))
		End Function
	End Class

	' コンボボックスのセルの値：項目の文字列、項目の番号、または ItemData
	Public Enum EditorValue
		[String]
		Index
		ItemData
	End Enum

	' コンボボックス：Text は項目の文字列、値は EditorValue による
	Public Class ComboBoxCellType
		Inherits BaseCellType
		Public Property Items As String() = {}
		Public Property ItemData As String() = {}
		Public Property EditorValue As EditorValue
		''' <summary>
		''' These three settings are stored but not used by the DataGridView combo cell; Spread
		''' applies them to arrow-key handling, editor alignment and the position of the drop-down
		''' button.
		''' </summary>
		Public Property AcceptsArrowKeys As FarPoint.Win.SuperEdit.AcceptsArrowKeys
		Public Property AllowEditorVerticalAlign As Boolean
		Public Property ButtonAlign As FarPoint.Win.ButtonAlign

		Friend Overrides Function Format(v As Object) As String
			If v Is Nothing Then Return ""
			Dim i As Integer
			Select Case EditorValue
				Case EditorValue.Index : i = MultiOptionCellType.Index(v)
				Case EditorValue.ItemData : i = Array.IndexOf(ItemData, v.ToString())
				Case Else : Return MyBase.Format(v)
			End Select
			Return If(i >= 0 AndAlso i < Items.Length, Items(i), "")
		End Function

		Friend Overrides Function Parse(t As String) As Object
			If String.IsNullOrEmpty(t) Then Return Nothing
			Dim i = Array.IndexOf(Items, t)
			Select Case EditorValue
				Case EditorValue.Index
					If i < 0 Then i = MultiOptionCellType.Index(t)
					Return If(i >= 0 AndAlso i < Items.Length, CObj(i), Nothing)
				Case EditorValue.ItemData
					Return If(i >= 0 AndAlso i < ItemData.Length, ItemData(i), Nothing)
				Case Else
					Return t
			End Select
		End Function
	End Class

	' ボタン：押すと FpSpread.ButtonClicked
	Public Class ButtonCellType
		Inherits BaseCellType
		Public Property Text As String = ""
		''' <summary>
		''' ButtonColor2 and TextColor are only stored, and the DataGridView button cell draws in
		''' its own colours; Spread paints the button with them.
		''' </summary>
		Public Property ButtonColor2 As Color
		Public Property TextColor As Color
		Friend Overrides Function Show(v As Object) As String
			Return Text
		End Function
	End Class

End Namespace

Namespace FarPoint.Win.Spread

	Public Enum CellHorizontalAlignment
		General
		Left
		Center
		Right
	End Enum

	Public Enum CellVerticalAlignment
		General
		Top
		Center
		Bottom
	End Enum

	Public Enum ScrollBarPolicy
		AsNeeded = 0
		Always
		Never
	End Enum

	' Normal・RowMode は編集でき、ReadOnly・SingleSelect は見るだけ。RowMode・SingleSelect は行単位で選ぶ。
	Public Enum OperationMode
		Normal
		[ReadOnly]
		RowMode
		SingleSelect
	End Enum

#Region "デザイナーだけが設定する外観"
	Public NotInheritable Class DefaultSpreadSkins
		Public Const Metallic As String = "Metallic"
	End Class

	Public Class EnhancedFocusIndicatorRenderer
	End Class

	Public Class EnhancedScrollBarRenderer
		Public Property ArrowColor As Color
		Public Property ArrowHoveredColor As Color
		Public Property ArrowSelectedColor As Color
		Public Property ButtonBackgroundColor As Color
		Public Property ButtonBorderColor As Color
		Public Property ButtonHoveredBackgroundColor As Color
		Public Property ButtonHoveredBorderColor As Color
		Public Property ButtonSelectedBackgroundColor As Color
		Public Property ButtonSelectedBorderColor As Color
		Public Property TrackBarBackgroundColor As Color
		Public Property TrackBarSelectedBackgroundColor As Color
	End Class

	Public Class FpScrollBarButtonCollection
		Public Sub New(buttons As String)
			Me.Buttons = buttons
		End Sub
		Friend ReadOnly Buttons As String
	End Class

	Public Class ScrollBarInfo
		Public Property Buttons As FpScrollBarButtonCollection
		Public Property Name As String
		Public Property Renderer As EnhancedScrollBarRenderer
	End Class
#End Region

#Region "イベント引数"
	Public Class ChangeEventArgs
		Inherits EventArgs
		Public Sub New(r As Integer, c As Integer)
			Row = r
			Column = c
		End Sub
		Public ReadOnly Property Row As Integer
		Public ReadOnly Property Column As Integer
	End Class

	Public Class EditorNotifyEventArgs
		Inherits EventArgs
		Public Sub New(r As Integer, c As Integer)
			Row = r
			Column = c
		End Sub
		Public ReadOnly Property Row As Integer
		Public ReadOnly Property Column As Integer
	End Class

	Public Class ColumnWidthChangedEventArgs
		Inherits EventArgs
		Public Sub New(c As Integer)
			Column = c
		End Sub
		Public ReadOnly Property Column As Integer
	End Class

	Public Class SubEditorOpeningEventArgs
		Inherits CancelEventArgs
		Public Sub New(r As Integer, c As Integer)
			Row = r
			Column = c
		End Sub
		Public ReadOnly Property Row As Integer
		Public ReadOnly Property Column As Integer
	End Class

	Public Class PrintPreviewShowingEventArgs
		Inherits CancelEventArgs
		Public Sub New(dialog As PrintPreviewDialog)
			PreviewDialog = dialog
		End Sub
		Public ReadOnly Property PreviewDialog As PrintPreviewDialog
	End Class
#End Region

#Region "書式・行・列・セル"
	' 書式。設定していない項目はセル → 行 → 列 → シートの DefaultStyle の順に引き継ぐ。
	Public Class StyleInfo
		Friend ReadOnly Bag As New Dictionary(Of String, Object)
		Friend S As SheetView

		Friend Overridable Function GetB(k As String, d As Object) As Object
			Dim v As Object = Nothing
			Return If(Bag.TryGetValue(k, v), v, d)
		End Function

		Friend Overridable Sub SetB(k As String, v As Object, unset As Boolean)
			If unset Then Bag.Remove(k) Else Bag(k) = v
			If S IsNot Nothing Then S.Touch(-1, -1)
		End Sub

		Public Property BackColor As Color
			Get
				Return CType(GetB("BackColor", Color.Empty), Color)
			End Get
			Set(value As Color)
				SetB("BackColor", value, value.IsEmpty)
			End Set
		End Property

		Public Property ForeColor As Color
			Get
				Return CType(GetB("ForeColor", Color.Empty), Color)
			End Get
			Set(value As Color)
				SetB("ForeColor", value, value.IsEmpty)
			End Set
		End Property

		Public Property Font As Font
			Get
				Return CType(GetB("Font", Nothing), Font)
			End Get
			Set(value As Font)
				SetB("Font", value, value Is Nothing)
			End Set
		End Property

		Public Property HorizontalAlignment As CellHorizontalAlignment
			Get
				Return CType(GetB("HorizontalAlignment", CellHorizontalAlignment.General), CellHorizontalAlignment)
			End Get
			Set(value As CellHorizontalAlignment)
				SetB("HorizontalAlignment", value, value = CellHorizontalAlignment.General)
			End Set
		End Property

		Public Property VerticalAlignment As CellVerticalAlignment
			Get
				Return CType(GetB("VerticalAlignment", CellVerticalAlignment.General), CellVerticalAlignment)
			End Get
			Set(value As CellVerticalAlignment)
				SetB("VerticalAlignment", value, value = CellVerticalAlignment.General)
			End Set
		End Property

		' True のセルは編集できない
		Public Property Locked As Boolean
			Get
				Return CBool(GetB("Locked", False))
			End Get
			Set(value As Boolean)
				SetB("Locked", value, False)
			End Set
		End Property

		' False のセルはアクティブにならない（カーソルが飛ばす）
		Public Property CanFocus As Boolean
			Get
				Return CBool(GetB("CanFocus", True))
			End Get
			Set(value As Boolean)
				SetB("CanFocus", value, False)
			End Set
		End Property

		Public Property CellType As BaseCellType
			Get
				Return CType(GetB("CellType", Nothing), BaseCellType)
			End Get
			Set(value As BaseCellType)
				SetB("CellType", value, value Is Nothing)
			End Set
		End Property

		''' <summary>
		''' Both are plain properties outside the style bag, so they are neither inherited nor
		''' applied; Spread colours the cell-note marker with the first and inherits from the named
		''' style given by the second.
		''' </summary>
		Public Property NoteIndicatorColor As Color
		Public Property Parent As String
	End Class

	Public Class Row
		Inherits StyleInfo
		Friend ReadOnly Cells As New Dictionary(Of Integer, CellData)
		Private _h As Single = 20, _visible As Boolean = True, _label As String = ""
		Friend Sub New(sheet As SheetView)
			S = sheet
		End Sub

		Public Property Height As Single
			Get
				Return _h
			End Get
			Set(value As Single)
				_h = value : S?.TouchStruct()
			End Set
		End Property

		Public Property Visible As Boolean
			Get
				Return _visible
			End Get
			Set(value As Boolean)
				_visible = value : S?.TouchStruct()
			End Set
		End Property

		' 行見出しの文字（空なら行番号）
		Public Property Label As String
			Get
				Return _label
			End Get
			Set(value As String)
				_label = If(value, "") : S?.TouchStruct()
			End Set
		End Property
	End Class

	Public Class Column
		Inherits StyleInfo
		Friend W As Single = 60
		Private _visible As Boolean = True, _label As String = "", _resizable As Boolean = True
		Friend Sub New(sheet As SheetView)
			S = sheet
		End Sub

		' 幅（ピクセル）
		Public Property Width As Single
			Get
				Return W
			End Get
			Set(value As Single)
				W = value : S?.TouchStruct()
			End Set
		End Property

		Public Property Visible As Boolean
			Get
				Return _visible
			End Get
			Set(value As Boolean)
				_visible = value : S?.TouchStruct()
			End Set
		End Property

		' 列見出しの文字（ColumnHeader.Cells(0, 列) と同じもの）
		Public Property Label As String
			Get
				Return _label
			End Get
			Set(value As String)
				_label = If(value, "") : S?.TouchStruct()
			End Set
		End Property

		Public Property Resizable As Boolean
			Get
				Return _resizable
			End Get
			Set(value As Boolean)
				_resizable = value : S?.TouchStruct()
			End Set
		End Property
	End Class

	' 行・列の並び：Item(i) / Get(i)、Default は既定の列（行）
	Public Class AxisCollection(Of T)
		Private ReadOnly L As List(Of T)
		Friend Sub New(list As List(Of T), def As T)
			L = list
			[Default] = def
		End Sub
		Default Public ReadOnly Property Item(i As Integer) As T
			Get
				Return L(i)
			End Get
		End Property
		Public Function [Get](i As Integer) As T
			Return L(i)
		End Function
		Public ReadOnly Property Count As Integer
			Get
				Return L.Count
			End Get
		End Property
		Public ReadOnly Property [Default] As T
	End Class

	' 一つのセルの中身（値とセル単位の書式）
	Public Class CellData
		Inherits StyleInfo
		Friend Value As Object
	End Class

	' セル範囲 (r1, c1)～(r2, c2)。-1 は全行（全列）。読むときは左上のセル、書くときは範囲の全セル。
	Public Class Cell
		Inherits StyleInfo
		Private ReadOnly Sh As SheetView, R1, C1, R2, C2 As Integer

		Friend Sub New(sheet As SheetView, ra As Integer, ca As Integer, rb As Integer, cb As Integer)
			Sh = sheet : R1 = ra : C1 = ca : R2 = rb : C2 = cb
		End Sub

		Private Iterator Function Targets() As IEnumerable(Of Point)
			For r = If(R1 < 0, 0, R1) To If(R1 < 0, Sh.RowCount - 1, R2)
				For c = If(C1 < 0, 0, C1) To If(C1 < 0, Sh.ColumnCount - 1, C2)
					Yield New Point(c, r)
				Next
			Next
		End Function

		Friend Overrides Function GetB(k As String, d As Object) As Object
			Return Sh.Eff(Math.Max(R1, 0), Math.Max(C1, 0), k, d)
		End Function

		Friend Overrides Sub SetB(k As String, v As Object, unset As Boolean)
			For Each p In Targets()
				Dim d = Sh.Data(p.Y, p.X, True)
				If d IsNot Nothing Then d.SetB(k, v, unset) : Sh.Touch(p.Y, p.X)
			Next
		End Sub

		Public Property Value As Object
			Get
				Return Sh.GetValue(Math.Max(R1, 0), Math.Max(C1, 0))
			End Get
			Set(value As Object)
				For Each p In Targets() : Sh.SetValue(p.Y, p.X, value) : Next
			End Set
		End Property

		' 表示される文字（数値型は書式付き）。設定すると数値型では数値に直して Value に入る。
		Public Property Text As String
			Get
				Return Sh.GetText(Math.Max(R1, 0), Math.Max(C1, 0))
			End Get
			Set(value As String)
				For Each p In Targets() : Sh.SetText(p.Y, p.X, value) : Next
			End Set
		End Property

		''' <summary>
		''' The text of a spanned cell is painted across the covered columns, but the covered cells
		''' stay separate and can still be selected and edited; in Spread they become part of one
		''' merged cell.
		''' </summary>
		Public Property ColumnSpan As Integer
			Get
				Return CInt(GetB("ColumnSpan", 1))
			End Get
			Set(value As Integer)
				SetB("ColumnSpan", value, value <= 1)
			End Set
		End Property
	End Class

	Public Class CellCollection
		Private ReadOnly Sh As SheetView
		Friend Sub New(sheet As SheetView)
			Sh = sheet
		End Sub
		Default Public ReadOnly Property Item(r As Integer, c As Integer) As Cell
			Get
				Return New Cell(Sh, r, c, r, c)
			End Get
		End Property
		Default Public ReadOnly Property Item(r As Integer, c As Integer, r2 As Integer, c2 As Integer) As Cell
			Get
				Return New Cell(Sh, r, c, r2, c2)
			End Get
		End Property
		Public Function [Get](r As Integer, c As Integer) As Cell
			Return Item(r, c)
		End Function
	End Class
#End Region

#Region "見出し"
	' 見出しのセル。列見出しの 0 行目は Columns(列).Label、行見出しの 0 列目は Rows(行).Label。
	Public Class HeaderCell
		Private ReadOnly H As SheetHeader, R, C As Integer
		Friend Sub New(header As SheetHeader, ra As Integer, ca As Integer)
			H = header : R = ra : C = ca
		End Sub
		Public Property Value As Object
			Get
				Return H.GetVal(R, C)
			End Get
			Set(value As Object)
				H.SetVal(R, C, value)
			End Set
		End Property
		Public Property Text As String
			Get
				Return Convert.ToString(Value)
			End Get
			Set(value As String)
				Me.Value = value
			End Set
		End Property
		Public Property Font As Font
			Get
				Return CType(H.GetP(R, C, "F", Nothing), Font)
			End Get
			Set(value As Font)
				H.SetP(R, C, "F", value)
			End Set
		End Property
		Public Property ColumnSpan As Integer
			Get
				Return CInt(H.GetP(R, C, "S", 1))
			End Get
			Set(value As Integer)
				H.SetP(R, C, "S", value)
			End Set
		End Property
	End Class

	Public Class HeaderCellCollection
		Private ReadOnly H As SheetHeader
		Friend Sub New(header As SheetHeader)
			H = header
		End Sub
		Default Public ReadOnly Property Item(r As Integer, c As Integer) As HeaderCell
			Get
				Return New HeaderCell(H, r, c)
			End Get
		End Property
		Public Function [Get](r As Integer, c As Integer) As HeaderCell
			Return Item(r, c)
		End Function
	End Class

	' 見出し（列見出し・行見出し・フッター・フィルターバー）
	Public Class SheetHeader
		Private ReadOnly Sh As SheetView, Kind As Integer ' 0 列見出し, 1 行見出し, 2 その他
		Private ReadOnly _rowList As New List(Of Row), _colList As New List(Of Column)
		Private ReadOnly _bag As New Dictionary(Of String, Object)
		Private _visible As Boolean = True

		Friend Sub New(sheet As SheetView, k As Integer)
			Sh = sheet : Kind = k
			Rows = New AxisCollection(Of Row)(_rowList, New Row(sheet))
			Columns = New AxisCollection(Of Column)(_colList, New Column(sheet))
			Cells = New HeaderCellCollection(Me)
			Clear()
		End Sub

		Friend Sub Clear()
			_bag.Clear()
			_rowList.Clear() : _rowList.Add(New Row(Sh))
			_colList.Clear() : _colList.Add(New Column(Sh) With {.W = 40})
		End Sub

		Public ReadOnly Property DefaultStyle As New StyleInfo()
		Public ReadOnly Property Rows As AxisCollection(Of Row)
		Public ReadOnly Property Columns As AxisCollection(Of Column)
		Public ReadOnly Property Cells As HeaderCellCollection

		Public Property Visible As Boolean
			Get
				Return _visible
			End Get
			Set(value As Boolean)
				_visible = value : Sh.TouchStruct()
			End Set
		End Property

		' 見出しの行数（列見出しで意味を持つ）
		Public Property RowCount As Integer
			Get
				Return _rowList.Count
			End Get
			Set(value As Integer)
				SheetView.Fit(_rowList, value, Function() New Row(Sh)) : Sh.TouchStruct()
			End Set
		End Property

		' 見出しの列数（行見出しで意味を持つ）
		Public Property ColumnCount As Integer
			Get
				Return _colList.Count
			End Get
			Set(value As Integer)
				SheetView.Fit(_colList, value, Function() New Column(Sh) With {.W = 40}) : Sh.TouchStruct()
			End Set
		End Property

		Friend Function GetVal(r As Integer, c As Integer) As Object
			If Kind = 0 AndAlso r = 0 Then Return If(c >= 0 AndAlso c < Sh.ColumnCount, Sh.Columns(c).Label, Nothing)
			If Kind = 1 AndAlso c = 0 Then Return If(r >= 0 AndAlso r < Sh.RowCount, Sh.Rows(r).Label, Nothing)
			Return GetP(r, c, "V", Nothing)
		End Function

		Friend Sub SetVal(r As Integer, c As Integer, v As Object)
			If Kind = 0 AndAlso r = 0 Then
				If c >= 0 AndAlso c < Sh.ColumnCount Then Sh.Columns(c).Label = Convert.ToString(v)
			ElseIf Kind = 1 AndAlso c = 0 Then
				If r >= 0 AndAlso r < Sh.RowCount Then Sh.Rows(r).Label = Convert.ToString(v)
			Else
				SetP(r, c, "V", v)
			End If
		End Sub

		Friend Function GetP(r As Integer, c As Integer, k As String, d As Object) As Object
			Dim v As Object = Nothing
			Return If(_bag.TryGetValue(r & "," & c & k, v), v, d)
		End Function

		Friend Sub SetP(r As Integer, c As Integer, k As String, v As Object)
			_bag(r & "," & c & k) = v : Sh.TouchStruct()
		End Sub
	End Class
#End Region

#Region "シート"
	Public Class SheetModels
		Public ReadOnly Property Data As New DefaultSheetDataModel()
	End Class

	Public Class PrintInfo
		' True なら FpSpread.PrintSheet がプレビューを出す
		Public Property Preview As Boolean
	End Class

	' シート：セルの値・書式、行列の数と属性、見出し、固定列、アクティブセル
	Public Class SheetView
		Implements ISupportInitialize

		Friend Owner As FpSpread
		Friend Shared ReadOnly General As New TextCellType()
		Private ReadOnly _rowList As New List(Of Row), _colList As New List(Of Column)
		Private _ar, _ac, _frozenCols, _frozenRows As Integer
		Private _mode As OperationMode

		Public Sub New()
			Rows = New AxisCollection(Of Row)(_rowList, New Row(Me))
			Columns = New AxisCollection(Of Column)(_colList, New Column(Me))
			Cells = New CellCollection(Me)
			ColumnHeader = New SheetHeader(Me, 0)
			RowHeader = New SheetHeader(Me, 1)
			ColumnFooter = New SheetHeader(Me, 2)
			FilterBar = New SheetHeader(Me, 2)
			DefaultStyle = New StyleInfo With {.S = Me}
		End Sub

		Public Property SheetName As String = "Sheet1"
		Public Property ReferenceStyle As ReferenceStyle
		Public ReadOnly Property Models As New SheetModels()
		Public ReadOnly Property PrintInfo As New PrintInfo()
		Public ReadOnly Property Rows As AxisCollection(Of Row)
		Public ReadOnly Property Columns As AxisCollection(Of Column)
		Public ReadOnly Property Cells As CellCollection
		Public ReadOnly Property ColumnHeader As SheetHeader
		Public ReadOnly Property RowHeader As SheetHeader
		''' <summary>
		''' ColumnFooter and FilterBar are kept but never displayed, even when Visible; Spread shows
		''' the footer rows and the filter bar once they are made visible.
		''' </summary>
		Public ReadOnly Property ColumnFooter As SheetHeader
		Public ReadOnly Property FilterBar As SheetHeader
		Public ReadOnly Property DefaultStyle As StyleInfo
		''' <summary>
		''' These corner and filter-bar header styles are only stored and nothing reads them, while
		''' Spread paints those areas with them.
		''' </summary>
		Public ReadOnly Property SheetCornerStyle As New StyleInfo()
		Public ReadOnly Property ColumnFooterSheetCornerStyle As New StyleInfo()
		Public ReadOnly Property FilterBarHeaderStyle As New StyleInfo()

		' 中身を空にする（行・列・見出し・書式・アクティブセル）
		Public Sub Reset()
			_rowList.Clear() : _colList.Clear()
			ColumnHeader.Clear() : RowHeader.Clear()
			DefaultStyle.Bag.Clear()
			_ar = 0 : _ac = 0 : _frozenCols = 0 : _frozenRows = 0 : _mode = OperationMode.Normal
			TouchStruct()
		End Sub

		Friend Shared Sub Fit(Of T)(list As List(Of T), n As Integer, make As Func(Of T))
			n = Math.Max(n, 0)
			While list.Count < n : list.Add(make()) : End While
			If list.Count > n Then list.RemoveRange(n, list.Count - n)
		End Sub

		Public Property RowCount As Integer
			Get
				Return _rowList.Count
			End Get
			Set(value As Integer)
				Fit(_rowList, value, Function() New Row(Me)) : TouchStruct()
			End Set
		End Property

		Public Property ColumnCount As Integer
			Get
				Return _colList.Count
			End Get
			Set(value As Integer)
				Fit(_colList, value, Function() New Column(Me)) : TouchStruct()
			End Set
		End Property

		Public Property FrozenColumnCount As Integer
			Get
				Return _frozenCols
			End Get
			Set(value As Integer)
				_frozenCols = value : TouchStruct()
			End Set
		End Property

		Public Property FrozenRowCount As Integer
			Get
				Return _frozenRows
			End Get
			Set(value As Integer)
				_frozenRows = value : TouchStruct()
			End Set
		End Property

		Public Property OperationMode As OperationMode
			Get
				Return _mode
			End Get
			Set(value As OperationMode)
				_mode = value : TouchStruct()
			End Set
		End Property

#Region "セル"
		Friend Function Data(r As Integer, c As Integer, create As Boolean) As CellData
			If r < 0 OrElse c < 0 OrElse r >= _rowList.Count OrElse c >= _colList.Count Then Return Nothing
			Dim d As CellData = Nothing
			If Not _rowList(r).Cells.TryGetValue(c, d) AndAlso create Then
				d = New CellData()
				_rowList(r).Cells(c) = d
			End If
			Return d
		End Function

		' 書式の引き継ぎ：セル → 行 → 列 → DefaultStyle
		Friend Function Eff(r As Integer, c As Integer, k As String, d As Object) As Object
			Dim v As Object = Nothing
			For Each s In New StyleInfo() {Data(r, c, False),
										   If(r >= 0 AndAlso r < _rowList.Count, _rowList(r), Nothing),
										   If(c >= 0 AndAlso c < _colList.Count, _colList(c), Nothing), DefaultStyle}
				If s IsNot Nothing AndAlso s.Bag.TryGetValue(k, v) Then Return v
			Next
			Return d
		End Function

		Friend Function TypeAt(r As Integer, c As Integer) As BaseCellType
			Return If(GetCellType(r, c), General)
		End Function

		Friend Function Editable(r As Integer, c As Integer) As Boolean
			Return Not CBool(Eff(r, c, "Locked", False)) AndAlso CBool(Eff(r, c, "CanFocus", True)) AndAlso
				(_mode = OperationMode.Normal OrElse _mode = OperationMode.RowMode)
		End Function

		Public Function GetCellType(r As Integer, c As Integer) As BaseCellType
			Return CType(Eff(r, c, "CellType", Nothing), BaseCellType)
		End Function

		Public Function GetValue(r As Integer, c As Integer) As Object
			Dim d = Data(r, c, False)
			Return If(d Is Nothing, Nothing, d.Value)
		End Function

		' 値を入れる（Change は起きない。値が変わればデータモデルの Changed が起きる）
		Public Sub SetValue(r As Integer, c As Integer, value As Object)
			Dim d = Data(r, c, value IsNot Nothing)
			If d Is Nothing OrElse Object.Equals(d.Value, value) Then Return
			d.Value = value
			Touch(r, c)
			Models.Data.OnChanged(r, c)
		End Sub

		Public Function GetText(r As Integer, c As Integer) As String
			Return TypeAt(r, c).Format(GetValue(r, c))
		End Function

		Public Sub SetText(r As Integer, c As Integer, value As String)
			SetValue(r, c, TypeAt(r, c).Parse(value))
		End Sub
#End Region

#Region "アクティブセル"
		Public Property ActiveRowIndex As Integer
			Get
				Return _ar
			End Get
			Set(value As Integer)
				SetActiveCell(value, _ac)
			End Set
		End Property

		Public Property ActiveColumnIndex As Integer
			Get
				Return _ac
			End Get
			Set(value As Integer)
				SetActiveCell(_ar, value)
			End Set
		End Property

		Public Sub SetActiveCell(r As Integer, c As Integer)
			_ar = r : _ac = c
			Owner?.MoveTo(Me)
		End Sub

		' 画面でカーソルが動いたとき
		Friend Sub SetActive(r As Integer, c As Integer)
			_ar = r : _ac = c
		End Sub
#End Region

#Region "行の追加・削除、範囲"
		Public Sub AddRows(r As Integer, count As Integer)
			r = Math.Min(Math.Max(r, 0), _rowList.Count)
			For i = 1 To count : _rowList.Insert(r, New Row(Me)) : Next
			TouchStruct()
		End Sub

		Public Sub RemoveRows(r As Integer, count As Integer)
			count = Math.Min(count, _rowList.Count - r)
			If r >= 0 AndAlso count > 0 Then _rowList.RemoveRange(r, count)
			TouchStruct()
		End Sub

		' -1 は全行（全列）。シートからはみ出す分は切る。
		Private Sub Area(ByRef r As Integer, ByRef c As Integer, ByRef rc As Integer, ByRef cc As Integer)
			If r < 0 Then r = 0 : rc = RowCount
			If c < 0 Then c = 0 : cc = ColumnCount
			rc = Math.Max(0, Math.Min(rc, RowCount - r))
			cc = Math.Max(0, Math.Min(cc, ColumnCount - c))
		End Sub

		' 範囲を消す（dataOnly なら値だけ、そうでなければセル単位の書式も）
		Public Sub ClearRange(r As Integer, c As Integer, rc As Integer, cc As Integer, dataOnly As Boolean)
			Area(r, c, rc, cc)
			For i = r To r + rc - 1
				For j = c To c + cc - 1
					SetValue(i, j, Nothing)
					If Not dataOnly AndAlso _rowList(i).Cells.Remove(j) Then Touch(i, j)
				Next
			Next
		End Sub

		' 範囲の Text：セルの間はタブ、行の間は CrLf
		Public Function GetClip(r As Integer, c As Integer, rc As Integer, cc As Integer) As String
			Area(r, c, rc, cc)
			Dim sb As New StringBuilder()
			For i = 0 To rc - 1
				If i > 0 Then sb.Append(vbCrLf)
				For j = 0 To cc - 1
					If j > 0 Then sb.Append(vbTab)
					sb.Append(GetText(r + i, c + j))
				Next
			Next
			Return sb.ToString()
		End Function

		' GetClip の形の文字列を Text として範囲に入れる（足りない所はそのまま）
		Public Sub SetClip(r As Integer, c As Integer, rc As Integer, cc As Integer, value As String)
			Area(r, c, rc, cc)
			Dim lines = If(value, "").Replace(vbCrLf, vbLf).Split(CChar(vbLf))
			Dim n = lines.Length
			If lines(n - 1) = "" Then n -= 1
			For i = 0 To Math.Min(n, rc) - 1
				Dim parts = lines(i).Split(CChar(vbTab))
				For j = 0 To Math.Min(parts.Length, cc) - 1
					SetText(r + i, c + j, parts(j))
				Next
			Next
		End Sub
#End Region

		Friend Sub Touch(r As Integer, c As Integer)
			Owner?.Dirty(Me, r, c, False)
		End Sub

		Friend Sub TouchStruct()
			Owner?.Dirty(Me, -1, -1, True)
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
			TouchStruct()
		End Sub
	End Class

	Public Class SheetViewCollection
		Private ReadOnly _owner As FpSpread
		Private ReadOnly _list As New List(Of SheetView)
		Friend Sub New(owner As FpSpread)
			_owner = owner
		End Sub
		Default Public ReadOnly Property Item(i As Integer) As SheetView
			Get
				Return _list(i)
			End Get
		End Property
		Public ReadOnly Property Count As Integer
			Get
				Return _list.Count
			End Get
		End Property
		Friend Function IndexOf(sheet As SheetView) As Integer
			Return _list.IndexOf(sheet)
		End Function
		Public Sub Add(sheet As SheetView)
			sheet.Owner = _owner
			_list.Add(sheet)
			_owner.Dirty(Nothing, -1, -1, True)
		End Sub
		Public Sub AddRange(sheets As SheetView())
			For Each s In sheets : Add(s) : Next
		End Sub
	End Class
#End Region

	''' <summary>
	''' スプレッド：アクティブシートを内部の DataGridView に表示する。シートの変更はまとめて画面へ反映する。
	''' 利用者の入力で Change、ボタンセルで ButtonClicked、編集の開始・終了で EditModeOn・EditModeOff、
	''' 列幅の変更で ColumnWidthChanged、コンボのドロップダウンで SubEditorOpening が起きる。
	''' </summary>
	Public Class FpSpread
		Inherits Control
		Implements ISupportInitialize

		''' <summary>
		''' All drawing and input pass through this one DataGridView, which shows only the active
		''' sheet and has no sheet tabs; Spread paints its own grid and offers a tab strip for
		''' switching sheets.
		''' </summary>
		Private WithEvents G As New Grid()
		Private ReadOnly _dirty As New HashSet(Of Long)
		Private ReadOnly _hooked As New List(Of ComboBox)
		Private _active, _sync, _init, _lastCol As Integer
		Private _pending, _struct, _all, _move As Boolean
		Private _edit As Control
		Private _hPolicy, _vPolicy As ScrollBarPolicy

		Public Event Change As EventHandler(Of ChangeEventArgs)
		Public Event ButtonClicked As EventHandler(Of EditorNotifyEventArgs)
		Public Event EditModeOn As EventHandler
		Public Event EditModeOff As EventHandler
		Public Event ColumnWidthChanged As EventHandler(Of ColumnWidthChangedEventArgs)
		Public Event SubEditorOpening As EventHandler(Of SubEditorOpeningEventArgs)
		Public Event PrintPreviewShowing As EventHandler(Of PrintPreviewShowingEventArgs)

		Public Sub New()
			Sheets = New SheetViewCollection(Me)
			G.Dock = DockStyle.Fill
			G.AllowUserToAddRows = False
			G.AllowUserToDeleteRows = False
			G.AllowUserToResizeRows = False
			G.AllowUserToOrderColumns = False
			G.MultiSelect = False
			G.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
			G.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
			Controls.Add(G)
		End Sub

		Public ReadOnly Property Sheets As SheetViewCollection
		Public ReadOnly Property HorizontalScrollBar As New ScrollBarInfo()
		Public ReadOnly Property VerticalScrollBar As New ScrollBarInfo()
		Public Property FocusRenderer As EnhancedFocusIndicatorRenderer
		''' <summary>
		''' Skin, FocusRenderer and the scroll bar settings are only stored and never applied here,
		''' whereas Spread restyles the control, the focus frame and the scroll bars from them.
		''' </summary>
		Public Property Skin As String
		''' <summary>
		''' Only stored: the DataGridView still leaves edit mode when the current cell moves, while
		''' Spread keeps the editor open when this is True.
		''' </summary>
		Public Property EditModePermanent As Boolean

		Public Property ActiveSheetIndex As Integer
			Get
				Return _active
			End Get
			Set(value As Integer)
				_active = value : Dirty(Nothing, -1, -1, True)
			End Set
		End Property

		Public Property ActiveSheet As SheetView
			Get
				Return If(_active >= 0 AndAlso _active < Sheets.Count, Sheets(_active), Nothing)
			End Get
			Set(value As SheetView)
				ActiveSheetIndex = Sheets.IndexOf(value)
			End Set
		End Property

		Public Property BorderStyle As BorderStyle
			Get
				Return G.BorderStyle
			End Get
			Set(value As BorderStyle)
				G.BorderStyle = value
			End Set
		End Property

		Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
			Get
				Return _hPolicy
			End Get
			Set(value As ScrollBarPolicy)
				_hPolicy = value : Dirty(Nothing, -1, -1, True)
			End Set
		End Property

		Public Property VerticalScrollBarPolicy As ScrollBarPolicy
			Get
				Return _vPolicy
			End Get
			Set(value As ScrollBarPolicy)
				_vPolicy = value : Dirty(Nothing, -1, -1, True)
			End Set
		End Property

		' 編集中のセルのエディター（DataGridView の編集コントロール）。編集中でなければ Nothing。
		Public ReadOnly Property EditingControl As Control
			Get
				Return _edit
			End Get
		End Property

		Public Property EditMode As Boolean
			Get
				Return G.IsCurrentCellInEditMode
			End Get
			Set(value As Boolean)
				If value Then G.BeginEdit(True) Else G.EndEdit()
			End Set
		End Property

		Public Function StopCellEditing() As Boolean
			Return G.EndEdit()
		End Function

		' シートの内容をすぐに画面へ反映して描き直す
		Public Overrides Sub Refresh()
			_struct = True : _all = True
			SyncGrid()
			MyBase.Refresh()
		End Sub

#Region "シート → 画面"
		Friend Sub Dirty(s As SheetView, r As Integer, c As Integer, struct As Boolean)
			If s IsNot Nothing AndAlso s IsNot ActiveSheet Then Return
			If struct Then _struct = True : _all = True
			If r < 0 OrElse c < 0 Then _all = True Else _dirty.Add((CLng(r) << 20) Or c)
			Schedule()
		End Sub

		Friend Sub MoveTo(s As SheetView)
			If s Is ActiveSheet Then _move = True : Schedule()
		End Sub

		Private Sub Schedule()
			If _pending OrElse _init > 0 OrElse Not IsHandleCreated Then Return
			_pending = True
			BeginInvoke(New MethodInvoker(AddressOf SyncGrid))
		End Sub

		Protected Overrides Sub OnHandleCreated(e As EventArgs)
			MyBase.OnHandleCreated(e)
			_struct = True : _all = True
			SyncGrid()
		End Sub

		Protected Overrides Sub OnGotFocus(e As EventArgs)
			MyBase.OnGotFocus(e)
			G.Focus()
		End Sub

		Private Sub SyncGrid()
			_pending = False
			If _init > 0 Then Return
			Dim s = ActiveSheet
			_sync += 1
			Try
				If _struct OrElse s Is Nothing Then SyncStructure(s)
				If s Is Nothing Then Return
				If _all Then
					For r = 0 To s.RowCount - 1 : For c = 0 To s.ColumnCount - 1 : SyncCell(s, r, c) : Next : Next
				Else
					For Each k In _dirty : SyncCell(s, CInt(k >> 20), CInt(k And &HFFFFF)) : Next
				End If
				If _move Then Place(s.ActiveRowIndex, s.ActiveColumnIndex)
			Finally
				_struct = False : _all = False : _move = False : _dirty.Clear()
				_sync -= 1
			End Try
		End Sub

		Friend Shared Function Letter(c As Integer) As String
			Dim s = ""
			c += 1
			While c > 0
				c -= 1
				s = ChrW(65 + c Mod 26) & s
				c \= 26
			End While
			Return s
		End Function

		Private Sub SyncStructure(s As SheetView)
			If s Is Nothing OrElse s.ColumnCount = 0 Then G.RowCount = 0
			If s Is Nothing Then G.ColumnCount = 0 : Return
			' Always is handled like AsNeeded here, because a DataGridView shows a scroll bar only
			' when the content overflows; Spread keeps an Always bar on screen.
			G.ScrollBars = If(_hPolicy = ScrollBarPolicy.Never, ScrollBars.None, ScrollBars.Horizontal) Or If(_vPolicy = ScrollBarPolicy.Never, ScrollBars.None, ScrollBars.Vertical)
			G.RowHeadersVisible = s.RowHeader.Visible
			' Only the width of the first row-header column and the Rows(r).Label text are used;
			' Spread shows every row-header column.
			G.RowHeadersWidth = Math.Max(4, CInt(s.RowHeader.Columns(0).W))
			G.RowHeadersWidthSizeMode = If(s.RowHeader.Columns.Default.Resizable, DataGridViewRowHeadersWidthSizeMode.EnableResizing,
										   DataGridViewRowHeadersWidthSizeMode.DisableResizing)
			G.ColumnHeadersVisible = s.ColumnHeader.Visible
			' A column header with several rows becomes one band as tall as all of them, showing
			' only the text of row 0; Spread draws each header row separately.
			G.ColumnHeadersHeight = Math.Max(4, CInt(Enumerable.Range(0, s.ColumnHeader.RowCount).Sum(Function(i) s.ColumnHeader.Rows(i).Height)))
			G.SelectionMode = If(s.OperationMode >= OperationMode.RowMode, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
			G.ColumnCount = s.ColumnCount
			Dim spanEnd = 0
			For c = 0 To s.ColumnCount - 1
				Dim gc = G.Columns(c), sc = s.Columns(c), hc = s.ColumnHeader.Cells(0, c)
				gc.SortMode = DataGridViewColumnSortMode.NotSortable
				' A header ColumnSpan only blanks the captions of the covered columns, so a span
				' of 3 at column 1 empties columns 2 and 3; Spread draws one merged header cell.
				gc.HeaderText = If(c < spanEnd, "", If(hc.Text <> "", hc.Text, Letter(c)))
				If hc.ColumnSpan > 1 Then spanEnd = c + hc.ColumnSpan
				gc.HeaderCell.Style.Font = hc.Font
				gc.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
				gc.MinimumWidth = 2
				gc.Width = Math.Max(2, CInt(sc.W))
				gc.Resizable = If(sc.Resizable, DataGridViewTriState.True, DataGridViewTriState.False)
				gc.Frozen = False
				Try
					gc.Visible = sc.Visible
				Catch ex As InvalidOperationException
				End Try
			Next
			If s.FrozenColumnCount > 0 AndAlso s.FrozenColumnCount <= G.ColumnCount Then G.Columns(s.FrozenColumnCount - 1).Frozen = True
			If s.ColumnCount = 0 Then Return
			G.RowCount = s.RowCount
			For r = 0 To s.RowCount - 1
				Dim gr = G.Rows(r), sr = s.Rows(r)
				gr.Height = Math.Max(3, CInt(sr.Height))
				gr.HeaderCell.Value = If(sr.Label <> "", sr.Label, (r + 1).ToString())
				gr.Frozen = False
				Try
					gr.Visible = sr.Visible
				Catch ex As InvalidOperationException
				End Try
			Next
			If s.FrozenRowCount > 0 AndAlso s.FrozenRowCount <= G.RowCount Then G.Rows(s.FrozenRowCount - 1).Frozen = True
		End Sub

		Private Sub SyncCell(s As SheetView, r As Integer, c As Integer)
			If r >= G.RowCount OrElse c >= G.ColumnCount Then Return
			Dim ct = s.TypeAt(r, c)
			Dim want = If(TypeOf ct Is ButtonCellType, GetType(DataGridViewButtonCell),
					   If(TypeOf ct Is ComboBoxCellType, GetType(DataGridViewComboBoxCell), GetType(DataGridViewTextBoxCell)))
			Dim gr = G.Rows(r), gc = gr.Cells(c)
			If gc.GetType() IsNot want Then
				Try
					gc = DirectCast(Activator.CreateInstance(want), DataGridViewCell)
					gr.Cells(c) = gc
				Catch ex As InvalidOperationException
					Return
				End Try
			End If
			Dim cb = TryCast(ct, ComboBoxCellType)
			If cb IsNot Nothing Then
				Dim items = DirectCast(gc, DataGridViewComboBoxCell).Items
				items.Clear()
				items.AddRange(cb.Items)
			End If
			Dim t = ct.Show(s.GetValue(r, c))
			gc.Value = If(t = "", Nothing, t)
			Dim st = gc.Style
			st.BackColor = CType(s.Eff(r, c, "BackColor", Color.Empty), Color)
			st.ForeColor = CType(s.Eff(r, c, "ForeColor", Color.Empty), Color)
			st.Font = CType(s.Eff(r, c, "Font", Nothing), Font)
			Dim h = CType(s.Eff(r, c, "HorizontalAlignment", CellHorizontalAlignment.General), CellHorizontalAlignment)
			Dim v = CType(s.Eff(r, c, "VerticalAlignment", CellVerticalAlignment.General), CellVerticalAlignment)
			If h = CellHorizontalAlignment.General Then h = If(TypeOf ct Is NumberCellType, CellHorizontalAlignment.Right, CellHorizontalAlignment.Left)
			Dim multi = TypeOf ct Is MultiOptionCellType
			If multi Then h = CellHorizontalAlignment.Left : v = CellVerticalAlignment.Top
			' DataGridViewContentAlignment は（横 1/2/4）×（縦 1/16/256）
			st.Alignment = CType(If(h = CellHorizontalAlignment.Left, 1, If(h = CellHorizontalAlignment.Center, 2, 4)) *
								 If(v = CellVerticalAlignment.Top, 1, If(v = CellVerticalAlignment.Bottom, 256, 16)), DataGridViewContentAlignment)
			st.WrapMode = If(multi, DataGridViewTriState.True, DataGridViewTriState.NotSet)
			gc.ReadOnly = Not s.Editable(r, c) OrElse multi OrElse TypeOf ct Is CheckBoxCellType OrElse TypeOf ct Is ButtonCellType
		End Sub

		Private Sub Place(r As Integer, c As Integer)
			If r < 0 OrElse c < 0 OrElse r >= G.RowCount OrElse c >= G.ColumnCount Then Return
			Try
				If G.Rows(r).Visible AndAlso G.Columns(c).Visible Then G.CurrentCell = G(c, r)
			Catch ex As Exception When TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is ArgumentOutOfRangeException
				' Mono：行が一つも見えない高さでは、セルを移した後のスクロールで範囲外になる（セルは移っている）
			End Try
		End Sub
#End Region

#Region "画面 → シート"
		' 利用者の入力：値が変わったら入れて Change を起こす
		Private Sub UserSet(r As Integer, c As Integer, value As Object)
			Dim s = ActiveSheet
			Dirty(s, r, c, False)
			If Object.Equals(s.GetValue(r, c), value) Then Return
			s.SetValue(r, c, value)
			RaiseEvent Change(Me, New ChangeEventArgs(r, c))
		End Sub

		Private Sub G_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles G.CellValueChanged
			If _sync > 0 OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse ActiveSheet Is Nothing Then Return
			Dim t = Convert.ToString(G(e.ColumnIndex, e.RowIndex).Value)
			UserSet(e.RowIndex, e.ColumnIndex, ActiveSheet.TypeAt(e.RowIndex, e.ColumnIndex).Parse(t))
		End Sub

		Private Sub G_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles G.CurrentCellDirtyStateChanged
			If G.IsCurrentCellDirty AndAlso TypeOf G.CurrentCell Is DataGridViewComboBoxCell Then G.CommitEdit(DataGridViewDataErrorContexts.Commit)
		End Sub

		Private Sub G_CurrentCellChanged(sender As Object, e As EventArgs) Handles G.CurrentCellChanged
			Dim s = ActiveSheet, cc = G.CurrentCell
			If s Is Nothing OrElse cc Is Nothing Then Return
			Dim r = cc.RowIndex, c = cc.ColumnIndex
			s.SetActive(r, c)
			If _sync = 0 AndAlso IsHandleCreated AndAlso Not CBool(s.Eff(r, c, "CanFocus", True)) Then
				Dim d = If(c < _lastCol, -1, 1)
				BeginInvoke(New MethodInvoker(Sub() Skip(s, r, c, d)))
			Else
				_lastCol = c
			End If
		End Sub

		' CanFocus = False のセルを飛ばす（来た向きに、なければ逆向きに）
		Private Sub Skip(s As SheetView, r As Integer, c As Integer, d As Integer)
			If s IsNot ActiveSheet OrElse r >= G.RowCount Then Return
			For Each dd In {d, -d}
				For k = c + dd To If(dd > 0, G.ColumnCount - 1, 0) Step dd
					If G.Columns(k).Visible AndAlso CBool(s.Eff(r, k, "CanFocus", True)) Then Place(r, k) : Return
				Next
			Next
		End Sub

		Private Sub G_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles G.CellMouseClick
			If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso e.Button = MouseButtons.Left Then Press(e.RowIndex, e.ColumnIndex, e.Y)
		End Sub

		Private Sub G_KeyDown(sender As Object, e As KeyEventArgs) Handles G.KeyDown
			Dim s = ActiveSheet, cc = G.CurrentCell
			If s Is Nothing OrElse cc Is Nothing Then Return
			Dim r = cc.RowIndex, c = cc.ColumnIndex
			Dim mo = TryCast(s.TypeAt(r, c), MultiOptionCellType)
			If e.KeyCode = Keys.Space Then
				e.Handled = Press(r, c, -1)
			ElseIf mo IsNot Nothing AndAlso (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down) AndAlso s.Editable(r, c) Then
				Dim i = MultiOptionCellType.Index(s.GetValue(r, c)) + If(e.KeyCode = Keys.Up, -1, 1)
				If i >= 0 AndAlso i < mo.Items.Length Then UserSet(r, c, i)
				e.Handled = True
			End If
		End Sub

		' ボタン・チェックボックス・択一のセルを押す（y はセル内の位置、キーからは -1）
		Private Function Press(r As Integer, c As Integer, y As Integer) As Boolean
			Dim s = ActiveSheet, ct = s.TypeAt(r, c)
			If TypeOf ct Is ButtonCellType Then
				RaiseEvent ButtonClicked(Me, New EditorNotifyEventArgs(r, c))
				Return True
			End If
			If Not s.Editable(r, c) Then Return False
			If TypeOf ct Is CheckBoxCellType Then
				UserSet(r, c, Not CheckBoxCellType.IsOn(s.GetValue(r, c)))
				Return True
			End If
			Dim mo = TryCast(ct, MultiOptionCellType)
			If mo Is Nothing OrElse y < 0 Then Return False
			Dim i = (y - 2) \ If(CType(s.Eff(r, c, "Font", Nothing), Font), G.Font).Height
			If i < mo.Items.Length Then UserSet(r, c, i)
			Return True
		End Function

		Private Sub G_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles G.EditingControlShowing
			EditEnd()
			_edit = e.Control
			Dim cc = G.CurrentCell
			Dim tct = TryCast(ActiveSheet?.TypeAt(cc.RowIndex, cc.ColumnIndex), TextCellType)
			Dim tb = TryCast(e.Control, TextBox)
			If tb IsNot Nothing Then tb.MaxLength = If(tct IsNot Nothing AndAlso tct.MaxLength > 0, tct.MaxLength, 32767)
			Dim cbx = TryCast(e.Control, ComboBox)
			If cbx IsNot Nothing AndAlso Not _hooked.Contains(cbx) Then
				_hooked.Add(cbx)
				AddHandler cbx.DropDown, AddressOf ComboDropDown
			End If
			RaiseEvent EditModeOn(Me, EventArgs.Empty)
		End Sub

		' コンボのドロップダウン（サブエディター）を開くとき：Cancel なら閉じる
		Private Sub ComboDropDown(sender As Object, e As EventArgs)
			Dim cc = G.CurrentCell
			If cc Is Nothing Then Return
			Dim a As New SubEditorOpeningEventArgs(cc.RowIndex, cc.ColumnIndex)
			RaiseEvent SubEditorOpening(Me, a)
			If a.Cancel Then BeginInvoke(New MethodInvoker(Sub() DirectCast(sender, ComboBox).DroppedDown = False))
		End Sub

		Private Sub G_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles G.CellEndEdit
			EditEnd()
		End Sub

		Private Sub G_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles G.ColumnWidthChanged
			Dim s = ActiveSheet
			If _sync > 0 OrElse s Is Nothing OrElse e.Column.Index >= s.ColumnCount Then Return
			s.Columns(e.Column.Index).W = e.Column.Width
			RaiseEvent ColumnWidthChanged(Me, New ColumnWidthChangedEventArgs(e.Column.Index))
		End Sub

		' ColumnSpan：結合したセルの文字を、覆われる列の上まで続けて描く
		Private Sub G_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles G.CellPainting
			Dim s = ActiveSheet, r = e.RowIndex, c = e.ColumnIndex
			If s Is Nothing OrElse r < 0 OrElse c < 0 OrElse c >= s.ColumnCount Then Return
			Dim c0 = c, n = 1
			Do While c0 >= 0
				Dim d = s.Data(r, c0, False)
				n = If(d Is Nothing, 1, CInt(d.GetB("ColumnSpan", 1)))
				If n > 1 AndAlso n > c - c0 Then Exit Do
				c0 -= 1
			Loop
			If c0 < 0 Then Return
			Dim w = Function(a As Integer, b As Integer) Enumerable.Range(a, Math.Max(0, Math.Min(b, G.ColumnCount) - a)).
				Where(Function(k) G.Columns(k).Visible).Sum(Function(k) G.Columns(k).Width)
			Dim rc As New Rectangle(e.CellBounds.X - w(c0, c), e.CellBounds.Y, w(c0, c0 + n), e.CellBounds.Height)
			e.Paint(e.ClipBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)
			Dim st = G(c0, r).InheritedStyle
			e.Graphics.SetClip(e.CellBounds)
			TextRenderer.DrawText(e.Graphics, Convert.ToString(G(c0, r).FormattedValue), st.Font, rc,
								  If(G(c, r).Selected, st.SelectionForeColor, st.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
			e.Graphics.ResetClip()
			e.Handled = True
		End Sub

		Private Sub G_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles G.DataError
			e.ThrowException = False
		End Sub
#End Region

#Region "印刷"
		Public Sub PrintSheet(sheet As Integer)
			PrintSheet(If(sheet < 0, ActiveSheet, Sheets(sheet)))
		End Sub

		' シートを印刷する。PrintInfo.Preview なら PrintPreviewShowing の後にプレビューを出す。
		Public Sub PrintSheet(sheet As SheetView)
			Dim nextRow = 0
			Using doc As New PrintDocument()
				doc.DocumentName = sheet.SheetName
				AddHandler doc.BeginPrint, Sub() nextRow = 0
				AddHandler doc.PrintPage, Sub(o, e) nextRow = PrintPage(sheet, e, nextRow)
				If Not sheet.PrintInfo.Preview Then doc.Print() : Return
				Using dlg As New PrintPreviewDialog()
					If HasPrinter(doc) Then
						dlg.Document = doc
					Else
						' プリンターがないとき（Mono など）：ページを画像に描いて並べる
						Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = SystemColors.AppWorkspace}
						For Each img In PageImages(sheet)
							pnl.Controls.Add(New PictureBox With {.Image = img, .SizeMode = PictureBoxSizeMode.AutoSize, .Margin = New Padding(12)})
						Next
						For Each c In dlg.Controls.OfType(Of PrintPreviewControl)() : c.Visible = False : Next
						dlg.Controls.Add(pnl)
						pnl.BringToFront()
					End If
					Dim a As New PrintPreviewShowingEventArgs(dlg)
					RaiseEvent PrintPreviewShowing(Me, a)
					If Not a.Cancel Then dlg.ShowDialog(FindForm())
				End Using
			End Using
		End Sub

		Private Shared Function HasPrinter(doc As PrintDocument) As Boolean
			Try
				Return PrinterSettings.InstalledPrinters.Count > 0 AndAlso doc.PrinterSettings.IsValid
			Catch ex As Exception
				Return False
			End Try
		End Function

		' A4（1/100 インチ単位）のページ画像
		Private Function PageImages(s As SheetView) As List(Of Bitmap)
			Dim list As New List(Of Bitmap), r = 0, more = True
			While more
				Dim bmp As New Bitmap(827, 1169)
				Using g = Graphics.FromImage(bmp)
					g.Clear(Color.White)
					Dim e As New PrintPageEventArgs(g, New Rectangle(80, 80, 667, 1009), New Rectangle(0, 0, 827, 1169), Nothing)
					r = PrintPage(s, e, r)
					more = e.HasMorePages
				End Using
				list.Add(bmp)
			End While
			Return list
		End Function

		' 1 ページ分：見出しと行を罫線付きで描く（横は用紙幅に縮める）。次のページの最初の行を返す。
		Private Function PrintPage(s As SheetView, e As PrintPageEventArgs, first As Integer) As Integer
			' Printing draws only the first column-header row and the shown text of each cell, in
			' the control's font, and ignores cell colours, fonts, alignment and spans; Spread
			' prints the sheet with its formatting.
			Dim cols = Enumerable.Range(0, s.ColumnCount).Where(Function(c) s.Columns(c).Visible).ToList()
			Dim b = e.MarginBounds, g = e.Graphics, f = Font
			Dim k = Math.Min(1.0F, b.Width / Math.Max(1.0F, cols.Sum(Function(c) s.Columns(c).W)))
			Dim h = f.GetHeight(g) + 6
			g.TranslateTransform(b.Left, b.Top)
			g.ScaleTransform(k, k)
			Dim y = 0.0F
			Dim line = Sub(texts As Func(Of Integer, String))
						   Dim x = 0.0F
						   For Each c In cols
							   Dim rc As New RectangleF(x, y, s.Columns(c).W, h)
							   g.DrawRectangle(Pens.Gray, rc.X, rc.Y, rc.Width, rc.Height)
							   g.DrawString(texts(c), f, Brushes.Black, RectangleF.Inflate(rc, -2, -2))
							   x += rc.Width
						   Next
						   y += h
					   End Sub
			line(Function(c) s.ColumnHeader.Cells(0, c).Text)
			Dim r = first
			Do While r < s.RowCount AndAlso (r = first OrElse (y + h) * k <= b.Height)
				Dim rr = r
				If s.Rows(r).Visible Then line(Function(c) s.TypeAt(rr, c).Show(s.GetValue(rr, c)))
				r += 1
			Loop
			e.HasMorePages = r < s.RowCount
			Return r
		End Function
#End Region

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			_init += 1
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
			_init = Math.Max(0, _init - 1)
			Dirty(Nothing, -1, -1, True)
		End Sub
	End Class

End Namespace
