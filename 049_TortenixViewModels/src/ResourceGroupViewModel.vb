' Drives a record card for one resource group. It wraps a ResourceGroupModel held in ItemModel and
' exposes each field with companion label, visibility and tooltip properties. When no ItemModel is
' loaded, the field getters fall back to a lookup view model. The foreign keys for category, VAT
' code, ledger code and activity rate are resolved against lookup lists that LoadLookups fills
' from four proxies, and the paired *_…LK properties translate between a chosen lookup entry and
' the stored Guid. GetItem loads the lookups, then the record, then the dependent resource-type
' list, and only then clears Modified. Save pushes the model through ResourceGroupProxy between
' user hooks and, on success, mirrors the change into the sync store and any open resource-group
' lookup list before accepting changes.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models


''' <summary>
''' Record card for a single resource group, specialised on ResourceGroupModel. The editable field
''' properties below read ItemModel first and the lookup view model second, and they write only to
''' ItemModel. The read-only linked-table properties read through the selected lookup entry for
''' their key.
''' </summary>
Public Class ResourceGroupViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.ResourceGroupModel)

#Region "Public Properties"

#Region "ResourceGroupModel Properties"
    ''' <summary>
    ''' Primary key of the record. The getter tries three sources in turn: a fixed parsed Guid in
    ''' design mode, ItemModel when one is attached, and then the 'ID' field of the lookup view
    ''' model. If none of these is available, Nothing is returned, and because Guid is a value type
    ''' this becomes the default Guid value rather than a null reference.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroup")>
    Public Property ResourceGroup As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceGroup
            End If

            If Me.LKResourceGroupViewModel IsNot Nothing Then
                Return Me.LKResourceGroupViewModel.GetValue(Of System.Guid)("ID")
            End If

            Return Nothing
        End Get
        Set(value As System.Guid)
            ' The setter requires ItemModel to be attached, because it reads and writes through it
            ' directly. The old value is captured before ChangePropertyValue runs so that
            ' PropertyModified can be handed the value as it was before the edit.
            Dim _OriginalPropertyValue As System.Guid = Me.ItemModel.ResourceGroup

            If ChangePropertyValue(Me.ItemModel.ResourceGroup, value, "ResourceGroup") Then
                RaisePropertyChanged("ResourceGroup")
            End If

            ' PropertyModified is called whether or not ChangePropertyValue reported a change. The
            ' property-changed notification above fires only on a real change.
            PropertyModified("ResourceGroup", _OriginalPropertyValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label from UserGetLabelDsc wins whenever that call returns True and fills
    ''' _lbl. Otherwise EnsembleViewModel.GetTextString is asked for the 'ResourceGroup' key, with a
    ''' default caption as its second argument.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("ResourceGroup", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("ResourceGroup", "Resource Group")
            End If

            Return _lbl
        End Get
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility can force the answer either way. Under Default this key field is
    ''' shown in every view mode. The final Return False is reached only for an enum value that none
    ''' of the three cases list.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The fixed prompt is used when UserDefinedToolTip gives an empty string. In VB the = ""
    ''' comparison is also True for Nothing, so a missing tooltip falls back as well.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim _tt As String = UserDefinedToolTip("ResourceGroup")
            If _tt = "" Then
                _tt = "Enter ResourceGroup"
            End If

            Return _tt
        End Get
    End Property

    ''' <summary>
    ''' Free-text description, with MaxLength 100 in its VSEditor metadata. It follows the same
    ''' three-source getter as ResourceGroup, but reads the lookup field 'ResourceGroupDsc' when
    ''' ItemModel is Nothing.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ResourceGroupDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceGroupDsc
            End If

            If Me.LKResourceGroupViewModel IsNot Nothing Then
                Return Me.LKResourceGroupViewModel.GetValue(Of String)("ResourceGroupDsc")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored completely: there is no change, no notification and no
            ' PropertyModified call. A bound text box can therefore clear the description only to
            ' an empty string, never to Nothing.
            If value IsNot Nothing Then
                Dim _OriginalPropertyValue As String = Me.ItemModel.ResourceGroupDsc

                If ChangePropertyValue(Me.ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") Then
                    RaisePropertyChanged("ResourceGroupDsc")
                End If

                PropertyModified("ResourceGroupDsc", _OriginalPropertyValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get
            Dim _lbl As String = ""
            ' The user label is looked up under the 'ResourceGroupDsc' key, and the default
            ' caption is the same 'Resource Group' text used for the key field.
            If Not UserGetLabelDsc("ResourceGroupDsc", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("ResourceGroupDsc", "Resource Group")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get
            ' This visibility rule differs from the key field's, because here the description's
            ' content matters in Display mode.
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode an empty description hides the field. The = "" test is
                        ' also True for Nothing, so a card with neither a model nor a lookup entry
                        ' hides it too. In edit modes the field always shows, so that it can be
                        ' filled in.
                        If Me.ResourceGroupDsc = "" Then
                            Return False
                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_ToolTip As String
        Get
            Dim _tt As String = UserDefinedToolTip("ResourceGroupDsc")
            If _tt = "" Then
                _tt = "Enter ResourceGroupDsc"
            End If

            Return _tt
        End Get
    End Property

    ''' <summary>
    ''' Foreign key into the resource category lookup. ResourceCategory_ResourceCategoryLK keeps its
    ''' selected entry aligned with this value and writes through this setter. With no ItemModel,
    ''' the getter reads the lookup view model's 'ResourceCategory' field.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceCategory")>
    Public Property ResourceCategory As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceCategory
            End If

            If Me.LKResourceGroupViewModel IsNot Nothing Then
                Return Me.LKResourceGroupViewModel.GetValue(Of System.Guid)("ResourceCategory")
            End If

            Return Nothing
        End Get
        Set(value As System.Guid)
            ' As with the key field, ItemModel must be attached before this setter is used.
            ' SetLookupValues relies on this setter to default a new record's category.
            Dim _OriginalPropertyValue As System.Guid = Me.ItemModel.ResourceCategory

            If ChangePropertyValue(Me.ItemModel.ResourceCategory, value, "ResourceCategory") Then
                RaisePropertyChanged("ResourceCategory")
            End If

            PropertyModified("ResourceCategory", _OriginalPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceCategory_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("ResourceCategory", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("ResourceCategory", "Resource Category")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_Visible As Boolean
        Get
            ' Under Default the category field is visible in every view mode.
            Select Case UserCodeCheckVisibility("ResourceCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_ToolTip As String
        Get
            Dim _tt As String = UserDefinedToolTip("ResourceCategory")
            If _tt = "" Then
                _tt = "Enter ResourceCategory"
            End If

            Return _tt
        End Get
    End Property

    ''' <summary>
    ''' Foreign key into the VAT code lookup. It is defaulted by SetLookupValues and resolved to a
    ''' row by VATCode_VATCodeLK.
    ''' </summary>
    <VSEditor("tblResourceGroup", "VATCode")>
    Public Property VATCode As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.VATCode
            End If

            If Me.LKResourceGroupViewModel IsNot Nothing Then
                Return Me.LKResourceGroupViewModel.GetValue(Of System.Guid)("VATCode")
            End If

            Return Nothing
        End Get
        Set(value As System.Guid)
            ' Tracks the old VAT code so PropertyModified can compare it. ItemModel must be
            ' present.
            Dim _OriginalPropertyValue As System.Guid = Me.ItemModel.VATCode

            If ChangePropertyValue(Me.ItemModel.VATCode, value, "VATCode") Then
                RaisePropertyChanged("VATCode")
            End If

            PropertyModified("VATCode", _OriginalPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("VATCode", _lbl) Then
                ' Both the lookup key and the default caption passed to GetTextString are
                ' 'VATCode'.
                _lbl = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim _tt As String = UserDefinedToolTip("VATCode")
            If _tt = "" Then
                _tt = "Enter VATCode"
            End If

            Return _tt
        End Get
    End Property

    ''' <summary>
    ''' Foreign key into the ledger code lookup. It is defaulted by SetLookupValues and resolved to
    ''' a row by LedgerCode_LedgerCodeLK.
    ''' </summary>
    <VSEditor("tblResourceGroup", "LedgerCode")>
    Public Property LedgerCode As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.LedgerCode
            End If

            If Me.LKResourceGroupViewModel IsNot Nothing Then
                Return Me.LKResourceGroupViewModel.GetValue(Of System.Guid)("LedgerCode")
            End If

            Return Nothing
        End Get
        Set(value As System.Guid)
            ' Captures the previous ledger code for PropertyModified. It needs an attached
            ' ItemModel.
            Dim _OriginalPropertyValue As System.Guid = Me.ItemModel.LedgerCode

            If ChangePropertyValue(Me.ItemModel.LedgerCode, value, "LedgerCode") Then
                RaisePropertyChanged("LedgerCode")
            End If

            PropertyModified("LedgerCode", _OriginalPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("LedgerCode", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property LedgerCode_ToolTip As String
        Get
            Dim _tt As String = UserDefinedToolTip("LedgerCode")
            If _tt = "" Then
                _tt = "Enter LedgerCode"
            End If

            Return _tt
        End Get
    End Property

    ''' <summary>
    ''' Optional foreign key: a nullable Guid in which Nothing means no activity rate is assigned.
    ''' ActivityRate_IsChecked reports and toggles this state. SetLookupValues does not default it,
    ''' unlike the three required keys.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ActivityRate")>
    Public Property ActivityRate As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' Once ItemModel exists, both branches return here: a stored rate passes through
                ' and a missing one yields Nothing. A model without a rate therefore never falls
                ' through to the lookup view model's value.
                If ItemModel.ActivityRate.HasValue Then
                    Return ItemModel.ActivityRate
                Else
                    Return Nothing
                End If
            End If

            If Me.LKResourceGroupViewModel IsNot Nothing Then
                Return Me.LKResourceGroupViewModel.GetValue(Of System.Guid?)("ActivityRate")
            End If

            Return Nothing
        End Get
        Set(value As System.Guid?)
            ' Nothing is a valid value here and clears the assignment. The old nullable value is
            ' kept so PropertyModified can see a change from a rate to none, or from none to a
            ' rate.
            Dim _OriginalPropertyValue As System.Guid? = Me.ItemModel.ActivityRate

            If ChangePropertyValue(Me.ItemModel.ActivityRate, value, "ActivityRate") Then
                RaisePropertyChanged("ActivityRate")
            End If

            PropertyModified("ActivityRate", _OriginalPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("ActivityRate", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
            End If

            Return _lbl
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the optional activity rate. Its getter is simply whether ActivityRate has a
    ''' value, so it has no state of its own.
    ''' </summary>
    Public Property ActivityRate_IsChecked As Boolean
        Get
            Return ActivityRate.HasValue
        End Get
        Set(value As Boolean)
            Dim _OriginalPropertyValue As Boolean = ActivityRate.HasValue
            ' Unchecking clears the rate through the ActivityRate setter, so change tracking and
            ' notification happen there rather than in this property.
            If Not value Then
                ActivityRate = Nothing
            Else
                ' Checking picks a default rate from the non-archived entries, which requires
                ' LoadLookups to have filled ActivityRateLK. If no entry is available, only a
                ' message is shown and ActivityRate stays Nothing. The getter then still returns
                ' False after the notifications below, so the box springs back unchecked.
                If AvailableActivityRateLK.Count = 0 Then
                    DisplayMessage("Select " & Me.ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
                Else
                    ' Assigning the lookup entry routes through ActivityRate_ActivityRateLK's
                    ' setter, which writes the entry's ID into ActivityRate and sets Modified.
                    ' Example: with available rates R1 and R2 in that order, checking the box
                    ' selects R1. The selector's own notification is raised so a bound picker
                    ' shows it.
                    ActivityRate_ActivityRateLK = AvailableActivityRateLK(0)
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
            End If

            ' Both the checkbox and ActivityRate_Visible are re-raised because visibility in
            ' Display mode depends on whether a rate is set. PropertyModified receives the old
            ' HasValue state.
            RaisePropertyChanged("ActivityRate_IsChecked")
            RaisePropertyChanged("ActivityRate_Visible")
            PropertyModified("ActivityRate_IsChecked", _OriginalPropertyValue, True)
        End Set
    End Property


    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get

            ' Visibility rule for the optional rate. Empty values are hidden only when viewing.
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode a record with no activity rate hides the field. In edit
                        ' modes it always shows, so the user can assign a rate.
                        If Not ActivityRate.HasValue Then
                            Return False
                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim _tt As String = UserDefinedToolTip("ActivityRate")
            If _tt = "" Then
                _tt = "Enter ActivityRate"
            End If

            Return _tt
        End Get
    End Property

    ''' <summary>
    ''' Optional link to an additional information form, stored as a nullable Guid. It follows the
    ''' same ItemModel-first and lookup-second getter as ActivityRate, with Nothing meaning no form.
    ''' </summary>
    <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public Property AdditionalInformationForm As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' With ItemModel present, a missing form returns Nothing here, and the lookup view
                ' model is not consulted.
                If ItemModel.AdditionalInformationForm.HasValue Then
                    Return ItemModel.AdditionalInformationForm
                Else
                    Return Nothing
                End If
            End If

            If Me.LKResourceGroupViewModel IsNot Nothing Then
                Return Me.LKResourceGroupViewModel.GetValue(Of System.Guid?)("AdditionalInformationForm")
            End If

            Return Nothing
        End Get
        Set(value As System.Guid?)
            ' Nothing is accepted and clears the link. The old nullable value feeds
            ' PropertyModified.
            Dim _OriginalPropertyValue As System.Guid? = Me.ItemModel.AdditionalInformationForm

            If ChangePropertyValue(Me.ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                RaisePropertyChanged("AdditionalInformationForm")
            End If

            PropertyModified("AdditionalInformationForm", _OriginalPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If

            Return _lbl
        End Get
    End Property

    Public Property AdditionalInformationForm_IsChecked As Boolean
        Get
            ' Reports whether a form is assigned. The checkbox itself stores nothing.
            Return AdditionalInformationForm.HasValue
        End Get
        Set(value As Boolean)
            Dim _OriginalPropertyValue As Boolean = AdditionalInformationForm.HasValue
            If Not value Then
                AdditionalInformationForm = Nothing
            Else
                AdditionalInformationForm = Nothing
            End If
            ' The checkbox and the visibility flag are both re-raised so bindings re-read
            ' HasValue. PropertyModified receives the state from before the setter ran.
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")
            PropertyModified("AdditionalInformationForm_IsChecked", _OriginalPropertyValue, True)
        End Set
    End Property


    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' When viewing, a record without a form hides the field. Edit modes keep
                        ' it visible.
                        If Not AdditionalInformationForm.HasValue Then
                            Return False
                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            Dim _tt As String = UserDefinedToolTip("AdditionalInformationForm")
            If _tt = "" Then
                _tt = "Enter AdditionalInformationForm"
            End If

            Return _tt
        End Get
    End Property

    ''' <summary>
    ''' Abbreviation chain: a non-empty GetAbbrv result wins. Otherwise an attached lookup view
    ''' model supplies its own AbbrvDsc. Failing both, CoreFunctions.GetAbbreviation is applied to
    ''' DisplayName. Design mode returns the fixed 'AB' without consulting any of these.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            End If

            Dim ab As String = GetAbbrv()
            If ab = "" Then
                If LKViewModel Is Nothing Then
                    ab = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    ab = LKViewModel.AbbrvDsc
                End If
            End If

            Return ab
        End Get
    End Property

    ''' <summary>
    ''' Display name chain: a non-empty GetDisplayName result wins. Without a lookup view model the
    ''' description is used, and an empty description on a newly added model becomes 'Adding New
    ''' Record'. With a lookup view model its DisplayName is used instead. Example: with no lookup
    ''' entry, an added model and ResourceGroupDsc Nothing, the result is 'Adding New Record'. The
    ''' same model with description 'Drums' gives 'Drums'.
    ''' </summary>
    Public ReadOnly Property DisplayName() As String
        Get
            Dim dn As String = GetDisplayName()

            If dn = "" Then
                If LKViewModel Is Nothing Then
                    ' The IIf call turns a Nothing description into "" so the emptiness test below
                    ' works the same for both.
                    dn = CoreFunctions.IIf(Of String)(ResourceGroupDsc Is Nothing, "", ResourceGroupDsc)
                    If dn = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        dn = "Adding New Record"
                    End If
                Else
                    dn = LKViewModel.DisplayName
                End If
            End If

            Return dn
        End Get
    End Property

    ''' <summary>
    ''' Child collection of resource types. It is created in DefineDependantViewModels and filled
    ''' from ItemModel.ResourceTypeModels by LoadLinkedTables.
    ''' </summary>
    Public Property ResourceTypeViewModelCollection As ResourceTypeViewModelCollection

    Private m_CurrentResourceTypeViewModel As ResourceTypeViewModel
    ''' <summary>
    ''' Currently selected child row. ChangePropertyValue is given an empty property name, and the
    ''' specific notification for this property is raised here only when it reports a change.
    ''' </summary>
    Public Property CurrentResourceTypeViewModel As ResourceTypeViewModel
        Get
            Return m_CurrentResourceTypeViewModel
        End Get
        Set(value As ResourceTypeViewModel)
            If ChangePropertyValue(m_CurrentResourceTypeViewModel, value, "") Then
                RaisePropertyChanged("CurrentResourceTypeViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetFormWidth is evaluated twice, once to test and once to return. Any positive result is
    ''' used, while zero or a negative value gives the 800 default. Example: a hook returning 0
    ''' yields 800, and one returning 1024 yields 1024.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then

                Return UserGetFormWidth()
            End If

            Return 800
        End Get
    End Property

    ''' <summary>
    ''' Same rule as FormWidth, with 440 as the default height when UserGetFormHeight is not
    ''' positive.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then

                Return UserGetFormHeight()
            End If

            Return 440
        End Get
    End Property


#Region "LK Property"
    Private Property vmLK As ObjectModel.ObservableCollection(Of ILKResourceGroupViewModel)

    ''' <summary>
    ''' Typed access to LKViewModel. The field getters use it as their fallback source when
    ''' ItemModel is Nothing, reading values by field name through GetValue.
    ''' </summary>
    Public ReadOnly Property LKResourceGroupViewModel As LKResourceGroupViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property
#End Region

#End Region

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Parameterless constructor, used by ResourceGroupViewModel_DesignMode. It leaves all parent
    ''' references unset.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Wires the card into its hosting record card and container. These parents are later passed on
    ''' to the child resource-type collection.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ViewModel As ICommonViewModel = Nothing)

        MyBase.New()

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Without an explicit view model, the parent record card also serves as ParentViewModel.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub
#End Region

#Region "Dependant Lists"
    ''' <summary>
    ''' Creates the child resource-type collection, with this card as both parent record card and
    ''' parent view model, and hooks changes to its vmList to LinkedTable_CollectionChanged.
    ''' SetLookupValues, ClearDependencyLists, AddResourceType and Save use
    ''' ResourceTypeViewModelCollection directly, so this method must have run before any of them.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()
        ResourceTypeViewModelCollection = New Tortenix.ViewModels.ResourceTypeViewModelCollection(Me, ParentContainerViewModel, Me, True)
        AddHandler ResourceTypeViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged

    End Sub

    ''' <summary>
    ''' Prepares a new record by defaulting its three required keys to the first entry of each full
    ''' lookup list. Archived entries count, because the raw lists are used rather than the
    ''' Available* ones. Each empty list shows its own error and makes the result False, but
    ''' checking continues. Example: with no VAT codes and no ledger codes, the user sees two
    ''' messages and the result is False, while ResourceCategory is still set. The lookup lists must
    ''' already be loaded.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        SetLookupValues = True

        ' The child list is emptied first, so a new record does not inherit resource types from
        ' whatever the card showed before.
        ResourceTypeViewModelCollection.ClearCollection()

        ' First is taken in list order as returned by the server lookup, after going through the
        ' ResourceCategory setter, so ItemModel must already exist.
        If ResourceCategoryLK.Count > 0 Then
            ResourceCategory = ResourceCategoryLK.First.ID
        Else
            DisplayErrorMessage("Add New ResourceGroup", "Cannot create ResourceGroup As no entries In tblResourceCategory list")
            SetLookupValues = False
        End If

        If VATCodeLK.Count > 0 Then
            VATCode = VATCodeLK.First.ID
        Else
            DisplayErrorMessage("Add New ResourceGroup", "Cannot create ResourceGroup As no entries In tblVATCode list")
            SetLookupValues = False
        End If

        If LedgerCodeLK.Count > 0 Then
            LedgerCode = LedgerCodeLK.First.ID
        Else
            DisplayErrorMessage("Add New ResourceGroup", "Cannot create ResourceGroup As no entries In tblLedgerCode list")
            SetLookupValues = False
        End If

    End Function

    ''' <summary>
    ''' Clears only the resource-type children. The lookup lists and ItemModel are left untouched.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
        ResourceTypeViewModelCollection.ClearCollection()

    End Sub

    ''' <summary>
    ''' Must run after ItemModel is assigned, as GetItem does, because it reads
    ''' ItemModel.ResourceTypeModels. It does nothing when DefineDependantViewModels has not yet
    ''' created the collection.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        If ResourceTypeViewModelCollection IsNot Nothing Then
            ResourceTypeViewModelCollection.LoadDependantList(ItemModel.ResourceTypeModels)
        End If
    End Sub

    ''' <summary>
    ''' The model creates the child record first, then the collection wraps it in a view model,
    ''' which is returned. Modified is set so the card counts as dirty even though none of its own
    ''' fields changed.
    ''' </summary>
    Public Function AddResourceType() As ResourceTypeViewModel
        Dim _mItem As ResourceTypeModel = Me.ItemModel.AddResourceType()
        AddResourceType = ResourceTypeViewModelCollection.Add(_mItem)
        Modified = True
    End Function

#End Region

#Region "Common Interfaces"
    ''' <summary>
    ''' Goes through the ResourceGroup setter, so ItemModel must be present and the new ID is
    ''' tracked with PropertyModified like a user edit.
    ''' </summary>
    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        ResourceGroup = ID
    End Sub

#Region "Piped LK Variables"

#Region "ResourceCategory_ResourceCategoryLK"
    ''' <summary>
    ''' Full category list filled by LoadLookups. It is Nothing until then, and an empty list if the
    ''' server call failed. The selector and SetLookupValues use this list, archived entries
    ''' included.
    ''' </summary>
    Public Property ResourceCategoryLK As Collections.Generic.List(Of LKResourceCategoryViewModel)

    ''' <summary>
    ''' Non-archived subset for pickers. A new list is built on every read, so edits to the returned
    ''' list do not affect the source. Nothing is returned while the source is unloaded.
    ''' </summary>
    Public ReadOnly Property AvailableResourceCategoryLK As System.Collections.Generic.List(Of LKResourceCategoryViewModel)
        Get
            If Me.ResourceCategoryLK IsNot Nothing Then
                Return Me.ResourceCategoryLK.Where(Function(x) x.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region
#Region "VATCode_VATCodeLK"
    ''' <summary>
    ''' Full VAT code list from LoadLookups. It is Nothing before loading and empty after a failed
    ''' call.
    ''' </summary>
    Public Property VATCodeLK As Collections.Generic.List(Of LKVATCodeViewModel)

    ''' <summary>
    ''' Non-archived VAT codes, rebuilt on each read, or Nothing while VATCodeLK is unloaded.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK As System.Collections.Generic.List(Of LKVATCodeViewModel)
        Get
            If Me.VATCodeLK IsNot Nothing Then
                Return Me.VATCodeLK.Where(Function(x) x.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region
#Region "LedgerCode_LedgerCodeLK"
    ''' <summary>
    ''' Full ledger code list from LoadLookups. It is Nothing before loading and empty after a
    ''' failed call.
    ''' </summary>
    Public Property LedgerCodeLK As Collections.Generic.List(Of LKLedgerCodeViewModel)

    ''' <summary>
    ''' Non-archived ledger codes, rebuilt on each read, or Nothing while LedgerCodeLK is unloaded.
    ''' </summary>
    Public ReadOnly Property AvailableLedgerCodeLK As System.Collections.Generic.List(Of LKLedgerCodeViewModel)
        Get
            If Me.LedgerCodeLK IsNot Nothing Then
                Return Me.LedgerCodeLK.Where(Function(x) x.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region
#Region "ActivityRate_ActivityRateLK"
    ''' <summary>
    ''' Full activity rate list from LoadLookups. ActivityRate_ActivityRateLK searches it to resolve
    ''' the optional ActivityRate key.
    ''' </summary>
    Public Property ActivityRateLK As Collections.Generic.List(Of LKActivityRateViewModel)

    ''' <summary>
    ''' Non-archived activity rates. ActivityRate_IsChecked takes its default from the first of
    ''' these.
    ''' </summary>
    Public ReadOnly Property AvailableActivityRateLK As System.Collections.Generic.List(Of LKActivityRateViewModel)
        Get
            If Me.ActivityRateLK IsNot Nothing Then
                Return Me.ActivityRateLK.Where(Function(x) x.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "ResourceGroup_ResourceCategoryLK"

    ' The is the L-K object that is linked to the CURRENT OBJECT.
    ' You will be the one who determines which entry in the LKList is selected
    Private m_ResourceCategory_ResourceCategoryLK As LKResourceCategoryViewModel
    ''' <summary>
    ''' Selector that pairs ResourceCategory with its lookup row. The cached entry is reused while
    ''' its ID still equals ResourceCategory. After the key changes, for example when GetItem loads
    ''' another record, the full list is scanned for the first entry with a matching ID. Nothing is
    ''' returned while the lookup list is unloaded.
    ''' </summary>
    Public Property ResourceCategory_ResourceCategoryLK As LKResourceCategoryViewModel
        Get
            If Me.ResourceCategoryLK Is Nothing Then Return Nothing

            If m_ResourceCategory_ResourceCategoryLK Is Nothing OrElse Not m_ResourceCategory_ResourceCategoryLK.ID = Me.ResourceCategory Then
                ' find the requried L-K object in the LKList
                For Each item As LKResourceCategoryViewModel In Me.ResourceCategoryLK
                    If item.ID = Me.ResourceCategory Then
                        m_ResourceCategory_ResourceCategoryLK = item
                        Exit For
                    End If
                Next
            End If

            Return m_ResourceCategory_ResourceCategoryLK
        End Get

        Set(value As LKResourceCategoryViewModel)
            ' Setting Nothing only clears the cache and leaves ResourceCategory as it was. A
            ' different entry writes its ID into ResourceCategory and marks the card modified.
            ' Reselecting the entry that already matches changes nothing.
            m_ResourceCategory_ResourceCategoryLK = value
            If m_ResourceCategory_ResourceCategoryLK Is Nothing Then Exit Property
            If Me.ResourceCategory <> m_ResourceCategory_ResourceCategoryLK.ID Then
                Me.ResourceCategory = m_ResourceCategory_ResourceCategoryLK.ID
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption of the selected category. It is Nothing when no lookup entry matches or the list is
    ''' not loaded, so bindings show a blank.
    ''' </summary>
    Public ReadOnly Property ResourceCategory_DisplayName As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            Dim lkVM As LKResourceCategoryViewModel = ResourceCategory_ResourceCategoryLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.DisplayName
            End If
        End Get
    End Property


#Region "ResourceCategory_ResourceCategoryLK -- Linked Table Properties"

    ' Each property TAKES ITS VALUE FROM THE ACTIVE L-K object
    ' Always use this syntax
    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceCategory_ResourceCategoryDsc As String
        Get
            ' Read-only projection of the selected category row. Every read goes through
            ' ResourceCategory_ResourceCategoryLK, so it follows changes to ResourceCategory
            ' without any caching of its own.
            If Bootstrapper.isDesignMode Then
                Return "(ResourceCategoryDsc Value)"
            End If

            Dim lkVM As LKResourceCategoryViewModel = ResourceCategory_ResourceCategoryLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.ResourceCategoryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_ResourceCategoryDsc_Label As String
        Get
            Dim _lbl As String = ""
            ' User labels are keyed by the prefixed name 'ResourceCategory_ResourceCategoryDsc',
            ' but the GetTextString fallback uses the bare column key 'ResourceCategoryDsc'. The
            ' same split applies to every linked-table label below.
            If Not UserGetLabelDsc("ResourceCategory_ResourceCategoryDsc", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("ResourceCategoryDsc", "Resource Category")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategory_ResourceCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode the description is hidden when it is empty or when no
                        ' category row is selected, because Nothing also compares equal to "".
                        If Me.ResourceCategory_ResourceCategoryDsc = "" Then
                            Return False
                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' One-letter category type code, with MaxLength 1 in its metadata. It is turned into a caption
    ''' by the _Formatted property below, and design mode shows 'C'.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceCategory_ResourceCategoryType As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "C"
            End If

            Dim lkVM As LKResourceCategoryViewModel = ResourceCategory_ResourceCategoryLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.ResourceCategoryType
            End If
        End Get
    End Property

    ''' <summary>
    ''' When UserGetFormattedValue returns True, the text it filled in is used as it is. Otherwise
    ''' the one-letter code is mapped to a caption. Case Nothing matches both Nothing and "",
    ''' because VB string comparison treats them alike, and unknown codes also give "". Example: 'E'
    ''' gives 'Equipment', while 'X' gives an empty string.
    ''' </summary>
    Public ReadOnly Property ResourceCategory_ResourceCategoryType_Formatted As String
        Get
            Dim _text As String = ""
            If UserGetFormattedValue("ResourceCategory_ResourceCategoryType", _text) Then

            Else
                Select Case ResourceCategory_ResourceCategoryType
                    Case Nothing
                        _text = ""
                    Case "C"
                        _text = "Costumes"
                    Case "E"
                        _text = "Equipment"
                    Case "I"
                        _text = "Instruments"
                    Case "S"
                        _text = "Sheet Music"
                    Case Else
                        _text = ""
                End Select
            End If

            Return _text
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_ResourceCategoryType_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("ResourceCategory_ResourceCategoryType", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("ResourceCategoryType", "Resource Category Type")
            End If

            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ResourceCategory_ResourceCategoryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategory_ResourceCategoryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' When viewing, the type is hidden if the selected row has no code or no
                        ' row is selected.
                        If Me.ResourceCategory_ResourceCategoryType = "" Then
                            Return False
                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Archive flag of the selected category. Returning Nothing from a Boolean property yields
    ''' False, so a missing lookup row reads as not archived.
    ''' </summary>
    <VSEditor("tblResourceCategory", "Archive")>
    Public ReadOnly Property ResourceCategory_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Dim lkVM As LKResourceCategoryViewModel = ResourceCategory_ResourceCategoryLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_Archive_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("ResourceCategory_Archive", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_Archive_Visible As Boolean
        Get
            ' Under Default the archive flag shows in every view mode, including when no row is
            ' selected.
            Select Case UserCodeCheckVisibility("ResourceCategory_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region

#Region "VATCode_VATCodeLK"

    ' The is the L-K object that is linked to the CURRENT OBJECT.
    ' You will be the one who determines which entry in the LKList is selected
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel
    ''' <summary>
    ''' Selector for VATCode, with the same caching rule as the category selector. The cached row is
    ''' reused only while its ID equals VATCode, and otherwise the list is scanned for the first
    ''' match.
    ''' </summary>
    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            If Me.VATCodeLK Is Nothing Then Return Nothing

            If m_VATCode_VATCodeLK Is Nothing OrElse Not m_VATCode_VATCodeLK.ID = Me.VATCode Then
                ' find the requried L-K object in the LKList
                For Each item As LKVATCodeViewModel In Me.VATCodeLK
                    If item.ID = Me.VATCode Then
                        m_VATCode_VATCodeLK = item
                        Exit For
                    End If
                Next
            End If

            Return m_VATCode_VATCodeLK
        End Get

        Set(value As LKVATCodeViewModel)
            ' A Nothing value just clears the cache. A row with a different ID updates VATCode and
            ' sets Modified.
            m_VATCode_VATCodeLK = value
            If m_VATCode_VATCodeLK Is Nothing Then Exit Property
            If Me.VATCode <> m_VATCode_VATCodeLK.ID Then
                Me.VATCode = m_VATCode_VATCodeLK.ID
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption of the selected VAT code. It is Nothing when the key matches no loaded row.
    ''' </summary>
    Public ReadOnly Property VATCode_DisplayName As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            Dim lkVM As LKVATCodeViewModel = VATCode_VATCodeLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.DisplayName
            End If
        End Get
    End Property


#Region "VATCode_VATCodeLK -- Linked Table Properties"

    ' Each property TAKES ITS VALUE FROM THE ACTIVE L-K object
    ' Always use this syntax
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            ' Description of the selected VAT code, resolved on every read through
            ' VATCode_VATCodeLK.
            If Bootstrapper.isDesignMode Then
                Return "(VATCodeDsc Value)"
            End If

            Dim lkVM As LKVATCodeViewModel = VATCode_VATCodeLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.VATCodeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("VATCode_VATCodeDsc", _lbl) Then
                ' The fallback caption for the description is 'VATCode', the same as the key
                ' field's.
                _lbl = EnsembleViewModel.GetTextString("VATCodeDsc", "VATCode")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' An empty or missing VAT description hides the field only in Display
                        ' mode.
                        If Me.VATCode_VATCodeDsc = "" Then
                            Return False
                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' VAT rate of the selected code, as a Single. With no matching row, Nothing becomes 0, and
    ''' VATCode_VATRate_Visible then hides it in Display mode. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Single
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim lkVM As LKVATCodeViewModel = VATCode_VATCodeLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.VATRate
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("VATCode_VATRate", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A genuine zero rate is hidden in exactly the same way as a missing row,
                        ' since both read as 0 here.
                        If Me.VATCode_VATRate = 0 Then
                            Return False
                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Archive flag of the selected VAT code. A missing row reads as False, because Nothing
    ''' converts to the Boolean default.
    ''' </summary>
    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Dim lkVM As LKVATCodeViewModel = VATCode_VATCodeLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("VATCode_Archive", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region
#Region "LedgerCode_LedgerCodeLK"

    ' The is the L-K object that is linked to the CURRENT OBJECT.
    ' You will be the one who determines which entry in the LKList is selected
    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
    ''' <summary>
    ''' Selector for LedgerCode. The cache is reused while its ID matches, and otherwise the first
    ''' matching entry in LedgerCodeLK is found.
    ''' </summary>
    Public Property LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
        Get
            If Me.LedgerCodeLK Is Nothing Then Return Nothing

            If m_LedgerCode_LedgerCodeLK Is Nothing OrElse Not m_LedgerCode_LedgerCodeLK.ID = Me.LedgerCode Then
                ' find the requried L-K object in the LKList
                For Each item As LKLedgerCodeViewModel In Me.LedgerCodeLK
                    If item.ID = Me.LedgerCode Then
                        m_LedgerCode_LedgerCodeLK = item
                        Exit For
                    End If
                Next
            End If

            Return m_LedgerCode_LedgerCodeLK
        End Get

        Set(value As LKLedgerCodeViewModel)
            ' Nothing clears only the cache. A different row writes its ID into LedgerCode and
            ' marks the card modified.
            m_LedgerCode_LedgerCodeLK = value
            If m_LedgerCode_LedgerCodeLK Is Nothing Then Exit Property
            If Me.LedgerCode <> m_LedgerCode_LedgerCodeLK.ID Then
                Me.LedgerCode = m_LedgerCode_LedgerCodeLK.ID
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption of the selected ledger code, or Nothing without a match.
    ''' </summary>
    Public ReadOnly Property LedgerCode_DisplayName As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            Dim lkVM As LKLedgerCodeViewModel = LedgerCode_LedgerCodeLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.DisplayName
            End If
        End Get
    End Property


#Region "LedgerCode_LedgerCodeLK -- Linked Table Properties"

    ' Each property TAKES ITS VALUE FROM THE ACTIVE L-K object
    ' Always use this syntax
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
        Get
            ' Ledger code description, with MaxLength 50, read through the selector on every
            ' access.
            If Bootstrapper.isDesignMode Then
                Return "(LedgerCodeDsc Value)"
            End If

            Dim lkVM As LKLedgerCodeViewModel = LedgerCode_LedgerCodeLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.LedgerCodeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("LedgerCode_LedgerCodeDsc", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("LedgerCodeDsc", "Ledger Code")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode a blank or missing ledger description is hidden.
                        If Me.LedgerCode_LedgerCodeDsc = "" Then
                            Return False
                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' External reference of the selected ledger code, with MaxLength 50. Like the other
    ''' projections, it is Nothing when no row matches.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LedgerCodeRef Value)"
            End If

            Dim lkVM As LKLedgerCodeViewModel = LedgerCode_LedgerCodeLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.LedgerCodeRef
            End If
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("LedgerCode_LedgerCodeRef", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("LedgerCodeRef", "Ledger Code Ref")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' When viewing, an empty reference is hidden. In edit modes it always
                        ' shows.
                        If Me.LedgerCode_LedgerCodeRef = "" Then
                            Return False
                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Archive flag of the selected ledger code. A missing row reads as False.
    ''' </summary>
    <VSEditor("tblLedgerCode", "Archive")>
    Public ReadOnly Property LedgerCode_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Dim lkVM As LKLedgerCodeViewModel = LedgerCode_LedgerCodeLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("LedgerCode_Archive", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region
#Region "ActivityRate_ActivityRateLK"

    ' The is the L-K object that is linked to the CURRENT OBJECT.
    ' You will be the one who determines which entry in the LKList is selected
    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
    ''' <summary>
    ''' Unlike the other selectors, this one first requires ActivityRate to have a value. With no
    ''' rate assigned it returns Nothing without consulting the cache, even if a previously selected
    ''' entry is still cached.
    ''' </summary>
    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            If Me.ActivityRate IsNot Nothing Then
                If Me.ActivityRateLK Is Nothing Then Return Nothing

                ' The <> comparison here is safe from nulls because the outer check has already
                ' established that ActivityRate has a value.
                If m_ActivityRate_ActivityRateLK Is Nothing OrElse
                        m_ActivityRate_ActivityRateLK.ID <> Me.ActivityRate Then
                    ' find the requried L-K object in the LKList
                    For Each item As LKActivityRateViewModel In Me.ActivityRateLK
                        If item.ID = Me.ActivityRate Then
                            m_ActivityRate_ActivityRateLK = item
                            Exit For
                        End If
                    Next
                End If

                Return m_ActivityRate_ActivityRateLK
            End If

            Return Nothing
        End Get

        Set(value As LKActivityRateViewModel)
            m_ActivityRate_ActivityRateLK = value
            ' Comparing a nullable Guid with <> gives Nothing when ActivityRate is unset, so the
            ' HasValue test is needed to treat that case as a change. Example: ActivityRate
            ' Nothing and entry ID X make the first test Nothing and the second True, so OrElse
            ' yields True and X is written. If ActivityRate is already X, both tests are False and
            ' nothing is written.
            If m_ActivityRate_ActivityRateLK IsNot Nothing AndAlso (Me.ActivityRate <> m_ActivityRate_ActivityRateLK.ID OrElse Not Me.ActivityRate.HasValue) Then
                Me.ActivityRate = m_ActivityRate_ActivityRateLK.ID
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption of the selected activity rate. It is Nothing when no rate is assigned or none
    ''' matches.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DisplayName As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            Dim lkVM As LKActivityRateViewModel = ActivityRate_ActivityRateLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.DisplayName
            End If
        End Get
    End Property


#Region "ActivityRate_ActivityRateLK -- Linked Table Properties"

    ' Each property TAKES ITS VALUE FROM THE ACTIVE L-K object
    ' Always use this syntax
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=50)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            ' Description of the selected activity rate. It is Nothing whenever ActivityRate is
            ' unset, because the selector returns Nothing then.
            If Bootstrapper.isDesignMode Then
                Return "(ActivityRateDsc Value)"
            End If

            Dim lkVM As LKActivityRateViewModel = ActivityRate_ActivityRateLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.ActivityRateDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateDsc", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("ActivityRateDsc", "Activity Rate")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode the description is hidden when empty or when no rate is
                        ' assigned.
                        If Me.ActivityRate_ActivityRateDsc = "" Then
                            Return False
                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType As String
        Get
            ' One-letter activity rate type, mapped to a caption by the _Formatted property.
            ' Design mode returns 'C'.
            If Bootstrapper.isDesignMode Then
                Return "C"
            End If

            Dim lkVM As LKActivityRateViewModel = ActivityRate_ActivityRateLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.ActivityRateType
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
        Get
            Dim _text As String = ""
            ' A user formatter that returns True supplies the text directly. Otherwise the letter
            ' is mapped, with Nothing, "" and unknown letters all giving "". Example: 'H' gives
            ' 'Instrument Hire', while no rate selected gives an empty string.
            If UserGetFormattedValue("ActivityRate_ActivityRateType", _text) Then

            Else
                Select Case ActivityRate_ActivityRateType
                    Case Nothing
                        _text = ""
                    Case "C"
                        _text = "School Charge for Time"
                    Case "D"
                        _text = "Charge to Payer"
                    Case "G"
                        _text = "Group Membership"
                    Case "H"
                        _text = "Instrument Hire"
                    Case "P"
                        _text = "Schoole Charge per Pupil"
                    Case Else
                        _text = ""
                End Select
            End If

            Return _text
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateType", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("ActivityRateType", "Activity Rate Type")
            End If

            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Hidden in Display mode when the type code is empty or no rate is
                        ' selected.
                        If Me.ActivityRate_ActivityRateType = "" Then
                            Return False
                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
        Get
            ' One-letter charge basis of the selected rate. Design mode shows 'H'.
            If Bootstrapper.isDesignMode Then
                Return "H"
            End If

            Dim lkVM As LKActivityRateViewModel = ActivityRate_ActivityRateLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.ActivityRateChargeBasis
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            Dim _text As String = ""
            ' The same pattern as the type mapping: the user formatter wins, and otherwise the
            ' letter is translated. Example: 'S' gives 'Session Rate', and an unlisted letter
            ' gives "".
            If UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", _text) Then

            Else
                Select Case ActivityRate_ActivityRateChargeBasis
                    Case Nothing
                        _text = ""
                    Case "H"
                        _text = "Hourly Rate"
                    Case "P"
                        _text = "ProvisionRate"
                    Case "S"
                        _text = "Session Rate"
                    Case Else
                        _text = ""
                End Select
            End If

            Return _text
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If

            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' When viewing, a missing charge basis hides the field.
                        If Me.ActivityRate_ActivityRateChargeBasis = "" Then
                            Return False
                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "Archive")>
    Public ReadOnly Property ActivityRate_Archive As Boolean
        Get
            ' Archive flag of the selected rate. With no rate assigned, Nothing converts to False.
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Dim lkVM As LKActivityRateViewModel = ActivityRate_ActivityRateLK
            If lkVM Is Nothing Then
                Return Nothing
            Else
                Return lkVM.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc("ActivityRate_Archive", _lbl) Then
                _lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#End Region

#Region "Creating DesignMode Model"
    ''' <summary>
    ''' Builds a detached instance for designers. It pairs an empty ResourceGroupModel as ItemModel
    ''' with a lookup view model over an empty LKResourceGroupModel, and makes no server calls. The
    ''' field getters still return their fixed design values whenever Bootstrapper.isDesignMode is
    ''' set.
    ''' </summary>
    Public Shared ReadOnly Property ResourceGroupViewModel_DesignMode As ResourceGroupViewModel
        Get
            Dim _mResourceGroupViewModel As New ResourceGroupViewModel
            Dim _mResourceGroupModel As New ResourceGroupModel
            _mResourceGroupViewModel.ItemModel = _mResourceGroupModel

            Dim _mLKResourceGroupModel As New LKResourceGroupModel
            Dim _mLKResourceGroupViewModel As New LKResourceGroupViewModel()
            _mLKResourceGroupViewModel.LKResourceGroupModel = _mLKResourceGroupModel
            _mResourceGroupViewModel.LKViewModel = _mLKResourceGroupViewModel

            Return _mResourceGroupViewModel
        End Get
    End Property

#End Region

#Region "GetLookups"

    ''' <summary>
    ''' Fills the four lookup lists one after another from their proxies. Each list is built by
    ''' wrapping every returned lookup model in its view model. A failed reply leaves an empty list
    ''' instead of Nothing, so the Count checks in SetLookupValues and ActivityRate_IsChecked see
    ''' zero rather than a null list.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' LookupsLoaded is set before the first Await, so a second call made while loading returns
        ' True at once, possibly before the lists exist. Nothing here resets the flag, so later
        ' calls keep the lists from the first load.
        If Me.LookupsLoaded Then Return True
        Me.LookupsLoaded = True

        Dim _LookupProxy = New ResourceCategoryProxy
        ' ConfigureAwait(False) does not force the continuation back onto the calling context, so
        ' the assignments and notifications that follow may run on a thread-pool thread.
        Dim serverReply = Await _LookupProxy.ResourceCategoryLookupAsync("", False).ConfigureAwait(False)

        Dim lst As New Generic.List(Of LKResourceCategoryViewModel)
        If serverReply.Success Then
            For Each item As LKResourceCategoryModel In serverReply.ModelList
                Dim viewmodel As New LKResourceCategoryViewModel
                viewmodel.LKResourceCategoryModel = item
                lst.Add(viewmodel)
            Next
            Me.ResourceCategoryLK = lst
        Else
            Me.ResourceCategoryLK = New Generic.List(Of LKResourceCategoryViewModel)
        End If

        ' The filtered list is announced so bound pickers re-read it, followed by the caption that
        ' depends on the selected entry.
        RaisePropertyChanged("AvailableResourceCategoryLK")

        RaisePropertyChanged("ResourceCategory_DisplayName")
        RaisePropertyChanged("ResourceCategory_DisplayName")

        Dim _VATCodeProxy = New VATCodeProxy
        ' The VAT code list is loaded the same way as categories. A failed call yields an empty
        ' list.
        Dim serverReply_VATCode = Await _VATCodeProxy.VATCodeLookupAsync("", False).ConfigureAwait(False)

        Dim lstVATCode As New Generic.List(Of LKVATCodeViewModel)
        If serverReply_VATCode.Success Then
            For Each item As LKVATCodeModel In serverReply_VATCode.ModelList
                Dim viewmodel As New LKVATCodeViewModel
                viewmodel.LKVATCodeModel = item
                lstVATCode.Add(viewmodel)
            Next
            Me.VATCodeLK = lstVATCode
        Else
            Me.VATCodeLK = New Generic.List(Of LKVATCodeViewModel)
        End If

        RaisePropertyChanged("AvailableVATCodeLK")

        RaisePropertyChanged("VATCode_DisplayName")
        RaisePropertyChanged("VATCode_DisplayName")

        Dim _LedgerCodeProxy = New LedgerCodeProxy
        ' Ledger codes are loaded next, again falling back to an empty list on failure.
        Dim serverReply_LedgerCode = Await _LedgerCodeProxy.LedgerCodeLookupAsync("", False).ConfigureAwait(False)

        Dim lstLedgerCode As New Generic.List(Of LKLedgerCodeViewModel)
        If serverReply_LedgerCode.Success Then
            For Each item As LKLedgerCodeModel In serverReply_LedgerCode.ModelList
                Dim viewmodel As New LKLedgerCodeViewModel
                viewmodel.LKLedgerCodeModel = item
                lstLedgerCode.Add(viewmodel)
            Next
            Me.LedgerCodeLK = lstLedgerCode
        Else
            Me.LedgerCodeLK = New Generic.List(Of LKLedgerCodeViewModel)
        End If

        RaisePropertyChanged("AvailableLedgerCodeLK")

        RaisePropertyChanged("LedgerCode_DisplayName")
        RaisePropertyChanged("LedgerCode_DisplayName")

        Dim _ActivityRateProxy = New ActivityRateProxy
        ' Activity rates are loaded last. ActivityRate_IsChecked depends on this list being
        ' non-Nothing.
        Dim serverReply_ActivityRate = Await _ActivityRateProxy.ActivityRateLookupAsync("", False).ConfigureAwait(False)

        Dim lstActivityRate As New Generic.List(Of LKActivityRateViewModel)
        If serverReply_ActivityRate.Success Then
            For Each item As LKActivityRateModel In serverReply_ActivityRate.ModelList
                Dim viewmodel As New LKActivityRateViewModel
                viewmodel.LKActivityRateModel = item
                lstActivityRate.Add(viewmodel)
            Next
            Me.ActivityRateLK = lstActivityRate
        Else
            Me.ActivityRateLK = New Generic.List(Of LKActivityRateViewModel)
        End If

        RaisePropertyChanged("AvailableActivityRateLK")

        RaisePropertyChanged("ActivityRate_DisplayName")
        RaisePropertyChanged("ActivityRate_DisplayName")

        ' Returns True whether or not any proxy call succeeded. Failures show up only as empty
        ' lists.
        Return True
    End Function


#End Region

#Region "GetItem"

    ''' <summary>
    ''' Stores the requested ID and delegates, so the other overload fetches that record and reports
    ''' it in any not-found message.
    ''' </summary>
    Public Overrides Async Function GetItem(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await Me.GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Does nothing and returns an empty reply when UpdateRequired is False. Otherwise the lookups
    ''' load before the record, so the selectors can resolve keys as soon as the bindings refresh.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask
        If (UpdateRequired) Then
            ' LookupsLoaded receives LoadLookups' result, which that method returns as True on
            ' every path.
            Me.LookupsLoaded = Await LoadLookups()
        Else
            Return New ServerReplyContext
        End If
        BeforeGetItem()

        Dim proxy As New ResourceGroupProxy
        ' IncludeDependantsMask is passed through to the proxy and also kept on the card for later
        ' use.
        Dim serverReply As ServerModelReplyContext(Of ResourceGroupModel) = Await proxy.GetResourceGroupAsync(ID, IncludeDependantsMask, False)
        If serverReply.Success Then
            ' A successful call that returns no model is turned into a failure naming the ID, so
            ' callers need only check Success.
            If serverReply.Model Is Nothing Then
                serverReply.ResultInformation = ""
                serverReply.Success = False
                serverReply.ErrorContext = New ErrorContext(String.Format("ResourceGroup with ID {0} not found", Me.ID), "", "")

                Return serverReply.ToServerReplyContext
            End If

            ' The order matters here. ItemModel is assigned first because LoadLinkedTables reads
            ' its ResourceTypeModels; AfterGetItem runs next; then all bindings are refreshed,
            ' since an empty property name means every property under INotifyPropertyChanged.
            ' Modified is cleared last, so the load itself never leaves the card dirty.
            ItemModel = serverReply.Model
            LoadLinkedTables()

            AfterGetItem()
            RaisePropertyChanged("")
            Modified = False
        End If

        ' A failed reply is passed through as it is, and ItemModel keeps whatever it held before.
        Return serverReply.ToServerReplyContext
    End Function

#End Region

#Region "GetLookupItem"
    ''' <summary>
    ''' Fetches only the lookup form of the record, and only when no lookup view model is attached
    ''' yet. The Using block disposes the proxy on every path. On success the new lookup view model
    ''' becomes the field getters' source while ItemModel is Nothing, and the lookup lists are
    ''' loaded.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        If LKViewModel Is Nothing Then
            Using proxy As New ResourceGroupProxy
                Dim serverReply As ServerLKModelReplyContext(Of LKResourceGroupModel) = Await proxy.ResourceGroupLookupItemAsync(Me.ID, False)
                If serverReply.Success Then
                    LKViewModel = New LKResourceGroupViewModel With {.LKResourceGroupModel = serverReply.Model}
                    Await LoadLookups()
                End If

                Return serverReply
            End Using
        End If

        ' When a lookup view model already exists, an empty reply is returned and no call is made.
        Return New ServerReplyContext
    End Function
#End Region

#Region "Save"

    ''' <summary>
    ''' Saves in stages. OKToSave gates everything, BeforeUpdateUserCode can veto, the proxy update
    ''' runs only for pending changes, and AfterUpdateUserCode can still stop the follow-up sync and
    ''' list refresh. The returned result comes from the last stage that ran.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' When OKToSave fails, its result is returned at once, without starting a screen update.
        Dim result As ServerReplyContext = Me.OKToSave
        If (result.Success) Then

            StartScreenUpdate("Updating " & DisplayName, 0)

            result = Await Me.BeforeUpdateUserCode()
            If (result.Success) Then

                Dim proxy As New ResourceGroupProxy
                ' Only a model with a pending add, modify or delete goes to the server. Otherwise
                ' result stays as the BeforeUpdateUserCode success, and no sync happens.
                If (Me.ItemModel.IsAddedOrModifiedOrDeleted) Then

                    ' One update stage is registered before the call, and progress advances after
                    ' it whatever the outcome.
                    Me.UpdateStages += 1

                    result = Await proxy.UpdateResourceGroupAsync(Me.ItemModel, False)
                    Me.UpdateProgress += 1

                    If (result.Success) Then

                        Dim _CV As LKResourceGroupViewModelCollection = Nothing
                        ' The open console list is used only when it holds resource groups.
                        ' Otherwise _CV stays Nothing, and the list refresh and child sync below
                        ' are skipped, although this record is still synced.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKResourceGroupViewModelCollection Then
                            _CV = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        End If

                        result = Await Me.AfterUpdateUserCode()
                        If (result.Success) Then

                            ' The card is marked clean only after both the server update and
                            ' AfterUpdateUserCode have succeeded.
                            Modified = False

                            Await UpdateLKData(proxy, _CV)

                            If _CV IsNot Nothing Then

                                _CV.RefreshLookupList()

                                Dim childProxy As New ResourceTypeProxy

                                ' Children without an ItemModel are skipped. Each remaining child
                                ' syncs through one shared ResourceTypeProxy before the dependent
                                ' list refreshes.
                                For Each vm In Me.ResourceTypeViewModelCollection.vmFilteredList
                                    If vm.ItemModel Is Nothing Then Continue For
                                    Await vm.UpdateLKData(childProxy)
                                Next
                                Me.ResourceTypeViewModelCollection.RefreshDependantList()
                            End If

                            ' LKViewModel is re-announced so bindings to the lookup form refresh
                            ' after the save.
                            RaisePropertyChanged("LKViewModel")
                            ' AcceptAllChanges runs after UpdateLKData has already read the
                            ' WasAdded, WasModified and WasDeleted flags.
                            Me.ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
            End If

            ' EndScreenUpdate runs whenever StartScreenUpdate did, regardless of how the later
            ' stages ended.
            Me.EndScreenUpdate()
        End If

        Return result
    End Function

#Region "LK Handling"
    ''' <summary>
    ''' Mirrors a saved record into the sync store and, when a lookup list is given, into that list.
    ''' Added or modified records are written as a sync model, while deleted ones are removed from
    ''' the list and then from the sync store.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal ResourceGroupProxy As Tortenix.DataProxy.ResourceGroupProxy, ByVal LKResourceGroupViewModelCollection As Tortenix.ViewModels.LKResourceGroupViewModelCollection) As Threading.Tasks.Task
        If Me.ItemModel.WasAddedOrModified Then

            ' The sync model copies eight fields through this card's properties, so it reflects
            ' ItemModel as it stood after the save.
            Dim syncModel As New syncResourceGroupModel
                syncModel.ResourceGroup = Me.ResourceGroup
                syncModel.ResourceGroupDsc = Me.ResourceGroupDsc
                syncModel.ResourceCategory = Me.ResourceCategory
                syncModel.VATCode = Me.VATCode
                syncModel.LedgerCode = Me.LedgerCode
                syncModel.ActivityRate = Me.ActivityRate
                syncModel.AdditionalInformationForm = Me.AdditionalInformationForm
                syncModel.Archive = Me.Archive

            Dim resultSync = Await ResourceGroupProxy.UpdateResourceGroupToSyncAsync(True, syncModel, False)

            If LKResourceGroupViewModelCollection IsNot Nothing Then

                ' The lookup form of the saved record is re-read from the server, so the list
                ' entry is built from the server's lookup model rather than from local fields.
                Dim serverReply As ServerLKModelReplyContext(Of LKResourceGroupModel) = Await ResourceGroupProxy.ResourceGroupLookupItemAsync(Me.ResourceGroup, False)

                If serverReply.Success AndAlso serverReply.Model IsNot Nothing Then
                    Dim LKResourceGroupModel As LKResourceGroupModel = serverReply.Model

                    ' A newly added record is appended as a new lookup entry. A modified one
                    ' replaces the model of the first entry with the same ID, and if no entry
                    ' matches, the list is left unchanged.
                    If Me.ItemModel.WasAdded Then
                        If LKResourceGroupViewModelCollection.vmLK IsNot Nothing Then
                            LKResourceGroupViewModelCollection.vmLK.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = LKResourceGroupModel})
                        End If
                    Else
                        Dim ViewModel As LKResourceGroupViewModel
                        ViewModel = LKResourceGroupViewModelCollection.vmLK.Where(Function(lk As LKResourceGroupViewModel) lk.ID = Me.ResourceGroup).FirstOrDefault
                        If ViewModel IsNot Nothing Then
                            ViewModel.LKResourceGroupModel = LKResourceGroupModel
                        End If
                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then
            ' For a deleted record, the matching entry leaves the list before the sync-store
            ' delete is requested.
            Dim _vm As LKResourceGroupViewModel = Nothing
            If LKResourceGroupViewModelCollection IsNot Nothing Then
                _vm = LKResourceGroupViewModelCollection.vmLK.Where(Function(lk As LKResourceGroupViewModel) lk.ID = Me.ResourceGroup).FirstOrDefault
                Dim _LKMod As LKResourceGroupModel = _vm.LKResourceGroupModel
                LKResourceGroupViewModelCollection.vmLK.Remove(_vm)
            End If

            Dim result = Await ResourceGroupProxy.DeleteResourceGroupToSyncAsync(True, Me.ResourceGroup, False)
        End If
    End Function

    ''' <summary>
    ''' The same sync-store update or delete as the two-argument overload, without touching any
    ''' lookup list.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal ResourceGroupProxy As Tortenix.DataProxy.ResourceGroupProxy) As Threading.Tasks.Task
        If Me.ItemModel.WasAddedOrModified Then
                ' The same eight fields are copied as in the overload above, keeping the two sync
                ' paths consistent.
                Dim syncModel As New syncResourceGroupModel
                syncModel.ResourceGroup = Me.ResourceGroup
                syncModel.ResourceGroupDsc = Me.ResourceGroupDsc
                syncModel.ResourceCategory = Me.ResourceCategory
                syncModel.VATCode = Me.VATCode
                syncModel.LedgerCode = Me.LedgerCode
                syncModel.ActivityRate = Me.ActivityRate
                syncModel.AdditionalInformationForm = Me.AdditionalInformationForm
                syncModel.Archive = Me.Archive

            Dim resultSync = Await ResourceGroupProxy.UpdateResourceGroupToSyncAsync(True, syncModel, False)

        ElseIf Me.ItemModel.WasDeleted Then
            Dim result = Await ResourceGroupProxy.DeleteResourceGroupToSyncAsync(True, Me.ResourceGroup, False)
        End If
    End Function

#End Region


#End Region

End Class
