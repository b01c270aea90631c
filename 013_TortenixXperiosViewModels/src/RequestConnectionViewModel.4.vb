' Presents one request-connection record to the user interface. The constructor links the record
' to an owning collection and its model, and each field appears as a value property with _Label
' and _Visible companions, plus _ToolTip, _Formatted or _IsChecked on some. Editable values are
' read from ItemModel first and then from the lookup view model. Writes go only to ItemModel,
' after which the item, and its parent collection when attached, are flagged as modified. Lookup
' lists come from the parent collection when there is one, so all items in a collection share
' them. The ActivityPlan_ values are read-only projections of the linked
' ActivityPlan_ActivityPlanLK entry, with fallbacks when no plan is linked.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.Data

Partial Public Class RequestConnectionViewModel

    ''' <summary>
    ''' Wires the instance to its owner before initialising. LKViewModel may be passed in or left
    ''' Nothing. With Attach True the instance is appended to ParentCollection.VmList, so attaching
    ''' requires ParentCollection to be non-null.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As RequestConnectionViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        ' The ?. keeps a Nothing collection from throwing; ParentViewModel is then Nothing as
        ' well.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        ' Attached is what the TimeInCare and YoungCarer setters check before flagging the parent
        ' collection as modified.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then
            ' The add happens before InitialiseViewModel runs, so the collection already lists
            ' this item while it initialises.
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' Set before InitialiseViewModel, so the item type description is already in place when
        ' initialisation runs.
        MyBase.ItemTypeDsc = "RequestConnections"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Builds a fresh lookup view model around a new, empty LKRequestConnectionModel and replaces
    ''' whatever LKViewModel held. The TimeInCare and YoungCarer getters read from this object when
    ''' ItemModel is Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKVM As New LKRequestConnectionViewModel
        LKVM.LKRequestConnectionModel = New LKRequestConnectionModel
        Me.LKViewModel = LKVM
    End Sub

    ''' <summary>
    ''' Returns LKViewModel as the concrete type through an implicit narrowing conversion. If
    ''' LKViewModel holds a different ILKBaseViewModel implementation, the conversion throws
    ''' InvalidCastException; Nothing passes through as Nothing.
    ''' </summary>
    Public ReadOnly Property LKRequestConnectionViewModel As LKRequestConnectionViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection, so an item with no collection yields Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            Return Me.ParentCollection?.RootViewModel
        End Get
    End Property

#Region "Property Declaration"

#Region "Property:Lookups"
    ''' <summary>
    ''' While a parent collection exists, the getter returns the collection's list, so every item in
    ''' it sees the same list. m_EthnicGroupLK is read only for a standalone item. The setter writes
    ''' m_EthnicGroupLK in either case and raises the change notification under the name
    ''' "EthnicGroup".
    ''' </summary>
    Public Property EthnicGroupLK As List(Of LKEthnicGroupViewModel)
        Get
            If (Not Me.ParentCollection Is Nothing) Then
                Return Me.ParentCollection.EthnicGroupLK
            Else
                Return Me.m_EthnicGroupLK
            End If
        End Get
        Set(value As List(Of LKEthnicGroupViewModel))
            If Me.ChangePropertyValue(Me.m_EthnicGroupLK, value, "") Then
                RaisePropertyChanged("EthnicGroup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Picker source. A non-null result from GetAvailableLK wins and is copied into a new List.
    ''' Otherwise the full EthnicGroupLK list goes through FilterLookup under the field name
    ''' "EthnicGroup". Returns Nothing, not an empty list, when neither source exists, so callers
    ''' must handle Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableEthnicGroupLK() As List(Of LKEthnicGroupViewModel)
        Get
            Dim AvailableData As IEnumerable(Of LKEthnicGroupViewModel) = Me.GetAvailableLK(Of LKEthnicGroupViewModel)()
            If Not AvailableData Is Nothing Then
                Return AvailableData.ToList()
            End If
            If Not Me.EthnicGroupLK Is Nothing Then
                Return Me.FilterLookup(Of LKEthnicGroupViewModel)("EthnicGroup", Me.EthnicGroupLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Same ownership rule as EthnicGroupLK: the collection's list when owned, m_GenderLK
    ''' otherwise, and the setter writes only the local field.
    ''' </summary>
    Public Property GenderLK As List(Of LKGenderViewModel)
        Get
            If (Not Me.ParentCollection Is Nothing) Then
                Return Me.ParentCollection.GenderLK
            Else
                Return Me.m_GenderLK
            End If
        End Get
        Set(value As List(Of LKGenderViewModel))
            If Me.ChangePropertyValue(Me.m_GenderLK, value, "") Then
                RaisePropertyChanged("Gender")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same two-step resolution as AvailableEthnicGroupLK, filtering under "Gender"; Nothing when
    ''' no list is available.
    ''' </summary>
    Public ReadOnly Property AvailableGenderLK() As List(Of LKGenderViewModel)
        Get
            Dim AvailableData As IEnumerable(Of LKGenderViewModel) = Me.GetAvailableLK(Of LKGenderViewModel)()
            If Not AvailableData Is Nothing Then
                Return AvailableData.ToList()
            End If
            If Not Me.GenderLK Is Nothing Then
                Return Me.FilterLookup(Of LKGenderViewModel)("Gender", Me.GenderLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Collection-owned list when ParentCollection is set, otherwise m_RelationshipTypeLK; the
    ''' setter writes only the local field.
    ''' </summary>
    Public Property RelationshipTypeLK As List(Of LKRelationshipTypeViewModel)
        Get
            If (Not Me.ParentCollection Is Nothing) Then
                Return Me.ParentCollection.RelationshipTypeLK
            Else
                Return Me.m_RelationshipTypeLK
            End If
        End Get
        Set(value As List(Of LKRelationshipTypeViewModel))
            If Me.ChangePropertyValue(Me.m_RelationshipTypeLK, value, "") Then
                RaisePropertyChanged("RelationshipType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK first, then RelationshipTypeLK filtered under "RelationshipType", else
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableRelationshipTypeLK() As List(Of LKRelationshipTypeViewModel)
        Get
            Dim AvailableData As IEnumerable(Of LKRelationshipTypeViewModel) = Me.GetAvailableLK(Of LKRelationshipTypeViewModel)()
            If Not AvailableData Is Nothing Then
                Return AvailableData.ToList()
            End If
            If Not Me.RelationshipTypeLK Is Nothing Then
                Return Me.FilterLookup(Of LKRelationshipTypeViewModel)("RelationshipType", Me.RelationshipTypeLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Collection-owned list when ParentCollection is set, otherwise m_RemissionLK; the setter
    ''' writes only the local field.
    ''' </summary>
    Public Property RemissionLK As List(Of LKRemissionViewModel)
        Get
            If (Not Me.ParentCollection Is Nothing) Then
                Return Me.ParentCollection.RemissionLK
            Else
                Return Me.m_RemissionLK
            End If
        End Get
        Set(value As List(Of LKRemissionViewModel))
            If Me.ChangePropertyValue(Me.m_RemissionLK, value, "") Then
                RaisePropertyChanged("Remission")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK first, then RemissionLK filtered under "Remission", else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableRemissionLK() As List(Of LKRemissionViewModel)
        Get
            Dim AvailableData As IEnumerable(Of LKRemissionViewModel) = Me.GetAvailableLK(Of LKRemissionViewModel)()
            If Not AvailableData Is Nothing Then
                Return AvailableData.ToList()
            End If
            If Not Me.RemissionLK Is Nothing Then
                Return Me.FilterLookup(Of LKRemissionViewModel)("Remission", Me.RemissionLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Collection-owned list when ParentCollection is set, otherwise m_ResourceGroupLK; the setter
    ''' writes only the local field.
    ''' </summary>
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If (Not Me.ParentCollection Is Nothing) Then
                Return Me.ParentCollection.ResourceGroupLK
            Else
                Return Me.m_ResourceGroupLK
            End If
        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            If Me.ChangePropertyValue(Me.m_ResourceGroupLK, value, "") Then
                RaisePropertyChanged("ResourceGroup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK first, then ResourceGroupLK filtered under "ResourceGroup", else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableResourceGroupLK() As List(Of LKResourceGroupViewModel)
        Get
            Dim AvailableData As IEnumerable(Of LKResourceGroupViewModel) = Me.GetAvailableLK(Of LKResourceGroupViewModel)()
            If Not AvailableData Is Nothing Then
                Return AvailableData.ToList()
            End If
            If Not Me.ResourceGroupLK Is Nothing Then
                Return Me.FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", Me.ResourceGroupLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Collection-owned list when ParentCollection is set, otherwise m_ResourceTypeLK; the setter
    ''' writes only the local field.
    ''' </summary>
    Public Property ResourceTypeLK As List(Of LKResourceTypeViewModel)
        Get
            If (Not Me.ParentCollection Is Nothing) Then
                Return Me.ParentCollection.ResourceTypeLK
            Else
                Return Me.m_ResourceTypeLK
            End If
        End Get
        Set(value As List(Of LKResourceTypeViewModel))
            If Me.ChangePropertyValue(Me.m_ResourceTypeLK, value, "") Then
                RaisePropertyChanged("ResourceType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK first, then ResourceTypeLK filtered under "ResourceType", else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableResourceTypeLK() As List(Of LKResourceTypeViewModel)
        Get
            Dim AvailableData As IEnumerable(Of LKResourceTypeViewModel) = Me.GetAvailableLK(Of LKResourceTypeViewModel)()
            If Not AvailableData Is Nothing Then
                Return AvailableData.ToList()
            End If
            If Not Me.ResourceTypeLK Is Nothing Then
                Return Me.FilterLookup(Of LKResourceTypeViewModel)("ResourceType", Me.ResourceTypeLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Collection-owned list when ParentCollection is set, otherwise m_TeacherLK; the setter writes
    ''' only the local field.
    ''' </summary>
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If (Not Me.ParentCollection Is Nothing) Then
                Return Me.ParentCollection.TeacherLK
            Else
                Return Me.m_TeacherLK
            End If
        End Get
        Set(value As List(Of LKTeacherViewModel))
            If Me.ChangePropertyValue(Me.m_TeacherLK, value, "") Then
                RaisePropertyChanged("Teacher")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same resolution as the other Available lists. This is also the list that TeacherID_IsChecked
    ''' takes its default teacher from, always using the first entry.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK() As List(Of LKTeacherViewModel)
        Get
            Dim AvailableData As IEnumerable(Of LKTeacherViewModel) = Me.GetAvailableLK(Of LKTeacherViewModel)()
            If Not AvailableData Is Nothing Then
                Return AvailableData.ToList()
            End If
            If Not Me.TeacherLK Is Nothing Then
                Return Me.FilterLookup(Of LKTeacherViewModel)("Teacher", Me.TeacherLK)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "Property:tblRequestConnection"

    ''' <summary>
    ''' User-defined label text wins when UserGetLabelDsc returns True, having filled ResultString
    ''' by reference. Otherwise the language-string lookup for key "TeacherID" is used, with
    ''' "Teacher ID" as the default text. The other _Label properties follow the same pattern.
    ''' </summary>
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim ResultString As String = ""
            If Not UserGetLabelDsc("TeacherID", ResultString) Then
                ResultString = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return ResultString
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over the nullable TeacherID: checked simply means TeacherID has a value.
    ''' </summary>
    Public Property TeacherID_IsChecked() As Boolean
        Get
            Return TeacherID.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' OP captures the checked state before any change and is passed to PropertyModified at
            ' the end.
            Dim OP As Boolean = TeacherID.HasValue
            If Not (value) Then
                Me.TeacherID = Nothing
            Else
                'Select first item from lookup
                If AvailableTeacherLK.Count = 0 Then
                    ' With no available teachers, TeacherID stays unset, so the getter still
                    ' reports unchecked after the notifications below. Count is read without a
                    ' null check, so AvailableTeacherLK must return a list here, not Nothing.
                    DisplayMessage("Select " & TeacherID_Label, "No '" & "Teachers" & "' found. Please close this form and define at least one '" & "Teacher" & "' in order to select this option")
                Else
                    ' TeacherID gets its value by selecting through TeacherID_TeacherLK. For
                    ' example, with three available teachers, item 0 becomes the selection.
                    Me.TeacherID_TeacherLK = AvailableTeacherLK.Item(0)
                    RaisePropertyChanged("TeacherID_TeacherLK")
                End If
            End If
            ' Raised in every branch, including the empty-lookup one, so a bound checkbox re-reads
            ' the real state and TeacherID_Visible is re-evaluated.
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            Me.PropertyModified("TeacherID_IsChecked", OP, True)
        End Set
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from UserCodeCheckVisibility wins. With Notspecified, read mode
    ''' shows the field only when TeacherID has a value, and every other mode shows it. Any other
    ''' result falls through to False. The other _Visible properties follow the same pattern with
    ''' their own test for a value.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.read Then
                        'No value set
                        If Me.TeacherID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit Mode
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            ' The user-defined tooltip is kept unless it is empty. VB's = "" comparison is also
            ' True for Nothing, so a missing tooltip falls back to the language string as well.
            Dim ResultString As String = UserDefinedToolTip("TeacherID")
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            End If
            Return ResultString
        End Get
    End Property

    ''' <summary>
    ''' Editable text backed by ItemModel.TimeInCare; the attribute maps it to the TimeInCare column
    ''' of tblRequestConnection with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblRequestConnection", "TimeInCare", MaxLength:=50)>
    Public Property TimeInCare As String
        Get
            ' Design mode returns placeholder text, so a designer can render the field without a
            ' model.
            If Bootstrapper.IsDesignMode Then Return "(TimeInCare Value)"
            If Not Me.ItemModel Is Nothing Then Return Me.ItemModel.TimeInCare
            ' Without an ItemModel, the value is read from the lookup view model by field name;
            ' with neither object present, the result is Nothing.
            If Not (Me.LKRequestConnectionViewModel Is Nothing) Then
                Return Me.LKRequestConnectionViewModel.GetValue(Of String)("TimeInCare")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored, so the text can only be emptied with "". All writes
            ' are dropped when there is no ItemModel to hold them.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then
                Return
            End If
            Dim OP = Me.ItemModel.TimeInCare 'Old propertyvalue
            If Me.ChangePropertyValue(Me.ItemModel.TimeInCare, value, "TimeInCare") Then
                ' The notification is raised only when ChangePropertyValue reports a change.
                RaisePropertyChanged("TimeInCare")
            End If
            ' These flags are set even when the value did not change. Assigning the current text
            ' therefore still marks the model, the item and, when Attached, the parent collection
            ' as modified.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            ' OP, read before the change, carries the old value to PropertyModified.
            Me.PropertyModified("TimeInCare", OP, True)
        End Set
    End Property

    Public ReadOnly Property TimeInCare_Label As String
        Get
            Dim ResultString As String = ""
            If Not UserGetLabelDsc("TimeInCare", ResultString) Then
                ResultString = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If
            Return ResultString
        End Get
    End Property

    Public ReadOnly Property TimeInCare_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read mode an empty value hides the field. Because = "" is also True for
                    ' Nothing, a missing ItemModel and lookup view model hide it as well.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.read Then
                        'No value set
                        If Me.TimeInCare = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit Mode
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TimeInCare_ToolTip() As String
        Get
            ' Same fallback as TeacherID_ToolTip: empty or Nothing user text gives way to the
            ' language string.
            Dim ResultString As String = UserDefinedToolTip("TimeInCare")
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("TimeInCare_ToolTip", "Enter Time In Care")
            End If
            Return ResultString
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag with the same read order as TimeInCare: ItemModel, then the lookup view model,
    ''' then False.
    ''' </summary>
    <VSEditor("tblRequestConnection", "YoungCarer")>
    Public Property YoungCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Not Me.ItemModel Is Nothing Then Return Me.ItemModel.YoungCarer
            If Not (Me.LKRequestConnectionViewModel Is Nothing) Then
                Return Me.LKRequestConnectionViewModel.GetValue(Of Boolean)("YoungCarer")
            End If
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' Unlike TimeInCare there is no Nothing check on value, because a Boolean argument
            ' always has one; only a missing ItemModel drops the write.
            If Me.ItemModel Is Nothing Then
                Return
            End If
            Dim OP = Me.ItemModel.YoungCarer 'Old propertyvalue
            If Me.ChangePropertyValue(Me.ItemModel.YoungCarer, value, "YoungCarer") Then
                RaisePropertyChanged("YoungCarer")
            End If
            ' As with TimeInCare, the modified flags are set whether or not the value actually
            ' changed.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("YoungCarer", OP, True)
        End Set
    End Property

    Public ReadOnly Property YoungCarer_Label As String
        Get
            Dim ResultString As String = ""
            If Not UserGetLabelDsc("YoungCarer", ResultString) Then
                ResultString = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If
            Return ResultString
        End Get
    End Property

    Public ReadOnly Property YoungCarer_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified both branches show the flag, since False is itself a
                    ' value worth displaying; only an explicit Hide conceals it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.read Then
                        Return True
                    Else
                        'Edit Mode
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property YoungCarer_ToolTip() As String
        Get
            Dim ResultString As String = UserDefinedToolTip("YoungCarer")
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("YoungCarer_ToolTip", "Enter Young Carer")
            End If
            Return ResultString
        End Get
    End Property

#End Region

#Region "Property:tblActivityPlan"

    ''' <summary>
    ''' Read-only description of the linked activity plan; the ?. in the getter yields Nothing when
    ''' ActivityPlan_ActivityPlanLK is Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
            Return Me.ActivityPlan_ActivityPlanLK?.ActivityPlanDsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Label As String
        Get
            Dim ResultString As String = ""
            ' The user-label key carries the ActivityPlan_ prefix, but the language-string key
            ' does not, so the two lookups use different keys.
            If Not UserGetLabelDsc("ActivityPlan_ActivityPlanDsc", ResultString) Then
                ResultString = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return ResultString
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read mode, a Nothing or "" description hides the field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.read Then
                        'No value set
                        If Me.ActivityPlan_ActivityPlanDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit Mode
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "ServiceType")>
    Public ReadOnly Property ActivityPlan_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. turns the Guid into a Guid?, and If() substitutes Guid.Empty when no plan is
            ' linked, so the property can stay non-nullable.
            Return If(Me.ActivityPlan_ActivityPlanLK?.ServiceType, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceType_Label As String
        Get
            Dim ResultString As String = ""
            If Not UserGetLabelDsc("ActivityPlan_ServiceType", ResultString) Then
                ResultString = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return ResultString
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Always shown under Notspecified, because a non-nullable Guid has no missing
                    ' state to test.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.read Then
                        Return True
                    Else
                        'Edit Mode
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "Debtor")>
    Public ReadOnly Property ActivityPlan_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nullable result: Nothing when no plan is linked.
            Return Me.ActivityPlan_ActivityPlanLK?.Debtor
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Debtor_Label As String
        Get
            Dim ResultString As String = ""
            If Not UserGetLabelDsc("ActivityPlan_Debtor", ResultString) Then
                ResultString = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return ResultString
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read mode the field is hidden while ActivityPlan_Debtor is Nothing.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.read Then
                        'No value set
                        If Me.ActivityPlan_Debtor Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit Mode
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "ContactCategory")>
    Public ReadOnly Property ActivityPlan_ContactCategory As Int32
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' With no linked plan this reads 0.
            Return If(Me.ActivityPlan_ActivityPlanLK?.ContactCategory, 0)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ContactCategory_Label As String
        Get
            Dim ResultString As String = ""
            If Not UserGetLabelDsc("ActivityPlan_ContactCategory", ResultString) Then
                ResultString = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return ResultString
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For an Int32, = Nothing compares with 0. A category of 0 therefore hides the
                    ' field in read mode just as an unlinked plan does, while a category of 3,
                    ' say, shows it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.read Then
                        'No value set
                        If Me.ActivityPlan_ContactCategory = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit Mode
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "VenueID")>
    Public ReadOnly Property ActivityPlan_VenueID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nullable result: Nothing when no plan is linked.
            Return Me.ActivityPlan_ActivityPlanLK?.VenueID
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VenueID_Label As String
        Get
            Dim ResultString As String = ""
            If Not UserGetLabelDsc("ActivityPlan_VenueID", ResultString) Then
                ResultString = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return ResultString
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VenueID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read mode the field is hidden while ActivityPlan_VenueID is Nothing.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.read Then
                        'No value set
                        If Me.ActivityPlan_VenueID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit Mode
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "StartDate")>
    Public ReadOnly Property ActivityPlan_StartDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' With no linked plan this reads DateTime.MinValue.
            Return If(Me.ActivityPlan_ActivityPlanLK?.StartDate, DateTime.MinValue)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_StartDate_Formatted() As String
        Get
            Dim ResultString As String = ""
            ' A user-supplied format wins. Otherwise the date is shown as day, abbreviated month
            ' and two-digit year joined by hyphens, with month names from the current UI culture.
            ' An unlinked plan still produces a formatted DateTime.MinValue, not an empty string.
            If Not UserGetFormattedValue("ActivityPlan_StartDate", ResultString) Then
                ResultString = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ActivityPlan_StartDate)
            End If
            Return ResultString
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_StartDate_Label As String
        Get
            Dim ResultString As String = ""
            If Not UserGetLabelDsc("ActivityPlan_StartDate", ResultString) Then
                ResultString = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return ResultString
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For a DateTime, = Nothing compares with the default value,
                    ' DateTime.MinValue, so the fallback used for an unlinked plan hides the field
                    ' in read mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.read Then
                        'No value set
                        If Me.ActivityPlan_StartDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit Mode
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "EndDate")>
    Public ReadOnly Property ActivityPlan_EndDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nullable end date: Nothing when no plan is linked.
            Return Me.ActivityPlan_ActivityPlanLK?.EndDate
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_EndDate_Formatted() As String
        Get
            Dim ResultString As String = ""
            If Not UserGetFormattedValue("ActivityPlan_EndDate", ResultString) Then
                ' Formatting is skipped for Nothing, which leaves an empty string, whereas the
                ' start date is always formatted.
                If Not (Me.ActivityPlan_EndDate Is Nothing) Then
                    ResultString = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ActivityPlan_EndDate)
                End If
            End If
            Return ResultString
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_EndDate_Label As String
        Get
            Dim ResultString As String = ""
            If Not UserGetLabelDsc("ActivityPlan_EndDate", ResultString) Then
                ResultString = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return ResultString
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_EndDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read mode the field is hidden while ActivityPlan_EndDate is Nothing.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.read Then
                        'No value set
                        If Me.ActivityPlan_EndDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit Mode
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "Activity")>
    Public ReadOnly Property ActivityPlan_Activity As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same Guid? to Guid fallback as ActivityPlan_ServiceType, so the property stays
            ' non-nullable.
            Return If(Me.ActivityPlan_ActivityPlanLK?.Activity, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Activity_Label As String
        Get
            Dim ResultString As String = ""
            If Not UserGetLabelDsc("ActivityPlan_Activity", ResultString) Then
                ResultString = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return ResultString
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Activity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Always shown under Notspecified, because the non-nullable Guid has no
                    ' missing state.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.read Then
                        Return True
                    Else
                        'Edit Mode
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "GroupID")>
    Public ReadOnly Property ActivityPlan_GroupID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nullable result: Nothing when no plan is linked.
            Return Me.ActivityPlan_ActivityPlanLK?.GroupID
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_GroupID_Label As String
        Get
            Dim ResultString As String = ""
            If Not UserGetLabelDsc("ActivityPlan_GroupID", ResultString) Then
                ResultString = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return ResultString
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_GroupID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read mode the field is hidden while ActivityPlan_GroupID is Nothing.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.read Then
                        'No value set
                        If Me.ActivityPlan_GroupID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit Mode
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "Methods"

#End Region

End Class
