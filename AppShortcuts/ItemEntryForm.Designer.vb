<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ItemEntryForm
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CurrencyCellType1 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType2 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim ComboBoxCellType1 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Dim CurrencyCellType3 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType4 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType5 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType6 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType7 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim ButtonCellType1 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Dim ButtonCellType2 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Dim ButtonCellType3 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ItemEntryForm))
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.BtnX31m = New System.Windows.Forms.Button()
        Me.CostProcessingGroup = New System.Windows.Forms.GroupBox()
        Me.BtnX31d = New System.Windows.Forms.Button()
        Me.BtnX31b = New System.Windows.Forms.Button()
        Me.BtnX31a = New System.Windows.Forms.Button()
        Me.MarkerLabelA = New System.Windows.Forms.Label()
        Me.MarkerLabelB = New System.Windows.Forms.Label()
        Me.MarkerLabelD = New System.Windows.Forms.Label()
        Me.SpreadGrid = New FarPoint.Win.Spread.FpSpread()
        Me.SpreadGrid_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.BottomPanel.SuspendLayout()
        Me.CostProcessingGroup.SuspendLayout()
        CType(Me.SpreadGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpreadGrid_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Thistle
        Me.BottomPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BottomPanel.Controls.Add(Me.BtnX31m)
        Me.BottomPanel.Controls.Add(Me.CostProcessingGroup)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 194)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(1040, 72)
        Me.BottomPanel.TabIndex = 2
        Me.BottomPanel.Visible = False
        '
        'BtnX31m
        '
        Me.BtnX31m.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnX31m.Location = New System.Drawing.Point(508, 27)
        Me.BtnX31m.Name = "BtnX31m"
        Me.BtnX31m.Size = New System.Drawing.Size(183, 24)
        Me.BtnX31m.TabIndex = 6
        Me.BtnX31m.TabStop = False
        Me.BtnX31m.Text = "通常行商品マスター複数行呼出"
        Me.BtnX31m.UseVisualStyleBackColor = True
        '
        'CostProcessingGroup
        '
        Me.CostProcessingGroup.Controls.Add(Me.BtnX31d)
        Me.CostProcessingGroup.Controls.Add(Me.BtnX31b)
        Me.CostProcessingGroup.Controls.Add(Me.BtnX31a)
        Me.CostProcessingGroup.Controls.Add(Me.MarkerLabelA)
        Me.CostProcessingGroup.Controls.Add(Me.MarkerLabelB)
        Me.CostProcessingGroup.Controls.Add(Me.MarkerLabelD)
        Me.CostProcessingGroup.Location = New System.Drawing.Point(12, 9)
        Me.CostProcessingGroup.Name = "CostProcessingGroup"
        Me.CostProcessingGroup.Size = New System.Drawing.Size(476, 54)
        Me.CostProcessingGroup.TabIndex = 5
        Me.CostProcessingGroup.TabStop = False
        Me.CostProcessingGroup.Text = "組込費処理"
        Me.CostProcessingGroup.Visible = False
        '
        'BtnX31d
        '
        Me.BtnX31d.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnX31d.Location = New System.Drawing.Point(324, 18)
        Me.BtnX31d.Name = "BtnX31d"
        Me.BtnX31d.Size = New System.Drawing.Size(138, 24)
        Me.BtnX31d.TabIndex = 3
        Me.BtnX31d.TabStop = False
        Me.BtnX31d.Text = "単価・組込費一括削除"
        Me.BtnX31d.UseVisualStyleBackColor = True
        '
        'BtnX31b
        '
        Me.BtnX31b.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnX31b.Location = New System.Drawing.Point(170, 18)
        Me.BtnX31b.Name = "BtnX31b"
        Me.BtnX31b.Size = New System.Drawing.Size(138, 24)
        Me.BtnX31b.TabIndex = 2
        Me.BtnX31b.TabStop = False
        Me.BtnX31b.Text = "組込費除去再計算"
        Me.BtnX31b.UseVisualStyleBackColor = True
        '
        'BtnX31a
        '
        Me.BtnX31a.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnX31a.Location = New System.Drawing.Point(16, 18)
        Me.BtnX31a.Name = "BtnX31a"
        Me.BtnX31a.Size = New System.Drawing.Size(138, 24)
        Me.BtnX31a.TabIndex = 1
        Me.BtnX31a.TabStop = False
        Me.BtnX31a.Text = "組込費付加再計算"
        Me.BtnX31a.UseVisualStyleBackColor = True
        '
        'MarkerLabelA
        '
        Me.MarkerLabelA.BackColor = System.Drawing.Color.Red
        Me.MarkerLabelA.Location = New System.Drawing.Point(11, 14)
        Me.MarkerLabelA.Name = "MarkerLabelA"
        Me.MarkerLabelA.Size = New System.Drawing.Size(148, 33)
        Me.MarkerLabelA.TabIndex = 4
        '
        'MarkerLabelB
        '
        Me.MarkerLabelB.BackColor = System.Drawing.Color.Red
        Me.MarkerLabelB.Location = New System.Drawing.Point(165, 14)
        Me.MarkerLabelB.Name = "MarkerLabelB"
        Me.MarkerLabelB.Size = New System.Drawing.Size(148, 33)
        Me.MarkerLabelB.TabIndex = 5
        '
        'MarkerLabelD
        '
        Me.MarkerLabelD.BackColor = System.Drawing.Color.Red
        Me.MarkerLabelD.Location = New System.Drawing.Point(319, 14)
        Me.MarkerLabelD.Name = "MarkerLabelD"
        Me.MarkerLabelD.Size = New System.Drawing.Size(148, 33)
        Me.MarkerLabelD.TabIndex = 6
        '
        'SpreadGrid
        '
        Me.SpreadGrid.AccessibleDescription = "SpreadGrid, Sheet1, Row 0, Column 0, "
        Me.SpreadGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SpreadGrid.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SpreadGrid.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.SpreadGrid.Location = New System.Drawing.Point(0, 2)
        Me.SpreadGrid.Name = "SpreadGrid"
        Me.SpreadGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SpreadGrid_Sheet1})
        Me.SpreadGrid.Size = New System.Drawing.Size(1016, 160)
        Me.SpreadGrid.TabIndex = 3
        Me.SpreadGrid.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'SpreadGrid_Sheet1
        '
        Me.SpreadGrid_Sheet1.Reset()
        Me.SpreadGrid_Sheet1.SheetName = "Sheet1"
        Me.SpreadGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SpreadGrid_Sheet1.ColumnCount = 25
        Me.SpreadGrid_Sheet1.RowCount = 5
        Me.SpreadGrid_Sheet1.ColumnFooterSheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.SpreadGrid_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid_Sheet1.ColumnFooterSheetCornerStyle.Parent = "CornerDefaultEnhanced"
        Me.SpreadGrid_Sheet1.ColumnFooterSheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "頁－行"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "行属性"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "品名1"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "品名2"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "数量"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "単位"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "単価"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "金額"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "摘要"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "数量予備"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "単位予備"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "行覚書"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "税区分"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "<!>"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "標準価格"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "原価単価"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "原価金額"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "粗利単価"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "粗利金額"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "粗利率"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "<!>"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "<!>"
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 22).ColumnSpan = 3
        Me.SpreadGrid_Sheet1.ColumnHeader.Cells.Get(0, 22).Value = "商品マスター"
        Me.SpreadGrid_Sheet1.ColumnHeader.Rows.Get(0).Height = 35.0!
        Me.SpreadGrid_Sheet1.Columns.Get(0).BackColor = System.Drawing.Color.White
        Me.SpreadGrid_Sheet1.Columns.Get(0).CanFocus = False
        Me.SpreadGrid_Sheet1.Columns.Get(0).CellType = TextCellType1
        Me.SpreadGrid_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.SpreadGrid_Sheet1.Columns.Get(0).Label = "頁－行"
        Me.SpreadGrid_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(0).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(1).BackColor = System.Drawing.Color.LightSteelBlue
        Me.SpreadGrid_Sheet1.Columns.Get(1).CanFocus = False
        Me.SpreadGrid_Sheet1.Columns.Get(1).CellType = TextCellType2
        Me.SpreadGrid_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(1).Label = "行属性"
        Me.SpreadGrid_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(1).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(2).CellType = TextCellType3
        Me.SpreadGrid_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.SpreadGrid_Sheet1.Columns.Get(2).Label = "品名1"
        Me.SpreadGrid_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(2).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(3).CellType = TextCellType4
        Me.SpreadGrid_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.SpreadGrid_Sheet1.Columns.Get(3).Label = "品名2"
        Me.SpreadGrid_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(3).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(4).CellType = NumberCellType1
        Me.SpreadGrid_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.SpreadGrid_Sheet1.Columns.Get(4).Label = "数量"
        Me.SpreadGrid_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(4).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(5).CellType = TextCellType5
        Me.SpreadGrid_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.SpreadGrid_Sheet1.Columns.Get(5).Label = "単位"
        Me.SpreadGrid_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(5).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(6).CellType = CurrencyCellType1
        Me.SpreadGrid_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.SpreadGrid_Sheet1.Columns.Get(6).Label = "単価"
        Me.SpreadGrid_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(6).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(7).CellType = CurrencyCellType2
        Me.SpreadGrid_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.SpreadGrid_Sheet1.Columns.Get(7).Label = "金額"
        Me.SpreadGrid_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(7).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(8).CellType = TextCellType6
        Me.SpreadGrid_Sheet1.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.SpreadGrid_Sheet1.Columns.Get(8).Label = "摘要"
        Me.SpreadGrid_Sheet1.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(8).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(9).CellType = NumberCellType2
        Me.SpreadGrid_Sheet1.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.SpreadGrid_Sheet1.Columns.Get(9).Label = "数量予備"
        Me.SpreadGrid_Sheet1.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(9).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(10).CellType = TextCellType7
        Me.SpreadGrid_Sheet1.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.SpreadGrid_Sheet1.Columns.Get(10).Label = "単位予備"
        Me.SpreadGrid_Sheet1.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(10).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(11).CellType = TextCellType8
        Me.SpreadGrid_Sheet1.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.SpreadGrid_Sheet1.Columns.Get(11).Label = "行覚書"
        Me.SpreadGrid_Sheet1.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(11).Width = 40.0!
        ComboBoxCellType1.AcceptsArrowKeys = FarPoint.Win.SuperEdit.AcceptsArrowKeys.None
        ComboBoxCellType1.AllowEditorVerticalAlign = True
        ComboBoxCellType1.ButtonAlign = FarPoint.Win.ButtonAlign.None
        Me.SpreadGrid_Sheet1.Columns.Get(12).CellType = ComboBoxCellType1
        Me.SpreadGrid_Sheet1.Columns.Get(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.SpreadGrid_Sheet1.Columns.Get(12).Label = "税区分"
        Me.SpreadGrid_Sheet1.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(12).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(13).Label = "<!>"
        Me.SpreadGrid_Sheet1.Columns.Get(13).Width = 20.0!
        Me.SpreadGrid_Sheet1.Columns.Get(14).CellType = CurrencyCellType3
        Me.SpreadGrid_Sheet1.Columns.Get(14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.SpreadGrid_Sheet1.Columns.Get(14).Label = "標準価格"
        Me.SpreadGrid_Sheet1.Columns.Get(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(14).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(15).CellType = CurrencyCellType4
        Me.SpreadGrid_Sheet1.Columns.Get(15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.SpreadGrid_Sheet1.Columns.Get(15).Label = "原価単価"
        Me.SpreadGrid_Sheet1.Columns.Get(15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(15).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(16).CellType = CurrencyCellType5
        Me.SpreadGrid_Sheet1.Columns.Get(16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.SpreadGrid_Sheet1.Columns.Get(16).Label = "原価金額"
        Me.SpreadGrid_Sheet1.Columns.Get(16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(16).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(17).CellType = CurrencyCellType6
        Me.SpreadGrid_Sheet1.Columns.Get(17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.SpreadGrid_Sheet1.Columns.Get(17).Label = "粗利単価"
        Me.SpreadGrid_Sheet1.Columns.Get(17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(17).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(18).CellType = CurrencyCellType7
        Me.SpreadGrid_Sheet1.Columns.Get(18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.SpreadGrid_Sheet1.Columns.Get(18).Label = "粗利金額"
        Me.SpreadGrid_Sheet1.Columns.Get(18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(18).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(19).CellType = NumberCellType3
        Me.SpreadGrid_Sheet1.Columns.Get(19).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.SpreadGrid_Sheet1.Columns.Get(19).Label = "粗利率"
        Me.SpreadGrid_Sheet1.Columns.Get(19).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SpreadGrid_Sheet1.Columns.Get(19).Width = 40.0!
        Me.SpreadGrid_Sheet1.Columns.Get(20).Label = "<!>"
        Me.SpreadGrid_Sheet1.Columns.Get(20).Width = 20.0!
        Me.SpreadGrid_Sheet1.Columns.Get(21).Label = "<!>"
        Me.SpreadGrid_Sheet1.Columns.Get(21).Width = 20.0!
        ButtonCellType1.ButtonColor2 = System.Drawing.SystemColors.ButtonFace
        ButtonCellType1.Text = "呼出"
        Me.SpreadGrid_Sheet1.Columns.Get(22).CellType = ButtonCellType1
        Me.SpreadGrid_Sheet1.Columns.Get(22).Label = "商品マスター"
        Me.SpreadGrid_Sheet1.Columns.Get(22).Width = 40.0!
        ButtonCellType2.ButtonColor2 = System.Drawing.SystemColors.ButtonFace
        ButtonCellType2.Text = "登録"
        ButtonCellType2.TextColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SpreadGrid_Sheet1.Columns.Get(23).CellType = ButtonCellType2
        Me.SpreadGrid_Sheet1.Columns.Get(23).Width = 40.0!
        ButtonCellType3.ButtonColor2 = System.Drawing.SystemColors.ButtonFace
        ButtonCellType3.Text = "編集"
        Me.SpreadGrid_Sheet1.Columns.Get(24).CellType = ButtonCellType3
        Me.SpreadGrid_Sheet1.Columns.Get(24).Width = 40.0!
        Me.SpreadGrid_Sheet1.FilterBarHeaderStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.SpreadGrid_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefaultEnhanced"
        Me.SpreadGrid_Sheet1.FilterBarHeaderStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.SpreadGrid_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.SpreadGrid_Sheet1.RowHeader.Columns.Get(0).Width = 50.0!
        Me.SpreadGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'ItemEntryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1040, 266)
        Me.Controls.Add(Me.SpreadGrid)
        Me.Controls.Add(Me.BottomPanel)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ItemEntryForm"
        Me.Text = "ItemEntryForm"
        Me.BottomPanel.ResumeLayout(False)
        Me.CostProcessingGroup.ResumeLayout(False)
        CType(Me.SpreadGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpreadGrid_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents SpreadGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SpreadGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents BtnX31m As System.Windows.Forms.Button
    Friend WithEvents CostProcessingGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BtnX31d As System.Windows.Forms.Button
    Friend WithEvents BtnX31b As System.Windows.Forms.Button
    Friend WithEvents BtnX31a As System.Windows.Forms.Button
    Friend WithEvents MarkerLabelA As System.Windows.Forms.Label
    Friend WithEvents MarkerLabelB As System.Windows.Forms.Label
    Friend WithEvents MarkerLabelD As System.Windows.Forms.Label
End Class
