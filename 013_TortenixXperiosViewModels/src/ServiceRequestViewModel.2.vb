' Exposes the editable fields of one service request to bound views, with a Label, ToolTip and
' Visible property for each and, for some, a Formatted text or an IsChecked switch. Each value
' getter reads from ItemModel when one is loaded and otherwise from LKServiceRequestViewModel by
' field name. Each setter writes into ItemModel, raises change notifications for the value and for
' the properties derived from it, and then flags the item, its parent collection and this view
' model as modified. Visibility always asks UserCodeCheckVisibility first, and in Read mode most
' fields hide when empty. Labels and tooltips fall back to XperiosLanguage with an English
' default.
Imports System.Threading
Imports Tortenix.Xperios.Client.Api
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestViewModel

#Region " Accessors "
#Region " Notes "
    ''' <summary>
    ''' An explicit Hide or Show from user code wins. Notspecified defers to ViewMode, and any other
    ''' result hides the field.
    ''' </summary>
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Notes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ListModificationViewMode.Read
                            ' VB string equality treats Nothing as equal to "", so Notes that are
                            ' null or empty both hide the field in Read mode.
                            If Notes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip is used when it is not empty. Otherwise the text is looked up under
    ''' the key "Notes_ToolTip", with "Enter Notes" as the default.
    ''' </summary>
    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim sValue As String = UserDefinedToolTip(NameOf(Notes))
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString(NameOf(Notes_ToolTip), "Enter Notes")
            Return sValue
        End Get
    End Property
