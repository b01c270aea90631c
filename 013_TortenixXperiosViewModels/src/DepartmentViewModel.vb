Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class DepartmentViewModel
    Inherits RecordCardBaseViewModel(Of DepartmentModel)

    Private _ParentExtractViewModel As DepartmentViewModel

#Region " *************************************** Properties ******************************* "


    <VSEditor("tblDepartment", "Department")>
    Public Property Department As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Department
            End If

            If LKDepartmentViewModel IsNot Nothing Then
                Return LKDepartmentViewModel.GetValue(Of Guid)("ID")
            End If

            Return Nothing
        End Get
        Set(value As Guid)
            ' Without a loaded ItemModel the value is dropped; the lookup row is never written to.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As System.Guid = Me.ItemModel.Department
                Dim DFModified As Boolean = ChangePropertyValue(Me.ItemModel.Department, value, NameOf(Department))
                If DFModified Then RaisePropertyChanged(NameOf(Department))
                ' Runs even when ChangePropertyValue reports no change, passing the value held
                ' before the call.
                PropertyModified(NameOf(Department), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Department_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Department", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("Department", "Department")
        End Get
    End Property

    Public ReadOnly Property Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tempViewMode = Me.ViewMode
                    Return True
            End Select
            ' Any visibility value other than the three handled above hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property Department_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Department")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Department_ToolTip", "Enter Department")
            End If
            Return Result
        End Get
    End Property



    <VSEditor("tblDepartment", "DepartmentDsc", MaxLength:=30)>
    Public Property DepartmentDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DepartmentDsc Value)"

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DepartmentDsc
            End If

            If LKDepartmentViewModel IsNot Nothing Then
                Return LKDepartmentViewModel.GetValue(Of String)("DepartmentDsc")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the description can be cleared to "" but never set to
            ' Nothing.
            If value Is Nothing Then Exit Property
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As System.String = Me.ItemModel.DepartmentDsc
                Dim DFModified As Boolean = ChangePropertyValue(Me.ItemModel.DepartmentDsc, value, NameOf(DepartmentDsc))
                If DFModified Then RaisePropertyChanged(NameOf(DepartmentDsc))
                PropertyModified(NameOf(DepartmentDsc), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DepartmentDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DepartmentDsc", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("DepartmentDsc", "Department")
        End Get
    End Property

    Public ReadOnly Property DepartmentDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepartmentDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        ' In Search mode an empty description hides the field; VB string
                        ' comparison treats Nothing as "" here too.
                        If Me.DepartmentDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Any visibility value other than the three handled above hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property DepartmentDsc_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DepartmentDsc")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("DepartmentDsc_ToolTip", "Enter Department")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim Result As String = GetAbbrv()

            ' Order: user-defined abbreviation, then one built from DisplayName when no lookup row
            ' is loaded, else the lookup row's own abbreviation.
            If Result = "" Then
                If LKViewModel Is Nothing Then
                    Result = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    Result = LKViewModel.AbbrvDsc
                End If
            End If

            Return Result
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Result As String = GetDisplayName()
            If Result = "" Then
                If LKViewModel Is Nothing Then

                    ' Nothing is mapped to "" so the added-record check below also covers a
                    ' missing description.
                    Result = If(DepartmentDsc Is Nothing, "", DepartmentDsc)

                    ' Shown only for a newly added record that has no description yet.
                    If Result = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        Result = "Adding New Record"
                    End If

                Else
                    Result = LKViewModel.DisplayName
                End If
            End If
            Return Result
        End Get
    End Property


    Public ReadOnly Property LKDepartmentViewModel As LKDepartmentViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

#End Region

#Region "Prperties changed by other viewmodels"

    Private Property ParentExtractViewModel As DepartmentViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As DepartmentViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

#End Region

#Region " *************************************** Constructors *************************** "

    Public Sub New()
    End Sub

    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        'Must be called
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub


#End Region

#Region " *************************************** Lookups ******************************** "

#Region " TextEdit AutoComplete Lookups "

    Protected Overrides Function SetLookupValues() As Boolean
        'None set
        Return True
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' This record has no lookups of its own, so loading always reports success.
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

#End Region

#Region "Actions"

    ''' <summary>
    ''' Establishes the Parent Extract ViewModel
    ''' </summary>
    ''' <param name="ParentExtractViewModel">The Parent Extract ViewModel to establish</param>
    ''' <remarks>Used by the Create ViewModel function to establish the parent dataform in the search view.
    ''' This will help with the calling the correct AppServer and data override</remarks>
    Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)
        ' Narrowing conversion: an argument that is not a DepartmentViewModel fails at run time
        ' with an invalid cast.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

#End Region

