Partial Class frmResearch
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResearch))
        SetEconomyTab(New System.Windows.Forms.Label)
        SetUnitTab(New System.Windows.Forms.Label)
        SetTechnologyTab(New System.Windows.Forms.Label)
        SetBuildingTab(New System.Windows.Forms.Label)
        SetDetailPanel(New System.Windows.Forms.Panel)
        SetPictureBox2(New System.Windows.Forms.PictureBox)
        SetPictureBox1(New System.Windows.Forms.PictureBox)
        SetDetailLabel1(New System.Windows.Forms.Label)
        SetDetailLabel2(New System.Windows.Forms.Label)
        SetDetailPictureBox(New System.Windows.Forms.PictureBox)
        SetDetailTitleLabel(New System.Windows.Forms.Label)
        SetDetailSubtitleLabel(New System.Windows.Forms.Label)
        SetDetailTextLabel(New System.Windows.Forms.Label)
        SetTopPanel(New System.Windows.Forms.Panel)
        SetPictureBox3(New System.Windows.Forms.PictureBox)
        SetPictureBox4(New System.Windows.Forms.PictureBox)
        SetPictureBox5(New System.Windows.Forms.PictureBox)
        SetSlider1(New AllocationSlider)
        SetIconLabel1(New System.Windows.Forms.Label)
        SetSlider2(New AllocationSlider)
        SetIconLabel2(New System.Windows.Forms.Label)
        SetValueLabel1(New System.Windows.Forms.Label)
        SetValueLabel2(New System.Windows.Forms.Label)
        SetValueLabel3(New System.Windows.Forms.Label)
        SetValueLabel4(New System.Windows.Forms.Label)
        SetTotalLabel1(New System.Windows.Forms.Label)
        SetTotalLabel2(New System.Windows.Forms.Label)
        SetValueLabel5(New System.Windows.Forms.Label)
        SetValueLabel6(New System.Windows.Forms.Label)
        SetCloseLabel(New System.Windows.Forms.Label)
        SetSlider3(New AllocationSlider)
        SetIconLabel3(New System.Windows.Forms.Label)
        SetHeaderTab1(New System.Windows.Forms.Label)
        SetHeaderTab2(New System.Windows.Forms.Label)
        SetHeaderTab3(New System.Windows.Forms.Label)
        SetCardPanel(New System.Windows.Forms.Panel)
        SetMarkerImage1(New System.Windows.Forms.Label)
        SetMarkerImage2(New System.Windows.Forms.Label)
        SetCardImage1(New System.Windows.Forms.Label)
        SetCard1Line4(New System.Windows.Forms.Label)
        SetCard1Line3(New System.Windows.Forms.Label)
        SetCard1Line2(New System.Windows.Forms.Label)
        SetCard1Line1(New System.Windows.Forms.Label)
        SetCardImage2(New System.Windows.Forms.Label)
        SetCard2Line4(New System.Windows.Forms.Label)
        SetCard2Line3(New System.Windows.Forms.Label)
        SetCard2Line2(New System.Windows.Forms.Label)
        SetCard2Line1(New System.Windows.Forms.Label)
        SetCardImage3(New System.Windows.Forms.Label)
        SetCard3Line4(New System.Windows.Forms.Label)
        SetCard3Line3(New System.Windows.Forms.Label)
        SetCard3Line2(New System.Windows.Forms.Label)
        SetCard3Line1(New System.Windows.Forms.Label)
        SetCardImage4(New System.Windows.Forms.Label)
        SetCard4Line4(New System.Windows.Forms.Label)
        SetCard4Line3(New System.Windows.Forms.Label)
        SetCard4Line2(New System.Windows.Forms.Label)
        SetCard4Line1(New System.Windows.Forms.Label)
        SetCardImage5(New System.Windows.Forms.Label)
        SetCard5Line4(New System.Windows.Forms.Label)
        SetCard5Line3(New System.Windows.Forms.Label)
        SetCard5Line2(New System.Windows.Forms.Label)
        SetCard5Line1(New System.Windows.Forms.Label)
        SetCardImage6(New System.Windows.Forms.Label)
        SetCard6Line4(New System.Windows.Forms.Label)
        SetCard6Line3(New System.Windows.Forms.Label)
        SetCard6Line2(New System.Windows.Forms.Label)
        SetCard6Line1(New System.Windows.Forms.Label)
        SetInfoLabel1(New System.Windows.Forms.Label)
        SetInfoLabel2(New System.Windows.Forms.Label)
        SetInfoLabel3(New System.Windows.Forms.Label)
        SetInfoLabel4(New System.Windows.Forms.Label)
        SetInfoLabel5(New System.Windows.Forms.Label)
        SetInfoLabel6(New System.Windows.Forms.Label)
        SetInfoImageLabel(New System.Windows.Forms.Label)
        SetHeaderLabel1(New System.Windows.Forms.Label)
        SetHeaderLabel2(New System.Windows.Forms.Label)
        SetHeaderLabel3(New System.Windows.Forms.Label)
        SetRowLabel1(New System.Windows.Forms.Label)
        SetRowLabel2(New System.Windows.Forms.Label)
        SetRowLabel3(New System.Windows.Forms.Label)
        SetRowLabel4(New System.Windows.Forms.Label)
        SetRowLabel5(New System.Windows.Forms.Label)
        SetRowLabel6(New System.Windows.Forms.Label)
        SetRowLabel7(New System.Windows.Forms.Label)
        SetRowLabel8(New System.Windows.Forms.Label)
        SetRowLabel9(New System.Windows.Forms.Label)
        SetRowLabel10(New System.Windows.Forms.Label)
        SetRowLabel11(New System.Windows.Forms.Label)
        SetContentPanel(New System.Windows.Forms.Panel)
        SetRowLabel12(New System.Windows.Forms.Label)
        SetRowLabel13(New System.Windows.Forms.Label)
        SetRowLabel14(New System.Windows.Forms.Label)
        SetRowLabel15(New System.Windows.Forms.Label)
        SetRowLabel16(New System.Windows.Forms.Label)
        SetRowLabel17(New System.Windows.Forms.Label)
        SetRowLabel18(New System.Windows.Forms.Label)
        SetRowLabel19(New System.Windows.Forms.Label)
        SetRowLabel20(New System.Windows.Forms.Label)
        SetRowLabel21(New System.Windows.Forms.Label)
        SetRowLabel22(New System.Windows.Forms.Label)
        GetDetailPanel().SuspendLayout()
        CType(GetPictureBox2(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetPictureBox1(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetDetailPictureBox(), System.ComponentModel.ISupportInitialize).BeginInit()
        GetTopPanel().SuspendLayout()
        CType(GetPictureBox3(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetPictureBox4(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetPictureBox5(), System.ComponentModel.ISupportInitialize).BeginInit()
        GetCardPanel().SuspendLayout()
        GetContentPanel().SuspendLayout()
        Me.SuspendLayout()
        '
        'EconomyTab
        '
        GetEconomyTab().BackColor = System.Drawing.Color.Transparent
        GetEconomyTab().Cursor = System.Windows.Forms.Cursors.Hand
        GetEconomyTab().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetEconomyTab().ForeColor = System.Drawing.Color.Red
        GetEconomyTab().Location = New System.Drawing.Point(40, 1)
        GetEconomyTab().Name = StringTable.GetString(-820948477)
        GetEconomyTab().Size = New System.Drawing.Size(93, 20)
        GetEconomyTab().TabIndex = 27
        GetEconomyTab().Tag = ""
        GetEconomyTab().Text = StringTable.GetString(-820948438)
        GetEconomyTab().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UnitTab
        '
        GetUnitTab().BackColor = System.Drawing.Color.Transparent
        GetUnitTab().Cursor = System.Windows.Forms.Cursors.Hand
        GetUnitTab().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetUnitTab().ForeColor = System.Drawing.Color.Black
        GetUnitTab().Location = New System.Drawing.Point(151, 1)
        GetUnitTab().Name = StringTable.GetString(-820948389)
        GetUnitTab().Size = New System.Drawing.Size(88, 20)
        GetUnitTab().TabIndex = 28
        GetUnitTab().Tag = ""
        GetUnitTab().Text = StringTable.GetString(-820948411)
        GetUnitTab().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TechnologyTab
        '
        GetTechnologyTab().BackColor = System.Drawing.Color.Transparent
        GetTechnologyTab().Cursor = System.Windows.Forms.Cursors.Hand
        GetTechnologyTab().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetTechnologyTab().ForeColor = System.Drawing.Color.Black
        GetTechnologyTab().Location = New System.Drawing.Point(256, 1)
        GetTechnologyTab().Name = StringTable.GetString(-820948364)
        GetTechnologyTab().Size = New System.Drawing.Size(120, 20)
        GetTechnologyTab().TabIndex = 29
        GetTechnologyTab().Tag = ""
        GetTechnologyTab().Text = StringTable.GetString(-820946248)
        GetTechnologyTab().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BuildingTab
        '
        GetBuildingTab().BackColor = System.Drawing.Color.Transparent
        GetBuildingTab().Cursor = System.Windows.Forms.Cursors.Hand
        GetBuildingTab().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetBuildingTab().ForeColor = System.Drawing.Color.Black
        GetBuildingTab().Location = New System.Drawing.Point(387, 1)
        GetBuildingTab().Name = StringTable.GetString(-820948324)
        GetBuildingTab().Size = New System.Drawing.Size(109, 20)
        GetBuildingTab().TabIndex = 30
        GetBuildingTab().Tag = ""
        GetBuildingTab().Text = StringTable.GetString(-820948348)
        GetBuildingTab().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DetailPanel
        '
        GetDetailPanel().Controls.Add(GetPictureBox2())
        GetDetailPanel().Controls.Add(GetPictureBox1())
        GetDetailPanel().Controls.Add(GetDetailLabel1())
        GetDetailPanel().Controls.Add(GetDetailLabel2())
        GetDetailPanel().Controls.Add(GetDetailPictureBox())
        GetDetailPanel().Controls.Add(GetDetailTitleLabel())
        GetDetailPanel().Controls.Add(GetDetailSubtitleLabel())
        GetDetailPanel().Controls.Add(GetDetailTextLabel())
        GetDetailPanel().Controls.Add(GetEconomyTab())
        GetDetailPanel().Controls.Add(GetUnitTab())
        GetDetailPanel().Controls.Add(GetTechnologyTab())
        GetDetailPanel().Controls.Add(GetBuildingTab())
        GetDetailPanel().Location = New System.Drawing.Point(0, 66)
        GetDetailPanel().Name = StringTable.GetString(-820948304)
        GetDetailPanel().Size = New System.Drawing.Size(1024, 702)
        GetDetailPanel().TabIndex = 58
        GetDetailPanel().Visible = False
        '
        'PictureBox2
        '
        GetPictureBox2().Image = CType(resources.GetObject(StringTable.GetString(-820948319)), System.Drawing.Image)
        GetPictureBox2().Location = New System.Drawing.Point(312, 256)
        GetPictureBox2().Name = StringTable.GetString(-820948273)
        GetPictureBox2().Size = New System.Drawing.Size(18, 17)
        GetPictureBox2().SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        GetPictureBox2().TabIndex = 64
        GetPictureBox2().TabStop = False
        GetPictureBox2().Visible = False
        '
        'PictureBox1
        '
        GetPictureBox1().Image = CType(resources.GetObject(StringTable.GetString(-820948225)), System.Drawing.Image)
        GetPictureBox1().Location = New System.Drawing.Point(392, 216)
        GetPictureBox1().Name = StringTable.GetString(-820948245)
        GetPictureBox1().Size = New System.Drawing.Size(18, 17)
        GetPictureBox1().SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        GetPictureBox1().TabIndex = 64
        GetPictureBox1().TabStop = False
        GetPictureBox1().Visible = False
        '
        'DetailLabel1
        '
        GetDetailLabel1().BackColor = System.Drawing.Color.Transparent
        GetDetailLabel1().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetDetailLabel1().ForeColor = System.Drawing.Color.Black
        GetDetailLabel1().Location = New System.Drawing.Point(584, 392)
        GetDetailLabel1().Name = StringTable.GetString(-820948199)
        GetDetailLabel1().Size = New System.Drawing.Size(336, 20)
        GetDetailLabel1().TabIndex = 63
        GetDetailLabel1().Tag = ""
        GetDetailLabel1().Text = StringTable.GetString(-820948411)
        GetDetailLabel1().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DetailLabel2
        '
        GetDetailLabel2().BackColor = System.Drawing.Color.Transparent
        GetDetailLabel2().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetDetailLabel2().ForeColor = System.Drawing.Color.Black
        GetDetailLabel2().Location = New System.Drawing.Point(584, 361)
        GetDetailLabel2().Name = StringTable.GetString(-820948222)
        GetDetailLabel2().Size = New System.Drawing.Size(336, 20)
        GetDetailLabel2().TabIndex = 62
        GetDetailLabel2().Tag = ""
        GetDetailLabel2().Text = StringTable.GetString(-820948411)
        GetDetailLabel2().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DetailPictureBox
        '
        GetDetailPictureBox().Location = New System.Drawing.Point(584, 136)
        GetDetailPictureBox().Name = StringTable.GetString(-820948179)
        GetDetailPictureBox().Size = New System.Drawing.Size(336, 215)
        GetDetailPictureBox().SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        GetDetailPictureBox().TabIndex = 61
        GetDetailPictureBox().TabStop = False
        GetDetailPictureBox().Visible = False
        '
        'DetailTitleLabel
        '
        GetDetailTitleLabel().BackColor = System.Drawing.Color.Transparent
        GetDetailTitleLabel().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetDetailTitleLabel().ForeColor = System.Drawing.Color.Yellow
        GetDetailTitleLabel().Location = New System.Drawing.Point(584, 102)
        GetDetailTitleLabel().Name = StringTable.GetString(-820948189)
        GetDetailTitleLabel().Size = New System.Drawing.Size(336, 26)
        GetDetailTitleLabel().TabIndex = 60
        GetDetailTitleLabel().Tag = ""
        GetDetailTitleLabel().Text = StringTable.GetString(-820948411)
        GetDetailTitleLabel().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DetailSubtitleLabel
        '
        GetDetailSubtitleLabel().BackColor = System.Drawing.Color.Transparent
        GetDetailSubtitleLabel().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetDetailSubtitleLabel().ForeColor = System.Drawing.Color.White
        GetDetailSubtitleLabel().Location = New System.Drawing.Point(584, 64)
        GetDetailSubtitleLabel().Name = StringTable.GetString(-820948152)
        GetDetailSubtitleLabel().Size = New System.Drawing.Size(344, 22)
        GetDetailSubtitleLabel().TabIndex = 59
        GetDetailSubtitleLabel().Tag = ""
        GetDetailSubtitleLabel().Text = StringTable.GetString(-820948411)
        GetDetailSubtitleLabel().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DetailTextLabel
        '
        GetDetailTextLabel().BackColor = System.Drawing.Color.Transparent
        GetDetailTextLabel().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetDetailTextLabel().ForeColor = System.Drawing.Color.Black
        GetDetailTextLabel().Location = New System.Drawing.Point(592, 426)
        GetDetailTextLabel().Name = StringTable.GetString(-820948110)
        GetDetailTextLabel().Size = New System.Drawing.Size(320, 205)
        GetDetailTextLabel().TabIndex = 58
        GetDetailTextLabel().Tag = ""
        GetDetailTextLabel().Text = StringTable.GetString(-820948438)
        GetDetailTextLabel().TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TopPanel
        '
        GetTopPanel().Controls.Add(GetPictureBox3())
        GetTopPanel().Controls.Add(GetPictureBox4())
        GetTopPanel().Controls.Add(GetPictureBox5())
        GetTopPanel().Controls.Add(GetSlider1())
        GetTopPanel().Controls.Add(GetIconLabel1())
        GetTopPanel().Controls.Add(GetSlider2())
        GetTopPanel().Controls.Add(GetIconLabel2())
        GetTopPanel().Controls.Add(GetValueLabel1())
        GetTopPanel().Controls.Add(GetValueLabel2())
        GetTopPanel().Controls.Add(GetValueLabel3())
        GetTopPanel().Controls.Add(GetValueLabel4())
        GetTopPanel().Controls.Add(GetTotalLabel1())
        GetTopPanel().Controls.Add(GetTotalLabel2())
        GetTopPanel().Controls.Add(GetValueLabel5())
        GetTopPanel().Controls.Add(GetValueLabel6())
        GetTopPanel().Controls.Add(GetCloseLabel())
        GetTopPanel().Controls.Add(GetSlider3())
        GetTopPanel().Controls.Add(GetIconLabel3())
        GetTopPanel().Controls.Add(GetHeaderTab1())
        GetTopPanel().Controls.Add(GetHeaderTab2())
        GetTopPanel().Controls.Add(GetHeaderTab3())
        GetTopPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetTopPanel().Location = New System.Drawing.Point(0, 0)
        GetTopPanel().Name = StringTable.GetString(-820948065)
        GetTopPanel().Size = New System.Drawing.Size(1024, 66)
        GetTopPanel().TabIndex = 59
        '
        'PictureBox3
        '
        GetPictureBox3().Image = CType(resources.GetObject(StringTable.GetString(-820948081)), System.Drawing.Image)
        GetPictureBox3().Location = New System.Drawing.Point(869, 47)
        GetPictureBox3().Name = StringTable.GetString(-820948046)
        GetPictureBox3().Size = New System.Drawing.Size(18, 17)
        GetPictureBox3().SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        GetPictureBox3().TabIndex = 65
        GetPictureBox3().TabStop = False
        '
        'PictureBox4
        '
        GetPictureBox4().Image = CType(resources.GetObject(StringTable.GetString(-820948001)), System.Drawing.Image)
        GetPictureBox4().Location = New System.Drawing.Point(589, 47)
        GetPictureBox4().Name = StringTable.GetString(-820948030)
        GetPictureBox4().Size = New System.Drawing.Size(18, 17)
        GetPictureBox4().SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        GetPictureBox4().TabIndex = 65
        GetPictureBox4().TabStop = False
        '
        'PictureBox5
        '
        GetPictureBox5().Image = CType(resources.GetObject(StringTable.GetString(-820947985)), System.Drawing.Image)
        GetPictureBox5().Location = New System.Drawing.Point(309, 47)
        GetPictureBox5().Name = StringTable.GetString(-820950004)
        GetPictureBox5().Size = New System.Drawing.Size(18, 17)
        GetPictureBox5().SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        GetPictureBox5().TabIndex = 65
        GetPictureBox5().TabStop = False
        '
        'Slider1
        '
        GetSlider1().BackColor = System.Drawing.Color.Transparent
        GetSlider1().Image = CType(resources.GetObject(StringTable.GetString(-820949957)), System.Drawing.Image)
        GetSlider1().SetChecked(False)
        GetSlider1().Location = New System.Drawing.Point(728, 48)
        GetSlider1().Name = StringTable.GetString(-820949934)
        GetSlider1().Size = New System.Drawing.Size(7, 13)
        GetSlider1().TabIndex = 46
        '
        'IconLabel1
        '
        GetIconLabel1().BackColor = System.Drawing.Color.Transparent
        GetIconLabel1().Image = CType(resources.GetObject(StringTable.GetString(-820949901)), System.Drawing.Image)
        GetIconLabel1().Location = New System.Drawing.Point(696, 27)
        GetIconLabel1().Name = StringTable.GetString(-820949875)
        GetIconLabel1().Size = New System.Drawing.Size(7, 13)
        GetIconLabel1().TabIndex = 45
        '
        'Slider2
        '
        GetSlider2().BackColor = System.Drawing.Color.Transparent
        GetSlider2().Image = CType(resources.GetObject(StringTable.GetString(-820949839)), System.Drawing.Image)
        GetSlider2().SetChecked(False)
        GetSlider2().Location = New System.Drawing.Point(520, 48)
        GetSlider2().Name = StringTable.GetString(-820949817)
        GetSlider2().Size = New System.Drawing.Size(7, 13)
        GetSlider2().TabIndex = 44
        '
        'IconLabel2
        '
        GetIconLabel2().BackColor = System.Drawing.Color.Transparent
        GetIconLabel2().Image = CType(resources.GetObject(StringTable.GetString(-820949729)), System.Drawing.Image)
        GetIconLabel2().Location = New System.Drawing.Point(488, 27)
        GetIconLabel2().Name = StringTable.GetString(-820949712)
        GetIconLabel2().Size = New System.Drawing.Size(7, 13)
        GetIconLabel2().TabIndex = 43
        '
        'ValueLabel1
        '
        GetValueLabel1().AutoSize = True
        GetValueLabel1().BackColor = System.Drawing.Color.Transparent
        GetValueLabel1().Font = New System.Drawing.Font(StringTable.GetString(-820949677), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetValueLabel1().ForeColor = System.Drawing.Color.Yellow
        GetValueLabel1().Location = New System.Drawing.Point(606, 48)
        GetValueLabel1().Name = StringTable.GetString(-820949642)
        GetValueLabel1().Size = New System.Drawing.Size(30, 13)
        GetValueLabel1().TabIndex = 42
        GetValueLabel1().Text = StringTable.GetString(-820949610)
        '
        'ValueLabel2
        '
        GetValueLabel2().AutoSize = True
        GetValueLabel2().BackColor = System.Drawing.Color.Transparent
        GetValueLabel2().Font = New System.Drawing.Font(StringTable.GetString(-820949677), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetValueLabel2().ForeColor = System.Drawing.Color.Yellow
        GetValueLabel2().Location = New System.Drawing.Point(606, 26)
        GetValueLabel2().Name = StringTable.GetString(-820949624)
        GetValueLabel2().Size = New System.Drawing.Size(30, 13)
        GetValueLabel2().TabIndex = 41
        GetValueLabel2().Text = StringTable.GetString(-820949610)
        '
        'ValueLabel3
        '
        GetValueLabel3().AutoSize = True
        GetValueLabel3().BackColor = System.Drawing.Color.Transparent
        GetValueLabel3().Font = New System.Drawing.Font(StringTable.GetString(-820949677), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetValueLabel3().ForeColor = System.Drawing.Color.Yellow
        GetValueLabel3().Location = New System.Drawing.Point(328, 48)
        GetValueLabel3().Name = StringTable.GetString(-820949581)
        GetValueLabel3().Size = New System.Drawing.Size(30, 13)
        GetValueLabel3().TabIndex = 40
        GetValueLabel3().Text = StringTable.GetString(-820949610)
        '
        'ValueLabel4
        '
        GetValueLabel4().AutoSize = True
        GetValueLabel4().BackColor = System.Drawing.Color.Transparent
        GetValueLabel4().Font = New System.Drawing.Font(StringTable.GetString(-820949677), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetValueLabel4().ForeColor = System.Drawing.Color.Yellow
        GetValueLabel4().Location = New System.Drawing.Point(328, 26)
        GetValueLabel4().Name = StringTable.GetString(-820949558)
        GetValueLabel4().Size = New System.Drawing.Size(30, 13)
        GetValueLabel4().TabIndex = 39
        GetValueLabel4().Text = StringTable.GetString(-820949610)
        '
        'TotalLabel1
        '
        GetTotalLabel1().AutoSize = True
        GetTotalLabel1().BackColor = System.Drawing.Color.Transparent
        GetTotalLabel1().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetTotalLabel1().ForeColor = System.Drawing.Color.Yellow
        GetTotalLabel1().Location = New System.Drawing.Point(888, 46)
        GetTotalLabel1().Name = StringTable.GetString(-820949532)
        GetTotalLabel1().Size = New System.Drawing.Size(67, 16)
        GetTotalLabel1().TabIndex = 38
        GetTotalLabel1().Text = StringTable.GetString(-820949495)
        '
        'TotalLabel2
        '
        GetTotalLabel2().AutoSize = True
        GetTotalLabel2().BackColor = System.Drawing.Color.Transparent
        GetTotalLabel2().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetTotalLabel2().ForeColor = System.Drawing.Color.Yellow
        GetTotalLabel2().Location = New System.Drawing.Point(888, 24)
        GetTotalLabel2().Name = StringTable.GetString(-820949446)
        GetTotalLabel2().Size = New System.Drawing.Size(55, 16)
        GetTotalLabel2().TabIndex = 37
        GetTotalLabel2().Text = StringTable.GetString(-820949470)
        '
        'ValueLabel5
        '
        GetValueLabel5().AutoSize = True
        GetValueLabel5().BackColor = System.Drawing.Color.Transparent
        GetValueLabel5().Font = New System.Drawing.Font(StringTable.GetString(-820949677), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetValueLabel5().ForeColor = System.Drawing.Color.Yellow
        GetValueLabel5().Location = New System.Drawing.Point(48, 48)
        GetValueLabel5().Name = StringTable.GetString(-820949424)
        GetValueLabel5().Size = New System.Drawing.Size(30, 13)
        GetValueLabel5().TabIndex = 36
        GetValueLabel5().Text = StringTable.GetString(-820949610)
        '
        'ValueLabel6
        '
        GetValueLabel6().AutoSize = True
        GetValueLabel6().BackColor = System.Drawing.Color.Transparent
        GetValueLabel6().Font = New System.Drawing.Font(StringTable.GetString(-820949677), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetValueLabel6().ForeColor = System.Drawing.Color.Yellow
        GetValueLabel6().Location = New System.Drawing.Point(48, 26)
        GetValueLabel6().Name = StringTable.GetString(-820949390)
        GetValueLabel6().Size = New System.Drawing.Size(30, 13)
        GetValueLabel6().TabIndex = 0
        GetValueLabel6().Text = StringTable.GetString(-820949610)
        '
        'CloseLabel
        '
        GetCloseLabel().BackColor = System.Drawing.Color.Transparent
        GetCloseLabel().Cursor = System.Windows.Forms.Cursors.Hand
        GetCloseLabel().Location = New System.Drawing.Point(960, 0)
        GetCloseLabel().Name = StringTable.GetString(-820905776)
        GetCloseLabel().Size = New System.Drawing.Size(25, 23)
        GetCloseLabel().TabIndex = 33
        '
        'Slider3
        '
        GetSlider3().BackColor = System.Drawing.Color.Transparent
        GetSlider3().Image = CType(resources.GetObject(StringTable.GetString(-820949353)), System.Drawing.Image)
        GetSlider3().SetChecked(False)
        GetSlider3().Location = New System.Drawing.Point(224, 48)
        GetSlider3().Name = StringTable.GetString(-820949336)
        GetSlider3().Size = New System.Drawing.Size(7, 13)
        GetSlider3().TabIndex = 35
        '
        'IconLabel3
        '
        GetIconLabel3().BackColor = System.Drawing.Color.Transparent
        GetIconLabel3().Image = CType(resources.GetObject(StringTable.GetString(-820949301)), System.Drawing.Image)
        GetIconLabel3().Location = New System.Drawing.Point(192, 27)
        GetIconLabel3().Name = StringTable.GetString(-820949273)
        GetIconLabel3().Size = New System.Drawing.Size(7, 13)
        GetIconLabel3().TabIndex = 34
        '
        'HeaderTab1
        '
        GetHeaderTab1().BackColor = System.Drawing.Color.Transparent
        GetHeaderTab1().Cursor = System.Windows.Forms.Cursors.Hand
        GetHeaderTab1().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetHeaderTab1().ForeColor = System.Drawing.Color.Red
        GetHeaderTab1().Location = New System.Drawing.Point(80, 0)
        GetHeaderTab1().Name = StringTable.GetString(-820949243)
        GetHeaderTab1().Size = New System.Drawing.Size(224, 20)
        GetHeaderTab1().TabIndex = 30
        GetHeaderTab1().Tag = ""
        GetHeaderTab1().Text = StringTable.GetString(-820948438)
        GetHeaderTab1().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HeaderTab2
        '
        GetHeaderTab2().BackColor = System.Drawing.Color.Transparent
        GetHeaderTab2().Cursor = System.Windows.Forms.Cursors.Hand
        GetHeaderTab2().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetHeaderTab2().ForeColor = System.Drawing.Color.Black
        GetHeaderTab2().Location = New System.Drawing.Point(364, 0)
        GetHeaderTab2().Name = StringTable.GetString(-820949200)
        GetHeaderTab2().Size = New System.Drawing.Size(221, 20)
        GetHeaderTab2().TabIndex = 31
        GetHeaderTab2().Tag = ""
        GetHeaderTab2().Text = StringTable.GetString(-820948411)
        GetHeaderTab2().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HeaderTab3
        '
        GetHeaderTab3().BackColor = System.Drawing.Color.Transparent
        GetHeaderTab3().Cursor = System.Windows.Forms.Cursors.Hand
        GetHeaderTab3().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetHeaderTab3().ForeColor = System.Drawing.Color.Black
        GetHeaderTab3().Location = New System.Drawing.Point(640, 0)
        GetHeaderTab3().Name = StringTable.GetString(-820949160)
        GetHeaderTab3().Size = New System.Drawing.Size(224, 20)
        GetHeaderTab3().TabIndex = 32
        GetHeaderTab3().Tag = ""
        GetHeaderTab3().Text = StringTable.GetString(-820946248)
        GetHeaderTab3().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CardPanel
        '
        GetCardPanel().Controls.Add(GetMarkerImage1())
        GetCardPanel().Controls.Add(GetMarkerImage2())
        GetCardPanel().Controls.Add(GetCardImage1())
        GetCardPanel().Controls.Add(GetCard1Line4())
        GetCardPanel().Controls.Add(GetCard1Line3())
        GetCardPanel().Controls.Add(GetCard1Line2())
        GetCardPanel().Controls.Add(GetCard1Line1())
        GetCardPanel().Controls.Add(GetCardImage2())
        GetCardPanel().Controls.Add(GetCard2Line4())
        GetCardPanel().Controls.Add(GetCard2Line3())
        GetCardPanel().Controls.Add(GetCard2Line2())
        GetCardPanel().Controls.Add(GetCard2Line1())
        GetCardPanel().Controls.Add(GetCardImage3())
        GetCardPanel().Controls.Add(GetCard3Line4())
        GetCardPanel().Controls.Add(GetCard3Line3())
        GetCardPanel().Controls.Add(GetCard3Line2())
        GetCardPanel().Controls.Add(GetCard3Line1())
        GetCardPanel().Controls.Add(GetCardImage4())
        GetCardPanel().Controls.Add(GetCard4Line4())
        GetCardPanel().Controls.Add(GetCard4Line3())
        GetCardPanel().Controls.Add(GetCard4Line2())
        GetCardPanel().Controls.Add(GetCard4Line1())
        GetCardPanel().Controls.Add(GetCardImage5())
        GetCardPanel().Controls.Add(GetCard5Line4())
        GetCardPanel().Controls.Add(GetCard5Line3())
        GetCardPanel().Controls.Add(GetCard5Line2())
        GetCardPanel().Controls.Add(GetCard5Line1())
        GetCardPanel().Controls.Add(GetCardImage6())
        GetCardPanel().Controls.Add(GetCard6Line4())
        GetCardPanel().Controls.Add(GetCard6Line3())
        GetCardPanel().Controls.Add(GetCard6Line2())
        GetCardPanel().Controls.Add(GetCard6Line1())
        GetCardPanel().Location = New System.Drawing.Point(0, 66)
        GetCardPanel().Name = StringTable.GetString(-820949175)
        GetCardPanel().Size = New System.Drawing.Size(1024, 702)
        GetCardPanel().TabIndex = 64
        '
        'MarkerImage1
        '
        GetMarkerImage1().BackColor = System.Drawing.Color.Transparent
        GetMarkerImage1().Image = CType(resources.GetObject(StringTable.GetString(-820949132)), System.Drawing.Image)
        GetMarkerImage1().Location = New System.Drawing.Point(16, 72)
        GetMarkerImage1().Name = StringTable.GetString(-820949149)
        GetMarkerImage1().Size = New System.Drawing.Size(60, 34)
        GetMarkerImage1().TabIndex = 69
        GetMarkerImage1().Visible = False
        '
        'MarkerImage2
        '
        GetMarkerImage2().BackColor = System.Drawing.Color.Transparent
        GetMarkerImage2().Image = CType(resources.GetObject(StringTable.GetString(-820949108)), System.Drawing.Image)
        GetMarkerImage2().Location = New System.Drawing.Point(16, 32)
        GetMarkerImage2().Name = StringTable.GetString(-820949068)
        GetMarkerImage2().Size = New System.Drawing.Size(60, 34)
        GetMarkerImage2().TabIndex = 68
        GetMarkerImage2().Visible = False
        '
        'CardImage1
        '
        GetCardImage1().BackColor = System.Drawing.Color.Transparent
        GetCardImage1().Image = CType(resources.GetObject(StringTable.GetString(-820949082)), System.Drawing.Image)
        GetCardImage1().Location = New System.Drawing.Point(885, 573)
        GetCardImage1().Name = StringTable.GetString(-820949052)
        GetCardImage1().Size = New System.Drawing.Size(60, 34)
        GetCardImage1().TabIndex = 67
        '
        'Card1Line4
        '
        GetCard1Line4().AutoSize = True
        GetCard1Line4().BackColor = System.Drawing.Color.Transparent
        GetCard1Line4().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard1Line4().ForeColor = System.Drawing.Color.White
        GetCard1Line4().Location = New System.Drawing.Point(799, 595)
        GetCard1Line4().Name = StringTable.GetString(-820949012)
        GetCard1Line4().Size = New System.Drawing.Size(28, 15)
        GetCard1Line4().TabIndex = 66
        GetCard1Line4().Text = StringTable.GetString(-820951013)
        '
        'Card1Line3
        '
        GetCard1Line3().AutoSize = True
        GetCard1Line3().BackColor = System.Drawing.Color.Transparent
        GetCard1Line3().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard1Line3().ForeColor = System.Drawing.Color.White
        GetCard1Line3().Location = New System.Drawing.Point(799, 580)
        GetCard1Line3().Name = StringTable.GetString(-820951026)
        GetCard1Line3().Size = New System.Drawing.Size(34, 15)
        GetCard1Line3().TabIndex = 65
        GetCard1Line3().Text = StringTable.GetString(-820950992)
        '
        'Card1Line2
        '
        GetCard1Line2().AutoSize = True
        GetCard1Line2().BackColor = System.Drawing.Color.Transparent
        GetCard1Line2().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard1Line2().ForeColor = System.Drawing.Color.White
        GetCard1Line2().Location = New System.Drawing.Point(799, 565)
        GetCard1Line2().Name = StringTable.GetString(-820951004)
        GetCard1Line2().Size = New System.Drawing.Size(83, 15)
        GetCard1Line2().TabIndex = 64
        GetCard1Line2().Text = StringTable.GetString(-820950967)
        '
        'Card1Line1
        '
        GetCard1Line1().AutoSize = True
        GetCard1Line1().BackColor = System.Drawing.Color.Transparent
        GetCard1Line1().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard1Line1().ForeColor = System.Drawing.Color.White
        GetCard1Line1().Location = New System.Drawing.Point(799, 550)
        GetCard1Line1().Name = StringTable.GetString(-820950927)
        GetCard1Line1().Size = New System.Drawing.Size(116, 15)
        GetCard1Line1().TabIndex = 63
        GetCard1Line1().Text = StringTable.GetString(-820950886)
        '
        'CardImage2
        '
        GetCardImage2().BackColor = System.Drawing.Color.Transparent
        GetCardImage2().Image = CType(resources.GetObject(StringTable.GetString(-820950856)), System.Drawing.Image)
        GetCardImage2().Location = New System.Drawing.Point(885, 321)
        GetCardImage2().Name = StringTable.GetString(-820950818)
        GetCardImage2().Size = New System.Drawing.Size(60, 34)
        GetCardImage2().TabIndex = 62
        '
        'Card2Line4
        '
        GetCard2Line4().AutoSize = True
        GetCard2Line4().BackColor = System.Drawing.Color.Transparent
        GetCard2Line4().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard2Line4().ForeColor = System.Drawing.Color.White
        GetCard2Line4().Location = New System.Drawing.Point(799, 343)
        GetCard2Line4().Name = StringTable.GetString(-820950842)
        GetCard2Line4().Size = New System.Drawing.Size(28, 15)
        GetCard2Line4().TabIndex = 61
        GetCard2Line4().Text = StringTable.GetString(-820951013)
        '
        'Card2Line3
        '
        GetCard2Line3().AutoSize = True
        GetCard2Line3().BackColor = System.Drawing.Color.Transparent
        GetCard2Line3().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard2Line3().ForeColor = System.Drawing.Color.White
        GetCard2Line3().Location = New System.Drawing.Point(799, 328)
        GetCard2Line3().Name = StringTable.GetString(-820950803)
        GetCard2Line3().Size = New System.Drawing.Size(34, 15)
        GetCard2Line3().TabIndex = 60
        GetCard2Line3().Text = StringTable.GetString(-820950992)
        '
        'Card2Line2
        '
        GetCard2Line2().AutoSize = True
        GetCard2Line2().BackColor = System.Drawing.Color.Transparent
        GetCard2Line2().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard2Line2().ForeColor = System.Drawing.Color.White
        GetCard2Line2().Location = New System.Drawing.Point(799, 313)
        GetCard2Line2().Name = StringTable.GetString(-820950761)
        GetCard2Line2().Size = New System.Drawing.Size(83, 15)
        GetCard2Line2().TabIndex = 59
        GetCard2Line2().Text = StringTable.GetString(-820950967)
        '
        'Card2Line1
        '
        GetCard2Line1().AutoSize = True
        GetCard2Line1().BackColor = System.Drawing.Color.Transparent
        GetCard2Line1().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard2Line1().ForeColor = System.Drawing.Color.White
        GetCard2Line1().Location = New System.Drawing.Point(799, 298)
        GetCard2Line1().Name = StringTable.GetString(-820950732)
        GetCard2Line1().Size = New System.Drawing.Size(116, 15)
        GetCard2Line1().TabIndex = 58
        GetCard2Line1().Text = StringTable.GetString(-820950886)
        '
        'CardImage3
        '
        GetCardImage3().BackColor = System.Drawing.Color.Transparent
        GetCardImage3().Image = CType(resources.GetObject(StringTable.GetString(-820950691)), System.Drawing.Image)
        GetCardImage3().Location = New System.Drawing.Point(885, 69)
        GetCardImage3().Name = StringTable.GetString(-820950717)
        GetCardImage3().Size = New System.Drawing.Size(60, 34)
        GetCardImage3().TabIndex = 57
        '
        'Card3Line4
        '
        GetCard3Line4().AutoSize = True
        GetCard3Line4().BackColor = System.Drawing.Color.Transparent
        GetCard3Line4().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard3Line4().ForeColor = System.Drawing.Color.White
        GetCard3Line4().Location = New System.Drawing.Point(799, 91)
        GetCard3Line4().Name = StringTable.GetString(-820950677)
        GetCard3Line4().Size = New System.Drawing.Size(28, 15)
        GetCard3Line4().TabIndex = 56
        GetCard3Line4().Text = StringTable.GetString(-820951013)
        '
        'Card3Line3
        '
        GetCard3Line3().AutoSize = True
        GetCard3Line3().BackColor = System.Drawing.Color.Transparent
        GetCard3Line3().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard3Line3().ForeColor = System.Drawing.Color.White
        GetCard3Line3().Location = New System.Drawing.Point(799, 76)
        GetCard3Line3().Name = StringTable.GetString(-820950638)
        GetCard3Line3().Size = New System.Drawing.Size(34, 15)
        GetCard3Line3().TabIndex = 55
        GetCard3Line3().Text = StringTable.GetString(-820950992)
        '
        'Card3Line2
        '
        GetCard3Line2().AutoSize = True
        GetCard3Line2().BackColor = System.Drawing.Color.Transparent
        GetCard3Line2().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard3Line2().ForeColor = System.Drawing.Color.White
        GetCard3Line2().Location = New System.Drawing.Point(799, 61)
        GetCard3Line2().Name = StringTable.GetString(-820950604)
        GetCard3Line2().Size = New System.Drawing.Size(83, 15)
        GetCard3Line2().TabIndex = 54
        GetCard3Line2().Text = StringTable.GetString(-820950967)
        '
        'Card3Line1
        '
        GetCard3Line1().AutoSize = True
        GetCard3Line1().BackColor = System.Drawing.Color.Transparent
        GetCard3Line1().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard3Line1().ForeColor = System.Drawing.Color.White
        GetCard3Line1().Location = New System.Drawing.Point(799, 46)
        GetCard3Line1().Name = StringTable.GetString(-820950567)
        GetCard3Line1().Size = New System.Drawing.Size(116, 15)
        GetCard3Line1().TabIndex = 53
        GetCard3Line1().Text = StringTable.GetString(-820950886)
        '
        'CardImage4
        '
        GetCardImage4().BackColor = System.Drawing.Color.Transparent
        GetCardImage4().Image = CType(resources.GetObject(StringTable.GetString(-820950590)), System.Drawing.Image)
        GetCardImage4().Location = New System.Drawing.Point(466, 462)
        GetCardImage4().Name = StringTable.GetString(-820950560)
        GetCardImage4().Size = New System.Drawing.Size(60, 34)
        GetCardImage4().TabIndex = 52
        '
        'Card4Line4
        '
        GetCard4Line4().AutoSize = True
        GetCard4Line4().BackColor = System.Drawing.Color.Transparent
        GetCard4Line4().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard4Line4().ForeColor = System.Drawing.Color.White
        GetCard4Line4().Location = New System.Drawing.Point(380, 484)
        GetCard4Line4().Name = StringTable.GetString(-820950520)
        GetCard4Line4().Size = New System.Drawing.Size(28, 15)
        GetCard4Line4().TabIndex = 51
        GetCard4Line4().Text = StringTable.GetString(-820951013)
        '
        'Card4Line3
        '
        GetCard4Line3().AutoSize = True
        GetCard4Line3().BackColor = System.Drawing.Color.Transparent
        GetCard4Line3().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard4Line3().ForeColor = System.Drawing.Color.White
        GetCard4Line3().Location = New System.Drawing.Point(380, 469)
        GetCard4Line3().Name = StringTable.GetString(-820950473)
        GetCard4Line3().Size = New System.Drawing.Size(34, 15)
        GetCard4Line3().TabIndex = 50
        GetCard4Line3().Text = StringTable.GetString(-820950992)
        '
        'Card4Line2
        '
        GetCard4Line2().AutoSize = True
        GetCard4Line2().BackColor = System.Drawing.Color.Transparent
        GetCard4Line2().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard4Line2().ForeColor = System.Drawing.Color.White
        GetCard4Line2().Location = New System.Drawing.Point(380, 454)
        GetCard4Line2().Name = StringTable.GetString(-820950439)
        GetCard4Line2().Size = New System.Drawing.Size(83, 15)
        GetCard4Line2().TabIndex = 49
        GetCard4Line2().Text = StringTable.GetString(-820950967)
        '
        'Card4Line1
        '
        GetCard4Line1().AutoSize = True
        GetCard4Line1().BackColor = System.Drawing.Color.Transparent
        GetCard4Line1().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard4Line1().ForeColor = System.Drawing.Color.White
        GetCard4Line1().Location = New System.Drawing.Point(380, 439)
        GetCard4Line1().Name = StringTable.GetString(-820950402)
        GetCard4Line1().Size = New System.Drawing.Size(116, 15)
        GetCard4Line1().TabIndex = 48
        GetCard4Line1().Text = StringTable.GetString(-820950886)
        '
        'CardImage5
        '
        GetCardImage5().BackColor = System.Drawing.Color.Transparent
        GetCardImage5().Image = CType(resources.GetObject(StringTable.GetString(-820950425)), System.Drawing.Image)
        GetCardImage5().Location = New System.Drawing.Point(312, 86)
        GetCardImage5().Name = StringTable.GetString(-820950395)
        GetCardImage5().Size = New System.Drawing.Size(60, 34)
        GetCardImage5().TabIndex = 47
        '
        'Card5Line4
        '
        GetCard5Line4().AutoSize = True
        GetCard5Line4().BackColor = System.Drawing.Color.Transparent
        GetCard5Line4().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard5Line4().ForeColor = System.Drawing.Color.White
        GetCard5Line4().Location = New System.Drawing.Point(226, 108)
        GetCard5Line4().Name = StringTable.GetString(-820950355)
        GetCard5Line4().Size = New System.Drawing.Size(28, 15)
        GetCard5Line4().TabIndex = 46
        GetCard5Line4().Text = StringTable.GetString(-820951013)
        '
        'Card5Line3
        '
        GetCard5Line3().AutoSize = True
        GetCard5Line3().BackColor = System.Drawing.Color.Transparent
        GetCard5Line3().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard5Line3().ForeColor = System.Drawing.Color.White
        GetCard5Line3().Location = New System.Drawing.Point(226, 93)
        GetCard5Line3().Name = StringTable.GetString(-820950316)
        GetCard5Line3().Size = New System.Drawing.Size(34, 15)
        GetCard5Line3().TabIndex = 45
        GetCard5Line3().Text = StringTable.GetString(-820950992)
        '
        'Card5Line2
        '
        GetCard5Line2().AutoSize = True
        GetCard5Line2().BackColor = System.Drawing.Color.Transparent
        GetCard5Line2().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard5Line2().ForeColor = System.Drawing.Color.White
        GetCard5Line2().Location = New System.Drawing.Point(226, 78)
        GetCard5Line2().Name = StringTable.GetString(-820950274)
        GetCard5Line2().Size = New System.Drawing.Size(83, 15)
        GetCard5Line2().TabIndex = 44
        GetCard5Line2().Text = StringTable.GetString(-820950967)
        '
        'Card5Line1
        '
        GetCard5Line1().AutoSize = True
        GetCard5Line1().BackColor = System.Drawing.Color.Transparent
        GetCard5Line1().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard5Line1().ForeColor = System.Drawing.Color.White
        GetCard5Line1().Location = New System.Drawing.Point(226, 63)
        GetCard5Line1().Name = StringTable.GetString(-820950301)
        GetCard5Line1().Size = New System.Drawing.Size(116, 15)
        GetCard5Line1().TabIndex = 43
        GetCard5Line1().Text = StringTable.GetString(-820950886)
        '
        'CardImage6
        '
        GetCardImage6().BackColor = System.Drawing.Color.Transparent
        GetCardImage6().Image = CType(resources.GetObject(StringTable.GetString(-820950268)), System.Drawing.Image)
        GetCardImage6().Location = New System.Drawing.Point(229, 284)
        GetCardImage6().Name = StringTable.GetString(-820950230)
        GetCardImage6().Size = New System.Drawing.Size(60, 34)
        GetCardImage6().TabIndex = 42
        '
        'Card6Line4
        '
        GetCard6Line4().AutoSize = True
        GetCard6Line4().BackColor = System.Drawing.Color.Transparent
        GetCard6Line4().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard6Line4().ForeColor = System.Drawing.Color.White
        GetCard6Line4().Location = New System.Drawing.Point(143, 306)
        GetCard6Line4().Name = StringTable.GetString(-820950190)
        GetCard6Line4().Size = New System.Drawing.Size(28, 15)
        GetCard6Line4().TabIndex = 41
        GetCard6Line4().Text = StringTable.GetString(-820951013)
        '
        'Card6Line3
        '
        GetCard6Line3().AutoSize = True
        GetCard6Line3().BackColor = System.Drawing.Color.Transparent
        GetCard6Line3().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard6Line3().ForeColor = System.Drawing.Color.White
        GetCard6Line3().Location = New System.Drawing.Point(143, 291)
        GetCard6Line3().Name = StringTable.GetString(-820950151)
        GetCard6Line3().Size = New System.Drawing.Size(34, 15)
        GetCard6Line3().TabIndex = 40
        GetCard6Line3().Text = StringTable.GetString(-820950992)
        '
        'Card6Line2
        '
        GetCard6Line2().AutoSize = True
        GetCard6Line2().BackColor = System.Drawing.Color.Transparent
        GetCard6Line2().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard6Line2().ForeColor = System.Drawing.Color.White
        GetCard6Line2().Location = New System.Drawing.Point(143, 276)
        GetCard6Line2().Name = StringTable.GetString(-820950173)
        GetCard6Line2().Size = New System.Drawing.Size(83, 15)
        GetCard6Line2().TabIndex = 39
        GetCard6Line2().Text = StringTable.GetString(-820950967)
        '
        'Card6Line1
        '
        GetCard6Line1().AutoSize = True
        GetCard6Line1().BackColor = System.Drawing.Color.Transparent
        GetCard6Line1().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetCard6Line1().ForeColor = System.Drawing.Color.White
        GetCard6Line1().Location = New System.Drawing.Point(143, 261)
        GetCard6Line1().Name = StringTable.GetString(-820950144)
        GetCard6Line1().Size = New System.Drawing.Size(116, 15)
        GetCard6Line1().TabIndex = 38
        GetCard6Line1().Text = StringTable.GetString(-820950886)
        '
        'InfoLabel1
        '
        GetInfoLabel1().AutoSize = True
        GetInfoLabel1().BackColor = System.Drawing.Color.Transparent
        GetInfoLabel1().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetInfoLabel1().ForeColor = System.Drawing.Color.White
        GetInfoLabel1().Location = New System.Drawing.Point(264, 582)
        GetInfoLabel1().Name = StringTable.GetString(-820950103)
        GetInfoLabel1().Size = New System.Drawing.Size(116, 15)
        GetInfoLabel1().TabIndex = 70
        GetInfoLabel1().Text = StringTable.GetString(-820950886)
        '
        'InfoLabel2
        '
        GetInfoLabel2().AutoSize = True
        GetInfoLabel2().BackColor = System.Drawing.Color.Transparent
        GetInfoLabel2().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetInfoLabel2().ForeColor = System.Drawing.Color.White
        GetInfoLabel2().Location = New System.Drawing.Point(264, 597)
        GetInfoLabel2().Name = StringTable.GetString(-820950064)
        GetInfoLabel2().Size = New System.Drawing.Size(83, 15)
        GetInfoLabel2().TabIndex = 71
        GetInfoLabel2().Text = StringTable.GetString(-820950967)
        '
        'InfoLabel3
        '
        GetInfoLabel3().AutoSize = True
        GetInfoLabel3().BackColor = System.Drawing.Color.Transparent
        GetInfoLabel3().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetInfoLabel3().ForeColor = System.Drawing.Color.White
        GetInfoLabel3().Location = New System.Drawing.Point(264, 612)
        GetInfoLabel3().Name = StringTable.GetString(-820950021)
        GetInfoLabel3().Size = New System.Drawing.Size(34, 15)
        GetInfoLabel3().TabIndex = 72
        GetInfoLabel3().Text = StringTable.GetString(-820950992)
        '
        'InfoLabel4
        '
        GetInfoLabel4().AutoSize = True
        GetInfoLabel4().BackColor = System.Drawing.Color.Transparent
        GetInfoLabel4().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetInfoLabel4().ForeColor = System.Drawing.Color.White
        GetInfoLabel4().Location = New System.Drawing.Point(80, 46)
        GetInfoLabel4().Name = StringTable.GetString(-820950045)
        GetInfoLabel4().Size = New System.Drawing.Size(116, 15)
        GetInfoLabel4().TabIndex = 75
        GetInfoLabel4().Text = StringTable.GetString(-820950886)
        '
        'InfoLabel5
        '
        GetInfoLabel5().AutoSize = True
        GetInfoLabel5().BackColor = System.Drawing.Color.Transparent
        GetInfoLabel5().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetInfoLabel5().ForeColor = System.Drawing.Color.White
        GetInfoLabel5().Location = New System.Drawing.Point(80, 61)
        GetInfoLabel5().Name = StringTable.GetString(-820952054)
        GetInfoLabel5().Size = New System.Drawing.Size(83, 15)
        GetInfoLabel5().TabIndex = 76
        GetInfoLabel5().Text = StringTable.GetString(-820950967)
        '
        'InfoLabel6
        '
        GetInfoLabel6().AutoSize = True
        GetInfoLabel6().BackColor = System.Drawing.Color.Transparent
        GetInfoLabel6().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetInfoLabel6().ForeColor = System.Drawing.Color.White
        GetInfoLabel6().Location = New System.Drawing.Point(80, 76)
        GetInfoLabel6().Name = StringTable.GetString(-820952019)
        GetInfoLabel6().Size = New System.Drawing.Size(34, 15)
        GetInfoLabel6().TabIndex = 77
        GetInfoLabel6().Text = StringTable.GetString(-820950992)
        '
        'InfoImageLabel
        '
        GetInfoImageLabel().BackColor = System.Drawing.Color.Transparent
        GetInfoImageLabel().Image = CType(resources.GetObject(StringTable.GetString(-820951979)), System.Drawing.Image)
        GetInfoImageLabel().Location = New System.Drawing.Point(152, 92)
        GetInfoImageLabel().Name = StringTable.GetString(-820951948)
        GetInfoImageLabel().Size = New System.Drawing.Size(30, 17)
        GetInfoImageLabel().TabIndex = 79
        '
        'HeaderLabel1
        '
        GetHeaderLabel1().AutoSize = True
        GetHeaderLabel1().BackColor = System.Drawing.Color.Transparent
        GetHeaderLabel1().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetHeaderLabel1().ForeColor = System.Drawing.Color.White
        GetHeaderLabel1().Location = New System.Drawing.Point(66, 369)
        GetHeaderLabel1().Name = StringTable.GetString(-820951907)
        GetHeaderLabel1().Size = New System.Drawing.Size(116, 15)
        GetHeaderLabel1().TabIndex = 80
        GetHeaderLabel1().Text = StringTable.GetString(-820950886)
        '
        'HeaderLabel2
        '
        GetHeaderLabel2().AutoSize = True
        GetHeaderLabel2().BackColor = System.Drawing.Color.Transparent
        GetHeaderLabel2().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetHeaderLabel2().ForeColor = System.Drawing.Color.White
        GetHeaderLabel2().Location = New System.Drawing.Point(66, 384)
        GetHeaderLabel2().Name = StringTable.GetString(-820951932)
        GetHeaderLabel2().Size = New System.Drawing.Size(83, 15)
        GetHeaderLabel2().TabIndex = 81
        GetHeaderLabel2().Text = StringTable.GetString(-820950967)
        '
        'HeaderLabel3
        '
        GetHeaderLabel3().AutoSize = True
        GetHeaderLabel3().BackColor = System.Drawing.Color.Transparent
        GetHeaderLabel3().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetHeaderLabel3().ForeColor = System.Drawing.Color.White
        GetHeaderLabel3().Location = New System.Drawing.Point(66, 399)
        GetHeaderLabel3().Name = StringTable.GetString(-820951889)
        GetHeaderLabel3().Size = New System.Drawing.Size(96, 15)
        GetHeaderLabel3().TabIndex = 82
        GetHeaderLabel3().Text = StringTable.GetString(-820951849)
        '
        'RowLabel1
        '
        GetRowLabel1().AutoSize = True
        GetRowLabel1().BackColor = System.Drawing.Color.Transparent
        GetRowLabel1().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetRowLabel1().ForeColor = System.Drawing.Color.White
        GetRowLabel1().Location = New System.Drawing.Point(434, 217)
        GetRowLabel1().Name = StringTable.GetString(-820951815)
        GetRowLabel1().Size = New System.Drawing.Size(116, 15)
        GetRowLabel1().TabIndex = 85
        GetRowLabel1().Text = StringTable.GetString(-820950886)
        '
        'RowLabel2
        '
        GetRowLabel2().AutoSize = True
        GetRowLabel2().BackColor = System.Drawing.Color.Transparent
        GetRowLabel2().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetRowLabel2().ForeColor = System.Drawing.Color.White
        GetRowLabel2().Location = New System.Drawing.Point(434, 232)
        GetRowLabel2().Name = StringTable.GetString(-820951840)
        GetRowLabel2().Size = New System.Drawing.Size(83, 15)
        GetRowLabel2().TabIndex = 86
        GetRowLabel2().Text = StringTable.GetString(-820950967)
        '
        'RowLabel3
        '
        GetRowLabel3().AutoSize = True
        GetRowLabel3().BackColor = System.Drawing.Color.Transparent
        GetRowLabel3().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetRowLabel3().ForeColor = System.Drawing.Color.White
        GetRowLabel3().Location = New System.Drawing.Point(434, 247)
        GetRowLabel3().Name = StringTable.GetString(-820951797)
        GetRowLabel3().Size = New System.Drawing.Size(34, 15)
        GetRowLabel3().TabIndex = 87
        GetRowLabel3().Text = StringTable.GetString(-820950992)
        '
        'RowLabel4
        '
        GetRowLabel4().AutoSize = True
        GetRowLabel4().BackColor = System.Drawing.Color.Transparent
        GetRowLabel4().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetRowLabel4().ForeColor = System.Drawing.Color.White
        GetRowLabel4().Location = New System.Drawing.Point(824, 75)
        GetRowLabel4().Name = StringTable.GetString(-820951757)
        GetRowLabel4().Size = New System.Drawing.Size(116, 15)
        GetRowLabel4().TabIndex = 90
        GetRowLabel4().Text = StringTable.GetString(-820950886)
        '
        'RowLabel5
        '
        GetRowLabel5().AutoSize = True
        GetRowLabel5().BackColor = System.Drawing.Color.Transparent
        GetRowLabel5().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetRowLabel5().ForeColor = System.Drawing.Color.White
        GetRowLabel5().Location = New System.Drawing.Point(824, 90)
        GetRowLabel5().Name = StringTable.GetString(-820951718)
        GetRowLabel5().Size = New System.Drawing.Size(83, 15)
        GetRowLabel5().TabIndex = 91
        GetRowLabel5().Text = StringTable.GetString(-820950967)
        '
        'RowLabel6
        '
        GetRowLabel6().AutoSize = True
        GetRowLabel6().BackColor = System.Drawing.Color.Transparent
        GetRowLabel6().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetRowLabel6().ForeColor = System.Drawing.Color.White
        GetRowLabel6().Location = New System.Drawing.Point(824, 105)
        GetRowLabel6().Name = StringTable.GetString(-820951683)
        GetRowLabel6().Size = New System.Drawing.Size(34, 15)
        GetRowLabel6().TabIndex = 92
        GetRowLabel6().Text = StringTable.GetString(-820950992)
        '
        'RowLabel7
        '
        GetRowLabel7().AutoSize = True
        GetRowLabel7().BackColor = System.Drawing.Color.Transparent
        GetRowLabel7().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetRowLabel7().ForeColor = System.Drawing.Color.White
        GetRowLabel7().Location = New System.Drawing.Point(544, 560)
        GetRowLabel7().Name = StringTable.GetString(-820951707)
        GetRowLabel7().Size = New System.Drawing.Size(116, 15)
        GetRowLabel7().TabIndex = 95
        GetRowLabel7().Text = StringTable.GetString(-820950886)
        '
        'RowLabel8
        '
        GetRowLabel8().AutoSize = True
        GetRowLabel8().BackColor = System.Drawing.Color.Transparent
        GetRowLabel8().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetRowLabel8().ForeColor = System.Drawing.Color.White
        GetRowLabel8().Location = New System.Drawing.Point(544, 575)
        GetRowLabel8().Name = StringTable.GetString(-820951668)
        GetRowLabel8().Size = New System.Drawing.Size(83, 15)
        GetRowLabel8().TabIndex = 96
        GetRowLabel8().Text = StringTable.GetString(-820950967)
        '
        'RowLabel9
        '
        GetRowLabel9().AutoSize = True
        GetRowLabel9().BackColor = System.Drawing.Color.Transparent
        GetRowLabel9().Font = New System.Drawing.Font(StringTable.GetString(-820905819), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        GetRowLabel9().ForeColor = System.Drawing.Color.White
        GetRowLabel9().Location = New System.Drawing.Point(544, 590)
        GetRowLabel9().Name = StringTable.GetString(-820951625)
        GetRowLabel9().Size = New System.Drawing.Size(34, 15)
        GetRowLabel9().TabIndex = 97
        GetRowLabel9().Text = StringTable.GetString(-820950992)
        '
        'IconImageBox1
        '
        GetIconImageBox1().BackColor = System.Drawing.Color.Transparent
        GetIconImageBox1().Image = CType(resources.GetObject(StringTable.GetString(-820951585)), System.Drawing.Image)
        GetIconImageBox1().Location = New System.Drawing.Point(56, 176)
        GetIconImageBox1().Name = StringTable.GetString(-820951613)
        GetIconImageBox1().Size = New System.Drawing.Size(30, 17)
        GetIconImageBox1().TabIndex = 100
        GetIconImageBox1().Visible = False
        '
        'IconImageBox2
        '
        GetIconImageBox2().BackColor = System.Drawing.Color.Transparent
        GetIconImageBox2().Image = CType(resources.GetObject(StringTable.GetString(-820951575)), System.Drawing.Image)
        GetIconImageBox2().Location = New System.Drawing.Point(56, 216)
        GetIconImageBox2().Name = StringTable.GetString(-820951538)
        GetIconImageBox2().Size = New System.Drawing.Size(30, 17)
        GetIconImageBox2().TabIndex = 101
        GetIconImageBox2().Visible = False
        '
        'ContentPanel
        '
        GetContentPanel().Controls.Add(GetRowLabel12())
        GetContentPanel().Controls.Add(GetRowLabel13())
        GetContentPanel().Controls.Add(GetRowLabel14())
        GetContentPanel().Controls.Add(GetRowLabel15())
        GetContentPanel().Controls.Add(GetRowLabel16())
        GetContentPanel().Controls.Add(GetRowLabel17())
        GetContentPanel().Controls.Add(GetRowLabel18())
        GetContentPanel().Controls.Add(GetRowLabel19())
        GetContentPanel().Controls.Add(GetRowLabel20())
        GetContentPanel().Controls.Add(GetRowLabel21())
        GetContentPanel().Controls.Add(GetRowLabel22())
        GetContentPanel().Controls.Add(GetIconImageBox2())
        GetContentPanel().Controls.Add(GetIconImageBox1())
        GetContentPanel().Controls.Add(GetRowLabel9())
        GetContentPanel().Controls.Add(GetRowLabel8())
        GetContentPanel().Controls.Add(GetRowLabel7())
        GetContentPanel().Controls.Add(GetRowLabel6())
        GetContentPanel().Controls.Add(GetRowLabel5())
        GetContentPanel().Controls.Add(GetRowLabel4())
        GetContentPanel().Controls.Add(GetRowLabel3())
        GetContentPanel().Controls.Add(GetRowLabel2())
        GetContentPanel().Controls.Add(GetRowLabel1())
        GetContentPanel().Controls.Add(GetHeaderLabel3())
        GetContentPanel().Controls.Add(GetHeaderLabel2())
        GetContentPanel().Controls.Add(GetHeaderLabel1())
        GetContentPanel().Controls.Add(GetInfoImageLabel())
        GetContentPanel().Controls.Add(GetInfoLabel6())
        GetContentPanel().Controls.Add(GetInfoLabel5())
        GetContentPanel().Controls.Add(GetInfoLabel4())
        GetContentPanel().Controls.Add(GetInfoLabel3())
        GetContentPanel().Controls.Add(GetInfoLabel2())
        GetContentPanel().Controls.Add(GetInfoLabel1())
        GetContentPanel().Location = New System.Drawing.Point(0, 66)
        GetContentPanel().Name = StringTable.GetString(-820951499)
        GetContentPanel().Size = New System.Drawing.Size(1024, 702)
        GetContentPanel().TabIndex = 64
        GetContentPanel().Visible = False
        '
        'RowLabel12
        '
        GetRowLabel12().BackColor = System.Drawing.Color.Transparent
        GetRowLabel12().Image = CType(resources.GetObject(StringTable.GetString(-820951459)), System.Drawing.Image)
        GetRowLabel12().Location = New System.Drawing.Point(936, 118)
        GetRowLabel12().Name = StringTable.GetString(-820951427)
        GetRowLabel12().Size = New System.Drawing.Size(30, 17)
        GetRowLabel12().TabIndex = 112
        '
        'RowLabel13
        '
        GetRowLabel13().BackColor = System.Drawing.Color.Transparent
        GetRowLabel13().Image = CType(resources.GetObject(StringTable.GetString(-820951449)), System.Drawing.Image)
        GetRowLabel13().Location = New System.Drawing.Point(896, 118)
        GetRowLabel13().Name = StringTable.GetString(-820951418)
        GetRowLabel13().Size = New System.Drawing.Size(30, 17)
        GetRowLabel13().TabIndex = 111
        '
        'RowLabel14
        '
        GetRowLabel14().BackColor = System.Drawing.Color.Transparent
        GetRowLabel14().Image = CType(resources.GetObject(StringTable.GetString(-820951377)), System.Drawing.Image)
        GetRowLabel14().Location = New System.Drawing.Point(656, 606)
        GetRowLabel14().Name = StringTable.GetString(-820951345)
        GetRowLabel14().Size = New System.Drawing.Size(30, 17)
        GetRowLabel14().TabIndex = 110
        '
        'RowLabel15
        '
        GetRowLabel15().BackColor = System.Drawing.Color.Transparent
        GetRowLabel15().Image = CType(resources.GetObject(StringTable.GetString(-820951311)), System.Drawing.Image)
        GetRowLabel15().Location = New System.Drawing.Point(616, 606)
        GetRowLabel15().Name = StringTable.GetString(-820951280)
        GetRowLabel15().Size = New System.Drawing.Size(30, 17)
        GetRowLabel15().TabIndex = 109
        '
        'RowLabel16
        '
        GetRowLabel16().BackColor = System.Drawing.Color.Transparent
        GetRowLabel16().Image = CType(resources.GetObject(StringTable.GetString(-820951239)), System.Drawing.Image)
        GetRowLabel16().Location = New System.Drawing.Point(544, 262)
        GetRowLabel16().Name = StringTable.GetString(-820951207)
        GetRowLabel16().Size = New System.Drawing.Size(30, 17)
        GetRowLabel16().TabIndex = 108
        '
        'RowLabel17
        '
        GetRowLabel17().BackColor = System.Drawing.Color.Transparent
        GetRowLabel17().Image = CType(resources.GetObject(StringTable.GetString(-820951229)), System.Drawing.Image)
        GetRowLabel17().Location = New System.Drawing.Point(504, 262)
        GetRowLabel17().Name = StringTable.GetString(-820951198)
        GetRowLabel17().Size = New System.Drawing.Size(30, 17)
        GetRowLabel17().TabIndex = 107
        '
        'RowLabel18
        '
        GetRowLabel18().BackColor = System.Drawing.Color.Transparent
        GetRowLabel18().Image = CType(resources.GetObject(StringTable.GetString(-820951157)), System.Drawing.Image)
        GetRowLabel18().Location = New System.Drawing.Point(376, 628)
        GetRowLabel18().Name = StringTable.GetString(-820951125)
        GetRowLabel18().Size = New System.Drawing.Size(30, 17)
        GetRowLabel18().TabIndex = 106
        '
        'RowLabel19
        '
        GetRowLabel19().BackColor = System.Drawing.Color.Transparent
        GetRowLabel19().Image = CType(resources.GetObject(StringTable.GetString(-820951091)), System.Drawing.Image)
        GetRowLabel19().Location = New System.Drawing.Point(336, 628)
        GetRowLabel19().Name = StringTable.GetString(-820951060)
        GetRowLabel19().Size = New System.Drawing.Size(30, 17)
        GetRowLabel19().TabIndex = 105
        '
        'RowLabel20
        '
        GetRowLabel20().BackColor = System.Drawing.Color.Transparent
        GetRowLabel20().Image = CType(resources.GetObject(StringTable.GetString(-820953067)), System.Drawing.Image)
        GetRowLabel20().Location = New System.Drawing.Point(177, 414)
        GetRowLabel20().Name = StringTable.GetString(-820953035)
        GetRowLabel20().Size = New System.Drawing.Size(30, 17)
        GetRowLabel20().TabIndex = 104
        '
        'RowLabel21
        '
        GetRowLabel21().BackColor = System.Drawing.Color.Transparent
        GetRowLabel21().Image = CType(resources.GetObject(StringTable.GetString(-820952993)), System.Drawing.Image)
        GetRowLabel21().Location = New System.Drawing.Point(137, 414)
        GetRowLabel21().Name = StringTable.GetString(-820952962)
        GetRowLabel21().Size = New System.Drawing.Size(30, 17)
        GetRowLabel21().TabIndex = 103
        '
        'RowLabel22
        '
        GetRowLabel22().BackColor = System.Drawing.Color.Transparent
        GetRowLabel22().Image = CType(resources.GetObject(StringTable.GetString(-820952985)), System.Drawing.Image)
        GetRowLabel22().Location = New System.Drawing.Point(192, 92)
        GetRowLabel22().Name = StringTable.GetString(-820952953)
        GetRowLabel22().Size = New System.Drawing.Size(30, 17)
        GetRowLabel22().TabIndex = 102
        '
        'frmResearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(GetDetailPanel())
        Me.Controls.Add(GetContentPanel())
        Me.Controls.Add(GetCardPanel())
        Me.Controls.Add(GetTopPanel())
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = StringTable.GetString(-820952919)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable.GetString(-820952869)
        GetDetailPanel().ResumeLayout(False)
        GetDetailPanel().PerformLayout()
        CType(GetPictureBox2(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetPictureBox1(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetDetailPictureBox(), System.ComponentModel.ISupportInitialize).EndInit()
        GetTopPanel().ResumeLayout(False)
        GetTopPanel().PerformLayout()
        CType(GetPictureBox3(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetPictureBox4(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetPictureBox5(), System.ComponentModel.ISupportInitialize).EndInit()
        GetCardPanel().ResumeLayout(False)
        GetCardPanel().PerformLayout()
        GetContentPanel().ResumeLayout(False)
        GetContentPanel().PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#Region "Designer accessors"

    ' InitializeComponent creates and lays out every control through these pairs; each pair
    ' stands for one designer field of frmResearch.vb.

    Private Function GetEconomyTab() As Label
        Return lblRSurveillance
    End Function
    Private Sub SetEconomyTab(ByVal value As Label)
        lblRSurveillance = value
    End Sub

    Private Function GetUnitTab() As Label
        Return lblRWeapons
    End Function
    Private Sub SetUnitTab(ByVal value As Label)
        lblRWeapons = value
    End Sub

    Private Function GetTechnologyTab() As Label
        Return lblRAssassination
    End Function
    Private Sub SetTechnologyTab(ByVal value As Label)
        lblRAssassination = value
    End Sub

    Private Function GetBuildingTab() As Label
        Return lblRInterrogation
    End Function
    Private Sub SetBuildingTab(ByVal value As Label)
        lblRInterrogation = value
    End Sub

    Private Function GetDetailPanel() As Panel
        Return pnlDevices
    End Function
    Private Sub SetDetailPanel(ByVal value As Panel)
        pnlDevices = value
    End Sub

    Private Function GetPictureBox2() As PictureBox
        Return picLocked
    End Function
    Private Sub SetPictureBox2(ByVal value As PictureBox)
        picLocked = value
    End Sub

    Private Function GetPictureBox1() As PictureBox
        Return picOpen
    End Function
    Private Sub SetPictureBox1(ByVal value As PictureBox)
        picOpen = value
    End Sub

    Private Function GetDetailLabel1() As Label
        Return lblMonthsToDeliver
    End Function
    Private Sub SetDetailLabel1(ByVal value As Label)
        lblMonthsToDeliver = value
    End Sub

    Private Function GetDetailLabel2() As Label
        Return lblTechUnits
    End Function
    Private Sub SetDetailLabel2(ByVal value As Label)
        lblTechUnits = value
    End Sub

    Private Function GetDetailPictureBox() As PictureBox
        Return picItem
    End Function
    Private Sub SetDetailPictureBox(ByVal value As PictureBox)
        picItem = value
    End Sub

    Private Function GetDetailTitleLabel() As Label
        Return lblResearching
    End Function
    Private Sub SetDetailTitleLabel(ByVal value As Label)
        lblResearching = value
    End Sub

    Private Function GetDetailSubtitleLabel() As Label
        Return lblSelectedItemName
    End Function
    Private Sub SetDetailSubtitleLabel(ByVal value As Label)
        lblSelectedItemName = value
    End Sub

    Private Function GetDetailTextLabel() As Label
        Return lblDescription
    End Function
    Private Sub SetDetailTextLabel(ByVal value As Label)
        lblDescription = value
    End Sub

    Private Function GetTopPanel() As Panel
        Return pnlPanels
    End Function
    Private Sub SetTopPanel(ByVal value As Panel)
        pnlPanels = value
    End Sub

    Private Function GetPictureBox3() As PictureBox
        Return picDevicesLock
    End Function
    Private Sub SetPictureBox3(ByVal value As PictureBox)
        picDevicesLock = value
    End Sub

    Private Function GetPictureBox4() As PictureBox
        Return picNuclearLock
    End Function
    Private Sub SetPictureBox4(ByVal value As PictureBox)
        picNuclearLock = value
    End Sub

    Private Function GetPictureBox5() As PictureBox
        Return picSpaceRaceLock
    End Function
    Private Sub SetPictureBox5(ByVal value As PictureBox)
        picSpaceRaceLock = value
    End Sub

    Private Function GetSlider1() As AllocationSlider
        Return lblDevicesTechnologySlider
    End Function
    Private Sub SetSlider1(ByVal value As AllocationSlider)
        lblDevicesTechnologySlider = value
    End Sub

    Private Function GetIconLabel1() As Label
        Return lblDevicesMoneySlider
    End Function
    Private Sub SetIconLabel1(ByVal value As Label)
        lblDevicesMoneySlider = value
    End Sub

    Private Function GetSlider2() As AllocationSlider
        Return lblNuclearWeaponsTechnologySlider
    End Function
    Private Sub SetSlider2(ByVal value As AllocationSlider)
        lblNuclearWeaponsTechnologySlider = value
    End Sub

    Private Function GetIconLabel2() As Label
        Return lblNuclearWeaponsMoneySlider
    End Function
    Private Sub SetIconLabel2(ByVal value As Label)
        lblNuclearWeaponsMoneySlider = value
    End Sub

    Private Function GetValueLabel1() As Label
        Return lblDevicesTechnologyValue
    End Function
    Private Sub SetValueLabel1(ByVal value As Label)
        lblDevicesTechnologyValue = value
    End Sub

    Private Function GetValueLabel2() As Label
        Return lblDevicesMoneyValue
    End Function
    Private Sub SetValueLabel2(ByVal value As Label)
        lblDevicesMoneyValue = value
    End Sub

    Private Function GetValueLabel3() As Label
        Return lblNuclearWeaponsTechnologyValue
    End Function
    Private Sub SetValueLabel3(ByVal value As Label)
        lblNuclearWeaponsTechnologyValue = value
    End Sub

    Private Function GetValueLabel4() As Label
        Return lblNuclearWeaponsMoneyValue
    End Function
    Private Sub SetValueLabel4(ByVal value As Label)
        lblNuclearWeaponsMoneyValue = value
    End Sub

    Private Function GetTotalLabel1() As Label
        Return lblTechnologyAllocated
    End Function
    Private Sub SetTotalLabel1(ByVal value As Label)
        lblTechnologyAllocated = value
    End Sub

    Private Function GetTotalLabel2() As Label
        Return lblMoneyAllocated
    End Function
    Private Sub SetTotalLabel2(ByVal value As Label)
        lblMoneyAllocated = value
    End Sub

    Private Function GetValueLabel5() As Label
        Return lblSpaceRaceTechnologyValue
    End Function
    Private Sub SetValueLabel5(ByVal value As Label)
        lblSpaceRaceTechnologyValue = value
    End Sub

    Private Function GetValueLabel6() As Label
        Return lblSpaceRaceMoneyValue
    End Function
    Private Sub SetValueLabel6(ByVal value As Label)
        lblSpaceRaceMoneyValue = value
    End Sub

    Private Function GetCloseLabel() As Label
        Return lblClose
    End Function
    Private Sub SetCloseLabel(ByVal value As Label)
        lblClose = value
    End Sub

    Private Function GetSlider3() As AllocationSlider
        Return lblSpaceRaceTechnologySlider
    End Function
    Private Sub SetSlider3(ByVal value As AllocationSlider)
        lblSpaceRaceTechnologySlider = value
    End Sub

    Private Function GetIconLabel3() As Label
        Return lblSpaceRaceMoneySlider
    End Function
    Private Sub SetIconLabel3(ByVal value As Label)
        lblSpaceRaceMoneySlider = value
    End Sub

    Private Function GetHeaderTab1() As Label
        Return lblSpaceRace
    End Function
    Private Sub SetHeaderTab1(ByVal value As Label)
        lblSpaceRace = value
    End Sub

    Private Function GetHeaderTab2() As Label
        Return lblNuclearWeapons
    End Function
    Private Sub SetHeaderTab2(ByVal value As Label)
        lblNuclearWeapons = value
    End Sub

    Private Function GetHeaderTab3() As Label
        Return lblDevices
    End Function
    Private Sub SetHeaderTab3(ByVal value As Label)
        lblDevices = value
    End Sub

    Private Function GetCardPanel() As Panel
        Return pnlSpaceRace
    End Function
    Private Sub SetCardPanel(ByVal value As Panel)
        pnlSpaceRace = value
    End Sub

    Private Function GetMarkerImage1() As Label
        Return lblUSAFlag
    End Function
    Private Sub SetMarkerImage1(ByVal value As Label)
        lblUSAFlag = value
    End Sub

    Private Function GetMarkerImage2() As Label
        Return lblCCCPFlag
    End Function
    Private Sub SetMarkerImage2(ByVal value As Label)
        lblCCCPFlag = value
    End Sub

    Private Function GetCardImage1() As Label
        Return lblSpaceRaceFlag1
    End Function
    Private Sub SetCardImage1(ByVal value As Label)
        lblSpaceRaceFlag1 = value
    End Sub

    Private Function GetCard1Line4() As Label
        Return lblSpaceRaceAdd1
    End Function
    Private Sub SetCard1Line4(ByVal value As Label)
        lblSpaceRaceAdd1 = value
    End Sub

    Private Function GetCard1Line3() As Label
        Return lblSpaceRaceMonths1
    End Function
    Private Sub SetCard1Line3(ByVal value As Label)
        lblSpaceRaceMonths1 = value
    End Sub

    Private Function GetCard1Line2() As Label
        Return lblSpaceRaceTechUnits1
    End Function
    Private Sub SetCard1Line2(ByVal value As Label)
        lblSpaceRaceTechUnits1 = value
    End Sub

    Private Function GetCard1Line1() As Label
        Return lblSpaceRaceTitle1
    End Function
    Private Sub SetCard1Line1(ByVal value As Label)
        lblSpaceRaceTitle1 = value
    End Sub

    Private Function GetCardImage2() As Label
        Return lblSpaceRaceFlag2
    End Function
    Private Sub SetCardImage2(ByVal value As Label)
        lblSpaceRaceFlag2 = value
    End Sub

    Private Function GetCard2Line4() As Label
        Return lblSpaceRaceAdd2
    End Function
    Private Sub SetCard2Line4(ByVal value As Label)
        lblSpaceRaceAdd2 = value
    End Sub

    Private Function GetCard2Line3() As Label
        Return lblSpaceRaceMonths2
    End Function
    Private Sub SetCard2Line3(ByVal value As Label)
        lblSpaceRaceMonths2 = value
    End Sub

    Private Function GetCard2Line2() As Label
        Return lblSpaceRaceTechUnits2
    End Function
    Private Sub SetCard2Line2(ByVal value As Label)
        lblSpaceRaceTechUnits2 = value
    End Sub

    Private Function GetCard2Line1() As Label
        Return lblSpaceRaceTitle2
    End Function
    Private Sub SetCard2Line1(ByVal value As Label)
        lblSpaceRaceTitle2 = value
    End Sub

    Private Function GetCardImage3() As Label
        Return lblSpaceRaceFlag3
    End Function
    Private Sub SetCardImage3(ByVal value As Label)
        lblSpaceRaceFlag3 = value
    End Sub

    Private Function GetCard3Line4() As Label
        Return lblSpaceRaceAdd3
    End Function
    Private Sub SetCard3Line4(ByVal value As Label)
        lblSpaceRaceAdd3 = value
    End Sub

    Private Function GetCard3Line3() As Label
        Return lblSpaceRaceMonths3
    End Function
    Private Sub SetCard3Line3(ByVal value As Label)
        lblSpaceRaceMonths3 = value
    End Sub

    Private Function GetCard3Line2() As Label
        Return lblSpaceRaceTechUnits3
    End Function
    Private Sub SetCard3Line2(ByVal value As Label)
        lblSpaceRaceTechUnits3 = value
    End Sub

    Private Function GetCard3Line1() As Label
        Return lblSpaceRaceTitle3
    End Function
    Private Sub SetCard3Line1(ByVal value As Label)
        lblSpaceRaceTitle3 = value
    End Sub

    Private Function GetCardImage4() As Label
        Return lblSpaceRaceFlag4
    End Function
    Private Sub SetCardImage4(ByVal value As Label)
        lblSpaceRaceFlag4 = value
    End Sub

    Private Function GetCard4Line4() As Label
        Return lblSpaceRaceAdd4
    End Function
    Private Sub SetCard4Line4(ByVal value As Label)
        lblSpaceRaceAdd4 = value
    End Sub

    Private Function GetCard4Line3() As Label
        Return lblSpaceRaceMonths4
    End Function
    Private Sub SetCard4Line3(ByVal value As Label)
        lblSpaceRaceMonths4 = value
    End Sub

    Private Function GetCard4Line2() As Label
        Return lblSpaceRaceTechUnits4
    End Function
    Private Sub SetCard4Line2(ByVal value As Label)
        lblSpaceRaceTechUnits4 = value
    End Sub

    Private Function GetCard4Line1() As Label
        Return lblSpaceRaceTitle4
    End Function
    Private Sub SetCard4Line1(ByVal value As Label)
        lblSpaceRaceTitle4 = value
    End Sub

    Private Function GetCardImage5() As Label
        Return lblSpaceRaceFlag5
    End Function
    Private Sub SetCardImage5(ByVal value As Label)
        lblSpaceRaceFlag5 = value
    End Sub

    Private Function GetCard5Line4() As Label
        Return lblSpaceRaceAdd5
    End Function
    Private Sub SetCard5Line4(ByVal value As Label)
        lblSpaceRaceAdd5 = value
    End Sub

    Private Function GetCard5Line3() As Label
        Return lblSpaceRaceMonths5
    End Function
    Private Sub SetCard5Line3(ByVal value As Label)
        lblSpaceRaceMonths5 = value
    End Sub

    Private Function GetCard5Line2() As Label
        Return lblSpaceRaceTechUnits5
    End Function
    Private Sub SetCard5Line2(ByVal value As Label)
        lblSpaceRaceTechUnits5 = value
    End Sub

    Private Function GetCard5Line1() As Label
        Return lblSpaceRaceTitle5
    End Function
    Private Sub SetCard5Line1(ByVal value As Label)
        lblSpaceRaceTitle5 = value
    End Sub

    Private Function GetCardImage6() As Label
        Return lblSpaceRaceFlag6
    End Function
    Private Sub SetCardImage6(ByVal value As Label)
        lblSpaceRaceFlag6 = value
    End Sub

    Private Function GetCard6Line4() As Label
        Return lblSpaceRaceAdd6
    End Function
    Private Sub SetCard6Line4(ByVal value As Label)
        lblSpaceRaceAdd6 = value
    End Sub

    Private Function GetCard6Line3() As Label
        Return lblSpaceRaceMonths6
    End Function
    Private Sub SetCard6Line3(ByVal value As Label)
        lblSpaceRaceMonths6 = value
    End Sub

    Private Function GetCard6Line2() As Label
        Return lblSpaceRaceTechUnits6
    End Function
    Private Sub SetCard6Line2(ByVal value As Label)
        lblSpaceRaceTechUnits6 = value
    End Sub

    Private Function GetCard6Line1() As Label
        Return lblSpaceRaceTitle6
    End Function
    Private Sub SetCard6Line1(ByVal value As Label)
        lblSpaceRaceTitle6 = value
    End Sub

    Private Function GetInfoLabel1() As Label
        Return lblNuclearTitle1
    End Function
    Private Sub SetInfoLabel1(ByVal value As Label)
        lblNuclearTitle1 = value
    End Sub

    Private Function GetInfoLabel2() As Label
        Return lblNuclearTechUnits1
    End Function
    Private Sub SetInfoLabel2(ByVal value As Label)
        lblNuclearTechUnits1 = value
    End Sub

    Private Function GetInfoLabel3() As Label
        Return lblNuclearMonths1
    End Function
    Private Sub SetInfoLabel3(ByVal value As Label)
        lblNuclearMonths1 = value
    End Sub

    Private Function GetInfoLabel4() As Label
        Return lblNuclearTitle3
    End Function
    Private Sub SetInfoLabel4(ByVal value As Label)
        lblNuclearTitle3 = value
    End Sub

    Private Function GetInfoLabel5() As Label
        Return lblNuclearTechUnits3
    End Function
    Private Sub SetInfoLabel5(ByVal value As Label)
        lblNuclearTechUnits3 = value
    End Sub

    Private Function GetInfoLabel6() As Label
        Return lblNuclearMonths3
    End Function
    Private Sub SetInfoLabel6(ByVal value As Label)
        lblNuclearMonths3 = value
    End Sub

    Private Function GetInfoImageLabel() As Label
        Return lblNuclearFlagUSA3
    End Function
    Private Sub SetInfoImageLabel(ByVal value As Label)
        lblNuclearFlagUSA3 = value
    End Sub

    Private Function GetHeaderLabel1() As Label
        Return lblNuclearTitle2
    End Function
    Private Sub SetHeaderLabel1(ByVal value As Label)
        lblNuclearTitle2 = value
    End Sub

    Private Function GetHeaderLabel2() As Label
        Return lblNuclearTechUnits2
    End Function
    Private Sub SetHeaderLabel2(ByVal value As Label)
        lblNuclearTechUnits2 = value
    End Sub

    Private Function GetHeaderLabel3() As Label
        Return lblNuclearMonths2
    End Function
    Private Sub SetHeaderLabel3(ByVal value As Label)
        lblNuclearMonths2 = value
    End Sub

    Private Function GetRowLabel1() As Label
        Return lblNuclearTitle4
    End Function
    Private Sub SetRowLabel1(ByVal value As Label)
        lblNuclearTitle4 = value
    End Sub

    Private Function GetRowLabel2() As Label
        Return lblNuclearTechUnits4
    End Function
    Private Sub SetRowLabel2(ByVal value As Label)
        lblNuclearTechUnits4 = value
    End Sub

    Private Function GetRowLabel3() As Label
        Return lblNuclearMonths4
    End Function
    Private Sub SetRowLabel3(ByVal value As Label)
        lblNuclearMonths4 = value
    End Sub

    Private Function GetRowLabel4() As Label
        Return lblNuclearTitle5
    End Function
    Private Sub SetRowLabel4(ByVal value As Label)
        lblNuclearTitle5 = value
    End Sub

    Private Function GetRowLabel5() As Label
        Return lblNuclearTechUnits5
    End Function
    Private Sub SetRowLabel5(ByVal value As Label)
        lblNuclearTechUnits5 = value
    End Sub

    Private Function GetRowLabel6() As Label
        Return lblNuclearMonths5
    End Function
    Private Sub SetRowLabel6(ByVal value As Label)
        lblNuclearMonths5 = value
    End Sub

    Private Function GetRowLabel7() As Label
        Return lblNuclearTitle6
    End Function
    Private Sub SetRowLabel7(ByVal value As Label)
        lblNuclearTitle6 = value
    End Sub

    Private Function GetRowLabel8() As Label
        Return lblNuclearTechUnits6
    End Function
    Private Sub SetRowLabel8(ByVal value As Label)
        lblNuclearTechUnits6 = value
    End Sub

    Private Function GetRowLabel9() As Label
        Return lblNuclearMonths6
    End Function
    Private Sub SetRowLabel9(ByVal value As Label)
        lblNuclearMonths6 = value
    End Sub

    Private Sub SetRowLabel10(ByVal value As Label)
        lblUSAFlagSmall = value
    End Sub
    ''' <summary>
    ''' The designer creates this flag as RowLabel10 and lays it out as IconImageBox1.
    ''' </summary>
    Private Function GetIconImageBox1() As Label
        Return lblUSAFlagSmall
    End Function
    Private Sub SetRowLabel11(ByVal value As Label)
        lblCCCPFlagSmall = value
    End Sub
    ''' <summary>
    ''' The designer creates this flag as RowLabel11 and lays it out as IconImageBox2.
    ''' </summary>
    Private Function GetIconImageBox2() As Label
        Return lblCCCPFlagSmall
    End Function

    Friend Function GetContentPanel() As Panel
        Return pnlNuclearWeapons
    End Function
    Private Sub SetContentPanel(ByVal value As Panel)
        pnlNuclearWeapons = value
    End Sub

    Private Function GetRowLabel12() As Label
        Return lblNuclearFlagCCCP5
    End Function
    Private Sub SetRowLabel12(ByVal value As Label)
        lblNuclearFlagCCCP5 = value
    End Sub

    Private Function GetRowLabel13() As Label
        Return lblNuclearFlagUSA5
    End Function
    Private Sub SetRowLabel13(ByVal value As Label)
        lblNuclearFlagUSA5 = value
    End Sub

    Private Function GetRowLabel14() As Label
        Return lblNuclearFlagCCCP6
    End Function
    Private Sub SetRowLabel14(ByVal value As Label)
        lblNuclearFlagCCCP6 = value
    End Sub

    Private Function GetRowLabel15() As Label
        Return lblNuclearFlagUSA6
    End Function
    Private Sub SetRowLabel15(ByVal value As Label)
        lblNuclearFlagUSA6 = value
    End Sub

    Private Function GetRowLabel16() As Label
        Return lblNuclearFlagCCCP4
    End Function
    Private Sub SetRowLabel16(ByVal value As Label)
        lblNuclearFlagCCCP4 = value
    End Sub

    Private Function GetRowLabel17() As Label
        Return lblNuclearFlagUSA4
    End Function
    Private Sub SetRowLabel17(ByVal value As Label)
        lblNuclearFlagUSA4 = value
    End Sub

    Private Function GetRowLabel18() As Label
        Return lblNuclearFlagCCCP1
    End Function
    Private Sub SetRowLabel18(ByVal value As Label)
        lblNuclearFlagCCCP1 = value
    End Sub

    Private Function GetRowLabel19() As Label
        Return lblNuclearFlagUSA1
    End Function
    Private Sub SetRowLabel19(ByVal value As Label)
        lblNuclearFlagUSA1 = value
    End Sub

    Private Function GetRowLabel20() As Label
        Return lblNuclearFlagCCCP2
    End Function
    Private Sub SetRowLabel20(ByVal value As Label)
        lblNuclearFlagCCCP2 = value
    End Sub

    Private Function GetRowLabel21() As Label
        Return lblNuclearFlagUSA2
    End Function
    Private Sub SetRowLabel21(ByVal value As Label)
        lblNuclearFlagUSA2 = value
    End Sub

    Private Function GetRowLabel22() As Label
        Return lblNuclearFlagCCCP3
    End Function
    Private Sub SetRowLabel22(ByVal value As Label)
        lblNuclearFlagCCCP3 = value
    End Sub

#End Region

#Region "Code accessors"

    ' The screen's code reaches the same designer fields under its own names.

    Private Function GetCategoryOneLabel() As Label
        Return lblRSurveillance
    End Function

    Private Function GetCategoryTwoLabel() As Label
        Return lblRWeapons
    End Function

    Private Function GetCategoryThreeLabel() As Label
        Return lblRAssassination
    End Function

    Private Function GetCategoryFourLabel() As Label
        Return lblRInterrogation
    End Function

    Private Function GetSpaceRaceLabel() As Label
        Return lblSpaceRace
    End Function

    Private Function GetNuclearWeaponsLabel() As Label
        Return lblNuclearWeapons
    End Function

    Private Function GetDevicesLabel() As Label
        Return lblDevices
    End Function

    Private Function GetSpaceRacePanel() As Panel
        Return pnlSpaceRace
    End Function

    Private Function GetDevicesPanel() As Panel
        Return pnlDevices
    End Function

    Private Function GetStatusLabel() As Label
        Return lblResearching
    End Function

    Private Function GetNameLabel() As Label
        Return lblSelectedItemName
    End Function

    Private Function GetTermLabel() As Label
        Return lblTechUnits
    End Function

    Private Function GetEstimateLabel() As Label
        Return lblMonthsToDeliver
    End Function

    Private Function GetDescriptionLabel() As Label
        Return lblDescription
    End Function

    Private Function GetItemPicture() As PictureBox
        Return picItem
    End Function

    Private Function GetTermLeftLabel1() As Label
        Return lblSpaceRaceMonths1
    End Function

    Private Function GetTermLeftLabel2() As Label
        Return lblSpaceRaceMonths2
    End Function

    Private Function GetTermLeftLabel3() As Label
        Return lblSpaceRaceMonths3
    End Function

    Private Function GetTermLeftLabel4() As Label
        Return lblSpaceRaceMonths4
    End Function

    Private Function GetTermLeftLabel5() As Label
        Return lblSpaceRaceMonths5
    End Function

    Private Function GetTermLeftLabel6() As Label
        Return lblSpaceRaceMonths6
    End Function

    Private Function GetTertiaryRowLabel1() As Label
        Return lblNuclearMonths1
    End Function

    Private Function GetTertiaryRowLabel3() As Label
        Return lblNuclearMonths3
    End Function

    Private Function GetQuaternaryRowLabel3() As Label
        Return lblNuclearFlagUSA3
    End Function

    Private Function GetQuaternaryRowLabel5() As Label
        Return lblNuclearFlagUSA5
    End Function

    Private Function GetWonderLabel() As Label
        Return lblSpaceRaceMoneySlider
    End Function

    Private Function GetTechLabel() As Label
        Return lblNuclearWeaponsMoneySlider
    End Function

    Private Function GetStateLabel() As Label
        Return lblDevicesMoneySlider
    End Function

    Private Function GetWonderBackgroundLabel() As AllocationSlider
        Return lblSpaceRaceTechnologySlider
    End Function

    Private Function GetPtLabel() As AllocationSlider
        Return lblNuclearWeaponsTechnologySlider
    End Function

    Private Function GetStateBackgroundLabel() As AllocationSlider
        Return lblDevicesTechnologySlider
    End Function

    Private Function GetWonderMeasureLabel() As Label
        Return lblSpaceRaceMoneyValue
    End Function

    Private Function GetTechMeasureLabel() As Label
        Return lblNuclearWeaponsMoneyValue
    End Function

    Private Function GetStateMeasureLabel() As Label
        Return lblDevicesMoneyValue
    End Function

    Private Function GetWonderBackgroundMeasureLabel() As Label
        Return lblSpaceRaceTechnologyValue
    End Function

    Private Function GetPtMeasureLabel() As Label
        Return lblNuclearWeaponsTechnologyValue
    End Function

    Private Function GetStateBackgroundMeasureLabel() As Label
        Return lblDevicesTechnologyValue
    End Function

    Private Function GetResearchItems() As List(Of LabelItem)
        Return lblResearchItems
    End Function

#End Region

End Class
