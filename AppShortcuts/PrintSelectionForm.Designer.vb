<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintSelectionForm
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintSelectionForm))
        Dim MultiOptionCellType1 As FarPoint.Win.Spread.CellType.MultiOptionCellType = New FarPoint.Win.Spread.CellType.MultiOptionCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim CheckBoxCellType3 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.StaStr1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnEle1 = New System.Windows.Forms.Button()
        Me.ElectronicLabel = New System.Windows.Forms.Label()
        Me.PageSelectCheck = New System.Windows.Forms.CheckBox()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.LeftSpread = New FarPoint.Win.Spread.FpSpread()
        Me.XssPra1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.RightSpread = New FarPoint.Win.Spread.FpSpread()
        Me.XssPra2_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.PrintBackLabel = New System.Windows.Forms.Label()
        Me.BtnPrn1 = New System.Windows.Forms.Button()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.PreviewBackLabel = New System.Windows.Forms.Label()
        Me.PdfButton = New System.Windows.Forms.Button()
        Me.PdfBackLabel = New System.Windows.Forms.Label()
        Me.BtnAasI = New System.Windows.Forms.Button()
        Me.DetailPreviewButton = New System.Windows.Forms.Button()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.SmartSizeCheck = New System.Windows.Forms.CheckBox()
        Me.MonoPreviewCheck = New System.Windows.Forms.CheckBox()
        Me.StaStr1.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        CType(Me.LeftSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XssPra1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XssPra2_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StaStr1
        '
        Me.StaStr1.BackColor = System.Drawing.Color.Navy
        Me.StaStr1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StaStr1.Location = New System.Drawing.Point(0, 375)
        Me.StaStr1.Name = "StaStr1"
        Me.StaStr1.Size = New System.Drawing.Size(554, 25)
        Me.StaStr1.SizingGrip = False
        Me.StaStr1.TabIndex = 1
        '
        'StatusLabel
        '
        Me.StatusLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Name = "StaLbl1"
        Me.StatusLabel.Size = New System.Drawing.Size(22, 20)
        Me.StatusLabel.Text = "　"
        '
        'PnlTop1
        '
        Me.PnlTop1.Controls.Add(Me.BtnEle1)
        Me.PnlTop1.Controls.Add(Me.ElectronicLabel)
        Me.PnlTop1.Controls.Add(Me.PageSelectCheck)
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(554, 56)
        Me.PnlTop1.TabIndex = 9
        '
        'BtnEle1
        '
        Me.BtnEle1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnEle1.Image = CType(resources.GetObject("BtnEle1.Image"), System.Drawing.Image)
        Me.BtnEle1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEle1.Location = New System.Drawing.Point(168, 8)
        Me.BtnEle1.Name = "BtnEle1"
        Me.BtnEle1.Padding = New System.Windows.Forms.Padding(2)
        Me.BtnEle1.Size = New System.Drawing.Size(132, 39)
        Me.BtnEle1.TabIndex = 53
        Me.BtnEle1.Text = "電子帳簿保存"
        Me.BtnEle1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEle1.UseVisualStyleBackColor = True
        '
        'ElectronicLabel
        '
        Me.ElectronicLabel.BackColor = System.Drawing.Color.RoyalBlue
        Me.ElectronicLabel.Location = New System.Drawing.Point(164, 4)
        Me.ElectronicLabel.Name = "LblEle1"
        Me.ElectronicLabel.Size = New System.Drawing.Size(140, 47)
        Me.ElectronicLabel.TabIndex = 52
        '
        'PageSelectCheck
        '
        Me.PageSelectCheck.AutoSize = True
        Me.PageSelectCheck.Location = New System.Drawing.Point(376, 30)
        Me.PageSelectCheck.Name = "ChkX31P"
        Me.PageSelectCheck.Size = New System.Drawing.Size(106, 17)
        Me.PageSelectCheck.TabIndex = 61
        Me.PageSelectCheck.Text = "ページ指定する"
        Me.PageSelectCheck.UseVisualStyleBackColor = True
        Me.PageSelectCheck.Visible = False
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.AutoSize = True
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(502, 8)
        Me.HelpButton.Name = "BtnHlp1"
        Me.HelpButton.Size = New System.Drawing.Size(40, 38)
        Me.HelpButton.TabIndex = 71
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
        Me.BtnClo1.Size = New System.Drawing.Size(88, 39)
        Me.BtnClo1.TabIndex = 51
        Me.BtnClo1.Text = "取消"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'LeftSpread
        '
        Me.LeftSpread.AccessibleDescription = ""
        Me.LeftSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LeftSpread.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.LeftSpread.Location = New System.Drawing.Point(16, 64)
        Me.LeftSpread.Name = "XssPra1"
        Me.LeftSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.XssPra1_Sheet1})
        Me.LeftSpread.Size = New System.Drawing.Size(128, 240)
        Me.LeftSpread.TabIndex = 10
        Me.LeftSpread.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'XssPra1_Sheet1
        '
        Me.XssPra1_Sheet1.Reset()
        Me.XssPra1_Sheet1.SheetName = "Sheet1"
        Me.XssPra1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.XssPra1_Sheet1.ColumnCount = 1
        Me.XssPra1_Sheet1.RowCount = 1
        MultiOptionCellType1.Items = New String() {"見積書", "注文請書", "納品書", "請求書", "領収書", "注文書", "受領書", "検収書", "その他"}
        Me.XssPra1_Sheet1.Cells.Get(0, 0).CellType = MultiOptionCellType1
        Me.XssPra1_Sheet1.Cells.Get(0, 0).Font = New System.Drawing.Font("MS UI Gothic", 11.0!)
        Me.XssPra1_Sheet1.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.XssPra1_Sheet1.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.XssPra1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "書類種類"
        Me.XssPra1_Sheet1.ColumnHeader.Rows.Get(0).Height = 30.0!
        Me.XssPra1_Sheet1.Columns.Get(0).Label = "書類種類"
        Me.XssPra1_Sheet1.Columns.Get(0).Width = 120.0!
        Me.XssPra1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.XssPra1_Sheet1.RowHeader.Visible = False
        Me.XssPra1_Sheet1.Rows.Get(0).Height = 200.0!
        Me.XssPra1_Sheet1.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.XssPra1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'RightSpread
        '
        Me.RightSpread.AccessibleDescription = "XssPra2, Sheet1, Row 0, Column 0, "
        Me.RightSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RightSpread.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.RightSpread.Location = New System.Drawing.Point(160, 64)
        Me.RightSpread.Name = "XssPra2"
        Me.RightSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.XssPra2_Sheet1})
        Me.RightSpread.Size = New System.Drawing.Size(376, 160)
        Me.RightSpread.TabIndex = 11
        Me.RightSpread.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'XssPra2_Sheet1
        '
        Me.XssPra2_Sheet1.Reset()
        Me.XssPra2_Sheet1.SheetName = "Sheet1"
        Me.XssPra2_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.XssPra2_Sheet1.ColumnCount = 2
        Me.XssPra2_Sheet1.RowCount = 6
        NumberCellType1.SpinButton = True
        Me.XssPra2_Sheet1.Cells.Get(0, 0).CellType = NumberCellType1
        Me.XssPra2_Sheet1.Cells.Get(0, 1).BackColor = System.Drawing.Color.Gainsboro
        Me.XssPra2_Sheet1.Cells.Get(0, 1).CanFocus = False
        NumberCellType2.SpinButton = True
        Me.XssPra2_Sheet1.Cells.Get(1, 0).CellType = NumberCellType2
        Me.XssPra2_Sheet1.Cells.Get(1, 1).BackColor = System.Drawing.Color.Gainsboro
        Me.XssPra2_Sheet1.Cells.Get(1, 1).CanFocus = False
        NumberCellType3.SpinButton = True
        Me.XssPra2_Sheet1.Cells.Get(2, 0).CellType = NumberCellType3
        Me.XssPra2_Sheet1.Cells.Get(2, 1).BackColor = System.Drawing.Color.Gainsboro
        Me.XssPra2_Sheet1.Cells.Get(2, 1).CanFocus = False
        CheckBoxCellType1.Caption = "印刷前に、プリンター切替する"
        Me.XssPra2_Sheet1.Cells.Get(3, 0).CellType = CheckBoxCellType1
        Me.XssPra2_Sheet1.Cells.Get(3, 0).ColumnSpan = 2
        CheckBoxCellType2.Caption = "印刷時に、白黒出力する"
        Me.XssPra2_Sheet1.Cells.Get(4, 0).CellType = CheckBoxCellType2
        Me.XssPra2_Sheet1.Cells.Get(4, 0).ColumnSpan = 2
        Me.XssPra2_Sheet1.Cells.Get(4, 0).Locked = False
        Me.XssPra2_Sheet1.Cells.Get(4, 0).Value = "印刷時に、白黒出力する"
        CheckBoxCellType3.Caption = "プレビューで、表示倍率を記憶する"
        Me.XssPra2_Sheet1.Cells.Get(5, 0).CellType = CheckBoxCellType3
        Me.XssPra2_Sheet1.Cells.Get(5, 0).ColumnSpan = 2
        Me.XssPra2_Sheet1.ColumnFooterSheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.XssPra2_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssPra2_Sheet1.ColumnFooterSheetCornerStyle.Parent = "CornerDefaultEnhanced"
        Me.XssPra2_Sheet1.ColumnFooterSheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.XssPra2_Sheet1.ColumnHeader.Cells.Get(0, 0).ColumnSpan = 2
        Me.XssPra2_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "印刷範囲／オプション"
        Me.XssPra2_Sheet1.ColumnHeader.Rows.Get(0).Height = 30.0!
        Me.XssPra2_Sheet1.Columns.Get(0).Label = "印刷範囲／オプション"
        Me.XssPra2_Sheet1.Columns.Get(0).Width = 80.0!
        Me.XssPra2_Sheet1.Columns.Get(1).Width = 150.0!
        Me.XssPra2_Sheet1.RowHeader.Cells.Get(0, 0).Value = "印刷開始頁／行"
        Me.XssPra2_Sheet1.RowHeader.Cells.Get(1, 0).Value = "印刷終了頁／行"
        Me.XssPra2_Sheet1.RowHeader.Cells.Get(2, 0).Value = "印刷部数"
        Me.XssPra2_Sheet1.RowHeader.Cells.Get(3, 0).Value = "プリンター切替"
        Me.XssPra2_Sheet1.RowHeader.Cells.Get(4, 0).Value = "プリンター印刷"
        Me.XssPra2_Sheet1.RowHeader.Cells.Get(5, 0).Value = "プレビュー表示倍率"
        Me.XssPra2_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.XssPra2_Sheet1.RowHeader.Columns.Get(0).Width = 140.0!
        Me.XssPra2_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'PrintBackLabel
        '
        Me.PrintBackLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.PrintBackLabel.Location = New System.Drawing.Point(160, 240)
        Me.PrintBackLabel.Name = "LblBakP"
        Me.PrintBackLabel.Size = New System.Drawing.Size(120, 56)
        Me.PrintBackLabel.TabIndex = 12
        Me.PrintBackLabel.Visible = False
        '
        'BtnPrn1
        '
        Me.BtnPrn1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnPrn1.Image = CType(resources.GetObject("BtnPrn1.Image"), System.Drawing.Image)
        Me.BtnPrn1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn1.Location = New System.Drawing.Point(168, 248)
        Me.BtnPrn1.Name = "BtnPrn1"
        Me.BtnPrn1.Padding = New System.Windows.Forms.Padding(2)
        Me.BtnPrn1.Size = New System.Drawing.Size(104, 39)
        Me.BtnPrn1.TabIndex = 52
        Me.BtnPrn1.Text = "印刷出力"
        Me.BtnPrn1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPrn1.UseVisualStyleBackColor = True
        '
        'PreviewButton
        '
        Me.PreviewButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.PreviewButton.Image = CType(resources.GetObject("BtnPrv1.Image"), System.Drawing.Image)
        Me.PreviewButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PreviewButton.Location = New System.Drawing.Point(296, 248)
        Me.PreviewButton.Name = "BtnPrv1"
        Me.PreviewButton.Padding = New System.Windows.Forms.Padding(2)
        Me.PreviewButton.Size = New System.Drawing.Size(104, 39)
        Me.PreviewButton.TabIndex = 54
        Me.PreviewButton.Text = "プレビュー"
        Me.PreviewButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'PreviewBackLabel
        '
        Me.PreviewBackLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.PreviewBackLabel.Location = New System.Drawing.Point(288, 240)
        Me.PreviewBackLabel.Name = "LblBakV"
        Me.PreviewBackLabel.Size = New System.Drawing.Size(120, 56)
        Me.PreviewBackLabel.TabIndex = 53
        Me.PreviewBackLabel.Visible = False
        '
        'PdfButton
        '
        Me.PdfButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.PdfButton.Image = CType(resources.GetObject("BtnPdf1.Image"), System.Drawing.Image)
        Me.PdfButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PdfButton.Location = New System.Drawing.Point(424, 248)
        Me.PdfButton.Name = "BtnPdf1"
        Me.PdfButton.Padding = New System.Windows.Forms.Padding(2)
        Me.PdfButton.Size = New System.Drawing.Size(104, 39)
        Me.PdfButton.TabIndex = 56
        Me.PdfButton.Text = "PDF出力"
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PdfButton.UseVisualStyleBackColor = True
        '
        'PdfBackLabel
        '
        Me.PdfBackLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.PdfBackLabel.Location = New System.Drawing.Point(416, 240)
        Me.PdfBackLabel.Name = "LblBakD"
        Me.PdfBackLabel.Size = New System.Drawing.Size(120, 56)
        Me.PdfBackLabel.TabIndex = 55
        Me.PdfBackLabel.Visible = False
        '
        'BtnAasI
        '
        Me.BtnAasI.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnAasI.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnAasI.ForeColor = System.Drawing.Color.Black
        Me.BtnAasI.Image = CType(resources.GetObject("BtnAasI.Image"), System.Drawing.Image)
        Me.BtnAasI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAasI.Location = New System.Drawing.Point(216, 320)
        Me.BtnAasI.Name = "BtnAasI"
        Me.BtnAasI.Padding = New System.Windows.Forms.Padding(2)
        Me.BtnAasI.Size = New System.Drawing.Size(136, 32)
        Me.BtnAasI.TabIndex = 63
        Me.BtnAasI.Text = "＜一覧＞プレビュー"
        Me.BtnAasI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnAasI.UseVisualStyleBackColor = True
        '
        'DetailPreviewButton
        '
        Me.DetailPreviewButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.DetailPreviewButton.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DetailPreviewButton.ForeColor = System.Drawing.Color.Black
        Me.DetailPreviewButton.Image = CType(resources.GetObject("BtnAam1.Image"), System.Drawing.Image)
        Me.DetailPreviewButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DetailPreviewButton.Location = New System.Drawing.Point(376, 320)
        Me.DetailPreviewButton.Name = "BtnAam1"
        Me.DetailPreviewButton.Padding = New System.Windows.Forms.Padding(2)
        Me.DetailPreviewButton.Size = New System.Drawing.Size(136, 32)
        Me.DetailPreviewButton.TabIndex = 64
        Me.DetailPreviewButton.Text = "＜明細＞プレビュー"
        Me.DetailPreviewButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DetailPreviewButton.UseVisualStyleBackColor = True
        '
        'InfoLabel
        '
        Me.InfoLabel.BackColor = System.Drawing.Color.PaleTurquoise
        Me.InfoLabel.Location = New System.Drawing.Point(16, 312)
        Me.InfoLabel.Name = "LblIti1"
        Me.InfoLabel.Size = New System.Drawing.Size(520, 48)
        Me.InfoLabel.TabIndex = 60
        '
        'SmartSizeCheck
        '
        Me.SmartSizeCheck.AutoSize = True
        Me.SmartSizeCheck.BackColor = System.Drawing.Color.PaleTurquoise
        Me.SmartSizeCheck.Location = New System.Drawing.Point(40, 320)
        Me.SmartSizeCheck.Name = "ChkSmt1"
        Me.SmartSizeCheck.Size = New System.Drawing.Size(154, 17)
        Me.SmartSizeCheck.TabIndex = 61
        Me.SmartSizeCheck.Text = "サイズをスマート調整する"
        Me.SmartSizeCheck.UseVisualStyleBackColor = False
        '
        'MonoPreviewCheck
        '
        Me.MonoPreviewCheck.AutoSize = True
        Me.MonoPreviewCheck.BackColor = System.Drawing.Color.PaleTurquoise
        Me.MonoPreviewCheck.Location = New System.Drawing.Point(40, 336)
        Me.MonoPreviewCheck.Name = "ChkMno1"
        Me.MonoPreviewCheck.Size = New System.Drawing.Size(148, 17)
        Me.MonoPreviewCheck.TabIndex = 62
        Me.MonoPreviewCheck.Text = "白黒プレビュー表示する"
        Me.MonoPreviewCheck.UseVisualStyleBackColor = False
        '
        'PrintSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnClo1
        Me.ClientSize = New System.Drawing.Size(554, 400)
        Me.Controls.Add(Me.MonoPreviewCheck)
        Me.Controls.Add(Me.SmartSizeCheck)
        Me.Controls.Add(Me.DetailPreviewButton)
        Me.Controls.Add(Me.BtnAasI)
        Me.Controls.Add(Me.PdfButton)
        Me.Controls.Add(Me.PdfBackLabel)
        Me.Controls.Add(Me.PreviewButton)
        Me.Controls.Add(Me.PreviewBackLabel)
        Me.Controls.Add(Me.BtnPrn1)
        Me.Controls.Add(Me.PrintBackLabel)
        Me.Controls.Add(Me.RightSpread)
        Me.Controls.Add(Me.LeftSpread)
        Me.Controls.Add(Me.PnlTop1)
        Me.Controls.Add(Me.StaStr1)
        Me.Controls.Add(Me.InfoLabel)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "pra1"
        Me.ShowInTaskbar = False
        Me.StaStr1.ResumeLayout(False)
        Me.StaStr1.PerformLayout()
        Me.PnlTop1.ResumeLayout(False)
        Me.PnlTop1.PerformLayout()
        CType(Me.LeftSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XssPra1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XssPra2_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StaStr1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents LeftSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents XssPra1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents RightSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents XssPra2_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents PrintBackLabel As System.Windows.Forms.Label
    Friend WithEvents BtnPrn1 As System.Windows.Forms.Button
    Friend WithEvents PreviewButton As System.Windows.Forms.Button
    Friend WithEvents PreviewBackLabel As System.Windows.Forms.Label
    Friend WithEvents PdfButton As System.Windows.Forms.Button
    Friend WithEvents PdfBackLabel As System.Windows.Forms.Label
    Friend WithEvents BtnAasI As Button
    Friend WithEvents DetailPreviewButton As Button
    Friend WithEvents InfoLabel As Label
    Friend WithEvents SmartSizeCheck As CheckBox
    Friend WithEvents MonoPreviewCheck As CheckBox
    Friend WithEvents PageSelectCheck As CheckBox
    Friend WithEvents BtnEle1 As Button
    Friend WithEvents ElectronicLabel As Label
End Class
