Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' This class is the control for the controling ViewModels that control the list and individual item ViewModels
''' </summary>
''' <remarks>
''' This View Model Collection is used to manage a collection of TeacherQualifications - generally as
''' part of a 'dependancy' relationship.  So, for example, normally we will group together all
''' the modification of TeacherQualification records to the pertanent Teacher record
''' AND NOT save each change to the TeacherQualification to the database individually!
''' </remarks>
Public Class TeacherQualificationViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeacherQualificationViewModel)

    ''' <summary>
    ''' IsDependancyViewModel defaults to True. In that mode ParentViewModel must implement
    ''' IBaseViewModel, or the DirectCast in the lookup properties throws InvalidCastException.
    ''' Those lookups are then read from the parent, and LoadLookupsAsync queries nothing itself.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel,
                   Optional IsDependancyViewModel As Boolean = True)

        ' Set our Root View Model - the initial IUpdateableViewModel in the tree - which is always a ViewModelManager
        SetRootViewModel(RootViewModel)

        ' Store the parent ViewModel - a ViewModel that contains a collection of this type
        Me.ParentViewModel = ParentViewModel

        ' Store whether this ViewModel is a dependency
        Me.IsDependancyViewModel = IsDependancyViewModel

        ' Ensure ComplexModel is set to false
        ComplexViewModel = False

        ' Initialise - always called from the base class constructor
        InitialiseViewModel()

    End Sub

#Region " Localisation "

    Public ReadOnly Property QualificationDate_ColLabel As String
        Get
            Dim res As String = ""
            ' A user-specific label from UserGetLabelDsc takes precedence. Only when it returns
            ' False is the text taken from XperiosLanguage under the same key.
            If Not UserGetLabelDsc("QualificationDate", res) Then
                res = XperiosLanguage.GetLanguageString("QualificationDate", "Qualification Date")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property QualificationDetail_ColLabel As String
        Get
            Dim res As String = ""
            ' Same lookup order as the other column labels: the user label first, then the
            ' language string.
            If Not UserGetLabelDsc("QualificationDetail", res) Then
                res = XperiosLanguage.GetLanguageString("QualificationDetail", "Qualification Detail")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property QualificationExpires_ColLabel As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("QualificationExpires", res) Then
                res = XperiosLanguage.GetLanguageString("QualificationExpires", "Qualification Expires")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TeacherID_ColLabel As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherID", res) Then
                res = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TeacherQualification_ColLabel As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherQualification", res) Then
                res = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            End If
            Return res
        End Get
    End Property

#End Region

#Region " Update Stages "

    Public Sub IncrementUpdateStages()

        ' Without a root view model there is nowhere to record progress, so nothing is counted.
        If Not RootViewModel Is Nothing Then

            ' Only items with a non-null model are checked. The collection adds one update stage
            ' if any of its items is added, modified or deleted, however many items that is. For
            ' example, three changed items still add 1.
            If VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso
                            x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then

                ' This count is matched by a single UpdateProgress increment in UpdateListAsync,
                ' made once this collection's batch has been saved.
                RootViewModel.UpdateStages += 1

            End If

        End If

    End Sub

#End Region

#Region " Lookups "

    Private m_TeacherLK As List(Of LKTeacherViewModel)
    ''' <summary>
    ''' Outside dependency mode this holds the list set by LoadLookupsAsync. It is empty, never
    ''' Nothing, once a lookup attempt has finished.
    ''' </summary>
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel Then
                ' In dependency mode the list comes from the parent, looked up by the property
                ' name "TeacherLK". The parent must expose a property of that exact name. A value
                ' stored through the setter is not returned while IsDependancyViewModel is True.
                Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")
            Else
                Return m_TeacherLK
            End If
        End Get
        Set(ByVal value As List(Of LKTeacherViewModel))
            m_TeacherLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel Then
                ' The parent must also expose "AvailableTeacherLK" under that exact name. No
                ' filtering happens in this collection in dependency mode.
                Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("AvailableTeacherLK")
            Else
                ' Outside dependency mode the filtered list is rebuilt from TeacherLK on every
                ' read rather than cached. Before lookups load, TeacherLK may still be Nothing
                ' when it is passed in.
                Return FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
            End If
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Retrieves an item based upon the given identifier.
    ''' </summary>
    ''' <param name="ID">Item Identifier</param>
    ''' <returns>either a populated ServerModelReplyItem or a populated ServerReplyContext populated with an error</returns>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        ' Load the TeacherQualification model - default to create a New TeacherQualification if not found
        Dim res As ServerModelReplyContext(Of TeacherQualificationModel) =
                               Await New TeacherQualificationProxy(UseMaster).GetTeacherQualificationModelAsync(ID)

        ' Got the TeacherQualification?
        If res.Success AndAlso Not res.Model Is Nothing Then

            ' Clear any items currently loaded
            VmList.Clear()

            ' Load into a new TeacherQualificationDetailViewModel
            Await New TeacherQualificationViewModel(Me, True,
                                                 res.Model).InitialiseDataloadAsync

            ' Not a dependancy?
            If Not IsDependancyViewModel Then

                ' Load the parent lookups
                LookupsLoaded = Await LoadLookupsAsync()

            End If

            ' Notify we've changed the list
            RaisePropertyChanged("VmList")
            ' Both names are raised because the list and its filtered view are bound separately.
            RaisePropertyChanged("VmFilteredList")

        End If

        ' The reply is returned whether or not it succeeded. On failure, or when no model came
        ' back, the current list is not touched. On success the list holds only the one loaded
        ' item.
        Return res

    End Function

    ''' <summary>
    ''' Retrieves a Paged list of TeacherQualificationModel based upon an offset and page size then loads this into the collection
    ''' </summary>
    ''' <param name="Offset">Offset</param>
    ''' <param name="Take">Page Size</param>
    ''' <remarks>
    ''' If the function fails for any reason, then this current collection IS NOT cleared.
    ''' So, for example, if the user is adding a new series and saving, then if any error occurs, then the
    ''' new TeacherQualification will STILL BE in the collection - ready to be saved again (after fixing the underlying issue)
    ''' </remarks>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        ' Offset = 0 is passed as ClearList, so the first page replaces the collection and any
        ' later page is appended to it. Unlike the other loaders, this one does not load the
        ' teacher lookups.
        Using Proxy As New TeacherQualificationProxy(UseMaster)

            ' Load the TeacherQualification List model - default to create a New TeacherQualification if not found
            Dim ServerReply As ServerModelListReplyContext(Of TeacherQualificationModel) =
                                                         Await Proxy.GetTeacherQualificationModelListAsync(XperiosViewModel.IncludeArchive,
                                                                                                      Offset, Take)

            ' Load into Immutable ViewModels
            Await LoadListAsync(ServerReply, Offset = 0)

            ' Return the serverReply
            Return ServerReply.ToServerReplyContext()

        End Using

    End Function

    ''' <summary>
    ''' Get all related TeacherQualification items based upon a TeacherID
    ''' </summary>
    ''' <param name="TeacherID">Teacher Identifier</param>
    ''' <param name="ClearList">Whther the collection is cleared before loading</param>
    ''' <returns>Either a populated ServerModelListReply object OR a populated ServerReplyContext (containing an error)</returns>
    ''' <remarks>
    ''' If the function fails for any reason, then this current collection IS NOT cleared unless ClearList is specified.
    ''' </remarks>
    Public Async Function GetItemsByTeacherIDAsync(
                                            TeacherID As Guid,
                                            Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherQualificationModel))

        ' Load the TeacherQualification model - default to create a New TeacherQualification if not found
        Dim ServerReply As ServerModelListReplyContext(Of TeacherQualificationModel) =
            Await New TeacherQualificationProxy(UseMaster).GetTeacherQualificationModelListByTeacherIDAsync(TeacherID)

        ' Load the list and check if any actual items were loaded...
        Await LoadListAsync(ServerReply, ClearList)

        ' Not a dependancy?
        If Not IsDependancyViewModel Then

            ' Load the parent lookups
            LookupsLoaded = Await LoadLookupsAsync()

        End If

        ' The reply is returned as is, including a failed one. Lookups are still loaded on
        ' failure, because that step does not depend on the reply's success.
        Return ServerReply

    End Function

    ''' <summary>
    ''' ClearList defaults to True here, so a caller that omits it replaces the list. If the reply
    ''' failed, the list is left exactly as it was and no change notification is raised.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeacherQualificationModel),
                                         Optional ClearList As Boolean = True) As Task

        ' Got the models?
        If ServerReply.Success Then

            ' Clear the list?
            If ClearList Then

                ' Reset list
                VmList.Clear()

            End If

            ' Load each TeacherQualificationDetailViewModel
            For Each itm In ServerReply.ModelList

                ' Create new items and load into the VmList and VmFilteredList collections
                Await New TeacherQualificationViewModel(Me, True,
                                                     itm).InitialiseDataloadAsync()

            Next

            ' Notify of changes
            RaisePropertyChanged("VmList")
            ' Both names are raised because the list and its filtered view are bound separately.
            RaisePropertyChanged("VmFilteredList")

        End If

    End Function

    ''' <summary>
    ''' Loads a List of TeacherQualificationModel into the collection
    ''' </summary>
    ''' <param name="ItemList">List of TeacherQualificationModel</param>
    ''' <returns>Either a populated ServerModelListReply object OR a populated ServerReplyContext (containing an error)</returns>
    ''' <remarks>
    ''' If the function fails for any reason, then this current collection IS NOT cleared.
    ''' </remarks>
    Public Async Function LoadDependantListAsync(ItemList As List(Of TeacherQualificationModel)) As Task

        ' Iterate all items...
        For Each itm In ItemList

            ' Load any matching ViewModel
            Dim vm As TeacherQualificationViewModel = VmList.Where(
                                                          Function(x) x.TeacherQualification =
                                                                      itm.TeacherQualification).FirstOrDefault

            ' Got one?
            If vm Is Nothing Then

                ' Create new items and load into the VmList and VmFilteredList collections
                vm = New TeacherQualificationViewModel(Me, True, itm)

            Else

                ' Just update the model
                vm.ItemModel = itm

            End If

            ' Ensure the ViewModel is loaded
            Await vm.InitialiseDataloadAsync()

            ' Load children
            Await vm.GetLinkedTablesAsync()

        Next

    End Function

    ''' <summary>
    ''' Update every TeacherQualification in this collection 
    ''' </summary>
    ''' <remarks>
    ''' If the function fails for any reason, then this function GENERALLY terminates early and returns a detailed
    ''' error object - but the collection is updated ONLY IF it fails on deleting the record(s) - because these are always
    ''' updated before any other records in a separate Stores 
    ''' </remarks>
    ''' <returns>ServerReplyContext object populated with details of the result - DatabaseKey in particular is populated
    ''' for any new record</returns>
    Public Async Function UpdateListAsync(
                                 Optional ObjectStateAction As ObjectStateActionEnum =
                                                                     ObjectStateActionEnum.Update) As Task(Of ServerReplyContext)

        ' Using our TeacherQualification proxy...
        With New TeacherQualificationProxy(UseMaster)

            ' Create response object
            Dim ServerReply As New ServerReplyContext

            ' Get all items requiring an update and batch up into a list...then update the list
            Dim ModelList As List(Of TeacherQualificationModel) =
                VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).
                                                     Select(
                                                     Function(TeacherQualificationViewModel) TeacherQualificationViewModel.ItemModel).ToList()

            ' Do we have any?
            If ModelList.Count > 0 Then

                ' Try to update
                ServerReply = Await .UpdateTeacherQualificationModelListAsync(ModelList)

                ' Success?
                If ServerReply.Success Then

                    ' Iterate all updated models and handle cleanup...
                    For Each itmModel In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)

                        ' Call code
                        ServerReply = Await itmModel.AfterUpdateUserCodeAsync

                        ' Success?
                        If Not ServerReply.Success Then

                            ' Return as Is
                            Return ServerReply

                        End If

                    Next

                    ' Increment relevant progress marker
                    If Not RootViewModel Is Nothing Then

                        ' Increment progress
                        RootViewModel.UpdateProgress += 1

                    End If

                Else

                    ' Stop and return error
                    Return ServerReply

                End If

            End If

            ' Post process each TeacherQualification
            For Each itmModel In VmList

                ' Call code
                ServerReply = Await itmModel.AfterUpdateProcessUserCodeAsync

                ' Success?
                If ServerReply.Success Then

                Else

                    ' Restore to unmodified to avoid request to save ALWAYS appearing
                    itmModel.Modified = False

                    ' Stop and return error
                    Return ServerReply

                End If

            Next

            ' We need to cleanup the Deleted phantom record...
            For Each vm In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

                ' Accept the change...
                vm.ItemModel.AcceptAllChanges()

                ' Deleted?
                If vm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then

                    ' Remove from list
                    VmList.Remove(vm)

                End If

            Next

            ' Return list update result
            Return ServerReply

        End With

    End Function

    ''' <summary>
    ''' This runs at most once per instance, because LookupsLoaded is set True even when nothing was
    ''' queried (dependency mode) or the teacher lookup failed. Later calls after a failed load do
    ''' nothing. The result is always True, so callers that assign it to LookupsLoaded always store
    ''' True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Not got 'em?
        If Not LookupsLoaded Then

            ' Not a dependancy?
            If Not IsDependancyViewModel Then

                ' Load Teacher Model
                With New TeacherProxy(UseMaster)

                    ' Load TeacherModel list
                    Dim ServerReply As ServerLKModelListReplyContext(Of LKTeacherModel) =
                                                              Await .TeacherLookupAsync()

                    ' Success?- load...
                    Dim lst As New List(Of LKTeacherViewModel)

                    ' Success?
                    If ServerReply.Success Then

                        ' Load items
                        For Each itm In ServerReply.ModelList

                            ' Each server model is wrapped in its own LKTeacherViewModel, keeping
                            ' the order the server returned.
                            lst.Add(New LKTeacherViewModel With {.LKTeacherModel = itm})

                        Next

                        ' Set the lookup
                        TeacherLK = lst

                    Else

                        ' Set the lookup
                        TeacherLK = New List(Of LKTeacherViewModel)

                    End If

                    ' Notify 'bout it
                    RaisePropertyChanged("AvailableTeacherLK")
                    ' Both names are raised so that bindings re-read after TeacherLK is replaced.
                    ' The setter itself raises no notification.
                    RaisePropertyChanged("TeacherID_DisplayName")

                End With

            End If

            ' Notify lookups are loaded
            LookupsLoaded = True

        End If

        Return True

    End Function

#End Region

End Class