#Region "Overrides"

    Protected Overrides Sub ClearDependencyLists()
        '  None set
    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Takes effect only once ItemModel is loaded, since the Department setter ignores values
        ' otherwise.
        Me.Department = ID
    End Sub

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID first because the overload below queries the server with Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored before UpdateRequiredAsync so the requery check sees the requested dependants
        ' mask.
        Me.IncludeDependantsMask = IncludeDependantsMask  'Some or none may be overridden on the ViewModel

        Dim DataRequired = Await UpdateRequiredAsync()   'If ChildChangeStackWorking It will raise a full requery and create local Update Dependencies Change Stacks as needed
        ' When no requery is needed, an empty reply is returned and the current ItemModel, lookups
        ' and Modified flag are left as they were.
        If Not DataRequired Then
            Return New ServerReplyContext
        End If

        'Load lookups if not already done, so that they can be used in the fields whilst editing
        Me.LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()

        'Carries out a query to the server for the model, populating it from the local database if cached and updated since the last query, 
        'if it is newer or if it's updates are still to be uploaded (propogated). It stores the time, it is popuated until the ChangeStack
        Dim ModelResult As ServerModelReplyContext(Of DepartmentModel) = Await (New DepartmentProxy(Me.UseMaster, False)).GetDepartmentModelAsync(Me.ID)
        If Not ModelResult.Success Then Return ModelResult.ToServerReplyContext
        ' A successful reply with no model is treated as not found: it becomes a failure with an
        ' error naming the ID, and ItemModel keeps its earlier value.
        If ModelResult.Success AndAlso ModelResult.Model Is Nothing Then
            ModelResult.ResultInformation = ""
            ModelResult.Success = False
            ModelResult.ErrorContext = New ErrorContext($"Department with ID {Me.ID} not found", "", "")
            Return ModelResult.ToServerReplyContext
        End If

        ' Getters read the loaded ItemModel first and fall back to the lookup row only while this
        ' is Nothing, so it must be set before the linked-table and AfterGetItem hooks run.
        Me.ItemModel = ModelResult.Model    'The Item model obtained from the database (ID default when nothing) - Must be set before the command line is

        ' This is here if linked tables need to be loaded
        Await LoadLinkedTablesAsync()

        'Custom GetItem Overload Function - called after base getitem function
        Await AfterGetItemAsync()

        'Set ViewModel to not modified.
        MyBase.Modified = False

        Return ModelResult.ToServerReplyContext
    End Function


    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        Dim LookupListResponse As ServerLKModelReplyContext(Of LKDepartmentModel)
        ' A lookup row already loaded is kept as is; no refresh is made and an empty reply is
        ' returned.
        If Me.LKViewModel Is Nothing Then
            Using Proxy As New DepartmentProxy(Me.UseMaster, False)
                LookupListResponse = Await Proxy.DepartmentLookupItemAsync(ID)
                ' On failure LKViewModel stays Nothing, so later calls retry the server.
                If Not LookupListResponse.Success Then Return LookupListResponse
                Me.LKViewModel = New LKDepartmentViewModel With {.LKDepartmentModel = LookupListResponse.Model}
                Await LoadLookupsAsync()
                Return LookupListResponse
            End Using
        Else
            Return New ServerReplyContext
        End If

    End Function

    'Designed to load the linked tables including their lookup tables into the ViewModel
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        'Save data before the details
        Dim SaveResult As ServerReplyContext
        SaveResult = Await BeforeUpdateProcessUserCodeAsync()

        ' If the pre-process user code fails, nothing is saved and its result is returned.
        If SaveResult.Success Then
            Dim DepartmentProxy As New DepartmentProxy(Me.UseMaster, False)   'This will run the remote if data is cached, but the connection unavailable

            'SAVE Item first if this has been modified or added
            If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                SaveResult = Await BeforeUpdateUserCodeAsync()  'Pre update user coding
                ' Stage and progress counters advance once per item save.
                Me.UpdateStages += 1
                Dim SaveResponse As ServerReplyContext
                SaveResponse = Await DepartmentProxy.UpdateDepartmentModelAsync(Me.ItemModel) 'May throw an exception
                Me.UpdateProgress += 1
                SaveResult = SaveResponse
                If SaveResult.Success Then SaveResult = Await AfterUpdateUserCodeAsync()     'Post update user coding
                If SaveResult.Success Then

                    'Clear ViewModel Modified Flag
                    MyBase.Modified = False

                    'Update Linked Header Data
                    'Need to update the client (Needs a Copy, so that the View can update it's LookupList Observable collection. Better tested using Master as not cached)
                    'Can also be carried out automatically by the complex LK if SetLookupItem is called rather than SetLookupValue 
                    Dim LKVMNodeCollection As LKDepartmentViewModelCollection = Nothing
                    ' Only a department lookup collection is kept in sync; otherwise Nothing is
                    ' passed and only the server sync runs.
                    If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKDepartmentViewModelCollection Then
                        LKVMNodeCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                    End If

                    Await UpdateLKDataAsync(DepartmentProxy, LKVMNodeCollection)     'Ensures that Update() is run on the server using a database context, rather than proxy list 
                    If LKVMNodeCollection IsNot Nothing Then LKVMNodeCollection.RefreshLookupList()

                    RaisePropertyChanged(NameOf(LKViewModel))
                    ' Runs only after the lookup sync above, which branches on the item's
                    ' WasAdded, WasModified and WasDeleted state.
                    Me.ItemModel.AcceptAllChanges()
                End If
            End If

            ' Also runs when the item had no changes, as long as every earlier step succeeded.
            If SaveResult.Success Then
                SaveResult = Await AfterUpdateProcessUserCodeAsync()    'After Process all
            End If

        End If

        Return SaveResult
    End Function


    Public Overloads Async Function UpdateLKDataAsync(ByVal DepartmentProxy As DepartmentProxy, ByVal LKDepartmentViewModelCollection As LKDepartmentViewModelCollection) As Task
        'Pass a pointer to the collection to enable the Viewmodel in the collection to be updated
        'Where the Master Detail are of the same level (so the upd

        If Me.ItemModel.WasAddedOrModified Then
            ' The lookup copy carries only the id, description and archive flag.
            Dim DepartmentLookupModel As New DepartmentModel With {.Department = Me.Department, .DepartmentDsc = Me.DepartmentDsc}
            DepartmentLookupModel.Archive = Me.Archive
            Await DepartmentProxy.UpdateDepartmentToSyncAsync(True, DepartmentLookupModel)

            If LKDepartmentViewModelCollection IsNot Nothing Then
                Dim LookupResult = Await DepartmentProxy.DepartmentLookupItemAsync(Me.Department)
                If LookupResult.Success AndAlso LookupResult.Model IsNot Nothing Then
                    Dim NewLookupModel As LKDepartmentModel = LookupResult.Model 'Jic database model is newer than passed. This line is not normally required
                    ' A new row is appended and made the current item so the list shows the record
                    ' just added.
                    If Me.ItemModel.WasAdded Then
                        ' Without a loaded list the row is not added and the method ends here.
                        If LKDepartmentViewModelCollection.VMLK Is Nothing Then Exit Function
                        Dim LKDepartmentViewModel As New LKDepartmentViewModel With {.LKDepartmentModel = NewLookupModel}
                        LKDepartmentViewModelCollection.VMLK.Add(LKDepartmentViewModel)
                        Await LKDepartmentViewModelCollection.SetCurrentLKViewModelAsync(LKDepartmentViewModel)
                    Else 'Modified
                        If LKDepartmentViewModelCollection Is Nothing OrElse LKDepartmentViewModelCollection.VMLK Is Nothing Then Exit Function
                        ' An edited row is matched by ID; with no match the list is left
                        ' unchanged.
                        Dim LKDepartmentViewModel As LKDepartmentViewModel = LKDepartmentViewModelCollection.VMLK.Where(Function(LK) LK.ID = Me.Department).FirstOrDefault()
                        If LKDepartmentViewModel Is Nothing Then Exit Function
                        LKDepartmentViewModel.LKDepartmentModel = NewLookupModel
                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then

            Dim LKDepartmentViewModel As LKDepartmentViewModel = Nothing

            If LKDepartmentViewModelCollection IsNot Nothing Then

                LKDepartmentViewModel = LKDepartmentViewModelCollection.VMLK.Where(Function(LK) LK.ID = Me.Department).FirstOrDefault()
                Dim LookupModel As LKDepartmentModel = If(LKDepartmentViewModel Is Nothing, Nothing, LKDepartmentViewModel.LKDepartmentModel)

                LKDepartmentViewModelCollection.VMLK.Remove(LKDepartmentViewModel)
                ' After removal the current item is cleared when the filtered list is empty;
                ' otherwise only the selection is reset.
                If LKDepartmentViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKDepartmentViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKDepartmentViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            ' The server-side delete sync runs after the local row is removed and also when no
            ' collection is given.
            Await DepartmentProxy.DeleteDepartmentToSyncAsync(True, Me.Department)
        End If

    End Function


    ''' <summary>
    ''' Server sync only; no client lookup list is touched.
    ''' </summary>
    Public Overloads Async Function UpdateLKDataAsync(ByVal DepartmentProxy As DepartmentProxy) As Task
        'For lookup table, Pass a pointer to the collection to enable the Viewmodel in the collection to be updated the root viewmodelhi
        'Where the Master Detail are of the same level (so the upd
        If Me.ItemModel.WasAddedOrModified Then
            Dim DepartmentLookupModel As New DepartmentModel With {.Department = Me.Department, .DepartmentDsc = Me.DepartmentDsc}
            DepartmentLookupModel.Archive = Me.Archive
            Await DepartmentProxy.UpdateDepartmentToSyncAsync(True, DepartmentLookupModel)
        ElseIf Me.ItemModel.WasDeleted Then
            Await DepartmentProxy.DeleteDepartmentToSyncAsync(True, Me.Department)
        End If

    End Function

#End Region

End Class
