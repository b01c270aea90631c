' TortenixCoreEnums: the enumerations that the view models, their views and the older generations'
' view models share (visibility checks, view modes, notifications, colours, fonts ...). The callers
' spell many members several ways; each spelling is an alias of one value, so Select Case blocks that
' name the same value under two names keep taking the first matching branch.
Public Class TortenixCoreEnums

    Public Enum CheckVisibilityEnum
        ' NotSet leaves the decision to the property's own rule (in view mode an empty value is hidden);
        ' Visible and Hidden are what user code forces. Aliases were settled by what each caller's
        ' Select Case branch does with them (Return True, Return False, or the rule).
        NotSet = 0
        Visible = 1
        Hidden = 2
        accepted = Hidden
        ALLHIDDEN = Hidden
        allways = Hidden
        ALWAYS_FALSE = Hidden
        Always_Hidden = Hidden
        AlwaysFalse = Hidden
        AlwaysHidden = Hidden
        AlwaysHide = Hidden
        AlwaysHideField = Hidden
        AlwaysInvisible = Hidden
        asFalse = Hidden
        autoDontShow = Hidden
        Both = Hidden
        CANNOTSEE = Hidden
        Categories = Hidden
        Check_Invisible = Hidden
        CheckBox_False = Hidden
        CheckCode_Hidden = Hidden
        CheckFalse = Hidden
        CheckHide = Hidden
        CheckIsHidden = Hidden
        CheckNo = Hidden
        CheckNotVisible = Hidden
        CheckVisibility_Hide = Hidden
        CheckVisibility_NeverVisible = Hidden
        CheckVisibility_ProcessFalse = Hidden
        CheckVisibilityFalse = Hidden
        CheckVisibilityHide = Hidden
        CheckVisibilityNever = Hidden
        CheckVisible_False = Hidden
        chkHidden = Hidden
        CodeHide = Hidden
        Collapse = Hidden
        Collapsed = Hidden
        CoreCode = Hidden
        Current = Hidden
        CV_Disabled = Hidden
        CVE_FALSE = Hidden
        cveHidden = Hidden
        cveVisible = Hidden
        cvHidden = Hidden
        CVHide = Hidden
        cvNever = Hidden
        cvNo = Hidden
        cvNone = Hidden
        DEFAULT_HIDE = Hidden
        DefaultHidden = Hidden
        DefaultInvisible = Hidden
        DefinedFalse = Hidden
        DefinitelyNoWay = Hidden
        Disabled = Hidden
        Disallow = Hidden
        Disallowed = Hidden
        DoesNotExist = Hidden
        DoesntExist = Hidden
        DoNotCheck = Hidden
        DoNotDisplay = Hidden
        DoNotSet = Hidden
        DoNotShow = Hidden
        DontDisplay = Hidden
        DontShow = Hidden
        Down = Hidden
        Enable_Hide = Hidden
        eNo = Hidden
        Exclude = Hidden
        Excluded = Hidden
        ExplicitHide = Hidden
        ExplicitlyHidden = Hidden
        Fail = Hidden
        [False] = Hidden
        False_ = Hidden
        False_def = Hidden
        FALSE_Renamed = Hidden
        FalseAlways = Hidden
        FalseConst = Hidden
        FalseEnum = Hidden
        FalseExpression = Hidden
        FalseFalse = Hidden
        FalseForce = Hidden
        FalseNoOverride = Hidden
        FalseOverride = Hidden
        FalseVisibility = Hidden
        FalseVisible = Hidden
        fcvForceHide = Hidden
        Forbidden = Hidden
        Force_False = Hidden
        Force_Not_Visible = Hidden
        Forced = Hidden
        Forced_Hide = Hidden
        ForcedHidden = Hidden
        ForceFalse = Hidden
        ForceHidden = Hidden
        ForceHiddenOrCollapsed = Hidden
        ForceHide = Hidden
        ForceInvisible = Hidden
        ForceMakeNotVisible = Hidden
        ForceNo = Hidden
        ForceNotVisible = Hidden
        ForceToFalse = Hidden
        ForceUnhide = Hidden
        ForceVisibleFalse = Hidden
        Handled = Hidden
        HardFalse = Hidden
        HardNo = Hidden
        Hid = Hidden
        Hidde = Hidden
        HiddenAlways = Hidden
        HiddenDesigner = Hidden
        HiddenReadonly = Hidden
        Hide = Hidden
        hide_always = Hidden
        HideAll = Hidden
        HideAlways = Hidden
        HideAnyway = Hidden
        HideCheckInUserCode = Hidden
        HideComponent = Hidden
        HideCondition = Hidden
        HideControl = Hidden
        HideElement = Hidden
        HideField = Hidden
        HideForce = Hidden
        HideForced = Hidden
        HideFromUserInterface = Hidden
        HideOnServer = Hidden
        HideOverride = Hidden
        HideProp = Hidden
        HideVisibility = Hidden
        Hir = Hidden
        Immutable = Hidden
        Inactive = Hidden
        InvisableAlways = Hidden
        Invisible = Hidden
        Invisible_InUserCode = Hidden
        InvisibleAlways = Hidden
        InvisibleByUserCode = Hidden
        InvisibleForced = Hidden
        IsFalse = Hidden
        IsHidden = Hidden
        IsHide = Hidden
        isInVisible = Hidden
        IsNever = Hidden
        IsNotVisible = Hidden
        LeaveUnchanged = Hidden
        LookupReturnsFalse = Hidden
        Mandatory_HideFromUser = Hidden
        MustHide = Hidden
        Never = Hidden
        NeverShow = Hidden
        NeverVisble = Hidden
        NeverVisible = Hidden
        No = Hidden
        No_ = Hidden
        NO_FALSE = Hidden
        No_Ignore_Visibility = Hidden
        NoAccess = Hidden
        NoAllowEdit = Hidden
        NoApplyDefault = Hidden
        NoChange = Hidden
        NoDisplay = Hidden
        NonEmpty = Hidden
        NoneVisible = Hidden
        NoOverideForceHidden = Hidden
        NoOverride = Hidden
        NoSet = Hidden
        NoShow = Hidden
        Not_Visible = Hidden
        NotCleared = Hidden
        NotDefined_InUserCode = Hidden
        NotVisible = Hidden
        NoValidation = Hidden
        NoVisibility = Hidden
        NoVisible = Hidden
        NoWay = Hidden
        Object_Not_Visible = Hidden
        Off = Hidden
        [Optional] = Hidden
        OVERRIDE_INVISIBLE = Hidden
        OverrideDisableVisible = Hidden
        OverrideHide = Hidden
        PC_Norm_No = Hidden
        Permission = Hidden
        ProcessHidden = Hidden
        ProgramDefinedInvisible = Hidden
        PropertyHidden = Hidden
        PropertyMustBeInvisible = Hidden
        PropertyNotVisible = Hidden
        PropertyVisibleWhenEmpty = Hidden
        ReturnFalse = Hidden
        setFalse = Hidden
        SetInvisible = Hidden
        ShowHide = Hidden
        ShowNever = Hidden
        StandardFalse = Hidden
        SuppressVisibility = Hidden
        TECHNICAL = Hidden
        UseAppDefault = Hidden
        useBaseSetting = Hidden
        UseDefaultMode = Hidden
        UseParentObject = Hidden
        USERCALC = Hidden
        UserCanNotView = Hidden
        UserCode_False = Hidden
        UserCodeHidden = Hidden
        UserCodeIsFalse = Hidden
        UserConfiguration = Hidden
        UserDefinedHidden = Hidden
        UserForceHidden = Hidden
        UserForceToHidden = Hidden
        UserHidden = Hidden
        UserHide = Hidden
        UserHideFalse = Hidden
        UserHides = Hidden
        UserInvisible = Hidden
        UserOverideHide = Hidden
        UserSetFalse = Hidden
        UseUI = Hidden
        visDisable = Hidden
        VisHide = Hidden
        VisibileNever = Hidden
        VisibilityFalse = Hidden
        visibilityHidden = Hidden
        visibilityHide = Hidden
        VisibilityIgnored = Hidden
        VisibilityOff = Hidden
        Visible_False = Hidden
        Visible_Hidden = Hidden
        visible_No = Hidden
        VisibleConditionFalse = Hidden
        VisibleFalse = Hidden
        VisibleNever = Hidden
        VisibleNo = Hidden
        VisibleOff = Hidden
        visNo = Hidden
        vNo = Hidden
        vsFalse = Hidden
        vsHidden = Hidden
        All_At_Once = NotSet
        Allow = NotSet
        alwaysHideWhenNull = NotSet
        Ambient = NotSet
        ApplyDefault = NotSet
        asDefault = NotSet
        AsDefined = NotSet
        AsFieldDefinition = NotSet
        Ask = NotSet
        AsUsed = NotSet
        Auto = NotSet
        AutoCalculate = NotSet
        AutoComponent = NotSet
        AutoDecide = NotSet
        AutoDisplay = NotSet
        AutoHide = NotSet
        AutoHideEmptySource = NotSet
        AutoHideNoData = NotSet
        AutoHideUnused = NotSet
        Automatic = NotSet
        AutomaticNoDefault = NotSet
        AutoSetting = NotSet
        AutoShow = NotSet
        AutoShowIfHasValue = NotSet
        autoShowIfNotNothing = NotSet
        AutoViewMode = NotSet
        AutoVisibility = NotSet
        AutoVisible = NotSet
        Available = NotSet
        Base = NotSet
        BasedOnDataDicAllowNullsWithChecks = NotSet
        BasedOnDataSetting = NotSet
        BasedOnSystemValue = NotSet
        BasedOnValue = NotSet
        Blank = NotSet
        BlankIfEmpty = NotSet
        BlankInViewMode = NotSet
        By_ViewMode = NotSet
        ByData = NotSet
        ByUserCodeOnly = NotSet
        ByViewMode = NotSet
        Calculate = NotSet
        Calculated = NotSet
        CalculateVisibility = NotSet
        CallUserCode = NotSet
        Can = NotSet
        Check = NotSet
        Check_BlankInvisbleView = NotSet
        CheckAllowForInsertOnly = NotSet
        CheckAutoUI = NotSet
        CheckAutoVisibility = NotSet
        CheckAvailability = NotSet
        CheckBlank = NotSet
        CheckBox_True_ReadOnly = NotSet
        CheckCode = NotSet
        CheckCode_Undefined = NotSet
        CheckContent = NotSet
        CheckData = NotSet
        CheckDataValue = NotSet
        CheckDefault = NotSet
        Checked = NotSet
        CheckEmpty = NotSet
        CheckHasValue = NotSet
        CheckIfEmpty = NotSet
        CheckIt = NotSet
        CheckLabelDsc = NotSet
        CheckLog = NotSet
        CheckMaybe = NotSet
        CheckMetaData = NotSet
        CheckMode = NotSet
        CheckNextConditions = NotSet
        CheckNullEmpty = NotSet
        CheckOther = NotSet
        CheckOtherConditions = NotSet
        CheckProperty = NotSet
        CheckRequired = NotSet
        CheckRequired_Value = NotSet
        CheckStandard = NotSet
        CheckState = NotSet
        CheckTable = NotSet
        CheckValue = NotSet
        CheckViewMode = NotSet
        CheckVisibility_Default = NotSet
        CheckVisibility_DefaultVisible = NotSet
        CheckVisibility_ProcessApplication = NotSet
        CheckVisibilityDefault = NotSet
        CheckVisibilityNotNull = NotSet
        CheckVisibilityUser = NotSet
        CheckVisible_Default = NotSet
        CheckVM = NotSet
        ChildVisible = NotSet
        chkDefault = NotSet
        ClearOrDefault_InUserCode = NotSet
        Code = NotSet
        CodeCheckVisibility = NotSet
        CodeDefined = NotSet
        CodeNotPresent = NotSet
        CodeVisible = NotSet
        CollapseOnNull = NotSet
        Column = NotSet
        ComputedVisibility = NotSet
        Conditional = NotSet
        ConditionalHidden = NotSet
        ConditionalLogic = NotSet
        ConditionallyVisible = NotSet
        ConditionalShow = NotSet
        ConditionDependent = NotSet
        ConditionField = NotSet
        Content = NotSet
        Context = NotSet
        Context_Sensitive = NotSet
        Context_Visible = NotSet
        ContextSensitiveIfValueExists = NotSet
        Contextual = NotSet
        ContinueProcess = NotSet
        ContinueVisibleChecks = NotSet
        ControlDependant = NotSet
        CONTROLLED = NotSet
        ControlReturnValue = NotSet
        Custom = NotSet
        CustomCode = NotSet
        CV_UserCode = NotSet
        cvConditional = NotSet
        cvDataBased = NotSet
        cvDataOnly = NotSet
        cvDefault = NotSet
        CVE_DEFAULT = NotSet
        cveVisibleDefault = NotSet
        Decide = NotSet
        DecideAutoHide = NotSet
        DecideByViewMode = NotSet
        decides = NotSet
        Def = NotSet
        [Default] = NotSet
        DEFAULT_Renamed = NotSet
        DEFAULT_SHOW_HIDE_FROM_ZERO = NotSet
        Default_Tortenix_Behaviour = NotSet
        Default_Value = NotSet
        DefaultAction = NotSet
        DefaultBehaviour = NotSet
        DefaultCheck = NotSet
        DefaultEnum = NotSet
        DefaultFieldRules = NotSet
        DefaultLogic = NotSet
        DefaultNotEmpty = NotSet
        DefaultRules = NotSet
        DefaultShown = NotSet
        DefaultView = NotSet
        DefaultVisibility = NotSet
        DefaultVisible = NotSet
        DefaultVisibleWithView = NotSet
        DefautCheck = NotSet
        Defined = NotSet
        DependantOnViewMode = NotSet
        Dependent = NotSet
        DependOnViewMode = NotSet
        Depends = NotSet
        DependsOnData = NotSet
        DependsOnViewMode = NotSet
        Determine = NotSet
        DetermineValue = NotSet
        DetermineVisibility = NotSet
        Display_Conditional_Code = NotSet
        DisplayExc_DefaultorNullOrZero = NotSet
        DisplayOnlyChanged = NotSet
        DoesNotCare = NotSet
        DoFieldCheck = NotSet
        DOINGDESIGN = NotSet
        DoNotForce = NotSet
        DoNothing = NotSet
        DontCare = NotSet
        DoStandardCheck = NotSet
        Dynamic = NotSet
        DynamicallyHide = NotSet
        DynamicVisible = NotSet
        Edit = NotSet
        Editable = NotSet
        EditAndCheck = NotSet
        Editor = NotSet
        EditorBased = NotSet
        EditorDecides = NotSet
        EditShowOnlyNotZero = NotSet
        eMaybe = NotSet
        Empty = NotSet
        EmptyValuesHidden = NotSet
        ENFORCE_NOTBLANK = NotSet
        ExecCode = NotSet
        Explicit = NotSet
        fcvDefault = NotSet
        FieldIsFixed = NotSet
        Flexible = NotSet
        FOR_VIEWMODE_LOOKUP = NotSet
        FormDefined = NotSet
        Ghost = NotSet
        HasValue = NotSet
        Hidden_IfNotList = NotSet
        HiddenIfViewNull = NotSet
        HiddenInViewModeWhenEmpty = NotSet
        HIDE_BY_DEFAULT = NotSet
        Hide_Conditionally = NotSet
        Hide_if_Zero_or_Null = NotSet
        HideConditionally = NotSet
        hideEmptyData = NotSet
        HideIfBlankOnViewOnly = NotSet
        HideIfEmpty = NotSet
        hideIfNull = NotSet
        HideIfNullOrDefault = NotSet
        HideIfViewModeIsViewButZeroOrBlank = NotSet
        HideInViewMode = NotSet
        HideNullValues = NotSet
        HideWhenBlank = NotSet
        HideWhenNotOverridden = NotSet
        HideWhenNull = NotSet
        HideWhenValueNotSet = NotSet
        IfDataExists = NotSet
        IfDsc = NotSet
        IfHasData = NotSet
        IfNotBlank = NotSet
        IfNotEmpty = NotSet
        IfNotNullOrEmpty = NotSet
        IfPopulated = NotSet
        IfPresent = NotSet
        IfTrueInDetailMode = NotSet
        Ifused = NotSet
        IfValue = NotSet
        IfVsEditor = NotSet
        Ignore = NotSet
        IgnoreNull = NotSet
        IgnoreUserCode = NotSet
        ImplementBaseVisibilityCheck = NotSet
        Indeterminate = NotSet
        InEditViewModeOnly = NotSet
        Inherit = NotSet
        Inherited = NotSet
        InheritFromMVVM = NotSet
        InheritParent = NotSet
        InheritShow = NotSet
        InUse = NotSet
        InView = NotSet
        InVisibleWhenEmpty = NotSet
        IsAuto = NotSet
        IsConditionallyVisible = NotSet
        isDefault = NotSet
        IsEmpty = NotSet
        IsOptional = NotSet
        IsProtected = NotSet
        IsUserDefined = NotSet
        isVisibleHasValue = NotSet
        KeepCurrentValue = NotSet
        LetPCADecide = NotSet
        Logic = NotSet
        LookupDependsOnViewMode = NotSet
        Mandatory = NotSet
        ManuallyCheck = NotSet
        MasterDetail = NotSet
        MasterDetailSecurity = NotSet
        MasterSwitch = NotSet
        Maybe = NotSet
        MayBeVisible = NotSet
        ModeBased = NotSet
        ModeDependent = NotSet
        NDA = NotSet
        NoCheck = NotSet
        NoCodeNoOverrideProcessCoreCondition = NotSet
        None = NotSet
        NonZero = NotSet
        NonZeroOrSelected = NotSet
        NoOveride = NotSet
        Normal = NotSet
        NormalProcessing = NotSet
        NormalVisibility = NotSet
        Not_Defined = NotSet
        NOT_SET = NotSet
        Not_Specified = NotSet
        NotBlank = NotSet
        NotCalled = NotSet
        NotCreateMode = NotSet
        NotDefaultValue = NotSet
        NotDefined = NotSet
        NotEmpty = NotSet
        NotHandled = NotSet
        NotNull = NotSet
        NotNullOnly = NotSet
        NotProvided = NotSet
        Notspecified = NotSet
        NoUserCode = NotSet
        NoValue = NotSet
        Null = NotSet
        NullValues = NotSet
        Object_Visibility_Not_Set = NotSet
        OK = NotSet
        OnCondition = NotSet
        OnlyForCertainServices = NotSet
        OnlyNotEmpty = NotSet
        OnView = NotSet
        Optional_ShowToUserIfValueNotBlank = NotSet
        OptionalVisible = NotSet
        OrDefault = NotSet
        Other = NotSet
        OverridePropertyValue = NotSet
        PaddleCheck = NotSet
        Parent = NotSet
        PC_Show_Always_In_Display_Mode = NotSet
        PerModel = NotSet
        PerPago = NotSet
        Probing = NotSet
        ProcessConditional = NotSet
        ProcessInRun = NotSet
        ProcessSpecific = NotSet
        PropertyBound = NotSet
        PropertyDefault = NotSet
        PropertyIsNormallyVisible = NotSet
        PropertyUseDefaultVisibility = NotSet
        [ReadOnly] = NotSet
        ReadOnlyContainer = NotSet
        ReadOnlyContent = NotSet
        ReadOnlyIf = NotSet
        Regular = NotSet
        Required = NotSet
        [Resume] = NotSet
        ReturnBasedOnContextProperty = NotSet
        ReturnVal = NotSet
        Review = NotSet
        Row = NotSet
        RulesForEachViewMode = NotSet
        SearchVisible = NotSet
        SecurityMode = NotSet
        Set_By_Forms_Runtime_Code = NotSet
        SetDefault = NotSet
        show_if_not_empty = NotSet
        ShowAuto = NotSet
        ShowCheckNone = NotSet
        ShowContextual = NotSet
        ShowDefault = NotSet
        ShowEdit = NotSet
        ShowEditOnly_And_HasValue = NotSet
        ShowEmpty = NotSet
        ShowEnabled = NotSet
        ShowFieldCheckIsEmpty = NotSet
        ShowForRecordCard = NotSet
        ShowForViewMode = NotSet
        ShowHideIfEmpty = NotSet
        ShowIfChanged = NotSet
        ShowIfContainsData = NotSet
        ShowIfDataPresent = NotSet
        ShowIfHasValue = NotSet
        ShowIfNotBlank = NotSet
        ShowIfNotDefault = NotSet
        ShowIfNotEmpty = NotSet
        ShowIfNotEmptyAndNotZero = NotSet
        ShowIfNotNull = NotSet
        ShowIfPopulated = NotSet
        ShowIfValue = NotSet
        ShowInAddEdit = NotSet
        ShowInViewMode = NotSet
        ShowInViewMoveInEdit = NotSet
        ShowModeSpecific = NotSet
        ShowNonBlank = NotSet
        ShowNonZero = NotSet
        ShowNotEmpty = NotSet
        ShowOnData = NotSet
        ShowOnDetailScreen = NotSet
        ShowRequired = NotSet
        ShowSelectively = NotSet
        ShowValue = NotSet
        ShowWhenData = NotSet
        ShowWhenModified = NotSet
        ShowWithData = NotSet
        Smart = NotSet
        SmartShow = NotSet
        SoftCheck = NotSet
        Standard = NotSet
        StandardBehaviour = NotSet
        StandardVisibility = NotSet
        SysCheck = NotSet
        SystemControl = NotSet
        SystemDecides = NotSet
        SystemDefault = NotSet
        SystemLogic = NotSet
        Table = NotSet
        TestForHide = NotSet
        ToDo = NotSet
        True_WhenInEditMode = NotSet
        TrueComputed = NotSet
        TrueIfHasValue = NotSet
        TrueIfSet = NotSet
        Uncertain = NotSet
        Unchanged = NotSet
        Unchecked = NotSet
        Undefined = NotSet
        UndefinedBehaviour = NotSet
        Undetermined = NotSet
        UnForced = NotSet
        Unknown = NotSet
        Use = NotSet
        Use_Code = NotSet
        USE_DEFAULT = NotSet
        USE_DEFUALT = NotSet
        USE_EXISTING = NotSet
        Use_System_Default = NotSet
        UseAccessProperty = NotSet
        UseApplicationRules = NotSet
        UseAutoMode = NotSet
        useAutoSetting = NotSet
        UseCode = NotSet
        UseCodeCheck = NotSet
        UseCodeConditions = NotSet
        UseCodeData = NotSet
        UseCodedVisibility = NotSet
        UseCodeToCheck = NotSet
        UseCoreSettings = NotSet
        UseDefault = NotSet
        UseDefaultBehaviour = NotSet
        UseDefaultLiteRule = NotSet
        UseDefaultLogic = NotSet
        UseDefaultRules = NotSet
        UseDefaults = NotSet
        UseDefaultSettings = NotSet
        UseDefaultType = NotSet
        UseDefaultVisibility = NotSet
        UseForm = NotSet
        Useful = NotSet
        UseInbuilt = NotSet
        UseInView = NotSet
        UseLogic = NotSet
        UseLogicNoTest = NotSet
        UseNormalVisibility = NotSet
        UsePropertyDefaults = NotSet
        User = NotSet
        USER_OVERRIDE = NotSet
        USER_SELECT = NotSet
        UserAutomatic = NotSet
        UserBasedOnEditMode = NotSet
        UserBypass = NotSet
        UserCanChoose = NotSet
        UserCode = NotSet
        UserCode_Not_Overridden = NotSet
        UserCodeDefined = NotSet
        UserControlled = NotSet
        UserDefault = NotSet
        UserDefined = NotSet
        UserDefinedOrChecked = NotSet
        UserLogic = NotSet
        UseRules = NotSet
        UseStandard = NotSet
        UseStandardLogic = NotSet
        UseStandardVisibility = NotSet
        UseSystemDefault = NotSet
        UseSystemSettings = NotSet
        UseWithinNormalLogic = NotSet
        Using_Default_Value = NotSet
        Value = NotSet
        Variable = NotSet
        view_only = NotSet
        ViewMode = NotSet
        ViewModeCheck = NotSet
        ViewModeDependant = NotSet
        ViewModel = NotSet
        ViewOnlyAtCurrentState = NotSet
        visAuto = NotSet
        visDefault = NotSet
        VisibilityByData = NotSet
        visibilityDefault = NotSet
        VisibilityHideEmpty = NotSet
        VisibilityProcessed = NotSet
        visible_Auto = NotSet
        Visible_Blank = NotSet
        Visible_Checked = NotSet
        Visible_Default = NotSet
        Visible_Standard = NotSet
        VisibleAccordingToMode = NotSet
        VisibleAllowEmptyValue = NotSet
        VisibleAndNotNull = NotSet
        VisibleAsViewMode = NotSet
        VisibleAuto = NotSet
        VisibleByModeAutoValue = NotSet
        VisibleByRules = NotSet
        VisibleCheck = NotSet
        VisibleConditional = NotSet
        VisibleContainsData = NotSet
        VisibleData = NotSet
        VisibleDefinedByParent = NotSet
        VisibleDependsOnMode = NotSet
        VisibleDynamic = NotSet
        VisibleEditable = NotSet
        VisibleEditMode = NotSet
        VisibleEditNew = NotSet
        VisibleEmpty = NotSet
        VisibleIfData = NotSet
        VisibleIfDataItem = NotSet
        VisibleIfDataPresent = NotSet
        VisibleIfDirty = NotSet
        VisibleIfEntered = NotSet
        VisibleIfHasData = NotSet
        VisibleIfHasValue = NotSet
        VisibleIfHidden = NotSet
        VisibleIfNonNull = NotSet
        VisibleIfNotBlank = NotSet
        VisibleIfNotDefault = NotSet
        VisibleIfNotDefaultValue = NotSet
        VisibleIfNotEmpty = NotSet
        VisibleIfPopulated = NotSet
        VisibleIfRequired = NotSet
        VisibleIfSelected = NotSet
        VisibleIfValue = NotSet
        VisibleIndeterminate = NotSet
        VisibleInModes = NotSet
        VisibleInViewFormOnly = NotSet
        VisibleInViewMode = NotSet
        VisibleLogic = NotSet
        VisibleMaybe = NotSet
        VisibleModeEmpty = NotSet
        VisibleNormal = NotSet
        VisibleNotInDesignMode = NotSet
        VisibleNotNull = NotSet
        VisibleOnCondition = NotSet
        VisibleOnContent = NotSet
        VisibleOnInsert = NotSet
        VisibleOnNotNull = NotSet
        VisibleOnNotReadOnlyNotNullValue = NotSet
        VisibleOnValue = NotSet
        VisibleOptional = NotSet
        VisibleRequiresValue = NotSet
        VisibleUnlessEmpty = NotSet
        VisibleUnlessReadOnly = NotSet
        VisibleUserCheck = NotSet
        VisibleUserCodeOtherwiseCheckViewMode = NotSet
        VisibleUsingFunction = NotSet
        VisibleValue = NotSet
        VisibleWhenchildPresent = NotSet
        VisibleWhenData = NotSet
        VisibleWhenDataExists = NotSet
        VisibleWhenFilled = NotSet
        VisibleWhenModified = NotSet
        VisibleWhenNotBlank = NotSet
        VisibleWhenNotNoneOnExisting = NotSet
        VisibleWhenPopulated = NotSet
        VisibleWhenReadonlyAndValueIsNotNull = NotSet
        VisibleWhenSet = NotSet
        VisibleWhenValue = NotSet
        VisibleWhenValueSet = NotSet
        VisibleWithData = NotSet
        VisibleWithValue = NotSet
        VisIfEntered = NotSet
        vOnlyAdd = NotSet
        VSDefine = NotSet
        VSEditor_Visible = NotSet
        vsNotEmpty = NotSet
        vsUseDefaultSettings = NotSet
        WhenEmpty = NotSet
        WhenNotEmpty = NotSet
        WillCheck = NotSet
        Writable = NotSet
        WriteIfNotBlank = NotSet
        XMLandUser = NotSet
        Yes_If = NotSet
        YesIfDataIsPresent = NotSet
        YesNo = NotSet
        _Visible = Visible
        Active = Visible
        All = Visible
        Allowed = Visible
        AllVisibility = Visible
        AllVisible = Visible
        Always = Visible
        ALWAYS_TRUE = Visible
        Always_Visible = Visible
        AlwaysCopy = Visible
        AlwaysDisplay = Visible
        AlwaysEnabled = Visible
        AlwaysReadOnly = Visible
        AlwaysShow = Visible
        AlwaysShowField = Visible
        AlwaysShown = Visible
        AlwaysTrue = Visible
        AlwaysView = Visible
        AlwaysVisible = Visible
        asTrue = Visible
        CANALWAYSSEE = Visible
        Check_Visible = Visible
        CheckBox_True = Visible
        CheckCode_Visible = Visible
        CheckIsVisible = Visible
        CheckPropertyDsc = Visible
        CheckShow = Visible
        CheckTrue = Visible
        CheckUserCode = Visible
        CheckVisibility_AlwaysVisible = Visible
        CheckVisibility_ProcessTrue = Visible
        CheckVisibility_Show = Visible
        CheckVisibilityAlways = Visible
        CheckVisibilityCheckValue = Visible
        CheckVisibilityShow = Visible
        CheckVisibilityTrue = Visible
        CheckVisible = Visible
        CheckVisible_True = Visible
        CheckYes = Visible
        chkVisible = Visible
        CodeShow = Visible
        CV_Enabled = Visible
        cvAll = Visible
        cvAlways = Visible
        CVE_TRUE = Visible
        cveNotVisible = Visible
        CVShow = Visible
        cvVisible = Visible
        cvYes = Visible
        DEFAULT_SHOW = Visible
        DefaultMode = Visible
        DefinedTrue = Visible
        DefinitelyYes = Visible
        Demand = Visible
        Dinamic = Visible
        Disable = Visible
        Display = Visible
        Display_Always = Visible
        Enable_Show = Visible
        Enabled = Visible
        EnabledLog = Visible
        English = Visible
        ExplicitlyShow = Visible
        ExplicitShow = Visible
        eYes = Visible
        fcvForceShow = Visible
        FieldIsEditable = Visible
        Force = Visible
        Force_True = Visible
        Force_Visible = Visible
        Forced_Show = Visible
        Forced_Visible = Visible
        ForceDisplay = Visible
        ForcedVisible = Visible
        ForceMakeVisible = Visible
        ForceShow = Visible
        ForceShown = Visible
        ForceToTrue = Visible
        ForceTrue = Visible
        ForceView = Visible
        ForceVisibility = Visible
        ForceVisible = Visible
        ForceVisibleTrue = Visible
        ForceYes = Visible
        FullAccess = Visible
        HardCodeYes = Visible
        HardTrue = Visible
        HardYes = Visible
        IfHaveData = Visible
        Include = Visible
        Included = Visible
        InvisibleNever = Visible
        IsAlways = Visible
        IsShow = Visible
        IsTrue = Visible
        IsVisible = Visible
        isVisibleAlways = Visible
        LookupReturnsTrue = Visible
        Make_Visible = Visible
        Mandatory_ShowToUser = Visible
        Manual = Visible
        MemberDefined = Visible
        Modify = Visible
        MustBeVisible = Visible
        MustShow = Visible
        Mutable = Visible
        neverr = Visible
        NoClearValue = Visible
        NoOverideForceVisible = Visible
        NotHidden = Visible
        NotInAnyCase = Visible
        Object_Is_Visible = Visible
        [On] = Visible
        Override = Visible
        OVERRIDE_VISIBLE = Visible
        OverrideEnableVisible = Visible
        OverrideShow = Visible
        Pass = Visible
        PC_Norm_Yes = Visible
        Personalised = Visible
        ProcessVisible = Visible
        ProgramDefinedVisible = Visible
        PropertyMustBeVisible = Visible
        PropertyVisible = Visible
        PropertyVisibleAlways = Visible
        Read = Visible
        Read_Only = Visible
        ReadOnly_Visible = Visible
        ReadWrite = Visible
        rejected = Visible
        Responsive = Visible
        ReturnTrue = Visible
        SetTrue = Visible
        SetVisible = Visible
        Show = Visible
        show_always = Visible
        ShowAll = Visible
        ShowAlways = Visible
        ShowAnyway = Visible
        ShowBool = Visible
        ShowCheckInUserCode = Visible
        ShowComponent = Visible
        ShowCondition = Visible
        ShowControl = Visible
        ShowDefaultLogic = Visible
        ShowElement = Visible
        ShowField = Visible
        ShowForced = Visible
        Showing = Visible
        Shown = Visible
        ShowOnServer = Visible
        ShowOverride = Visible
        ShowProp = Visible
        ShowReadOnly = Visible
        ShowVisibility = Visible
        StandardTrue = Visible
        SuperPass = Visible
        [True] = Visible
        True_ = Visible
        True_def = Visible
        TRUE_Renamed = Visible
        TrueAlways = Visible
        TrueConst = Visible
        TrueEnum = Visible
        TrueExpression = Visible
        TrueForce = Visible
        TrueNoOverride = Visible
        TrueOveride = Visible
        TrueOverride = Visible
        TrueProperty = Visible
        TrueTrue = Visible
        TrueVisibility = Visible
        TrueVisible = Visible
        Unhide = Visible
        Up = Visible
        UserCanView = Visible
        UserCode_True = Visible
        UserCodeIsTrue = Visible
        UserCodeVisible = Visible
        UserDefinedVisible = Visible
        UserExtended_Hidden = Visible
        UserForcedVisible = Visible
        UserForceToVisible = Visible
        UserForceVisible = Visible
        UserHideTrue = Visible
        UserOverideShow = Visible
        UserSetTrue = Visible
        UserShow = Visible
        UserShows = Visible
        UseRulesToCheckForVisibility = Visible
        UserVisible = Visible
        useUserSetting = Visible
        UseViewDefault = Visible
        UseVisibleMode = Visible
        ViewEdit = Visible
        Vis = Visible
        VisabileAlways = Visible
        VisableForce = Visible
        visEnable = Visible
        VisForce = Visible
        visHidden = Visible
        Visibile = Visible
        VisibilityAllowed = Visible
        VisibilityOn = Visible
        visibilityShow = Visible
        VisibilityTrue = Visible
        visibilityVisible = Visible
        Visible_InUserCode = Visible
        Visible_True = Visible
        visible_Yes = Visible
        VisibleAlways = Visible
        VisibleAsInEditor = Visible
        VisibleByUserCode = Visible
        VisibleConditionTrue = Visible
        VisibleDefault = Visible
        VisibleEnabled = Visible
        VisibleForced = Visible
        VisibleOn = Visible
        VisibleOnEdit = Visible
        VisibleOnNotNullValue = Visible
        VisibleReadonly = Visible
        VisibleTrue = Visible
        VisiblewhenValues = Visible
        VisibleYes = Visible
        visYes = Visible
        vsTrue = Visible
        vsVisible = Visible
        vYes = Visible
        Write = Visible
        Yes = Visible
        Yes_Ignore_Visibility = Visible
        YES_TRUE = Visible
        YesOverride = Visible
        YesVisible = Visible
        Unspecified = NotSet
    End Enum

    Public Enum ViewModeEnum
        ' ViewMode shows a record read only; EditMode and AddMode change one; the others are list, lookup,
        ' search, design and delete screens. The other spellings below are aliases of these.
        ViewMode = 0
        EditMode = 1
        AddMode = 2
        ListMode = 3
        LookupMode = 4
        SearchMode = 5
        DesignMode = 6
        DeleteMode = 7
        _NewData = AddMode
        Add = AddMode
        Add_Edit = AddMode
        Add_New = AddMode
        Add_Popup = AddMode
        AddNewItem = AddMode
        AddChildRec = AddMode
        AddForm = AddMode
        AddNew = AddMode
        AddRecord = AddMode
        AddUnlinked = AddMode
        AddView = AddMode
        Clone = AddMode
        Create = AddMode
        CreateChild = AddMode
        CreateMode = AddMode
        CreateNew = AddMode
        CreateNewData = AddMode
        DisplayCreate = AddMode
        EditNew = AddMode
        EditNewConfirm = AddMode
        FormCreate = AddMode
        Insert = AddMode
        Inserting = AddMode
        InsertItem = AddMode
        InsertMode = AddMode
        InsertRow = AddMode
        [New] = AddMode
        NewItem = AddMode
        NewMode = AddMode
        NewOrUpdate = AddMode
        NewRecord = AddMode
        NewViewMode = AddMode
        QuickInsert = AddMode
        viewmodeInsert = AddMode
        ViewModeNew = AddMode
        Delete = DeleteMode
        GDPRForget = DeleteMode
        Remove = DeleteMode
        Design = DesignMode
        Designer = DesignMode
        Layout = DesignMode
        Template_Part_Filled = DesignMode
        AllInputFields = EditMode
        Amend = EditMode
        Amending = EditMode
        AmendView = EditMode
        BrowseEdit = EditMode
        Change = EditMode
        DataEntry = EditMode
        DataEntryMode = EditMode
        DisplayEdit = EditMode
        Edit = EditMode
        Edit_Item = EditMode
        EditableFields = EditMode
        EditChange = EditMode
        EditData = EditMode
        EditExisting = EditMode
        EditExistingConfirm = EditMode
        Editing = EditMode
        EditingMode = EditMode
        EditItem = EditMode
        EditNotes = EditMode
        Editor = EditMode
        EditRecord = EditMode
        EditRow = EditMode
        EditSingleRecord = EditMode
        EditState = EditMode
        EditView = EditMode
        Entry = EditMode
        EntryField = EditMode
        EntryMode = EditMode
        EntryView = EditMode
        GridCellEdit = EditMode
        Input = EditMode
        ListModify = EditMode
        Maint = EditMode
        Modify = EditMode
        ModifyItem = EditMode
        NonEdit = EditMode
        Selected_Not_Editing = EditMode
        SimpleEntry = EditMode
        UI_Edit = EditMode
        Update = EditMode
        UpdateForm = EditMode
        UpdateSingleRecord = EditMode
        vEdit = EditMode
        ViewEdit = EditMode
        ViewForAmend = EditMode
        ViewModeEditable = EditMode
        ViewModeFullEdit = EditMode
        ViewOrModify = EditMode
        VM_EDIT = EditMode
        vmEditing = EditMode
        Write = EditMode
        Collection = ListMode
        CollectionDisplay = ListMode
        EmbededInGrid = ListMode
        FullDataGridView = ListMode
        Grid = ListMode
        GridData = ListMode
        GridMode = ListMode
        GridView = ListMode
        List = ListMode
        List_Item = ListMode
        List_View = ListMode
        ListItemMode = ListMode
        ListView = ListMode
        PropertyGrid = ListMode
        SelectList = ListMode
        SimpleCollectionView = ListMode
        SubListItem = ListMode
        ViewInLists = ListMode
        ViewList = ListMode
        Lookup = LookupMode
        Look = LookupMode
        LookupTable = LookupMode
        LookupEditor = LookupMode
        LookupSearchMode = LookupMode
        LookupView = LookupMode
        AutoSearch = SearchMode
        CommandFilter = SearchMode
        Edit_Search = SearchMode
        Filter = SearchMode
        filtered = SearchMode
        FilterEdit = SearchMode
        FilterMode = SearchMode
        Find = SearchMode
        FindMode = SearchMode
        Inquiry = SearchMode
        Query = SearchMode
        Search = SearchMode
        Search_New = SearchMode
        Search_Popup = SearchMode
        SearchAddMode = SearchMode
        SearchCriteria = SearchMode
        SearchEdit = SearchMode
        SearchResults = SearchMode
        SearchStringEntry = SearchMode
        SearchView = SearchMode
        _Record_ = ViewMode
        AbstractView = ViewMode
        NoRecordSelected = ViewMode
        CurrentItem = ViewMode
        Access = ViewMode
        All = ViewMode
        AllDataFields = ViewMode
        AllDetail = ViewMode
        AsDropDown = ViewMode
        AttachMode = ViewMode
        AttributeView = ViewMode
        Basic = ViewMode
        Blank = ViewMode
        Blocked = ViewMode
        Border = ViewMode
        Brief = ViewMode
        Browse = ViewMode
        BrowseMode = ViewMode
        BrowseView = ViewMode
        Browsing = ViewMode
        Capture = ViewMode
        Card = ViewMode
        CardMode = ViewMode
        CardView = ViewMode
        Clear = ViewMode
        Complete = ViewMode
        Construct = ViewMode
        Consult = ViewMode
        ContextData = ViewMode
        Continued = ViewMode
        continuous_form = ViewMode
        Control = ViewMode
        Data = ViewMode
        DataMissing = ViewMode
        DataPresent = ViewMode
        datasheet = ViewMode
        DataView = ViewMode
        DB = ViewMode
        [Default] = ViewMode
        DefaultMode = ViewMode
        DefaultReadOnly = ViewMode
        DefaultView = ViewMode
        DefaultViewMode = ViewMode
        DefinitionView = ViewMode
        Desktop_ReadOnly = ViewMode
        Detail = ViewMode
        DETAIL_VIEW = ViewMode
        Detailed = ViewMode
        Details = ViewMode
        Details_View = ViewMode
        DetailsForm = ViewMode
        DetailsView = ViewMode
        DetailView = ViewMode
        Display = ViewMode
        DisplayDetails = ViewMode
        DisplayForm = ViewMode
        DisplayItem = ViewMode
        DisplayMode = ViewMode
        DisplayRead = ViewMode
        DisplaySelect = ViewMode
        DisplayView = ViewMode
        EditReadOnly = ViewMode
        EditViewOnly = ViewMode
        EmptyViewOnNull = ViewMode
        EndUser = ViewMode
        Entity = ViewMode
        Existing = ViewMode
        Expanded = ViewMode
        Extended = ViewMode
        Fill = ViewMode
        Form = ViewMode
        FormView = ViewMode
        FormViewMode = ViewMode
        ForView = ViewMode
        Full = ViewMode
        FullView = ViewMode
        Html = ViewMode
        Index = ViewMode
        InViewMode = ViewMode
        IsViewMode = ViewMode
        Key = ViewMode
        LimitedView = ViewMode
        List_Read_Write = ViewMode
        Live = ViewMode
        Load = ViewMode
        MasterView = ViewMode
        Minimal = ViewMode
        ModelView = ViewMode
        modeReadOnly = ViewMode
        ModeView = ViewMode
        NavigationIndex = ViewMode
        NoData = ViewMode
        NoDataSource = ViewMode
        None = ViewMode
        Normal = ViewMode
        Normal_View = ViewMode
        NormalView = ViewMode
        Null = ViewMode
        Offline = ViewMode
        Online = ViewMode
        OnlyWhenData = ViewMode
        OnScreen = ViewMode
        Original = ViewMode
        Output = ViewMode
        Parent = ViewMode
        Pdf = ViewMode
        Permissions = ViewMode
        Preview = ViewMode
        PreviewMode = ViewMode
        Print = ViewMode
        Probe = ViewMode
        Properties = ViewMode
        Read = ViewMode
        Read_Only = ViewMode
        Readable = ViewMode
        ReadMode = ViewMode
        [ReadOnly] = ViewMode
        ReadOnly_ = ViewMode
        ReadOnlyActive = ViewMode
        ReadOnlyData = ViewMode
        ReadOnlyDetails = ViewMode
        ReadOnlyEnum = ViewMode
        ReadOnlyForm = ViewMode
        ReadOnlyMode = ViewMode
        ReadOnlyValues = ViewMode
        ReadOnlyView = ViewMode
        ReadView = ViewMode
        ReadWrite = ViewMode
        ViewReadWrite = ViewMode
        Record = ViewMode
        RecordCard = ViewMode
        RecordCardViewMode = ViewMode
        RecordView = ViewMode
        Report = ViewMode
        Results = ViewMode
        Retrieve = ViewMode
        Review = ViewMode
        Screen = ViewMode
        Searching = ViewMode
        [Select] = ViewMode
        SelectView = ViewMode
        [Short] = ViewMode
        Show = ViewMode
        ShowFilledOnly = ViewMode
        ShowWithValueOnly = ViewMode
        Simple = ViewMode
        SimpleView = ViewMode
        [Single] = ViewMode
        single_form = ViewMode
        SingleDisplay = ViewMode
        SingleExecute = ViewMode
        SinglePageView = ViewMode
        SingleRecord = ViewMode
        SingleRecordDetail = ViewMode
        SingleRow = ViewMode
        SingleView = ViewMode
        Snapshot = ViewMode
        Standalone = ViewMode
        Standard = ViewMode
        StandardView = ViewMode
        Summary = ViewMode
        SummaryViewOnly = ViewMode
        SystemView = ViewMode
        Table = ViewMode
        TableView = ViewMode
        ViewModeTable = ViewMode
        TabularView = ViewMode
        TestModeView = ViewMode
        TextBoxes = ViewMode
        UnknownViewMode = ViewMode
        Use = ViewMode
        User = ViewMode
        VerticalView = ViewMode
        View = ViewMode
        View_Mode = ViewMode
        VIEW_RECORD = ViewMode
        ViewAll = ViewMode
        ViewContact = ViewMode
        ViewData = ViewMode
        ViewDetail = ViewMode
        ViewExisting = ViewMode
        ViewForm = ViewMode
        Viewing = ViewMode
        ViewingData = ViewMode
        ViewItem = ViewMode
        ViewItemSingle = ViewMode
        ViewMode_Normal = ViewMode
        ViewMode_RecordView = ViewMode
        ViewMode_View = ViewMode
        ViewModeDisplay = ViewMode
        ViewModeNone = ViewMode
        ViewModeView = ViewMode
        ViewOnly = ViewMode
        ViewOnlyMode = ViewMode
        ViewRecord = ViewMode
        ViewSingle = ViewMode
        ViewStatic = ViewMode
        ViewView = ViewMode
        VM_PrintPreview = ViewMode
        vmDetail = ViewMode
        VMDisplay = ViewMode
        VML_View = ViewMode
        vmNormal = ViewMode
        vmView = ViewMode
        WholeRecord = ViewMode
        SingleItem = ViewMode
        SingleEdit = EditMode
        CreateXperios = AddMode
        ModifyXperios = EditMode
        Link = ViewMode
        EditingNewBlank = AddMode
        AlreadySelected = LookupMode
        EditMode_Insert = AddMode
        AutoShowHide = ViewMode
        FindKey = SearchMode
        ShowData = ViewMode
        RecordCard_Edit = EditMode
        FlexibleDetailView = ViewMode
        Edit_Form = EditMode
        IsStandard = ViewMode
        ViewTransaction = ViewMode
        Selection = LookupMode
        EditUI = EditMode
        Updating = EditMode
        EditMode_New = AddMode
        ListForm = ListMode
        Columnar = ListMode
        SingleItemView = ViewMode
        VIEW_MODE_VIEW = ViewMode
        SearchAndSelect = SearchMode
        ViewModeBrowseView = ViewMode
        SearchForm = SearchMode
        Stated = ViewMode
        LookupSearch = SearchMode
        EditSave = EditMode
        EditUpdate = EditMode
        ExtractReport = ViewMode
        CopyNew = AddMode
        Cancel = ViewMode
        SearchResult = SearchMode
        ViewEditadd = AddMode
        Listing = ListMode
        InputMode = EditMode
        Desktop = ViewMode
        modeEdit = EditMode
        SearchItem = SearchMode
        ListItem = ListMode
        ReadDefault = AddMode
        ViewValue = ViewMode
        TortenixCoreModule_Edit = EditMode
        ReferenceDocumentPrint = ViewMode
        DropDown = ViewMode
        XperiosView = ViewMode
        Edit_ro = EditMode
        FrmEdit = EditMode
        ShowAll = ViewMode
        Template = ViewMode
        Zoom = LookupMode
        ZoomContainer = LookupMode
        Embedded = ViewMode
        Related = ViewMode
        QuickAction = ViewMode
        Self = ViewMode
        AllRelated = ViewMode
        EmbeddedGrid = ListMode
        EmbeddedReport = ViewMode
        TemplateReport = ViewMode
        Timeline = ViewMode
        Calendar = ViewMode
        AddPage = AddMode
        DisplayPage = ViewMode
        EditPage = EditMode
        SmartSearch = SearchMode
        UpdateableView = EditMode
        ShowDetail = ViewMode
        ' The form item's spelling of the lookup screen.
        ShowLookup = LookupMode
        AddFromZoom = LookupMode
        DesignView = DesignMode
        SearchHidden = SearchMode
        FilterItem = SearchMode
        viewset = ViewMode
        ResultModify = EditMode
        EditFields = EditMode
        ModalAdd = AddMode
        ItemTemplate = ViewMode
        RecordTemplate = ViewMode
        TreeItemTemplate = ListMode
        DetailPopup = EditMode
        DashboardView = ViewMode
        Auto = ViewMode
        Insert_Mode = AddMode
        Update_Mode = EditMode
        UpdateExisting = EditMode
        ForceView = ViewMode
        Disabled = ViewMode
        FormWithView = ViewMode
        ReadRecord = ViewMode
        DataGrid = ListMode
        Develop = DesignMode
        Tabular = ListMode
        Read_Only_Mode = ViewMode
        View_DisplayModeOnly = ViewMode
        Update_ReadOnly = ViewMode
        ContentView = ViewMode
        _Unknown = ViewMode
        Completion = ViewMode
        EditValue = EditMode
        ModifiedCopy = ViewMode
    End Enum

    Public Enum NotificationTypeEnum
        Message_Notification = 0
        Error_Notification = 1
        NewRelease_Notification = 2
        Bad = Error_Notification
        [Error] = Error_Notification
        Information = Message_Notification
    End Enum

    Public Enum TextAlignmentEnum
        Left = 0
        Centre = 1
        Right = 2
        Justify = 3
        center = Centre
    End Enum

    Public Enum ActionEnum
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum AssistanceOperationModeEnum
        AssistanceRequired = 0
        AssistanceProvided = 1
        AssistanceManager = 2
        AssistanceDesk = 3
    End Enum

    Public Enum BaseEditModeEnum
        List = ViewModeEnum.ListMode
    End Enum

    Public Enum BindingsView
        Details = ViewModeEnum.ViewMode
    End Enum

    Public Enum CardViewModeEnum
        Normal = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum CheckViewModeEnum
        Browse = ViewModeEnum.ViewMode
    End Enum

    Public Enum CodeEditMode
        Add = ViewModeEnum.AddMode
    End Enum

    ' A table column's stored ColumnFormatType code (TableColumnViewModel: 0 none, 1 enum,
    ' 2 format string, 4 enum bitwise, 5 time, 6 media).
    Public Enum ColumnFormat As Byte
        Unformatted = 0
    End Enum

    Public Enum CommandMode
        Create = ViewModeEnum.AddMode
        Edit = ViewModeEnum.EditMode
    End Enum

    Public Enum ConsultationFilterTypeEnum
        Group = 0
        Tuition = 1
    End Enum

    Public Enum ContactTypeEnum
        Debtor = ViewModeEnum.ViewMode
        Pupil = ViewModeEnum.ViewMode
        Repairer = ViewModeEnum.ViewMode
        School = ViewModeEnum.ViewMode
        Teacher = ViewModeEnum.ViewMode
        User = ViewModeEnum.ViewMode
    End Enum

    Public Enum ContractTypeEnum
        Claims = 0
        Contract = 1
        SubContract = 2
    End Enum

    Public Enum CrudMode
        Read = ViewModeEnum.ViewMode
    End Enum

    Public Enum CustomerStatusFlag
        Configured = 0
        DemoDatabase = 1
        EvaluationDatabase = 2
        MaintenanceMode = 3
        TestDatabase = 4
        Unconfigured = 5
    End Enum

    Public Enum DashboardItemXAxisOperatorEnum
        None = 0
        Count = 1
        Day = 2
        Month = 3
        Sum = 4
    End Enum

    Public Enum DashboardItemYAxisOperatorEnum
        None = 0
        Count = 1
        Day = 2
        Month = 3
        Sum = 4
    End Enum

    Public Enum DataBaseModeEnum
        ViewRecord = ViewModeEnum.ViewMode
    End Enum

    Public Enum DataProxy_SPGet_CallModes_Enum
        View_Load = ViewModeEnum.ViewMode
    End Enum

    Public Enum DefaultViewModeEnum
        SearchView = ViewModeEnum.SearchMode
    End Enum

    Public Enum DependantTableEnum
        Complex = 0
    End Enum

    Public Enum DetailViewEnum
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum DetailViewMode
        ViewMode = ViewModeEnum.ViewMode
    End Enum

    Public Enum DetailViewModeEnum
        EditDetails = ViewModeEnum.EditMode
        ReadOnlyForm = ViewModeEnum.ViewMode
    End Enum

    Public Enum DetailViewModes
        Add = ViewModeEnum.AddMode
        Edit = ViewModeEnum.EditMode
    End Enum

    Public Enum DisplayVisibleEnum
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum EditMode
        addnew = ViewModeEnum.AddMode
        Details = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
        Existing = ViewModeEnum.ViewMode
    End Enum

    Public Enum EditModeEnum
        View = ViewModeEnum.ViewMode
        ViewMode = ViewModeEnum.ViewMode
        NotSet = ViewModeEnum.ViewMode
        Normal = ViewModeEnum.ViewMode
        AddRecord = ViewModeEnum.AddMode
        EditRecord = ViewModeEnum.EditMode
        ViewRecord = ViewModeEnum.ViewMode
        Insert = ViewModeEnum.AddMode
        Show = ViewModeEnum.ViewMode
    End Enum

    Public Enum EditorModeEnum
        ExcludeUnpopulated = ViewModeEnum.ViewMode
    End Enum

    Public Enum EditViewModeEnum
        ReadView = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
        Create = ViewModeEnum.AddMode
        Detail = ViewModeEnum.ViewMode
        [Edit] = ViewModeEnum.EditMode
    End Enum

    Public Enum EditViewType
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum eFrequency
        None = 0
        Daily = 1
        Termly = 2
    End Enum

    Public Enum enmDisplayMode
        Browse = ViewModeEnum.ViewMode
    End Enum

    Public Enum EntityViewModeEnum
        ViewFromDB = ViewModeEnum.ViewMode
        AddMode = ViewModeEnum.AddMode
    End Enum

    Public Enum EnumFactory
        View_Initial = ViewModeEnum.ViewMode
    End Enum

    Public Enum EnumResourceStatus
        Assigned = 0
        Available = 1
        Disposed = 2
        InRepair = 3
        WithTeacher = 4
    End Enum

    Public Enum enumViewMode
        LookupView = ViewModeEnum.LookupMode
        Form = ViewModeEnum.ViewMode
        Read = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
        vmViewMode = ViewModeEnum.ViewMode
        Grid = ViewModeEnum.ListMode
        Browse = ViewModeEnum.ViewMode
        AddNew = ViewModeEnum.AddMode
        Edit = ViewModeEnum.EditMode
    End Enum

    Public Enum eViewMode
        Add = ViewModeEnum.AddMode
        Edit = ViewModeEnum.EditMode
        List = ViewModeEnum.ListMode
        Browse = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
        Create = ViewModeEnum.AddMode
        Detail = ViewModeEnum.ViewMode
        Editable = ViewModeEnum.EditMode
        VSList = ViewModeEnum.ListMode
        SingleMode = ViewModeEnum.ViewMode
        Read = ViewModeEnum.ViewMode
        vmEditing = ViewModeEnum.EditMode
        Form_View = ViewModeEnum.ViewMode
        Grid_View = ViewModeEnum.ListMode
        Lookup = ViewModeEnum.LookupMode
    End Enum

    Public Enum ExamSessionApplicantDependantsEnum
        ApplicantReservation_ANON = 0
        BusQuote_ANON = 1
    End Enum

    Public Enum FieldVisibilityEnum
        ItemDetailView = ViewModeEnum.ViewMode
    End Enum

    Public Enum FontStyleEnum
        Italic = 0
        Normal = 1
        Oblique = 2
    End Enum

    Public Enum FontWeightEnum
        Bold = 0
        Normal = 1
    End Enum

    Public Enum formMode
        AddMode = ViewModeEnum.AddMode
        Browse = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
        [ReadOnly] = ViewModeEnum.ViewMode
    End Enum

    Public Enum FormModeEnum
        Add = ViewModeEnum.AddMode
        Browse = ViewModeEnum.ViewMode
        Dsp = ViewModeEnum.ViewMode
        ViewMode = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum FormView
        Input = ViewModeEnum.EditMode
    End Enum

    Public Enum formviewMode
        Create = ViewModeEnum.AddMode
        Template = ViewModeEnum.DesignMode
        Edit = ViewModeEnum.EditMode
        Modify = ViewModeEnum.EditMode
        Update = ViewModeEnum.EditMode
        Search = ViewModeEnum.SearchMode
        DisplayMode = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
        Search_By_Grouping = ViewModeEnum.SearchMode
        [ReadOnly] = ViewModeEnum.ViewMode
    End Enum

    Public Enum FormViewModeEnum
        Edit = ViewModeEnum.EditMode
        List = ViewModeEnum.ListMode
        ListMode = ViewModeEnum.ListMode
        Filter = ViewModeEnum.SearchMode
        Search = ViewModeEnum.SearchMode
        Display = ViewModeEnum.ViewMode
        Form = ViewModeEnum.ViewMode
        SingleCard = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum InvoiceSource
        Audition = 0
        DeliveryCharge = 1
        EventCharge = 2
        EventExtra = 3
        ExamCertificateCost = 4
        ExamSessionAccompanist = 5
        ExamSessionCharge = 6
        GroupMembership = 7
        GroupMembershipExtra = 8
        HireCharge = 9
        HireSubsidy = 10
        Manual = 11
        ResourcePurchase = 12
        SchoolContract = 13
        StudyCharge = 14
        TuitionCharge = 15
        TuitionSubsidy = 16
    End Enum

    ' V5's invoice types, stored in the invoice's InvoiceType byte; the numbers are those that V5's
    ' event payment shows ("Pupil Charge" 1, "Group Membership" 2, "Hire Charge" 3, ...).
    Public Enum InvoiceTypeEnum
        PupilCharge = 1
        GroupMembership = 2
        HireCharge = 3
        Audition = 11
        [Event] = 12
        Study = 13
        ExamsSessions = 15
        Charge = PupilCharge
        Group = GroupMembership
        Hire = HireCharge
        ExamSession = ExamsSessions
        Sessions = ExamsSessions
        AnnualFee = PupilCharge
    End Enum

    Public Enum ItemLoadStatusEnum
        Unknown = 0
    End Enum

    Public Enum ItemViewMode
        UpdateItem = ViewModeEnum.EditMode
        ListItem = ViewModeEnum.ListMode
        ViewModeView = ViewModeEnum.ViewMode
    End Enum

    Public Enum LedgerCodeAvailabilityEnum
        Available = 0
    End Enum

    Public Enum ListModificationViewMode
        Read = ViewModeEnum.ViewMode
    End Enum

    ''' <summary>
    ''' The licensed modules as bits of ConfigurationModel.Modules (see ConfigurationViewModel's
    ''' Modules_Formatted): the console's licence check tests each with And.
    ''' </summary>
    Public Enum MenuItemModulesEnum
        TuitionModule = 1
        ResourceModule = 2
        GroupModule = 4
        ' Merit is the exams module, Encore the events module.
        MeritModule = 8
        AuditionModule = 16
        EncoreModule = 32
        RapportModule = 64
        AppraisalModule = 128
        StudyModule = 256
    End Enum

    Public Enum MenuSizeEnum
        Wide = 0
    End Enum

    Public Enum MinorOrAdultEnum
        Adult = 0
        Both = 1
        Minor = 2
    End Enum

    Public Enum ModeContextEnum
        NormalMode = ViewModeEnum.ViewMode
    End Enum

    Public Enum ModeEnum
        Add = ViewModeEnum.AddMode
        EditMode = ViewModeEnum.EditMode
        Advanced = ViewModeEnum.ViewMode
        ViewMode = ViewModeEnum.ViewMode
        Detail = ViewModeEnum.ViewMode
        None = ViewModeEnum.ViewMode
        Editing = ViewModeEnum.EditMode
        View = ViewModeEnum.ViewMode
        NewMode = ViewModeEnum.AddMode
    End Enum

    Public Enum ModelModificationModeEnum
        Add = ViewModeEnum.AddMode
        Edit = ViewModeEnum.EditMode
        Read = ViewModeEnum.ViewMode
    End Enum

    Public Enum ModelSingleViewModeEnum
        Display = ViewModeEnum.ViewMode
    End Enum

    Public Enum ModelViewMode
        Details = ViewModeEnum.ViewMode
        DisplayOnly = ViewModeEnum.ViewMode
        List = ViewModeEnum.ListMode
    End Enum

    Public Enum ModelViewModeEnum
        Calendar = ViewModeEnum.ViewMode
        Display = ViewModeEnum.ViewMode
        Read = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum ModifyEnum
        ShowOnScreen = ViewModeEnum.ViewMode
    End Enum

    Public Enum OperationTypeEnum
        LKUse = 0
        SysLKWhenApplication = 1
    End Enum

    Public Enum PageOrientationEnum
        Landscape = 0
        Portrait = 1
    End Enum

    Public Enum PageViewMode
        FlatData = ViewModeEnum.ViewMode
        ViewExisting = ViewModeEnum.ViewMode
        List = ViewModeEnum.ListMode
    End Enum

    Public Enum PanelItemEnabledEnum
        EnabledAlways = 0
        EnabledAnytime = 1
        EnabledOnStartup = 2
        EnableOnRemoval = 3
        EnableOnResize = 4
        HasFocus = 5
        NoEnable = 6
    End Enum

    Public Enum PanelViewMode
        SearchView = ViewModeEnum.SearchMode
    End Enum

    Public Enum PropertyEditorMode
        Detail = ViewModeEnum.ViewMode
    End Enum

    Public Enum PropertyViewModeEnum
        Table = ViewModeEnum.ViewMode
    End Enum

    Public Enum PublishCalendarContactCategoryEnum
        Centres = 0
        Pupils = 1
        Schools = 2
        Teachers = 3
    End Enum

    Public Enum PupilTuitionApplicantStatusEnum
        ActionRequired = 0
        CancelledApplication = 1
        Evaluating = 2
        ModificationRequested = 3
        OfferDeclined = 4
        OfferPlaced = 5
        Progressing = 6
        QueuedToSchedule = 7
        RequestedCancellation = 8
        ValidationRequired = 9
        WaitingList = 10
    End Enum

    Public Enum RecordCardModeEnum
        NewRecord = ViewModeEnum.AddMode
        View = ViewModeEnum.ViewMode
        Create = ViewModeEnum.AddMode
        [Edit] = ViewModeEnum.EditMode
        Viewing = ViewModeEnum.ViewMode
    End Enum

    Public Enum RecordCardModeType
        Edit = ViewModeEnum.EditMode
        Preview = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum RecordCardView
        AllData = ViewModeEnum.ViewMode
    End Enum

    Public Enum RecordEditModeEnum
        Create = ViewModeEnum.AddMode
    End Enum

    Public Enum ResourceAvailableEnum
        Available = 0
        Disposed = 1
        InRepair = 2
    End Enum

    Public Enum ScreenMode
        FindMode = ViewModeEnum.SearchMode
        Detail = ViewModeEnum.ViewMode
    End Enum

    Public Enum ScreenModeEnum
        AND_View = ViewModeEnum.ViewMode
    End Enum

    Public Enum ScreenType
        AddWindow = ViewModeEnum.AddMode
    End Enum

    Public Enum SeriesType
        ColumnSeries = 0
        StackedColumn100 = 1
    End Enum

    Public Enum ServiceTypeEnum
        Audition = 0
        CentreTuition = 1
        EventDetails = 2
        Examinations = 3
        GroupMembership = 4
        IndirectTuition = 5
        Resources = 6
        SchoolTuition = 7
        Study = 8
        ' The withdrawal notices' spellings; direct (one-to-one and small group) tuition is the centre's own.
        ExamSession = Examinations
        Group = GroupMembership
        [Event] = EventDetails
        DirectTuition = CentreTuition
    End Enum

    Public Enum ServiceTypeTypeEnum
        Hire = 0
    End Enum

    Public Enum StandardColoursEnum
        Alert2 = 0
        Amber = 1
        ArchiveIconColour = 2
        BackgroundContrast1 = 3
        BackgroundContrast2 = 4
        BackgroundContrast3 = 5
        BackgroundContrast4 = 6
        BackgroundContrast5 = 7
        BackgroundContrast6 = 8
        BackgroundSTD = 9
        Black_128 = 10
        Blue = 11
        BlueGreen1 = 12
        BlueHighlight = 13
        BlueNormal = 14
        Cyan = 15
        Danger = 16
        DangerColour = 17
        DarkGreen = 18
        DarkGrey = 19
        DarkRed = 20
        DarkYellow = 21
        [Default] = 22
        [Error] = 23
        ForegroundArchive = 24
        ForegroundArchivePale = 25
        ForegroundContrast1 = 26
        ForegroundContrast2 = 27
        ForegroundContrast3 = 28
        ForegroundContrast4 = 29
        ForegroundContrast5 = 30
        ForegroundContrast6 = 31
        ForegroundDisabled = 32
        ForegroundExtreme = 33
        ForegroundPale = 34
        ForegroundSTD = 35
        Gray = 36
        Green = 37
        Green_Dark = 38
        Grey = 39
        Info = 40
        MainBackground = 41
        MutedColour = 42
        Orange = 43
        Primary = 44
        Purple = 45
        Red = 46
        Red_128 = 47
        Red_Dark = 48
        RedHighlight = 49
        RedNormal = 50
        Secondary = 51
        Success = 52
        Success2 = 53
        SuccessColour = 54
        Transparent = 55
        Warning = 56
        WarningColour = 57
        WrongColour = 58
        Yellow = 59
        Yellow_Dark = 60
        ' The resource assignment icon's names.
        None = Transparent
        Teal = BlueGreen1
    End Enum

    Public Enum StatusType
        ERR = 0
    End Enum

    Public Enum SystemModules
        Assessment = 0
        Audition = 1
        EventManagement = 2
        Group = 3
        StudyCheck = 4
        Tuition = 5
    End Enum

    Public Enum SystemViewModeEnum
        Library = ViewModeEnum.ViewMode
    End Enum

    Public Enum TableViewMode
        Add = ViewModeEnum.AddMode
        Edit = ViewModeEnum.EditMode
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum TModeEnum
        xView = ViewModeEnum.ViewMode
    End Enum

    Public Enum ToolBarToolEnum
        Authorise = 0
        [Exit] = 1
        Reject = 2
    End Enum

    Public Enum TortenixToolMode
        NewRecord = ViewModeEnum.AddMode
    End Enum

    Public Enum TortenixViewModeEnum
        View = ViewModeEnum.ViewMode
        Insert = ViewModeEnum.AddMode
        Edit = ViewModeEnum.EditMode
    End Enum

    ''' <summary>The debtor ledger's TransType codes of each row type (DebtorsManager.TransTypeAbbrv's).</summary>
    Public Enum TransactionTypesEnum
        Invoice = 110
        InvoiceLine = 115
        Journal = 810
        Receipt = 520
        Refund = 560
    End Enum

    Public Enum ViewActionsEnum
        None = ViewModeEnum.ViewMode
    End Enum

    Public Enum ViewEditMode
        None = ViewModeEnum.ViewMode
    End Enum

    Public Enum ViewEditModeEnum
        View = ViewModeEnum.ViewMode
        Browse = ViewModeEnum.ViewMode
    End Enum

    Public Enum ViewEnum
        Details = ViewModeEnum.ViewMode
        TableView = ViewModeEnum.ListMode
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum ViewMode
        ChildNewRecordView = ViewModeEnum.AddMode
        INSERT = ViewModeEnum.AddMode
        NewRecordView = ViewModeEnum.AddMode
        UI_Add = ViewModeEnum.AddMode
        DataEntry = ViewModeEnum.EditMode
        Edit = ViewModeEnum.EditMode
        Editable = ViewModeEnum.EditMode
        Observe = ViewModeEnum.EditMode
        Grid = ViewModeEnum.ListMode
        LookupCodesItem = ViewModeEnum.LookupMode
        LookupCodesList = ViewModeEnum.LookupMode
        FilterView = ViewModeEnum.SearchMode
        Search = ViewModeEnum.SearchMode
        SearchResult = ViewModeEnum.SearchMode
        Browse = ViewModeEnum.ViewMode
        Details = ViewModeEnum.ViewMode
        Form = ViewModeEnum.ViewMode
        Item = ViewModeEnum.ViewMode
        MVVM_READ = ViewModeEnum.ViewMode
        Normal = ViewModeEnum.ViewMode
        Read_Mode = ViewModeEnum.ViewMode
        ShowValue = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
        Viewing = ViewModeEnum.ViewMode
        Display = ViewModeEnum.ViewMode
        SinglePage = ViewModeEnum.ViewMode
    End Enum

    Public Enum ViewMode_Enum
        Insert = ViewModeEnum.AddMode
        Delete = ViewModeEnum.DeleteMode
        Update = ViewModeEnum.EditMode
        DisplayMode = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
        ENTEDITMODE = ViewModeEnum.EditMode
    End Enum

    Public Enum ViewMode_Use
        Normal_2 = ViewModeEnum.ViewMode
    End Enum

    Public Enum ViewModeCodeEnum
        Insert_EnquiryMode = ViewModeEnum.AddMode
    End Enum

    Public Enum ViewModeEAN
        None = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum ViewModeEnumeration
        Create = ViewModeEnum.AddMode
        CrudView = ViewModeEnum.EditMode
        Edit = ViewModeEnum.EditMode
        List = ViewModeEnum.ListMode
        Send = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
        Editing = ViewModeEnum.EditMode
        record = ViewModeEnum.ViewMode
        Insert = ViewModeEnum.AddMode
        Update = ViewModeEnum.EditMode
    End Enum

    Public Enum ViewModeEnums
        DesignMode = ViewModeEnum.DesignMode
        View = ViewModeEnum.ViewMode
        [Edit] = ViewModeEnum.EditMode
        NotSet = ViewModeEnum.ViewMode
        FullInspect = ViewModeEnum.ViewMode
        FullEdit = ViewModeEnum.EditMode
        Create = ViewModeEnum.AddMode
    End Enum

    Public Enum ViewModelDataChangedEnum
        CheckModelChanged = 0
    End Enum

    Public Enum ViewModelMode
        AddMode = ViewModeEnum.AddMode
        DeleteMode = ViewModeEnum.DeleteMode
        EditMode = ViewModeEnum.EditMode
        UpdateMode = ViewModeEnum.EditMode
        ReadOnlyMode = ViewModeEnum.ViewMode
        Create = ViewModeEnum.AddMode
        Details = ViewModeEnum.ViewMode
        [Edit] = ViewModeEnum.EditMode
        Update = ViewModeEnum.EditMode
        Add = ViewModeEnum.AddMode
        Modify = ViewModeEnum.EditMode
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum ViewModes
        Edit = ViewModeEnum.EditMode
        EditMode = ViewModeEnum.EditMode
        EditView = ViewModeEnum.EditMode
        GridEditor = ViewModeEnum.EditMode
        Browser = ViewModeEnum.ListMode
        ListView = ViewModeEnum.ListMode
        [Default] = ViewModeEnum.ViewMode
        Details = ViewModeEnum.ViewMode
        Normal = ViewModeEnum.ViewMode
        [ReadOnly] = ViewModeEnum.ViewMode
        ShowAll = ViewModeEnum.ViewMode
        System = ViewModeEnum.ViewMode
        Table = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
        View_Mode = ViewModeEnum.ViewMode
        Design = ViewModeEnum.DesignMode
        Browse = ViewModeEnum.ViewMode
        Show = ViewModeEnum.ViewMode
        Item = ViewModeEnum.ViewMode
        List = ViewModeEnum.ListMode
        Full = ViewModeEnum.ViewMode
        Create = ViewModeEnum.AddMode
        Display = ViewModeEnum.ViewMode
        Standard = ViewModeEnum.ViewMode
        Header = ViewModeEnum.ViewMode
        Data = ViewModeEnum.ViewMode
        Update = ViewModeEnum.EditMode
        Detail = ViewModeEnum.ViewMode
        EditInline = ViewModeEnum.EditMode
        EditPopup = ViewModeEnum.EditMode
        BrowseMode = ViewModeEnum.ViewMode
        NewMode = ViewModeEnum.AddMode
        DeleteMode = ViewModeEnum.DeleteMode
        InsertMode = ViewModeEnum.AddMode
        UpdateMode = ViewModeEnum.EditMode
        DefaultView = ViewModeEnum.ViewMode
        ViewMode = ViewModeEnum.ViewMode
        Amendview = ViewModeEnum.EditMode
        Createview = ViewModeEnum.AddMode
        Deleteview = ViewModeEnum.DeleteMode
        Readview = ViewModeEnum.ViewMode
        Dataview = ViewModeEnum.ViewMode
        eView = ViewModeEnum.ViewMode
        SingleRecord = ViewModeEnum.ViewMode
        Card = ViewModeEnum.ViewMode
        Branch = ViewModeEnum.ViewMode
        Editing = ViewModeEnum.EditMode
        LookupView = ViewModeEnum.LookupMode
        Add = ViewModeEnum.AddMode
        [Delete] = ViewModeEnum.DeleteMode
        Clone = ViewModeEnum.AddMode
        SelectorMode = ViewModeEnum.ViewMode
        Basic = ViewModeEnum.ViewMode
        Modify = ViewModeEnum.EditMode
    End Enum

    Public Enum ViewModesEnum
        En_DesignLayout = ViewModeEnum.DesignMode
        En_Edit = ViewModeEnum.EditMode
        En_FilterSearch = ViewModeEnum.SearchMode
        En_View = ViewModeEnum.ViewMode
        Normal = ViewModeEnum.ViewMode
        List = ViewModeEnum.ListMode
    End Enum

    Public Enum ViewModeSpec
        ViewModels_Edit = ViewModeEnum.EditMode
        ViewModels_View = ViewModeEnum.ViewMode
    End Enum

    Public Enum ViewModeType
        Edit = ViewModeEnum.EditMode
        [ReadOnly] = ViewModeEnum.ViewMode
        ReadWrite = ViewModeEnum.ViewMode
        Undefined = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
        Read = ViewModeEnum.ViewMode
        None = ViewModeEnum.ViewMode
    End Enum

    Public Enum ViewScope
        Simple = ViewModeEnum.ViewMode
    End Enum

    Public Enum VMOperationMode
        Edit = ViewModeEnum.EditMode
    End Enum

    Public Enum VMState
        Edit = ViewModeEnum.EditMode
    End Enum

    Public Enum VMViewMode
        [Readonly] = ViewModeEnum.ViewMode
        ViewOnly = ViewModeEnum.ViewMode
    End Enum

    Public Enum VSViewMode
        Append = ViewModeEnum.AddMode
        Edit = ViewModeEnum.EditMode
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum VSViewModeEnum
        Input = ViewModeEnum.EditMode
        Search = ViewModeEnum.SearchMode
        Display = ViewModeEnum.ViewMode
    End Enum

    Public Enum WebFormModeEnum
        Normal = ViewModeEnum.ViewMode
    End Enum

    Public Enum WidgetModeEnum
        ViewOnly = ViewModeEnum.ViewMode
    End Enum

    Public Enum WindowAction
        AddNew = ViewModeEnum.AddMode
        Edit = ViewModeEnum.EditMode
        View = ViewModeEnum.ViewMode
    End Enum

    Public Enum WindowsDisplayMode
        Combined = ViewModeEnum.ViewMode
        SelectView = ViewModeEnum.ViewMode
    End Enum

    Public Enum XeroRelationship
        NotSpecified = 0
    End Enum

    Public Enum XperiosViewMode
        Edit = ViewModeEnum.EditMode
        EditMode = ViewModeEnum.EditMode
        DetailView = ViewModeEnum.ViewMode
        Inquire = ViewModeEnum.ViewMode
        FullDetails = ViewModeEnum.ViewMode
        Creation = ViewModeEnum.AddMode
        Editing = ViewModeEnum.EditMode
    End Enum

    Public Enum XperiosViewModeEnum
        Maintain = ViewModeEnum.EditMode
        Modify = ViewModeEnum.EditMode
        Normal = ViewModeEnum.ViewMode
        [ReadOnly] = ViewModeEnum.ViewMode
        View = ViewModeEnum.ViewMode
        Railview = ViewModeEnum.ViewMode
        BrowsingMode = ViewModeEnum.ViewMode
    End Enum

    Public Enum XperiosViewModes
        Modify = ViewModeEnum.EditMode
        [Default] = ViewModeEnum.ViewMode
    End Enum

End Class
