' Presents one resource group record to the UI, with each database field exposed as a value
' property and matching _Label, _Visible and _ToolTip properties, and with the optional keys also
' offered as _IsChecked switches. Outside design mode, each value getter reads from ItemModel when
' one is loaded and otherwise asks the LKResourceGroupViewModel lookup entry for a named key.
' Setters write only to ItemModel, raise change notifications for the value and for anything
' derived from it, and then call PropertyModified. Labels and tooltips prefer user-defined text
' and fall back to XperiosLanguage strings; visibility follows UserCodeCheckVisibility and, in
' View mode, hides empty optional fields. Child resource types live in
' ResourceTypeViewModelCollection, which DefineDependantViewModels must create before
' CurrentResourceTypeViewModel, ClearDependencyLists or AddResourceType are used.
Imports System.Collections.Generic
Imports System.Linq
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class ResourceGroupViewModel

    ''' <summary>
    ''' Child resource-type view models. DefineDependantViewModels creates this collection, and
    ''' CurrentResourceTypeViewModel, ClearDependencyLists and AddResourceType all dereference it
    ''' without a null check.
    ''' </summary>
    Private _ResourceTypeViewModelCollection As ResourceTypeViewModelCollection
    ''' <summary>
    ''' In this file it is assigned only by SetParentExtractViewModel, which casts the incoming
    ''' record card to this type first.
    ''' </summary>
    Private _ParentExtractViewModel As ResourceGroupViewModel
#Region "Dependancy Lists"
    ''' <summary>
    ''' Full lookup lists for the foreign-key fields. Each Available... property passes its list
    ''' through FilterLookup together with the field name and returns Nothing while the list is
    ''' unset.
    ''' </summary>
    Private _ActivityRateLK As List(Of LKActivityRateViewModel)
    Private _LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Private _TortenixFormLK As List(Of LKTortenixFormViewModel)
    Private _ResourceCategoryLK As List(Of LKResourceCategoryViewModel)
    Private _VATCodeLK As List(Of LKVATCodeViewModel)

#End Region

    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Private m_ResourceCategory_ResourceCategoryLK As LKResourceCategoryViewModel
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel

