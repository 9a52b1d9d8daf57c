<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LaunchForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LaunchForm))
        Dim EnhancedFocusIndicatorRenderer1 As FarPoint.Win.Spread.EnhancedFocusIndicatorRenderer = New FarPoint.Win.Spread.EnhancedFocusIndicatorRenderer()
        Dim EnhancedScrollBarRenderer1 As FarPoint.Win.Spread.EnhancedScrollBarRenderer = New FarPoint.Win.Spread.EnhancedScrollBarRenderer()
        Dim EnhancedScrollBarRenderer2 As FarPoint.Win.Spread.EnhancedScrollBarRenderer = New FarPoint.Win.Spread.EnhancedScrollBarRenderer()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim ButtonCellType1 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Dim ButtonCellType2 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Dim ButtonCellType3 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Me.StaStr1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LaunchTimer = New System.Windows.Forms.Timer(Me.components)
        Me.GrpDev1 = New System.Windows.Forms.GroupBox()
        Me.BtnDev1 = New System.Windows.Forms.Button()
        Me.BtnCldS = New System.Windows.Forms.Button()
        Me.BtnSttL = New System.Windows.Forms.Button()
        Me.BtnCldE = New System.Windows.Forms.Button()
        Me.LblTtl1 = New System.Windows.Forms.Label()
        Me.BtnUpd1 = New System.Windows.Forms.Button()
        Me.TxtInf1 = New System.Windows.Forms.TextBox()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.CopyrightPicture = New System.Windows.Forms.PictureBox()
        Me.BtnSec1 = New System.Windows.Forms.Button()
        Me.LblSec1 = New System.Windows.Forms.Label()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BtnSitW = New System.Windows.Forms.Button()
        Me.BtnSitM = New System.Windows.Forms.Button()
        Me.BtnEnd1 = New System.Windows.Forms.Button()
        Me.PicTtl1 = New System.Windows.Forms.PictureBox()
        Me.MainTabs = New C1.Win.C1Command.C1DockingTab()
        Me.C1DockingTabPage1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.SpeedGroup = New System.Windows.Forms.GroupBox()
        Me.BtnSpd1 = New System.Windows.Forms.Button()
        Me.SpeedLabel = New System.Windows.Forms.Label()
        Me.GrpBuy1 = New System.Windows.Forms.GroupBox()
        Me.BtnPayS = New System.Windows.Forms.Button()
        Me.BtnPayE = New System.Windows.Forms.Button()
        Me.SkyStorageLabel = New System.Windows.Forms.Label()
        Me.EvrStorageLabel = New System.Windows.Forms.Label()
        Me.PaidSkyPicture = New System.Windows.Forms.PictureBox()
        Me.PaidEvrPicture = New System.Windows.Forms.PictureBox()
        Me.TxtBuyS = New System.Windows.Forms.TextBox()
        Me.LblBuyS = New System.Windows.Forms.Label()
        Me.BtnBuy1 = New System.Windows.Forms.Button()
        Me.TxtBuyE = New System.Windows.Forms.TextBox()
        Me.LblBuyE = New System.Windows.Forms.Label()
        Me.LblBuy1 = New System.Windows.Forms.Label()
        Me.FreeEditionGroup = New System.Windows.Forms.GroupBox()
        Me.BtnSpc1 = New System.Windows.Forms.Button()
        Me.EditionNoteLabel = New System.Windows.Forms.Label()
        Me.EvrLiteButton = New System.Windows.Forms.Button()
        Me.EvrLiteLabel = New System.Windows.Forms.Label()
        Me.EvrHyperButton = New System.Windows.Forms.Button()
        Me.EvrHyperLabel = New System.Windows.Forms.Label()
        Me.FreePicture = New System.Windows.Forms.PictureBox()
        Me.FreeNoticeLabel = New System.Windows.Forms.Label()
        Me.C1DockingTabPage2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.BackupGroup = New System.Windows.Forms.GroupBox()
        Me.BackupNoticeLabel = New System.Windows.Forms.Label()
        Me.LastBackupLabel = New System.Windows.Forms.Label()
        Me.GrpApp1 = New System.Windows.Forms.GroupBox()
        Me.ExtendLicenseButton = New System.Windows.Forms.Button()
        Me.LblApp1 = New System.Windows.Forms.Label()
        Me.CloudConnectGroup = New System.Windows.Forms.GroupBox()
        Me.RememberPasswordCheck = New System.Windows.Forms.CheckBox()
        Me.SkyIconPicture = New System.Windows.Forms.PictureBox()
        Me.BtnOfl1 = New System.Windows.Forms.Button()
        Me.EvrIconPicture = New System.Windows.Forms.PictureBox()
        Me.BtnAtt1 = New System.Windows.Forms.Button()
        Me.CustomerNoBox = New System.Windows.Forms.TextBox()
        Me.CustomerNoLabel = New System.Windows.Forms.Label()
        Me.ConnectHighlightLabel = New System.Windows.Forms.Label()
        Me.CloudFrameLabel = New System.Windows.Forms.Label()
        Me.LblPayS = New System.Windows.Forms.Label()
        Me.LblPayE = New System.Windows.Forms.Label()
        Me.C1DockingTabPage3 = New C1.Win.C1Command.C1DockingTabPage()
        Me.HiddenPanel = New System.Windows.Forms.Panel()
        Me.LicenseSpread = New FarPoint.Win.Spread.FpSpread()
        Me.XssSkv1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.RunGroup = New System.Windows.Forms.GroupBox()
        Me.SharedMessageTitleLabel = New System.Windows.Forms.Label()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.SkyRunPicture = New System.Windows.Forms.PictureBox()
        Me.EvrRunPicture = New System.Windows.Forms.PictureBox()
        Me.RunModeLabel = New System.Windows.Forms.Label()
        Me.BtnStt2 = New System.Windows.Forms.Button()
        Me.BtnStt1 = New System.Windows.Forms.Button()
        Me.RunHighlightLabel = New System.Windows.Forms.Label()
        Me.RunFrameLabel = New System.Windows.Forms.Label()
        Me.UsageGroup = New System.Windows.Forms.GroupBox()
        Me.BtnAdm1 = New System.Windows.Forms.Button()
        Me.UsageHintLabel = New System.Windows.Forms.Label()
        Me.TxtAdm1 = New System.Windows.Forms.TextBox()
        Me.MyPcLabel = New System.Windows.Forms.Label()
        Me.UsageNoticeLabel = New System.Windows.Forms.Label()
        Me.BtnFol1 = New System.Windows.Forms.Button()
        Me.MaintenanceLabel = New System.Windows.Forms.Label()
        Me.MaintenanceTimer = New System.Windows.Forms.Timer(Me.components)
        Me.BtnQue1 = New System.Windows.Forms.Button()
        Me.StaStr1.SuspendLayout()
        Me.GrpDev1.SuspendLayout()
        CType(Me.CopyrightPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicTtl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabs.SuspendLayout()
        Me.C1DockingTabPage1.SuspendLayout()
        Me.SpeedGroup.SuspendLayout()
        Me.GrpBuy1.SuspendLayout()
        CType(Me.PaidSkyPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaidEvrPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FreeEditionGroup.SuspendLayout()
        CType(Me.FreePicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage2.SuspendLayout()
        Me.BackupGroup.SuspendLayout()
        Me.GrpApp1.SuspendLayout()
        Me.CloudConnectGroup.SuspendLayout()
        CType(Me.SkyIconPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EvrIconPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage3.SuspendLayout()
        Me.HiddenPanel.SuspendLayout()
        CType(Me.LicenseSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XssSkv1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RunGroup.SuspendLayout()
        CType(Me.SkyRunPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EvrRunPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsageGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'StaStr1
        '
        Me.StaStr1.BackColor = System.Drawing.Color.Navy
        Me.StaStr1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StaStr1.Location = New System.Drawing.Point(0, 823)
        Me.StaStr1.Name = "StaStr1"
        Me.StaStr1.Size = New System.Drawing.Size(954, 25)
        Me.StaStr1.SizingGrip = False
        Me.StaStr1.TabIndex = 129
        '
        'StatusLabel
        '
        Me.StatusLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Name = "StaLbl1"
        Me.StatusLabel.Size = New System.Drawing.Size(22, 20)
        Me.StatusLabel.Text = "　"
        '
        'LaunchTimer
        '
        '
        'GrpDev1
        '
        Me.GrpDev1.Controls.Add(Me.BtnDev1)
        Me.GrpDev1.Controls.Add(Me.BtnCldS)
        Me.GrpDev1.Controls.Add(Me.BtnSttL)
        Me.GrpDev1.Controls.Add(Me.BtnCldE)
        Me.GrpDev1.ForeColor = System.Drawing.Color.DarkViolet
        Me.GrpDev1.Location = New System.Drawing.Point(14, 603)
        Me.GrpDev1.Name = "GrpDev1"
        Me.GrpDev1.Size = New System.Drawing.Size(251, 44)
        Me.GrpDev1.TabIndex = 100
        Me.GrpDev1.TabStop = False
        Me.GrpDev1.Text = "Dev"
        Me.GrpDev1.Visible = False
        '
        'BtnDev1
        '
        Me.BtnDev1.Location = New System.Drawing.Point(226, 13)
        Me.BtnDev1.Name = "BtnDev1"
        Me.BtnDev1.Size = New System.Drawing.Size(19, 25)
        Me.BtnDev1.TabIndex = 104
        Me.BtnDev1.Text = "X"
        Me.BtnDev1.UseVisualStyleBackColor = True
        '
        'BtnCldS
        '
        Me.BtnCldS.BackColor = System.Drawing.SystemColors.Control
        Me.BtnCldS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCldS.ForeColor = System.Drawing.Color.DarkViolet
        Me.BtnCldS.Location = New System.Drawing.Point(150, 14)
        Me.BtnCldS.Name = "BtnCldS"
        Me.BtnCldS.Size = New System.Drawing.Size(70, 26)
        Me.BtnCldS.TabIndex = 103
        Me.BtnCldS.Text = "CldSky"
        Me.BtnCldS.UseVisualStyleBackColor = False
        '
        'BtnSttL
        '
        Me.BtnSttL.BackColor = System.Drawing.SystemColors.Control
        Me.BtnSttL.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSttL.ForeColor = System.Drawing.Color.DarkViolet
        Me.BtnSttL.Location = New System.Drawing.Point(74, 14)
        Me.BtnSttL.Name = "BtnSttL"
        Me.BtnSttL.Size = New System.Drawing.Size(70, 26)
        Me.BtnSttL.TabIndex = 102
        Me.BtnSttL.Text = "LclStt"
        Me.BtnSttL.UseVisualStyleBackColor = False
        '
        'BtnCldE
        '
        Me.BtnCldE.BackColor = System.Drawing.SystemColors.Control
        Me.BtnCldE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCldE.ForeColor = System.Drawing.Color.DarkViolet
        Me.BtnCldE.Location = New System.Drawing.Point(6, 14)
        Me.BtnCldE.Name = "BtnCldE"
        Me.BtnCldE.Size = New System.Drawing.Size(70, 26)
        Me.BtnCldE.TabIndex = 101
        Me.BtnCldE.Text = "CldEvr"
        Me.BtnCldE.UseVisualStyleBackColor = False
        '
        'LblTtl1
        '
        Me.LblTtl1.BackColor = System.Drawing.Color.DodgerBlue
        Me.LblTtl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblTtl1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTtl1.ForeColor = System.Drawing.Color.GhostWhite
        Me.LblTtl1.Location = New System.Drawing.Point(277, 9)
        Me.LblTtl1.Name = "LblTtl1"
        Me.LblTtl1.Size = New System.Drawing.Size(442, 19)
        Me.LblTtl1.TabIndex = 301
        Me.LblTtl1.Text = "☆バックアップ強化で安心の、見積書／請求書作成ソフト☆"
        Me.LblTtl1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnUpd1
        '
        Me.BtnUpd1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUpd1.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.BtnUpd1.Image = CType(resources.GetObject("BtnUpd1.Image"), System.Drawing.Image)
        Me.BtnUpd1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnUpd1.Location = New System.Drawing.Point(728, 31)
        Me.BtnUpd1.Name = "BtnUpd1"
        Me.BtnUpd1.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.BtnUpd1.Size = New System.Drawing.Size(112, 21)
        Me.BtnUpd1.TabIndex = 311
        Me.BtnUpd1.Text = "ソフト強制更新"
        Me.BtnUpd1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnUpd1.UseVisualStyleBackColor = True
        '
        'TxtInf1
        '
        Me.TxtInf1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtInf1.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TxtInf1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtInf1.ForeColor = System.Drawing.Color.White
        Me.TxtInf1.Location = New System.Drawing.Point(13, 675)
        Me.TxtInf1.Multiline = True
        Me.TxtInf1.Name = "TxtInf1"
        Me.TxtInf1.ReadOnly = True
        Me.TxtInf1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtInf1.Size = New System.Drawing.Size(929, 136)
        Me.TxtInf1.TabIndex = 108
        Me.TxtInf1.TabStop = False
        '
        'InfoLabel
        '
        Me.InfoLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.InfoLabel.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel.Location = New System.Drawing.Point(9, 648)
        Me.InfoLabel.Name = "LblInf1"
        Me.InfoLabel.Size = New System.Drawing.Size(171, 24)
        Me.InfoLabel.TabIndex = 106
        Me.InfoLabel.Text = "『見積番８』最新情報："
        Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'CopyrightPicture
        '
        Me.CopyrightPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CopyrightPicture.Image = CType(resources.GetObject("PicCop1.Image"), System.Drawing.Image)
        Me.CopyrightPicture.Location = New System.Drawing.Point(861, 629)
        Me.CopyrightPicture.Name = "PicCop1"
        Me.CopyrightPicture.Size = New System.Drawing.Size(80, 40)
        Me.CopyrightPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.CopyrightPicture.TabIndex = 213
        Me.CopyrightPicture.TabStop = False
        '
        'BtnSec1
        '
        Me.BtnSec1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSec1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSec1.Image = CType(resources.GetObject("BtnSec1.Image"), System.Drawing.Image)
        Me.BtnSec1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSec1.Location = New System.Drawing.Point(373, 624)
        Me.BtnSec1.Name = "BtnSec1"
        Me.BtnSec1.Size = New System.Drawing.Size(238, 40)
        Me.BtnSec1.TabIndex = 111
        Me.BtnSec1.Text = "セキュリティ対策は こちら(&Q)"
        Me.BtnSec1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSec1.UseVisualStyleBackColor = True
        '
        'LblSec1
        '
        Me.LblSec1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblSec1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblSec1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblSec1.ForeColor = System.Drawing.Color.Honeydew
        Me.LblSec1.Location = New System.Drawing.Point(365, 619)
        Me.LblSec1.Name = "LblSec1"
        Me.LblSec1.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.LblSec1.Size = New System.Drawing.Size(474, 50)
        Me.LblSec1.TabIndex = 110
        Me.LblSec1.Text = "『見積番８』ご使用前に、必ず　" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "こちらの設定をお願いいたします。"
        Me.LblSec1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.AutoSize = True
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(902, 4)
        Me.HelpButton.Name = "BtnHlp1"
        Me.HelpButton.Size = New System.Drawing.Size(40, 38)
        Me.HelpButton.TabIndex = 321
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BtnSitW
        '
        Me.BtnSitW.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSitW.Image = CType(resources.GetObject("BtnSitW.Image"), System.Drawing.Image)
        Me.BtnSitW.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSitW.Location = New System.Drawing.Point(582, 31)
        Me.BtnSitW.Name = "BtnSitW"
        Me.BtnSitW.Size = New System.Drawing.Size(137, 40)
        Me.BtnSitW.TabIndex = 304
        Me.BtnSitW.Text = "弊社サイト表示"
        Me.BtnSitW.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSitW.UseVisualStyleBackColor = True
        '
        'BtnSitM
        '
        Me.BtnSitM.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSitM.ForeColor = System.Drawing.Color.Black
        Me.BtnSitM.Image = CType(resources.GetObject("BtnSitM.Image"), System.Drawing.Image)
        Me.BtnSitM.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSitM.Location = New System.Drawing.Point(430, 31)
        Me.BtnSitM.Name = "BtnSitM"
        Me.BtnSitM.Size = New System.Drawing.Size(149, 40)
        Me.BtnSitM.TabIndex = 303
        Me.BtnSitM.Text = "『見積番』サイト"
        Me.BtnSitM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSitM.UseVisualStyleBackColor = True
        '
        'BtnEnd1
        '
        Me.BtnEnd1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnEnd1.ForeColor = System.Drawing.Color.Black
        Me.BtnEnd1.Image = CType(resources.GetObject("BtnEnd1.Image"), System.Drawing.Image)
        Me.BtnEnd1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEnd1.Location = New System.Drawing.Point(277, 31)
        Me.BtnEnd1.Name = "BtnEnd1"
        Me.BtnEnd1.Size = New System.Drawing.Size(147, 40)
        Me.BtnEnd1.TabIndex = 302
        Me.BtnEnd1.Text = "『見積番』終了"
        Me.BtnEnd1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEnd1.UseVisualStyleBackColor = True
        '
        'PicTtl1
        '
        Me.PicTtl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicTtl1.Image = CType(resources.GetObject("PicTtl1.Image"), System.Drawing.Image)
        Me.PicTtl1.Location = New System.Drawing.Point(40, 9)
        Me.PicTtl1.Name = "PicTtl1"
        Me.PicTtl1.Size = New System.Drawing.Size(202, 62)
        Me.PicTtl1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicTtl1.TabIndex = 212
        Me.PicTtl1.TabStop = False
        '
        'MainTabs
        '
        Me.MainTabs.Alignment = System.Windows.Forms.TabAlignment.Right
        Me.MainTabs.Controls.Add(Me.C1DockingTabPage1)
        Me.MainTabs.Controls.Add(Me.C1DockingTabPage2)
        Me.MainTabs.Controls.Add(Me.C1DockingTabPage3)
        Me.MainTabs.Location = New System.Drawing.Point(13, 83)
        Me.MainTabs.Name = "TbxFst1"
        Me.MainTabs.SelectedIndex = 2
        Me.MainTabs.Size = New System.Drawing.Size(935, 518)
        Me.MainTabs.TabIndex = 0
        Me.MainTabs.TabsSpacing = 5
        Me.MainTabs.TabStyle = CType(6, C1.Win.C1Command.TabStyleEnum)
        Me.MainTabs.VisualStyle = CType(7, C1.Win.C1Command.VisualStyle)
        Me.MainTabs.VisualStyleBase = CType(7, C1.Win.C1Command.VisualStyle)
        '
        'C1DockingTabPage1
        '
        Me.C1DockingTabPage1.BackColor = System.Drawing.Color.Linen
        Me.C1DockingTabPage1.Controls.Add(Me.SpeedGroup)
        Me.C1DockingTabPage1.Controls.Add(Me.GrpBuy1)
        Me.C1DockingTabPage1.Controls.Add(Me.FreeEditionGroup)
        Me.C1DockingTabPage1.Controls.Add(Me.FreePicture)
        Me.C1DockingTabPage1.Controls.Add(Me.FreeNoticeLabel)
        Me.C1DockingTabPage1.Location = New System.Drawing.Point(1, 1)
        Me.C1DockingTabPage1.Name = "C1DockingTabPage1"
        Me.C1DockingTabPage1.Size = New System.Drawing.Size(909, 516)
        Me.C1DockingTabPage1.TabIndex = 0
        Me.C1DockingTabPage1.TabStop = False
        Me.C1DockingTabPage1.Text = "fre"
        '
        'SpeedGroup
        '
        Me.SpeedGroup.BackColor = System.Drawing.Color.AliceBlue
        Me.SpeedGroup.Controls.Add(Me.BtnSpd1)
        Me.SpeedGroup.Controls.Add(Me.SpeedLabel)
        Me.SpeedGroup.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SpeedGroup.Location = New System.Drawing.Point(17, 219)
        Me.SpeedGroup.Name = "GrpSpd1"
        Me.SpeedGroup.Size = New System.Drawing.Size(856, 96)
        Me.SpeedGroup.TabIndex = 31
        Me.SpeedGroup.TabStop = False
        Me.SpeedGroup.Text = "通信速度"
        '
        'BtnSpd1
        '
        Me.BtnSpd1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSpd1.ForeColor = System.Drawing.Color.Black
        Me.BtnSpd1.Image = CType(resources.GetObject("BtnSpd1.Image"), System.Drawing.Image)
        Me.BtnSpd1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSpd1.Location = New System.Drawing.Point(671, 34)
        Me.BtnSpd1.Name = "BtnSpd1"
        Me.BtnSpd1.Size = New System.Drawing.Size(144, 40)
        Me.BtnSpd1.TabIndex = 33
        Me.BtnSpd1.Text = "通信速度確認(&P)"
        Me.BtnSpd1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSpd1.UseVisualStyleBackColor = True
        '
        'SpeedLabel
        '
        Me.SpeedLabel.BackColor = System.Drawing.Color.Transparent
        Me.SpeedLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpeedLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SpeedLabel.Location = New System.Drawing.Point(22, 23)
        Me.SpeedLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.SpeedLabel.Name = "LblSpd1"
        Me.SpeedLabel.Padding = New System.Windows.Forms.Padding(4)
        Me.SpeedLabel.Size = New System.Drawing.Size(610, 62)
        Me.SpeedLabel.TabIndex = 32
        Me.SpeedLabel.Text = "スカイ製品は 通信環境が重要な要素となりますので、事前に「通信速度確認」でご確認ください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（通信環境が快適でない場合は、エバー製品をご検討くださいませ）" & _
    ""
        Me.SpeedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GrpBuy1
        '
        Me.GrpBuy1.BackColor = System.Drawing.Color.Beige
        Me.GrpBuy1.Controls.Add(Me.BtnPayS)
        Me.GrpBuy1.Controls.Add(Me.BtnPayE)
        Me.GrpBuy1.Controls.Add(Me.SkyStorageLabel)
        Me.GrpBuy1.Controls.Add(Me.EvrStorageLabel)
        Me.GrpBuy1.Controls.Add(Me.PaidSkyPicture)
        Me.GrpBuy1.Controls.Add(Me.PaidEvrPicture)
        Me.GrpBuy1.Controls.Add(Me.TxtBuyS)
        Me.GrpBuy1.Controls.Add(Me.LblBuyS)
        Me.GrpBuy1.Controls.Add(Me.BtnBuy1)
        Me.GrpBuy1.Controls.Add(Me.TxtBuyE)
        Me.GrpBuy1.Controls.Add(Me.LblBuyE)
        Me.GrpBuy1.Controls.Add(Me.LblBuy1)
        Me.GrpBuy1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GrpBuy1.Location = New System.Drawing.Point(17, 330)
        Me.GrpBuy1.Name = "GrpBuy1"
        Me.GrpBuy1.Size = New System.Drawing.Size(856, 174)
        Me.GrpBuy1.TabIndex = 41
        Me.GrpBuy1.TabStop = False
        Me.GrpBuy1.Text = "有料版切替"
        '
        'BtnPayS
        '
        Me.BtnPayS.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnPayS.ForeColor = System.Drawing.Color.Black
        Me.BtnPayS.Image = CType(resources.GetObject("BtnPayS.Image"), System.Drawing.Image)
        Me.BtnPayS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPayS.Location = New System.Drawing.Point(711, 96)
        Me.BtnPayS.Name = "BtnPayS"
        Me.BtnPayS.Size = New System.Drawing.Size(125, 40)
        Me.BtnPayS.TabIndex = 51
        Me.BtnPayS.Text = "有料版変更"
        Me.BtnPayS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPayS.UseVisualStyleBackColor = True
        '
        'BtnPayE
        '
        Me.BtnPayE.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnPayE.ForeColor = System.Drawing.Color.Black
        Me.BtnPayE.Image = CType(resources.GetObject("BtnPayE.Image"), System.Drawing.Image)
        Me.BtnPayE.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPayE.Location = New System.Drawing.Point(711, 26)
        Me.BtnPayE.Name = "BtnPayE"
        Me.BtnPayE.Size = New System.Drawing.Size(125, 40)
        Me.BtnPayE.TabIndex = 47
        Me.BtnPayE.Text = "有料版変更"
        Me.BtnPayE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPayE.UseVisualStyleBackColor = True
        '
        'SkyStorageLabel
        '
        Me.SkyStorageLabel.AutoSize = True
        Me.SkyStorageLabel.BackColor = System.Drawing.Color.Azure
        Me.SkyStorageLabel.Location = New System.Drawing.Point(347, 139)
        Me.SkyStorageLabel.Name = "LblDspS"
        Me.SkyStorageLabel.Size = New System.Drawing.Size(425, 20)
        Me.SkyStorageLabel.TabIndex = 50
        Me.SkyStorageLabel.Text = "スカイ製品は、弊社サーバーにデータ保存し、どこからでもデータ共有"
        '
        'EvrStorageLabel
        '
        Me.EvrStorageLabel.AutoSize = True
        Me.EvrStorageLabel.BackColor = System.Drawing.Color.Honeydew
        Me.EvrStorageLabel.Location = New System.Drawing.Point(347, 68)
        Me.EvrStorageLabel.Name = "LblDspE"
        Me.EvrStorageLabel.Size = New System.Drawing.Size(256, 20)
        Me.EvrStorageLabel.TabIndex = 46
        Me.EvrStorageLabel.Text = "エバー製品は、ローカル環境にデータ保存"
        '
        'PaidSkyPicture
        '
        Me.PaidSkyPicture.Image = CType(resources.GetObject("PicFreS.Image"), System.Drawing.Image)
        Me.PaidSkyPicture.Location = New System.Drawing.Point(309, 98)
        Me.PaidSkyPicture.Name = "PicFreS"
        Me.PaidSkyPicture.Size = New System.Drawing.Size(32, 32)
        Me.PaidSkyPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PaidSkyPicture.TabIndex = 118
        Me.PaidSkyPicture.TabStop = False
        Me.PaidSkyPicture.Visible = False
        '
        'PaidEvrPicture
        '
        Me.PaidEvrPicture.Image = CType(resources.GetObject("PicFreE.Image"), System.Drawing.Image)
        Me.PaidEvrPicture.Location = New System.Drawing.Point(307, 28)
        Me.PaidEvrPicture.Name = "PicFreE"
        Me.PaidEvrPicture.Size = New System.Drawing.Size(32, 32)
        Me.PaidEvrPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PaidEvrPicture.TabIndex = 117
        Me.PaidEvrPicture.TabStop = False
        Me.PaidEvrPicture.Visible = False
        '
        'TxtBuyS
        '
        Me.TxtBuyS.BackColor = System.Drawing.Color.LemonChiffon
        Me.TxtBuyS.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtBuyS.Location = New System.Drawing.Point(515, 103)
        Me.TxtBuyS.Name = "TxtBuyS"
        Me.TxtBuyS.Size = New System.Drawing.Size(196, 27)
        Me.TxtBuyS.TabIndex = 49
        '
        'LblBuyS
        '
        Me.LblBuyS.BackColor = System.Drawing.Color.Teal
        Me.LblBuyS.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblBuyS.ForeColor = System.Drawing.Color.White
        Me.LblBuyS.Location = New System.Drawing.Point(347, 103)
        Me.LblBuyS.Name = "LblBuyS"
        Me.LblBuyS.Size = New System.Drawing.Size(168, 27)
        Me.LblBuyS.TabIndex = 48
        Me.LblBuyS.Text = "スカイ製品お客様番号"
        Me.LblBuyS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnBuy1
        '
        Me.BtnBuy1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnBuy1.ForeColor = System.Drawing.Color.Black
        Me.BtnBuy1.Image = CType(resources.GetObject("BtnBuy1.Image"), System.Drawing.Image)
        Me.BtnBuy1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnBuy1.Location = New System.Drawing.Point(151, 112)
        Me.BtnBuy1.Name = "BtnBuy1"
        Me.BtnBuy1.Size = New System.Drawing.Size(121, 40)
        Me.BtnBuy1.TabIndex = 43
        Me.BtnBuy1.Text = "有料版購入"
        Me.BtnBuy1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnBuy1.UseVisualStyleBackColor = True
        '
        'TxtBuyE
        '
        Me.TxtBuyE.BackColor = System.Drawing.Color.LemonChiffon
        Me.TxtBuyE.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtBuyE.Location = New System.Drawing.Point(513, 33)
        Me.TxtBuyE.Name = "TxtBuyE"
        Me.TxtBuyE.Size = New System.Drawing.Size(196, 27)
        Me.TxtBuyE.TabIndex = 45
        '
        'LblBuyE
        '
        Me.LblBuyE.BackColor = System.Drawing.Color.Teal
        Me.LblBuyE.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblBuyE.ForeColor = System.Drawing.Color.White
        Me.LblBuyE.Location = New System.Drawing.Point(345, 33)
        Me.LblBuyE.Name = "LblBuyE"
        Me.LblBuyE.Size = New System.Drawing.Size(168, 27)
        Me.LblBuyE.TabIndex = 44
        Me.LblBuyE.Text = "エバー製品お客様番号"
        Me.LblBuyE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblBuy1
        '
        Me.LblBuy1.BackColor = System.Drawing.Color.Transparent
        Me.LblBuy1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblBuy1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblBuy1.Location = New System.Drawing.Point(22, 26)
        Me.LblBuy1.Margin = New System.Windows.Forms.Padding(0)
        Me.LblBuy1.Name = "LblBuy1"
        Me.LblBuy1.Padding = New System.Windows.Forms.Padding(4)
        Me.LblBuy1.Size = New System.Drawing.Size(262, 134)
        Me.LblBuy1.TabIndex = 42
        Me.LblBuy1.Text = "有料版購入後 弊社から提示いたします" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "お客様番号を、エバー製品お客様番号か" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "スカイ製品お客様番号の" & _
    "いずれかで入力" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "し、［有料版変更］してください。"
        '
        'FreeEditionGroup
        '
        Me.FreeEditionGroup.BackColor = System.Drawing.Color.Wheat
        Me.FreeEditionGroup.Controls.Add(Me.BtnSpc1)
        Me.FreeEditionGroup.Controls.Add(Me.EditionNoteLabel)
        Me.FreeEditionGroup.Controls.Add(Me.EvrLiteButton)
        Me.FreeEditionGroup.Controls.Add(Me.EvrLiteLabel)
        Me.FreeEditionGroup.Controls.Add(Me.EvrHyperButton)
        Me.FreeEditionGroup.Controls.Add(Me.EvrHyperLabel)
        Me.FreeEditionGroup.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FreeEditionGroup.Location = New System.Drawing.Point(17, 56)
        Me.FreeEditionGroup.Name = "GrpFre1"
        Me.FreeEditionGroup.Size = New System.Drawing.Size(856, 145)
        Me.FreeEditionGroup.TabIndex = 21
        Me.FreeEditionGroup.TabStop = False
        Me.FreeEditionGroup.Text = "無料版稼働"
        '
        'BtnSpc1
        '
        Me.BtnSpc1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSpc1.Image = CType(resources.GetObject("BtnSpc1.Image"), System.Drawing.Image)
        Me.BtnSpc1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSpc1.Location = New System.Drawing.Point(651, 75)
        Me.BtnSpc1.Name = "BtnSpc1"
        Me.BtnSpc1.Size = New System.Drawing.Size(172, 40)
        Me.BtnSpc1.TabIndex = 27
        Me.BtnSpc1.Text = "スペックページ表示"
        Me.BtnSpc1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSpc1.UseVisualStyleBackColor = True
        '
        'EditionNoteLabel
        '
        Me.EditionNoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.EditionNoteLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EditionNoteLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EditionNoteLabel.Location = New System.Drawing.Point(559, 23)
        Me.EditionNoteLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.EditionNoteLabel.Name = "LblSpc1"
        Me.EditionNoteLabel.Padding = New System.Windows.Forms.Padding(4)
        Me.EditionNoteLabel.Size = New System.Drawing.Size(279, 110)
        Me.EditionNoteLabel.TabIndex = 26
        Me.EditionNoteLabel.Text = "エディションの違いは、弊社サイトで確認" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ""
        Me.EditionNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EvrLiteButton
        '
        Me.EvrLiteButton.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EvrLiteButton.ForeColor = System.Drawing.Color.Black
        Me.EvrLiteButton.Image = CType(resources.GetObject("BtnEvrL.Image"), System.Drawing.Image)
        Me.EvrLiteButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EvrLiteButton.Location = New System.Drawing.Point(26, 88)
        Me.EvrLiteButton.Name = "BtnEvrL"
        Me.EvrLiteButton.Size = New System.Drawing.Size(215, 40)
        Me.EvrLiteButton.TabIndex = 25
        Me.EvrLiteButton.Text = "『見積番エバーライト』稼働"
        Me.EvrLiteButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EvrLiteButton.UseVisualStyleBackColor = True
        '
        'EvrLiteLabel
        '
        Me.EvrLiteLabel.BackColor = System.Drawing.Color.Transparent
        Me.EvrLiteLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EvrLiteLabel.Location = New System.Drawing.Point(22, 84)
        Me.EvrLiteLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.EvrLiteLabel.Name = "LblEvrL"
        Me.EvrLiteLabel.Padding = New System.Windows.Forms.Padding(4)
        Me.EvrLiteLabel.Size = New System.Drawing.Size(522, 49)
        Me.EvrLiteLabel.TabIndex = 24
        Me.EvrLiteLabel.Text = "ライトエディション： シンプル・最小限機能"
        Me.EvrLiteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EvrHyperButton
        '
        Me.EvrHyperButton.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EvrHyperButton.ForeColor = System.Drawing.Color.Black
        Me.EvrHyperButton.Image = CType(resources.GetObject("BtnEvrH.Image"), System.Drawing.Image)
        Me.EvrHyperButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EvrHyperButton.Location = New System.Drawing.Point(26, 28)
        Me.EvrHyperButton.Name = "BtnEvrH"
        Me.EvrHyperButton.Size = New System.Drawing.Size(215, 40)
        Me.EvrHyperButton.TabIndex = 23
        Me.EvrHyperButton.Text = "『見積番エバーハイパ』稼働"
        Me.EvrHyperButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EvrHyperButton.UseVisualStyleBackColor = True
        '
        'EvrHyperLabel
        '
        Me.EvrHyperLabel.BackColor = System.Drawing.Color.Transparent
        Me.EvrHyperLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EvrHyperLabel.Location = New System.Drawing.Point(22, 23)
        Me.EvrHyperLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.EvrHyperLabel.Name = "LblEvrH"
        Me.EvrHyperLabel.Padding = New System.Windows.Forms.Padding(4)
        Me.EvrHyperLabel.Size = New System.Drawing.Size(522, 49)
        Me.EvrHyperLabel.TabIndex = 22
        Me.EvrHyperLabel.Text = "ハイパエディション： ハイスペック・高機能"
        Me.EvrHyperLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FreePicture
        '
        Me.FreePicture.Image = CType(resources.GetObject("PicFre1.Image"), System.Drawing.Image)
        Me.FreePicture.Location = New System.Drawing.Point(26, 14)
        Me.FreePicture.Name = "PicFre1"
        Me.FreePicture.Size = New System.Drawing.Size(60, 24)
        Me.FreePicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.FreePicture.TabIndex = 86
        Me.FreePicture.TabStop = False
        Me.FreePicture.Visible = False
        '
        'FreeNoticeLabel
        '
        Me.FreeNoticeLabel.BackColor = System.Drawing.Color.Transparent
        Me.FreeNoticeLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FreeNoticeLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FreeNoticeLabel.Location = New System.Drawing.Point(17, 9)
        Me.FreeNoticeLabel.Name = "LblFri1"
        Me.FreeNoticeLabel.Size = New System.Drawing.Size(856, 34)
        Me.FreeNoticeLabel.TabIndex = 11
        Me.FreeNoticeLabel.Text = "無料版（エバー製品）は、1グループだけで スペック等の制約がありますが、有料版に近い機能をご利用いただけます。　　　"
        Me.FreeNoticeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'C1DockingTabPage2
        '
        Me.C1DockingTabPage2.BackColor = System.Drawing.Color.AliceBlue
        Me.C1DockingTabPage2.Controls.Add(Me.BackupGroup)
        Me.C1DockingTabPage2.Controls.Add(Me.GrpApp1)
        Me.C1DockingTabPage2.Controls.Add(Me.CloudConnectGroup)
        Me.C1DockingTabPage2.Controls.Add(Me.LblPayS)
        Me.C1DockingTabPage2.Controls.Add(Me.LblPayE)
        Me.C1DockingTabPage2.Location = New System.Drawing.Point(1, 1)
        Me.C1DockingTabPage2.Name = "C1DockingTabPage2"
        Me.C1DockingTabPage2.Size = New System.Drawing.Size(909, 516)
        Me.C1DockingTabPage2.TabIndex = 1
        Me.C1DockingTabPage2.TabStop = False
        Me.C1DockingTabPage2.Text = "pay"
        '
        'BackupGroup
        '
        Me.BackupGroup.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BackupGroup.Controls.Add(Me.BackupNoticeLabel)
        Me.BackupGroup.Controls.Add(Me.LastBackupLabel)
        Me.BackupGroup.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BackupGroup.Location = New System.Drawing.Point(16, 403)
        Me.BackupGroup.Name = "GrpBak1"
        Me.BackupGroup.Size = New System.Drawing.Size(856, 82)
        Me.BackupGroup.TabIndex = 55
        Me.BackupGroup.TabStop = False
        Me.BackupGroup.Text = "クラウドバックアップ（弊社クラウドサーバーに保存）"
        Me.BackupGroup.Visible = False
        '
        'BackupNoticeLabel
        '
        Me.BackupNoticeLabel.BackColor = System.Drawing.Color.LightBlue
        Me.BackupNoticeLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BackupNoticeLabel.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BackupNoticeLabel.Location = New System.Drawing.Point(251, 21)
        Me.BackupNoticeLabel.Name = "LblBak2"
        Me.BackupNoticeLabel.Size = New System.Drawing.Size(594, 51)
        Me.BackupNoticeLabel.TabIndex = 52
        Me.BackupNoticeLabel.Text = "クラウドバックアップを取れば、万が一のトラブルにも バックアップ日付データで復旧" & _
    "できますので、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "必ずクラウドバックアップを実行されますようお願い申しあげます。"
        Me.BackupNoticeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LastBackupLabel
        '
        Me.LastBackupLabel.BackColor = System.Drawing.Color.PaleTurquoise
        Me.LastBackupLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LastBackupLabel.Location = New System.Drawing.Point(19, 21)
        Me.LastBackupLabel.Name = "LblBak1"
        Me.LastBackupLabel.Size = New System.Drawing.Size(210, 51)
        Me.LastBackupLabel.TabIndex = 51
        Me.LastBackupLabel.Text = "前回クラウドバックアップ日付" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " yyyy/mm/dd"
        Me.LastBackupLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GrpApp1
        '
        Me.GrpApp1.Controls.Add(Me.ExtendLicenseButton)
        Me.GrpApp1.Controls.Add(Me.LblApp1)
        Me.GrpApp1.Location = New System.Drawing.Point(15, 276)
        Me.GrpApp1.Name = "GrpApp1"
        Me.GrpApp1.Size = New System.Drawing.Size(582, 95)
        Me.GrpApp1.TabIndex = 54
        Me.GrpApp1.TabStop = False
        Me.GrpApp1.Text = "製品情報"
        '
        'ExtendLicenseButton
        '
        Me.ExtendLicenseButton.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExtendLicenseButton.ForeColor = System.Drawing.Color.Black
        Me.ExtendLicenseButton.Image = CType(resources.GetObject("BtnLmt1.Image"), System.Drawing.Image)
        Me.ExtendLicenseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ExtendLicenseButton.Location = New System.Drawing.Point(430, 30)
        Me.ExtendLicenseButton.Name = "BtnLmt1"
        Me.ExtendLicenseButton.Size = New System.Drawing.Size(131, 40)
        Me.ExtendLicenseButton.TabIndex = 32
        Me.ExtendLicenseButton.Text = "有効期限延長"
        Me.ExtendLicenseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ExtendLicenseButton.UseVisualStyleBackColor = True
        '
        'LblApp1
        '
        Me.LblApp1.BackColor = System.Drawing.Color.Transparent
        Me.LblApp1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblApp1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblApp1.Location = New System.Drawing.Point(19, 23)
        Me.LblApp1.Name = "LblApp1"
        Me.LblApp1.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.LblApp1.Size = New System.Drawing.Size(391, 54)
        Me.LblApp1.TabIndex = 31
        Me.LblApp1.Text = "製品名：『見積番８エバスカ？？？・???インストール』" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "有効期限：20??/??/??"
        Me.LblApp1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CloudConnectGroup
        '
        Me.CloudConnectGroup.BackColor = System.Drawing.Color.AliceBlue
        Me.CloudConnectGroup.Controls.Add(Me.RememberPasswordCheck)
        Me.CloudConnectGroup.Controls.Add(Me.SkyIconPicture)
        Me.CloudConnectGroup.Controls.Add(Me.BtnOfl1)
        Me.CloudConnectGroup.Controls.Add(Me.EvrIconPicture)
        Me.CloudConnectGroup.Controls.Add(Me.BtnAtt1)
        Me.CloudConnectGroup.Controls.Add(Me.CustomerNoBox)
        Me.CloudConnectGroup.Controls.Add(Me.CustomerNoLabel)
        Me.CloudConnectGroup.Controls.Add(Me.ConnectHighlightLabel)
        Me.CloudConnectGroup.Controls.Add(Me.CloudFrameLabel)
        Me.CloudConnectGroup.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CloudConnectGroup.Location = New System.Drawing.Point(15, 137)
        Me.CloudConnectGroup.Name = "GrpAtt1"
        Me.CloudConnectGroup.Size = New System.Drawing.Size(857, 113)
        Me.CloudConnectGroup.TabIndex = 28
        Me.CloudConnectGroup.TabStop = False
        Me.CloudConnectGroup.Text = "クラウド接続（▼『見積番８』はここからスタートします）"
        '
        'RememberPasswordCheck
        '
        Me.RememberPasswordCheck.AutoSize = True
        Me.RememberPasswordCheck.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.RememberPasswordCheck.ForeColor = System.Drawing.Color.Black
        Me.RememberPasswordCheck.Location = New System.Drawing.Point(141, 68)
        Me.RememberPasswordCheck.Name = "ChkPwd1"
        Me.RememberPasswordCheck.Size = New System.Drawing.Size(158, 24)
        Me.RememberPasswordCheck.TabIndex = 24
        Me.RememberPasswordCheck.Text = "パスワードを記憶する"
        Me.RememberPasswordCheck.UseVisualStyleBackColor = False
        '
        'SkyIconPicture
        '
        Me.SkyIconPicture.Image = CType(resources.GetObject("PicSky1.Image"), System.Drawing.Image)
        Me.SkyIconPicture.Location = New System.Drawing.Point(556, 41)
        Me.SkyIconPicture.Name = "PicSky1"
        Me.SkyIconPicture.Size = New System.Drawing.Size(32, 32)
        Me.SkyIconPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.SkyIconPicture.TabIndex = 116
        Me.SkyIconPicture.TabStop = False
        Me.SkyIconPicture.Visible = False
        '
        'BtnOfl1
        '
        Me.BtnOfl1.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOfl1.ForeColor = System.Drawing.Color.DimGray
        Me.BtnOfl1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnOfl1.Location = New System.Drawing.Point(749, 74)
        Me.BtnOfl1.Name = "BtnOfl1"
        Me.BtnOfl1.Size = New System.Drawing.Size(102, 24)
        Me.BtnOfl1.TabIndex = 115
        Me.BtnOfl1.Text = "オフライン稼働"
        Me.BtnOfl1.UseVisualStyleBackColor = True
        '
        'EvrIconPicture
        '
        Me.EvrIconPicture.Image = CType(resources.GetObject("PicEvr1.Image"), System.Drawing.Image)
        Me.EvrIconPicture.Location = New System.Drawing.Point(556, 23)
        Me.EvrIconPicture.Name = "PicEvr1"
        Me.EvrIconPicture.Size = New System.Drawing.Size(32, 32)
        Me.EvrIconPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.EvrIconPicture.TabIndex = 115
        Me.EvrIconPicture.TabStop = False
        Me.EvrIconPicture.Visible = False
        '
        'BtnAtt1
        '
        Me.BtnAtt1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnAtt1.ForeColor = System.Drawing.Color.Black
        Me.BtnAtt1.Image = CType(resources.GetObject("BtnAtt1.Image"), System.Drawing.Image)
        Me.BtnAtt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAtt1.Location = New System.Drawing.Point(382, 29)
        Me.BtnAtt1.Name = "BtnAtt1"
        Me.BtnAtt1.Size = New System.Drawing.Size(136, 40)
        Me.BtnAtt1.TabIndex = 25
        Me.BtnAtt1.Text = "クラウド接続"
        Me.BtnAtt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnAtt1.UseVisualStyleBackColor = True
        '
        'CustomerNoBox
        '
        Me.CustomerNoBox.BackColor = System.Drawing.Color.LemonChiffon
        Me.CustomerNoBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.CustomerNoBox.Location = New System.Drawing.Point(141, 35)
        Me.CustomerNoBox.Name = "TxtNbx1"
        Me.CustomerNoBox.Size = New System.Drawing.Size(235, 27)
        Me.CustomerNoBox.TabIndex = 23
        '
        'CustomerNoLabel
        '
        Me.CustomerNoLabel.BackColor = System.Drawing.Color.Teal
        Me.CustomerNoLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CustomerNoLabel.ForeColor = System.Drawing.Color.White
        Me.CustomerNoLabel.Location = New System.Drawing.Point(35, 35)
        Me.CustomerNoLabel.Name = "LblNbx1"
        Me.CustomerNoLabel.Size = New System.Drawing.Size(106, 27)
        Me.CustomerNoLabel.TabIndex = 22
        Me.CustomerNoLabel.Text = "お客様番号"
        Me.CustomerNoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ConnectHighlightLabel
        '
        Me.ConnectHighlightLabel.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.ConnectHighlightLabel.Location = New System.Drawing.Point(19, 23)
        Me.ConnectHighlightLabel.Name = "LblHlt1"
        Me.ConnectHighlightLabel.Size = New System.Drawing.Size(516, 75)
        Me.ConnectHighlightLabel.TabIndex = 114
        '
        'CloudFrameLabel
        '
        Me.CloudFrameLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.CloudFrameLabel.Location = New System.Drawing.Point(16, 21)
        Me.CloudFrameLabel.Name = "LblFra1"
        Me.CloudFrameLabel.Size = New System.Drawing.Size(522, 80)
        Me.CloudFrameLabel.TabIndex = 117
        '
        'LblPayS
        '
        Me.LblPayS.BackColor = System.Drawing.Color.Transparent
        Me.LblPayS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblPayS.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblPayS.Location = New System.Drawing.Point(49, 11)
        Me.LblPayS.Name = "LblPayS"
        Me.LblPayS.Size = New System.Drawing.Size(856, 89)
        Me.LblPayS.TabIndex = 27
        Me.LblPayS.Text = "『見積番８』は、クラウド接続後に弊社サーバーにアクセスします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "スカイ製品は、［クラウド接続］後に弊社サーバーにアクセスし、お客様PCと弊社サーバーでデータのやりとりを行います。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "クラウド接続しない［オフライン稼働］もできますが、前回終了グループファイルのみを使用できる 暫定的な処理で、あらゆる制限を伴うリスキーな処理となりますので、あくまで緊急用としてください。"
        Me.LblPayS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblPayS.Visible = False
        '
        'LblPayE
        '
        Me.LblPayE.BackColor = System.Drawing.Color.Transparent
        Me.LblPayE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblPayE.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblPayE.Location = New System.Drawing.Point(15, 11)
        Me.LblPayE.Name = "LblPayE"
        Me.LblPayE.Size = New System.Drawing.Size(856, 89)
        Me.LblPayE.TabIndex = 26
        Me.LblPayE.Text = "『見積番８』は、クラウド接続後に弊社サーバーにアクセスします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "エバー製品は、［クラウド接続］後に現在のお客様環境や情報を照合し、最適化調整等を行います。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "クラウド接続しない［オフライン稼働］もできますが、前回終了グループファイルのみを使用できる 暫定的な処理で、種々の制限を伴うため あくまで緊急用としてください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LblPayE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblPayE.Visible = False
        '
        'C1DockingTabPage3
        '
        Me.C1DockingTabPage3.BackColor = System.Drawing.Color.MintCream
        Me.C1DockingTabPage3.Controls.Add(Me.HiddenPanel)
        Me.C1DockingTabPage3.Controls.Add(Me.RunGroup)
        Me.C1DockingTabPage3.Controls.Add(Me.UsageGroup)
        Me.C1DockingTabPage3.Controls.Add(Me.UsageNoticeLabel)
        Me.C1DockingTabPage3.Location = New System.Drawing.Point(1, 1)
        Me.C1DockingTabPage3.Name = "C1DockingTabPage3"
        Me.C1DockingTabPage3.Size = New System.Drawing.Size(909, 516)
        Me.C1DockingTabPage3.TabIndex = 2
        Me.C1DockingTabPage3.TabStop = False
        Me.C1DockingTabPage3.Text = "use"
        '
        'HiddenPanel
        '
        Me.HiddenPanel.BackColor = System.Drawing.Color.DarkGray
        Me.HiddenPanel.Controls.Add(Me.LicenseSpread)
        Me.HiddenPanel.Location = New System.Drawing.Point(6, 75)
        Me.HiddenPanel.Name = "PnlHid1"
        Me.HiddenPanel.Size = New System.Drawing.Size(206, 155)
        Me.HiddenPanel.TabIndex = 69
        Me.HiddenPanel.Visible = False
        '
        'LicenseSpread
        '
        Me.LicenseSpread.AccessibleDescription = "XssSkv1, Sheet1, Row 0, Column 0, "
        Me.LicenseSpread.FocusRenderer = EnhancedFocusIndicatorRenderer1
        Me.LicenseSpread.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.LicenseSpread.HorizontalScrollBar.Name = ""
        EnhancedScrollBarRenderer1.ArrowColor = System.Drawing.Color.Black
        EnhancedScrollBarRenderer1.ArrowHoveredColor = System.Drawing.Color.Black
        EnhancedScrollBarRenderer1.ArrowSelectedColor = System.Drawing.Color.Black
        EnhancedScrollBarRenderer1.ButtonBackgroundColor = System.Drawing.Color.Silver
        EnhancedScrollBarRenderer1.ButtonBorderColor = System.Drawing.Color.DarkGray
        EnhancedScrollBarRenderer1.ButtonHoveredBackgroundColor = System.Drawing.Color.DarkGray
        EnhancedScrollBarRenderer1.ButtonHoveredBorderColor = System.Drawing.Color.DimGray
        EnhancedScrollBarRenderer1.ButtonSelectedBackgroundColor = System.Drawing.Color.DimGray
        EnhancedScrollBarRenderer1.ButtonSelectedBorderColor = System.Drawing.Color.Gray
        EnhancedScrollBarRenderer1.TrackBarBackgroundColor = System.Drawing.Color.DarkGray
        EnhancedScrollBarRenderer1.TrackBarSelectedBackgroundColor = System.Drawing.Color.Gray
        Me.LicenseSpread.HorizontalScrollBar.Renderer = EnhancedScrollBarRenderer1
        Me.LicenseSpread.HorizontalScrollBarPolicy = CType(0, FarPoint.Win.Spread.ScrollBarPolicy)
        Me.LicenseSpread.Location = New System.Drawing.Point(3, 3)
        Me.LicenseSpread.Name = "XssSkv1"
        Me.LicenseSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.XssSkv1_Sheet1})
        Me.LicenseSpread.Size = New System.Drawing.Size(200, 135)
        Me.LicenseSpread.Skin = FarPoint.Win.Spread.DefaultSpreadSkins.Metallic
        Me.LicenseSpread.TabIndex = 77
        Me.LicenseSpread.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.LicenseSpread.VerticalScrollBar.Name = ""
        EnhancedScrollBarRenderer2.ArrowColor = System.Drawing.Color.Black
        EnhancedScrollBarRenderer2.ArrowHoveredColor = System.Drawing.Color.Black
        EnhancedScrollBarRenderer2.ArrowSelectedColor = System.Drawing.Color.Black
        EnhancedScrollBarRenderer2.ButtonBackgroundColor = System.Drawing.Color.Silver
        EnhancedScrollBarRenderer2.ButtonBorderColor = System.Drawing.Color.DarkGray
        EnhancedScrollBarRenderer2.ButtonHoveredBackgroundColor = System.Drawing.Color.DarkGray
        EnhancedScrollBarRenderer2.ButtonHoveredBorderColor = System.Drawing.Color.DimGray
        EnhancedScrollBarRenderer2.ButtonSelectedBackgroundColor = System.Drawing.Color.DimGray
        EnhancedScrollBarRenderer2.ButtonSelectedBorderColor = System.Drawing.Color.Gray
        EnhancedScrollBarRenderer2.TrackBarBackgroundColor = System.Drawing.Color.DarkGray
        EnhancedScrollBarRenderer2.TrackBarSelectedBackgroundColor = System.Drawing.Color.Gray
        Me.LicenseSpread.VerticalScrollBar.Renderer = EnhancedScrollBarRenderer2
        Me.LicenseSpread.VerticalScrollBarPolicy = CType(0, FarPoint.Win.Spread.ScrollBarPolicy)
        '
        'XssSkv1_Sheet1
        '
        Me.XssSkv1_Sheet1.Reset()
        Me.XssSkv1_Sheet1.SheetName = "Sheet1"
        Me.XssSkv1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.XssSkv1_Sheet1.ColumnCount = 11
        Me.XssSkv1_Sheet1.RowCount = 3
        Me.XssSkv1_Sheet1.ColumnFooter.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssSkv1_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssSkv1_Sheet1.ColumnFooter.DefaultStyle.Parent = "ColumnHeaderMetallic"
        Me.XssSkv1_Sheet1.ColumnFooter.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssSkv1_Sheet1.ColumnFooterSheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssSkv1_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssSkv1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "CornerMetallic"
        Me.XssSkv1_Sheet1.ColumnFooterSheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssSkv1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "使用許可PC"
        Me.XssSkv1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "<MACアドレス>"
        Me.XssSkv1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "メモ（自由入力）"
        Me.XssSkv1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "使用変数"
        Me.XssSkv1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "使用G"
        Me.XssSkv1_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "一時使用G"
        Me.XssSkv1_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "更新日時"
        Me.XssSkv1_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "<!>"
        Me.XssSkv1_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "マイPC許可"
        Me.XssSkv1_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "許可PC削除"
        Me.XssSkv1_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "使用中解除"
        Me.XssSkv1_Sheet1.ColumnHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssSkv1_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssSkv1_Sheet1.ColumnHeader.DefaultStyle.Parent = "ColumnHeaderMetallic"
        Me.XssSkv1_Sheet1.ColumnHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssSkv1_Sheet1.ColumnHeader.Rows.Get(0).Height = 30.0!
        Me.XssSkv1_Sheet1.Columns.Get(0).CanFocus = True
        Me.XssSkv1_Sheet1.Columns.Get(0).CellType = TextCellType1
        Me.XssSkv1_Sheet1.Columns.Get(0).Label = "使用許可PC"
        Me.XssSkv1_Sheet1.Columns.Get(0).Locked = False
        Me.XssSkv1_Sheet1.Columns.Get(0).Width = 38.0!
        Me.XssSkv1_Sheet1.Columns.Get(1).Label = "<MACアドレス>"
        Me.XssSkv1_Sheet1.Columns.Get(1).Width = 15.0!
        Me.XssSkv1_Sheet1.Columns.Get(2).CellType = TextCellType2
        Me.XssSkv1_Sheet1.Columns.Get(2).Label = "メモ（自由入力）"
        Me.XssSkv1_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.XssSkv1_Sheet1.Columns.Get(2).Width = 38.0!
        Me.XssSkv1_Sheet1.Columns.Get(3).CellType = NumberCellType1
        Me.XssSkv1_Sheet1.Columns.Get(3).Label = "使用変数"
        Me.XssSkv1_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.XssSkv1_Sheet1.Columns.Get(3).Width = 15.0!
        NumberCellType2.FixedPoint = False
        NumberCellType2.MaximumValue = 999999.0R
        NumberCellType2.MinimumValue = 1.0R
        Me.XssSkv1_Sheet1.Columns.Get(4).CellType = NumberCellType2
        Me.XssSkv1_Sheet1.Columns.Get(4).Label = "使用G"
        Me.XssSkv1_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.XssSkv1_Sheet1.Columns.Get(4).Width = 15.0!
        Me.XssSkv1_Sheet1.Columns.Get(5).CellType = NumberCellType3
        Me.XssSkv1_Sheet1.Columns.Get(5).Label = "一時使用G"
        Me.XssSkv1_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.XssSkv1_Sheet1.Columns.Get(5).Width = 15.0!
        Me.XssSkv1_Sheet1.Columns.Get(6).CellType = TextCellType3
        Me.XssSkv1_Sheet1.Columns.Get(6).Label = "更新日時"
        Me.XssSkv1_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.XssSkv1_Sheet1.Columns.Get(6).Width = 15.0!
        Me.XssSkv1_Sheet1.Columns.Get(7).Label = "<!>"
        Me.XssSkv1_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.XssSkv1_Sheet1.Columns.Get(7).Width = 15.0!
        ButtonCellType1.ButtonColor2 = System.Drawing.SystemColors.ButtonFace
        ButtonCellType1.Text = "許可"
        Me.XssSkv1_Sheet1.Columns.Get(8).CellType = ButtonCellType1
        Me.XssSkv1_Sheet1.Columns.Get(8).Label = "マイPC許可"
        Me.XssSkv1_Sheet1.Columns.Get(8).Width = 80.0!
        ButtonCellType2.ButtonColor2 = System.Drawing.SystemColors.ButtonFace
        ButtonCellType2.Text = "削除"
        Me.XssSkv1_Sheet1.Columns.Get(9).CellType = ButtonCellType2
        Me.XssSkv1_Sheet1.Columns.Get(9).Label = "許可PC削除"
        Me.XssSkv1_Sheet1.Columns.Get(9).Width = 80.0!
        ButtonCellType3.ButtonColor2 = System.Drawing.SystemColors.ButtonFace
        ButtonCellType3.Text = "解除"
        Me.XssSkv1_Sheet1.Columns.Get(10).CellType = ButtonCellType3
        Me.XssSkv1_Sheet1.Columns.Get(10).Label = "使用中解除"
        Me.XssSkv1_Sheet1.Columns.Get(10).Width = 80.0!
        Me.XssSkv1_Sheet1.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssSkv1_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssSkv1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.XssSkv1_Sheet1.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssSkv1_Sheet1.FilterBar.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssSkv1_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssSkv1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarMetallic"
        Me.XssSkv1_Sheet1.FilterBar.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssSkv1_Sheet1.FilterBarHeaderStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssSkv1_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssSkv1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderMetallic"
        Me.XssSkv1_Sheet1.FilterBarHeaderStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssSkv1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.XssSkv1_Sheet1.RowHeader.Columns.Get(0).Width = 25.0!
        Me.XssSkv1_Sheet1.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssSkv1_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssSkv1_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderMetallic"
        Me.XssSkv1_Sheet1.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssSkv1_Sheet1.SheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.XssSkv1_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.XssSkv1_Sheet1.SheetCornerStyle.Parent = "CornerMetallic"
        Me.XssSkv1_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.XssSkv1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'RunGroup
        '
        Me.RunGroup.Controls.Add(Me.SharedMessageTitleLabel)
        Me.RunGroup.Controls.Add(Me.MessageLabel)
        Me.RunGroup.Controls.Add(Me.SkyRunPicture)
        Me.RunGroup.Controls.Add(Me.EvrRunPicture)
        Me.RunGroup.Controls.Add(Me.RunModeLabel)
        Me.RunGroup.Controls.Add(Me.BtnStt2)
        Me.RunGroup.Controls.Add(Me.BtnStt1)
        Me.RunGroup.Controls.Add(Me.RunHighlightLabel)
        Me.RunGroup.Controls.Add(Me.RunFrameLabel)
        Me.RunGroup.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RunGroup.Location = New System.Drawing.Point(15, 248)
        Me.RunGroup.Name = "GrpStt1"
        Me.RunGroup.Size = New System.Drawing.Size(856, 193)
        Me.RunGroup.TabIndex = 68
        Me.RunGroup.TabStop = False
        Me.RunGroup.Text = "製品稼働"
        '
        'SharedMessageTitleLabel
        '
        Me.SharedMessageTitleLabel.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.SharedMessageTitleLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SharedMessageTitleLabel.ForeColor = System.Drawing.Color.Peru
        Me.SharedMessageTitleLabel.Location = New System.Drawing.Point(37, 154)
        Me.SharedMessageTitleLabel.Name = "LblMes0"
        Me.SharedMessageTitleLabel.Size = New System.Drawing.Size(168, 24)
        Me.SharedMessageTitleLabel.TabIndex = 69
        Me.SharedMessageTitleLabel.Text = "共有伝言情報："
        Me.SharedMessageTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MessageLabel
        '
        Me.MessageLabel.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.MessageLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MessageLabel.ForeColor = System.Drawing.Color.Maroon
        Me.MessageLabel.Location = New System.Drawing.Point(211, 154)
        Me.MessageLabel.Name = "LblMes1"
        Me.MessageLabel.Size = New System.Drawing.Size(548, 24)
        Me.MessageLabel.TabIndex = 70
        Me.MessageLabel.Text = "新しい「共有伝言」があります。［『見積番』間接稼働］で ご確認ください。"
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SkyRunPicture
        '
        Me.SkyRunPicture.Image = CType(resources.GetObject("PicSky2.Image"), System.Drawing.Image)
        Me.SkyRunPicture.Location = New System.Drawing.Point(793, 92)
        Me.SkyRunPicture.Name = "PicSky2"
        Me.SkyRunPicture.Size = New System.Drawing.Size(32, 32)
        Me.SkyRunPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.SkyRunPicture.TabIndex = 118
        Me.SkyRunPicture.TabStop = False
        Me.SkyRunPicture.Visible = False
        '
        'EvrRunPicture
        '
        Me.EvrRunPicture.Image = CType(resources.GetObject("PicEvr2.Image"), System.Drawing.Image)
        Me.EvrRunPicture.Location = New System.Drawing.Point(793, 46)
        Me.EvrRunPicture.Name = "PicEvr2"
        Me.EvrRunPicture.Size = New System.Drawing.Size(32, 32)
        Me.EvrRunPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.EvrRunPicture.TabIndex = 117
        Me.EvrRunPicture.TabStop = False
        Me.EvrRunPicture.Visible = False
        '
        'RunModeLabel
        '
        Me.RunModeLabel.BackColor = System.Drawing.Color.MintCream
        Me.RunModeLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RunModeLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RunModeLabel.Location = New System.Drawing.Point(248, 27)
        Me.RunModeLabel.Name = "LblStt1"
        Me.RunModeLabel.Size = New System.Drawing.Size(511, 118)
        Me.RunModeLabel.TabIndex = 68
        Me.RunModeLabel.Text = "直接稼働は、グループ管理等を経ずに 直接「一覧選択」画面に遷移します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "間接稼働は、グル" & _
    "ープ管理やパスワード管理等のユーティリティが利用できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　（ユーティリティの「初期メニュー」の後、「一覧選択」画面に遷移します）"
        Me.RunModeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnStt2
        '
        Me.BtnStt2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnStt2.ForeColor = System.Drawing.Color.Black
        Me.BtnStt2.Image = CType(resources.GetObject("BtnStt2.Image"), System.Drawing.Image)
        Me.BtnStt2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnStt2.Location = New System.Drawing.Point(37, 92)
        Me.BtnStt2.Name = "BtnStt2"
        Me.BtnStt2.Size = New System.Drawing.Size(168, 40)
        Me.BtnStt2.TabIndex = 67
        Me.BtnStt2.Text = "『見積番』間接稼働"
        Me.BtnStt2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnStt2.UseVisualStyleBackColor = True
        '
        'BtnStt1
        '
        Me.BtnStt1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnStt1.ForeColor = System.Drawing.Color.Black
        Me.BtnStt1.Image = CType(resources.GetObject("BtnStt1.Image"), System.Drawing.Image)
        Me.BtnStt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnStt1.Location = New System.Drawing.Point(37, 38)
        Me.BtnStt1.Name = "BtnStt1"
        Me.BtnStt1.Size = New System.Drawing.Size(168, 40)
        Me.BtnStt1.TabIndex = 66
        Me.BtnStt1.Text = "『見積番』直接稼働"
        Me.BtnStt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnStt1.UseVisualStyleBackColor = True
        '
        'RunHighlightLabel
        '
        Me.RunHighlightLabel.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.RunHighlightLabel.Location = New System.Drawing.Point(15, 27)
        Me.RunHighlightLabel.Name = "LblHlt2"
        Me.RunHighlightLabel.Size = New System.Drawing.Size(211, 118)
        Me.RunHighlightLabel.TabIndex = 113
        '
        'RunFrameLabel
        '
        Me.RunFrameLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.RunFrameLabel.Location = New System.Drawing.Point(12, 24)
        Me.RunFrameLabel.Name = "LblFra2"
        Me.RunFrameLabel.Size = New System.Drawing.Size(218, 124)
        Me.RunFrameLabel.TabIndex = 119
        '
        'UsageGroup
        '
        Me.UsageGroup.Controls.Add(Me.BtnAdm1)
        Me.UsageGroup.Controls.Add(Me.UsageHintLabel)
        Me.UsageGroup.Controls.Add(Me.TxtAdm1)
        Me.UsageGroup.Controls.Add(Me.MyPcLabel)
        Me.UsageGroup.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UsageGroup.Location = New System.Drawing.Point(218, 90)
        Me.UsageGroup.Name = "GrpAdm1"
        Me.UsageGroup.Size = New System.Drawing.Size(653, 123)
        Me.UsageGroup.TabIndex = 61
        Me.UsageGroup.TabStop = False
        Me.UsageGroup.Text = "使用許可"
        '
        'BtnAdm1
        '
        Me.BtnAdm1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnAdm1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnAdm1.Image = CType(resources.GetObject("BtnAdm1.Image"), System.Drawing.Image)
        Me.BtnAdm1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAdm1.Location = New System.Drawing.Point(530, 27)
        Me.BtnAdm1.Name = "BtnAdm1"
        Me.BtnAdm1.Size = New System.Drawing.Size(110, 40)
        Me.BtnAdm1.TabIndex = 59
        Me.BtnAdm1.Text = "使用許可"
        Me.BtnAdm1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnAdm1.UseVisualStyleBackColor = True
        '
        'UsageHintLabel
        '
        Me.UsageHintLabel.BackColor = System.Drawing.Color.MintCream
        Me.UsageHintLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsageHintLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UsageHintLabel.Location = New System.Drawing.Point(19, 75)
        Me.UsageHintLabel.Name = "LblAdm2"
        Me.UsageHintLabel.Size = New System.Drawing.Size(621, 30)
        Me.UsageHintLabel.TabIndex = 26
        Me.UsageHintLabel.Text = "1インストールは 1台分、マルチ(2～)インストールは その台数分のPCを、使用許可で" & _
    "きます。"
        Me.UsageHintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtAdm1
        '
        Me.TxtAdm1.BackColor = System.Drawing.Color.LightGray
        Me.TxtAdm1.Enabled = False
        Me.TxtAdm1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtAdm1.Location = New System.Drawing.Point(121, 34)
        Me.TxtAdm1.Name = "TxtAdm1"
        Me.TxtAdm1.ReadOnly = True
        Me.TxtAdm1.Size = New System.Drawing.Size(406, 27)
        Me.TxtAdm1.TabIndex = 23
        '
        'MyPcLabel
        '
        Me.MyPcLabel.BackColor = System.Drawing.Color.Teal
        Me.MyPcLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MyPcLabel.ForeColor = System.Drawing.Color.White
        Me.MyPcLabel.Location = New System.Drawing.Point(19, 34)
        Me.MyPcLabel.Name = "LblAdm1"
        Me.MyPcLabel.Size = New System.Drawing.Size(102, 27)
        Me.MyPcLabel.TabIndex = 22
        Me.MyPcLabel.Text = "使用許可PC"
        Me.MyPcLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UsageNoticeLabel
        '
        Me.UsageNoticeLabel.BackColor = System.Drawing.Color.MintCream
        Me.UsageNoticeLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsageNoticeLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UsageNoticeLabel.Location = New System.Drawing.Point(15, 11)
        Me.UsageNoticeLabel.Name = "LblAdm0"
        Me.UsageNoticeLabel.Size = New System.Drawing.Size(856, 41)
        Me.UsageNoticeLabel.TabIndex = 60
        Me.UsageNoticeLabel.Text = "使用許可PCのみがクラウド接続できますので、使用許可が未設定の場合は［使用許可］処理を実行してください。"
        Me.UsageNoticeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnFol1
        '
        Me.BtnFol1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnFol1.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.BtnFol1.Image = CType(resources.GetObject("BtnFol1.Image"), System.Drawing.Image)
        Me.BtnFol1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFol1.Location = New System.Drawing.Point(728, 56)
        Me.BtnFol1.Name = "BtnFol1"
        Me.BtnFol1.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.BtnFol1.Size = New System.Drawing.Size(130, 21)
        Me.BtnFol1.TabIndex = 312
        Me.BtnFol1.Text = "『見積番』フォルダー"
        Me.BtnFol1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnFol1.UseVisualStyleBackColor = True
        '
        'MaintenanceLabel
        '
        Me.MaintenanceLabel.BackColor = System.Drawing.Color.Red
        Me.MaintenanceLabel.ForeColor = System.Drawing.Color.LightYellow
        Me.MaintenanceLabel.Location = New System.Drawing.Point(725, 8)
        Me.MaintenanceLabel.Name = "LblMnt1"
        Me.MaintenanceLabel.Padding = New System.Windows.Forms.Padding(2)
        Me.MaintenanceLabel.Size = New System.Drawing.Size(126, 19)
        Me.MaintenanceLabel.TabIndex = 322
        Me.MaintenanceLabel.Text = "弊社サーバーメンテ中"
        Me.MaintenanceLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MaintenanceLabel.Visible = False
        '
        'MaintenanceTimer
        '
        Me.MaintenanceTimer.Enabled = True
        Me.MaintenanceTimer.Interval = 60000
        '
        'BtnQue1
        '
        Me.BtnQue1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnQue1.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.BtnQue1.Image = CType(resources.GetObject("BtnQue1.Image"), System.Drawing.Image)
        Me.BtnQue1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnQue1.Location = New System.Drawing.Point(182, 653)
        Me.BtnQue1.Name = "BtnQue1"
        Me.BtnQue1.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.BtnQue1.Size = New System.Drawing.Size(101, 21)
        Me.BtnQue1.TabIndex = 107
        Me.BtnQue1.Text = "お問い合わせ"
        Me.BtnQue1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnQue1.UseVisualStyleBackColor = True
        '
        'LaunchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(954, 848)
        Me.Controls.Add(Me.BtnQue1)
        Me.Controls.Add(Me.MaintenanceLabel)
        Me.Controls.Add(Me.BtnFol1)
        Me.Controls.Add(Me.MainTabs)
        Me.Controls.Add(Me.GrpDev1)
        Me.Controls.Add(Me.LblTtl1)
        Me.Controls.Add(Me.BtnUpd1)
        Me.Controls.Add(Me.TxtInf1)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.CopyrightPicture)
        Me.Controls.Add(Me.BtnSec1)
        Me.Controls.Add(Me.LblSec1)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.BtnSitW)
        Me.Controls.Add(Me.BtnSitM)
        Me.Controls.Add(Me.BtnEnd1)
        Me.Controls.Add(Me.PicTtl1)
        Me.Controls.Add(Me.StaStr1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "fst0"
        Me.StaStr1.ResumeLayout(False)
        Me.StaStr1.PerformLayout()
        Me.GrpDev1.ResumeLayout(False)
        CType(Me.CopyrightPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicTtl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainTabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabs.ResumeLayout(False)
        Me.C1DockingTabPage1.ResumeLayout(False)
        Me.C1DockingTabPage1.PerformLayout()
        Me.SpeedGroup.ResumeLayout(False)
        Me.GrpBuy1.ResumeLayout(False)
        Me.GrpBuy1.PerformLayout()
        CType(Me.PaidSkyPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaidEvrPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FreeEditionGroup.ResumeLayout(False)
        CType(Me.FreePicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage2.ResumeLayout(False)
        Me.BackupGroup.ResumeLayout(False)
        Me.GrpApp1.ResumeLayout(False)
        Me.CloudConnectGroup.ResumeLayout(False)
        Me.CloudConnectGroup.PerformLayout()
        CType(Me.SkyIconPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EvrIconPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage3.ResumeLayout(False)
        Me.HiddenPanel.ResumeLayout(False)
        CType(Me.LicenseSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XssSkv1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RunGroup.ResumeLayout(False)
        Me.RunGroup.PerformLayout()
        CType(Me.SkyRunPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EvrRunPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsageGroup.ResumeLayout(False)
        Me.UsageGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StaStr1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LaunchTimer As System.Windows.Forms.Timer
    Friend WithEvents GrpDev1 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnCldS As System.Windows.Forms.Button
    Friend WithEvents BtnSttL As System.Windows.Forms.Button
    Friend WithEvents BtnCldE As System.Windows.Forms.Button
    Friend WithEvents LblTtl1 As System.Windows.Forms.Label
    Friend WithEvents BtnUpd1 As System.Windows.Forms.Button
    Friend WithEvents TxtInf1 As System.Windows.Forms.TextBox
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents CopyrightPicture As System.Windows.Forms.PictureBox
    Friend WithEvents BtnSec1 As System.Windows.Forms.Button
    Friend WithEvents LblSec1 As System.Windows.Forms.Label
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BtnSitW As System.Windows.Forms.Button
    Friend WithEvents BtnSitM As System.Windows.Forms.Button
    Friend WithEvents BtnEnd1 As System.Windows.Forms.Button
    Friend WithEvents PicTtl1 As System.Windows.Forms.PictureBox
    Friend WithEvents MainTabs As C1.Win.C1Command.C1DockingTab
    Friend WithEvents C1DockingTabPage1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents SpeedGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SpeedLabel As System.Windows.Forms.Label
    Friend WithEvents GrpBuy1 As System.Windows.Forms.GroupBox
    Friend WithEvents PaidSkyPicture As System.Windows.Forms.PictureBox
    Friend WithEvents PaidEvrPicture As System.Windows.Forms.PictureBox
    Friend WithEvents TxtBuyS As System.Windows.Forms.TextBox
    Friend WithEvents LblBuyS As System.Windows.Forms.Label
    Friend WithEvents BtnBuy1 As System.Windows.Forms.Button
    Friend WithEvents TxtBuyE As System.Windows.Forms.TextBox
    Friend WithEvents LblBuyE As System.Windows.Forms.Label
    Friend WithEvents LblBuy1 As System.Windows.Forms.Label
    Friend WithEvents FreeEditionGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BtnSpc1 As System.Windows.Forms.Button
    Friend WithEvents EditionNoteLabel As System.Windows.Forms.Label
    Friend WithEvents EvrLiteButton As System.Windows.Forms.Button
    Friend WithEvents EvrLiteLabel As System.Windows.Forms.Label
    Friend WithEvents EvrHyperButton As System.Windows.Forms.Button
    Friend WithEvents EvrHyperLabel As System.Windows.Forms.Label
    Friend WithEvents FreePicture As System.Windows.Forms.PictureBox
    Friend WithEvents FreeNoticeLabel As System.Windows.Forms.Label
    Friend WithEvents C1DockingTabPage2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents BtnSpd1 As System.Windows.Forms.Button
    Friend WithEvents EvrStorageLabel As System.Windows.Forms.Label
    Friend WithEvents SkyStorageLabel As System.Windows.Forms.Label
    Friend WithEvents BtnPayE As System.Windows.Forms.Button
    Friend WithEvents BtnPayS As System.Windows.Forms.Button
    Friend WithEvents LblPayS As System.Windows.Forms.Label
    Friend WithEvents LblPayE As System.Windows.Forms.Label
    Friend WithEvents SkyIconPicture As System.Windows.Forms.PictureBox
    Friend WithEvents CloudConnectGroup As System.Windows.Forms.GroupBox
    Friend WithEvents EvrIconPicture As System.Windows.Forms.PictureBox
    Friend WithEvents BtnAtt1 As System.Windows.Forms.Button
    Friend WithEvents CustomerNoBox As System.Windows.Forms.TextBox
    Friend WithEvents CustomerNoLabel As System.Windows.Forms.Label
    Friend WithEvents ConnectHighlightLabel As System.Windows.Forms.Label
    Friend WithEvents C1DockingTabPage3 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents BtnOfl1 As System.Windows.Forms.Button
    Friend WithEvents GrpApp1 As System.Windows.Forms.GroupBox
    Friend WithEvents ExtendLicenseButton As System.Windows.Forms.Button
    Friend WithEvents LblApp1 As System.Windows.Forms.Label
    Friend WithEvents BackupGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BackupNoticeLabel As System.Windows.Forms.Label
    Friend WithEvents LastBackupLabel As System.Windows.Forms.Label
    Friend WithEvents UsageNoticeLabel As System.Windows.Forms.Label
    Friend WithEvents UsageGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BtnAdm1 As System.Windows.Forms.Button
    Friend WithEvents UsageHintLabel As System.Windows.Forms.Label
    Friend WithEvents TxtAdm1 As System.Windows.Forms.TextBox
    Friend WithEvents MyPcLabel As System.Windows.Forms.Label
    Friend WithEvents RunGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SkyRunPicture As System.Windows.Forms.PictureBox
    Friend WithEvents EvrRunPicture As System.Windows.Forms.PictureBox
    Friend WithEvents RunModeLabel As System.Windows.Forms.Label
    Friend WithEvents BtnStt2 As System.Windows.Forms.Button
    Friend WithEvents BtnStt1 As System.Windows.Forms.Button
    Friend WithEvents RunHighlightLabel As System.Windows.Forms.Label
    Friend WithEvents BtnFol1 As System.Windows.Forms.Button
    Friend WithEvents MaintenanceLabel As System.Windows.Forms.Label
    Friend WithEvents MaintenanceTimer As System.Windows.Forms.Timer
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents SharedMessageTitleLabel As System.Windows.Forms.Label
    Friend WithEvents BtnDev1 As System.Windows.Forms.Button
    Friend WithEvents RememberPasswordCheck As System.Windows.Forms.CheckBox
    Friend WithEvents BtnQue1 As System.Windows.Forms.Button
    Friend WithEvents CloudFrameLabel As System.Windows.Forms.Label
    Friend WithEvents RunFrameLabel As System.Windows.Forms.Label
    Friend WithEvents HiddenPanel As System.Windows.Forms.Panel
    Friend WithEvents LicenseSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents XssSkv1_Sheet1 As FarPoint.Win.Spread.SheetView
End Class
