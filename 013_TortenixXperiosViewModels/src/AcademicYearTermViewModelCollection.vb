' Manages the list of academic-year terms behind an edit form, including loading, date validation
' and saving. Load methods fetch models or lookup models through AcademicYearTermProxy, wrap each
' one in an AcademicYearTermViewModel built with this collection as its parent, and await
' InitialiseDataloadAsync; none of them adds to VmList itself. ResolveDates walks the filtered
' terms in order and carries the previous term's end date forward to check the next term.
' UpdateListAsync runs a fixed chain of user-code hooks, batch update, lookup refresh, sync
' add/delete and change acceptance, and stops at the first failing stage. TermDatesChanged and
' EditForm_Visible are the only state this class adds to its base.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class AcademicYearTermViewModelCollection
    Inherits ListBaseViewModelCollection(Of AcademicYearTermViewModel)

    ''' <summary>
    ''' RootViewModel is also what IncrementUpdateStages and UpdateListAsync bump for progress, so
    ''' the collection must be built with the real root. InitialiseViewModel runs last, after root,
    ''' parent, dependency flag and ComplexViewModel are already set.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel,
                   Optional ByVal IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        ' IsDependancyViewModel decides whether GetItemAsync and GetItemsByAcademicYearAsync call
        ' LoadLookupsAsync; True, the default, skips it.
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region " View Model Member Declaration "

#Region " Member Variables "

    ''' <summary>
    ''' Backing value for TermDatesChanged; only that property's setter writes it in this class.
    ''' </summary>
    Private m_TermDatesChanged As Boolean = False

#End Region

#Region " Properties "

#Region " Column Labels "

    ''' <summary>
    ''' Every *_ColLabel property follows the same pattern. If UserGetLabelDsc returns True,
    ''' whatever it left in ColumnLabel is returned. Otherwise the language string for the same key,
    ''' with the English text as its default, replaces it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("AcademicYear", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("AcademicYearTerm", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return ColumnLabel
        End Get
    End Property

    ''' <summary>
    ''' The fallback text matches AcademicYearTerm_ColLabel, so both columns show "Academic Year
    ''' Term" unless a user label or language entry tells them apart.
    ''' </summary>
    Public ReadOnly Property AcademicYearTermDsc_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("AcademicYearTermDsc", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property BreakFromDate_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("BreakFromDate", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
            End If
            Return ColumnLabel
        End Get
    End Property

    ''' <summary>
    ''' The numbered break columns (1 and 2) have labels here, but ResolveDates does not validate
    ''' their dates.
    ''' </summary>
    Public ReadOnly Property BreakFromDate1_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("BreakFromDate1", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("BreakFromDate1", "Break From Date 1")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property BreakFromDate2_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("BreakFromDate2", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("BreakFromDate2", "Break From Date 2")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property BreakToDate_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("BreakToDate", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property BreakToDate1_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("BreakToDate1", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("BreakToDate1", "Break To Date 1")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property BreakToDate2_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("BreakToDate2", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("BreakToDate2", "Break To Date 2")
            End If
            Return ColumnLabel
        End Get
    End Property

    ''' <summary>
    ''' DefaultFirstSession is the date that ResolveDates requires to fall between FromDate and
    ''' ToDate inclusive.
    ''' </summary>
    Public ReadOnly Property DefaultFirstSession_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("DefaultFirstSession", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property DefaultSessions_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("DefaultSessions", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property FromDate_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("FromDate", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property OpenIndividualApplicationInvoicing_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("OpenIndividualApplicationInvoicing", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property OpenIndividualInvoicing_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("OpenIndividualInvoicing", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property OpenOrganisationApplicationInvoicing_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("OpenOrganisationApplicationInvoicing", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property OpenOrganisationInvoicing_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("OpenOrganisationInvoicing", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return ColumnLabel
        End Get
    End Property

    ''' <summary>
    ''' TermNo drives both the display order in GetFilteredList and the first-term rule in
    ''' ResolveDates.
    ''' </summary>
    Public ReadOnly Property TermNo_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("TermNo", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property ToDate_ColLabel() As String
        Get
            Dim ColumnLabel As String = ""
            If UserGetLabelDsc("ToDate", ColumnLabel) = False Then
                ColumnLabel = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return ColumnLabel
        End Get
    End Property

#End Region


#Region " Specific Column Properties "

    ''' <summary>
    ''' Adds at most one stage per call, however many items changed. For example, three modified
    ''' items and one deleted item still add 1 to UpdateStages. Nothing happens when there is no
    ''' root or no pending change.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        Dim RootViewModel As IUpdateableViewModel = Me.RootViewModel
        If Not RootViewModel Is Nothing Then
            ' Items with no ItemModelBase are ignored, because the change state lives on that
            ' model.
            Dim AddedList = From x In VmList Where (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            If AddedList.Count() > 0 Then
                ' 1R is a Double literal, so UpdateStages is incremented by one as a Double.
                RootViewModel.UpdateStages += 1R
            End If
        End If
    End Sub

    ''' <summary>
    ''' True while an item is selected; CurrentListViewModelChangedAsync raises the change
    ''' notification for it whenever the selection moves.
    ''' </summary>
    Public ReadOnly Property EditForm_Visible() As Boolean
        Get
            Return Not Me.CurrentListViewModel Is Nothing
        End Get
    End Property
    Public Property TermDatesChanged() As Boolean
        Get
            Return m_TermDatesChanged
        End Get
        Set(value As Boolean)
            ' The notification is raised only when ChangePropertyValue reports that the stored
            ' value was replaced, so setting the same value twice raises nothing.
            If MyBase.ChangePropertyValue(m_TermDatesChanged, value) Then
                Me.RaisePropertyChanged(NameOf(TermDatesChanged))
            End If
        End Set
    End Property

#End Region

#End Region

#End Region

#Region " Overrides Functions "

    ''' <summary>
    ''' Return the filtered collection to be shown to the user
    ''' </summary>
    Public Overrides Function GetFilteredList() As IEnumerable(Of AcademicYearTermViewModel)
        ' Items marked Deleted stay in VmList until UpdateListAsync accepts the changes, but this
        ' filter hides them from the user. Results are ordered by TermNo ascending.
        Return From x In VmList Where x.ObjectState <> ObjectStateEnum.Deleted Order By x.TermNo
    End Function