#Region "Properties"

    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblResourceGroup", "ActivityRate")>
    Public Property ActivityRate As Guid?
        Get
            ' Design mode is tested before anything else, so a designer gets a fixed value without
            ' ItemModel or a lookup entry ever being read.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' An empty nullable in the model is passed on as Nothing, so
                ' ActivityRate_IsChecked and ActivityRate_Visible see HasValue = False.
                If Me.ItemModel.ActivityRate.HasValue Then
                    Return Me.ItemModel.ActivityRate
                Else
                    Return Nothing
                End If
            ElseIf Me.LKResourceGroupViewModel IsNot Nothing Then
                ' This branch runs only when no item model is loaded and reads the lookup entry's
                ' "ActivityRate" key. Whenever both sources exist, ItemModel wins.
                Return Me.LKResourceGroupViewModel.GetValue(Of Guid?)("ActivityRate")
            Else
                ' With neither source the key reads as unset, so the checkbox shows unchecked and
                ' the field is hidden in View mode.
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Without an ItemModel the assignment is dropped silently, even when the getter is
            ' showing a value taken from the lookup entry.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' can report the state before the change.
                Dim OldValue As Guid? = Me.ItemModel.ActivityRate
                ' Notifications go out only when ChangePropertyValue returns True. _Visible is
                ' raised because View-mode visibility depends on HasValue, and _ActivityRateLK is
                ' raised so the selected lookup entry follows the new key.
                If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.ActivityRate, value, "ActivityRate") Then
                    RaisePropertyChanged("ActivityRate")
                    RaisePropertyChanged("ActivityRate_Visible")
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
                ' PropertyModified runs whether or not ChangePropertyValue reported a change,
                ' passing the captured old value.
                Me.PropertyModified(Of Guid?)("ActivityRate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc is asked first. When it returns False, the label comes from
            ' XperiosLanguage, keyed by the field name with an English default. Otherwise LabelDsc
            ' is returned as it stands after the call.
            If Not Me.UserGetLabelDsc("ActivityRate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property ActivityRate_IsChecked As Boolean
        Get
            ' The checkbox is derived purely from the key, so it is checked exactly when
            ' ActivityRate has a value, whichever source supplied it.
            Return Me.ActivityRate.HasValue
        End Get
        Set(value As Boolean)
            ' The old checkbox state is read before any assignment below can change ActivityRate.
            Dim OldValue As Boolean = Me.ActivityRate.HasValue
            If Not value Then
                ' Unchecking clears the key through the ActivityRate setter, which raises its own
                ' notifications and calls PropertyModified as well.
                Me.ActivityRate = Nothing
            ElseIf Me.AvailableActivityRateLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Me.ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
            Else
                ' Checking picks the first entry of the filtered list as the default. For example,
                ' with filtered entries [A, B], the key is set from A through
                ' ActivityRate_ActivityRateLK.
                Me.ActivityRate_ActivityRateLK = Me.AvailableActivityRateLK(0)
                RaisePropertyChanged("ActivityRate_ActivityRateLK")
            End If
            RaisePropertyChanged("ActivityRate_IsChecked")
            RaisePropertyChanged("ActivityRate_Visible")
            ' This is logged as a change of its own, separate from any ActivityRate change made
            ' above, using the HasValue from before the assignment.
            Me.PropertyModified(Of Boolean)("ActivityRate_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            ' Hide and Show returned by user code override everything else, and any value outside
            ' the three handled cases hides the field.
            Select Case Me.UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, View mode hides an empty optional field. For example,
                    ' ViewMode View with ActivityRate Nothing gives False, while any other mode
                    ' gives True even when the field is empty.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Me.ActivityRate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            ' UserDefinedToolTip wins when it returns text. VB's = treats Nothing as equal to "",
            ' so a Nothing result also falls back to the language string keyed
            ' "ActivityRate_ToolTip".
            Dim ToolTip As String = Me.UserDefinedToolTip("ActivityRate")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            End If
            Return ToolTip
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public Property AdditionalInformationForm As Guid?
        Get
            ' This follows the same source order as ActivityRate: design mode, then ItemModel,
            ' then the lookup entry's "AdditionalInformationForm" key.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.AdditionalInformationForm.HasValue Then
                    Return Me.ItemModel.AdditionalInformationForm
                Else
                    Return Nothing
                End If
            ElseIf Me.LKResourceGroupViewModel IsNot Nothing Then
                Return Me.LKResourceGroupViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = Me.ItemModel.AdditionalInformationForm
                ' _Visible and _TortenixFormLK are raised with the value, because View-mode
                ' visibility and the selected form entry both depend on this key.
                If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                    RaisePropertyChanged("AdditionalInformationForm")
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
                ' As with ActivityRate, PropertyModified is called even when ChangePropertyValue
                ' reports no change.
                Me.PropertyModified(Of Guid?)("AdditionalInformationForm", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("AdditionalInformationForm", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' This works the same way as ActivityRate_IsChecked, except that the default entry comes from
    ''' AvailableTortenixFormLK.
    ''' </summary>
    Public Property AdditionalInformationForm_IsChecked As Boolean
        Get
            Return Me.AdditionalInformationForm.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Me.AdditionalInformationForm.HasValue
            If Not value Then
                Me.AdditionalInformationForm = Nothing
            ElseIf Me.AvailableTortenixFormLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Me.AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
            Else
                Me.AdditionalInformationForm_TortenixFormLK = Me.AvailableTortenixFormLK(0)
                RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
            End If
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")
            Me.PropertyModified(Of Boolean)("AdditionalInformationForm_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an unset form key hides the field, and in every other mode it
                    ' stays visible.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Me.AdditionalInformationForm.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("AdditionalInformationForm")
            If ToolTip = "" Then
                ' The fallback tooltip is keyed "AdditionalInformationForm_ToolTip" and is used
                ' whenever the user-defined tooltip is Nothing or empty.
                ToolTip = XperiosLanguage.GetLanguageString("AdditionalInformationForm_ToolTip", "Enter Additional Information Form")
            End If
            Return ToolTip
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblResourceGroup", "LedgerCode")>
    Public Property LedgerCode As Guid
        Get
            ' LedgerCode is a non-nullable key, so there is no HasValue step and the model value
            ' is returned directly.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.LedgerCode
            ElseIf Me.LKResourceGroupViewModel IsNot Nothing Then
                ' The lookup entry is asked for a non-nullable Guid under the key "LedgerCode".
                Return Me.LKResourceGroupViewModel.GetValue(Of Guid)("LedgerCode")
            Else
                ' Assigning Nothing to a Guid return gives the type's default value, not a null.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.LedgerCode
                ' No _Visible notification is raised here, because LedgerCode_Visible never reads
                ' the value.
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.LedgerCode, value, "LedgerCode") Then
                    RaisePropertyChanged("LedgerCode")
                    RaisePropertyChanged("LedgerCode_LedgerCodeLK")
                End If
                ' The change is reported even when ChangePropertyValue returns False, as with the
                ' other fields.
                Me.PropertyModified(Of Guid)("LedgerCode", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("LedgerCode", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A required key stays visible under Notspecified in every view mode, unlike the
                ' optional keys, which View mode hides when empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LedgerCode_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("LedgerCode")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
            End If
            Return ToolTip
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblResourceGroup", "OfferForHire")>
    Public Property OfferForHire As Boolean
        Get
            ' For Boolean fields, design mode and the no-source case both give False, so a missing
            ' record shows as not offered.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.OfferForHire
            ElseIf Me.LKResourceGroupViewModel IsNot Nothing Then
                ' The lookup entry is asked for a Boolean under the key "OfferForHire".
                Return Me.LKResourceGroupViewModel.GetValue(Of Boolean)("OfferForHire")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = Me.ItemModel.OfferForHire
                ' Only the value itself is raised, because no derived property of this class reads
                ' OfferForHire.
                If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.OfferForHire, value, "OfferForHire") Then
                    RaisePropertyChanged("OfferForHire")
                End If
                Me.PropertyModified(Of Boolean)("OfferForHire", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OfferForHire_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("OfferForHire", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OfferForHire", "Offer For Hire")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property OfferForHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OfferForHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Even in View mode this stays visible under Notspecified; a False value is
                    ' still shown.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OfferForHire_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("OfferForHire")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("OfferForHire_ToolTip", "Enter Offer For Hire")
            End If
            Return ToolTip
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblResourceGroup", "OfferForSale")>
    Public Property OfferForSale As Boolean
        Get
            ' OfferForSale follows the same pattern as OfferForHire, including the False
            ' fallbacks.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.OfferForSale
            ElseIf Me.LKResourceGroupViewModel IsNot Nothing Then
                Return Me.LKResourceGroupViewModel.GetValue(Of Boolean)("OfferForSale")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = Me.ItemModel.OfferForSale
                ' Only "OfferForSale" is raised on a real change; PropertyModified follows either
                ' way.
                If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.OfferForSale, value, "OfferForSale") Then
                    RaisePropertyChanged("OfferForSale")
                End If
                Me.PropertyModified(Of Boolean)("OfferForSale", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OfferForSale_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("OfferForSale", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OfferForSale", "Offer For Sale")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property OfferForSale_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OfferForSale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OfferForSale_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("OfferForSale")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("OfferForSale_ToolTip", "Enter Offer For Sale")
            End If
            Return ToolTip
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblResourceGroup", "ResourceCategory")>
    Public Property ResourceCategory As Guid
        Get
            ' ResourceCategory is another required key, resolved in the same order as LedgerCode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ResourceCategory
            ElseIf Me.LKResourceGroupViewModel IsNot Nothing Then
                Return Me.LKResourceGroupViewModel.GetValue(Of Guid)("ResourceCategory")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.ResourceCategory
                ' ResourceCategory_ResourceCategoryLK is raised with the value so the selected
                ' category entry follows the key.
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ResourceCategory, value, "ResourceCategory") Then
                    RaisePropertyChanged("ResourceCategory")
                    RaisePropertyChanged("ResourceCategory_ResourceCategoryLK")
                End If
                Me.PropertyModified(Of Guid)("ResourceCategory", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceCategory_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ResourceCategory", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceCategory", "Resource Category")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Required fields are shown under Notspecified regardless of ViewMode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("ResourceCategory")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ResourceCategory_ToolTip", "Enter Resource Category")
            End If
            Return ToolTip
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblResourceGroup", "ResourceGroup")>
    Public Property ResourceGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' This is the record's own key, which SetRecordID also writes through this setter.
                Return Me.ItemModel.ResourceGroup
            ElseIf Me.LKResourceGroupViewModel IsNot Nothing Then
                ' The lookup entry stores the record's own key under "ID", not "ResourceGroup",
                ' unlike every other field here, which uses its own name.
                Return Me.LKResourceGroupViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.ResourceGroup
                ' No lookup-entry notification is raised, since this key identifies the record
                ' itself rather than a referenced entry.
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ResourceGroup, value, "ResourceGroup") Then
                    RaisePropertyChanged("ResourceGroup")
                End If
                Me.PropertyModified(Of Guid)("ResourceGroup", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ResourceGroup", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("ResourceGroup")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
            End If
            Return ToolTip
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode this returns a fixed descriptive text rather than reading any
                ' record.
                Return "(ResourceGroupDsc Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ResourceGroupDsc
            ElseIf Me.LKResourceGroupViewModel IsNot Nothing Then
                ' The lookup entry's text is returned as the lookup gives it, including Nothing,
                ' which DisplayName later coalesces to "".
                Return Me.LKResourceGroupViewModel.GetValue(Of String)("ResourceGroupDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing assignments are ignored entirely, including PropertyModified, so this setter
            ' cannot set the description to Nothing. An empty string is still accepted and stored.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim OldValue As String = Me.ItemModel.ResourceGroupDsc
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") Then
                    RaisePropertyChanged("ResourceGroupDsc")
                End If
                Me.PropertyModified(Of String)("ResourceGroupDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ResourceGroupDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing with "" matches both Nothing and empty text, so a missing
                        ' description hides the field in View mode.
                        If Me.ResourceGroupDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("ResourceGroupDsc")
            If ToolTip = "" Then
                ' This falls back to the language string keyed "ResourceGroupDsc_ToolTip" whenever
                ' no user-defined tooltip text is returned.
                ToolTip = XperiosLanguage.GetLanguageString("ResourceGroupDsc_ToolTip", "Enter Resource Group")
            End If
            Return ToolTip
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblResourceGroup", "VATCode")>
    Public Property VATCode As Guid
        Get
            ' VATCode is a required key with the same resolution order as LedgerCode and
            ' ResourceCategory.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.VATCode
            ElseIf Me.LKResourceGroupViewModel IsNot Nothing Then
                Return Me.LKResourceGroupViewModel.GetValue(Of Guid)("VATCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.VATCode
                ' VATCode_VATCodeLK is raised alongside the value so the selected VAT entry is
                ' re-read.
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                Me.PropertyModified(Of Guid)("VATCode", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("VATCode", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the field is always shown, because a required key has no
                    ' empty state to hide.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("VATCode")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return ToolTip
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property AbbrvDsc As String
        Get
            ' Design mode returns a fixed two-letter value without calling GetAbbrv.
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                ' The fallback chain is GetAbbrv, then the lookup view model's AbbrvDsc, then an
                ' abbreviation built from DisplayName, which runs its own fallback chain.
                Dim Abbrv As String = Me.GetAbbrv()
                If Abbrv = "" Then
                    If Me.LKViewModel Is Nothing Then
                        ' Only a record with no lookup view model derives its abbreviation from
                        ' DisplayName, so an unsaved new record is abbreviated from "Adding New
                        ' Record" when it has no description.
                        Abbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
                    Else
                        Abbrv = Me.LKViewModel.AbbrvDsc
                    End If
                End If
                Return Abbrv
            End If
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName is consulted first, and its result is used whenever it is non-empty.
            Dim Name As String = Me.GetDisplayName()
            If Name = "" Then
                If Me.LKViewModel Is Nothing Then
                    ' If() coalesces a Nothing description to "", so the following Name = "" test
                    ' and the return value never carry Nothing from this branch.
                    Name = If(Me.ResourceGroupDsc, "")
                    ' For example, a newly added record with no description and no lookup view
                    ' model shows "Adding New Record", while an existing record in the same state
                    ' shows "".
                    If Name = "" AndAlso Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.IsAdded() Then
                        Name = "Adding New Record"
                    End If
                Else
                    ' When a lookup view model exists, its DisplayName is used even if
                    ' ResourceGroupDsc on this object is set.
                    Name = Me.LKViewModel.DisplayName
                End If
            End If
            Return Name
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    Public Property ResourceTypeViewModelCollection As ResourceTypeViewModelCollection
        Get
            Return Me._ResourceTypeViewModelCollection
        End Get
        Set(value As ResourceTypeViewModelCollection)
            ' This is a plain assignment with no change notification; DefineDependantViewModels
            ' uses it to install a new collection.
            Me._ResourceTypeViewModelCollection = value
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    Public Property CurrentResourceTypeViewModel As ResourceTypeViewModel
        Get
            ' This reads straight through to the collection's current item, so it fails with a
            ' NullReferenceException before DefineDependantViewModels has run.
            Return Me.ResourceTypeViewModelCollection.CurrentListViewModel
        End Get
        Set(value As ResourceTypeViewModel)
            ' An empty property name is passed, and only "CurrentResourceTypeViewModel" is raised,
            ' and only when ChangePropertyValue returns True.
            If Me.ChangePropertyValue(Of ResourceTypeViewModel)(Me.ResourceTypeViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentResourceTypeViewModel")
            End If
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property LKResourceGroupViewModel As LKResourceGroupViewModel
        Get
            ' CType of Nothing gives Nothing, which the value getters rely on to skip the lookup
            ' branch. An LKViewModel of any other type throws InvalidCastException.
            Return CType(Me.LKViewModel, LKResourceGroupViewModel)
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    Private Property ParentExtractViewModel As ResourceGroupViewModel
        Get
            Return Me._ParentExtractViewModel
        End Get
        Set(value As ResourceGroupViewModel)
            ' Stored without notification, because this property is private and not bound.
            Me._ParentExtractViewModel = value
        End Set
    End Property

#End Region

    '----------------------------------------------------------------------------------------------------------------
    Public Sub New()
    End Sub

    '----------------------------------------------------------------------------------------------------------------
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        ' The root, the parent and the ComplexViewModel flag are all assigned before
        ' InitialiseViewModel, so anything it runs already sees them.
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub

    '----------------------------------------------------------------------------------------------------------------
    Public Overrides Sub DefineDependantViewModels()
        ' The collection receives the same root and this view model as its parent. Calling this
        ' again replaces any existing collection and the children it held.
        Me.ResourceTypeViewModelCollection = New ResourceTypeViewModelCollection(Me.RootViewModel, Me, True)
    End Sub

    '----------------------------------------------------------------------------------------------------------------
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' CType throws InvalidCastException when the record card passed in is not a
        ' ResourceGroupViewModel, and passes Nothing through unchanged.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, ResourceGroupViewModel)
    End Sub

    '----------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub ClearDependencyLists()
        ' This clears only the child resource types; the foreign-key lookup lists are left as they
        ' are.
        Me.ResourceTypeViewModelCollection.ClearCollection(True)
    End Sub

#Region "Dependancy Calls"

    Public Function AddResourceType() As Tortenix.Xperios.ViewModels.ResourceTypeViewModel
        Dim NewModel As Tortenix.Xperios.Models.ResourceTypeModel
        ' ItemModel must be loaded; the new child model is created through the item model first
        ' and only then wrapped in a view model.
        NewModel = Me.ItemModel.AddResourceType

        Dim NewVM As Tortenix.Xperios.ViewModels.ResourceTypeViewModel
        ' The new view model is constructed against ResourceTypeViewModelCollection, so the
        ' collection must already exist.
        NewVM = New ViewModels.ResourceTypeViewModel(Me.ResourceTypeViewModelCollection, True, NewModel, Nothing, False)

        ' This record is flagged as modified so that the added child counts as a pending change of
        ' the group.
        Me.Modified = True

        ' After the refresh, the first record of the collection is current, which need not be the
        ' one just added. The new view model is returned separately so the caller can work with
        ' it.
        Me.ResourceTypeViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.MakeFirstrecordCurrent)
        Return NewVM

    End Function
#End Region

    '-------------------------------------------------------------------------------------------------------------------------
    Public Overrides Sub SetRecordID(ID As Guid)
        '* Set the currently selected record of the Resource Group Viewmodel (Self)
        Me.ResourceGroup = ID
    End Sub


    '-------------------------------------------------------------------------------------------------------------------------
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            Return Me._ActivityRateLK
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            ' Replacing the list raises no notification, so anything bound to
            ' AvailableActivityRateLK does not re-read it automatically.
            Me._ActivityRateLK = value
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get

            ' This returns Nothing while ActivityRateLK is unset; otherwise it returns the result
            ' of FilterLookup for the "ActivityRate" field.
            If ActivityRateLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKActivityRateViewModel)("ActivityRate", ActivityRateLK)
            Else
                Return Nothing
            End If

        End Get
    End Property


    '-------------------------------------------------------------------------------------------------------------------------
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            Return Me._LedgerCodeLK
        End Get
        Set(value As List(Of LKLedgerCodeViewModel))
            ' As with ActivityRateLK, assigning the list raises no change notification.
            Me._LedgerCodeLK = value
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get

            ' This returns Nothing while LedgerCodeLK is unset; otherwise it returns FilterLookup
            ' applied to the full list for the "LedgerCode" field.
            If LedgerCodeLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKLedgerCodeViewModel)("LedgerCode", LedgerCodeLK)
            Else
                Return Nothing
            End If

        End Get
    End Property


End Class
