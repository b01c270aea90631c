Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

''' ----------------------------------------------------------------------------
''' <summary>
''' View Model for the Hire Module
''' </summary>
''' ----------------------------------------------------------------------------
Partial Public Class HireViewModel

#Region "Private Methods"

    ''' <summary>
    ''' Checks if the school lookup item has been loaded, gets it if not
    ''' </summary>
    ''' <returns></returns>
    Private Async Function LoadSchoolContact() As Task(Of ServerReplyContext)

        Dim SRC As New ServerReplyContext()
        ' Without a SchoolID, or once the view model exists, this returns a fresh context and
        ' makes no server call.
        If (Me.m_SchoolContactViewModel Is Nothing AndAlso Me.SchoolID.HasValue) Then

            ' The field is set before the lookup runs, so a failed lookup leaves it set and
            ' later calls do not query again.
            Me.m_SchoolContactViewModel = New ContactViewModel(RootViewModel, Me, True) With {
                .ID = Me.SchoolID.Value
            }

            SRC = Await Me.m_SchoolContactViewModel.GetLookupItemAsync()

            If Not SRC.Success Then
                DisplayErrorMessage("LoadAsync School Contact Lookup", SRC.ErrorContext, True, Nothing)
            Else
                RaisePropertyChanged("SchoolContactViewModel")
            End If
        End If
        Return SRC

    End Function

    ''' <summary>
    ''' Checks if the centre lookup item has been loaded, gets it if not
    ''' </summary>
    ''' <returns></returns>
    Private Async Function LoadCentreContact() As Task(Of ServerReplyContext)

        Dim SRC As New ServerReplyContext()
        ' Without a CentreID, or once the view model exists, this returns a fresh context and
        ' makes no server call.
        If (Me.m_CentreContactViewModel Is Nothing AndAlso Me.CentreID.HasValue) Then

            ' The field is set before the lookup runs, so a failed lookup leaves it set and
            ' later calls do not query again.
            Me.m_CentreContactViewModel = New ContactViewModel(RootViewModel, Me, True) With {
                .ID = Me.CentreID.Value
            }

            SRC = Await Me.m_CentreContactViewModel.GetLookupItemAsync()

            If Not SRC.Success Then
                DisplayErrorMessage("LoadAsync Centre Contact Lookup", SRC.ErrorContext, True, Nothing)
            Else
                RaisePropertyChanged("CentreContactViewModel")
            End If
        End If
        Return SRC

    End Function

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Assigns the resource.
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Async Function AssignResourceAsync(res As Models.ResourceSelectModel, MarkProvided As Boolean, ReturnDate As DateTime) As Task
        Try
            ' The assignment is linked to the hire through HireID, with no contact. Both dates
            ' use local time.
            Dim ResAssign As New Models.ResourceAssignmentModel With {.DateAssigned = DateTime.Now, .DateReturnDue = ReturnDate, .HireID = Me.HireID, .ContactID = Nothing, .ResourceID = res.ResourceID}
            If MarkProvided Then
                ResAssign.DateProvided = DateTime.Now
            End If
            ' The lookup model copies its dates from ResAssign, so both hold the same times.
            ' DateProvided stays empty unless MarkProvided is set.
            Dim LKRessA As New Models.LKResourceAssignmentModel With {.DateAssigned = ResAssign.DateAssigned, .DateProvided = ResAssign.DateProvided,
                .DateReturnDue = ResAssign.DateReturnDue, .ResourceAssignment = ResAssign.ResourceAssignment, .HireID = ResAssign.HireID, .ResourceCategoryType = res.ResourceCategoryType,
                .RefID = res.RefID, .ResourceDsc = res.ResourceDsc, .ResourceID = ResAssign.ResourceID}

            'Add and set as current
            Dim NewResAssign As New ResourceAssignmentViewModel(Me.ParentCollection.ResourceAssignmentViewModelCollection, True, ResAssign, New LKResourceAssignmentViewModel() With {.LKBaseModel = LKRessA}, False)

            'Ensure that all the pick list values are loaded
            Await NewResAssign.LoadLookupsAsync

            Me.ParentCollection.ResourceAssignmentViewModelCollection.RaisePropertyChanged("AssignmentsVisible")
            ' The list is refreshed before the new assignment is made current in it.
            Me.ParentCollection.ResourceAssignmentViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetFirstOrCurrentRecord)
            Await Me.ParentCollection.ResourceAssignmentViewModelCollection.SetCurrentListItemAsync(NewResAssign)

            Me.Status = "A"

            Me.RaisePropertyChanged("QuantityAssigned")
            Me.RaisePropertyChanged("QuantityAssignedColour")

            ' This is reached only if every step above succeeded. On any exception, Status and
            ' ResourcesAssigned stay unchanged.
            Me.ResourcesAssigned = True

        Catch ex As Exception
            ' The exception is shown and not rethrown, so the returned task still completes
            ' normally.
            DisplayErrorMessage("Assign Resource", ex.Message, True)
        End Try
    End Function

    Protected Overrides Async Function GetItemAsync() As Task(Of ServerReplyContext)

        ' This returns an empty context without a server call.
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    Protected Overrides Async Function ReturnResourceAsync(ResAssignmentViewModel As IResourceAssignmentViewModel, ReturnedDate As DateTime) As Task(Of ServerReplyContext)

        ' This returns an empty context without a server call.
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' Returns the Service record as the first record in the list
    ''' </summary>
    ''' <returns></returns>
    Protected NotOverridable Overrides Async Function GetItemAsync(hireID As Guid, requireFilingCategories As List(Of Guid)) As Task(Of ServerReplyContext)

        Return Await Me.Proxy.GetItemAsync(hireID)

    End Function


#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Loads the item if it has not been loaded yet
    ''' </summary>
    ''' <returns></returns>
    Public Async Function LoadItemIfRequiredAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            Return Await Me.GetItemAsync(0)
        End If
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Reloads the current hire record
    ''' </summary>
    ''' <returns></returns>
    Public Async Function RefreshItemAsync(requireFilingCategories As List(Of Guid)) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.HireID, requireFilingCategories)
    End Function

    Public Overrides Async Function UpdateAsync() As Task(Of ServerReplyContext)
        ' Saving always includes all dependants and overwrites any mask set before.
        Me.IncludeDependantsMask = UpdateIncludeDependants.All
        Return Await MyBase.UpdateAsync()
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, IncludeDependants As UpdateIncludeDependants) As Task(Of ServerReplyContext)
        Dim LoadlookupSRC As ServerModelReplyContext(Of HireModel)

        Me.IncludeDependantsMask = IncludeDependants
        ' When no update is required, the current item is kept and a fresh context is
        ' returned.
        If Not Await Me.UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If

        ' Lookups are loaded here only when there is no parent collection.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        ' Invoke  PreGetItem method first
        Me.BeforeGetItem()

        LoadlookupSRC = Await New DataProxy.HireProxy(UseMaster, False).GetHireModelAsync(ID)
        If Not LoadlookupSRC.Success Then Return LoadlookupSRC.ToServerReplyContext

        ' A successful reply with no model is turned into a not-found failure.
        If LoadlookupSRC.Model Is Nothing Then
            LoadlookupSRC.ResultInformation = ""
            LoadlookupSRC.Success = False
            LoadlookupSRC.ErrorContext = New ErrorContext(String.Format("Hire with ID {0} not found", ID), "", "")
            Return LoadlookupSRC.ToServerReplyContext()
        End If

        Me.ItemModel = LoadlookupSRC.Model

        ' These replies do not change the returned result, which reflects only the hire load.
        Dim POSRC = Await LoadLinkedTablesAsync()
        Dim PostGetItemSRC = Await AfterGetItemAsync()

        ' Modified is cleared after everything is loaded, so values set while loading do not
        ' count as edits.
        Me.Modified = False

        Return LoadlookupSRC.ToServerReplyContext
    End Function

#End Region

End Class
