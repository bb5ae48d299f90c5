' Gives the game form's code named accessors to its designer-made navigator, pages, labels,
' picture boxes, rename panel, timer and tooltip, and wires the screen's buttons to them.
' Navigation handlers either set the KryptonNavigator's SelectedPage or pass a My.Forms default
' instance to AppHelpers.ShowFormModal, and the refresh handlers all funnel into GameStatusUpdate,
' which reloads the side's statistics and invalidates the form so it repaints. Image buttons take
' their Image from hidden sibling controls for each mouse state, while text buttons recolour
' themselves and share fShouldProcessMouseEnterInButtons to skip one hover. Choice labels are
' created or restyled at run time by copying the dismiss label and stacking each 24 pixels below
' the last through _panelOffset, with HandleActionClick attached only when they are enabled. A
' group of predicates combines values read from a DataSet with database queries to answer
' yes-or-no questions about one record.
Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True while a message dialog over the game screen is open; frmPastDue sets and clears it.
    ''' </summary>
    Public IsPastDueShown As Boolean

#Region "Controls"
    ' The code reaches the designer's controls through these accessors; each returns the control
    ' that plays that part on the screen.
    Private Function GetGameNavigator() As ComponentFactory.Krypton.Navigator.KryptonNavigator
        ' Each accessor returns the field as it stands when called, with no lookup or caching, so
        ' pointing a role at another designer control means changing only its Return line.
        Return kryptonNavigator1
    End Function

    Private Function GetGamePage01() As ComponentFactory.Krypton.Navigator.KryptonPage
        ' Used by ShowCountriesPage and by bje, so both the countries button and dismissing a unit
        ' land on this page.
        Return pagCountries
    End Function

    Private Function GetGamePage02() As ComponentFactory.Krypton.Navigator.KryptonPage
        ' ShowUnitsPage reaches the units page only through this accessor.
        Return pagUnits
    End Function

    Private Function GetPage17() As ComponentFactory.Krypton.Navigator.KryptonPage
        Return pagHeroes
    End Function

    Private Function GetPage48() As ComponentFactory.Krypton.Navigator.KryptonPage
        ' ViewPowerBarClick selects this page, so every route to the force pool goes through here.
        Return pagForcePool
    End Function

    Private Function GetInfoLabel01() As Label
        Return lblDate
    End Function

    Private Function GetInfoLabel02() As Label
        Return lblCountryName
    End Function

    Private Function GetInfoLabel03() As Label
        Return lblGovernment
    End Function

    Private Function GetInfoLabel04() As Label
        Return lblPoliticalSymbol
    End Function

    Private Function GetInfoLabel05() As Label
        Return lblResourceNeed
    End Function

    Private Function GetInfoLabel06() As Label
        Return lblResourceProduction
    End Function

    Private Function GetInfoLabel07() As Label
        Return lblResourceProductionValue
    End Function

    Private Function GetInfoLabel08() As Label
        Return lblResourceNeedValue
    End Function

    Private Function GetInfoLabel09() As Label
        ' Values and captions are not numbered in neighbouring pairs. 09 and 10 are capitalism's
        ' value and caption, but communism's value is 11 and its caption is 14, so check the
        ' returned field rather than assume adjacent numbers belong together.
        Return lblCapitalismValue
    End Function

    Private Function GetInfoLabel10() As Label
        Return lblCapitalism
    End Function

    Private Function GetInfoLabel11() As Label
        Return lblCommunismValue
    End Function

    Private Function GetInfoLabel12() As Label
        Return lblIncomeValue
    End Function

    Private Function GetInfoLabel13() As Label
        Return lblIncome
    End Function

    Private Function GetInfoLabel14() As Label
        Return lblCommunism
    End Function

    Private Function GetInfoLabel15() As Label
        Return lblTechnologyProductionValue
    End Function

    Private Function GetInfoLabel16() As Label
        Return lblMilitaryPowerValue
    End Function

    Private Function GetInfoLabel17() As Label
        Return lblMilitaryPower
    End Function

    Private Function GetInfoLabel18() As Label
        Return lblTechnologyProduction
    End Function

    Private Function GetInfoLabel19() As Label
        Return lblLuxuriesLevelValue
    End Function

    Private Function GetInfoLabel20() As Label
        Return lblLuxuriesLevel
    End Function

    Private Function GetInfoLabel21() As Label
        Return lblStrategicImportanceValue
    End Function

    Private Function GetInfoLabel22() As Label
        Return lblStrategicImportance
    End Function

    Private Function GetInfoLabel23() As Label
        ' Returns the general caption label, not one of the statistic pairs above.
        Return lblCaption
    End Function

    Private Function GetInfoLabel24() As Label
        Return lblUnitCountryValue
    End Function

    Private Function GetInfoLabel25() As Label
        Return lblUnitCountry
    End Function

    Private Function GetInfoLabel26() As Label
        Return lblUnitNameValue
    End Function

    Private Function GetInfoLabel27() As Label
        Return lblUnitName
    End Function

    Private Function GetInfoLabel28() As Label
        Return lblUnitLoyaltyValue
    End Function

    Private Function GetInfoLabel29() As Label
        Return lblUnitLoyalty
    End Function

    Private Function GetInfoLabel30() As Label
        Return lblUnitUpkeepCostValue
    End Function

    Private Function GetInfoLabel31() As Label
        Return lblUnitMoraleValue
    End Function

    Private Function GetLabel1() As Label
        ' GetLabel1 to GetLabel7 return the seven lblOU captions. The picture boxes for the same
        ' roles are GetPictureBox55 to 59 and the two read-only properties at the end of this
        ' region.
        Return lblOUPoliticalExpert
    End Function

    Private Function GetLabel2() As Label
        Return lblOUFinancialExpert
    End Function

    Private Function GetLabel3() As Label
        Return lblOUAssassin
    End Function

    Private Function GetLabel4() As Label
        Return lblOUResourceExpert
    End Function

    Private Function GetLabel5() As Label
        Return lblOUSpy
    End Function

    Private Function GetLabel6() As Label
        Return lblOUTechnologyExpert
    End Function

    Private Function GetLabel7() As Label
        Return lblOUMilitaryExpert
    End Function

    Private Function GetLabel02() As Label
        ' The two-digit names are separate controls from the one-digit ones: GetLabel02 is the
        ' unit experience value, while GetLabel2 is a lblOU caption.
        Return lblUnitExperienceValue
    End Function

    Private Function GetLabel03() As Label
        Return lblUnitUpkeepCost
    End Function

    Private Function GetLabel05() As Label
        Return lblUnitSkillValue
    End Function

    Private Function GetLabel06() As Label
        Return lblUnitSkill
    End Function

    Private Function GetLabel07() As Label
        Return lblUnitMorale
    End Function

    Private Function GetLabel08() As Label
        Return lblUnitExtraNetworkSkillValue
    End Function

    Private Function GetLabel09() As Label
        Return lblUnitAgeValue
    End Function

    Private Function GetLabel112() As Label
        ' GetLabel112 is the caption and GetLabel08 the value for the same extra network skill
        ' line.
        Return lblUnitExtraNetworkSkill
    End Function

    Private Function GetLabel12() As Label
        Return lblUnitType
    End Function

    Private Function GetLabel14() As Label
        ' lblUnitCodenameValue_Click reads this label's text to seed the rename box, and it is
        ' also the control that handler is wired to.
        Return lblUnitCodenameValue
    End Function

    Private Function GetLabel152() As Label
        Return lblUnitCodename
    End Function

    Private Function GetLabel18() As Label
        Return lblHeroCountryValue
    End Function

    Private Function GetLabel192() As Label
        Return lblHeroCountry
    End Function

    Private Function GetLabel20() As Label
        Return lblHeroNameValue
    End Function

    Private Function GetLabel21() As Label
        Return lblHeroName
    End Function

    Private Function GetLabel22() As Label
        Return lblHeroMoraleValue
    End Function

    Private Function GetLabel23() As Label
        Return lblHeroAgeValue
    End Function

    Private Function GetLabel24() As Label
        Return lblHero
    End Function

    Private Function GetLabel26() As Label
        Return lblHeroMoveableValue
    End Function

    Private Function GetLabel282() As Label
        Return lblHeroExperienceValue
    End Function

    Private Function GetLabel29() As Label
        Return lblHeroSkillValue
    End Function

    Private Function GetLabel302() As Label
        Return lblHeroSkill
    End Function

    Private Function GetLabel31() As Label
        Return lblHeroExperience
    End Function

    Private Function GetLabel34() As Label
        Return lblInfobarMoney
    End Function

    Private Function GetLabel352() As Label
        Return lblInfobarResources
    End Function

    Private Function GetLabel36() As Label
        Return lblInfobarResourcesNeed
    End Function

    Private Function GetLabel37() As Label
        Return lblInfobarTechnologyUnits
    End Function

    Private Function GetLabel38() As Label
        ' CreateChoiceLabel copies this label's Location, Size, Image and Font into every choice
        ' label it builds, so changing this control in the designer changes the look and column of
        ' all generated choices.
        Return lblActionDismissUnit
    End Function

    Private Function GetLabel392() As Label
        Return lblUnitActionDescription
    End Function

    Private Function GetLabel402() As Label
        Return lblCountryDescription
    End Function

    Private Function GetLabel42() As Label
        Return lblMilitaryIntervention
    End Function

    Private Function GetLabel43() As Label
        Return label43
    End Function

    Private Function GetLabel432() As Label
        ' GetLabel432 returns label46, not label43; label43 is reached through GetLabel43.
        Return label46
    End Function

    Private Function GetLabel44() As Label
        Return label44
    End Function

    Private Function GetLabel45() As Label
        Return label45
    End Function

    Private Function GetLabel492() As Label
        Return lblActionWithdrawUnit
    End Function

    Private Function GetLabel502() As Label
        Return lblHeroActionDescription
    End Function

    Private Function GetStatusLabel1() As Label
        ' The status accessors return plain numbered labels, except 14, 15 and 17, which are unit
        ' success and network labels.
        Return label5
    End Function

    Private Function GetStatusLabel2() As Label
        Return label6
    End Function

    Private Function GetStatusLabel3() As Label
        Return label7
    End Function

    Private Function GetStatusLabel10() As Label
        Return label10
    End Function

    Private Function GetStatusLabel14() As Label
        Return lblUnitSuccessValue
    End Function

    Private Function GetStatusLabel15() As Label
        Return lblUnitSuccess
    End Function

    Private Function GetStatusLabel17() As Label
        Return lblUnitNetworkValue
    End Function

    Private Function GetActionNameLabel() As Label
        ' From here to GetReplaceLabel each accessor returns a unit or hero caption. Action name
        ' gives lblHeroMorale, air force text gives lblUnitAge, government gives
        ' lblUnitExperience, network text gives lblUnitNetwork and replace gives lblHeroMoveable.
        Return lblHeroMorale
    End Function

    Private Function GetAirForceTextLabel() As Label
        Return lblUnitAge
    End Function

    Private Function GetGovernmentLabel() As Label
        Return lblUnitExperience
    End Function

    Private Function GetNetworkTextLabel() As Label
        Return lblUnitNetwork
    End Function

    Private Function GetReplaceLabel() As Label
        Return lblHeroMoveable
    End Function

    Private Function GetPictureBox16() As PictureBox
        Return picUnitImage
    End Function

    Private Function GetPictureBox33() As PictureBox
        Return picHeroImage
    End Function

    Private Function GetPictureBox55() As PictureBox
        Return picOUSpy
    End Function

    Private Function GetPictureBox56() As PictureBox
        Return picOUAssassin
    End Function

    Private Function GetPictureBox57() As PictureBox
        Return picOUPoliticalExpert
    End Function

    Private Function GetPictureBox58() As PictureBox
        Return picOUTechnologyExpert
    End Function

    Private Function GetPictureBox59() As PictureBox
        Return picOUResourceExpert
    End Function

    Private Function GetPicturePanel01() As PictureBox
        ' Panels 01 to 03 are the force-pool, networks and build buttons. Their Click handlers are
        ' ViewPowerBarClick, ShowNetworkPanel and ahrefMinistersClick.
        Return picForcePool
    End Function

    Private Function GetPicturePanel02() As PictureBox
        Return picNetworks
    End Function

    Private Function GetPicturePanel03() As PictureBox
        Return picBuild
    End Function

    Private Function GetPicturePanel04() As PictureBox
        Return picFidel
    End Function

    Private Function GetPicturePanel05() As PictureBox
        Return picMao
    End Function

    Private Function GetPicturePanel06() As PictureBox
        Return picChe
    End Function

    Private Function GetPicturePanel07() As PictureBox
        ' Panels 07 to 13 are the red expert portraits; 14 to 18, 20 and 22 are the blue ones. The
        ' remaining panels return other portrait picture boxes.
        Return picPoliticalExpertRed
    End Function

    Private Function GetPicturePanel08() As PictureBox
        Return picMilitaryExpertRed
    End Function

    Private Function GetPicturePanel09() As PictureBox
        Return picAssassinRed
    End Function

    Private Function GetPicturePanel10() As PictureBox
        Return picSpyRed
    End Function

    Private Function GetPicturePanel11() As PictureBox
        Return picFinancialExpertRed
    End Function

    Private Function GetPicturePanel12() As PictureBox
        Return picResourceExpertRed
    End Function

    Private Function GetPicturePanel13() As PictureBox
        Return picTechnologyExpertRed
    End Function

    Private Function GetPicturePanel14() As PictureBox
        Return picTechnologyExpertBlue
    End Function

    Private Function GetPicturePanel15() As PictureBox
        Return picMilitaryExpertBlue
    End Function

    Private Function GetPicturePanel16() As PictureBox
        Return picResourceExpertBlue
    End Function

    Private Function GetPicturePanel17() As PictureBox
        Return picPoliticalExpertBlue
    End Function

    Private Function GetPicturePanel18() As PictureBox
        Return picFinancialExpertBlue
    End Function

    Private Function GetPicturePanel19() As PictureBox
        Return picHoover
    End Function

    Private Function GetPicturePanel20() As PictureBox
        Return picSpyBlue
    End Function

    Private Function GetPicturePanel21() As PictureBox
        Return picPope
    End Function

    Private Function GetPicturePanel22() As PictureBox
        Return picAssassinBlue
    End Function

    Private Function GetPicturePanel23() As PictureBox
        Return picKissinger
    End Function

    Private Function GetKeyPanel() As Panel
        ' The rename panel that lblUnitCodenameValue_Click makes visible and the Return and Escape
        ' keys act on.
        Return pnlRename
    End Function

    Private Function GetTimer41() As Timer
        Return timer1
    End Function

    Private Function GetToolTip() As ToolTip
        ' GetToolTip and Tooltip_fForm both return toolTip1, so tips set through either one appear
        ' on the same component.
        Return toolTip1
    End Function

    Private ReadOnly Property PrefLabelEmpty() As Label
        Get
            Return lblEndTurn
        End Get
    End Property

    Private ReadOnly Property txtSearch() As TextBox
        Get
            ' The rename text box, read through the old name txtSearch. lblUnitCodenameValue_Click
            ' fills it and gives it focus.
            Return txtRenameUnit
        End Get
    End Property

    Private ReadOnly Property Tooltip_fForm() As ToolTip
        Get
            Return toolTip1
        End Get
    End Property

    Private ReadOnly Property Image_Pref_EducationProvision() As PictureBox
        Get
            ' This property and the next return the financial and military lblOU portraits,
            ' completing the set with GetPictureBox55 to 59.
            Return picOUFinancialExpert
        End Get
    End Property

    Private ReadOnly Property Image_Pref_UnionRights() As PictureBox
        Get
            Return picOUMilitaryExpert
        End Get
    End Property
#End Region

#Region "Methods - screen"
    ''' <summary>
    ''' Selects the portrait the unit and leader clicks act on. SelectedUnit is declared WithEvents,
    ''' so DrawSelectedFlag's Handles clause follows it to the new picture.
    ''' </summary>
    Private Sub SetSelectedUnit(ByVal value As PictureBox)
        ' Passing Nothing, as bje does, leaves no portrait selected and detaches the WithEvents
        ' handlers from the previous picture.
        SelectedUnit = value
    End Sub

    ''' <summary>
    ''' The label on the networks page whose text is the given network name, or Nothing.
    ''' </summary>
    Private Function GetNetworkPanelLabelByText(ByVal text As String) As Label
        ' Only direct children of pagNetworks are searched, not labels nested in containers on the
        ' page. The first match in Controls order wins, so when two labels share a text the
        ' earlier-added one is returned.
        For Each ctrl As Control In pagNetworks.Controls
            If TypeOf ctrl Is Label AndAlso ctrl.Text = text Then Return CType(ctrl, Label)
        Next
        ' Reached when no label has that text, including when the page has no labels, so callers
        ' must test the result for Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' Redraws the screen after the engine has written new units, map or status rows: the info bar
    ''' and the painted board. fillGameMap, RefreshOrderOfBattle, mnuTechTreeClick and
    ''' bbbritishEmpire2ADBClick are this refresh under the names their callers use.
    ''' </summary>
    Private Sub GameStatusUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Statistics are updated before invalidating so the queued repaint sees current values.
        ' Invalidate only schedules a paint; the board is drawn later by the form's Paint
        ' handling.
        UpdateCountryStats(GameState.Session.GetSide())
        Me.Invalidate()
    End Sub

    Private Sub fillGameMap(ByVal sender As Object, ByVal e As System.EventArgs)
        GameStatusUpdate(sender, e)
    End Sub

    Private Sub RefreshOrderOfBattle(ByVal sender As Object, ByVal e As System.EventArgs)
        GameStatusUpdate(sender, e)
    End Sub

    Private Sub mnuTechTreeClick(ByVal sender As Object, ByVal e As System.EventArgs)
        GameStatusUpdate(sender, e)
    End Sub

    ''' <summary>
    ''' Key P, the force-pool button, and the step after a pool unit is placed: shows the force pool.
    ''' </summary>
    Private Sub ViewPowerBarClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picForcePool.Click
        ' Only switches the navigator page; nothing on the page is reloaded here.
        GetGameNavigator().SelectedPage = GetPage48()
    End Sub

    ''' <summary>
    ''' Key N and the networks button: shows the networks page.
    ''' </summary>
    Private Sub ShowNetworkPanel(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNetworks.Click
        ' pagNetworks is used directly rather than through an accessor, as is pagOrderUnits below.
        GetGameNavigator().SelectedPage = pagNetworks
    End Sub

    ''' <summary>
    ''' Key B and the build button: shows the order-units page.
    ''' </summary>
    Private Sub ahrefMinistersClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBuild.Click
        GetGameNavigator().SelectedPage = pagOrderUnits
    End Sub

    ''' <summary>
    ''' Key C and the countries button.
    ''' </summary>
    Private Sub ShowCountriesPage(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCountries.Click
        GetGameNavigator().SelectedPage = GetGamePage01()
    End Sub

    ''' <summary>
    ''' Key U and the units button.
    ''' </summary>
    Private Sub ShowUnitsPage(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUnits.Click
        GetGameNavigator().SelectedPage = GetGamePage02()
    End Sub

    ''' <summary>
    ''' A network chosen on the networks page: Paint draws the line of contact of the network in
    ''' _actionText, so the board is repainted.
    ''' </summary>
    Private Sub NetworkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Nothing is recomputed here; the repaint reads whatever network _actionText names at
        ' paint time.
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Key G and the world-status button: the blocs' statistics.
    ''' </summary>
    Private Sub bbgreatBritainGBClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblShowWorldStatus.Click
        ' The My.Forms default instance is passed, so the same form object is reused across
        ' openings while it has not been disposed.
        AppHelpers.ShowFormModal(My.Forms.frmBlocksInfo)
    End Sub

    ''' <summary>
    ''' Key F (followed by bbbritishEmpire2ADBClick, the screen refresh) and the master-plan button.
    ''' </summary>
    Private Sub bbbritishEmpire1ADBClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMasterPlan.Click
        ' A click here opens the master plan only; GameStatusUpdate does not run afterwards on
        ' this path.
        AppHelpers.ShowFormModal(My.Forms.frmMasterPlan)
    End Sub

    Private Sub bbbritishEmpire2ADBClick(ByVal sender As Object, ByVal e As System.EventArgs)
        GameStatusUpdate(sender, e)
    End Sub

    ''' <summary>
    ''' The research button, like key T.
    ''' </summary>
    Private Sub lblResearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblResearch.Click
        AppHelpers.ShowFormModal(My.Forms.frmResearch)
    End Sub

    ''' <summary>
    ''' Opens the rename panel on the selected unit's name; Return saves it and Escape closes it
    ''' (OnKeyDown).
    ''' </summary>
    Private Sub lblUnitCodenameValue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUnitCodenameValue.Click
        ' The box starts from the current codename, so the player edits it rather than typing it
        ' from scratch.
        txtSearch.Text = GetLabel14().Text
        GetKeyPanel().Visible = True
        ' Focus succeeds only on a visible control, which is why the panel is shown first;
        ' otherwise keystrokes stay with the form.
        txtSearch.Focus()
    End Sub

    ''' <summary>
    ''' The news button: the news of the last turn again, one dialog per row as at the end of the
    ''' turn.
    ''' </summary>
    Private Sub lblNews_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNews.Click
        ' All the work is in LoadCountryImages, called with no arguments.
        LoadCountryImages()
    End Sub

    ''' <summary>
    ''' The countries page's arrows select the previous or next country, as a click on the map
    ''' would (SimulateLeftClick).
    ''' </summary>
    Private Sub picCountriesBrowseLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCountriesBrowseLeft.Click
        ' SelectedCountry must be set, since its ID is read directly. The step is not limited
        ' here: for ID 1 the left arrow passes 0, and the right arrow on the last country passes
        ' one past it, leaving that value to SimulateLeftClick.
        SimulateLeftClick(CInt(SelectedCountry.ID) - 1)
    End Sub

    Private Sub picCountriesBrowseRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCountriesBrowseRight.Click
        SimulateLeftClick(CInt(SelectedCountry.ID) + 1)
    End Sub

    ''' <summary>
    ''' Buttons drawn by images: each shows the image of its hidden twin named after it and the
    ''' state (lblMasterPlanPressed, picScrollUpActive for picThumbUp, the green world-status
    ''' looks ...).
    ''' </summary>
    Private Sub StateButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles lblMasterPlan.MouseDown, lblShowWorldStatus.MouseDown, lblPlaceUnitsAutomatically.MouseDown, _
        picCountriesBrowseLeft.MouseDown, picCountriesBrowseRight.MouseDown, picThumbUp.MouseDown, picThumbDown.MouseDown
        ' Every listed control gets its Pressed look on MouseDown, including lblShowWorldStatus.
        ShowStateImage(CType(sender, Control), "Pressed")
    End Sub

    Private Sub StateButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles lblMasterPlan.MouseEnter, lblShowWorldStatus.MouseEnter, lblPlaceUnitsAutomatically.MouseEnter, _
        picCountriesBrowseLeft.MouseEnter, picCountriesBrowseRight.MouseEnter, picThumbUp.MouseEnter, picThumbDown.MouseEnter, _
        lblMasterPlan.MouseUp, lblPlaceUnitsAutomatically.MouseUp, picCountriesBrowseLeft.MouseUp, picCountriesBrowseRight.MouseUp, _
        picThumbUp.MouseUp, picThumbDown.MouseUp
        ' MouseUp also comes here, so releasing returns the button to its hover look while the
        ' pointer is still over it. lblShowWorldStatus is left out because it has no Active look.
        ShowStateImage(CType(sender, Control), "Active")
    End Sub

    Private Sub StateButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles lblMasterPlan.MouseLeave, lblShowWorldStatus.MouseLeave, lblPlaceUnitsAutomatically.MouseLeave, _
        picCountriesBrowseLeft.MouseLeave, picCountriesBrowseRight.MouseLeave, picThumbUp.MouseLeave, picThumbDown.MouseLeave, _
        lblShowWorldStatus.MouseUp
        ' lblShowWorldStatus's MouseUp comes here instead of to the Active state. An Active lookup
        ' for it finds no control, which would leave the Pressed image showing.
        ShowStateImage(CType(sender, Control), "Normal")
    End Sub

    Private Sub ShowStateImage(ByVal button As Control, ByVal state As String)
        ' For example, picThumbUp with Active looks for picScrollUpActive, and lblMasterPlan with
        ' Pressed looks for lblMasterPlanPressed. Find with False searches only the button's
        ' parent's direct children, so each look must be a sibling of its button.
        Dim looks As Control() = button.Parent.Controls.Find(button.Name.Replace("picThumb", "picScroll") & state, False)
        ' The world status has green and gray looks but no active one: the green ones are used.
        If looks.Length = 0 Then looks = button.Parent.Controls.Find(button.Name & "Green" & state, False)
        ' With no matching look the image stays as it was, so a missing state control is silent.
        If looks.Length = 0 Then Exit Sub
        ' The look is cast to the button's own type, so a label button needs label looks and a
        ' picture button needs picture looks; a mismatch throws InvalidCastException.
        If TypeOf button Is Label Then
            CType(button, Label).Image = CType(looks(0), Label).Image
        Else
            CType(button, PictureBox).Image = CType(looks(0), PictureBox).Image
        End If
    End Sub

    ''' <summary>
    ''' Label38, the dismiss button: closes the unit's details and returns to the country page.
    ''' </summary>
    Private Sub bje(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The selection is cleared and the portraits redrawn before the page changes, so no
        ' highlight remains when the countries page appears.
        SetSelectedUnit(Nothing)
        _hasSelection = False
        RefreshPortraits()
        GetGameNavigator().SelectedPage = GetGamePage01()
    End Sub

    ''' <summary>
    ''' Label492, the withdraw button: the selected unit leaves its network.
    ''' </summary>
    Private Sub bjf(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Everything happens in AdvanceTurn; no selection state is changed here.
        AdvanceTurn()
    End Sub

    ''' <summary>
    ''' The choice labels' pressed, highlighted and normal colours. The highlight skips the one
    ''' MouseEnter that follows a modal dialog (fShouldProcessMouseEnterInButtons is cleared before
    ''' one opens) and turns hover back on.
    ''' </summary>
    Private Sub MoveChoice_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Choice label colours are white when pressed, red on hover and dark red (157, 15, 0) at
        ' rest.
        CType(sender, Label).ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Serves both MouseUp and MouseEnter, hence the plain EventArgs.
    ''' </summary>
    Private Sub MoveChoice_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs)
        ' When the flag is False it is set back to True and the colour is left alone. Each
        ' clearing therefore swallows exactly one MouseEnter or MouseUp, whichever arrives first.
        If Not fShouldProcessMouseEnterInButtons Then fShouldProcessMouseEnterInButtons = True : Exit Sub
        CType(sender, Label).ForeColor = Color.Red
    End Sub

    Private Sub MoveChoice_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' 157, 15, 0 is the colour CreateChoiceLabel and StyleLabel give enabled labels. Gray,
        ' disabled labels never reach this handler because theirs are detached.
        CType(sender, Label).ForeColor = Color.FromArgb(157, 15, 0)
    End Sub

    ' Label38 and Label492 use the same three states as the choice labels.
    Private Sub biv(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        MoveChoice_MouseDown(sender, e)
    End Sub

    Private Sub biw(ByVal sender As Object, ByVal e As System.EventArgs)
        MoveChoice_MouseUp(sender, e)
    End Sub

    Private Sub bix(ByVal sender As Object, ByVal e As System.EventArgs)
        MoveChoice_MouseLeave(sender, e)
    End Sub

    ''' <summary>
    ''' The same three states for the end-turn label, which is white when it can be pressed.
    ''' </summary>
    Private Sub LabelEmpty_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' End-turn colours are gray when pressed, yellow on hover and white at rest.
        CType(sender, Label).ForeColor = Color.Gray
    End Sub

    Private Sub LabelEmpty_Highlight(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This uses the same flag as the choice labels, so whichever hover handler sees it cleared
        ' first consumes the skip.
        If Not fShouldProcessMouseEnterInButtons Then fShouldProcessMouseEnterInButtons = True : Exit Sub
        CType(sender, Label).ForeColor = Color.Yellow
    End Sub

    Private Sub LabelEmpty_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, Label).ForeColor = Color.White
    End Sub
#End Region

#Region "Methods - private"
    ''' <summary>
    ''' Colours every control on the named navigator page: white when its Tag DataSet gives a
    ''' positive integer for the StringTable field, black otherwise. Any exception from the cast or
    ''' the read is swallowed by the empty Catch, leaving that control's colour unchanged.
    ''' </summary>
    Private Sub ColorPageControls()
        Dim ctrl As Control

        ' The page is found by its StringTable name through the navigator's Pages collection on
        ' every call.
        For Each ctrl In GetGameNavigator().Pages(StringTable.GetString(-820913152)).Controls
            Try
                If DataSetValues.GetIntOrDefault(CType(ctrl.Tag, DataSet), StringTable.GetString(-820918069), 0, 0, 0) > 0 Then
                    ctrl.ForeColor = Color.White
                Else
                    ctrl.ForeColor = Color.Black
                End If
            Catch : End Try
        Next
    End Sub

    ''' <summary>
    ''' Applies the same white-or-black rule, but only to controls whose names start with one of
    ''' four StringTable prefixes of 13, 9, 10 and 15 characters. Other controls on the page keep
    ''' their colour.
    ''' </summary>
    Private Sub ColorNamedControls()
        Dim ctrl As Control

        For Each ctrl In GetGameNavigator().Pages(StringTable.GetString(-820913152)).Controls
            ' The strict > test keeps Substring from throwing on shorter names and means a name
            ' exactly as long as the prefix never matches. A 13-character name skips this check
            ' even if it equals the prefix.
            If ctrl.Name.Length > 13 AndAlso ctrl.Name.Substring(0, 13) = StringTable.GetString(-820918021) Then
                Try
                    If DataSetValues.GetIntOrDefault(CType(ctrl.Tag, DataSet), StringTable.GetString(-820918069), 0, 0, 0) > 0 Then
                        ctrl.ForeColor = Color.White
                    Else
                        ctrl.ForeColor = Color.Black
                    End If
                Catch : End Try
            End If

            ' The checks are independent Ifs, not ElseIf. A name matching two prefixes is coloured
            ' twice with the same result.
            If ctrl.Name.Length > 9 AndAlso ctrl.Name.Substring(0, 9) = StringTable.GetString(-820918041) Then
                Try
                    If DataSetValues.GetIntOrDefault(CType(ctrl.Tag, DataSet), StringTable.GetString(-820918069), 0, 0, 0) > 0 Then
                        ctrl.ForeColor = Color.White
                    Else
                        ctrl.ForeColor = Color.Black
                    End If
                Catch : End Try
            End If

            If ctrl.Name.Length > 10 AndAlso ctrl.Name.Substring(0, 10) = StringTable.GetString(-820917993) Then
                Try
                    If DataSetValues.GetIntOrDefault(CType(ctrl.Tag, DataSet), StringTable.GetString(-820918069), 0, 0, 0) > 0 Then
                        ctrl.ForeColor = Color.White
                    Else
                        ctrl.ForeColor = Color.Black
                    End If
                Catch : End Try
            End If

            If ctrl.Name.Length > 15 AndAlso ctrl.Name.Substring(0, 15) = StringTable.GetString(-820918016) Then
                Try
                    If DataSetValues.GetIntOrDefault(CType(ctrl.Tag, DataSet), StringTable.GetString(-820918069), 0, 0, 0) > 0 Then
                        ctrl.ForeColor = Color.White
                    Else
                        ctrl.ForeColor = Color.Black
                    End If
                Catch : End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Hides controls matching the same four prefixes plus a fifth 10-character one; this routine
    ''' never makes them visible again.
    ''' </summary>
    Private Sub HideNamedControls()
        Dim ctrl As Control

        For Each ctrl In GetGameNavigator().Pages(StringTable.GetString(-820913152)).Controls
            If ctrl.Name.Length > 13 AndAlso ctrl.Name.Substring(0, 13) = StringTable.GetString(-820918021) Then
                ctrl.Visible = False
            End If

            If ctrl.Name.Length > 9 AndAlso ctrl.Name.Substring(0, 9) = StringTable.GetString(-820918041) Then
                ctrl.Visible = False
            End If

            If ctrl.Name.Length > 10 AndAlso ctrl.Name.Substring(0, 10) = StringTable.GetString(-820917993) Then
                ctrl.Visible = False
            End If

            If ctrl.Name.Length > 15 AndAlso ctrl.Name.Substring(0, 15) = StringTable.GetString(-820918016) Then
                ctrl.Visible = False
            End If

            ' The fifth prefix appears only here, so its controls are hidden but never coloured by
            ' ColorNamedControls.
            If ctrl.Name.Length > 10 AndAlso ctrl.Name.Substring(0, 10) = StringTable.GetString(-820917970) Then
                ctrl.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' With change True the player's side is passed twice, so the sides are equal and the label is
    ''' enabled. With change False, Red and Blue are passed, so they differ and the label is created
    ''' gray and unclickable.
    ''' </summary>
    Private Sub AddChoiceLabel(ByVal type As GameState.OptionId, ByVal change As Boolean)
        If change Then
            CreateChoiceLabel(type, GameState.Rules.GetPlayerSide(), GameState.Rules.GetPlayerSide())
        Else
            CreateChoiceLabel(type, GameState.PlayerSide.Red, GameState.PlayerSide.Blue)
        End If
    End Sub

    Private Sub CreateChoiceLabel(ByVal type As GameState.OptionId, ByVal changeColor1 As GameState.PlayerSide, ByVal changeColor2 As GameState.PlayerSide)
        Dim tmp As Label = New Label

        ' Location is copied for its X; the Y it brings is replaced on the next line.
        tmp.Location = GetLabel38().Location
        ' Labels stack 24 pixels apart. With _panelOffset at 100 the label goes to 124 and
        ' _panelOffset becomes 124, so the next label lands at 148.
        tmp.Top = _panelOffset + 24
        _panelOffset = tmp.Top
        tmp.Size = GetLabel38().Size
        tmp.Image = GetLabel38().Image
        tmp.Font = GetLabel38().Font
        tmp.TextAlign = ContentAlignment.MiddleCenter

        If changeColor1 = changeColor2 Then
            tmp.ForeColor = Color.FromArgb(157, 15, 0)
            ' Removing before adding keeps at most one copy of each handler attached. For a
            ' brand-new label the removals find nothing to detach.
            RemoveHandler tmp.Click, AddressOf HandleActionClick
            RemoveHandler tmp.MouseDown, AddressOf MoveChoice_MouseDown
            RemoveHandler tmp.MouseUp, AddressOf MoveChoice_MouseUp
            RemoveHandler tmp.MouseEnter, AddressOf MoveChoice_MouseUp
            RemoveHandler tmp.MouseLeave, AddressOf MoveChoice_MouseLeave

            AddHandler tmp.Click, AddressOf HandleActionClick
            AddHandler tmp.MouseDown, AddressOf MoveChoice_MouseDown
            AddHandler tmp.MouseUp, AddressOf MoveChoice_MouseUp
            ' MouseEnter shares MoveChoice_MouseUp, which is why that handler takes plain
            ' EventArgs.
            AddHandler tmp.MouseEnter, AddressOf MoveChoice_MouseUp
            AddHandler tmp.MouseLeave, AddressOf MoveChoice_MouseLeave
        Else
            ' No handlers are attached on this branch, so the gray label ignores clicks and keeps
            ' its colour on hover.
            tmp.ForeColor = Color.Gray
        End If

        ' Each option gets its Name from StringTable and its Text from MessageText. All branches
        ' use the same Tag entry, so the Name is what tells options apart. An OptionId not listed
        ' keeps the new label's empty Name and Text and a Nothing Tag.
        Select Case type
            Case GameState.OptionId.MoveChange : tmp.Name = StringTable.GetString(-820917921) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionMoveChange) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.MoveMove : tmp.Name = StringTable.GetString(-820917897) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionMoveMove) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.SimpleTeamChangeUnion : tmp.Name = StringTable.GetString(-820917860) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionSimpleTeamChangeUnion) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.SimpleTeamUnionWin : tmp.Name = StringTable.GetString(-820917869) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionSimpleTeamUnionWin) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.SimpleTeamChangeFederation : tmp.Name = StringTable.GetString(-820917835) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionSimpleTeamChangeFederation) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.SimpleTeamWin : tmp.Name = StringTable.GetString(-820917796) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionSimpleTeamWin) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.LeaderChange : tmp.Name = StringTable.GetString(-820917821) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionLeaderChange) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.Commander : tmp.Name = StringTable.GetString(-820917786) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionCommander) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.LeaderWin : tmp.Name = StringTable.GetString(-820917747) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionLeaderWin) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.TeamChangeBase : tmp.Name = StringTable.GetString(-820917705) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionTeamChangeBase) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.TeamWinBase : tmp.Name = StringTable.GetString(-820917670) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionTeamWinBase) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.DiesChange : tmp.Name = StringTable.GetString(-820917636) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionDiesChange) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.DiesWin : tmp.Name = StringTable.GetString(-820917653) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionDiesWin) : tmp.Tag = StringTable.GetString(-820917941)
        End Select

        ' The label goes onto whichever page is selected at the time, not a fixed page. It is also
        ' recorded in _countryLabels so it can be found again.
        GetGameNavigator().SelectedPage.Controls.Add(tmp)
        _countryLabels.Add(tmp)

        ' This clears only the local reference; the page's Controls and _countryLabels keep the
        ' label alive.
        tmp = Nothing
    End Sub

    ''' <summary>
    ''' Switches an existing choice label between the enabled and disabled looks used by
    ''' CreateChoiceLabel. Calling it twice with True leaves one set of handlers, because each is
    ''' removed before being added.
    ''' </summary>
    Private Sub StyleLabel(ByVal obj As Label, ByVal enable As Boolean)
        Dim tmp As Label = obj

        If enable Then
            tmp.ForeColor = Color.FromArgb(157, 15, 0)
            RemoveHandler tmp.Click, AddressOf HandleActionClick
            RemoveHandler tmp.MouseDown, AddressOf MoveChoice_MouseDown
            RemoveHandler tmp.MouseUp, AddressOf MoveChoice_MouseUp
            RemoveHandler tmp.MouseEnter, AddressOf MoveChoice_MouseUp
            RemoveHandler tmp.MouseLeave, AddressOf MoveChoice_MouseLeave

            AddHandler tmp.Click, AddressOf HandleActionClick
            AddHandler tmp.MouseDown, AddressOf MoveChoice_MouseDown
            AddHandler tmp.MouseUp, AddressOf MoveChoice_MouseUp
            AddHandler tmp.MouseEnter, AddressOf MoveChoice_MouseUp
            AddHandler tmp.MouseLeave, AddressOf MoveChoice_MouseLeave
        Else
            ' Disabling detaches all five handlers, so the label stops responding to clicks and
            ' hover until enabled again.
            tmp.ForeColor = Color.Gray
            RemoveHandler tmp.Click, AddressOf HandleActionClick
            RemoveHandler tmp.MouseDown, AddressOf MoveChoice_MouseDown
            RemoveHandler tmp.MouseUp, AddressOf MoveChoice_MouseUp
            RemoveHandler tmp.MouseEnter, AddressOf MoveChoice_MouseUp
            RemoveHandler tmp.MouseLeave, AddressOf MoveChoice_MouseLeave
        End If

        tmp = Nothing
    End Sub

    ''' <summary>
    ''' Returns False when the record's integer field equals the first query's result. Only
    ''' otherwise is the second query run, and it returns True when that count is over 59: 60 gives
    ''' True, 59 gives False. Both queries append the record's string field to a StringTable text.
    ''' </summary>
    Private Function ExceedsTimeLimit(ByVal data As DataSet) As Boolean
        If DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917622), 0, 0, 0) = Database.ExecuteInt(StringTable.GetString(-820917570) & DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing) Then
            Return False
        End If
        If CInt(Database.ExecuteScalar(StringTable.GetString(-820917511) & DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)) > 59 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Formats a StringTable query with the record's string field and the opposite of its integer
    ''' field from GetOppositeBlock. Returns True when the first result table has at least one row;
    ''' Tables(0) must exist.
    ''' </summary>
    Private Function HasOppositeBlockRows(ByVal data As DataSet) As Boolean
        If Database.QueryDataSet(String.Format(StringTable.GetString(-820917498), DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), GetOppositeBlock(DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917622), 0, 0, 0))), Nothing).Tables(0).Rows.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' True only when the second integer field is 0 and the scalar query differs from the first
    ''' integer field. AndAlso means the query runs only when the field is 0.
    ''' </summary>
    Private Function NeedsAdjustment(ByVal data As DataSet) As Boolean
        If DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917392), 0, 0, 0) = 0 AndAlso CInt(Database.ExecuteScalar(StringTable.GetString(-820917348) & DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)) <> DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917622), 0, 0, 0) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A zero or negative value returns False.
    ''' </summary>
    Private Function HasPositiveCount(ByVal data As DataSet) As Boolean
        If DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917392), 0, 0, 0) > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The first query is the same one HasOppositeBlockRows runs. OrElse means the second,
    ''' differently formatted query runs only when the first returns no rows.
    ''' </summary>
    Private Function HasAnyOppositeBlockRows(ByVal data As DataSet) As Boolean
        If Database.QueryDataSet(String.Format(StringTable.GetString(-820917498), DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), GetOppositeBlock(DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917622), 0, 0, 0))), Nothing).Tables(0).Rows.Count > 0 OrElse Database.QueryDataSet(String.Format(StringTable.GetString(-820917336), DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), GetOppositeBlock(DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917622), 0, 0, 0))), Nothing).Tables(0).Rows.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The same comparison as the second half of NeedsAdjustment, without the zero test, so it can
    ''' be True even when that field is non-zero.
    ''' </summary>
    Private Function DiffersFromCount(ByVal data As DataSet) As Boolean
        If CInt(Database.ExecuteScalar(StringTable.GetString(-820917348) & DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)) <> DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917622), 0, 0, 0) Then
            Return True
        End If
        Return False
    End Function
#End Region

End Class