#End Region
#Region " ProspectusItem "
    ''' <summary>
    ''' The VSEditor attribute ties this property to the ProspectusItem column of tblServiceRequest.
    ''' A null value means no prospectus item is selected, and ProspectusItem_IsChecked reads that
    ''' state.
    ''' </summary>
    <VSEditor("tblServiceRequest", "ProspectusItem")>
    Public Property ProspectusItem() As Guid?
        Get
            ' In design mode a fixed value is returned and no model is touched, so a designer can
            ' render the field without data.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing
                If ItemModel.ProspectusItem.HasValue Then
                    Return ItemModel.ProspectusItem
                Else
                    Return Nothing
                End If
            ElseIf LKServiceRequestViewModel IsNot Nothing
                ' Read-only fallback: the value is fetched from the lookup view model by the
                ' model's field name. The setter below ignores this source.
                Return LKServiceRequestViewModel.GetValue(Of Guid?)(NameOf(ItemModel.ProspectusItem))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Without an ItemModel there is nowhere to store the value, so the assignment is
            ' dropped silently and no modified flags are set.
            If ItemModel Is Nothing Then Exit Property
            ' The value before the change is kept so that PropertyModified can be told what it
            ' was.
            Dim oOriginalValue As Guid? = ItemModel.ProspectusItem
            ' The Boolean result gates only the notifications. The bookkeeping after the If runs
            ' even when the new value equals the old one.
            Dim bChanged As Boolean = ChangePropertyValue(ItemModel.ProspectusItem, value, NameOf(ProspectusItem))
            If bChanged
                RaisePropertyChanged(NameOf(ProspectusItem))
                ' Visibility and the matching lookup selection both depend on this value, so the
                ' view must re-read them too.
                RaisePropertyChanged(NameOf(ProspectusItem_Visible))
                RaisePropertyChanged(NameOf(ProspectusItem_ProspectusItemLK))
            End If
            ' The bookkeeping order runs from the model, to the parent collection (only when
            ' Attached), to this view model. A detached view model never touches ParentCollection.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Called after the value has been stored, with the earlier value, so handlers can
            ' compare the old and new values.
            PropertyModified(Of Guid?)(NameOf(ProspectusItem), oOriginalValue)
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills sValue and returns True when user code supplies a label. Otherwise the
    ''' language string keyed "ProspectusItem" is used, with "Prospectus Item" as the default.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc(NameOf(ProspectusItem), sValue) = False Then sValue = XperiosLanguage.GetLanguageString(NameOf(ProspectusItem), "Prospectus Item")
            Return sValue
        End Get
    End Property
    ''' <summary>
    ''' Acts as an on/off switch for the optional ProspectusItem. It reads as True exactly when a
    ''' value is present.
    ''' </summary>
    Public Property ProspectusItem_IsChecked As Boolean
        Get
            Return ProspectusItem.HasValue()
        End Get
        Set(value As Boolean)
            Dim bOldValue As Boolean
            ' The state before the change is captured for PropertyModified at the end.
            bOldValue = ProspectusItem.HasValue()
            If value = False Then
                ' Unchecking goes through the ProspectusItem setter, so that setter's
                ' notifications and modified flags apply.
                ProspectusItem = Nothing
            Else

                ' Checking with no lookup entries shows a message and selects nothing.
                ' ProspectusItem stays null, so IsChecked reads False again after the
                ' notifications below.
                If AvailableProspectusItemLK.Count = 0 Then
                    DisplayMessage("Select " & ProspectusItem_Label, "No 'Prospectus Items' found. Please close this form and define at least one 'Prospectus Item' in order to select this option")
                Else
                    ' Checking picks the first available entry. For example, with three entries
                    ' the one at index 0 is assigned, and ProspectusItem is expected to follow
                    ' from that selection.
                    ProspectusItem_ProspectusItemLK = AvailableProspectusItemLK(0)
                    RaisePropertyChanged(NameOf(ProspectusItem_ProspectusItemLK))
                End If
            End If
            ' These are raised on every path, including the empty-list path, so a bound checkbox
            ' snaps back to the real state.
            RaisePropertyChanged(NameOf(ProspectusItem_IsChecked))
            RaisePropertyChanged(NameOf(ProspectusItem_Visible))
            PropertyModified(Of Boolean)(NameOf(ProspectusItem_IsChecked), bOldValue)
        End Set
    End Property

    ''' <summary>
    ''' In Read mode the field shows only when a ProspectusItem is set. Every other view mode shows
    ''' it whenever user code has no opinion.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProspectusItem))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ListModificationViewMode.Read
                            If ProspectusItem.HasValue Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any visibility result other than Hide, Show or Notspecified hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            Dim sValue As String = UserDefinedToolTip(NameOf(ProspectusItem))
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString(NameOf(ProspectusItem_ToolTip), "Enter Prospectus Item")
            Return sValue
        End Get
    End Property
#End Region
#Region " Quantity "
    ''' <summary>
    ''' A non-nullable Integer column, so no IsChecked switch exists for it.
    ''' </summary>
    <VSEditor("tblServiceRequest", "Quantity")>
    Public Property Quantity() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Quantity
            ElseIf LKServiceRequestViewModel IsNot Nothing
                Return LKServiceRequestViewModel.GetValue(Of Integer)(NameOf(ItemModel.Quantity))
            Else
                ' Nothing converts to 0 for Integer, so with no source at all Quantity reads as 0.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim oOriginalValue As Integer = ItemModel.Quantity
            ' The bookkeeping after this If runs whether or not the quantity actually changed.
            Dim bChanged As Boolean = ChangePropertyValue(ItemModel.Quantity, value, NameOf(Quantity))
            If bChanged Then
                RaisePropertyChanged(NameOf(Quantity))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Integer)(NameOf(Quantity), oOriginalValue)
        End Set
    End Property

    Public ReadOnly Property Quantity_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc(NameOf(Quantity), sValue) = False Then sValue = XperiosLanguage.GetLanguageString(NameOf(Quantity), "Quantity")
            Return sValue
        End Get
    End Property

    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Quantity))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ListModificationViewMode.Read
                            ' Comparing an Integer to Nothing tests for 0, so a quantity of 0
                            ' hides the field in Read mode.
                            If Quantity = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Quantity_ToolTip As String
        Get
            Dim sValue As String = UserDefinedToolTip(NameOf(Quantity))
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString(NameOf(Quantity_ToolTip), "Enter Quantity")
            Return sValue
        End Get
    End Property
