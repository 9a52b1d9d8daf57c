<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupManagementForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GroupManagementForm))
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.StaStr1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BtnSve1 = New System.Windows.Forms.Button()
        Me.GroupSpread = New FarPoint.Win.Spread.FpSpread()
        Me.XssGrp1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.StaStr1.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        CType(Me.GroupSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XssGrp1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StaStr1
        '
        Me.StaStr1.BackColor = System.Drawing.Color.Navy
        Me.StaStr1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StaStr1.Location = New System.Drawing.Point(0, 498)
        Me.StaStr1.Name = "StaStr1"
        Me.StaStr1.Size = New System.Drawing.Size(465, 25)
        Me.StaStr1.SizingGrip = False
        Me.StaStr1.TabIndex = 11
        '
        'StatusLabel
        '
        Me.StatusLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(22, 20)
        Me.StatusLabel.Text = "　"
        '
        'PnlTop1
        '
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.BtnSve1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(465, 56)
        Me.PnlTop1.TabIndex = 12
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(120, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(96, 39)
        Me.BtnClo1.TabIndex = 92
        Me.BtnClo1.Text = "閉じる"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'BtnSve1
        '
        Me.BtnSve1.Image = CType(resources.GetObject("BtnSve1.Image"), System.Drawing.Image)
        Me.BtnSve1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSve1.Location = New System.Drawing.Point(16, 8)
        Me.BtnSve1.Name = "BtnSve1"
        Me.BtnSve1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSve1.Size = New System.Drawing.Size(88, 39)
        Me.BtnSve1.TabIndex = 91
        Me.BtnSve1.Text = "保存"
        Me.BtnSve1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSve1.UseVisualStyleBackColor = True
        '
        'GroupSpread
        '
        Me.GroupSpread.AccessibleDescription = "XssGrp1, Sheet1, Row 0, Column 0, "
        Me.GroupSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GroupSpread.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.GroupSpread.Location = New System.Drawing.Point(0, 56)
        Me.GroupSpread.Name = "GroupSpread"
        Me.GroupSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.XssGrp1_Sheet1})
        Me.GroupSpread.Size = New System.Drawing.Size(462, 440)
        Me.GroupSpread.TabIndex = 13
        Me.GroupSpread.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'XssGrp1_Sheet1
        '
        Me.XssGrp1_Sheet1.Reset()
        Me.XssGrp1_Sheet1.SheetName = "Sheet1"
        Me.XssGrp1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.XssGrp1_Sheet1.ColumnCount = 5
        Me.XssGrp1_Sheet1.RowCount = 20
        Me.XssGrp1_Sheet1.ColumnFooter.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrp1_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrp1_Sheet1.ColumnFooter.DefaultStyle.Parent = "ColumnHeaderDefaultEnhanced"
        Me.XssGrp1_Sheet1.ColumnFooter.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrp1_Sheet1.ColumnFooterSheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrp1_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrp1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "CornerFooterDefaultEnhanced"
        Me.XssGrp1_Sheet1.ColumnFooterSheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrp1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "<クラス>"
        Me.XssGrp1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "<クラス名>"
        Me.XssGrp1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "グループ名"
        Me.XssGrp1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "<ファイル数>"
        Me.XssGrp1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "<予備>"
        Me.XssGrp1_Sheet1.ColumnHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrp1_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrp1_Sheet1.ColumnHeader.DefaultStyle.Parent = "ColumnHeaderDefaultEnhanced"
        Me.XssGrp1_Sheet1.ColumnHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrp1_Sheet1.ColumnHeader.Rows.Get(0).Height = 30.0!
        Me.XssGrp1_Sheet1.Columns.Get(0).Label = "<クラス>"
        Me.XssGrp1_Sheet1.Columns.Get(0).Width = 25.0!
        Me.XssGrp1_Sheet1.Columns.Get(1).Label = "<クラス名>"
        Me.XssGrp1_Sheet1.Columns.Get(1).Width = 25.0!
        Me.XssGrp1_Sheet1.Columns.Get(2).CellType = TextCellType3
        Me.XssGrp1_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.XssGrp1_Sheet1.Columns.Get(2).Label = "グループ名"
        Me.XssGrp1_Sheet1.Columns.Get(2).Locked = False
        Me.XssGrp1_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.XssGrp1_Sheet1.Columns.Get(2).Width = 400.0!
        Me.XssGrp1_Sheet1.Columns.Get(3).Label = "<ファイル数>"
        Me.XssGrp1_Sheet1.Columns.Get(3).Width = 25.0!
        Me.XssGrp1_Sheet1.Columns.Get(4).Label = "<予備>"
        Me.XssGrp1_Sheet1.Columns.Get(4).Width = 25.0!
        Me.XssGrp1_Sheet1.FilterBar.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrp1_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrp1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefaultEnhanced"
        Me.XssGrp1_Sheet1.FilterBar.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrp1_Sheet1.FilterBarHeaderStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrp1_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrp1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefaultEnhanced"
        Me.XssGrp1_Sheet1.FilterBarHeaderStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrp1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.XssGrp1_Sheet1.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrp1_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrp1_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefaultEnhanced"
        Me.XssGrp1_Sheet1.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrp1_Sheet1.SheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrp1_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrp1_Sheet1.SheetCornerStyle.Parent = "CornerDefaultEnhanced"
        Me.XssGrp1_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrp1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'GroupManagementForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(465, 523)
        Me.Controls.Add(Me.GroupSpread)
        Me.Controls.Add(Me.PnlTop1)
        Me.Controls.Add(Me.StaStr1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "GroupManagementForm"
        Me.ShowInTaskbar = False
        Me.StaStr1.ResumeLayout(False)
        Me.StaStr1.PerformLayout()
        Me.PnlTop1.ResumeLayout(False)
        CType(Me.GroupSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XssGrp1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StaStr1 As StatusStrip
    Friend WithEvents StatusLabel As ToolStripStatusLabel
    Friend WithEvents PnlTop1 As Panel
    Friend WithEvents BtnClo1 As Button
    Friend WithEvents BtnSve1 As Button
    Friend WithEvents GroupSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents XssGrp1_Sheet1 As FarPoint.Win.Spread.SheetView
End Class
