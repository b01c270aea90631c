' Exposes the hire record's fields to the UI: resource type, service type, start date, status,
' subsidy, tags and three term invoice line IDs, each with label, tooltip and, for some,
' visibility members. Each value getter returns a fixed sample in design mode, otherwise reads
' ItemModel when one is loaded, and otherwise reads LKHireViewModel by property name. Each setter
' does nothing without ItemModel; otherwise it passes the model value through ChangePropertyValue,
' raises change notifications for the value and the members derived from it, then marks the model,
' the attached parent collection and this view model modified and reports the old value to
' PropertyModified. Labels and tooltips prefer user-defined text and fall back to language strings
' with English defaults. Visibility asks UserCodeCheckVisibility first and applies built-in rules
' only when it returns Notspecified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' ResourceType and its companion members are declared here without Overrides, unlike the other
    ''' fields in this class; together with ResourceType_IsChecked they make the resource type an
    ''' optional value that can be switched on and off.
    ''' </summary>
    <VSEditor("tblHire", "ResourceType")>
    Public Property ResourceType() As Guid?
        Get
            ' Design mode returns a fixed Guid, so a designer can render without a model or a
            ' lookup.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A loaded model always wins over the lookup view model; a model with no resource type
            ' yields Nothing rather than falling through to the lookup.
            If (ItemModel IsNot Nothing) Then
                If (ItemModel.ResourceType.HasValue) Then
                    Return ItemModel.ResourceType
                Else
                    Return Nothing
                End If
            End If
            ' Reached only when no model is loaded. If the lookup is also missing, the getter ends
            ' without a Return and VB yields the type's default, which is Nothing for Guid?.
            If (LKHireViewModel IsNot Nothing) Then Return LKHireViewModel.GetValue(Of Guid?)(NameOf(ResourceType))
        End Get
        Set(value As Guid?)
            ' Without a model, assignments are dropped silently, so a view model backed only by
            ' LKHireViewModel cannot be changed through this property.
            If (ItemModel Is Nothing) Then Exit Property
            ' Captured before ChangePropertyValue so that PropertyModified can report the value
            ' that was replaced.
            Dim _oldValue As Guid? = ItemModel.ResourceType
            If (ChangePropertyValue(Of Guid?)(ItemModel.ResourceType, value, NameOf(ResourceType))) Then ' Update underlying Data Model Value
                ' Visibility and the lookup selection both depend on the value
                ' (ResourceType_Visible hides a null value offline), so bound controls must
                ' re-read them along with the value.
                RaisePropertyChanged(NameOf(ResourceType))
                RaisePropertyChanged(NameOf(ResourceType_Visible))
                RaisePropertyChanged(NameOf(ResourceType_ResourceTypeLK))
            End If
            ' These steps run whether or not ChangePropertyValue reported a change, so assigning
            ' the current value again still marks the model, the attached parent collection and
            ' this view model modified, and still calls PropertyModified.
            ItemModel.MarkAsModified()
            If (Attached) Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)(NameOf(ResourceType), _oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ResourceType_Label As String
        Get
            Dim _temp As String = ""
            ' UserGetLabelDsc returns True when it has put a user-defined label in _temp;
            ' otherwise the language string keyed by the property name is used, with "Resource
            ' Type" as its default text.
            If (Not UserGetLabelDsc(NameOf(ResourceType), _temp)) Then
                _temp = XperiosLanguage.GetLanguageString(NameOf(ResourceType), "Resource Type")
            End If
            Return _temp
        End Get
    End Property
    ''' <summary>
    ''' A checkbox view of ResourceType: it reads True exactly when a resource type is set, and
    ''' setting it either clears the value or picks one.
    ''' </summary>
    Public Property ResourceType_IsChecked() As Boolean
        Get
            Return Me.ResourceType.HasValue
        End Get
        Set(value As Boolean)
            Dim _oldValue As Boolean = Me.ResourceType.HasValue
            ' Unchecking clears the value through the ResourceType setter, which raises that
            ' property's notifications and marks the item modified.
            If (value = False) Then
                Me.ResourceType = Nothing
            ElseIf (Me.AvailableResourceTypeLK.Count = 0) Then
                DisplayMessage("Select " & ResourceType_Label, "No 'Resource Types' found. Please close this form and define at least one 'Resource Type' in order to select this option")
            Else
                ' Otherwise the first entry of AvailableResourceTypeLK is selected. This also
                ' happens when a resource type is already set, so checking again replaces it with
                ' the first entry.
                ResourceType_ResourceTypeLK = Me.AvailableResourceTypeLK(0)
                RaisePropertyChanged(NameOf(ResourceType_ResourceTypeLK))
            End If
            ' Raised in every branch, including the message branch, so a checkbox that was ticked
            ' with nothing to pick returns to the real state.
            RaisePropertyChanged(NameOf(ResourceType_IsChecked))
            RaisePropertyChanged(NameOf(ResourceType_Visible))
            ' The HasValue from before the change is reported; for example, clearing a set value
            ' reports old True while IsChecked now reads False.
            PropertyModified(Of Boolean)(NameOf(ResourceType_IsChecked), _oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ResourceType_Visible() As Boolean
        Get
            ' User code can force Hide or Show; only Notspecified falls back to the built-in rule
            ' below.
            Select Case UserCodeCheckVisibility(NameOf(ResourceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Worked cases: offline with ResourceType Nothing gives False; offline with a
                    ' value gives True; online gives True whether or not a value is set.
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Offline) Then
                        'Hide field if its NULL and offline
                        If (Not ResourceType.HasValue) Then Return False
                    End If
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled above.
            Return False
        End Get
    End Property
    Public ReadOnly Property ResourceType_ToolTip() As String
        Get
            ' VB's = "" comparison also matches Nothing, so a missing user tooltip falls back to
            ' the language string keyed "ResourceType_ToolTip".
            Dim _temp As String = UserDefinedToolTip(NameOf(ResourceType))
            If (_temp = "") Then
                _temp = XperiosLanguage.GetLanguageString(NameOf(ResourceType) & "_ToolTip", "Enter Resource Type")
            End If
            Return _temp
        End Get
    End Property

    '/---------------Service Type (Start)---------------/
    Public Overrides Property ServiceType() As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ServiceType is nullable in the model but not here, so a loaded model with no
            ' service type returns an empty Guid.
            If (ItemModel IsNot Nothing) Then Return ItemModel.ServiceType.GetValueOrDefault()
            ' The lookup is read as a non-nullable Guid. When neither source exists, the getter
            ' ends without a Return and yields Guid's default value.
            If (LKHireViewModel IsNot Nothing) Then Return LKHireViewModel.GetValue(Of Guid)(NameOf(ServiceType))
        End Get
        Set(value As Guid)
            ' As with ResourceType, an assignment without a loaded model has no effect.
            If (ItemModel Is Nothing) Then Exit Property
            ' When the model has no service type yet, the old value is read as an empty
            ' Guid.
            Dim _oldValue As Guid = ItemModel.ServiceType.GetValueOrDefault()
            ' The non-nullable value is widened to Guid? for the model, so this setter can never
            ' pass Nothing, and a service type, once set, cannot be cleared through this property.
            If (ChangePropertyValue(Of Guid?)(ItemModel.ServiceType, value, NameOf(ServiceType))) Then ' Update underlying Data Model Value
                RaisePropertyChanged(NameOf(ServiceType))
                ' No visibility notification is raised, because ServiceType_Visible does not read
                ' the value.
                RaisePropertyChanged(NameOf(ServiceType_ServiceTypeLK))
            End If
            ItemModel.MarkAsModified()
            If (Attached) Then ParentCollection.Modified = True
            Modified = True
            ' The old value is reported as Guid, matching this property's type rather than the
            ' model's Guid?.
            PropertyModified(Of Guid)(NameOf(ServiceType), _oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property ServiceType_Label() As String
        Get
            Dim _temp As String = ""
            If (Not UserGetLabelDsc(NameOf(ServiceType), _temp)) Then
                _temp = XperiosLanguage.GetLanguageString(NameOf(ServiceType), "Service Type")
            End If
            Return _temp
        End Get
    End Property
    Public Overrides ReadOnly Property ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both view-mode branches return True, so under Notspecified the field is
                    ' shown in every view mode and only user code can hide it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Online
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property ServiceType_ToolTip() As String
        Get
            Dim _temp As String = UserDefinedToolTip(NameOf(ServiceType))
            If (_temp = "") Then
                _temp = XperiosLanguage.GetLanguageString(NameOf(ServiceType) & "_ToolTip", "Enter Service Type")
            End If
            Return _temp
        End Get
    End Property

    '/---------------Start Date (Start)---------------/
    Public Overrides Property StartDate() As Date?
        Get
            ' Design mode returns a fixed date without reading the model or the lookup.
            If (Bootstrapper.IsDesignMode) Then Return CDate("01-Jan-2000")
            If (ItemModel IsNot Nothing) Then
                ' A model with no start date returns Nothing and does not fall through to the
                ' lookup.
                If (ItemModel.StartDate.HasValue) Then
                    Return ItemModel.StartDate
                Else
                    Return Nothing
                End If
            End If
            ' If there is no model and no lookup, the getter yields Nothing, the default for
            ' Date?.
            If (LKHireViewModel IsNot Nothing) Then Return LKHireViewModel.GetValue(Of Date?)(NameOf(StartDate))
        End Get
        Set(value As Date?)
            ' Assignments are dropped when no model is loaded.
            If (ItemModel Is Nothing) Then Exit Property
            Dim _oldValue As Date? = ItemModel.StartDate
            If (ChangePropertyValue(Of Date?)(ItemModel.StartDate, value, NameOf(StartDate))) Then ' Update underlying Data Model Value
                RaisePropertyChanged(NameOf(StartDate))
                ' The formatted text and the visibility both derive from the date, so bindings are
                ' told to re-read them along with it.
                RaisePropertyChanged(NameOf(StartDate_Formatted))
                RaisePropertyChanged(NameOf(StartDate_Visible))
            End If
            ' As with the other setters, these steps run even when ChangePropertyValue reports no
            ' change.
            ItemModel.MarkAsModified()
            If (Attached) Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date?)(NameOf(StartDate), _oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property StartDate_Label() As String
        Get
            Dim _temp As String = ""
            If (Not UserGetLabelDsc(NameOf(StartDate), _temp)) Then
                _temp = XperiosLanguage.GetLanguageString(NameOf(StartDate), "Start Date")
            End If
            Return _temp
        End Get
    End Property
    Public Overrides ReadOnly Property StartDate_ToolTip() As String
        Get
            Dim _temp As String = UserDefinedToolTip(NameOf(StartDate))
            If (_temp = "") Then
                ' Falls back to the language string keyed "StartDate_ToolTip" when no user-defined
                ' tooltip is set.
                _temp = XperiosLanguage.GetLanguageString(NameOf(StartDate) & "_ToolTip", "Enter Start Date")
            End If
            Return _temp
        End Get
    End Property

    '/---------------Status (Start)---------------/
    Public Overrides Property [Status]() As String
        Get
            ' Design mode returns a fixed status code.
            If (Bootstrapper.IsDesignMode) Then Return "A"
            ' The model's status is returned as stored, Nothing included, and never falls through
            ' to the lookup once a model is loaded.
            If (ItemModel IsNot Nothing) Then Return ItemModel.Status
            If (LKHireViewModel IsNot Nothing) Then Return LKHireViewModel.GetValue(Of String)(NameOf([Status]))
        End Get
        Set(value As String)
            ' Nothing is ignored before the model is checked, so this property can change a status
            ' but never clear it to Nothing. An empty string is not ignored and is passed on.
            If (value Is Nothing) Then Exit Property
            If (ItemModel Is Nothing) Then Exit Property
            Dim _oldValue As String = ItemModel.Status
            If (ChangePropertyValue(Of String)(ItemModel.Status, value, NameOf([Status]))) Then ' Update underlying Data Model Value
                RaisePropertyChanged(NameOf([Status]))
                ' Status_Formatted is derived from Status, so its binding must refresh too.
                RaisePropertyChanged(NameOf(Status_Formatted))
            End If
            ' These steps run even when the status did not change.
            ItemModel.MarkAsModified()
            If (Attached) Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)(NameOf([Status]), _oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property Status_Label() As String
        Get
            Dim _temp As String = ""
            If (Not UserGetLabelDsc(NameOf([Status]), _temp)) Then
                _temp = XperiosLanguage.GetLanguageString(NameOf([Status]), "Status")
            End If
            Return _temp
        End Get
    End Property
    ''' <summary>
    ''' There is one visibility flag per status choice. Each is keyed by a literal "Status_" name,
    ''' so a user-code rule must match that exact string. Notspecified shows the choice, and any
    ''' other unhandled result hides it.
    ''' </summary>
    Public ReadOnly Property Status_Active_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The same rule, keyed "Status_Cancelled".
    ''' </summary>
    Public ReadOnly Property Status_Cancelled_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The same rule, keyed "Status_OfferDeclined".
    ''' </summary>
    Public ReadOnly Property Status_OfferDeclined_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The same rule, keyed "Status_Evaluating".
    ''' </summary>
    Public ReadOnly Property Status_Evaluating_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The same rule, keyed "Status_Considering".
    ''' </summary>
    Public ReadOnly Property Status_Considering_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The same rule, keyed "Status_ModificationRequested".
    ''' </summary>
    Public ReadOnly Property Status_ModificationRequested_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The same rule, keyed "Status_Offered".
    ''' </summary>
    Public ReadOnly Property Status_Offered_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The same rule, keyed "Status_RequestedCancellation".
    ''' </summary>
    Public ReadOnly Property Status_RequestedCancellation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The same rule, keyed "Status_ValidationRequired".
    ''' </summary>
    Public ReadOnly Property Status_ValidationRequired_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The same rule, keyed "Status_Waiting".
    ''' </summary>
    Public ReadOnly Property Status_Waiting_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property Status_ToolTip() As String
        Get
            Dim _temp As String = UserDefinedToolTip(NameOf([Status]))
            If (_temp = "") Then
                ' Unlike the other defaults, this fallback text describes the field instead of
                ' asking for input.
                _temp = XperiosLanguage.GetLanguageString(NameOf([Status]) & "_ToolTip", "Current Status of the Hire")
            End If
            Return _temp
        End Get
    End Property

    '/---------------Subsidy (Start)---------------/
    Public Overrides Property Subsidy() As Guid?
        Get
            ' Subsidy follows the nullable Guid pattern of ResourceType but overrides the base
            ' class member.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (ItemModel IsNot Nothing) Then
                If (ItemModel.Subsidy.HasValue) Then
                    Return ItemModel.Subsidy
                Else
                    Return Nothing
                End If
            End If
            ' This is reached only without a model. With no lookup either, the getter yields
            ' Nothing.
            If (LKHireViewModel IsNot Nothing) Then Return LKHireViewModel.GetValue(Of Guid?)(NameOf(Subsidy))
        End Get
        Set(value As Guid?)
            If (ItemModel Is Nothing) Then Exit Property
            Dim _oldValue As Guid? = ItemModel.Subsidy
            ' A change also refreshes Subsidy_Visible and the Subsidy_SubsidyLK selection, which
            ' follow the ID.
            If (ChangePropertyValue(Of Guid?)(ItemModel.Subsidy, value, NameOf(Subsidy))) Then ' Update underlying Data Model Value
                RaisePropertyChanged(NameOf(Subsidy))
                RaisePropertyChanged(NameOf(Subsidy_Visible))
                RaisePropertyChanged(NameOf(Subsidy_SubsidyLK))
            End If
            ' These steps run whether or not the subsidy changed.
            ItemModel.MarkAsModified()
            If (Attached) Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)(NameOf(Subsidy), _oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property Subsidy_Label() As String
        Get
            Dim _temp As String = ""
            If (Not UserGetLabelDsc(NameOf(Subsidy), _temp)) Then
                _temp = XperiosLanguage.GetLanguageString(NameOf(Subsidy), "Subsidy")
            End If
            Return _temp
        End Get
    End Property
    Public Overrides ReadOnly Property Subsidy_ToolTip() As String
        Get
            Dim _temp As String = UserDefinedToolTip(NameOf(Subsidy))
            If (_temp = "") Then
                _temp = XperiosLanguage.GetLanguageString(NameOf(Subsidy) & "_ToolTip", "Enter Subsidy")
            End If
            Return _temp
        End Get
    End Property
    '/---------------Tags (Start)---------------/
    Public Overrides Property Tags() As String
        Get
            ' Design mode returns fixed sample text.
            If (Bootstrapper.IsDesignMode) Then Return "(Tags Value)"
            If (ItemModel IsNot Nothing) Then Return ItemModel.Tags
            If (LKHireViewModel IsNot Nothing) Then Return LKHireViewModel.GetValue(Of String)(NameOf(Tags))
        End Get
        Set(value As String)
            ' As with Status, Nothing is ignored, so tags can be emptied with an empty string but
            ' not set to Nothing.
            If (value Is Nothing) Then Exit Property
            If (ItemModel Is Nothing) Then Exit Property
            Dim _oldValue As String = ItemModel.Tags
            If (ChangePropertyValue(Of String)(ItemModel.Tags, value, NameOf(Tags))) Then ' Update underlying Data Model Value
                ' Only Tags itself is notified, because no other member in this class derives from
                ' it.
                RaisePropertyChanged(NameOf(Tags))
            End If
            ' The item is marked modified even when the tags did not change.
            ItemModel.MarkAsModified()
            If (Attached) Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)(NameOf(Tags), _oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property Tags_Label() As String
        Get
            Dim _temp As String = ""
            If (Not UserGetLabelDsc(NameOf(Tags), _temp)) Then
                _temp = XperiosLanguage.GetLanguageString(NameOf(Tags), "Tags")
            End If
            Return _temp
        End Get
    End Property
    Public Overrides ReadOnly Property Tags_ToolTip() As String
        Get
            Dim _temp As String = UserDefinedToolTip(NameOf(Tags))
            If (_temp = "") Then
                _temp = XperiosLanguage.GetLanguageString(NameOf(Tags) & "_ToolTip", "Enter Tags")
            End If
            Return _temp
        End Get
    End Property
    '/---------------Term1InvoiceLineID (Start)---------------/
    Public Overrides Property Term1InvoiceLineID() As Guid?
        Get
            ' The three term invoice line IDs share one pattern and differ only in the model field
            ' and the lookup member they refresh.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (ItemModel IsNot Nothing) Then
                If (ItemModel.Term1InvoiceLineID.HasValue) Then
                    Return ItemModel.Term1InvoiceLineID
                Else
                    Return Nothing
                End If
            End If
            ' With no model and no lookup, the getter yields Nothing.
            If (LKHireViewModel IsNot Nothing) Then Return LKHireViewModel.GetValue(Of Guid?)(NameOf(Term1InvoiceLineID))
        End Get
        Set(value As Guid?)
            If (ItemModel Is Nothing) Then Exit Property
            Dim _oldValue As Guid? = ItemModel.Term1InvoiceLineID
            ' A changed ID refreshes its own visibility flag and its _DLInvoiceLineLK selection,
            ' so the shown invoice line follows the ID.
            If (ChangePropertyValue(Of Guid?)(ItemModel.Term1InvoiceLineID, value, NameOf(Term1InvoiceLineID))) Then ' Update underlying Data Model Value
                RaisePropertyChanged(NameOf(Term1InvoiceLineID))
                RaisePropertyChanged(NameOf(Term1InvoiceLineID_Visible))
                RaisePropertyChanged(NameOf(Term1InvoiceLineID_DLInvoiceLineLK))
            End If
            ' These steps run even when the ID did not change.
            ItemModel.MarkAsModified()
            If (Attached) Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)(NameOf(Term1InvoiceLineID), _oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property Term1InvoiceLineID_Label() As String
        Get
            Dim _temp As String = ""
            If (Not UserGetLabelDsc(NameOf(Term1InvoiceLineID), _temp)) Then
                ' The default label keeps "ID" spelled out, matching the property name.
                _temp = XperiosLanguage.GetLanguageString(NameOf(Term1InvoiceLineID), "Term 1 Invoice Line ID")
            End If
            Return _temp
        End Get
    End Property
    Public Overrides ReadOnly Property Term1InvoiceLineID_ToolTip() As String
        Get
            Dim _temp As String = UserDefinedToolTip(NameOf(Term1InvoiceLineID))
            If (_temp = "") Then
                _temp = XperiosLanguage.GetLanguageString(NameOf(Term1InvoiceLineID) & "_ToolTip", "Enter Term 1 Invoice Line ID")
            End If
            Return _temp
        End Get
    End Property
    '/---------------Term2InvoiceLineID (Start)---------------/
    Public Overrides Property Term2InvoiceLineID() As Guid?
        Get
            ' Design mode returns the same fixed Guid as the term 1 property.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (ItemModel IsNot Nothing) Then
                If (ItemModel.Term2InvoiceLineID.HasValue) Then
                    Return ItemModel.Term2InvoiceLineID
                Else
                    Return Nothing
                End If
            End If
            If (LKHireViewModel IsNot Nothing) Then Return LKHireViewModel.GetValue(Of Guid?)(NameOf(Term2InvoiceLineID))
        End Get
        Set(value As Guid?)
            If (ItemModel Is Nothing) Then Exit Property
            Dim _oldValue As Guid? = ItemModel.Term2InvoiceLineID
            ' Refreshes the term 2 visibility flag and lookup, not those of term 1.
            If (ChangePropertyValue(Of Guid?)(ItemModel.Term2InvoiceLineID, value, NameOf(Term2InvoiceLineID))) Then ' Update underlying Data Model Value
                RaisePropertyChanged(NameOf(Term2InvoiceLineID))
                RaisePropertyChanged(NameOf(Term2InvoiceLineID_Visible))
                RaisePropertyChanged(NameOf(Term2InvoiceLineID_DLInvoiceLineLK))
            End If
            ' The item is marked modified unconditionally, as in the other setters.
            ItemModel.MarkAsModified()
            If (Attached) Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)(NameOf(Term2InvoiceLineID), _oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property Term2InvoiceLineID_Label() As String
        Get
            Dim _temp As String = ""
            If (Not UserGetLabelDsc(NameOf(Term2InvoiceLineID), _temp)) Then
                _temp = XperiosLanguage.GetLanguageString(NameOf(Term2InvoiceLineID), "Term 2 Invoice Line ID")
            End If
            Return _temp
        End Get
    End Property
    Public Overrides ReadOnly Property Term2InvoiceLineID_ToolTip() As String
        Get
            Dim _temp As String = UserDefinedToolTip(NameOf(Term2InvoiceLineID))
            If (_temp = "") Then
                _temp = XperiosLanguage.GetLanguageString(NameOf(Term2InvoiceLineID) & "_ToolTip", "Enter Term 2 Invoice Line ID")
            End If
            Return _temp
        End Get
    End Property
    '/---------------Term3InvoiceLineID (Start)---------------/
    Public Overrides Property Term3InvoiceLineID() As Guid?
        Get
            ' The term 3 getter follows the same order: design mode, then the model, then the
            ' lookup.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (ItemModel IsNot Nothing) Then
                If (ItemModel.Term3InvoiceLineID.HasValue) Then
                    Return ItemModel.Term3InvoiceLineID
                Else
                    Return Nothing
                End If
            End If
            If (LKHireViewModel IsNot Nothing) Then Return LKHireViewModel.GetValue(Of Guid?)(NameOf(Term3InvoiceLineID))
        End Get
        Set(value As Guid?)
            If (ItemModel Is Nothing) Then Exit Property
            Dim _oldValue As Guid? = ItemModel.Term3InvoiceLineID
            ' Refreshes the term 3 visibility flag and lookup when the ID changes.
            If (ChangePropertyValue(Of Guid?)(ItemModel.Term3InvoiceLineID, value, NameOf(Term3InvoiceLineID))) Then ' Update underlying Data Model Value
                RaisePropertyChanged(NameOf(Term3InvoiceLineID))
                RaisePropertyChanged(NameOf(Term3InvoiceLineID_Visible))
                RaisePropertyChanged(NameOf(Term3InvoiceLineID_DLInvoiceLineLK))
            End If
            ItemModel.MarkAsModified()
            If (Attached) Then ParentCollection.Modified = True
            Modified = True
            ' The old term 3 ID is reported, captured before ChangePropertyValue ran.
            PropertyModified(Of Guid?)(NameOf(Term3InvoiceLineID), _oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property Term3InvoiceLineID_Label() As String
        Get
            Dim _temp As String = ""
            If (Not UserGetLabelDsc(NameOf(Term3InvoiceLineID), _temp)) Then
                _temp = XperiosLanguage.GetLanguageString(NameOf(Term3InvoiceLineID), "Term 3 Invoice Line ID")
            End If
            Return _temp
        End Get
    End Property
    Public Overrides ReadOnly Property Term3InvoiceLineID_ToolTip() As String
        Get
            Dim _temp As String = UserDefinedToolTip(NameOf(Term3InvoiceLineID))
            If (_temp = "") Then
                ' Falls back to the language string keyed "Term3InvoiceLineID_ToolTip" when no
                ' user-defined tooltip is set.
                _temp = XperiosLanguage.GetLanguageString(NameOf(Term3InvoiceLineID) & "_ToolTip", "Enter Term 3 Invoice Line ID")
            End If
            Return _temp
        End Get
    End Property
End Class
