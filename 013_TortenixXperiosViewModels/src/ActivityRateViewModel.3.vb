' Wraps one activity rate record for data binding. Each bound field is read from ItemModel when a
' record is loaded, otherwise from the lookup view model, and a fixed placeholder is returned in
' design mode. Writes go only to ItemModel, through ChangePropertyValue, with PropertyModified
' called afterwards. Labels, tooltips and visibility first ask the user-code hooks and use
' built-in language strings or rules only when those hooks give nothing. The child charge and
' language collections are created by DefineDependantViewModels and are cleared whenever lookups
' are reset. New children are added through the item model and then appear when the collection
' list is refreshed.
Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class ActivityRateViewModel

#Region " Constructors "

    ''' <summary>
    ''' Parameterless constructor that only runs the base constructor, so no root, parent or
    ''' dependant collections are set up here.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Builds a view model inside a hierarchy; ComplexViewModel defaults to True when the caller
    ''' omits it.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)

        ' The root is set first so that it is already available when the dependant collections are
        ' built from it during initialisation.
        SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel

        ' Runs last, so the root, the parent and the complex flag are all in place before
        ' initialisation reads them.
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Creates both child collections with the shared root and this instance as their parent, each
    ''' flagged as complex. Until this has run, the Current…ViewModel properties and the Add…
    ''' methods have no collection to work with.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()

        ActivityRateChargeViewModelCollection = New ActivityRateChargeViewModelCollection(RootViewModel, Me, True)
        ActivityRateLanguageViewModelCollection = New ActivityRateLanguageViewModelCollection(RootViewModel, Me, True)

    End Sub

    ''' <summary>
    ''' Resets both child collections when lookup values are (re)applied; the result is always True
    ''' because nothing here can report failure.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean

        Dim bResult As Boolean = True

        ActivityRateChargeViewModelCollection.ClearCollection(True)
        ActivityRateLanguageViewModelCollection.ClearCollection(True)

        Return bResult

    End Function

    ''' <summary>
    ''' CType throws InvalidCastException if the argument is some other IRecordCardBaseViewModel
    ''' type, while Nothing is stored as Nothing.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)

        Me.ParentExtractViewModel = CType(ParentExtractViewModel, ActivityRateViewModel)

    End Sub

    ''' <summary>
    ''' Uses the same clearing as SetLookupValues, so both paths leave the child collections in the
    ''' same empty state.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

        ActivityRateChargeViewModelCollection.ClearCollection(True)
        ActivityRateLanguageViewModelCollection.ClearCollection(True)

    End Sub

#End Region

#Region " ActivityRateModel Properties "

#Region " Activity Rate - Free Periods " ' VIS:Tortenix.Xperios.Client.ClientCode:SuppressClientCodeBinding(True)

    ''' <summary>
    ''' Turns the one-letter FreePeriods code into display text, e.g. "T" becomes "Term"; unknown
    ''' codes and Nothing both give "".
    ''' </summary>
    Public ReadOnly Property FreePeriods_Formatted As String
        Get
            Dim sValue As String = ""

            ' Check for Formatting from the UserCode
            If UserGetFormattedValue("FreePeriods", sValue) = True Then
                ' Assigning to the property name inside its own getter sets the return value, so
                ' Exit Property hands back the user-code text.
                FreePeriods_Formatted = sValue
                Exit Property
            End If

            ' Apply standard formatting rule for this property

            If FreePeriods Is Nothing Then
                sValue = ""
            Else
                Select Case FreePeriods
                    Case "A"
                        sValue = "Academic Year"
                    Case "N"
                        sValue = "None"
                    Case "T"
                        sValue = "Term"
                    Case "Y"
                        sValue = "Year"
                    Case Else
                        sValue = ""
                End Select
            End If


            Return sValue

        End Get
    End Property

    ''' <summary>
    ''' The stored value is a single character (MaxLength 1) that holds one of the codes mapped in
    ''' FreePeriods_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public Property FreePeriods As String
        Get
            ' Design mode returns "A" so designers show a populated value without a record.
            If Bootstrapper.IsDesignMode = True Then
                Return "A"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.FreePeriods
                Else
                    ' Without a loaded item model the value is read from the lookup row by column
                    ' name; with neither source the result is Nothing.
                    If LKActivityRateViewModel IsNot Nothing Then
                        Return LKActivityRateViewModel.GetValue(Of String)("FreePeriods")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set
            ' Nothing is ignored, so this property cannot be cleared to Nothing through binding,
            ' and nothing is written when no item model is loaded.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The previous value is captured before the change so that PropertyModified
                    ' receives the old value.
                    Dim curVal As String = ItemModel.FreePeriods
                    ' Change notifications, including the one for the formatted text that depends
                    ' on this code, are raised only when ChangePropertyValue reports True.
                    If me.ChangePropertyValue(Of String)(ItemModel.FreePeriods, Value, "FreePeriods") = True Then
                        RaisePropertyChanged("FreePeriods")
                        RaisePropertyChanged("FreePeriods_Formatted")
                    End If
                    ' Called whether or not ChangePropertyValue reported a change.
                    PropertyModified("FreePeriods", curVal, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The user-code label wins when the hook returns True; otherwise the language string keyed
    ''' "FreePeriods" is used, with "Free Periods" as its fallback text.
    ''' </summary>
    Public ReadOnly Property FreePeriods_Label As String
        Get
            Dim sValue As String = ""

            ' Check for Label from the UserCode
            If UserGetLabelDsc("FreePeriods", sValue) = True Then
                Return sValue
            End If

            ' Apply standard Label for this property
            sValue = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")

            Return sValue

        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from user code are final. Without a user-code decision, the field is shown
    ''' except in Add mode with no value, and any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property FreePeriods_Visible As Boolean
        Get

            Dim bResult As Boolean

            Select Case UserCodeCheckVisibility("FreePeriods")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    bResult = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    bResult = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.Add Then
                        ' In VB a Nothing string compares equal to "", so a new record whose
                        ' FreePeriods is Nothing or empty is hidden, while one holding "A" is
                        ' shown.
                        bResult = If(FreePeriods = "", False, True)
                    Else
                        bResult = True
                    End If
                Case Else
                    ' unknown value
                    bResult = False

            End Select

            Return bResult

        End Get
    End Property
    ''' <summary>
    ''' Visibility of the individual Academic Year option, under its own user-code key
    ''' "FreePeriods_AcademicYear". The None, Term and Year options below follow the same rule:
    ''' shown unless user code hides them.
    ''' </summary>
    Public ReadOnly Property FreePeriods_AcademicYear_Visible As Boolean
        Get

            Dim bResult As Boolean

            Select Case UserCodeCheckVisibility("FreePeriods_AcademicYear")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    bResult = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    bResult = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    bResult = True

                Case Else
                    ' unknown value
                    bResult = False

            End Select

            Return bResult

        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for the None choice, keyed "FreePeriods_None" for user code.
    ''' </summary>
    Public ReadOnly Property FreePeriods_None_Visible As Boolean
        Get

            Dim bResult As Boolean

            Select Case UserCodeCheckVisibility("FreePeriods_None")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    bResult = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    bResult = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    bResult = True

                Case Else
                    ' unknown value
                    bResult = False

            End Select

            Return bResult

        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for the Term choice, keyed "FreePeriods_Term" for user code.
    ''' </summary>
    Public ReadOnly Property FreePeriods_Term_Visible As Boolean
        Get

            Dim bResult As Boolean

            Select Case UserCodeCheckVisibility("FreePeriods_Term")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    bResult = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    bResult = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    bResult = True

                Case Else
                    ' unknown value
                    bResult = False

            End Select

            Return bResult

        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for the Year choice, keyed "FreePeriods_Year" for user code.
    ''' </summary>
    Public ReadOnly Property FreePeriods_Year_Visible As Boolean
        Get

            Dim bResult As Boolean

            Select Case UserCodeCheckVisibility("FreePeriods_Year")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    bResult = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    bResult = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    bResult = True

                Case Else
                    ' unknown value
                    bResult = False

            End Select

            Return bResult

        End Get
    End Property

    ''' <summary>
    ''' An empty user tooltip falls through to the language string; because Nothing = "" is True in
    ''' VB, a Nothing from user code falls through as well.
    ''' </summary>
    Public ReadOnly Property FreePeriods_ToolTip As String
        Get
            Dim sValue As String
            ' Check for Label from the UserCode
            sValue = UserDefinedToolTip("FreePeriods")
            If sValue = "" Then
                ' Standard Tooltip
                sValue = XperiosLanguage.GetLanguageString("FreePeriods_ToolTip", "Use to set the first Session, Term or Year to be zero charge")
            End If

            Return sValue

        End Get
    End Property

#End Region ' - 'Activity Rate Free Periods'

#Region " Activity Rate - Offer Delivery " ' VIS:Tortenix.Xperios.Client.ClientCode:SuppressClientCodeBinding(True)

    ''' <summary>
    ''' Boolean fields resolve in the order design mode, item model, lookup, and return False when
    ''' no source exists, so a missing record reads as unticked rather than Nothing.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public Property OfferDelivery As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.OfferDelivery
            End If

            If LKActivityRateViewModel IsNot Nothing Then
                Return LKActivityRateViewModel.GetValue(Of Boolean)("OfferDelivery")
            End If


            Return False

        End Get
        Set(value As Boolean)

            ' Unlike FreePeriods there is no Nothing guard, because a Boolean cannot be Nothing;
            ' writes are still dropped when no item model is loaded.
            If ItemModel IsNot Nothing Then
                Dim curVal As Boolean = ItemModel.OfferDelivery
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.OfferDelivery, value, "OfferDelivery") = True Then
                    RaisePropertyChanged("OfferDelivery")
                End If
                ' Records the change against the value captured before the write, even when
                ' ChangePropertyValue reported no change.
                PropertyModified("OfferDelivery", curVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' User-code label first, then the language string keyed "OfferDelivery" with a built-in
    ''' English fallback.
    ''' </summary>
    Public ReadOnly Property OfferDelivery_Label As String
        Get

            Dim sValue As String = ""

            ' Check for Label from the UserCode
            If UserGetLabelDsc("OfferDelivery", sValue) = True Then
                Return sValue
            End If

            ' Apply standard Label for this property
            sValue = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")

            Return sValue

        End Get
    End Property

    ''' <summary>
    ''' Only a user-code Hide or an unrecognised enum value hides this field; Notspecified shows it
    ''' in every view mode.
    ''' </summary>
    Public ReadOnly Property OfferDelivery_Visible As Boolean
        Get

            Dim bResult As Boolean

            Select Case UserCodeCheckVisibility("OfferDelivery")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    bResult = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    bResult = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.Add Then
                        bResult = True
                    Else
                        bResult = True
                    End If

                Case Else
                    ' unknown value
                    bResult = False

            End Select

            Return bResult

        End Get
    End Property

    ''' <summary>
    ''' Same tooltip resolution as FreePeriods_ToolTip, keyed "OfferDelivery".
    ''' </summary>
    Public ReadOnly Property OfferDelivery_ToolTip As String
        Get

            Dim sValue As String

            ' Check for Label from the UserCode
            sValue = UserDefinedToolTip("OfferDelivery")
            If sValue = "" Then
                ' Standard Tooltip
                sValue = XperiosLanguage.GetLanguageString("OfferDelivery_ToolTip", "Enter Offer Delivery")
            End If

            Return sValue

        End Get
    End Property

#End Region ' - 'Activity Rate Offer Delivery'

#Region " Activity Rate - Offer Installments " ' VIS:Tortenix.Xperios.Client.ClientCode:SuppressClientCodeBinding(True)

    ''' <summary>
    ''' Read and written like OfferDelivery: design mode gives False, then the item model, then the
    ''' lookup column of the same name.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public Property OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.OfferInstallments
            End If

            If LKActivityRateViewModel IsNot Nothing Then
                Return LKActivityRateViewModel.GetValue(Of Boolean)("OfferInstallments")
            End If


            Return False

        End Get
        Set(value As Boolean)

            ' No item model means the assignment is discarded with no notification.
            If ItemModel IsNot Nothing Then
                Dim curVal As Boolean = ItemModel.OfferInstallments
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.OfferInstallments, value, "OfferInstallments") = True Then
                    RaisePropertyChanged("OfferInstallments")
                End If
                PropertyModified("OfferInstallments", curVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' User-code label first, otherwise the language string keyed "OfferInstallments".
    ''' </summary>
    Public ReadOnly Property OfferInstallments_Label As String
        Get

            Dim sValue As String = ""

            ' Check for Label from the UserCode
            If UserGetLabelDsc("OfferInstallments", sValue) = True Then
                Return sValue
            End If

            ' Apply standard Label for this property
            sValue = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")

            Return sValue

        End Get
    End Property

    ''' <summary>
    ''' Shown unless user code returns Hide or an unknown enum value.
    ''' </summary>
    Public ReadOnly Property OfferInstallments_Visible As Boolean
        Get

            Dim bResult As Boolean

            Select Case UserCodeCheckVisibility("OfferInstallments")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    bResult = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    bResult = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.Add Then
                        bResult = True
                    Else
                        bResult = True
                    End If

                Case Else
                    ' unknown value
                    bResult = False

            End Select

            Return bResult

        End Get
    End Property

    ''' <summary>
    ''' User tooltip first, then the language string keyed "OfferInstallments_ToolTip".
    ''' </summary>
    Public ReadOnly Property OfferInstallments_ToolTip As String
        Get

            Dim sValue As String

            ' Check for Label from the UserCode
            sValue = UserDefinedToolTip("OfferInstallments")
            If sValue = "" Then
                ' Standard Tooltip
                sValue = XperiosLanguage.GetLanguageString("OfferInstallments_ToolTip", "Enter Offer Installments")
            End If

            Return sValue

        End Get
    End Property

#End Region ' - 'Activity Rate Offer Installments'

#Region " Activity Rate - Offer Term Break Start " ' VIS:Tortenix.Xperios.Client.ClientCode:SuppressClientCodeBinding(True)

    ''' <summary>
    ''' Boolean field using the same design-mode, item-model and lookup order as the other Offer
    ''' flags.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public Property OfferTermBreakStart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.OfferTermBreakStart
            End If

            If LKActivityRateViewModel IsNot Nothing Then
                Return LKActivityRateViewModel.GetValue(Of Boolean)("OfferTermBreakStart")
            End If


            Return False

        End Get
        Set(value As Boolean)

            ' Old value captured before the change so PropertyModified gets the previous state.
            If ItemModel IsNot Nothing Then
                Dim curVal As Boolean = ItemModel.OfferTermBreakStart
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.OfferTermBreakStart, value, "OfferTermBreakStart") = True Then
                    RaisePropertyChanged("OfferTermBreakStart")
                End If
                PropertyModified("OfferTermBreakStart", curVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' User-code label first, otherwise the language string keyed "OfferTermBreakStart".
    ''' </summary>
    Public ReadOnly Property OfferTermBreakStart_Label As String
        Get

            Dim sValue As String = ""

            ' Check for Label from the UserCode
            If UserGetLabelDsc("OfferTermBreakStart", sValue) = True Then
                Return sValue
            End If

            ' Apply standard Label for this property
            sValue = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")

            Return sValue

        End Get
    End Property

    ''' <summary>
    ''' Shown unless user code returns Hide or an unknown enum value.
    ''' </summary>
    Public ReadOnly Property OfferTermBreakStart_Visible As Boolean
        Get

            Dim bResult As Boolean

            Select Case UserCodeCheckVisibility("OfferTermBreakStart")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    bResult = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    bResult = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.Add Then
                        bResult = True
                    Else
                        bResult = True
                    End If

                Case Else
                    ' unknown value
                    bResult = False

            End Select

            Return bResult

        End Get
    End Property

    ''' <summary>
    ''' User tooltip first, then the language string keyed "OfferTermBreakStart_ToolTip".
    ''' </summary>
    Public ReadOnly Property OfferTermBreakStart_ToolTip As String
        Get

            Dim sValue As String

            ' Check for Label from the UserCode
            sValue = UserDefinedToolTip("OfferTermBreakStart")
            If sValue = "" Then
                ' Standard Tooltip
                sValue = XperiosLanguage.GetLanguageString("OfferTermBreakStart_ToolTip", "Enter Offer Term Break Start")
            End If

            Return sValue

        End Get
    End Property

#End Region ' - 'Activity Rate Offer Term Break Start'

#Region " Activity Rate - Request Deposit " ' VIS:Tortenix.Xperios.Client.ClientCode:SuppressClientCodeBinding(True)

    ''' <summary>
    ''' Boolean field using the same design-mode, item-model and lookup order as the Offer flags.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public Property RequestDeposit As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestDeposit
            End If

            If LKActivityRateViewModel IsNot Nothing Then
                Return LKActivityRateViewModel.GetValue(Of Boolean)("RequestDeposit")
            End If


            Return False

        End Get
        Set(value As Boolean)

            ' Writes apply only to a loaded item model; the lookup row is never written to.
            If ItemModel IsNot Nothing Then
                Dim curVal As Boolean = ItemModel.RequestDeposit
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.RequestDeposit, value, "RequestDeposit") = True Then
                    RaisePropertyChanged("RequestDeposit")
                End If
                PropertyModified("RequestDeposit", curVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' User-code label first, otherwise the language string keyed "RequestDeposit".
    ''' </summary>
    Public ReadOnly Property RequestDeposit_Label As String
        Get

            Dim sValue As String = ""

            ' Check for Label from the UserCode
            If UserGetLabelDsc("RequestDeposit", sValue) = True Then
                Return sValue
            End If

            ' Apply standard Label for this property
            sValue = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")

            Return sValue

        End Get
    End Property

    ''' <summary>
    ''' Shown unless user code returns Hide or an unknown enum value.
    ''' </summary>
    Public ReadOnly Property RequestDeposit_Visible As Boolean
        Get

            Dim bResult As Boolean

            Select Case UserCodeCheckVisibility("RequestDeposit")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    bResult = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    bResult = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.Add Then
                        bResult = True
                    Else
                        bResult = True
                    End If

                Case Else
                    ' unknown value
                    bResult = False

            End Select

            Return bResult

        End Get
    End Property

    ''' <summary>
    ''' User tooltip first, then the language string keyed "RequestDeposit_ToolTip".
    ''' </summary>
    Public ReadOnly Property RequestDeposit_ToolTip As String
        Get

            Dim sValue As String

            ' Check for Label from the UserCode
            sValue = UserDefinedToolTip("RequestDeposit")
            If sValue = "" Then
                ' Standard Tooltip
                sValue = XperiosLanguage.GetLanguageString("RequestDeposit_ToolTip", "Enter Request Deposit")
            End If

            Return sValue

        End Get
    End Property

#End Region ' - 'Activity Rate Request Deposit'

#Region " LookUp ViewModel Properties "

    ''' <summary>
    ''' The abbreviation comes from GetAbbrv, then from the lookup view model, then from an
    ''' abbreviation generated out of DisplayName; design mode returns "AB".
    ''' </summary>
    Public ReadOnly Property AbbrvDsc() As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return "AB"
            End If

            Dim sValue As String = GetAbbrv()

            ' The lookup abbreviation is used only when GetAbbrv gives an empty or Nothing string.
            If sValue = "" Then
                If LKViewModel Is Nothing Then
                    sValue = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    sValue = LKViewModel.AbbrvDsc
                End If
            End If

            Return sValue

        End Get

    End Property

    ''' <summary>
    ''' Resolution order is GetDisplayName, then the lookup view model's name, then ActivityRateDsc.
    ''' A newly added record with no description shows "Adding New Record".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get

            Dim sValue As String = GetDisplayName()

            If sValue = "" Then
                If LKViewModel Is Nothing Then
                    sValue = ActivityRateDsc
                    ' Normalised to "" so the emptiness test below and callers never see Nothing.
                    If sValue Is Nothing Then
                        sValue = ""
                    End If

                    ' Applies only when a record is loaded; an existing record with an empty
                    ' description keeps "" as its display name.
                    If sValue = "" AndAlso ItemModel Is Nothing = False Then

                        If ItemModel.IsAdded Then
                            sValue = "Adding New Record"
                        End If

                    End If
                Else
                    sValue = LKViewModel.DisplayName
                End If
            End If


            Return sValue
        End Get

    End Property


#End Region

#End Region


#Region " Item Models Collection Properties "

    ''' <summary>
    ''' Backing holder for the charge children; it stays Nothing until DefineDependantViewModels
    ''' runs.
    ''' </summary>
    Public Property ActivityRateChargeViewModelCollection() As ActivityRateChargeViewModelCollection
        Get
            Return _ActivityRateChargeViewModelCollection
        End Get
        Set(ByVal value As ActivityRateChargeViewModelCollection)
            _ActivityRateChargeViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Delegates to the collection's current item, so this throws if read before the collection
    ''' exists. The setter raises this property's notification only when ChangePropertyValue reports
    ''' True.
    ''' </summary>
    Public Property CurrentActivityRateChargeViewModel() As ActivityRateChargeViewModel
        Get
            Return ActivityRateChargeViewModelCollection.CurrentListViewModel
        End Get
        Set(ByVal value As ActivityRateChargeViewModel)
            If Me.ChangePropertyValue(Of ActivityRateChargeViewModel)(ActivityRateChargeViewModelCollection.CurrentListViewModel, value, "") = True Then
                RaisePropertyChanged("CurrentActivityRateChargeViewModel")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Backing holder for the language children, created in DefineDependantViewModels.
    ''' </summary>
    Public Property ActivityRateLanguageViewModelCollection() As ActivityRateLanguageViewModelCollection
        Get
            Return _ActivityRateLanguageViewModelCollection
        End Get
        Set(ByVal value As ActivityRateLanguageViewModelCollection)
            _ActivityRateLanguageViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Mirrors CurrentActivityRateChargeViewModel for the language collection and has the same
    ''' requirement that the collection already exists.
    ''' </summary>
    Public Property CurrentActivityRateLanguageViewModel() As ActivityRateLanguageViewModel
        Get
            Return ActivityRateLanguageViewModelCollection.CurrentListViewModel
        End Get
        Set(ByVal value As ActivityRateLanguageViewModel)
            If Me.ChangePropertyValue(Of ActivityRateLanguageViewModel)(ActivityRateLanguageViewModelCollection.CurrentListViewModel, value, "") = True Then
                RaisePropertyChanged("CurrentActivityRateLanguageViewModel")
            End If
        End Set
    End Property


#End Region


#Region " LK ViewModel Properties "

    ''' <summary>
    ''' Typed view of LKViewModel. The CType throws if the lookup is a different type, and Nothing
    ''' passes through, which the field getters above check for.
    ''' </summary>
    Public ReadOnly Property LKActivityRateViewModel As LKActivityRateViewModel
        Get
            Return CType(LKViewModel, LKActivityRateViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Holds the view model passed to SetParentExtractViewModel; it is only read or written through
    ''' this private property.
    ''' </summary>
    Private Property ParentExtractViewModel As ActivityRateViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As ActivityRateViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

#End Region

#Region " Programmatic Methods "

    ''' <summary>
    ''' Asks the record's item model to create a charge and wraps it in a view model owned by the
    ''' charge collection. The record is then flagged as modified and the list is refreshed so the
    ''' new row appears. A record must be loaded, because Me.ItemModel is dereferenced.
    ''' </summary>
    Public Function AddActivityRateCharge() As ActivityRateChargeViewModel

        ' The local named ItemModel hides the class member, which is why the member is reached
        ' explicitly through Me.ItemModel.
        Dim ItemModel As ActivityRateChargeModel = Me.ItemModel.AddActivityRateCharge()
        Dim ChildViewModel As ActivityRateChargeViewModel = New ActivityRateChargeViewModel(ActivityRateChargeViewModelCollection, True, ItemModel, Nothing, False)
        Me.Modified = True

        ' Return the view model for any reqiured access
        ActivityRateChargeViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.AfterCurrent)

        Return ChildViewModel

    End Function

    ''' <summary>
    ''' Same sequence as AddActivityRateCharge, applied to the language item model and the language
    ''' collection.
    ''' </summary>
    Public Function AddActivityRateLanguage() As ActivityRateLanguageViewModel

        Dim ItemModel As ActivityRateLanguageModel = Me.ItemModel.AddActivityRateLanguage()
        Dim ChildViewModel As ActivityRateLanguageViewModel = New ActivityRateLanguageViewModel(ActivityRateLanguageViewModelCollection, True, ItemModel, Nothing, False)
        Me.Modified = True

        ' Return the view model for any reqiured access
        ActivityRateLanguageViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.AfterCurrent)

        Return ChildViewModel

    End Function

    ''' <summary>
    ''' Stores the supplied Guid as this record's ActivityRate key.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)

        ActivityRate = ID

    End Sub

