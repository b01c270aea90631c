' Wraps a hire model with lookup view models for six term invoice lines, the hires it was
' transferred or progressed from, and its pupil, each exposed through a read-only property. The
' Ensure methods reload one of these only when it exists but has no Model yet, and the Load
' wrappers simply await them or the class's lookup loaders. Lookup loaders fill related lists, and
' loading related invoices also moves the ledger collection's current entry. A lazily built
' service-type category list, an event relay for invoicing options and a computed latest open
' assignment complete the part.
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel


    ''' <summary>
    ''' Builds the view model around an existing hire model.
    ''' </summary>
    Public Sub New(ByVal Hire As IHireModel)
        ' The parameterless constructor runs first, so its setup is done before Model is assigned
        ' and cannot overwrite it.
        Me.New
        Me.Model = Hire

    End Sub

#Region " Parent Properties "
    Private _TeacherViewModelCollection As Tortenix.Xperios.DataProxy.TeacherDPCollection(Of ITeacherViewModel)

    Private _SchoolGroupCollection As Tortenix.Xperios.DataProxy.SchoolGroupDPCollection(Of ISchoolGroupViewModel)
    Private _LKServiceTypeViewModelCollection As DataProxy.LKServiceTypeDPCollection(Of ILKServiceTypeViewModel)

    Private _LKSchoolViewModelCollection As DataProxy.LKSchoolDPCollection(Of ILKSchoolViewModel)
    Private _LKCentreViewModelCollection As DataProxy.LKCentreDPCollection(Of ILKCentreViewModel)
    Private _LKPupilViewModelCollection As DataProxy.LKPupilDPCollection(Of ILKPupilViewModel)

    Private _LKAcademicYearViewModelCollection As DataProxy.LKAcademicYearDPCollection(Of ILKAcademicYearViewModel)
    Private _LKAcademicYearTermViewModelCollection As DataProxy.LKAcademicYearTermDPCollection(Of ILKAcademicYearTermViewModel)
    Private _LKDLInvoiceLineViewModelCollection As DataProxy.LKDLInvoiceLineDPCollection(Of ILKDLInvoiceLineViewModel)

    Private _HireViewModelCollection As DataProxy.HireDPCollection(Of IHireViewModel)


#End Region

#Region "Parents"


#End Region
    ''' <summary>
    ''' Raised only through OnInvoicingOptionsChanged, which passes the caller's sender and
    ''' arguments on unchanged.
    ''' </summary>
    Public Event InvoicingOptionsChangedE(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Cache behind ServiceTypeCategoryLookup; it stays Nothing until that property is first read.
    ''' </summary>
    Private _ServiceTypeCategorySchoolViewModelCollection As ObjectModel.ObservableCollection(Of KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String))

    ''' <summary>
    ''' Declared WithEvents so Handles clauses can bind to their events; assigning a new object to
    ''' one of these fields unhooks the old instance's handlers and hooks the new one.
    ''' </summary>
    Private WithEvents _Term1InvoiceLineID_DLInvoiceLineLKViewModel As ILKDLInvoiceLineViewModel
    Private WithEvents _Term2InvoiceLineID_DLInvoiceLineLKViewModel As ILKDLInvoiceLineViewModel
    Private WithEvents _Term3InvoiceLineID_DLInvoiceLineLKViewModel As ILKDLInvoiceLineViewModel
    Private WithEvents _Term4InvoiceLineID_DLInvoiceLineLKViewModel As ILKDLInvoiceLineViewModel
    Private WithEvents _Term5InvoiceLineID_DLInvoiceLineLKViewModel As ILKDLInvoiceLineViewModel
    Private WithEvents _Term6InvoiceLineID_DLInvoiceLineLKViewModel As ILKDLInvoiceLineViewModel

    Private WithEvents _TransferedFrom_HireLKViewModel As IHireLKViewModel
    Private WithEvents _ProgressedFrom_HireLKViewModel As IHireLKViewModel

    Private WithEvents _PupilID_PupilLKViewModel As IPupilLKViewModel

    ''' <summary>
    ''' The property has no setter, so the term 1 link can only be changed through the backing field
    ''' inside the class.
    ''' </summary>
    Public Overridable ReadOnly Property Term1InvoiceLineID_DLInvoiceLineLKViewModel As ILKDLInvoiceLineViewModel
        Get
            Return Me._Term1InvoiceLineID_DLInvoiceLineLKViewModel
        End Get
    End Property

    Public Overridable ReadOnly Property Term2InvoiceLineID_DLInvoiceLineLKViewModel As ILKDLInvoiceLineViewModel
        Get
            Return Me._Term2InvoiceLineID_DLInvoiceLineLKViewModel
        End Get
    End Property

    Public Overridable ReadOnly Property Term3InvoiceLineID_DLInvoiceLineLKViewModel As ILKDLInvoiceLineViewModel
        Get
            Return Me._Term3InvoiceLineID_DLInvoiceLineLKViewModel
        End Get
    End Property

    Public Overridable ReadOnly Property Term4InvoiceLineID_DLInvoiceLineLKViewModel As ILKDLInvoiceLineViewModel
        Get
            Return Me._Term4InvoiceLineID_DLInvoiceLineLKViewModel
        End Get
    End Property

    Public Overridable ReadOnly Property Term5InvoiceLineID_DLInvoiceLineLKViewModel As ILKDLInvoiceLineViewModel
        Get
            Return Me._Term5InvoiceLineID_DLInvoiceLineLKViewModel
        End Get
    End Property

    Public Overridable ReadOnly Property Term6InvoiceLineID_DLInvoiceLineLKViewModel As ILKDLInvoiceLineViewModel
        Get
            Return Me._Term6InvoiceLineID_DLInvoiceLineLKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Hire containing the Transfered From
    ''' </summary>
    Public Overridable ReadOnly Property TransferedFrom_HireLKViewModel As IHireLKViewModel
        Get
            Return Me._TransferedFrom_HireLKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Hire containing the Progressed From
    ''' </summary>
    Public Overridable ReadOnly Property ProgressedFrom_HireLKViewModel As IHireLKViewModel
        Get
            Return Me._ProgressedFrom_HireLKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Pupil linked to the Hire.
    ''' </summary>
    Public Overridable ReadOnly Property PupilID_PupilLKViewModel As IPupilLKViewModel
        Get
            Return Me._PupilID_PupilLKViewModel
        End Get
    End Property

#Region "Parent Loads"

    ''' <summary>
    ''' Does nothing when no term 1 invoice line is linked or its Model is already loaded; otherwise
    ''' it awaits a reload. A second call after a successful load therefore makes no further
    ''' request.
    ''' </summary>
    Friend Overridable Async Function EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        If Not Me.Term1InvoiceLineID_DLInvoiceLineLKViewModel Is Nothing AndAlso Me.Term1InvoiceLineID_DLInvoiceLineLKViewModel.Model Is Nothing Then
            Await Me.Term1InvoiceLineID_DLInvoiceLineLKViewModel.ReloadModelAsync()

        End If


    End Function

    ''' <summary>
    ''' Same guard for term 2: a reload happens only when the linked view model exists and its Model
    ''' is Nothing.
    ''' </summary>
    Friend Overridable Async Function EnsureTerm2InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        If Not Me.Term2InvoiceLineID_DLInvoiceLineLKViewModel Is Nothing AndAlso Me.Term2InvoiceLineID_DLInvoiceLineLKViewModel.Model Is Nothing Then
            Await Me.Term2InvoiceLineID_DLInvoiceLineLKViewModel.ReloadModelAsync()

        End If


    End Function


    ''' <summary>
    ''' Same guard for term 4, so repeated calls fetch at most once while the Model stays filled.
    ''' </summary>
    Friend Overridable Async Function EnsureTerm4InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        If Not Me.Term4InvoiceLineID_DLInvoiceLineLKViewModel Is Nothing AndAlso Me.Term4InvoiceLineID_DLInvoiceLineLKViewModel.Model Is Nothing Then
            Await Me.Term4InvoiceLineID_DLInvoiceLineLKViewModel.ReloadModelAsync()

        End If


    End Function


    ''' <summary>
    ''' Same guard for term 6.
    ''' </summary>
    Friend Overridable Async Function EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        If Not Me.Term6InvoiceLineID_DLInvoiceLineLKViewModel Is Nothing AndAlso Me.Term6InvoiceLineID_DLInvoiceLineLKViewModel.Model Is Nothing Then
            Await Me.Term6InvoiceLineID_DLInvoiceLineLKViewModel.ReloadModelAsync()

        End If


    End Function


    ''' <summary>
    ''' Reloads the progressed-from hire lookup only when it is linked and its Model has not been
    ''' loaded.
    ''' </summary>
    Friend Overridable Async Function EnsureProgressedFrom_HireLKLoadedAsync() As Task
        If Not Me.ProgressedFrom_HireLKViewModel Is Nothing AndAlso Me.ProgressedFrom_HireLKViewModel.Model Is Nothing Then
            Await Me.ProgressedFrom_HireLKViewModel.ReloadModelAsync()

        End If


    End Function


    ''' <summary>
    ''' Each Load wrapper awaits the matching Ensure method, so it also skips the fetch when the
    ''' lookup is already loaded or not linked.
    ''' </summary>
    Friend Async Function LoadTerm4InvoiceLineID_DLInvoiceLineLKAsync() As Task
        Await Me.EnsureTerm4InvoiceLineID_DLInvoiceLineLKLoadedAsync()
    End Function

    Friend Async Function LoadTerm5InvoiceLineID_DLInvoiceLineLKAsync() As Task
        Await Me.EnsureTerm5InvoiceLineID_DLInvoiceLineLKLoadedAsync()
    End Function

    Friend Async Function LoadTerm6InvoiceLineID_DLInvoiceLineLKAsync() As Task
        Await Me.EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync()
    End Function

    Friend Async Function LoadTransferedFrom_HireLKAsync() As Task
        Await Me.EnsureTransferedFrom_HireLKLoadedAsync()
    End Function

    Friend Async Function LoadProgressedFrom_HireLKAsync() As Task
        Await Me.EnsureProgressedFrom_HireLKLoadedAsync()
    End Function

    Friend Async Function LoadPupilID_PupilLKAsync() As Task
        Await Me.EnsurePupilID_PupilLKLoadedAsync()
    End Function

    ''' <summary>
    ''' Awaits LoadAssignmentsAsync unconditionally, so it refetches even when assignments are
    ''' already present; ReloadAssignmentsAsync below does the same.
    ''' </summary>
    Friend Async Function RefreshAssignmentsAsync() As Task
        Await Me.LoadAssignmentsAsync()
    End Function

