' Supplies a grid of service request rows with column header text, change tracking and five lookup
' lists. Each header label uses a user-defined label when one exists, and otherwise a translated
' string with an English default. IncrementUpdateStages scans the row view models and raises the
' root view model's stage counter when any row's model has been added, modified or deleted. One
' switch, IsDependancyViewModel, is set in the constructor and governs every lookup. When it is
' True, each full and filtered list is fetched from ParentViewModel by property name. When it is
' False, LoadLookupsAsync fills the private fields once through data proxies and raises change
' notifications so bound controls re-read the lists.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class ServiceRequestViewModelCollection

    ' Main Constructor
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        ' The base constructor runs before any of the fields below are set, so it cannot rely on
        ' the root, the parent or the dependency flag.
        MyBase.New()

        ' RootViewModel is the object whose UpdateStages counter IncrementUpdateStages raises, so
        ' passing Nothing here leaves that method doing nothing until a root is set.
        SetRootViewModel(RootViewModel)
        ' In dependency mode every lookup getter calls GetValue on this parent. It must therefore
        ' be non-Nothing and expose properties with the same names, such as AcademicYearLK and
        ' AvailableAcademicYearLK.
        Me.ParentViewModel = ParentViewModel
        ' True (the default) makes every lookup list below come from ParentViewModel, and
        ' LoadLookupsAsync then loads nothing from the server.
        Me.IsDependancyViewModel = IsDependancyViewModel
        ' This is assigned before InitialiseViewModel, so that call already sees False.
        ComplexViewModel = False
        ' This runs last, after the root, the parent and the dependency flag are set, so it sees
        ' the final values.
        Me.InitialiseViewModel()
    End Sub