#End Region

#Region " LookUp ViewModel Collections "

    ''' <summary>
    ''' Full academic-year lookup list, assigned from outside; it stays Nothing until set.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Return _AcademicYearLK
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            _AcademicYearLK = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when no list has been assigned, otherwise the list after FilterLookup has
    ''' processed it under the "AcademicYear" key.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If AcademicYearLK Is Nothing = False Then
                Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            End If

            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' Full language lookup list, assigned from outside.
    ''' </summary>
    Public Property LanguageLK As List(Of LKLanguageViewModel)
        Get
            Return _LanguageLK
        End Get
        Set(value As List(Of LKLanguageViewModel))
            _LanguageLK = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing without a source list, otherwise the list after FilterLookup has processed
    ''' it under the "Language" key.
    ''' </summary>
    Public ReadOnly Property AvailableLanguageLK As List(Of LKLanguageViewModel)
        Get
            If LanguageLK Is Nothing = False Then
                Return FilterLookup(Of LKLanguageViewModel)("Language", LanguageLK)
            End If

            Return Nothing

        End Get
    End Property
#End Region

#Region "Other Properties"

    ''' <summary>
    ''' Held only in a field on this view model, not in ItemModel, so changing it raises a
    ''' notification but never calls PropertyModified.
    ''' </summary>
    Public Property OverrideTranslation As Boolean
        Get
            Return m_OverrideTranslation
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_OverrideTranslation, value, "") = True Then
                RaisePropertyChanged("OverrideTranslation")
            End If
        End Set
    End Property

    ''' <summary>
    ''' View-level flag kept in a field; it notifies only on a reported change and is not copied to
    ''' the record.
    ''' </summary>
    Public Property HasSyncRun As Boolean
        Get
            Return m_HasSyncRun
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_HasSyncRun, value, "") = True Then
                RaisePropertyChanged("HasSyncRun")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the other field-backed flags, this sets no record state and only raises a change
    ''' notification.
    ''' </summary>
    Public Property HasActivityRateChanged As Boolean
        Get

            Return m_HasActivityRateChanged

        End Get

        Set(value As Boolean)

            If Me.ChangePropertyValue(Of Boolean)(m_HasActivityRateChanged, value, "") = True Then
                RaisePropertyChanged("HasActivityRateChanged")
            End If

        End Set
    End Property
