' Loads and caches the lookup view models that a tuition application shows for its related
' records, each through its own data proxy. Every Get…LKAsync reader keeps its cached lookup while
' the cached ID still matches the key. Otherwise it reads the record, stores a new lookup, raises
' change notices for the lookup and its display name, and calls LookupPopulated. LKLoadAsync and
' EnsureLookupViewModelIsLoadedAsync route a lookup name to its reader. ValidateAsync adds a
' finish-date check ahead of the base validation, and EnsureItemAndHireLoadedAsync loads the
' application and then its hire.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Cached lookup for the first-term invoice line; like the fields beside it, it is replaced
    ''' only by a successful read and never cleared here, so after a failed read the old lookup
    ''' stays.
    ''' </summary>
    Private m_Term1InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    Private m_HireID_HireLK As LKHireViewModel
    Private m_PupilID_PupilLK As LKPupilViewModel
    Private m_ProgressedFrom_TuitionApplicantLK As LKTuitionApplicantViewModel
    Private m_TransferedFrom_TuitionApplicantLK As LKTuitionApplicantViewModel

    Protected Overridable Async Function GetTerm1InvoiceLineID_DLInvoiceLineLKAsync() As Task
        ' The cache is kept unless both IDs are set and differ: ID <> key is Nothing when either
        ' side is Nothing, GetValueOrDefault turns that into False, and Not makes it True. E.g.
        ' cached X with key X keeps it, cached X with key Y reads again, and cached X with key
        ' Nothing also keeps X.
        If (Not Me.m_Term1InvoiceLineID_DLInvoiceLineLK Is Nothing AndAlso Not (Me.m_Term1InvoiceLineID_DLInvoiceLineLK.ID <> Me.Term1InvoiceLineID).GetValueOrDefault()) Then Return

        Dim oDataProxy As New DLInvoiceLineProxy(Me.UseMaster, False)
        ' The key must have a value whenever the cache misses, because .Value is read without a
        ' check.
        Dim oReply = Await oDataProxy.DLInvoiceLineLookupItemAsync(Me.Term1InvoiceLineID.Value)
        ' On failure the error is shown and the method still completes normally, so an awaiting
        ' caller cannot tell a failed read from a cached one.
        If (Not oReply.Success) Then
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Lookup DLInvoiceLine", oReply.ErrorContext, Nothing)
            Return
        End If

        ' A fresh lookup view model replaces the cached one; both notices follow so bindings
        ' reread the lookup and the display name drawn from it, and LookupPopulated runs last,
        ' after the field is set.
        Me.m_Term1InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel() With {.LKDLInvoiceLineModel = oReply.Model}
        Me.RaisePropertyChanged("Term1InvoiceLineID_DLInvoiceLineLK")
        Me.RaisePropertyChanged("Term1InvoiceLineID_DisplayName")
        Me.LookupPopulated("Term1InvoiceLineID_DLInvoiceLineLK")
    End Function

    Protected Overridable Async Function GetHireID_HireLKAsync() As Task
        ' Same caching rule as the invoice-line reader: a cached hire survives a HireID of
        ' Nothing.
        If (Not Me.m_HireID_HireLK Is Nothing AndAlso Not (Me.m_HireID_HireLK.ID <> Me.HireID).GetValueOrDefault()) Then Return

        Dim oDataProxy As New HireProxy(Me.UseMaster, False)
        Dim oReply = Await oDataProxy.HireLookupItemAsync(Me.HireID.Value)
        If (Not oReply.Success) Then
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Lookup Hire", oReply.ErrorContext, Nothing)
            Return
        End If

        Me.m_HireID_HireLK = New LKHireViewModel() With {.LKHireModel = oReply.Model}
        Me.RaisePropertyChanged("HireID_HireLK")
        Me.RaisePropertyChanged("HireID_DisplayName")
        Me.LookupPopulated("HireID_HireLK")
    End Function

    Protected Overridable Async Function GetPupilID_PupilLKAsync() As Task
        If (Not Me.m_PupilID_PupilLK Is Nothing AndAlso Not (Me.m_PupilID_PupilLK.ID <> Me.PupilID).GetValueOrDefault()) Then Return

        Dim oDataProxy As New PupilProxy(Me.UseMaster, False)
        Dim oReply = Await oDataProxy.PupilLookupItemAsync(Me.PupilID.Value)
        If (Not oReply.Success) Then
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Lookup Pupil", oReply.ErrorContext, Nothing)
            Return
        End If

        Me.m_PupilID_PupilLK = New LKPupilViewModel() With {.LKPupilModel = oReply.Model}
        Me.RaisePropertyChanged("PupilID_PupilLK")
        Me.RaisePropertyChanged("PupilID_DisplayName")
        Me.LookupPopulated("PupilID_PupilLK")
    End Function

    Protected Overridable Async Function GetProgressedFrom_TuitionApplicantLKAsync() As Task
        ' ProgressedFrom and TransferedFrom both point at tuition applications and use the same
        ' proxy call, but each keeps its own cached lookup and raises its own notices.
        If (Not Me.m_ProgressedFrom_TuitionApplicantLK Is Nothing AndAlso Not (Me.m_ProgressedFrom_TuitionApplicantLK.ID <> Me.ProgressedFrom).GetValueOrDefault()) Then Return

        Dim oDataProxy As New TuitionApplicantProxy(Me.UseMaster, False)
        Dim oReply = Await oDataProxy.TuitionApplicantLookupItemAsync(Me.ProgressedFrom.Value)
        If (Not oReply.Success) Then
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Lookup TuitionApplicant", oReply.ErrorContext, Nothing)
            Return
        End If

        Me.m_ProgressedFrom_TuitionApplicantLK = New LKTuitionApplicantViewModel() With {.LKTuitionApplicantModel = oReply.Model}
        Me.RaisePropertyChanged("ProgressedFrom_TuitionApplicantLK")
        Me.RaisePropertyChanged("ProgressedFrom_DisplayName")
        Me.LookupPopulated("ProgressedFrom_TuitionApplicantLK")
    End Function

    Protected Overridable Async Function GetTransferedFrom_TuitionApplicantLKAsync() As Task
        If (Not Me.m_TransferedFrom_TuitionApplicantLK Is Nothing AndAlso Not (Me.m_TransferedFrom_TuitionApplicantLK.ID <> Me.TransferedFrom).GetValueOrDefault()) Then Return

        Dim oDataProxy As New TuitionApplicantProxy(Me.UseMaster, False)
        Dim oReply = Await oDataProxy.TuitionApplicantLookupItemAsync(Me.TransferedFrom.Value)
        If (Not oReply.Success) Then
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Lookup TuitionApplicant", oReply.ErrorContext, Nothing)
            Return
        End If

        Me.m_TransferedFrom_TuitionApplicantLK = New LKTuitionApplicantViewModel() With {.LKTuitionApplicantModel = oReply.Model}
        Me.RaisePropertyChanged("TransferedFrom_TuitionApplicantLK")
        Me.RaisePropertyChanged("TransferedFrom_DisplayName")
        Me.LookupPopulated("TransferedFrom_TuitionApplicantLK")
    End Function

    Protected Overridable Async Function GetActivityPlan_ActivityPlanLKAsync() As Task
        If (Not Me.m_ActivityPlan_ActivityPlanLK Is Nothing AndAlso Not (Me.m_ActivityPlan_ActivityPlanLK.ID <> Me.ActivityPlan).GetValueOrDefault()) Then Return

        Dim oDataProxy As New ActivityPlanProxy(Me.UseMaster, False)
        Dim oReply = Await oDataProxy.ActivityPlanLookupItemAsync(Me.ActivityPlan.Value)
        If (Not oReply.Success) Then
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Lookup ActivityPlan", oReply.ErrorContext, Nothing)
            Return
        End If

        Me.m_ActivityPlan_ActivityPlanLK = New LKActivityPlanViewModel() With {.LKActivityPlanModel = oReply.Model}
        Me.RaisePropertyChanged("ActivityPlan_ActivityPlanLK")
        Me.RaisePropertyChanged("ActivityPlan_DisplayName")
        Me.LookupPopulated("ActivityPlan_ActivityPlanLK")
    End Function

    Protected Overridable Async Function GetBooker_BookerLKAsync() As Task
        ' EnsureLookupViewModelIsLoadedAsync calls this without a HasValue check; LKLoadAsync
        ' supplies it by skipping the load when the key it is given is Nothing.
        If (Not Me.m_Booker_BookerLK Is Nothing AndAlso Not (Me.m_Booker_BookerLK.ID <> Me.Booker).GetValueOrDefault()) Then Return

        Dim oDataProxy As New BookerProxy(Me.UseMaster, False)
        Dim oReply = Await oDataProxy.BookerLookupItemAsync(Me.Booker.Value)
        If (Not oReply.Success) Then
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Lookup Booker", oReply.ErrorContext, Nothing)
            Return
        End If

        Me.m_Booker_BookerLK = New LKBookerViewModel() With {.LKBookerModel = oReply.Model}
        Me.RaisePropertyChanged("Booker_BookerLK")
        Me.RaisePropertyChanged("Booker_DisplayName")
        Me.LookupPopulated("Booker_BookerLK")
    End Function

    Protected Overridable Async Function GetVenueContactID_ContactLKAsync() As Task
        ' VenueContactID is not nullable, so a cached contact is kept while its ID matches.
        If (Not Me.m_VenueContactID_ContactLK Is Nothing AndAlso Me.m_VenueContactID_ContactLK.ID = Me.VenueContactID) Then Return

        ' The key is passed as is since VenueContactID is not nullable, and the cached contact is
        ' replaced whenever the IDs differ.
        Dim oDataProxy As New ContactProxy(Me.UseMaster, False)
        Dim oReply = Await oDataProxy.ContactLookupItemAsync(Me.VenueContactID)
        If (Not oReply.Success) Then
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Lookup Contact", oReply.ErrorContext, Nothing)
            Return
        End If

        Me.m_VenueContactID_ContactLK = New LKContactViewModel() With {.LKContactModel = oReply.Model}
        Me.RaisePropertyChanged("VenueContactID_ContactLK")
        Me.RaisePropertyChanged("VenueContactID_DisplayName")
        Me.LookupPopulated("VenueContactID_ContactLK")
    End Function

    ''' <summary>
    ''' The key of the booker lookup (Booker_BookerLK): the booker, Nothing when there is none.
    ''' </summary>
    Public ReadOnly Property Booker_BookerLKID As Guid?
        Get
            Return Me.Booker
        End Get
    End Property

    ''' <summary>
    ''' The key of the venue contact lookup (VenueContactID_ContactLK): the venue contact, Nothing
    ''' when none is set (an empty ID).
    ''' </summary>
    Public ReadOnly Property VenueContactIDLKID As Guid?
        Get
            If Me.VenueContactID = Guid.Empty Then Return Nothing
            Return Me.VenueContactID
        End Get
    End Property

    ''' <summary>
    ''' Loads the lookup named LookupName for the key given (read by the caller before it waits):
    ''' nothing to load when the key is Nothing.
    ''' </summary>
    Private Async Function LKLoadAsync(LookupName As String, LookupKey As Guid?) As Task
        ' Only the key's presence is used here; the reader reads the key property itself, so the
        ' load uses the property's value at that moment, not LookupKey.
        If Not LookupKey.HasValue Then Return
        Await EnsureLookupViewModelIsLoadedAsync(LookupName)
    End Function

    ''' <summary>
    ''' Loads the card's lookup of that name through its reader above, which reads it for the
    ''' lookup's key as it stands and keeps a lookup already loaded for that key (the booker and
    ''' venue lookups with a key, as LKLoadAsync calls them; the earlier application only when
    ''' there is one).
    ''' </summary>
    Private Function EnsureLookupViewModelIsLoadedAsync(LookupName As String) As Task
        ' Only these three lookup names are handled; any other name, and ProgressedFrom without a
        ' value, reaches the completed task below, so nothing loads and no error is shown.
        Select Case LookupName
            Case NameOf(ProgressedFrom_TuitionApplicantLK)
                If Me.ProgressedFrom.HasValue Then Return GetProgressedFrom_TuitionApplicantLKAsync()
            Case NameOf(Booker_BookerLK)
                Return GetBooker_BookerLKAsync()
            Case NameOf(VenueContactID_ContactLK)
                Return GetVenueContactID_ContactLKAsync()
        End Select
        Return Task.CompletedTask
    End Function


    Friend Overrides Async Function ValidateAsync() As Task(Of ServerReplyContext)

        ' An application with Status "A" and a finish date is rejected when it finishes before
        ' StartDate or after the YearEnd of the academic-year lookup, which must already be
        ' loaded. With StartDate Nothing the first comparison is Nothing and the year-end test
        ' alone decides. E.g. a finish one day before the start returns the error, and base
        ' validation does not run.
        If (Me.Status = "A" AndAlso
        Not Me.FinishDate Is Nothing AndAlso
        (Me.FinishDate < Me.StartDate OrElse
        Me.FinishDate > Me.AcademicYear_AcademicYearLK.YearEnd)) Then
            Dim oReply As New ServerReplyContext
            oReply.SetError("ValidateAsync Tuition", "The finish date must be on or after the start date and before the year end", "")
            Return oReply
        End If

        Return Await MyBase.ValidateAsync()
    End Function

    Public Async Function EnsureItemAndHireLoadedAsync() As Task(Of ServerReplyContext)
        Dim oReply As ServerReplyContext = Await Me.EnsureItemLoadedAsync()

        ' The hire is loaded only when the application has a hire view model; otherwise the
        ' application's own reply is returned.
        If (Not Me.HireViewModel Is Nothing) Then
            ' When there is a hire, its reply replaces the application's reply, so the reply
            ' returned is the hire's.
            oReply = Await Me.HireViewModel.EnsureItemLoadedAsync()
            If (Not oReply.Success) Then
                Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Get Hire Record", oReply.ErrorContext, Nothing)
                ' A failed hire load is shown to the user and answered with a new
                ' CommandReplyContext built with True instead of the hire's failing reply.
                Return New CommandReplyContext(True)
            End If
        End If

        Return oReply
    End Function

End Class