#End Region

#Region "Lookups"

    Friend Async Function LoadTeachersAsync() As Task
        ' The ServerReplyContext is kept in a local but not examined, so this method neither
        ' reports nor acts on its contents.
        Dim reply As Tortenix.Xperios.Core.ServerReplyContext = Await Me.LoadLookupTeacherAsync()
    End Function

    Friend Async Function LoadSchoolsAsync() As Task
        Dim reply As Tortenix.Xperios.Core.ServerReplyContext = Await Me.LoadLookupSchoolAsync()
    End Function

    Friend Async Function LoadCentresAsync() As Task
        Dim reply As Tortenix.Xperios.Core.ServerReplyContext = Await Me.LoadLookupCentreAsync()
    End Function

    Friend Async Function ReloadAssignmentsAsync() As Task
        Await Me.LoadAssignmentsAsync()
    End Function

    Friend Async Function LoadHireLookupAsync() As Task
        Dim reply As Tortenix.Xperios.Core.ServerReplyContext = Await Me.LoadHireAsync()
    End Function

    Friend Async Function LoadRelatedInvoicesAsync() As Task
        ' Invoices are loaded first so that RelatedInvoices is read only after the load has
        ' completed.
        Dim reply As Tortenix.Xperios.Core.ServerReplyContext = Await Me.LoadLookupDLInvoiceAsync()
        ' Makes the first related invoice the ledger's current list entry; when RelatedInvoices is
        ' empty, FirstOrDefault sets it to Nothing.
        Me.ParentCollection.ContactLedgerViewModelCollection.CurrentListViewModel = Me.RelatedInvoices.FirstOrDefault()
    End Function