#End Region


    ''' <summary>
    ''' Stops at the first term that breaks a rule and returns a reply carrying that error. If every
    ''' term passes, or the list is empty, it returns the fresh reply created here.
    ''' </summary>
    Public Function ResolveDates() As ServerReplyContext
        Dim ServerReply As New ServerReplyContext

        ' Term holds the end date of the previous term checked. It starts at the current time, so
        ' a term numbered above 1 that is reached before any other is compared with now.
        Dim Term As Date = Now

        For Each TermViewModel In VmFilteredList

            If TermViewModel.TermNo = 1 Then
                ' Only the month of the first term's FromDate is compared. With
                ' StartAcademicYearMonth = 9, a start on 5 September passes and one on 31 August
                ' fails, whatever the year.
                If TermViewModel.FromDate.Month < XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth Then
                    ' The month is formatted with "00", so month 9 appears in the message as
                    ' "01/09."
                    ServerReply.SetError(XperiosLanguage.GetLanguageString("DateWarning", "Dates Warning"), XperiosLanguage.GetLanguageString("FromDateError", "From date must be no earlier than") & ": 01/" & XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth.ToString("00") & ".")
                    Return ServerReply
                End If
            End If

            'the from Date of this term must not be earlier than the To Date of the last term.

            If TermViewModel.TermNo > 1 Then
                ' Example: term 1 ends on 20 December and term 2 starts on 15 December. The check
                ' fails, and the message shows 20 December in short date format. A start on the
                ' same day as the previous end passes, because only earlier dates fail.
                If TermViewModel.FromDate < Term Then
                    ServerReply.SetError(XperiosLanguage.GetLanguageString("DateWarning", "Dates Warning"), XperiosLanguage.GetLanguageString("LastToDateError", "From date must be no earlier than the previous Terms To Date") & " (" & Term.ToShortDateString & ").")
                    Return ServerReply
                End If
            End If

            'Break Dates must be both added or both left blank
            If (TermViewModel.BreakFromDate.HasValue And TermViewModel.BreakToDate.HasValue = False) OrElse (TermViewModel.BreakToDate.HasValue And TermViewModel.BreakFromDate.HasValue = False) Then
                ServerReply.Success = False
                ServerReply.SetError(XperiosLanguage.GetLanguageString("DateWarning", "Dates Warning"), XperiosLanguage.GetLanguageString("BreakDatesError", "Break dates must both be added or left blank."))
                Return ServerReply
            End If

            'non required break dates must be aligned with the term dates
            If TermViewModel.BreakFromDate.HasValue Then

                ' Both break dates now have values. Each must lie strictly inside the term, so a
                ' break starting on the term's FromDate fails. BreakToDate equal to BreakFromDate
                ' is accepted, because only an earlier end fails. Example: a term from 1 September
                ' to 20 December with a break from 25 October to 2 November passes.
                If (TermViewModel.BreakFromDate <= TermViewModel.FromDate) OrElse
                    (TermViewModel.BreakFromDate >= TermViewModel.ToDate) OrElse
                    (TermViewModel.BreakToDate <= TermViewModel.FromDate) OrElse
                    (TermViewModel.BreakToDate >= TermViewModel.ToDate) OrElse (TermViewModel.BreakToDate < TermViewModel.BreakFromDate) Then
                    ServerReply.Success = False
                    ServerReply.SetError(XperiosLanguage.GetLanguageString("DateWarning", "Dates Warning"), XperiosLanguage.GetLanguageString("BreakFromWarning", "Break Dates must be within the Term Dates and the Break End Date must be After the Breack Start Date"))
                    Return ServerReply
                End If

            End If

            ' ToDate must be strictly after FromDate, but DefaultFirstSession may equal either
            ' end. A one-day term, where ToDate equals FromDate, is rejected here.
            If TermViewModel.ToDate <= TermViewModel.FromDate OrElse TermViewModel.DefaultFirstSession < TermViewModel.FromDate OrElse TermViewModel.DefaultFirstSession > TermViewModel.ToDate Then
                ServerReply.Success = False
                ServerReply.SetError(XperiosLanguage.GetLanguageString("DateWarning", "Dates Warning"), XperiosLanguage.GetLanguageString("ResolveTermDates", "Term End Date must be After the Term Start Date and the Default First Session must be between these two dates"))
                Return ServerReply
            End If
            ' The next term is compared with this end date only after every check on this term has
            ' passed.
            Term = TermViewModel.ToDate

        Next

        Return ServerReply

    End Function


