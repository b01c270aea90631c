' Holds the service type lookup list for the view layer and works out which of its items a picker
' shows. LoadLookupItemsAsync fills VMLK from ServiceTypeProxy and wraps each model in an
' LKServiceTypeViewModel that points back to this collection. It may then auto-select an item.
' VMFilteredLK narrows VMLK in one of three ways: by an ID match, by the base or category filter
' from GetFilteredLKList, or by a description prefix. It also caps how many items come back. The
' category Include flags feed GetFilteredLKList, and their setters and ShowFilterChanged raise
' change notices so bound views re-read the list. SetSelectedAsync picks from that filtered list,
' so whatever filters are active when it runs shape the selection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKServiceTypeViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Recomputed on every Get. It returns a deferred LINQ query, so items are produced when the
    ''' caller enumerates it, using VMLK, LKFilter and the flags as they are at that moment.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKServiceTypeViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 has the shape Guid.ToString gives
            ' (xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx), so it is treated as an ID rather than as
            ' text. The compare is an exact string match, so it succeeds only when the hex letters
            ' are lowercase, as Guid.ToString writes them. This branch skips both the archive
            ' filter and the take limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID.ToString = LKFilter)
            Else
                ' The Try covers only the building of the query. Where and Take run lazily, so an
                ' error inside a lambda, such as ToLower on a Nothing ServiceTypeDsc, is raised
                ' later when the result is enumerated.
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    End If

                    ' When the category filter is active, GetFilteredLKList returns at worst an
                    ' empty sequence, never Nothing. So the prefix branch below is reached only
                    ' when the base implementation yields Nothing.
                    Dim vmFiltered As IEnumerable(Of LKServiceTypeViewModel) = GetFilteredLKList()

                    If vmFiltered IsNot Nothing Then
                        ' LookupTakeNo caps the count after archive filtering. Example: with
                        ' LookupTakeNo 50 and 80 matches, 10 of them archived, the non-archive
                        ' view shows the first 50 of the 70 live items in sequence order.
                        If XperiosViewModel.IncludeArchive Then
                            Return vmFiltered.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            ' Not x.Archive = True parses as Not (x.Archive = True), so it keeps
                            ' items whose Archive is not True.
                            Return vmFiltered.Where(Function(x) Not x.Archive = True).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        ' Fallback text filter: a prefix match of ServiceTypeDsc against LKFilter,
                        ' with ToLower on both sides. Filter "Pi" matches "piano group" and
                        ' "Piano" but not "Group piano". An empty filter matches every item, since
                        ' any string starts with an empty string.
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Where(Function(x) x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive = True).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' Backing store for VMLK. Only the setter assigns it, so the CollectionChanged handler always
    ''' follows the current collection.
    ''' </summary>
    Private m_vmLK As ObjectModel.ObservableCollection(Of LKServiceTypeViewModel)
    Public Property VMLK As ObjectModel.ObservableCollection(Of LKServiceTypeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObjectModel.ObservableCollection(Of LKServiceTypeViewModel))
            ' The outgoing collection is unhooked before the swap so that only the current VMLK
            ' raises into ListChanged. Assigning the same instance again removes and then re-adds
            ' the handler, which leaves exactly one subscription.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            ' Raised after the swap, so listeners reading VMLK see the new collection. The
            ' filtered list is not raised here; LoadLookupItemsAsync raises VMFilteredLK itself.
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    ''' <summary>
    ''' Target of VMLK's CollectionChanged. It receives every Add made while LoadLookupItemsAsync
    ''' fills the list.
    ''' </summary>
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Asks the item with the given ID to refresh itself through LookupChanged. The ID must be in
    ''' VMLK: with no match, FirstOrDefault yields Nothing and the call throws
    ''' NullReferenceException. If the ID appears more than once, only the first item is refreshed.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged()
    End Sub

    ''' <summary>
    ''' Sets the base class's additional filter flags for this lookup. GetFilteredLKList reads
    ''' ShowAdditionalFilterOff to choose between the base filter and the category flags.
    ''' </summary>
    Public Sub New()
        ShowAdditionalFilterArea = True
        ShowAdditionalFilterOn = True
    End Sub

    ''' <summary>
    ''' The Label properties give captions keyed by name through XperiosLanguage, with an English
    ''' text also passed. They are looked up fresh on every Get, not cached.
    ''' </summary>
    Public ReadOnly Property Allowance_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Allowance", "Allowance")
        End Get
    End Property
    Public ReadOnly Property Audition_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Audition", "Audition")
        End Get
    End Property
    Public ReadOnly Property Centre_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Centre", "Centre")
        End Get
    End Property
    Public ReadOnly Property Centre1To1_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Centre1To1", "Centre 1 To 1")
        End Get
    End Property
    Public ReadOnly Property Event_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Event", "Event")
        End Get
    End Property
    Public ReadOnly Property ExamSession_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
        End Get
    End Property
    Public ReadOnly Property Group_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Group", "Group")
        End Get
    End Property
    Public ReadOnly Property Home1To1_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Home1To1", "Home 1 To 1")
        End Get
    End Property
    Public ReadOnly Property IndirectTuition_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IndirectTuition", "Indirect Tuition")
        End Get
    End Property
    Public ReadOnly Property OrganisationHire_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("OrganisationHire", "Organisation Hire")
        End Get
    End Property
    Public ReadOnly Property PupilHire_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilHire", "Pupil Hire")
        End Get
    End Property
    Public ReadOnly Property SchoolDirectTuition_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SchoolDirectTuition", "School Direct Tuition")
        End Get
    End Property
    Public ReadOnly Property School1To1_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("School1To1", "School 1 To 1")
        End Get
    End Property
    Public ReadOnly Property Study_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Study", "Study")
        End Get
    End Property
    Public ReadOnly Property ScheduledPurchases_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ScheduledPurchases", "Scheduled Purchases")
        End Get
    End Property
    Public ReadOnly Property ResourcePurchases_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ResourcePurchases", "Resource Purchases")
        End Get
    End Property

    Private m_IncludeAllowance As Boolean
    ''' <summary>
    ''' The flag and the filtered list are raised only when ChangePropertyValue returns True, so
    ''' setting the same value again raises nothing. GetFilteredLKList pairs this flag with category
    ''' 11, IncludeCentre with 1, IncludeEvent with 2, and so on.
    ''' </summary>
    Public Property IncludeAllowance As Boolean
        Get
            Return m_IncludeAllowance
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeAllowance, value) Then
                RaisePropertyChanged("IncludeAllowance")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeAudition As Boolean
    Public Property IncludeAudition As Boolean
        Get
            Return m_IncludeAudition
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeAudition, value) Then
                RaisePropertyChanged("IncludeAudition")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeCentre As Boolean
    Public Property IncludeCentre As Boolean
        Get
            Return m_IncludeCentre
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeCentre, value) Then
                RaisePropertyChanged("IncludeCentre")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeCentre1To1 As Boolean
    Public Property IncludeCentre1To1 As Boolean
        Get
            Return m_IncludeCentre1To1
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeCentre1To1, value) Then
                RaisePropertyChanged("IncludeCentre1To1")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeEvent As Boolean
    Public Property IncludeEvent As Boolean
        Get
            Return m_IncludeEvent
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeEvent, value) Then
                RaisePropertyChanged("IncludeEvent")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeExamSession As Boolean
    Public Property IncludeExamSession As Boolean
        Get
            Return m_IncludeExamSession
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeExamSession, value) Then
                RaisePropertyChanged("IncludeExamSession")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeGroup_Label As Boolean
    Public Property IncludeGroup_Label As Boolean
        Get
            Return m_IncludeGroup_Label
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeGroup_Label, value) Then
                RaisePropertyChanged("IncludeGroup_Label")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeGroup As Boolean
    Public Property IncludeGroup As Boolean
        Get
            Return m_IncludeGroup
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeGroup, value) Then
                RaisePropertyChanged("IncludeGroup")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeHome1To1 As Boolean
    Public Property IncludeHome1To1 As Boolean
        Get
            Return m_IncludeHome1To1
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeHome1To1, value) Then
                RaisePropertyChanged("IncludeHome1To1")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeIndirectTuition As Boolean
    Public Property IncludeIndirectTuition As Boolean
        Get
            Return m_IncludeIndirectTuition
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeIndirectTuition, value) Then
                RaisePropertyChanged("IncludeIndirectTuition")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeOrganisationHire As Boolean
    Public Property IncludeOrganisationHire As Boolean
        Get
            Return m_IncludeOrganisationHire
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeOrganisationHire, value) Then
                RaisePropertyChanged("IncludeOrganisationHire")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludePupilHire As Boolean
    Public Property IncludePupilHire As Boolean
        Get
            Return m_IncludePupilHire
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludePupilHire, value) Then
                RaisePropertyChanged("IncludePupilHire")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeSchoolDirectTuition As Boolean
    Public Property IncludeSchoolDirectTuition As Boolean
        Get
            Return m_IncludeSchoolDirectTuition
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeSchoolDirectTuition, value) Then
                RaisePropertyChanged("IncludeSchoolDirectTuition")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeSchool1To1 As Boolean
    Public Property IncludeSchool1To1 As Boolean
        Get
            Return m_IncludeSchool1To1
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeSchool1To1, value) Then
                RaisePropertyChanged("IncludeSchool1To1")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeStudy As Boolean
    Public Property IncludeStudy As Boolean
        Get
            Return m_IncludeStudy
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeStudy, value) Then
                RaisePropertyChanged("IncludeStudy")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeSchedulePurchases As Boolean
    Public Property IncludeSchedulePurchases As Boolean
        Get
            Return m_IncludeSchedulePurchases
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeSchedulePurchases, value) Then
                RaisePropertyChanged("IncludeSchedulePurchases")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeResourcePurchases As Boolean
    Public Property IncludeResourcePurchases As Boolean
        Get
            Return m_IncludeResourcePurchases
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeResourcePurchases, value) Then
                RaisePropertyChanged("IncludeResourcePurchases")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Clears the sixteen category flags read by GetFilteredLKList through their fields rather than
    ''' their setters. That way the filtered list is raised once instead of once per flag. Each flag
    ''' name is then raised so bound check boxes clear too, even for flags that were already False.
    ''' </summary>
    Public Overrides Sub ShowFilterChanged()
        m_IncludeAllowance = False
        m_IncludeAudition = False
        m_IncludeCentre = False
        m_IncludeCentre1To1 = False
        m_IncludeEvent = False
        m_IncludeExamSession = False
        m_IncludeGroup = False
        m_IncludeHome1To1 = False
        m_IncludeIndirectTuition = False
        m_IncludeOrganisationHire = False
        m_IncludePupilHire = False
        m_IncludeSchool1To1 = False
        m_IncludeSchoolDirectTuition = False
        m_IncludeStudy = False
        m_IncludeSchedulePurchases = False
        m_IncludeResourcePurchases = False

        RaisePropertyChanged("vmFilteredLK")
        RaisePropertyChanged("IncludeAllowance")
        RaisePropertyChanged("IncludeAudition")
        RaisePropertyChanged("IncludeCentre")
        RaisePropertyChanged("IncludeCentre1To1")
        RaisePropertyChanged("IncludeEvent")
        RaisePropertyChanged("IncludeExamSession")
        RaisePropertyChanged("IncludeGroup")
        RaisePropertyChanged("IncludeHome1To1")
        RaisePropertyChanged("IncludeIndirectTuition")
        RaisePropertyChanged("IncludeOrganisationHire")
        RaisePropertyChanged("IncludePupilHire")
        RaisePropertyChanged("IncludeSchool1To1")
        RaisePropertyChanged("IncludeSchoolDirectTuition")
        RaisePropertyChanged("IncludeStudy")
        RaisePropertyChanged("IncludeSchedulePurchases")
        RaisePropertyChanged("IncludeResourcePurchases")
    End Sub

    ''' <summary>
    ''' When ShowAdditionalFilterOff is False, the base filter applies. Otherwise the result is
    ''' built from the category flags: for each flag that is on, VMLK items of that flag's category
    ''' are added if their description starts with LKFilter (ignoring case), or all of them are
    ''' added when LKFilter is empty. The whole set is then sorted by ServiceTypeDsc.
    ''' </summary>
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        If Not ShowAdditionalFilterOff Then
            Return MyBase.GetFilteredLKList()
        Else
            ' Starting from an empty sequence means that with no flag on the result is empty
            ' rather than Nothing. VMFilteredLK then shows no items instead of falling back to the
            ' plain text filter.
            Dim vmFiltered As IEnumerable(Of LKServiceTypeViewModel) = Enumerable.Empty(Of LKServiceTypeViewModel)

            ' Union would drop repeats under the items' default equality, but each item has one
            ' ServiceTypeCategory, so the per-flag sets do not overlap. Example: with
            ' IncludeCentre and IncludeEvent on and LKFilter "pi", the result is the category 1
            ' and category 2 items starting with "pi". Union is deferred like Where, so VMLK and
            ' LKFilter are read at enumeration.
            If IncludeAllowance Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 11 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeAudition Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 5 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeCentre Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 1 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeCentre1To1 Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 12 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeEvent Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 2 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeExamSession Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 7 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeGroup Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 4 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeHome1To1 Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 14 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeIndirectTuition Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 10 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeOrganisationHire Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 8 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludePupilHire Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 6 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeSchool1To1 Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 13 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeSchoolDirectTuition Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 3 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeStudy Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 9 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeSchedulePurchases Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 15 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))
            If IncludeResourcePurchases Then vmFiltered = Enumerable.Union(vmFiltered, VMLK.Where(Function(x) x.ServiceTypeCategory = 16 AndAlso (LKFilter = "" OrElse x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower))))

            ' Sorted with the default string comparer before VMFilteredLK applies its take limit.
            ' So that limit keeps the alphabetically first matches, not the first ones in VMLK.
            Return vmFiltered.OrderBy(Function(x) x.ServiceTypeDsc)
        End If
    End Function

    ''' <summary>
    ''' Replaces VMLK with a fresh collection built from ServiceTypeProxy's lookup for Predicate,
    ''' optionally selects a default item, and then raises VMFilteredLK. The reply is returned
    ''' whether or not it succeeded, so the caller can check Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim serviceTypeReply As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await New ServiceTypeProxy().ServiceTypeLookupAsync(Predicate)

        If Not serviceTypeReply.Success Then
            ' On failure VMLK becomes an empty collection rather than Nothing. VMFilteredLK then
            ' yields an empty sequence instead of Nothing.
            VMLK = New ObjectModel.ObservableCollection(Of LKServiceTypeViewModel)
        Else
            ' The new collection is assigned before it is filled. So the VMLK notice fires while
            ' it is still empty, and each Add then arrives as a CollectionChanged event on
            ' ListChanged.
            VMLK = New ObjectModel.ObservableCollection(Of LKServiceTypeViewModel)
            For Each serviceType In serviceTypeReply.ModelList
                ' ParentCollection ties each item back to this collection.
                VMLK.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = serviceType, .ParentCollection = Me})
            Next
        End If

        ' Runs only when AutoSelect is on and at least one item arrived. Index -1 asks
        ' SetSelectedAsync for the item whose category is All (0), searched in the filtered list
        ' under the current LKFilter and flags.
        If AutoSelect Then
            If VMLK.Count > 0 Then
                Await SetSelectedAsync(-1)
            End If
        End If

        ' Raised after any selection so that views re-read the list built from the new VMLK.
        RaisePropertyChanged("VMFilteredLK")

        Return serviceTypeReply
    End Function

    ''' <summary>
    ''' The category a service type lookup selects when it loads. All (0) is no category of a
    ''' service type of its own (ServiceTypeModel.ServiceTypeCategoryEnum starts at 1).
    ''' </summary>
    Public Enum ServiceTypeCategory As Byte
        All = 0
    End Enum

    ''' <summary>
    ''' Index -1 selects the first filtered item with category All (0). Any other index is a
    ''' position in VMFilteredLK, counted after the archive, category and take limits, so index 2
    ''' picks the third item of the filtered list, not the third of VMLK. With no All item, or an
    ''' index outside the filtered list, Nothing is passed to SetCurrentLKViewModelAsync.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Inside this class, ServiceTypeCategory here names the nested enum, so the test
            ' compares each item's category number with 0.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategory.All).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