#End Region
#Region " RequestDate "
    ''' <summary>
    ''' Gives the request date as display text for the view. RequestDate raises a change
    ''' notification for this property whenever the date changes.
    ''' </summary>
    Public ReadOnly Property RequestDate_Formatted As String
        Get
            Dim sValue As String = ""
            ' When user code supplies no formatted value, the date is shown as a two-digit day,
            ' the abbreviated month name and a two-digit year, with month names taken from the
            ' current thread's UI culture.
            If UserGetFormattedValue(NameOf(RequestDate), sValue) = False Then sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestDate)
            Return sValue
        End Get
    End Property

    <VSEditor("tblServiceRequest", "RequestDate")>
    Public Property RequestDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time value is a string that VB converts to a Date on return.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RequestDate
            ElseIf LKServiceRequestViewModel IsNot Nothing
                Return LKServiceRequestViewModel.GetValue(Of Date)(NameOf(ItemModel.RequestDate))
            Else
                ' Nothing becomes the default Date value, which RequestDate_Visible treats as
                ' empty.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            If ItemModel Is Nothing Then Exit Property
            Dim oOriginalValue As Date = ItemModel.RequestDate
            Dim bChanged As Boolean = ChangePropertyValue(ItemModel.RequestDate, value, NameOf(RequestDate))
            If bChanged
                RaisePropertyChanged(NameOf(RequestDate))
                ' The formatted text derives from this value, so it is re-announced with it.
                RaisePropertyChanged(NameOf(RequestDate_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date)(NameOf(RequestDate), oOriginalValue)
        End Set
    End Property

    Public ReadOnly Property RequestDate_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc(NameOf(RequestDate), sValue) = False Then sValue = XperiosLanguage.GetLanguageString(NameOf(RequestDate), "Request Date")
            Return sValue
        End Get
    End Property

    Public ReadOnly Property RequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RequestDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ListModificationViewMode.Read
                            ' Compares against the default Date, so a date that was never set
                            ' hides the field in Read mode.
                            If RequestDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestDate_ToolTip As String
        Get
            Dim sValue As String = UserDefinedToolTip(NameOf(RequestDate))
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString(NameOf(RequestDate_ToolTip), "Enter Request Date")
            Return sValue
        End Get
    End Property
#End Region
#Region " ResourceGroup "
    ''' <summary>
    ''' Works like ProspectusItem: a nullable link that is null when no resource group is chosen,
    ''' with an IsChecked switch and a lookup selection tied to it.
    ''' </summary>
    <VSEditor("tblServiceRequest", "ResourceGroup")>
    Public Property ResourceGroup() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing
                If ItemModel.ResourceGroup.HasValue Then
                    Return ItemModel.ResourceGroup
                Else
                    Return Nothing
                End If
            ElseIf LKServiceRequestViewModel IsNot Nothing
                Return LKServiceRequestViewModel.GetValue(Of Guid?)(NameOf(ItemModel.ResourceGroup))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oOriginalValue As Guid? = ItemModel.ResourceGroup
            Dim bChanged As Boolean = ChangePropertyValue(ItemModel.ResourceGroup, value, NameOf(ResourceGroup))
            If bChanged
                RaisePropertyChanged(NameOf(ResourceGroup))
                RaisePropertyChanged(NameOf(ResourceGroup_Visible))
                RaisePropertyChanged(NameOf(ResourceGroup_ResourceGroupLK))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)(NameOf(ResourceGroup), oOriginalValue)
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc(NameOf(ResourceGroup), sValue) = False Then sValue = XperiosLanguage.GetLanguageString(NameOf(ResourceGroup), "Resource Group")
            Return sValue
        End Get
    End Property
    ''' <summary>
    ''' Checking selects the first available resource group. Unchecking clears ResourceGroup through
    ''' its setter.
    ''' </summary>
    Public Property ResourceGroup_IsChecked As Boolean
        Get
            Return ResourceGroup.HasValue()
        End Get
        Set(value As Boolean)
            Dim bOldValue As Boolean
            bOldValue = ResourceGroup.HasValue()
            If value = False Then
                ResourceGroup = Nothing
            Else

                ' With no resource groups defined, a message is shown and the value stays null.
                If AvailableResourceGroupLK.Count = 0 Then
                    DisplayMessage("Select " & ResourceGroup_Label, "No 'Resource Groups' found. Please close this form and define at least one 'Resource Group' in order to select this option")
                Else
                    ' The first entry of the lookup list becomes the selection, and its
                    ' notification is raised explicitly.
                    ResourceGroup_ResourceGroupLK = AvailableResourceGroupLK(0)
                    RaisePropertyChanged(NameOf(ResourceGroup_ResourceGroupLK))
                End If
            End If
            RaisePropertyChanged(NameOf(ResourceGroup_IsChecked))
            RaisePropertyChanged(NameOf(ResourceGroup_Visible))
            PropertyModified(Of Boolean)(NameOf(ResourceGroup_IsChecked), bOldValue)
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ListModificationViewMode.Read
                            ' In Read mode the field is hidden while no resource group is set.
                            If ResourceGroup.HasValue Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim sValue As String = UserDefinedToolTip(NameOf(ResourceGroup))
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString(NameOf(ResourceGroup_ToolTip), "Enter Resource Group")
            Return sValue
        End Get
    End Property
