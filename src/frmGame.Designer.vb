Partial Class frmGame
    Inherits System.Windows.Forms.Form

    Friend WithEvents picForcePool As System.Windows.Forms.PictureBox
    Friend WithEvents picNetworks As System.Windows.Forms.PictureBox
    Friend WithEvents picBuild As System.Windows.Forms.PictureBox
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents kryptonNavigator1 As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents pagCountries As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents lblGovernment As System.Windows.Forms.Label
    Friend WithEvents lblPoliticalSymbol As System.Windows.Forms.Label
    Friend WithEvents lblStrategicImportance As System.Windows.Forms.Label
    Friend WithEvents lblLuxuriesLevel As System.Windows.Forms.Label
    Friend WithEvents lblLuxuriesLevelValue As System.Windows.Forms.Label
    Friend WithEvents lblStrategicImportanceValue As System.Windows.Forms.Label
    Friend WithEvents lblResourceNeedValue As System.Windows.Forms.Label
    Friend WithEvents lblResourceNeed As System.Windows.Forms.Label
    Friend WithEvents lblResourceProductionValue As System.Windows.Forms.Label
    Friend WithEvents lblMilitaryPowerValue As System.Windows.Forms.Label
    Friend WithEvents lblMilitaryPower As System.Windows.Forms.Label
    Friend WithEvents lblResourceProduction As System.Windows.Forms.Label
    Friend WithEvents lblTechnologyProductionValue As System.Windows.Forms.Label
    Friend WithEvents lblIncomeValue As System.Windows.Forms.Label
    Friend WithEvents lblIncome As System.Windows.Forms.Label
    Friend WithEvents lblTechnologyProduction As System.Windows.Forms.Label
    Friend WithEvents toolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblCommunismValue As System.Windows.Forms.Label
    Friend WithEvents lblCommunism As System.Windows.Forms.Label
    Friend WithEvents lblCapitalismValue As System.Windows.Forms.Label
    Friend WithEvents lblCapitalism As System.Windows.Forms.Label
    Friend WithEvents lblCountryName As System.Windows.Forms.Label
    Friend WithEvents picKissinger As System.Windows.Forms.PictureBox
    Friend WithEvents picPope As System.Windows.Forms.PictureBox
    Friend WithEvents picHoover As System.Windows.Forms.PictureBox
    Friend WithEvents picSpyBlue As System.Windows.Forms.PictureBox
    Friend WithEvents picAssassinBlue As System.Windows.Forms.PictureBox
    Friend WithEvents picPoliticalExpertBlue As System.Windows.Forms.PictureBox
    Friend WithEvents picTechnologyExpertBlue As System.Windows.Forms.PictureBox
    Friend WithEvents picResourceExpertBlue As System.Windows.Forms.PictureBox
    Friend WithEvents picFinancialExpertBlue As System.Windows.Forms.PictureBox
    Friend WithEvents picMilitaryExpertBlue As System.Windows.Forms.PictureBox
    Friend WithEvents picMilitaryExpertRed As System.Windows.Forms.PictureBox
    Friend WithEvents picAssassinRed As System.Windows.Forms.PictureBox
    Friend WithEvents picFinancialExpertRed As System.Windows.Forms.PictureBox
    Friend WithEvents picSpyRed As System.Windows.Forms.PictureBox
    Friend WithEvents picResourceExpertRed As System.Windows.Forms.PictureBox
    Friend WithEvents picFidel As System.Windows.Forms.PictureBox
    Friend WithEvents picTechnologyExpertRed As System.Windows.Forms.PictureBox
    Friend WithEvents picMao As System.Windows.Forms.PictureBox
    Friend WithEvents picPoliticalExpertRed As System.Windows.Forms.PictureBox
    Friend WithEvents picChe As System.Windows.Forms.PictureBox
    Friend WithEvents pagUnits As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents lblUnitAgeValue As System.Windows.Forms.Label
    Friend WithEvents lblUnitAge As System.Windows.Forms.Label
    Friend WithEvents lblUnitNameValue As System.Windows.Forms.Label
    Friend WithEvents lblUnitName As System.Windows.Forms.Label
    Friend WithEvents lblUnitExtraNetworkSkillValue As System.Windows.Forms.Label
    Friend WithEvents lblUnitExtraNetworkSkill As System.Windows.Forms.Label
    Friend WithEvents lblUnitSkillValue As System.Windows.Forms.Label
    Friend WithEvents lblUnitCountryValue As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Me.kryptonNavigator1 = New ComponentFactory.Krypton.Navigator.KryptonNavigator
        Me.picForcePool = New System.Windows.Forms.PictureBox
        Me.picNetworks = New System.Windows.Forms.PictureBox
        Me.picBuild = New System.Windows.Forms.PictureBox
        Me.lblDate = New System.Windows.Forms.Label
        Me.lblInfobarMoney = New System.Windows.Forms.Label
        Me.lblInfobarResources = New System.Windows.Forms.Label
        Me.lblInfobarResourcesNeed = New System.Windows.Forms.Label
        Me.lblInfobarTechnologyUnits = New System.Windows.Forms.Label
        Me.lblCountries = New System.Windows.Forms.Label
        Me.lblUnits = New System.Windows.Forms.Label
        Me.lblResearch = New System.Windows.Forms.Label
        Me.lblNews = New System.Windows.Forms.Label
        Me.lblMasterPlan = New System.Windows.Forms.Label
        Me.lblShowWorldStatus = New System.Windows.Forms.Label
        Me.lblMilitaryIntervention = New System.Windows.Forms.Label
        Me.lblPlaceUnitsAutomatically = New System.Windows.Forms.Label
        Me.lblEndTurn = New System.Windows.Forms.Label
        Me.lblMasterPlanNormal = New System.Windows.Forms.Label
        Me.lblMasterPlanPressed = New System.Windows.Forms.Label
        Me.lblMasterPlanActive = New System.Windows.Forms.Label
        Me.lblShowWorldStatusGreenPressed = New System.Windows.Forms.Label
        Me.lblShowWorldStatusGrayPressed = New System.Windows.Forms.Label
        Me.lblShowWorldStatusGrayNormal = New System.Windows.Forms.Label
        Me.lblShowWorldStatusGreenNormal = New System.Windows.Forms.Label
        Me.lblPlaceUnitsAutomaticallyPressed = New System.Windows.Forms.Label
        Me.lblPlaceUnitsAutomaticallyActive = New System.Windows.Forms.Label
        Me.lblPlaceUnitsAutomaticallyNormal = New System.Windows.Forms.Label
        Me.pnlRename = New System.Windows.Forms.Panel
        Me.lblRenameUnit = New System.Windows.Forms.Label
        Me.txtRenameUnit = New System.Windows.Forms.TextBox
        Me.pagCountries = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.pagUnits = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.pagHeroes = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.pagForcePool = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.pagOrderUnits = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.pagNetworks = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.kryptonPage1 = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.kryptonPage2 = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.kryptonPage3 = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.lblCaption = New System.Windows.Forms.Label
        Me.lblCountryName = New System.Windows.Forms.Label
        Me.lblPoliticalSymbol = New System.Windows.Forms.Label
        Me.lblGovernment = New System.Windows.Forms.Label
        Me.lblStrategicImportance = New System.Windows.Forms.Label
        Me.lblStrategicImportanceValue = New System.Windows.Forms.Label
        Me.lblLuxuriesLevel = New System.Windows.Forms.Label
        Me.lblLuxuriesLevelValue = New System.Windows.Forms.Label
        Me.lblResourceNeed = New System.Windows.Forms.Label
        Me.lblResourceNeedValue = New System.Windows.Forms.Label
        Me.lblResourceProduction = New System.Windows.Forms.Label
        Me.lblResourceProductionValue = New System.Windows.Forms.Label
        Me.lblMilitaryPower = New System.Windows.Forms.Label
        Me.lblMilitaryPowerValue = New System.Windows.Forms.Label
        Me.lblTechnologyProduction = New System.Windows.Forms.Label
        Me.lblTechnologyProductionValue = New System.Windows.Forms.Label
        Me.lblIncome = New System.Windows.Forms.Label
        Me.lblIncomeValue = New System.Windows.Forms.Label
        Me.lblCommunism = New System.Windows.Forms.Label
        Me.lblCommunismValue = New System.Windows.Forms.Label
        Me.lblCapitalism = New System.Windows.Forms.Label
        Me.lblCapitalismValue = New System.Windows.Forms.Label
        Me.lblCountryDescription = New System.Windows.Forms.Label
        Me.picCountriesBrowseLeft = New System.Windows.Forms.PictureBox
        Me.picCountriesBrowseLeftNormal = New System.Windows.Forms.PictureBox
        Me.picCountriesBrowseLeftPressed = New System.Windows.Forms.PictureBox
        Me.picCountriesBrowseLeftActive = New System.Windows.Forms.PictureBox
        Me.picCountriesBrowseRight = New System.Windows.Forms.PictureBox
        Me.picCountriesBrowseRightNormal = New System.Windows.Forms.PictureBox
        Me.picCountriesBrowseRightPressed = New System.Windows.Forms.PictureBox
        Me.picCountriesBrowseRightActive = New System.Windows.Forms.PictureBox
        Me.lblUnitType = New System.Windows.Forms.Label
        Me.picUnitImage = New System.Windows.Forms.PictureBox
        Me.lblUnitCodename = New System.Windows.Forms.Label
        Me.lblUnitCodenameValue = New System.Windows.Forms.Label
        Me.lblUnitName = New System.Windows.Forms.Label
        Me.lblUnitNameValue = New System.Windows.Forms.Label
        Me.lblUnitCountry = New System.Windows.Forms.Label
        Me.lblUnitCountryValue = New System.Windows.Forms.Label
        Me.lblUnitAge = New System.Windows.Forms.Label
        Me.lblUnitAgeValue = New System.Windows.Forms.Label
        Me.lblUnitExtraNetworkSkill = New System.Windows.Forms.Label
        Me.lblUnitExtraNetworkSkillValue = New System.Windows.Forms.Label
        Me.lblUnitSkill = New System.Windows.Forms.Label
        Me.lblUnitSkillValue = New System.Windows.Forms.Label
        Me.lblUnitUpkeepCost = New System.Windows.Forms.Label
        Me.lblUnitUpkeepCostValue = New System.Windows.Forms.Label
        Me.lblUnitLoyalty = New System.Windows.Forms.Label
        Me.lblUnitLoyaltyValue = New System.Windows.Forms.Label
        Me.lblUnitMorale = New System.Windows.Forms.Label
        Me.lblUnitMoraleValue = New System.Windows.Forms.Label
        Me.lblUnitExperience = New System.Windows.Forms.Label
        Me.lblUnitExperienceValue = New System.Windows.Forms.Label
        Me.lblUnitNetwork = New System.Windows.Forms.Label
        Me.lblUnitNetworkValue = New System.Windows.Forms.Label
        Me.lblUnitSuccess = New System.Windows.Forms.Label
        Me.lblUnitSuccessValue = New System.Windows.Forms.Label
        Me.lblActionDismissUnit = New System.Windows.Forms.Label
        Me.lblActionWithdrawUnit = New System.Windows.Forms.Label
        Me.lblUnitActionDescription = New System.Windows.Forms.Label
        Me.lblHero = New System.Windows.Forms.Label
        Me.picHeroImage = New System.Windows.Forms.PictureBox
        Me.lblHeroName = New System.Windows.Forms.Label
        Me.lblHeroNameValue = New System.Windows.Forms.Label
        Me.lblHeroCountry = New System.Windows.Forms.Label
        Me.lblHeroCountryValue = New System.Windows.Forms.Label
        Me.lblHeroSkill = New System.Windows.Forms.Label
        Me.lblHeroSkillValue = New System.Windows.Forms.Label
        Me.lblHeroExperience = New System.Windows.Forms.Label
        Me.lblHeroExperienceValue = New System.Windows.Forms.Label
        Me.lblHeroMorale = New System.Windows.Forms.Label
        Me.lblHeroMoraleValue = New System.Windows.Forms.Label
        Me.lblHeroMoveable = New System.Windows.Forms.Label
        Me.lblHeroMoveableValue = New System.Windows.Forms.Label
        Me.lblHeroAge = New System.Windows.Forms.Label
        Me.lblHeroAgeValue = New System.Windows.Forms.Label
        Me.lblHeroActionDescription = New System.Windows.Forms.Label
        Me.picKissinger = New System.Windows.Forms.PictureBox
        Me.picPope = New System.Windows.Forms.PictureBox
        Me.picHoover = New System.Windows.Forms.PictureBox
        Me.picFidel = New System.Windows.Forms.PictureBox
        Me.picMao = New System.Windows.Forms.PictureBox
        Me.picChe = New System.Windows.Forms.PictureBox
        Me.picSpyRed = New System.Windows.Forms.PictureBox
        Me.picSpyBlue = New System.Windows.Forms.PictureBox
        Me.picAssassinRed = New System.Windows.Forms.PictureBox
        Me.picAssassinBlue = New System.Windows.Forms.PictureBox
        Me.picPoliticalExpertRed = New System.Windows.Forms.PictureBox
        Me.picPoliticalExpertBlue = New System.Windows.Forms.PictureBox
        Me.picTechnologyExpertRed = New System.Windows.Forms.PictureBox
        Me.picTechnologyExpertBlue = New System.Windows.Forms.PictureBox
        Me.picResourceExpertRed = New System.Windows.Forms.PictureBox
        Me.picResourceExpertBlue = New System.Windows.Forms.PictureBox
        Me.picFinancialExpertRed = New System.Windows.Forms.PictureBox
        Me.picFinancialExpertBlue = New System.Windows.Forms.PictureBox
        Me.picMilitaryExpertRed = New System.Windows.Forms.PictureBox
        Me.picMilitaryExpertBlue = New System.Windows.Forms.PictureBox
        Me.picThumbUp = New System.Windows.Forms.PictureBox
        Me.picThumbDown = New System.Windows.Forms.PictureBox
        Me.picScrollUpPressed = New System.Windows.Forms.PictureBox
        Me.picScrollUpActive = New System.Windows.Forms.PictureBox
        Me.picScrollUpNormal = New System.Windows.Forms.PictureBox
        Me.picScrollDownPressed = New System.Windows.Forms.PictureBox
        Me.picScrollDownActive = New System.Windows.Forms.PictureBox
        Me.picScrollDownNormal = New System.Windows.Forms.PictureBox
        Me.lblFPTrainOn = New System.Windows.Forms.Label
        Me.lblFPTrainOff = New System.Windows.Forms.Label
        Me.picOUSpy = New System.Windows.Forms.PictureBox
        Me.lblOUSpy = New System.Windows.Forms.Label
        Me.sbOUSpy = New OrderUnitBar
        Me.lblOUSpyCost = New System.Windows.Forms.Label
        Me.lblOUSpyCostTotal = New System.Windows.Forms.Label
        Me.lblOUTotalCost1 = New System.Windows.Forms.Label
        Me.picOUAssassin = New System.Windows.Forms.PictureBox
        Me.lblOUAssassin = New System.Windows.Forms.Label
        Me.sbOUAssassin = New OrderUnitBar
        Me.lblOUAssassinCost = New System.Windows.Forms.Label
        Me.lblOUAssassinCostTotal = New System.Windows.Forms.Label
        Me.lblOUTotalCost2 = New System.Windows.Forms.Label
        Me.picOUPoliticalExpert = New System.Windows.Forms.PictureBox
        Me.lblOUPoliticalExpert = New System.Windows.Forms.Label
        Me.sbOUPoliticalExpert = New OrderUnitBar
        Me.lblOUPoliticalExpertCost = New System.Windows.Forms.Label
        Me.lblOUPoliticalExpertCostTotal = New System.Windows.Forms.Label
        Me.lblOUTotalCost3 = New System.Windows.Forms.Label
        Me.picOUTechnologyExpert = New System.Windows.Forms.PictureBox
        Me.lblOUTechnologyExpert = New System.Windows.Forms.Label
        Me.sbOUTechnologyExpert = New OrderUnitBar
        Me.lblOUTechnologyExpertCost = New System.Windows.Forms.Label
        Me.lblOUTechnologyExpertCostTotal = New System.Windows.Forms.Label
        Me.lblOUTotalCost4 = New System.Windows.Forms.Label
        Me.picOUResourceExpert = New System.Windows.Forms.PictureBox
        Me.lblOUResourceExpert = New System.Windows.Forms.Label
        Me.sbOUResourceExpert = New OrderUnitBar
        Me.lblOUResourceExpertCost = New System.Windows.Forms.Label
        Me.lblOUResourceExpertCostTotal = New System.Windows.Forms.Label
        Me.lblOUTotalCost5 = New System.Windows.Forms.Label
        Me.picOUFinancialExpert = New System.Windows.Forms.PictureBox
        Me.lblOUFinancialExpert = New System.Windows.Forms.Label
        Me.sbOUFinancialExpert = New OrderUnitBar
        Me.lblOUFinancialExpertCost = New System.Windows.Forms.Label
        Me.lblOUFinancialExpertCostTotal = New System.Windows.Forms.Label
        Me.lblOUTotalCost6 = New System.Windows.Forms.Label
        Me.picOUMilitaryExpert = New System.Windows.Forms.PictureBox
        Me.lblOUMilitaryExpert = New System.Windows.Forms.Label
        Me.sbOUMilitaryExpert = New OrderUnitBar
        Me.lblOUMilitaryExpertCost = New System.Windows.Forms.Label
        Me.lblOUMilitaryExpertCostTotal = New System.Windows.Forms.Label
        Me.lblOUTotalCost7 = New System.Windows.Forms.Label
        Me.lblOUTotalTotalCostLabel = New System.Windows.Forms.Label
        Me.lblOUTotalTotalCost = New System.Windows.Forms.Label
        Me.lblNName = New System.Windows.Forms.Label
        Me.lblNMembers = New System.Windows.Forms.Label
        Me.lblNName01 = New System.Windows.Forms.Label
        Me.lblNMembers01 = New System.Windows.Forms.Label
        Me.lblNName02 = New System.Windows.Forms.Label
        Me.lblNMembers02 = New System.Windows.Forms.Label
        Me.lblNName03 = New System.Windows.Forms.Label
        Me.lblNMembers03 = New System.Windows.Forms.Label
        Me.label5 = New System.Windows.Forms.Label
        Me.label6 = New System.Windows.Forms.Label
        Me.label7 = New System.Windows.Forms.Label
        Me.label8 = New System.Windows.Forms.Label
        Me.label9 = New System.Windows.Forms.Label
        Me.label10 = New System.Windows.Forms.Label
        Me.label11 = New System.Windows.Forms.Label
        Me.label12 = New System.Windows.Forms.Label
        Me.label13 = New System.Windows.Forms.Label
        Me.label14 = New System.Windows.Forms.Label
        Me.label15 = New System.Windows.Forms.Label
        Me.label18 = New System.Windows.Forms.Label
        Me.label19 = New System.Windows.Forms.Label
        Me.label20 = New System.Windows.Forms.Label
        Me.label21 = New System.Windows.Forms.Label
        Me.label22 = New System.Windows.Forms.Label
        Me.label23 = New System.Windows.Forms.Label
        Me.label24 = New System.Windows.Forms.Label
        Me.label25 = New System.Windows.Forms.Label
        Me.label26 = New System.Windows.Forms.Label
        Me.label27 = New System.Windows.Forms.Label
        Me.label28 = New System.Windows.Forms.Label
        Me.label29 = New System.Windows.Forms.Label
        Me.label30 = New System.Windows.Forms.Label
        Me.label31 = New System.Windows.Forms.Label
        Me.label32 = New System.Windows.Forms.Label
        Me.label33 = New System.Windows.Forms.Label
        Me.label34 = New System.Windows.Forms.Label
        Me.label35 = New System.Windows.Forms.Label
        Me.label36 = New System.Windows.Forms.Label
        Me.label37 = New System.Windows.Forms.Label
        Me.label38 = New System.Windows.Forms.Label
        Me.label39 = New System.Windows.Forms.Label
        Me.label42 = New System.Windows.Forms.Label
        Me.label43 = New System.Windows.Forms.Label
        Me.label44 = New System.Windows.Forms.Label
        Me.label45 = New System.Windows.Forms.Label
        Me.label46 = New System.Windows.Forms.Label
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.timer1 = New System.Windows.Forms.Timer(Me._components)
        Me.kryptonNavigator1.SuspendLayout()
        Me.pagCountries.SuspendLayout()
        Me.pagUnits.SuspendLayout()
        Me.pagHeroes.SuspendLayout()
        Me.pagForcePool.SuspendLayout()
        Me.pagOrderUnits.SuspendLayout()
        Me.pagNetworks.SuspendLayout()
        Me.kryptonPage1.SuspendLayout()
        Me.kryptonPage2.SuspendLayout()
        Me.kryptonPage3.SuspendLayout()
        Me.pnlRename.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmGame
        '
        Me.kryptonNavigator1.Location = New System.Drawing.Point(779, 100)
        Me.kryptonNavigator1.Name = "kryptonNavigator1"
        Me.kryptonNavigator1.Size = New System.Drawing.Size(245, 556)
        Me.picForcePool.Location = New System.Drawing.Point(779, 48)
        Me.picForcePool.Name = "picForcePool"
        Me.picForcePool.Size = New System.Drawing.Size(80, 48)
        Me.picNetworks.Location = New System.Drawing.Point(861, 48)
        Me.picNetworks.Name = "picNetworks"
        Me.picNetworks.Size = New System.Drawing.Size(80, 48)
        Me.picBuild.Location = New System.Drawing.Point(943, 48)
        Me.picBuild.Name = "picBuild"
        Me.picBuild.Size = New System.Drawing.Size(80, 48)
        Me.lblDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDate.Location = New System.Drawing.Point(8, 744)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(180, 20)
        Me.lblInfobarMoney.BackColor = System.Drawing.Color.Transparent
        Me.lblInfobarMoney.Location = New System.Drawing.Point(200, 744)
        Me.lblInfobarMoney.Name = "lblInfobarMoney"
        Me.lblInfobarMoney.Size = New System.Drawing.Size(140, 20)
        Me.lblInfobarResources.BackColor = System.Drawing.Color.Transparent
        Me.lblInfobarResources.Location = New System.Drawing.Point(345, 744)
        Me.lblInfobarResources.Name = "lblInfobarResources"
        Me.lblInfobarResources.Size = New System.Drawing.Size(140, 20)
        Me.lblInfobarResourcesNeed.BackColor = System.Drawing.Color.Transparent
        Me.lblInfobarResourcesNeed.Location = New System.Drawing.Point(490, 744)
        Me.lblInfobarResourcesNeed.Name = "lblInfobarResourcesNeed"
        Me.lblInfobarResourcesNeed.Size = New System.Drawing.Size(140, 20)
        Me.lblInfobarTechnologyUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblInfobarTechnologyUnits.Location = New System.Drawing.Point(635, 744)
        Me.lblInfobarTechnologyUnits.Name = "lblInfobarTechnologyUnits"
        Me.lblInfobarTechnologyUnits.Size = New System.Drawing.Size(140, 20)
        Me.lblCountries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCountries.Location = New System.Drawing.Point(781, 660)
        Me.lblCountries.Name = "lblCountries"
        Me.lblCountries.Size = New System.Drawing.Size(79, 22)
        Me.lblCountries.Text = "Countries"
        Me.lblCountries.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblUnits.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUnits.Location = New System.Drawing.Point(862, 660)
        Me.lblUnits.Name = "lblUnits"
        Me.lblUnits.Size = New System.Drawing.Size(79, 22)
        Me.lblUnits.Text = "Units"
        Me.lblUnits.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblResearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblResearch.Location = New System.Drawing.Point(943, 660)
        Me.lblResearch.Name = "lblResearch"
        Me.lblResearch.Size = New System.Drawing.Size(79, 22)
        Me.lblResearch.Text = "Research"
        Me.lblResearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNews.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNews.Location = New System.Drawing.Point(781, 686)
        Me.lblNews.Name = "lblNews"
        Me.lblNews.Size = New System.Drawing.Size(79, 22)
        Me.lblNews.Text = "News"
        Me.lblNews.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMasterPlan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMasterPlan.Location = New System.Drawing.Point(862, 686)
        Me.lblMasterPlan.Name = "lblMasterPlan"
        Me.lblMasterPlan.Size = New System.Drawing.Size(79, 22)
        Me.lblMasterPlan.Text = "Master plan"
        Me.lblMasterPlan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblShowWorldStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShowWorldStatus.Location = New System.Drawing.Point(943, 686)
        Me.lblShowWorldStatus.Name = "lblShowWorldStatus"
        Me.lblShowWorldStatus.Size = New System.Drawing.Size(79, 22)
        Me.lblShowWorldStatus.Text = "World status"
        Me.lblShowWorldStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMilitaryIntervention.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMilitaryIntervention.Location = New System.Drawing.Point(781, 712)
        Me.lblMilitaryIntervention.Name = "lblMilitaryIntervention"
        Me.lblMilitaryIntervention.Size = New System.Drawing.Size(79, 22)
        Me.lblMilitaryIntervention.Text = "Intervention"
        Me.lblMilitaryIntervention.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPlaceUnitsAutomatically.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPlaceUnitsAutomatically.Location = New System.Drawing.Point(862, 712)
        Me.lblPlaceUnitsAutomatically.Name = "lblPlaceUnitsAutomatically"
        Me.lblPlaceUnitsAutomatically.Size = New System.Drawing.Size(79, 22)
        Me.lblPlaceUnitsAutomatically.Text = "Place units"
        Me.lblPlaceUnitsAutomatically.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblEndTurn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEndTurn.Location = New System.Drawing.Point(943, 712)
        Me.lblEndTurn.Name = "lblEndTurn"
        Me.lblEndTurn.Size = New System.Drawing.Size(79, 22)
        Me.lblEndTurn.Text = "End turn"
        Me.lblEndTurn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMasterPlanNormal.Location = New System.Drawing.Point(862, 686)
        Me.lblMasterPlanNormal.Name = "lblMasterPlanNormal"
        Me.lblMasterPlanNormal.Size = New System.Drawing.Size(79, 22)
        Me.lblMasterPlanNormal.Visible = False
        Me.lblMasterPlanPressed.Location = New System.Drawing.Point(862, 686)
        Me.lblMasterPlanPressed.Name = "lblMasterPlanPressed"
        Me.lblMasterPlanPressed.Size = New System.Drawing.Size(79, 22)
        Me.lblMasterPlanPressed.Visible = False
        Me.lblMasterPlanActive.Location = New System.Drawing.Point(862, 686)
        Me.lblMasterPlanActive.Name = "lblMasterPlanActive"
        Me.lblMasterPlanActive.Size = New System.Drawing.Size(79, 22)
        Me.lblMasterPlanActive.Visible = False
        Me.lblShowWorldStatusGreenPressed.Location = New System.Drawing.Point(943, 686)
        Me.lblShowWorldStatusGreenPressed.Name = "lblShowWorldStatusGreenPressed"
        Me.lblShowWorldStatusGreenPressed.Size = New System.Drawing.Size(79, 22)
        Me.lblShowWorldStatusGreenPressed.Visible = False
        Me.lblShowWorldStatusGrayPressed.Location = New System.Drawing.Point(943, 686)
        Me.lblShowWorldStatusGrayPressed.Name = "lblShowWorldStatusGrayPressed"
        Me.lblShowWorldStatusGrayPressed.Size = New System.Drawing.Size(79, 22)
        Me.lblShowWorldStatusGrayPressed.Visible = False
        Me.lblShowWorldStatusGrayNormal.Location = New System.Drawing.Point(943, 686)
        Me.lblShowWorldStatusGrayNormal.Name = "lblShowWorldStatusGrayNormal"
        Me.lblShowWorldStatusGrayNormal.Size = New System.Drawing.Size(79, 22)
        Me.lblShowWorldStatusGrayNormal.Visible = False
        Me.lblShowWorldStatusGreenNormal.Location = New System.Drawing.Point(943, 686)
        Me.lblShowWorldStatusGreenNormal.Name = "lblShowWorldStatusGreenNormal"
        Me.lblShowWorldStatusGreenNormal.Size = New System.Drawing.Size(79, 22)
        Me.lblShowWorldStatusGreenNormal.Visible = False
        Me.lblPlaceUnitsAutomaticallyPressed.Location = New System.Drawing.Point(862, 712)
        Me.lblPlaceUnitsAutomaticallyPressed.Name = "lblPlaceUnitsAutomaticallyPressed"
        Me.lblPlaceUnitsAutomaticallyPressed.Size = New System.Drawing.Size(79, 22)
        Me.lblPlaceUnitsAutomaticallyPressed.Visible = False
        Me.lblPlaceUnitsAutomaticallyActive.Location = New System.Drawing.Point(862, 712)
        Me.lblPlaceUnitsAutomaticallyActive.Name = "lblPlaceUnitsAutomaticallyActive"
        Me.lblPlaceUnitsAutomaticallyActive.Size = New System.Drawing.Size(79, 22)
        Me.lblPlaceUnitsAutomaticallyActive.Visible = False
        Me.lblPlaceUnitsAutomaticallyNormal.Location = New System.Drawing.Point(862, 712)
        Me.lblPlaceUnitsAutomaticallyNormal.Name = "lblPlaceUnitsAutomaticallyNormal"
        Me.lblPlaceUnitsAutomaticallyNormal.Size = New System.Drawing.Size(79, 22)
        Me.lblPlaceUnitsAutomaticallyNormal.Visible = False
        Me.pnlRename.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRename.Location = New System.Drawing.Point(300, 330)
        Me.pnlRename.Name = "pnlRename"
        Me.pnlRename.Size = New System.Drawing.Size(240, 56)
        Me.pnlRename.Visible = False
        '
        'pnlRename
        '
        Me.lblRenameUnit.Location = New System.Drawing.Point(8, 6)
        Me.lblRenameUnit.Name = "lblRenameUnit"
        Me.lblRenameUnit.Size = New System.Drawing.Size(222, 18)
        Me.txtRenameUnit.Location = New System.Drawing.Point(8, 28)
        Me.txtRenameUnit.Name = "txtRenameUnit"
        Me.txtRenameUnit.Size = New System.Drawing.Size(222, 20)
        '
        'kryptonNavigator1: its pages
        '
        ' The code finds the force-pool page with Pages(StringTable.GetString(-820913152)) and knows
        ' the networks page by SelectedPage.Name, so those two carry the names the code looks for.
        Me.pagCountries.Name = "pagCountries"
        Me.pagUnits.Name = "pagUnits"
        Me.pagHeroes.Name = "pagHeroes"
        Me.pagForcePool.Name = StringTable.GetString(-820913152)
        Me.pagOrderUnits.Name = "pagOrderUnits"
        Me.pagNetworks.Name = StringTable.GetString(-820913490)
        Me.kryptonPage1.Name = "kryptonPage1"
        Me.kryptonPage2.Name = "kryptonPage2"
        Me.kryptonPage3.Name = "kryptonPage3"
        '
        'pagCountries
        '
        Me.lblCaption.Location = New System.Drawing.Point(8, 4)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(229, 20)
        Me.lblCountryName.Location = New System.Drawing.Point(8, 26)
        Me.lblCountryName.Name = "lblCountryName"
        Me.lblCountryName.Size = New System.Drawing.Size(229, 22)
        Me.lblPoliticalSymbol.Location = New System.Drawing.Point(8, 52)
        Me.lblPoliticalSymbol.Name = "lblPoliticalSymbol"
        Me.lblPoliticalSymbol.Size = New System.Drawing.Size(40, 40)
        Me.lblGovernment.Location = New System.Drawing.Point(52, 52)
        Me.lblGovernment.Name = "lblGovernment"
        Me.lblGovernment.Size = New System.Drawing.Size(185, 40)
        Me.lblStrategicImportance.Location = New System.Drawing.Point(8, 100)
        Me.lblStrategicImportance.Name = "lblStrategicImportance"
        Me.lblStrategicImportance.Size = New System.Drawing.Size(130, 20)
        Me.lblStrategicImportanceValue.Location = New System.Drawing.Point(140, 100)
        Me.lblStrategicImportanceValue.Name = "lblStrategicImportanceValue"
        Me.lblStrategicImportanceValue.Size = New System.Drawing.Size(97, 20)
        Me.lblLuxuriesLevel.Location = New System.Drawing.Point(8, 122)
        Me.lblLuxuriesLevel.Name = "lblLuxuriesLevel"
        Me.lblLuxuriesLevel.Size = New System.Drawing.Size(130, 20)
        Me.lblLuxuriesLevelValue.Location = New System.Drawing.Point(140, 122)
        Me.lblLuxuriesLevelValue.Name = "lblLuxuriesLevelValue"
        Me.lblLuxuriesLevelValue.Size = New System.Drawing.Size(97, 20)
        Me.lblResourceNeed.Location = New System.Drawing.Point(8, 144)
        Me.lblResourceNeed.Name = "lblResourceNeed"
        Me.lblResourceNeed.Size = New System.Drawing.Size(130, 20)
        Me.lblResourceNeedValue.Location = New System.Drawing.Point(140, 144)
        Me.lblResourceNeedValue.Name = "lblResourceNeedValue"
        Me.lblResourceNeedValue.Size = New System.Drawing.Size(97, 20)
        Me.lblResourceProduction.Location = New System.Drawing.Point(8, 166)
        Me.lblResourceProduction.Name = "lblResourceProduction"
        Me.lblResourceProduction.Size = New System.Drawing.Size(130, 20)
        Me.lblResourceProductionValue.Location = New System.Drawing.Point(140, 166)
        Me.lblResourceProductionValue.Name = "lblResourceProductionValue"
        Me.lblResourceProductionValue.Size = New System.Drawing.Size(97, 20)
        Me.lblMilitaryPower.Location = New System.Drawing.Point(8, 188)
        Me.lblMilitaryPower.Name = "lblMilitaryPower"
        Me.lblMilitaryPower.Size = New System.Drawing.Size(130, 20)
        Me.lblMilitaryPowerValue.Location = New System.Drawing.Point(140, 188)
        Me.lblMilitaryPowerValue.Name = "lblMilitaryPowerValue"
        Me.lblMilitaryPowerValue.Size = New System.Drawing.Size(97, 20)
        Me.lblTechnologyProduction.Location = New System.Drawing.Point(8, 210)
        Me.lblTechnologyProduction.Name = "lblTechnologyProduction"
        Me.lblTechnologyProduction.Size = New System.Drawing.Size(130, 20)
        Me.lblTechnologyProductionValue.Location = New System.Drawing.Point(140, 210)
        Me.lblTechnologyProductionValue.Name = "lblTechnologyProductionValue"
        Me.lblTechnologyProductionValue.Size = New System.Drawing.Size(97, 20)
        Me.lblIncome.Location = New System.Drawing.Point(8, 232)
        Me.lblIncome.Name = "lblIncome"
        Me.lblIncome.Size = New System.Drawing.Size(130, 20)
        Me.lblIncomeValue.Location = New System.Drawing.Point(140, 232)
        Me.lblIncomeValue.Name = "lblIncomeValue"
        Me.lblIncomeValue.Size = New System.Drawing.Size(97, 20)
        Me.lblCommunism.Location = New System.Drawing.Point(8, 254)
        Me.lblCommunism.Name = "lblCommunism"
        Me.lblCommunism.Size = New System.Drawing.Size(130, 20)
        Me.lblCommunismValue.Location = New System.Drawing.Point(140, 254)
        Me.lblCommunismValue.Name = "lblCommunismValue"
        Me.lblCommunismValue.Size = New System.Drawing.Size(97, 20)
        Me.lblCapitalism.Location = New System.Drawing.Point(8, 276)
        Me.lblCapitalism.Name = "lblCapitalism"
        Me.lblCapitalism.Size = New System.Drawing.Size(130, 20)
        Me.lblCapitalismValue.Location = New System.Drawing.Point(140, 276)
        Me.lblCapitalismValue.Name = "lblCapitalismValue"
        Me.lblCapitalismValue.Size = New System.Drawing.Size(97, 20)
        Me.lblCountryDescription.Location = New System.Drawing.Point(8, 304)
        Me.lblCountryDescription.Name = "lblCountryDescription"
        Me.lblCountryDescription.Size = New System.Drawing.Size(229, 200)
        Me.picCountriesBrowseLeft.Location = New System.Drawing.Point(8, 516)
        Me.picCountriesBrowseLeft.Name = "picCountriesBrowseLeft"
        Me.picCountriesBrowseLeft.Size = New System.Drawing.Size(24, 24)
        Me.picCountriesBrowseLeftNormal.Location = New System.Drawing.Point(8, 516)
        Me.picCountriesBrowseLeftNormal.Name = "picCountriesBrowseLeftNormal"
        Me.picCountriesBrowseLeftNormal.Size = New System.Drawing.Size(24, 24)
        Me.picCountriesBrowseLeftNormal.Visible = False
        Me.picCountriesBrowseLeftPressed.Location = New System.Drawing.Point(8, 516)
        Me.picCountriesBrowseLeftPressed.Name = "picCountriesBrowseLeftPressed"
        Me.picCountriesBrowseLeftPressed.Size = New System.Drawing.Size(24, 24)
        Me.picCountriesBrowseLeftPressed.Visible = False
        Me.picCountriesBrowseLeftActive.Location = New System.Drawing.Point(8, 516)
        Me.picCountriesBrowseLeftActive.Name = "picCountriesBrowseLeftActive"
        Me.picCountriesBrowseLeftActive.Size = New System.Drawing.Size(24, 24)
        Me.picCountriesBrowseLeftActive.Visible = False
        Me.picCountriesBrowseRight.Location = New System.Drawing.Point(213, 516)
        Me.picCountriesBrowseRight.Name = "picCountriesBrowseRight"
        Me.picCountriesBrowseRight.Size = New System.Drawing.Size(24, 24)
        Me.picCountriesBrowseRightNormal.Location = New System.Drawing.Point(213, 516)
        Me.picCountriesBrowseRightNormal.Name = "picCountriesBrowseRightNormal"
        Me.picCountriesBrowseRightNormal.Size = New System.Drawing.Size(24, 24)
        Me.picCountriesBrowseRightNormal.Visible = False
        Me.picCountriesBrowseRightPressed.Location = New System.Drawing.Point(213, 516)
        Me.picCountriesBrowseRightPressed.Name = "picCountriesBrowseRightPressed"
        Me.picCountriesBrowseRightPressed.Size = New System.Drawing.Size(24, 24)
        Me.picCountriesBrowseRightPressed.Visible = False
        Me.picCountriesBrowseRightActive.Location = New System.Drawing.Point(213, 516)
        Me.picCountriesBrowseRightActive.Name = "picCountriesBrowseRightActive"
        Me.picCountriesBrowseRightActive.Size = New System.Drawing.Size(24, 24)
        Me.picCountriesBrowseRightActive.Visible = False
        '
        'pagUnits
        '
        Me.lblUnitType.Location = New System.Drawing.Point(8, 4)
        Me.lblUnitType.Name = "lblUnitType"
        Me.lblUnitType.Size = New System.Drawing.Size(185, 20)
        Me.picUnitImage.Location = New System.Drawing.Point(197, 4)
        Me.picUnitImage.Name = "picUnitImage"
        Me.picUnitImage.Size = New System.Drawing.Size(40, 40)
        Me.lblUnitCodename.Location = New System.Drawing.Point(8, 46)
        Me.lblUnitCodename.Name = "lblUnitCodename"
        Me.lblUnitCodename.Size = New System.Drawing.Size(110, 16)
        Me.lblUnitCodenameValue.Location = New System.Drawing.Point(120, 46)
        Me.lblUnitCodenameValue.Name = "lblUnitCodenameValue"
        Me.lblUnitCodenameValue.Size = New System.Drawing.Size(117, 16)
        Me.lblUnitName.Location = New System.Drawing.Point(8, 62)
        Me.lblUnitName.Name = "lblUnitName"
        Me.lblUnitName.Size = New System.Drawing.Size(110, 16)
        Me.lblUnitNameValue.Location = New System.Drawing.Point(120, 62)
        Me.lblUnitNameValue.Name = "lblUnitNameValue"
        Me.lblUnitNameValue.Size = New System.Drawing.Size(117, 16)
        Me.lblUnitCountry.Location = New System.Drawing.Point(8, 78)
        Me.lblUnitCountry.Name = "lblUnitCountry"
        Me.lblUnitCountry.Size = New System.Drawing.Size(110, 16)
        Me.lblUnitCountryValue.Location = New System.Drawing.Point(120, 78)
        Me.lblUnitCountryValue.Name = "lblUnitCountryValue"
        Me.lblUnitCountryValue.Size = New System.Drawing.Size(117, 16)
        Me.lblUnitAge.Location = New System.Drawing.Point(8, 94)
        Me.lblUnitAge.Name = "lblUnitAge"
        Me.lblUnitAge.Size = New System.Drawing.Size(110, 16)
        Me.lblUnitAgeValue.Location = New System.Drawing.Point(120, 94)
        Me.lblUnitAgeValue.Name = "lblUnitAgeValue"
        Me.lblUnitAgeValue.Size = New System.Drawing.Size(117, 16)
        Me.lblUnitExtraNetworkSkill.Location = New System.Drawing.Point(8, 110)
        Me.lblUnitExtraNetworkSkill.Name = "lblUnitExtraNetworkSkill"
        Me.lblUnitExtraNetworkSkill.Size = New System.Drawing.Size(110, 16)
        Me.lblUnitExtraNetworkSkillValue.Location = New System.Drawing.Point(120, 110)
        Me.lblUnitExtraNetworkSkillValue.Name = "lblUnitExtraNetworkSkillValue"
        Me.lblUnitExtraNetworkSkillValue.Size = New System.Drawing.Size(117, 16)
        Me.lblUnitSkill.Location = New System.Drawing.Point(8, 126)
        Me.lblUnitSkill.Name = "lblUnitSkill"
        Me.lblUnitSkill.Size = New System.Drawing.Size(110, 16)
        Me.lblUnitSkillValue.Location = New System.Drawing.Point(120, 126)
        Me.lblUnitSkillValue.Name = "lblUnitSkillValue"
        Me.lblUnitSkillValue.Size = New System.Drawing.Size(117, 16)
        Me.lblUnitUpkeepCost.Location = New System.Drawing.Point(8, 142)
        Me.lblUnitUpkeepCost.Name = "lblUnitUpkeepCost"
        Me.lblUnitUpkeepCost.Size = New System.Drawing.Size(110, 16)
        Me.lblUnitUpkeepCostValue.Location = New System.Drawing.Point(120, 142)
        Me.lblUnitUpkeepCostValue.Name = "lblUnitUpkeepCostValue"
        Me.lblUnitUpkeepCostValue.Size = New System.Drawing.Size(117, 16)
        Me.lblUnitLoyalty.Location = New System.Drawing.Point(8, 158)
        Me.lblUnitLoyalty.Name = "lblUnitLoyalty"
        Me.lblUnitLoyalty.Size = New System.Drawing.Size(110, 16)
        Me.lblUnitLoyaltyValue.Location = New System.Drawing.Point(120, 158)
        Me.lblUnitLoyaltyValue.Name = "lblUnitLoyaltyValue"
        Me.lblUnitLoyaltyValue.Size = New System.Drawing.Size(117, 16)
        Me.lblUnitMorale.Location = New System.Drawing.Point(8, 174)
        Me.lblUnitMorale.Name = "lblUnitMorale"
        Me.lblUnitMorale.Size = New System.Drawing.Size(110, 16)
        Me.lblUnitMoraleValue.Location = New System.Drawing.Point(120, 174)
        Me.lblUnitMoraleValue.Name = "lblUnitMoraleValue"
        Me.lblUnitMoraleValue.Size = New System.Drawing.Size(117, 16)
        Me.lblUnitExperience.Location = New System.Drawing.Point(8, 190)
        Me.lblUnitExperience.Name = "lblUnitExperience"
        Me.lblUnitExperience.Size = New System.Drawing.Size(110, 16)
        Me.lblUnitExperienceValue.Location = New System.Drawing.Point(120, 190)
        Me.lblUnitExperienceValue.Name = "lblUnitExperienceValue"
        Me.lblUnitExperienceValue.Size = New System.Drawing.Size(117, 16)
        Me.lblUnitNetwork.Location = New System.Drawing.Point(8, 206)
        Me.lblUnitNetwork.Name = "lblUnitNetwork"
        Me.lblUnitNetwork.Size = New System.Drawing.Size(110, 16)
        Me.lblUnitNetworkValue.Location = New System.Drawing.Point(120, 206)
        Me.lblUnitNetworkValue.Name = "lblUnitNetworkValue"
        Me.lblUnitNetworkValue.Size = New System.Drawing.Size(117, 16)
        Me.lblUnitSuccess.Location = New System.Drawing.Point(8, 222)
        Me.lblUnitSuccess.Name = "lblUnitSuccess"
        Me.lblUnitSuccess.Size = New System.Drawing.Size(110, 16)
        Me.lblUnitSuccessValue.Location = New System.Drawing.Point(120, 222)
        Me.lblUnitSuccessValue.Name = "lblUnitSuccessValue"
        Me.lblUnitSuccessValue.Size = New System.Drawing.Size(117, 16)
        Me.lblActionDismissUnit.Location = New System.Drawing.Point(8, 245)
        Me.lblActionDismissUnit.Name = "lblActionDismissUnit"
        Me.lblActionDismissUnit.Size = New System.Drawing.Size(229, 22)
        Me.lblActionWithdrawUnit.Location = New System.Drawing.Point(8, 269)
        Me.lblActionWithdrawUnit.Name = "lblActionWithdrawUnit"
        Me.lblActionWithdrawUnit.Size = New System.Drawing.Size(229, 22)
        Me.lblUnitActionDescription.Location = New System.Drawing.Point(8, 440)
        Me.lblUnitActionDescription.Name = "lblUnitActionDescription"
        Me.lblUnitActionDescription.Size = New System.Drawing.Size(229, 110)
        '
        'pagHeroes
        '
        Me.lblHero.Location = New System.Drawing.Point(8, 4)
        Me.lblHero.Name = "lblHero"
        Me.lblHero.Size = New System.Drawing.Size(185, 20)
        Me.picHeroImage.Location = New System.Drawing.Point(197, 4)
        Me.picHeroImage.Name = "picHeroImage"
        Me.picHeroImage.Size = New System.Drawing.Size(40, 40)
        Me.lblHeroName.Location = New System.Drawing.Point(8, 46)
        Me.lblHeroName.Name = "lblHeroName"
        Me.lblHeroName.Size = New System.Drawing.Size(110, 18)
        Me.lblHeroNameValue.Location = New System.Drawing.Point(120, 46)
        Me.lblHeroNameValue.Name = "lblHeroNameValue"
        Me.lblHeroNameValue.Size = New System.Drawing.Size(117, 18)
        Me.lblHeroCountry.Location = New System.Drawing.Point(8, 66)
        Me.lblHeroCountry.Name = "lblHeroCountry"
        Me.lblHeroCountry.Size = New System.Drawing.Size(110, 18)
        Me.lblHeroCountryValue.Location = New System.Drawing.Point(120, 66)
        Me.lblHeroCountryValue.Name = "lblHeroCountryValue"
        Me.lblHeroCountryValue.Size = New System.Drawing.Size(117, 18)
        Me.lblHeroSkill.Location = New System.Drawing.Point(8, 86)
        Me.lblHeroSkill.Name = "lblHeroSkill"
        Me.lblHeroSkill.Size = New System.Drawing.Size(110, 18)
        Me.lblHeroSkillValue.Location = New System.Drawing.Point(120, 86)
        Me.lblHeroSkillValue.Name = "lblHeroSkillValue"
        Me.lblHeroSkillValue.Size = New System.Drawing.Size(117, 18)
        Me.lblHeroExperience.Location = New System.Drawing.Point(8, 106)
        Me.lblHeroExperience.Name = "lblHeroExperience"
        Me.lblHeroExperience.Size = New System.Drawing.Size(110, 18)
        Me.lblHeroExperienceValue.Location = New System.Drawing.Point(120, 106)
        Me.lblHeroExperienceValue.Name = "lblHeroExperienceValue"
        Me.lblHeroExperienceValue.Size = New System.Drawing.Size(117, 18)
        Me.lblHeroMorale.Location = New System.Drawing.Point(8, 126)
        Me.lblHeroMorale.Name = "lblHeroMorale"
        Me.lblHeroMorale.Size = New System.Drawing.Size(110, 18)
        Me.lblHeroMoraleValue.Location = New System.Drawing.Point(120, 126)
        Me.lblHeroMoraleValue.Name = "lblHeroMoraleValue"
        Me.lblHeroMoraleValue.Size = New System.Drawing.Size(117, 18)
        Me.lblHeroMoveable.Location = New System.Drawing.Point(8, 146)
        Me.lblHeroMoveable.Name = "lblHeroMoveable"
        Me.lblHeroMoveable.Size = New System.Drawing.Size(110, 18)
        Me.lblHeroMoveableValue.Location = New System.Drawing.Point(120, 146)
        Me.lblHeroMoveableValue.Name = "lblHeroMoveableValue"
        Me.lblHeroMoveableValue.Size = New System.Drawing.Size(117, 18)
        Me.lblHeroAge.Location = New System.Drawing.Point(8, 166)
        Me.lblHeroAge.Name = "lblHeroAge"
        Me.lblHeroAge.Size = New System.Drawing.Size(110, 18)
        Me.lblHeroAgeValue.Location = New System.Drawing.Point(120, 166)
        Me.lblHeroAgeValue.Name = "lblHeroAgeValue"
        Me.lblHeroAgeValue.Size = New System.Drawing.Size(117, 18)
        Me.lblHeroActionDescription.Location = New System.Drawing.Point(8, 440)
        Me.lblHeroActionDescription.Name = "lblHeroActionDescription"
        Me.lblHeroActionDescription.Size = New System.Drawing.Size(229, 110)
        '
        'frmGame
        '
        Me.picKissinger.Location = New System.Drawing.Point(8, 706)
        Me.picKissinger.Name = "picKissinger"
        Me.picKissinger.Size = New System.Drawing.Size(34, 34)
        Me.picPope.Location = New System.Drawing.Point(44, 706)
        Me.picPope.Name = "picPope"
        Me.picPope.Size = New System.Drawing.Size(34, 34)
        Me.picHoover.Location = New System.Drawing.Point(80, 706)
        Me.picHoover.Name = "picHoover"
        Me.picHoover.Size = New System.Drawing.Size(34, 34)
        Me.picFidel.Location = New System.Drawing.Point(116, 706)
        Me.picFidel.Name = "picFidel"
        Me.picFidel.Size = New System.Drawing.Size(34, 34)
        Me.picMao.Location = New System.Drawing.Point(152, 706)
        Me.picMao.Name = "picMao"
        Me.picMao.Size = New System.Drawing.Size(34, 34)
        Me.picChe.Location = New System.Drawing.Point(188, 706)
        Me.picChe.Name = "picChe"
        Me.picChe.Size = New System.Drawing.Size(34, 34)
        Me.picSpyRed.Location = New System.Drawing.Point(224, 706)
        Me.picSpyRed.Name = "picSpyRed"
        Me.picSpyRed.Size = New System.Drawing.Size(34, 34)
        Me.picSpyBlue.Location = New System.Drawing.Point(260, 706)
        Me.picSpyBlue.Name = "picSpyBlue"
        Me.picSpyBlue.Size = New System.Drawing.Size(34, 34)
        Me.picAssassinRed.Location = New System.Drawing.Point(296, 706)
        Me.picAssassinRed.Name = "picAssassinRed"
        Me.picAssassinRed.Size = New System.Drawing.Size(34, 34)
        Me.picAssassinBlue.Location = New System.Drawing.Point(332, 706)
        Me.picAssassinBlue.Name = "picAssassinBlue"
        Me.picAssassinBlue.Size = New System.Drawing.Size(34, 34)
        Me.picPoliticalExpertRed.Location = New System.Drawing.Point(368, 706)
        Me.picPoliticalExpertRed.Name = "picPoliticalExpertRed"
        Me.picPoliticalExpertRed.Size = New System.Drawing.Size(34, 34)
        Me.picPoliticalExpertBlue.Location = New System.Drawing.Point(404, 706)
        Me.picPoliticalExpertBlue.Name = "picPoliticalExpertBlue"
        Me.picPoliticalExpertBlue.Size = New System.Drawing.Size(34, 34)
        Me.picTechnologyExpertRed.Location = New System.Drawing.Point(440, 706)
        Me.picTechnologyExpertRed.Name = "picTechnologyExpertRed"
        Me.picTechnologyExpertRed.Size = New System.Drawing.Size(34, 34)
        Me.picTechnologyExpertBlue.Location = New System.Drawing.Point(476, 706)
        Me.picTechnologyExpertBlue.Name = "picTechnologyExpertBlue"
        Me.picTechnologyExpertBlue.Size = New System.Drawing.Size(34, 34)
        Me.picResourceExpertRed.Location = New System.Drawing.Point(512, 706)
        Me.picResourceExpertRed.Name = "picResourceExpertRed"
        Me.picResourceExpertRed.Size = New System.Drawing.Size(34, 34)
        Me.picResourceExpertBlue.Location = New System.Drawing.Point(548, 706)
        Me.picResourceExpertBlue.Name = "picResourceExpertBlue"
        Me.picResourceExpertBlue.Size = New System.Drawing.Size(34, 34)
        Me.picFinancialExpertRed.Location = New System.Drawing.Point(584, 706)
        Me.picFinancialExpertRed.Name = "picFinancialExpertRed"
        Me.picFinancialExpertRed.Size = New System.Drawing.Size(34, 34)
        Me.picFinancialExpertBlue.Location = New System.Drawing.Point(620, 706)
        Me.picFinancialExpertBlue.Name = "picFinancialExpertBlue"
        Me.picFinancialExpertBlue.Size = New System.Drawing.Size(34, 34)
        Me.picMilitaryExpertRed.Location = New System.Drawing.Point(656, 706)
        Me.picMilitaryExpertRed.Name = "picMilitaryExpertRed"
        Me.picMilitaryExpertRed.Size = New System.Drawing.Size(34, 34)
        Me.picMilitaryExpertBlue.Location = New System.Drawing.Point(692, 706)
        Me.picMilitaryExpertBlue.Name = "picMilitaryExpertBlue"
        Me.picMilitaryExpertBlue.Size = New System.Drawing.Size(34, 34)
        '
        'pagForcePool
        '
        Me.picThumbUp.Location = New System.Drawing.Point(221, 4)
        Me.picThumbUp.Name = "picThumbUp"
        Me.picThumbUp.Size = New System.Drawing.Size(20, 20)
        Me.picThumbDown.Location = New System.Drawing.Point(221, 508)
        Me.picThumbDown.Name = "picThumbDown"
        Me.picThumbDown.Size = New System.Drawing.Size(20, 20)
        Me.picScrollUpPressed.Location = New System.Drawing.Point(221, 4)
        Me.picScrollUpPressed.Name = "picScrollUpPressed"
        Me.picScrollUpPressed.Size = New System.Drawing.Size(20, 20)
        Me.picScrollUpPressed.Visible = False
        Me.picScrollUpActive.Location = New System.Drawing.Point(221, 4)
        Me.picScrollUpActive.Name = "picScrollUpActive"
        Me.picScrollUpActive.Size = New System.Drawing.Size(20, 20)
        Me.picScrollUpActive.Visible = False
        Me.picScrollUpNormal.Location = New System.Drawing.Point(221, 4)
        Me.picScrollUpNormal.Name = "picScrollUpNormal"
        Me.picScrollUpNormal.Size = New System.Drawing.Size(20, 20)
        Me.picScrollUpNormal.Visible = False
        Me.picScrollDownPressed.Location = New System.Drawing.Point(221, 508)
        Me.picScrollDownPressed.Name = "picScrollDownPressed"
        Me.picScrollDownPressed.Size = New System.Drawing.Size(20, 20)
        Me.picScrollDownPressed.Visible = False
        Me.picScrollDownActive.Location = New System.Drawing.Point(221, 508)
        Me.picScrollDownActive.Name = "picScrollDownActive"
        Me.picScrollDownActive.Size = New System.Drawing.Size(20, 20)
        Me.picScrollDownActive.Visible = False
        Me.picScrollDownNormal.Location = New System.Drawing.Point(221, 508)
        Me.picScrollDownNormal.Name = "picScrollDownNormal"
        Me.picScrollDownNormal.Size = New System.Drawing.Size(20, 20)
        Me.picScrollDownNormal.Visible = False
        Me.lblFPTrainOn.Location = New System.Drawing.Point(8, 532)
        Me.lblFPTrainOn.Name = "lblFPTrainOn"
        Me.lblFPTrainOn.Size = New System.Drawing.Size(100, 20)
        Me.lblFPTrainOff.Location = New System.Drawing.Point(112, 532)
        Me.lblFPTrainOff.Name = "lblFPTrainOff"
        Me.lblFPTrainOff.Size = New System.Drawing.Size(100, 20)
        '
        'pagOrderUnits
        '
        Me.picOUSpy.Location = New System.Drawing.Point(8, 8)
        Me.picOUSpy.Name = "picOUSpy"
        Me.picOUSpy.Size = New System.Drawing.Size(32, 32)
        Me.lblOUSpy.Location = New System.Drawing.Point(44, 8)
        Me.lblOUSpy.Name = "lblOUSpy"
        Me.lblOUSpy.Size = New System.Drawing.Size(100, 18)
        Me.sbOUSpy.Location = New System.Drawing.Point(44, 28)
        Me.sbOUSpy.Name = "sbOUSpy"
        Me.sbOUSpy.Size = New System.Drawing.Size(100, 16)
        Me.lblOUSpyCost.Location = New System.Drawing.Point(148, 8)
        Me.lblOUSpyCost.Name = "lblOUSpyCost"
        Me.lblOUSpyCost.Size = New System.Drawing.Size(44, 18)
        Me.lblOUSpyCostTotal.Location = New System.Drawing.Point(148, 28)
        Me.lblOUSpyCostTotal.Name = "lblOUSpyCostTotal"
        Me.lblOUSpyCostTotal.Size = New System.Drawing.Size(44, 18)
        Me.lblOUTotalCost1.Location = New System.Drawing.Point(196, 8)
        Me.lblOUTotalCost1.Name = "lblOUTotalCost1"
        Me.lblOUTotalCost1.Size = New System.Drawing.Size(44, 18)
        Me.picOUAssassin.Location = New System.Drawing.Point(8, 52)
        Me.picOUAssassin.Name = "picOUAssassin"
        Me.picOUAssassin.Size = New System.Drawing.Size(32, 32)
        Me.lblOUAssassin.Location = New System.Drawing.Point(44, 52)
        Me.lblOUAssassin.Name = "lblOUAssassin"
        Me.lblOUAssassin.Size = New System.Drawing.Size(100, 18)
        Me.sbOUAssassin.Location = New System.Drawing.Point(44, 72)
        Me.sbOUAssassin.Name = "sbOUAssassin"
        Me.sbOUAssassin.Size = New System.Drawing.Size(100, 16)
        Me.lblOUAssassinCost.Location = New System.Drawing.Point(148, 52)
        Me.lblOUAssassinCost.Name = "lblOUAssassinCost"
        Me.lblOUAssassinCost.Size = New System.Drawing.Size(44, 18)
        Me.lblOUAssassinCostTotal.Location = New System.Drawing.Point(148, 72)
        Me.lblOUAssassinCostTotal.Name = "lblOUAssassinCostTotal"
        Me.lblOUAssassinCostTotal.Size = New System.Drawing.Size(44, 18)
        Me.lblOUTotalCost2.Location = New System.Drawing.Point(196, 52)
        Me.lblOUTotalCost2.Name = "lblOUTotalCost2"
        Me.lblOUTotalCost2.Size = New System.Drawing.Size(44, 18)
        Me.picOUPoliticalExpert.Location = New System.Drawing.Point(8, 96)
        Me.picOUPoliticalExpert.Name = "picOUPoliticalExpert"
        Me.picOUPoliticalExpert.Size = New System.Drawing.Size(32, 32)
        Me.lblOUPoliticalExpert.Location = New System.Drawing.Point(44, 96)
        Me.lblOUPoliticalExpert.Name = "lblOUPoliticalExpert"
        Me.lblOUPoliticalExpert.Size = New System.Drawing.Size(100, 18)
        Me.sbOUPoliticalExpert.Location = New System.Drawing.Point(44, 116)
        Me.sbOUPoliticalExpert.Name = "sbOUPoliticalExpert"
        Me.sbOUPoliticalExpert.Size = New System.Drawing.Size(100, 16)
        Me.lblOUPoliticalExpertCost.Location = New System.Drawing.Point(148, 96)
        Me.lblOUPoliticalExpertCost.Name = "lblOUPoliticalExpertCost"
        Me.lblOUPoliticalExpertCost.Size = New System.Drawing.Size(44, 18)
        Me.lblOUPoliticalExpertCostTotal.Location = New System.Drawing.Point(148, 116)
        Me.lblOUPoliticalExpertCostTotal.Name = "lblOUPoliticalExpertCostTotal"
        Me.lblOUPoliticalExpertCostTotal.Size = New System.Drawing.Size(44, 18)
        Me.lblOUTotalCost3.Location = New System.Drawing.Point(196, 96)
        Me.lblOUTotalCost3.Name = "lblOUTotalCost3"
        Me.lblOUTotalCost3.Size = New System.Drawing.Size(44, 18)
        Me.picOUTechnologyExpert.Location = New System.Drawing.Point(8, 140)
        Me.picOUTechnologyExpert.Name = "picOUTechnologyExpert"
        Me.picOUTechnologyExpert.Size = New System.Drawing.Size(32, 32)
        Me.lblOUTechnologyExpert.Location = New System.Drawing.Point(44, 140)
        Me.lblOUTechnologyExpert.Name = "lblOUTechnologyExpert"
        Me.lblOUTechnologyExpert.Size = New System.Drawing.Size(100, 18)
        Me.sbOUTechnologyExpert.Location = New System.Drawing.Point(44, 160)
        Me.sbOUTechnologyExpert.Name = "sbOUTechnologyExpert"
        Me.sbOUTechnologyExpert.Size = New System.Drawing.Size(100, 16)
        Me.lblOUTechnologyExpertCost.Location = New System.Drawing.Point(148, 140)
        Me.lblOUTechnologyExpertCost.Name = "lblOUTechnologyExpertCost"
        Me.lblOUTechnologyExpertCost.Size = New System.Drawing.Size(44, 18)
        Me.lblOUTechnologyExpertCostTotal.Location = New System.Drawing.Point(148, 160)
        Me.lblOUTechnologyExpertCostTotal.Name = "lblOUTechnologyExpertCostTotal"
        Me.lblOUTechnologyExpertCostTotal.Size = New System.Drawing.Size(44, 18)
        Me.lblOUTotalCost4.Location = New System.Drawing.Point(196, 140)
        Me.lblOUTotalCost4.Name = "lblOUTotalCost4"
        Me.lblOUTotalCost4.Size = New System.Drawing.Size(44, 18)
        Me.picOUResourceExpert.Location = New System.Drawing.Point(8, 184)
        Me.picOUResourceExpert.Name = "picOUResourceExpert"
        Me.picOUResourceExpert.Size = New System.Drawing.Size(32, 32)
        Me.lblOUResourceExpert.Location = New System.Drawing.Point(44, 184)
        Me.lblOUResourceExpert.Name = "lblOUResourceExpert"
        Me.lblOUResourceExpert.Size = New System.Drawing.Size(100, 18)
        Me.sbOUResourceExpert.Location = New System.Drawing.Point(44, 204)
        Me.sbOUResourceExpert.Name = "sbOUResourceExpert"
        Me.sbOUResourceExpert.Size = New System.Drawing.Size(100, 16)
        Me.lblOUResourceExpertCost.Location = New System.Drawing.Point(148, 184)
        Me.lblOUResourceExpertCost.Name = "lblOUResourceExpertCost"
        Me.lblOUResourceExpertCost.Size = New System.Drawing.Size(44, 18)
        Me.lblOUResourceExpertCostTotal.Location = New System.Drawing.Point(148, 204)
        Me.lblOUResourceExpertCostTotal.Name = "lblOUResourceExpertCostTotal"
        Me.lblOUResourceExpertCostTotal.Size = New System.Drawing.Size(44, 18)
        Me.lblOUTotalCost5.Location = New System.Drawing.Point(196, 184)
        Me.lblOUTotalCost5.Name = "lblOUTotalCost5"
        Me.lblOUTotalCost5.Size = New System.Drawing.Size(44, 18)
        Me.picOUFinancialExpert.Location = New System.Drawing.Point(8, 228)
        Me.picOUFinancialExpert.Name = "picOUFinancialExpert"
        Me.picOUFinancialExpert.Size = New System.Drawing.Size(32, 32)
        Me.lblOUFinancialExpert.Location = New System.Drawing.Point(44, 228)
        Me.lblOUFinancialExpert.Name = "lblOUFinancialExpert"
        Me.lblOUFinancialExpert.Size = New System.Drawing.Size(100, 18)
        Me.sbOUFinancialExpert.Location = New System.Drawing.Point(44, 248)
        Me.sbOUFinancialExpert.Name = "sbOUFinancialExpert"
        Me.sbOUFinancialExpert.Size = New System.Drawing.Size(100, 16)
        Me.lblOUFinancialExpertCost.Location = New System.Drawing.Point(148, 228)
        Me.lblOUFinancialExpertCost.Name = "lblOUFinancialExpertCost"
        Me.lblOUFinancialExpertCost.Size = New System.Drawing.Size(44, 18)
        Me.lblOUFinancialExpertCostTotal.Location = New System.Drawing.Point(148, 248)
        Me.lblOUFinancialExpertCostTotal.Name = "lblOUFinancialExpertCostTotal"
        Me.lblOUFinancialExpertCostTotal.Size = New System.Drawing.Size(44, 18)
        Me.lblOUTotalCost6.Location = New System.Drawing.Point(196, 228)
        Me.lblOUTotalCost6.Name = "lblOUTotalCost6"
        Me.lblOUTotalCost6.Size = New System.Drawing.Size(44, 18)
        Me.picOUMilitaryExpert.Location = New System.Drawing.Point(8, 272)
        Me.picOUMilitaryExpert.Name = "picOUMilitaryExpert"
        Me.picOUMilitaryExpert.Size = New System.Drawing.Size(32, 32)
        Me.lblOUMilitaryExpert.Location = New System.Drawing.Point(44, 272)
        Me.lblOUMilitaryExpert.Name = "lblOUMilitaryExpert"
        Me.lblOUMilitaryExpert.Size = New System.Drawing.Size(100, 18)
        Me.sbOUMilitaryExpert.Location = New System.Drawing.Point(44, 292)
        Me.sbOUMilitaryExpert.Name = "sbOUMilitaryExpert"
        Me.sbOUMilitaryExpert.Size = New System.Drawing.Size(100, 16)
        Me.lblOUMilitaryExpertCost.Location = New System.Drawing.Point(148, 272)
        Me.lblOUMilitaryExpertCost.Name = "lblOUMilitaryExpertCost"
        Me.lblOUMilitaryExpertCost.Size = New System.Drawing.Size(44, 18)
        Me.lblOUMilitaryExpertCostTotal.Location = New System.Drawing.Point(148, 292)
        Me.lblOUMilitaryExpertCostTotal.Name = "lblOUMilitaryExpertCostTotal"
        Me.lblOUMilitaryExpertCostTotal.Size = New System.Drawing.Size(44, 18)
        Me.lblOUTotalCost7.Location = New System.Drawing.Point(196, 272)
        Me.lblOUTotalCost7.Name = "lblOUTotalCost7"
        Me.lblOUTotalCost7.Size = New System.Drawing.Size(44, 18)
        Me.lblOUTotalTotalCostLabel.Location = New System.Drawing.Point(8, 320)
        Me.lblOUTotalTotalCostLabel.Name = "lblOUTotalTotalCostLabel"
        Me.lblOUTotalTotalCostLabel.Size = New System.Drawing.Size(150, 20)
        Me.lblOUTotalTotalCost.Location = New System.Drawing.Point(160, 320)
        Me.lblOUTotalTotalCost.Name = "lblOUTotalTotalCost"
        Me.lblOUTotalTotalCost.Size = New System.Drawing.Size(77, 20)
        '
        'pagNetworks
        '
        Me.lblNName.Location = New System.Drawing.Point(8, 4)
        Me.lblNName.Name = "lblNName"
        Me.lblNName.Size = New System.Drawing.Size(140, 20)
        Me.lblNMembers.Location = New System.Drawing.Point(150, 4)
        Me.lblNMembers.Name = "lblNMembers"
        Me.lblNMembers.Size = New System.Drawing.Size(87, 20)
        Me.lblNName01.Location = New System.Drawing.Point(8, 28)
        Me.lblNName01.Name = "lblNName01"
        Me.lblNName01.Size = New System.Drawing.Size(140, 20)
        Me.lblNMembers01.Location = New System.Drawing.Point(150, 28)
        Me.lblNMembers01.Name = "lblNMembers01"
        Me.lblNMembers01.Size = New System.Drawing.Size(87, 20)
        Me.lblNName02.Location = New System.Drawing.Point(8, 50)
        Me.lblNName02.Name = "lblNName02"
        Me.lblNName02.Size = New System.Drawing.Size(140, 20)
        Me.lblNMembers02.Location = New System.Drawing.Point(150, 50)
        Me.lblNMembers02.Name = "lblNMembers02"
        Me.lblNMembers02.Size = New System.Drawing.Size(87, 20)
        Me.lblNName03.Location = New System.Drawing.Point(8, 72)
        Me.lblNName03.Name = "lblNName03"
        Me.lblNName03.Size = New System.Drawing.Size(140, 20)
        Me.lblNMembers03.Location = New System.Drawing.Point(150, 72)
        Me.lblNMembers03.Name = "lblNMembers03"
        Me.lblNMembers03.Size = New System.Drawing.Size(87, 20)
        '
        'kryptonPage1
        '
        Me.label5.Location = New System.Drawing.Point(8, 4)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(229, 20)
        Me.label6.Location = New System.Drawing.Point(8, 26)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(229, 20)
        Me.label7.Location = New System.Drawing.Point(8, 48)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(229, 20)
        Me.label8.Location = New System.Drawing.Point(8, 70)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(229, 20)
        Me.label9.Location = New System.Drawing.Point(8, 92)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(229, 20)
        Me.label10.Location = New System.Drawing.Point(8, 114)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(229, 20)
        Me.label11.Location = New System.Drawing.Point(8, 136)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(229, 20)
        Me.label12.Location = New System.Drawing.Point(8, 158)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(229, 20)
        Me.label13.Location = New System.Drawing.Point(8, 180)
        Me.label13.Name = "label13"
        Me.label13.Size = New System.Drawing.Size(229, 20)
        Me.label14.Location = New System.Drawing.Point(8, 202)
        Me.label14.Name = "label14"
        Me.label14.Size = New System.Drawing.Size(229, 20)
        Me.label15.Location = New System.Drawing.Point(8, 224)
        Me.label15.Name = "label15"
        Me.label15.Size = New System.Drawing.Size(229, 20)
        Me.label18.Location = New System.Drawing.Point(8, 246)
        Me.label18.Name = "label18"
        Me.label18.Size = New System.Drawing.Size(229, 20)
        Me.label19.Location = New System.Drawing.Point(8, 268)
        Me.label19.Name = "label19"
        Me.label19.Size = New System.Drawing.Size(229, 20)
        Me.label20.Location = New System.Drawing.Point(8, 290)
        Me.label20.Name = "label20"
        Me.label20.Size = New System.Drawing.Size(229, 20)
        '
        'kryptonPage2
        '
        Me.label21.Location = New System.Drawing.Point(8, 4)
        Me.label21.Name = "label21"
        Me.label21.Size = New System.Drawing.Size(229, 20)
        Me.label22.Location = New System.Drawing.Point(8, 26)
        Me.label22.Name = "label22"
        Me.label22.Size = New System.Drawing.Size(229, 20)
        Me.label23.Location = New System.Drawing.Point(8, 48)
        Me.label23.Name = "label23"
        Me.label23.Size = New System.Drawing.Size(229, 20)
        Me.label24.Location = New System.Drawing.Point(8, 70)
        Me.label24.Name = "label24"
        Me.label24.Size = New System.Drawing.Size(229, 20)
        Me.label25.Location = New System.Drawing.Point(8, 92)
        Me.label25.Name = "label25"
        Me.label25.Size = New System.Drawing.Size(229, 20)
        Me.label26.Location = New System.Drawing.Point(8, 114)
        Me.label26.Name = "label26"
        Me.label26.Size = New System.Drawing.Size(229, 20)
        Me.label27.Location = New System.Drawing.Point(8, 136)
        Me.label27.Name = "label27"
        Me.label27.Size = New System.Drawing.Size(229, 20)
        Me.label28.Location = New System.Drawing.Point(8, 158)
        Me.label28.Name = "label28"
        Me.label28.Size = New System.Drawing.Size(229, 20)
        Me.label29.Location = New System.Drawing.Point(8, 180)
        Me.label29.Name = "label29"
        Me.label29.Size = New System.Drawing.Size(229, 20)
        Me.label30.Location = New System.Drawing.Point(8, 202)
        Me.label30.Name = "label30"
        Me.label30.Size = New System.Drawing.Size(229, 20)
        Me.label31.Location = New System.Drawing.Point(8, 224)
        Me.label31.Name = "label31"
        Me.label31.Size = New System.Drawing.Size(229, 20)
        Me.label32.Location = New System.Drawing.Point(8, 246)
        Me.label32.Name = "label32"
        Me.label32.Size = New System.Drawing.Size(229, 20)
        Me.label33.Location = New System.Drawing.Point(8, 268)
        Me.label33.Name = "label33"
        Me.label33.Size = New System.Drawing.Size(229, 20)
        Me.label34.Location = New System.Drawing.Point(8, 290)
        Me.label34.Name = "label34"
        Me.label34.Size = New System.Drawing.Size(229, 20)
        '
        'kryptonPage3
        '
        Me.label35.Location = New System.Drawing.Point(8, 4)
        Me.label35.Name = "label35"
        Me.label35.Size = New System.Drawing.Size(229, 20)
        Me.label36.Location = New System.Drawing.Point(8, 26)
        Me.label36.Name = "label36"
        Me.label36.Size = New System.Drawing.Size(229, 20)
        Me.label37.Location = New System.Drawing.Point(8, 48)
        Me.label37.Name = "label37"
        Me.label37.Size = New System.Drawing.Size(229, 20)
        Me.label38.Location = New System.Drawing.Point(8, 70)
        Me.label38.Name = "label38"
        Me.label38.Size = New System.Drawing.Size(229, 20)
        Me.label39.Location = New System.Drawing.Point(8, 92)
        Me.label39.Name = "label39"
        Me.label39.Size = New System.Drawing.Size(229, 20)
        Me.label42.Location = New System.Drawing.Point(8, 114)
        Me.label42.Name = "label42"
        Me.label42.Size = New System.Drawing.Size(229, 20)
        Me.label43.Location = New System.Drawing.Point(8, 136)
        Me.label43.Name = "label43"
        Me.label43.Size = New System.Drawing.Size(229, 20)
        Me.label44.Location = New System.Drawing.Point(8, 158)
        Me.label44.Name = "label44"
        Me.label44.Size = New System.Drawing.Size(229, 20)
        Me.label45.Location = New System.Drawing.Point(8, 180)
        Me.label45.Name = "label45"
        Me.label45.Size = New System.Drawing.Size(229, 20)
        Me.label46.Location = New System.Drawing.Point(8, 202)
        Me.label46.Name = "label46"
        Me.label46.Size = New System.Drawing.Size(229, 20)
        Me.kryptonNavigator1.Pages.AddRange(New ComponentFactory.Krypton.Navigator.KryptonPage() {Me.pagCountries, Me.pagUnits, Me.pagHeroes, Me.pagForcePool, Me.pagOrderUnits, _
            Me.pagNetworks, Me.kryptonPage1, Me.kryptonPage2, Me.kryptonPage3})
        Me.pagCountries.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCaption, Me.lblCountryName, Me.lblPoliticalSymbol, Me.lblGovernment, Me.lblStrategicImportance, _
            Me.lblStrategicImportanceValue, Me.lblLuxuriesLevel, Me.lblLuxuriesLevelValue, Me.lblResourceNeed, Me.lblResourceNeedValue, _
            Me.lblResourceProduction, Me.lblResourceProductionValue, Me.lblMilitaryPower, Me.lblMilitaryPowerValue, Me.lblTechnologyProduction, _
            Me.lblTechnologyProductionValue, Me.lblIncome, Me.lblIncomeValue, Me.lblCommunism, Me.lblCommunismValue, _
            Me.lblCapitalism, Me.lblCapitalismValue, Me.lblCountryDescription, Me.picCountriesBrowseLeft, Me.picCountriesBrowseLeftNormal, _
            Me.picCountriesBrowseLeftPressed, Me.picCountriesBrowseLeftActive, Me.picCountriesBrowseRight, Me.picCountriesBrowseRightNormal, Me.picCountriesBrowseRightPressed, _
            Me.picCountriesBrowseRightActive})
        Me.pagUnits.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblUnitType, Me.picUnitImage, Me.lblUnitCodename, Me.lblUnitCodenameValue, Me.lblUnitName, _
            Me.lblUnitNameValue, Me.lblUnitCountry, Me.lblUnitCountryValue, Me.lblUnitAge, Me.lblUnitAgeValue, _
            Me.lblUnitExtraNetworkSkill, Me.lblUnitExtraNetworkSkillValue, Me.lblUnitSkill, Me.lblUnitSkillValue, Me.lblUnitUpkeepCost, _
            Me.lblUnitUpkeepCostValue, Me.lblUnitLoyalty, Me.lblUnitLoyaltyValue, Me.lblUnitMorale, Me.lblUnitMoraleValue, _
            Me.lblUnitExperience, Me.lblUnitExperienceValue, Me.lblUnitNetwork, Me.lblUnitNetworkValue, Me.lblUnitSuccess, _
            Me.lblUnitSuccessValue, Me.lblActionDismissUnit, Me.lblActionWithdrawUnit, Me.lblUnitActionDescription})
        Me.pagHeroes.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblHero, Me.picHeroImage, Me.lblHeroName, Me.lblHeroNameValue, Me.lblHeroCountry, _
            Me.lblHeroCountryValue, Me.lblHeroSkill, Me.lblHeroSkillValue, Me.lblHeroExperience, Me.lblHeroExperienceValue, _
            Me.lblHeroMorale, Me.lblHeroMoraleValue, Me.lblHeroMoveable, Me.lblHeroMoveableValue, Me.lblHeroAge, _
            Me.lblHeroAgeValue, Me.lblHeroActionDescription})
        Me.pagForcePool.Controls.AddRange(New System.Windows.Forms.Control() {Me.picThumbUp, Me.picThumbDown, Me.picScrollUpPressed, Me.picScrollUpActive, Me.picScrollUpNormal, _
            Me.picScrollDownPressed, Me.picScrollDownActive, Me.picScrollDownNormal, Me.lblFPTrainOn, Me.lblFPTrainOff})
        Me.pagOrderUnits.Controls.AddRange(New System.Windows.Forms.Control() {Me.picOUSpy, Me.lblOUSpy, Me.sbOUSpy, Me.lblOUSpyCost, Me.lblOUSpyCostTotal, _
            Me.lblOUTotalCost1, Me.picOUAssassin, Me.lblOUAssassin, Me.sbOUAssassin, Me.lblOUAssassinCost, _
            Me.lblOUAssassinCostTotal, Me.lblOUTotalCost2, Me.picOUPoliticalExpert, Me.lblOUPoliticalExpert, Me.sbOUPoliticalExpert, _
            Me.lblOUPoliticalExpertCost, Me.lblOUPoliticalExpertCostTotal, Me.lblOUTotalCost3, Me.picOUTechnologyExpert, Me.lblOUTechnologyExpert, _
            Me.sbOUTechnologyExpert, Me.lblOUTechnologyExpertCost, Me.lblOUTechnologyExpertCostTotal, Me.lblOUTotalCost4, Me.picOUResourceExpert, _
            Me.lblOUResourceExpert, Me.sbOUResourceExpert, Me.lblOUResourceExpertCost, Me.lblOUResourceExpertCostTotal, Me.lblOUTotalCost5, _
            Me.picOUFinancialExpert, Me.lblOUFinancialExpert, Me.sbOUFinancialExpert, Me.lblOUFinancialExpertCost, Me.lblOUFinancialExpertCostTotal, _
            Me.lblOUTotalCost6, Me.picOUMilitaryExpert, Me.lblOUMilitaryExpert, Me.sbOUMilitaryExpert, Me.lblOUMilitaryExpertCost, _
            Me.lblOUMilitaryExpertCostTotal, Me.lblOUTotalCost7, Me.lblOUTotalTotalCostLabel, Me.lblOUTotalTotalCost})
        Me.pagNetworks.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblNName, Me.lblNMembers, Me.lblNName01, Me.lblNMembers01, Me.lblNName02, _
            Me.lblNMembers02, Me.lblNName03, Me.lblNMembers03})
        Me.kryptonPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.label5, Me.label6, Me.label7, Me.label8, Me.label9, _
            Me.label10, Me.label11, Me.label12, Me.label13, Me.label14, _
            Me.label15, Me.label18, Me.label19, Me.label20})
        Me.kryptonPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.label21, Me.label22, Me.label23, Me.label24, Me.label25, _
            Me.label26, Me.label27, Me.label28, Me.label29, Me.label30, _
            Me.label31, Me.label32, Me.label33, Me.label34})
        Me.kryptonPage3.Controls.AddRange(New System.Windows.Forms.Control() {Me.label35, Me.label36, Me.label37, Me.label38, Me.label39, _
            Me.label42, Me.label43, Me.label44, Me.label45, Me.label46})
        Me.pnlRename.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblRenameUnit, Me.txtRenameUnit})
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.kryptonNavigator1, Me.picForcePool, Me.picNetworks, Me.picBuild, Me.lblDate, _
            Me.lblInfobarMoney, Me.lblInfobarResources, Me.lblInfobarResourcesNeed, Me.lblInfobarTechnologyUnits, Me.lblCountries, _
            Me.lblUnits, Me.lblResearch, Me.lblNews, Me.lblMasterPlan, Me.lblShowWorldStatus, _
            Me.lblMilitaryIntervention, Me.lblPlaceUnitsAutomatically, Me.lblEndTurn, Me.lblMasterPlanNormal, Me.lblMasterPlanPressed, _
            Me.lblMasterPlanActive, Me.lblShowWorldStatusGreenPressed, Me.lblShowWorldStatusGrayPressed, Me.lblShowWorldStatusGrayNormal, Me.lblShowWorldStatusGreenNormal, _
            Me.lblPlaceUnitsAutomaticallyPressed, Me.lblPlaceUnitsAutomaticallyActive, Me.lblPlaceUnitsAutomaticallyNormal, Me.pnlRename, Me.picKissinger, _
            Me.picPope, Me.picHoover, Me.picFidel, Me.picMao, Me.picChe, _
            Me.picSpyRed, Me.picSpyBlue, Me.picAssassinRed, Me.picAssassinBlue, Me.picPoliticalExpertRed, _
            Me.picPoliticalExpertBlue, Me.picTechnologyExpertRed, Me.picTechnologyExpertBlue, Me.picResourceExpertRed, Me.picResourceExpertBlue, _
            Me.picFinancialExpertRed, Me.picFinancialExpertBlue, Me.picMilitaryExpertRed, Me.picMilitaryExpertBlue})
        '
        'frmGame
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        ' OnKeyDown handles the form's KeyUp, also while a control has the focus.
        Me.KeyPreview = True
        Me.Name = "frmGame"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.kryptonNavigator1.ResumeLayout(False)
        Me.pagCountries.ResumeLayout(False)
        Me.pagUnits.ResumeLayout(False)
        Me.pagHeroes.ResumeLayout(False)
        Me.pagForcePool.ResumeLayout(False)
        Me.pagOrderUnits.ResumeLayout(False)
        Me.pagNetworks.ResumeLayout(False)
        Me.kryptonPage1.ResumeLayout(False)
        Me.kryptonPage2.ResumeLayout(False)
        Me.kryptonPage3.ResumeLayout(False)
        Me.pnlRename.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
