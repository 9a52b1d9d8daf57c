<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupInfoForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GroupInfoForm))
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.StaStr1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnDtl1 = New System.Windows.Forms.Button()
        Me.LblAllD = New System.Windows.Forms.Label()
        Me.LblAll1 = New System.Windows.Forms.Label()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.GroupSpread = New FarPoint.Win.Spread.FpSpread()
        Me.XssGrj1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.StaStr1.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        CType(Me.GroupSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XssGrj1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StaStr1
        '
        Me.StaStr1.BackColor = System.Drawing.Color.Navy
        Me.StaStr1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StaStr1.Location = New System.Drawing.Point(0, 518)
        Me.StaStr1.Name = "StaStr1"
        Me.StaStr1.Size = New System.Drawing.Size(593, 25)
        Me.StaStr1.SizingGrip = False
        Me.StaStr1.TabIndex = 8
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
        Me.PnlTop1.Controls.Add(Me.BtnDtl1)
        Me.PnlTop1.Controls.Add(Me.LblAllD)
        Me.PnlTop1.Controls.Add(Me.LblAll1)
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(593, 56)
        Me.PnlTop1.TabIndex = 9
        '
        'BtnDtl1
        '
        Me.BtnDtl1.Location = New System.Drawing.Point(366, 15)
        Me.BtnDtl1.Name = "BtnDtl1"
        Me.BtnDtl1.Size = New System.Drawing.Size(75, 24)
        Me.BtnDtl1.TabIndex = 91
        Me.BtnDtl1.Text = "厳密調査"
        Me.BtnDtl1.UseVisualStyleBackColor = True
        '
        'LblAllD
        '
        Me.LblAllD.BackColor = System.Drawing.Color.AliceBlue
        Me.LblAllD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblAllD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblAllD.ForeColor = System.Drawing.Color.Black
        Me.LblAllD.Location = New System.Drawing.Point(218, 18)
        Me.LblAllD.Name = "LblAllD"
        Me.LblAllD.Size = New System.Drawing.Size(134, 21)
        Me.LblAllD.TabIndex = 86
        Me.LblAllD.Text = "???,???／???,???"
        Me.LblAllD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblAll1
        '
        Me.LblAll1.BackColor = System.Drawing.Color.CornflowerBlue
        Me.LblAll1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblAll1.ForeColor = System.Drawing.Color.White
        Me.LblAll1.Location = New System.Drawing.Point(130, 18)
        Me.LblAll1.Name = "LblAll1"
        Me.LblAll1.Size = New System.Drawing.Size(88, 21)
        Me.LblAll1.TabIndex = 85
        Me.LblAll1.Text = "全グループ"
        Me.LblAll1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.AutoSize = True
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(541, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(40, 38)
        Me.HelpButton.TabIndex = 92
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(16, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(96, 39)
        Me.BtnClo1.TabIndex = 51
        Me.BtnClo1.Text = "閉じる"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'GroupSpread
        '
        Me.GroupSpread.AccessibleDescription = "XssGrp1, Sheet1, Row 0, Column 0, "
        Me.GroupSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GroupSpread.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.GroupSpread.Location = New System.Drawing.Point(0, 62)
        Me.GroupSpread.Name = "GroupSpread"
        Me.GroupSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.XssGrj1_Sheet1})
        Me.GroupSpread.Size = New System.Drawing.Size(658, 442)
        Me.GroupSpread.TabIndex = 14
        Me.GroupSpread.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'XssGrj1_Sheet1
        '
        Me.XssGrj1_Sheet1.Reset()
        Me.XssGrj1_Sheet1.SheetName = "Sheet1"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.XssGrj1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.XssGrj1_Sheet1.ColumnCount = 5
        Me.XssGrj1_Sheet1.RowCount = 20
        Me.XssGrj1_Sheet1.ColumnFooter.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrj1_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrj1_Sheet1.ColumnFooter.DefaultStyle.Parent = "ColumnHeaderDefaultEnhanced"
        Me.XssGrj1_Sheet1.ColumnFooter.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrj1_Sheet1.ColumnFooterSheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrj1_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrj1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "CornerFooterDefaultEnhanced"
        Me.XssGrj1_Sheet1.ColumnFooterSheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrj1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "<クラス>"
        Me.XssGrj1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "<クラス名>"
        Me.XssGrj1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "グループ名"
        Me.XssGrj1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "書類ファイル数"
        Me.XssGrj1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "<予備>"
        Me.XssGrj1_Sheet1.ColumnHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrj1_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrj1_Sheet1.ColumnHeader.DefaultStyle.Parent = "ColumnHeaderDefaultEnhanced"
        Me.XssGrj1_Sheet1.ColumnHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrj1_Sheet1.ColumnHeader.Rows.Get(0).Height = 30.0!
        Me.XssGrj1_Sheet1.Columns.Get(0).Label = "<クラス>"
        Me.XssGrj1_Sheet1.Columns.Get(0).Width = 25.0!
        Me.XssGrj1_Sheet1.Columns.Get(1).Label = "<クラス名>"
        Me.XssGrj1_Sheet1.Columns.Get(1).Width = 25.0!
        Me.XssGrj1_Sheet1.Columns.Get(2).CellType = TextCellType1
        Me.XssGrj1_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.XssGrj1_Sheet1.Columns.Get(2).Label = "グループ名"
        Me.XssGrj1_Sheet1.Columns.Get(2).Locked = False
        Me.XssGrj1_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.XssGrj1_Sheet1.Columns.Get(2).Width = 400.0!
        Me.XssGrj1_Sheet1.Columns.Get(3).Label = "書類ファイル数"
        Me.XssGrj1_Sheet1.Columns.Get(3).Width = 140.0!
        Me.XssGrj1_Sheet1.Columns.Get(4).Label = "<予備>"
        Me.XssGrj1_Sheet1.Columns.Get(4).Width = 25.0!
        Me.XssGrj1_Sheet1.FilterBar.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrj1_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrj1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefaultEnhanced"
        Me.XssGrj1_Sheet1.FilterBar.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrj1_Sheet1.FilterBarHeaderStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrj1_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrj1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefaultEnhanced"
        Me.XssGrj1_Sheet1.FilterBarHeaderStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrj1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.XssGrj1_Sheet1.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrj1_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrj1_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefaultEnhanced"
        Me.XssGrj1_Sheet1.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrj1_Sheet1.SheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssGrj1_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssGrj1_Sheet1.SheetCornerStyle.Parent = "CornerDefaultEnhanced"
        Me.XssGrj1_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssGrj1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'GroupInfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnClo1
        Me.ClientSize = New System.Drawing.Size(593, 543)
        Me.Controls.Add(Me.GroupSpread)
        Me.Controls.Add(Me.PnlTop1)
        Me.Controls.Add(Me.StaStr1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "GroupInfoForm"
        Me.ShowInTaskbar = False
        Me.StaStr1.ResumeLayout(False)
        Me.StaStr1.PerformLayout()
        Me.PnlTop1.ResumeLayout(False)
        Me.PnlTop1.PerformLayout()
        CType(Me.GroupSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XssGrj1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StaStr1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents LblAllD As System.Windows.Forms.Label
    Friend WithEvents LblAll1 As System.Windows.Forms.Label
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BtnDtl1 As System.Windows.Forms.Button
    Friend WithEvents GroupSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents XssGrj1_Sheet1 As FarPoint.Win.Spread.SheetView
End Class