#End Region
#Region " ResourceID "
    ''' <summary>
    ''' A nullable link with the same read and write path as ResourceGroup.
    ''' </summary>
    <VSEditor("tblServiceRequest", "ResourceID")>
    Public Property ResourceID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing
                If ItemModel.ResourceID.HasValue Then
                    Return ItemModel.ResourceID
                Else
                    Return Nothing
                End If
            ElseIf LKServiceRequestViewModel IsNot Nothing
                Return LKServiceRequestViewModel.GetValue(Of Guid?)(NameOf(ItemModel.ResourceID))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oOriginalValue As Guid? = ItemModel.ResourceID
            Dim bChanged As Boolean = ChangePropertyValue(ItemModel.ResourceID, value, NameOf(ResourceID))
            If bChanged
                RaisePropertyChanged(NameOf(ResourceID))
                RaisePropertyChanged(NameOf(ResourceID_Visible))
                ' The property name is written as a literal here, so it has to be kept in step by
                ' hand if that property is renamed.
                RaisePropertyChanged("ResourceID_ResourceIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)(NameOf(ResourceID), oOriginalValue)
        End Set
    End Property

    Public ReadOnly Property ResourceID_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc(NameOf(ResourceID), sValue) = False Then sValue = XperiosLanguage.GetLanguageString(NameOf(ResourceID), "Resource ID")
            Return sValue
        End Get
    End Property
    ''' <summary>
    ''' Setting False clears ResourceID through its setter. Setting True leaves the value unchanged
    ''' and only raises the notifications and PropertyModified.
    ''' </summary>
    Public Property ResourceID_IsChecked As Boolean
        Get
            Return ResourceID.HasValue()
        End Get
        Set(value As Boolean)
            Dim bOldValue As Boolean
            bOldValue = ResourceID.HasValue()
            If value = False Then
                ResourceID = Nothing
            End If
            RaisePropertyChanged(NameOf(ResourceID_IsChecked))
            RaisePropertyChanged(NameOf(ResourceID_Visible))
            PropertyModified(Of Boolean)(NameOf(ResourceID_IsChecked), bOldValue)
        End Set
    End Property

    Public ReadOnly Property ResourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ListModificationViewMode.Read
                            If ResourceID.HasValue Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceID_ToolTip As String
        Get
            Dim sValue As String = UserDefinedToolTip(NameOf(ResourceID))
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString(NameOf(ResourceID_ToolTip), "Enter Resource ID")
            Return sValue
        End Get
    End Property
#End Region
#Region " ServiceRequest "
    ''' <summary>
    ''' A non-nullable key column, written back only when an ItemModel is loaded.
    ''' </summary>
    <VSEditor("tblServiceRequest", "ServiceRequest")>
    Public Property ServiceRequest() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceRequest
            ElseIf LKServiceRequestViewModel IsNot Nothing
                ' In the lookup fallback the value is read from the lookup's "ID" field rather
                ' than from a field named after this property.
                Return LKServiceRequestViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim oOriginalValue As Guid = ItemModel.ServiceRequest
            Dim bChanged As Boolean = ChangePropertyValue(ItemModel.ServiceRequest, value, NameOf(ServiceRequest))
            If bChanged
                RaisePropertyChanged(NameOf(ServiceRequest))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)(NameOf(ServiceRequest), oOriginalValue)
        End Set
    End Property

    Public ReadOnly Property ServiceRequest_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc(NameOf(ServiceRequest), sValue) = False Then sValue = XperiosLanguage.GetLanguageString(NameOf(ServiceRequest), "Service Request")
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike most fields, there is no Read-mode emptiness test, so the field is shown whenever
    ''' user code does not decide.
    ''' </summary>
    Public ReadOnly Property ServiceRequest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceRequest))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceRequest_ToolTip As String
        Get
            Dim sValue As String = UserDefinedToolTip(NameOf(ServiceRequest))
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString(NameOf(ServiceRequest_ToolTip), "Enter Service Request")
            Return sValue
        End Get
    End Property