#Region "Load Holders"

    Friend Async Function LoadJournalAsync() As Task
        ' Picks the first id that has a value: Booker, then Debtor, then PupilID. With Booker
        ' Nothing, Debtor 42 and PupilID 7, the journal loads for 42. If all three are Nothing,
        ' reading Value throws InvalidOperationException before any load starts.
        Await Me.ProcessLoadJournalAsync(If(Me.Booker, If(Me.Debtor, Me.PupilID)).Value)
    End Function

#End Region
    ''' <summary>
    ''' Builds the list on the first read and returns the same instance on every later read, so
    ''' bound controls keep one collection.
    ''' </summary>
    Public Overridable ReadOnly Property ServiceTypeCategoryLookup As ObjectModel.ObservableCollection(Of KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String))
        Get
            If Me._ServiceTypeCategorySchoolViewModelCollection Is Nothing Then
                Dim newCollection As ObjectModel.ObservableCollection(Of KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String))
                newCollection = New ObjectModel.ObservableCollection(Of KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String))()

                ' Entries go in a fixed order: pupil with no school, school, then pupil at school.
                ' Display text comes from the resource strings, while the enum value is the key.
                newCollection.Add(New KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String)(ServiceTypeModel.ServiceTypeCategoryEnum.PupilNoSchool, Tortenix.Xperios.Models.MyResources.HireViewModel_PupilNoSchool_LookupValue))
                newCollection.Add(New KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String)(ServiceTypeModel.ServiceTypeCategoryEnum.School, Tortenix.Xperios.Models.MyResources.HireViewModel_School_LookupValue))
                newCollection.Add(New KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String)(ServiceTypeModel.ServiceTypeCategoryEnum.PupilAtSchool, Tortenix.Xperios.Models.MyResources.HireViewModel_PupilAtSchool_LookupValue))

                Me._ServiceTypeCategorySchoolViewModelCollection = newCollection
            End If

            Return Me._ServiceTypeCategorySchoolViewModelCollection

        End Get
    End Property
