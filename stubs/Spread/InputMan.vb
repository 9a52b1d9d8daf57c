' Stand-in for GrapeCity InputMan for Spread: only the type this project names (TypeOf checks).

Namespace GrapeCity.Win.Spread.InputMan.CellType

	' 入力マンのテキスト型セル（型の判定にだけ使われる）
	Public Class GcTextBoxCellType
		Inherits FarPoint.Win.Spread.CellType.BaseCellType
	End Class

End Namespace