#Region "Column Labels"
    ''' <summary>
    ''' Each label is recomputed on every read. Nothing here caches the result or raises a change
    ''' notification when the user label or the language changes, so a binding shows a new label
    ''' only when it reads the property again.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            ' A user-defined label wins. Otherwise the translated string for the key is used, with
            ' the English text as the fallback. The same pattern repeats for every column label
            ' below.
            If Not UserGetLabelDsc("AcademicYear", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' The same key string goes to both the user label lookup and the translation lookup, so
    ''' renaming a column means changing it in both calls. Only the English fallback adds spaces, so
    ''' the key ActivityRate falls back to the text Activity Rate.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("ActivityRate", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Booker_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Booker", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("Booker", "Booker")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ContactCategory_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("ContactCategory", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' A user label stored under DateApprovedByTeacher replaces the whole text. Nothing from the
    ''' translation or the fallback is combined with it.
    ''' </summary>
    Public ReadOnly Property DateApprovedByTeacher_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("DateApprovedByTeacher", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("DateApprovedByTeacher", "Date Approved By Teacher")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property DateProcessed_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("DateProcessed", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("DateProcessed", "Date Processed")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Debtor_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Debtor", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Duration_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Duration", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("Duration", "Duration")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property FromDate_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("FromDate", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Notes_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Notes", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("ProspectusItem", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Quantity_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Quantity", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property RequestDate_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("RequestDate", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("RequestDate", "Request Date")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("ResourceGroup", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' ResourceID and VenueID get only a column label here. Unlike ResourceGroup and ServiceType,
    ''' they have no lookup list or filtered list in this class.
    ''' </summary>
    Public ReadOnly Property ResourceID_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("ResourceID", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ServiceRequest_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("ServiceRequest", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("ServiceRequest", "Service Request")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("ServiceType", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Status_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Status", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("Status", "Status")
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' TermRequired1 to TermRequired6 are six independent keys. A user label set for one term
    ''' column leaves the other five on their translated or default text.
    ''' </summary>
    Public ReadOnly Property TermRequired1_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("TermRequired1", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("TermRequired1", "Term Required 1")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property TermRequired2_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("TermRequired2", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("TermRequired2", "Term Required 2")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property TermRequired3_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("TermRequired3", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("TermRequired3", "Term Required 3")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property TermRequired4_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("TermRequired4", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("TermRequired4", "Term Required 4")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property TermRequired5_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("TermRequired5", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("TermRequired5", "Term Required 5")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property TermRequired6_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("TermRequired6", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("TermRequired6", "Term Required 6")
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("VenueID", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            Return ReturnValue
        End Get
    End Property
#End Region

    ' Process
    Public Sub IncrementUpdateStages()
        ' Without a root view model there is no stage counter to bump, so nothing happens.
        If RootViewModel IsNot Nothing Then
            ' This starts False and becomes True only if at least one row passes the test below.
            Dim DataChanged As Boolean
            ' The query walks every row in VmList. An empty list gives a count of 0, so an empty
            ' grid never raises the counter.
            With Me.VmList
                ' Rows whose ItemModelBase is Nothing never count as changed.
                DataChanged = (.Where(
                        Function(x)
                            ' Any one of the three states marks the whole list as changed. The
                            ' query does not tell added, modified and deleted rows apart.
                            Return (x.ItemModelBase IsNot Nothing) AndAlso (x.ItemModelBase.IsAddedOrModifiedOrDeleted)
                        End Function
                    ).Count() <> 0)
            End With
            ' The counter goes up by at most one per call, however many rows changed. For example,
            ' three modified rows and one deleted row still add 1, and an unchanged list adds 0.
            If DataChanged Then RootViewModel.UpdateStages += 1
        End If
    End Sub

#Region "AcademicYear"
    ''' <summary>
    ''' This field holds the loaded list, but the getter returns it only in non-dependency mode. It
    ''' stays Nothing until LoadLookupsAsync or the setter assigns it.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Public Property AcademicYearLK As List(Of Tortenix.Xperios.ViewModels.LKAcademicYearViewModel)
        Get
            ' In dependency mode the list is read from the parent by property name. The string
            ' must match the parent's property name exactly, or the parent cannot resolve it.
            If Me.IsDependancyViewModel Then
                ' Nothing is cached in this getter. Each read goes back to the parent and gets
                ' whatever list the parent holds at that moment.
                Return ParentViewModel.GetValue(Of List(Of Tortenix.Xperios.ViewModels.LKAcademicYearViewModel))("AcademicYearLK")
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of Tortenix.Xperios.ViewModels.LKAcademicYearViewModel))
            ' The value is always stored here, but the getter only reads it back when
            ' IsDependancyViewModel is False.
            m_AcademicYearLK = value
        End Set
    End Property
    ''' <summary>
    ''' FilterLookup runs on every read of this property. In non-dependency mode, before
    ''' LoadLookupsAsync has filled AcademicYearLK, the list passed to it is still Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of Tortenix.Xperios.ViewModels.LKAcademicYearViewModel)
        Get
            If Me.IsDependancyViewModel Then
                ' The parent supplies its own filtered list, so FilterLookup is not applied here
                ' in dependency mode.
                Return ParentViewModel.GetValue(Of List(Of Tortenix.Xperios.ViewModels.LKAcademicYearViewModel))("AvailableAcademicYearLK")
            Else
                ' The "AcademicYear" key passed to FilterLookup names the column the filter
                ' applies to. The same pattern holds for the other lookups below.
                Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            End If
        End Get
    End Property
#End Region
#Region "ActivityRate"
    ''' <summary>
    ''' This follows the AcademicYear layout. The private field is the store for non-dependency
    ''' mode, and otherwise the parent's ActivityRateLK is used.
    ''' </summary>
    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
    Public Property ActivityRateLK As List(Of Tortenix.Xperios.ViewModels.LKActivityRateViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of Tortenix.Xperios.ViewModels.LKActivityRateViewModel))("ActivityRateLK")
            Else
                Return m_ActivityRateLK
            End If
        End Get
        Set(value As List(Of Tortenix.Xperios.ViewModels.LKActivityRateViewModel))
            m_ActivityRateLK = value
        End Set
    End Property
    ''' <summary>
    ''' The filter uses the ActivityRate column key. In dependency mode the parent must expose a
    ''' property named exactly AvailableActivityRateLK.
    ''' </summary>
    Public ReadOnly Property AvailableActivityRateLK As List(Of Tortenix.Xperios.ViewModels.LKActivityRateViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of Tortenix.Xperios.ViewModels.LKActivityRateViewModel))("AvailableActivityRateLK")
            Else
                Return FilterLookup(Of LKActivityRateViewModel)("ActivityRate", ActivityRateLK)
            End If
        End Get
    End Property
#End Region
#Region "ProspectusItem"
    ''' <summary>
    ''' This field is filled only by LoadLookupsAsync or by an outside assignment through
    ''' ProspectusItemLK.
    ''' </summary>
    Private m_ProspectusItemLK As List(Of LKProspectusItemViewModel)
    Public Property ProspectusItemLK As List(Of Tortenix.Xperios.ViewModels.LKProspectusItemViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of Tortenix.Xperios.ViewModels.LKProspectusItemViewModel))("ProspectusItemLK")
            Else
                Return m_ProspectusItemLK
            End If
        End Get
        Set(value As List(Of Tortenix.Xperios.ViewModels.LKProspectusItemViewModel))
            m_ProspectusItemLK = value
        End Set
    End Property
    ''' <summary>
    ''' The name of the Available list must match the string LoadLookupsAsync passes to
    ''' RaisePropertyChanged, or bound controls will not refresh after the load.
    ''' </summary>
    Public ReadOnly Property AvailableProspectusItemLK As List(Of Tortenix.Xperios.ViewModels.LKProspectusItemViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of Tortenix.Xperios.ViewModels.LKProspectusItemViewModel))("AvailableProspectusItemLK")
            Else
                Return FilterLookup(Of LKProspectusItemViewModel)("ProspectusItem", ProspectusItemLK)
            End If
        End Get
    End Property
#End Region
#Region "ResourceGroup"
    ''' <summary>
    ''' This is the ResourceGroup store for non-dependency mode. It is unrelated to the ResourceID
    ''' column, which has no lookup here.
    ''' </summary>
    Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Public Property ResourceGroupLK As List(Of Tortenix.Xperios.ViewModels.LKResourceGroupViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of Tortenix.Xperios.ViewModels.LKResourceGroupViewModel))("ResourceGroupLK")
            Else
                Return m_ResourceGroupLK
            End If
        End Get
        Set(value As List(Of Tortenix.Xperios.ViewModels.LKResourceGroupViewModel))
            m_ResourceGroupLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filtered by the ResourceGroup key. In non-dependency mode the input is ResourceGroupLK,
    ''' which reads back m_ResourceGroupLK.
    ''' </summary>
    Public ReadOnly Property AvailableResourceGroupLK As List(Of Tortenix.Xperios.ViewModels.LKResourceGroupViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of Tortenix.Xperios.ViewModels.LKResourceGroupViewModel))("AvailableResourceGroupLK")
            Else
                Return FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", ResourceGroupLK)
            End If
        End Get
    End Property
#End Region
#Region "ServiceType"
    ''' <summary>
    ''' ServiceTypeLK is the last of the five lookups that LoadLookupsAsync fills, so it is still
    ''' Nothing while the earlier proxy calls are pending.
    ''' </summary>
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Public Property ServiceTypeLK As List(Of Tortenix.Xperios.ViewModels.LKServiceTypeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of Tortenix.Xperios.ViewModels.LKServiceTypeViewModel))("ServiceTypeLK")
            Else
                Return m_ServiceTypeLK
            End If
        End Get
        Set(value As List(Of Tortenix.Xperios.ViewModels.LKServiceTypeViewModel))
            m_ServiceTypeLK = value
        End Set
    End Property
    ''' <summary>
    ''' In dependency mode this returns the parent's own filtered ServiceType list, and FilterLookup
    ''' is not called here.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLK As List(Of Tortenix.Xperios.ViewModels.LKServiceTypeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of Tortenix.Xperios.ViewModels.LKServiceTypeViewModel))("AvailableServiceTypeLK")
            Else
                Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
            End If
        End Get
    End Property
#End Region

    ' Lookups
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' LookupsLoaded makes this a one-time load. Later calls return straight away without
        ' contacting the server.
        If Not LookupsLoaded Then
            ' Dependency view models read their lookups from the parent, so no proxy calls are
            ' made for them.
            If Not Me.IsDependancyViewModel Then
                ' AcademicYearLK
                With Await New AcademicYearProxy(Me.UseMaster, False).AcademicYearLookupAsync("")
                    ' Each lookup is awaited in turn, so the five server calls run one after
                    ' another, not in parallel.
                    Dim lk As New List(Of LKAcademicYearViewModel)
                    ' Success decides between the converted list and an empty one. ModelList is
                    ' read only when Success is True.
                    If (.Success) Then
                        For Each itm As LKAcademicYearModel In .ModelList
                            ' Each server model is wrapped in a new view model in the order
                            ' received. For example, three academic years from the proxy give a
                            ' three-item list in the same order.
                            lk.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = itm})
                        Next
                        ' Assigning through the property stores the list in m_AcademicYearLK. This
                        ' branch runs only when IsDependancyViewModel is False, so the getter
                        ' returns this same list.
                        Me.AcademicYearLK = lk
                    Else
                        ' When the call fails, an empty list is stored instead of Nothing.
                        ' FilterLookup and bound grids then always receive a list.
                        Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
                    End If
                End With
                ' These notifications come after the assignment, so bindings re-read the filtered
                ' list and the display name against the new data.
                RaisePropertyChanged("AvailableAcademicYearLK")
                ' The strings passed to RaisePropertyChanged must match the property names
                ' exactly, or bound controls will not refresh.
                RaisePropertyChanged("AcademicYear_DisplayName")
                ' ActivityRateLK
                With Await New ActivityRateProxy(Me.UseMaster, False).ActivityRateLookupAsync("")
                    ' Each block declares its own lk inside its With, so the five lookups never
                    ' share a list object.
                    Dim lk As New List(Of LKActivityRateViewModel)
                    ' A failed ActivityRate call does not stop the blocks after it.
                    ' ProspectusItem, ResourceGroup and ServiceType still load, and only
                    ' ActivityRateLK ends up empty.
                    If (.Success) Then
                        For Each itm As LKActivityRateModel In .ModelList
                            lk.Add(New LKActivityRateViewModel With {.LKActivityRateModel = itm})
                        Next
                        Me.ActivityRateLK = lk
                    Else
                        Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
                    End If
                End With
                ' A binding that reads AvailableActivityRateLK before this point, during the first
                ' load, sees FilterLookup applied to Nothing, because the field has only just been
                ' set.
                RaisePropertyChanged("AvailableActivityRateLK")
                RaisePropertyChanged("ActivityRate_DisplayName")
                ' ProspectusItemLK
                With Await New ProspectusItemProxy(Me.UseMaster, False).ProspectusItemLookupAsync("")
                    Dim lk As New List(Of LKProspectusItemViewModel)
                    If (.Success) Then
                        For Each itm As LKProspectusItemModel In .ModelList
                            ' A proxy that reports success with no items gives an empty list here
                            ' too, the same result as a failure, so the two cases cannot be told
                            ' apart afterwards.
                            lk.Add(New LKProspectusItemViewModel With {.LKProspectusItemModel = itm})
                        Next
                        ' If an awaited proxy call throws instead of returning a failed result,
                        ' the exception leaves this method before LookupsLoaded is set. Lists
                        ' already assigned stay, and the next call starts again with AcademicYear.
                        Me.ProspectusItemLK = lk
                    Else
                        Me.ProspectusItemLK = New List(Of LKProspectusItemViewModel)
                    End If
                End With
                RaisePropertyChanged("AvailableProspectusItemLK")
                ' The display-name notification follows the list notification. A display name that
                ' depends on the new list is then read only after the list is in place.
                RaisePropertyChanged("ProspectusItem_DisplayName")
                ' ResourceGroupLK
                With Await New ResourceGroupProxy(Me.UseMaster, False).ResourceGroupLookupAsync("")
                    Dim lk As New List(Of LKResourceGroupViewModel)
                    If (.Success) Then
                        For Each itm As LKResourceGroupModel In .ModelList
                            ' Each ResourceGroup model becomes one view model, so the list length
                            ' equals the ModelList count. For example, five groups give five
                            ' entries.
                            lk.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = itm})
                        Next
                        ' This assignment completes before the ServiceType proxy is called, so
                        ' ResourceGroupLK is usable while the last lookup is still loading.
                        Me.ResourceGroupLK = lk
                    Else
                        Me.ResourceGroupLK = New List(Of LKResourceGroupViewModel)
                    End If
                End With
                RaisePropertyChanged("AvailableResourceGroupLK")
                RaisePropertyChanged("ResourceGroup_DisplayName")
                ' ServiceTypeLK
                With Await New ServiceTypeProxy(Me.UseMaster, False).ServiceTypeLookupAsync("")
                    Dim lk As New List(Of LKServiceTypeViewModel)
                    ' Every block has the same shape, so a new lookup added here needs its own
                    ' proxy call, conversion loop, empty-list fallback and both notifications.
                    If (.Success) Then
                        For Each itm As LKServiceTypeModel In .ModelList
                            lk.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = itm})
                        Next
                        ' Only a successful ServiceType call reaches this line. The matching
                        ' empty-list assignment below runs on failure.
                        Me.ServiceTypeLK = lk
                    Else
                        Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
                    End If
                End With
                RaisePropertyChanged("AvailableServiceTypeLK")
                ' This is the final notification in the load. After it, all five Available lists
                ' have been announced, and the filtered ServiceType list is current.
                RaisePropertyChanged("ServiceType_DisplayName")
            End If
            ' This is set even when some or all of the server calls failed, so a failed load
            ' leaves empty lists and is not retried.
            LookupsLoaded = True
        End If
        ' The result is always True. Failures show up only as empty lookup lists, never through
        ' this return value.
        Return True
    End Function

End Class
