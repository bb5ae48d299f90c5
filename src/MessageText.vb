''' <summary>
''' Looks up message text by number. Each MessageCode member stands for an integer key, and
''' GetMessage passes that key to Database.ExecuteString as decimal digits, then returns the result
''' directly. Because the lookup works only on the integer, a member's value decides which message
''' it fetches; its name does not.
''' </summary>
Friend Module MessageText

    ''' <summary>
    ''' The messages by number. The dialogs also pass bare numbers (44-47, 52, 53, 91, 92, 130, 131,
    ''' 219-223); the names they share keep those numbers (OK 72, Cancel 49, Probability 90, the
    ''' not-enough-money text 132), the other names are numbered from 300 on. Names that mean one
    ''' message share its value.
    ''' </summary>
    Public Enum MessageCode
        Cancel = 49
        OK = 72
        Probability = 90
        NotEnoughMoney = 132
        ''' <summary>
        ''' Each member after this one that has no explicit value takes the previous value plus one,
        ''' so Action is 301, ContinueButton 327, ImageLoadError 361 and Yes 442. Inserting or
        ''' removing a name anywhere in this run renumbers every later name, which changes the text
        ''' each of them fetches.
        ''' </summary>
        Ability = 300
        Action
        ActionName
        AirDefence
        AirForce
        Alignment
        AlignmentAutocratic
        AlignmentBalanced
        AlignmentDemocratic
        AmountPrompt
        ArmedForces
        ArmoredInfantry
        Army
        AssassinationPrompt
        AssassinationTitle
        Autocratic
        Back
        BalanceOfPower
        bomodality
        boresolution
        BribeSumQuestion
        Budget
        CanReplace
        Capital
        ChooseTargetPrompt
        CombatReportHeader
        ConfirmMove
        ContinueButton
        ControlPoint
        CorporationsProceedResearch
        CostUnit
        Counter
        CoupEffect
        cuirassier
        Damage
        Debug
        Democratic
        DeviceName1
        DeviceName2
        DeviceName3
        DeviceName4
        DeviceName5
        DeviceName6
        DonationPrompt
        EconomyBudget
        EconomyPopularity
        EconomyPublicSupport
        EconomyTechnology
        EventDialogTitle
        EventMessage203
        FRM_BLOCKS_INFO_CAPITALIST_VALUES
        FRM_BLOCKS_INFO_VALUES
        GameOverText
        GameOverTitle
        Gdp
        Gold
        GovernmentType
        Group
        Hero
        HiddenArmedForces
        hussar
        ImageLoadError
        InvalidSelection
        javelin
        khukri
        Language
        LightInfantry
        lolanguageinfo
        loquestionquit
        MasterPlanTitle
        MechanizedInfantry
        MediumInfantry
        MoneyAllocationForSabotageDialogCaption
        MoneyAllocationForSabotageDialogPrompt
        MoneyAllocationToArrestTroubleMakers
        MoneyAllocationToEnforceEducationalCampaign
        MoneyAllocationToEnforceImportExportTax
        MoneyAllocationToPropagandizeTheMasses
        MoneyAllocationToUrbanDevelopment
        MoveNotAllowed
        NamePrompt
        Navy
        Network
        No
        NoCost
        NotEnoughMoneyCaption
        NoTerm
        NotResearched
        OptionCommander
        OptionDiesChange
        OptionDiesWin
        OptionLeaderChange
        OptionLeaderWin
        OptionMoveChange
        OptionMoveMove
        OptionSimpleTeamChangeFederation
        OptionSimpleTeamChangeUnion
        OptionSimpleTeamUnionWin
        OptionSimpleTeamWin
        OptionTeamChangeBase
        OptionTeamWinBase
        Origin
        Panel
        Patrol
        PlacementNotAllowed
        Popularity
        Population
        Religion
        Research
        ResearchDevices
        Researched
        ResearchFundsCaption
        ResearchFundsIntroduction
        ResearchFundsTitle
        ResearchNuclear
        ResearchSpaceRace
        RevolutionFundingPrompt
        RevolutionFundingTitle
        RocketArtillery
        royalGuard
        SealOfArchitect
        SealOfCommander
        SealOfEnvoy
        SealOfSpy
        Ship
        Status
        StrMonetaryUnit
        Support
        SupportUs
        tAssassination
        Technology
        TechUnits
        TermUnit
        tFinancial
        tMilitary
        TotalPopulation
        tPolitical
        tResource
        tRevolution
        tTechnology
        UnitAlreadyAssigned
        Warning
        Yes
        ''' <summary>
        ''' Each alias from here down takes the value of the member it names. Button_OK through
        ''' STR_OK all resolve to 72, so they fetch the same text as OK.
        ''' </summary>
        Button_OK = OK
        M_OK = OK
        IDS_OK = OK
        ButtonOk = OK
        OKWord = OK
        ProceedButton = OK
        STR_OK = OK
        IMAGE_ERROR = ImageLoadError
        ''' <summary>
        ''' The brackets let the keyword Continue serve as a member name; it resolves to 327. A
        ''' member added after it without an explicit value would become 328, the same number as
        ''' ControlPoint.
        ''' </summary>
        [CONTINUE] = ContinueButton
    End Enum

    ''' <summary>
    ''' CInt gives the member's Integer value before it is turned into text, so IDS_OK and OK both
    ''' send 72. Whatever ExecuteString returns for that number is handed back unchecked.
    ''' </summary>
    Public Function GetMessage(ByVal code As MessageCode) As String
        ' Sends the code's integer value to the database query as a string.
        Return Database.ExecuteString("" & CStr(CInt(code)), Nothing)
    End Function

End Module