#End Region
#Region " ServiceType "
    ''' <summary>
    ''' A required link. Changing it also re-announces the lookup selection
    ''' ServiceType_ServiceTypeLK.
    ''' </summary>
    <VSEditor("tblServiceRequest", "ServiceType")>
    Public Property ServiceType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            ElseIf LKServiceRequestViewModel IsNot Nothing
                Return LKServiceRequestViewModel.GetValue(Of Guid)(NameOf(ItemModel.ServiceType))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim oOriginalValue As Guid = ItemModel.ServiceType
            Dim bChanged As Boolean = ChangePropertyValue(ItemModel.ServiceType, value, NameOf(ServiceType))
            If bChanged
                RaisePropertyChanged(NameOf(ServiceType))
                ' Keeps the bound lookup selection in step with the raw value.
                RaisePropertyChanged(NameOf(ServiceType_ServiceTypeLK))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)(NameOf(ServiceType), oOriginalValue)
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc(NameOf(ServiceType), sValue) = False Then sValue = XperiosLanguage.GetLanguageString(NameOf(ServiceType), "Service Type")
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim sValue As String = UserDefinedToolTip(NameOf(ServiceType))
            If sValue = "" Then sValue = XperiosLanguage.GetLanguageString(NameOf(ServiceType_ToolTip), "Enter Service Type")
            Return sValue
        End Get
    End Property
#End Region
#Region " Status "
    ''' <summary>
    ''' When user code supplies no formatted value, the one-letter Status code is mapped to display
    ''' text. For example, "P" gives "Processed".
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim sValue As String = ""
            ' When UserGetFormattedValue returns True, the text it placed in sValue is returned
            ' unchanged.
            If UserGetFormattedValue(NameOf(Status), sValue) = False Then
                Select Case Status
                    Case "B"
                        Return "Basket"
                    Case "C"
                        Return "Cancelled"
                    Case "D"
                        Return "Declained By Teacher"
                    Case "I"
                        Return "InReview"
                    Case "P"
                        Return "Processed"
                    Case "R"
                        Return "Requires Approval"
                    Case "W"
                        Return "Waiting"
                    ' Unknown codes, including an empty or null Status, format as an empty string.
                    Case Else
                        Return ""
                End Select
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Stores a single-character code (MaxLength 1). Status_Formatted translates that code into
    ''' display text.
    ''' </summary>
    <VSEditor("tblServiceRequest", "Status", MaxLength:=1)>
    Public Property Status() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "B"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf LKServiceRequestViewModel IsNot Nothing
                Return LKServiceRequestViewModel.GetValue(Of String)(NameOf(ItemModel.Status))
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A null value is ignored before any other check, so a binding cannot set Status to
            ' Nothing. An empty string still passes through.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oOriginalValue As String = ItemModel.Status
            Dim bChanged As Boolean = ChangePropertyValue(ItemModel.Status, value, NameOf(Status))
            If bChanged
                RaisePropertyChanged(NameOf(Status))
                ' Status_Formatted derives from this code, so it is re-announced with it.
                RaisePropertyChanged(NameOf(Status_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)(NameOf(Status), oOriginalValue)
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc(NameOf(Status), sValue) = False Then sValue = XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
            Return sValue
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ListModificationViewMode.Read
                            ' Nothing equals "" in this comparison, so a null or empty Status
                            ' hides the field in Read mode.
                            If Status = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#Region " Status dropdown "

    ''' <summary>
    ''' Controls whether the Basket choice appears in the status list. Unlike the field-level
    ''' checks, it ignores ViewMode and shows unless user code hides it.
    ''' </summary>
    Public ReadOnly Property Status_Basket_Visible As Boolean
        Get
            ' The visibility key is a literal string rather than a NameOf, so user code must use
            ' this exact name.
            Select Case UserCodeCheckVisibility("Status_Basket")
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

    ''' <summary>
    ''' The same rule applies to the Cancelled choice, keyed "Status_Cancelled".
    ''' </summary>
    Public ReadOnly Property Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Cancelled")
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

    ''' <summary>
    ''' The same rule applies to the declined choice, keyed "Status_DeclinedByTeacher".
    ''' </summary>
    Public ReadOnly Property Status_DeclinedByTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_DeclinedByTeacher")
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

    ''' <summary>
    ''' The same rule applies to the InReview choice, keyed "Status_InReview".
    ''' </summary>
    Public ReadOnly Property Status_InReview_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_InReview")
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

    ''' <summary>
    ''' The same rule applies to the Processed choice, keyed "Status_Processed".
    ''' </summary>
    Public ReadOnly Property Status_Processed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Processed")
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

    ''' <summary>
    ''' The same rule applies to the approval choice, keyed "Status_RequiresApproval". Only a Show
    ''' result or Notspecified makes it visible.
    ''' </summary>
    Public ReadOnly Property Status_RequiresApproval_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_RequiresApproval")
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

#End Region
#End Region
#End Region
End Class