#Region " Database Loading Functions "


    ''' <summary>
    ''' Gets an AcademicYearTermLookupModel from the server and creates a view model.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of AcademicYearTermViewModel))
        ' No view model is created when the lookup call fails; the proxy's error context is copied
        ' and returned.
        Dim ServerReply As New ServerObjectReplyContext(Of AcademicYearTermViewModel)
        Using sdp As New AcademicYearTermProxy(Me.UseMaster)
            Dim ServerModelReply = Await sdp.AcademicYearTermLookupItemAsync(ID)
            If ServerModelReply.Success = False Then
                ServerReply.SetError(ServerModelReply.ErrorContext)
                Return ServerReply
            End If

            'Get View Model from Model.
            Dim NewVmItem As New AcademicYearTermViewModel(Me, True, Nothing, New LKAcademicYearTermViewModel() With {.LKAcademicYearTermModel = ServerModelReply.Model}, False)
            Await NewVmItem.InitialiseDataloadAsync()

            ServerReply.ReplyObject = NewVmItem
            'Set the current list item
            Await SetCurrentListItemAsync(NewVmItem)
        End Using

        Return ServerReply

    End Function


    ''' <summary>
    ''' Gets a list of AcademicYearTermLookupModel from the server and creates view models.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so a failed call with ClearList True leaves the
        ' list empty and skips RefreshCollectionList.
        If ClearList Then
            VmList.Clear()
        End If
        Using sdp As New AcademicYearTermProxy(Me.UseMaster)
            Dim ServerModelListReply = Await sdp.AcademicYearTermLookupAsync(Predicate)
            If ServerModelListReply.Success = False Then
                Return ServerModelListReply.ToServerReplyContext
            End If


            'Get View Model from Model.


            For Each NewModelItem In ServerModelListReply.ModelList
                ' Each view model is only constructed and initialised; it is given Me as its
                ' parent, and no VmList.Add appears here.
                Await New AcademicYearTermViewModel(Me, True, Nothing, New LKAcademicYearTermViewModel() With {.LKAcademicYearTermModel = NewModelItem}, False).InitialiseDataloadAsync()
            Next

        End Using
        ' Runs once after all items are built, not per item.
        RefreshCollectionList()
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Gets a list of AcademicYearTermLookupModel from the server and creates view models.
    ''' </summary>
    Public Async Function GetLookupByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        Using sdp As New AcademicYearTermProxy(Me.UseMaster)
            Dim ServerModelListReply = Await sdp.AcademicYearTermLookupByAcademicYearAsync(AcademicYear)
            If ServerModelListReply.Success = False Then
                Return ServerModelListReply.ToServerReplyContext
            End If


            'Get View Model from Model.

            For Each NewModelItem In ServerModelListReply.ModelList


                ' When appending, a term whose AcademicYearTerm key is already in VmList is
                ' skipped, so repeated calls do not duplicate it. When ClearList is True the list
                ' was just emptied, so no check is made. Unlike GetLookupListAsync, no
                ' RefreshCollectionList call follows the loop.
                If Not ClearList AndAlso VmList.Any(Function(x) x.AcademicYearTerm = NewModelItem.AcademicYearTerm) Then
                    Continue For
                End If
                Await New AcademicYearTermViewModel(Me, True, Nothing, New LKAcademicYearTermViewModel() With {.LKAcademicYearTermModel = NewModelItem}, False).InitialiseDataloadAsync()
            Next

        End Using
        Return New ServerReplyContext

    End Function


    ''' <summary>
    ''' Load the full item for the given ID and set the view model collection list to that one item.
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <remarks>Async Task is used because objects are created on Server load events.</remarks>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        ' The proxy here is created without a Using block, unlike the other load methods.
        Dim sdp As New AcademicYearTermProxy(Me.UseMaster)

        'Call Function to retrieve the product model.
        Dim ServerModelReply As ServerModelReplyContext(Of AcademicYearTermModel)

        ServerModelReply = Await sdp.GetAcademicYearTermModelAsync(ID)
        ' A successful reply with no model is treated like a failure: the list keeps its current
        ' items and the reply is returned unchanged.
        If ServerModelReply.Success AndAlso ServerModelReply.Model IsNot Nothing Then

            'Clear the List
            VmList.Clear()

            'Get View Model from Model.
            Await New AcademicYearTermViewModel(Me, True, ServerModelReply.Model, Nothing, False).InitialiseDataloadAsync()

            If Not Me.IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            ' Both the raw and filtered lists are announced, so bindings to either refresh.
            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(Me.VmFilteredList))
            Return ServerModelReply
        End If

        Return ServerModelReply

    End Function

    ''' <summary>
    ''' Load all Items and Lookups to the view model collection
    ''' </summary>
    ''' <param name="Offset">The record to start at.</param>
    ''' <param name="Take">Number of rows to select in this Page.</param>
    ''' <remarks>Async Task is used because objects are created on Server load events.</remarks>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

        'Call Function to retrieve the product model.
        Using sdp As New AcademicYearTermProxy(Me.UseMaster)
            ' IncludeArchive from XperiosViewModel decides whether archived terms come back;
            ' Offset and Take page the result.
            Dim ServerModelReply = Await sdp.GetAcademicYearTermModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' The list is cleared only for the first page. For example, Offset 0 with Take 50
            ' replaces the list, and Offset 50 with Take 50 appends the next 50.
            Await LoadListAsync(ServerModelReply, Offset = 0)
            Return ServerModelReply.ToServerReplyContext
        End Using

    End Function

    ''' <summary>
    ''' Load all Items and Lookups to the view model collection
    ''' </summary>
    ''' <param name="AcademicYear">The Academic Year to get the Terms for.</param>
    ''' <remarks>Async Task is used because objects are created on Server load events.</remarks>
    Public Async Function GetItemsByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AcademicYearTermModel))

        'Call Function to retrieve the product model.
        Dim ServerReply = Await (New AcademicYearTermProxy(Me.UseMaster)).GetAcademicYearTermModelListByAcademicYearAsync(AcademicYear)
        ' ClearList defaults to False here, and LoadListAsync does no key check, so calling twice
        ' for the same year without clearing adds the terms twice.
        Await LoadListAsync(ServerReply, ClearList)
        If Not Me.IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' The raw model-list reply is returned, so callers can read both the models and the
        ' success state.
        Return ServerReply

    End Function

    ''' <summary>
    ''' Create View Models for For each Item in the collection
    ''' </summary>
    ''' <param name="ServerReply">A List of Models containing items to be loade.</param>
    ''' <remarks>Async Task is used because objects are created on Server load events.</remarks>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of AcademicYearTermModel), Optional ClearList As Boolean = True) As Task

        ' On a failed reply nothing happens, not even clearing, so the current items survive a
        ' failed load.
        If ServerReply.Success Then
            If ClearList Then
                VmList.Clear()
            End If

            'Convert Models to View Models
            For Each Model As AcademicYearTermModel In ServerReply.ModelList
                ' The three-argument constructor is used here, while the lookup loaders pass five
                ' arguments including a lookup view model.
                Await New AcademicYearTermViewModel(Me, True, Model).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(Me.VmFilteredList))
        End If

    End Function

    ''' <summary>
    ''' For Dependant View-Model Lists the Load procedure does not get called to create the view models.
    ''' This function takes a List of Models, creates the view models and Loads linked tables.
    ''' DO NOT CALL for Dependant View-Model.
    ''' </summary>
    ''' <param name="ItemList">A List of Models containing items to be loade.</param>
    ''' <remarks>Async function is used because objects are created on Server load events.</remarks>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of AcademicYearTermModel)) As Task

        'Get View Model from Model.
        For Each Model In ItemList
            ' Matching is by the AcademicYearTerm key. An existing view model keeps its identity
            ' and only has its ItemModel swapped, so bindings to it stay valid. Items in VmList
            ' with no match in ItemList are left as they are.
            Dim VmItem As AcademicYearTermViewModel = (From x In VmList Where x.AcademicYearTerm = Model.AcademicYearTerm).FirstOrDefault
            If VmItem Is Nothing Then
                VmItem = New AcademicYearTermViewModel(Me, True, Model)
            Else
                VmItem.ItemModel = Model
            End If
            ' Both new and reused items are re-initialised and then load their linked tables, one
            ' item at a time in list order.
            Await VmItem.InitialiseDataloadAsync
            Await VmItem.GetLinkedTablesAsync()
        Next

    End Function

    ''' <summary>
    ''' Send any changes stored in the ViewModelCollection's List to the DataLayer for saving.
    ''' </summary>
    ''' <param name="ObjectStateAction">Form of Action to be used when call Update.</param>
    ''' <returns>ServerReply.Success = False if Update Failed</returns>
    ''' <remarks>
    ''' Send All items in List to Data Layer to update.
    ''' DataLayer only Updates Items which have been created,
    ''' modified or flagged as delete.</remarks>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.AsRequired) As Task(Of ServerReplyContext)

        ' AddList and DeleteList collect only items whose lookup view model has ModifyProperties
        ' set; they feed the two sync calls further down.
        Dim AddList As New List(Of AcademicYearTermModel)
        Dim DeleteList As New List(Of Guid)
        Dim udlProduct As New AcademicYearTermProxy(Me.UseMaster)
        Dim ServerReply As New ServerReplyContext


        ' ********* Call Before Update User Code *********

        For Each item In VmList
            ' This hook runs for every item, changed or not, and the first failure aborts the
            ' whole update before anything is sent.
            ServerReply = Await item.BeforeUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next item


        ' This hook runs only for items whose model needs an update under ObjectStateAction.
        For Each item In From x In VmList Where (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await item.BeforeUpdateUserCodeAsync
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next


        ' ********* Update changes for Any items that require Update *********

        Dim UpdateList As IEnumerable(Of AcademicYearTermViewModel) = From x In VmList Where (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

        Dim UpdateEmployeeModels As List(Of AcademicYearTermModel) = (From itemViewModel In UpdateList
                                    Select itemViewModel.ItemModel).ToList
        ' When nothing needs saving the batch call is skipped, and ServerReply keeps the
        ' successful result of the last hook.
        If UpdateEmployeeModels.Count > 0 Then
            ServerReply = Await (New AcademicYearTermProxy(Me.UseMaster)).UpdateAcademicYearTermModelListAsync(UpdateEmployeeModels)
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        End If

        If ServerReply.Success Then

            'Process Changes to Look-up Added by this form.
            For Each AcademicYearTermVm In From x In VmList Where (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

                'Update any Look-up Control that may select the Added Look-up Item. 
                Dim LookUpReply = Await udlProduct.AcademicYearTermLookupItemAsync(AcademicYearTermVm.AcademicYearTerm)
                If LookUpReply.Success AndAlso Not AcademicYearTermVm.LKAcademicYearTermViewModel Is Nothing AndAlso Not LookUpReply.Model Is Nothing Then
                    AcademicYearTermVm.LKAcademicYearTermViewModel.LKAcademicYearTermModel = LookUpReply.Model
                End If

            Next
        End If


        If ServerReply.Success Then
            'Insert changes from modifications to the LKAcademicYearTermViewModel to the AcademicYearTerm properties.
            For Each AcademicYearTerm In From x In VmList Where (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

                'Update any changes made to the Look-up Item.
                If Not AcademicYearTerm.LKAcademicYearTermViewModel Is Nothing AndAlso AcademicYearTerm.LKAcademicYearTermViewModel.ModifyProperties Then

                    If AcademicYearTerm.ItemModelBase.IsAddedOrModified Then
                        ' Every field is copied from the view model by hand, so a field added to
                        ' AcademicYearTermModel must also be copied here or it goes out at its
                        ' default value.
                        Dim UpdateModel As New AcademicYearTermModel

                        UpdateModel.AcademicYearTerm = AcademicYearTerm.AcademicYearTerm
                        UpdateModel.AcademicYearTermDsc = AcademicYearTerm.AcademicYearTermDsc
                        UpdateModel.AcademicYear = AcademicYearTerm.AcademicYear
                        UpdateModel.TermNo = AcademicYearTerm.TermNo
                        UpdateModel.FromDate = AcademicYearTerm.FromDate
                        UpdateModel.ToDate = AcademicYearTerm.ToDate
                        UpdateModel.BreakFromDate = AcademicYearTerm.BreakFromDate
                        UpdateModel.BreakToDate = AcademicYearTerm.BreakToDate
                        UpdateModel.DefaultFirstSession = AcademicYearTerm.DefaultFirstSession
                        UpdateModel.DefaultSessions = AcademicYearTerm.DefaultSessions
                        UpdateModel.BreakFromDate1 = AcademicYearTerm.BreakFromDate1
                        UpdateModel.BreakToDate1 = AcademicYearTerm.BreakToDate1
                        UpdateModel.BreakFromDate2 = AcademicYearTerm.BreakFromDate2
                        UpdateModel.BreakToDate2 = AcademicYearTerm.BreakToDate2
                        UpdateModel.OpenOrganisationInvoicing = AcademicYearTerm.OpenOrganisationInvoicing
                        UpdateModel.OpenIndividualInvoicing = AcademicYearTerm.OpenIndividualInvoicing
                        UpdateModel.OpenOrganisationApplicationInvoicing = AcademicYearTerm.OpenOrganisationApplicationInvoicing
                        UpdateModel.OpenIndividualApplicationInvoicing = AcademicYearTerm.OpenIndividualApplicationInvoicing

                        AddList.Add(UpdateModel)
                    ElseIf AcademicYearTerm.ItemModelBase.IsDeleted Then
                        DeleteList.Add(AcademicYearTerm.AcademicYearTerm)
                    End If

                End If

            Next
        End If

        If ServerReply.Success Then

            If AddList.Count > 0 Then
                ' Adds are synced before deletes, and a failure returns before the delete sync
                ' runs.
                ServerReply = Await udlProduct.UpdateAcademicYearTermListToSyncAsync(True, AddList)
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If
        End If


        ' ********* Update changes for Any items that are Marked for Delete *********


        If ServerReply.Success Then

            If DeleteList.Count > 0 Then
                ServerReply = Await udlProduct.DeleteAcademicYearTermListToSyncAsync(True, DeleteList)
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If
        End If

        ' ********* Call After Update User Code *********

        If ServerReply.Success Then

            ' The after-update hook runs only for items whose model reports that it was added,
            ' modified or deleted.
            For Each item In From x In VmList Where (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ServerReply = Await item.AfterUpdateUserCodeAsync
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            Next

        End If

        ' Progress moves by one per call, and only when every earlier stage has succeeded.
        If Not RootViewModel Is Nothing Then
            RootViewModel.UpdateProgress += 1
        End If

        ' ********* Call After Update User Processes Code *********
        For Each item In VmList
            ' This runs for every item. On the first failure that item's Modified flag is cleared
            ' and the method returns, so the later items skip this hook and no changes are
            ' accepted.
            ServerReply = Await item.AfterUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then
                item.Modified = False
                Return ServerReply
            End If
        Next

        ' ToList takes a snapshot so that removing deleted items from VmList does not disturb the
        ' loop. The state is read after AcceptAllChanges, and items that still report Deleted are
        ' removed from VmList.
        For Each item In (From x In VmList Where (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))).ToList

            'Accept the Changes and Remove all Deleted Records.
            item.ItemModel.AcceptAllChanges()
            If item.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                VmList.Remove(item)
            End If

        Next

        Return ServerReply

    End Function

    ''' <summary>
    ''' Load the cache if required. Called after a list is first created, when current form is initialised.
    ''' </summary>
    ''' <remarks>NOTE: No lookups are required, so just flag as loaded.</remarks>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' No lookups are loaded, and True is always returned; GetItemAsync and
        ' GetItemsByAcademicYearAsync store it in LookupsLoaded.
        Return Await Task.FromResult(True)
    End Function


    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As AcademicYearTermViewModel) As Task(Of Boolean)
        ' The form visibility and the toolbar are refreshed before the base handler runs, so they
        ' follow the new selection, or its absence, at once.
        RaisePropertyChanged(NameOf(EditForm_Visible))
        ToolbarCoordinator.RefreshToolbarOnce()
        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function

    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
        ' Each item in VmFilteredList is checked in turn. The first failing reply is returned, and
        ' the base check runs only if all items pass.
        For Each Item In VmFilteredList
            Dim ServerReply As ServerReplyContext = Await Item.OKToSaveAsync
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next
        Return Await MyBase.OKToSaveAsync

    End Function


#End Region

End Class