#End Region

    ''' <summary>
    ''' Visibility switch for the language section, set directly by code rather than worked out from
    ''' user-code rules.
    ''' </summary>
    Public Property ActivityRateLanguage_Visible As Boolean
        Get
            Return m_activityrateLanguageVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_activityrateLanguageVisible, value, "") = True Then
                RaisePropertyChanged("ActivityRateLanguage_Visible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fixed language string with no user-code override, unlike the field labels above.
    ''' </summary>
    Public ReadOnly Property Translations_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("ActivityRateTranslations_Label", "Manage the translations of the Charge name for your additional languages")
        End Get
    End Property

    ''' <summary>
    ''' Fixed language string keyed "OverrideTranslation", with no user-code override.
    ''' </summary>
    Public ReadOnly Property OverrideTranslation_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("OverrideTranslation", "Override Translation")
        End Get
    End Property

    ''' <summary>
    ''' The charge-type rules below are driven by ActivityRateType. For example, "W" shows only
    ''' per-session and per-provision charges, "H" shows only per-term and per-year, and "D" or "S"
    ''' show all five. A Nothing type matches no listed code and falls to Case Else.
    ''' </summary>
    Public ReadOnly Property ChargePerSession_Visible As Boolean
        Get

            Dim bResult As Boolean
            Select Case ActivityRateType
                Case "D", "S", "W"
                    bResult = True
                Case Else
                    bResult = False
            End Select

            Return bResult

        End Get
    End Property

    ''' <summary>
    ''' The only charge rule that defaults to visible: every type except "W" shows the per-term
    ''' charge, including unknown types and Nothing.
    ''' </summary>
    Public ReadOnly Property ChargePerTerm_Visible As Boolean
        Get

            Dim bResult As Boolean
            Select Case ActivityRateType
                Case "W"
                    bResult = False
                Case Else
                    bResult = True
            End Select

            Return bResult

        End Get
    End Property
    ''' <summary>
    ''' Per-year charge shown for "D", "S", "H" and "G", and hidden for "W" and every other type.
    ''' </summary>
    Public ReadOnly Property ChargePerYear_Visible As Boolean
        Get

            Dim bResult As Boolean
            Select Case ActivityRateType
                Case "D", "S", "H", "G"
                    bResult = True
                Case Else
                    bResult = False
            End Select

            Return bResult

        End Get
    End Property
    ''' <summary>
    ''' Per-hour charge shown only for "D" and "S".
    ''' </summary>
    Public ReadOnly Property ChargePerHour_Visible As Boolean
        Get

            Dim bResult As Boolean
            Select Case ActivityRateType
                Case "D", "S"
                    bResult = True
                Case Else
                    bResult = False
            End Select

            Return bResult

        End Get
    End Property
    ''' <summary>
    ''' Uses the same type set as ChargePerSession_Visible: "D", "S" and "W".
    ''' </summary>
    Public ReadOnly Property ChargePerProvision_Visible As Boolean
        Get

            Dim bResult As Boolean
            Select Case ActivityRateType
                Case "D", "S", "W"
                    bResult = True
                Case Else
                    bResult = False
            End Select

            Return bResult

        End Get
    End Property

    ''' <summary>
    ''' The charge tooltips are fixed language strings with no user-code hook, keyed by property
    ''' name with an English fallback.
    ''' </summary>
    Public ReadOnly Property ChargePerSession_ToolTip As String
        Get

            Return XperiosLanguage.GetLanguageString("ChargePerSession_ToolTip", "The fee will be applied to each scheduled session the pupil will attend.")

        End Get
    End Property

    Public ReadOnly Property ChargePerTerm_ToolTip As String
        Get

            Return XperiosLanguage.GetLanguageString("ChargePerTerm_ToolTip", "The fee will be applied for each term the pupil will attend.  If a person starts part way through a term you can apply a discount to reduce the first term cost.")

        End Get
    End Property

    Public ReadOnly Property ChargePerYear_ToolTip As String
        Get

            Return XperiosLanguage.GetLanguageString("ChargePerYear_ToolTip", "The fee will be applied for the whole years tuition.  If the pupil starts part way into the year you can apply a discount to reduce the cost")

        End Get
    End Property
    Public ReadOnly Property ChargePerHour_ToolTip As String
        Get

            Return XperiosLanguage.GetLanguageString("ChargePerHour_ToolTip", "The fee is applied for each scheduled hour within the year")

        End Get
    End Property
    Public ReadOnly Property ChargePerProvision_ToolTip As String
        Get

            Return XperiosLanguage.GetLanguageString("ChargePerProvision_ToolTip", "The charge will be applied for the whole of the provision i.e. the whole period of the tuition")

        End Get
    End Property

End Class