#End Region

#Region "Events"
    ''' <summary>
    ''' Protected, so derived view models can raise InvoicingOptionsChangedE, which they cannot do
    ''' directly.
    ''' </summary>
    Protected Sub OnInvoicingOptionsChanged(ByVal sender As Object, ByVal e As EventArgs)

        RaiseEvent InvoicingOptionsChangedE(sender, e)

    End Sub
    ''' <summary>
    ''' Computed again on every read and never cached, so it reflects the collection's current
    ''' contents.
    ''' </summary>
    Public ReadOnly Property LatestAssignment As IHireAssignmentViewModel
        Get
            ' Keeps only assignments without a DateReturned, meaning items still out. Returned
            ' assignments are never chosen, even when they are newer.
            Dim assignments As IEnumerable(Of IHireAssignmentViewModel) = Me.HireAssignmentViewModelCollection.Where(Function(x) x.DateReturned.HasValue = False)
            ' Orders the open assignments newest DateProvided first and takes the top one. For
            ' open assignments provided on day 3 and day 7 plus a returned one from day 9, the day
            ' 7 assignment is returned; if none are open, the result is Nothing.
            Dim Linq = (From MyVar In assignments
                        Order By MyVar.DateProvided Descending
                        Select MyVar).FirstOrDefault
            Return Linq
        End Get
    End Property




#End Region

End Class
