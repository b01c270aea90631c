''' <summary>Base ViewModel for List Modify Item ViewModel.</summary>
Partial Public MustInherit Class ListModifyItemBaseViewModel
    Inherits ListItemBaseViewModel
    Implements IListModifyItemBaseViewModel

    Protected Friend LookupsLoaded As Boolean

    ''' <summary>Key of the item that GetItem reads (V5 items set it before the read).</summary>
    Public Property ID As Guid Implements IListModifyItemBaseViewModel.ID

#Region "Overrides for LookupViewModel"
    Private m_LKViewModel As ILKBaseViewModel

    ''' <summary>Lookup view Model. Null By Default. </summary>
    Public Property LKViewModel As ILKBaseViewModel Implements IListModifyItemBaseViewModel.LKViewModel
        Get
            Return m_LKViewModel
        End Get
        Set(value As ILKBaseViewModel)
            ' PropertyChanged is raised only when ChangePropertyValue returns True.
            If Me.ChangePropertyValue(Of ILKBaseViewModel)(m_LKViewModel, value, "") Then
                RaisePropertyChanged("LKViewModel")
            End If
        End Set
    End Property

#End Region '"Overrides for LookupViewModel"

    ''' <summary>Initialises the ViewModel.</summary>
    Public Overrides Sub InitialiseViewModel()
        MyBase.InitialiseViewModel()
    End Sub

    ''' <summary>Event raised before calling Get Item.</summary>
    Public Overridable Sub BeforeGetItem() Implements IListModifyItemBaseViewModel.BeforeGetItem
    End Sub

    ''' <summary>By default sets the available values of the lookup collection.</summary>
    ''' <returns></returns>
    Protected Overridable Function SetLookupValues() As Boolean Implements IListModifyItemBaseViewModel.SetLookupValues
        ' The base returns True so CreateInstance goes on to SetDefaults when a subclass has no
        ' lookups.
        Return True
    End Function

    ''' <summary>Event raised after the lookup data collection has been populated.</summary>
    ''' <param name="LookupName">Name of the Lookup</param>
    Protected Overridable Sub LookupPopulated(ByVal LookupName As String)
    End Sub

    ''' <summary>Handler for the lists of an item's linked tables, as on the record card base.</summary>
    Protected Overridable Sub LinkedTable_CollectionChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>Initialises the LookupViewModel.</summary>
    Protected Overridable Sub InitLookupViewModel() Implements IListModifyItemBaseViewModel.InitLookupViewModel
    End Sub

    ''' <summary>Sets the linked Lookup Values based on the CalculatedLookups list.</summary>
    ''' <param name="ColumnList"></param>
    ''' <param name="LKBaseViewModel"></param>
    Public Overridable Sub SetCalculatedLookupValues(ByVal ColumnList As String, LKBaseViewModel As Object) Implements IListModifyItemBaseViewModel.SetCalculatedLookupValues
        ' An empty ColumnList means there are no calculated lookups, so the base returns quietly.
        ' Any named columns throw until a subclass overrides this and sets them.
        If ColumnList <> "" Then
            Throw New NotImplementedException("You must implement the Overridable Sub SetCalculatedLookupValues and set values for " & ColumnList)
        End If
    End Sub

    ''' <summary>Creates a new model instance of type T.</summary>
    ''' <typeparam name="T">Type of Base model</typeparam>
    ''' <returns>True if successful.</returns>
    Public Function CreateInstance(Of T As IListBaseModel)() As Boolean
        Dim RetVal As Boolean = True
        Try
            ' The model is created before the lookup steps so that InitLookupViewModel,
            ' SetLookupValues and SetDefaults in a subclass can read ItemModelBase. T needs a
            ' public parameterless constructor, or Activator throws and the Catch below returns
            ' False.
            ItemModelBase = Activator.CreateInstance(GetType(T))
            InitLookupViewModel()
            If SetLookupValues() Then
                If SetDefaults() Then
                    ' Modified is reset on each non-exception path so the defaults just applied do
                    ' not count as user edits.
                    Modified = False
                Else
                    RetVal = False
                    ' When SetDefaults fails, the new model is cleared, leaving no record to edit.
                    ItemModelBase = Nothing
                    Modified = False
                End If
            Else
                RetVal = False
                Modified = False
            End If
        Catch ex As Exception
            ' Any exception from creating the model or from the overridable steps is shown to the
            ' user and returned as False rather than thrown.
            DisplayErrorMessage("Add New Record", ex.Message)
            RetVal = False
        End Try
        Return RetVal
    End Function

    ''' <summary>Gets the item.</summary>
    ''' <param name="IncludeDependantsMask">The Inclusion mask. See <see cref="ClassTypeEnum"/> for details of the values.</param>
    ''' <returns></returns>
    ' Each V5 name below (and AfterUpdateUserCode, BeforeUpdateUserCode, AfterGetItem) and its Async twin are one method: an item overrides one of the two, and
    ' the Async one calls the V5 one only where an item overrides that.
    Public Overridable Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return GetItemAsync(IncludeDependantsMask)
    End Function
    Public Overridable Function GetItem(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return GetItemAsync(ID, IncludeDependantsMask)
    End Function
    Protected Overridable Async Sub LoadLinkedTables()
        Await LoadLinkedTablesAsync()
    End Sub
    Public Overridable Function LoadLookups() As Task(Of Boolean)
        Return LoadLookupsAsync()
    End Function
    Public Overridable Function Save() As Task(Of ServerReplyContext)
        Return SaveDataAsync()
    End Function
    Public Overrides Function SaveDataAsync() As Task(Of ServerReplyContext)
        If IsOverridden(GetType(ListModifyItemBaseViewModel), "Save") Then Return Save()
        Return MyBase.SaveDataAsync()
    End Function

    Public Overridable Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext) Implements IListModifyItemBaseViewModel.GetItemAsync
        If IsOverridden(GetType(ListModifyItemBaseViewModel), "GetItem", GetType(Integer)) Then Return Await GetItem(IncludeDependantsMask)
        ' The base reads nothing and returns an empty reply; subclasses supply the read.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>Loads the Lookup tables.</summary>
    Protected Overridable Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext) Implements IListModifyItemBaseViewModel.LoadLinkedTablesAsync
        If IsOverridden(GetType(ListModifyItemBaseViewModel), "LoadLinkedTables") Then LoadLinkedTables()
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overridable Async Function LoadLookupsAsync() As Task(Of Boolean) Implements IListModifyItemBaseViewModel.LoadLookupsAsync
        If IsOverridden(GetType(ListModifyItemBaseViewModel), "LoadLookups") Then Return Await LoadLookups()
        ' The base returns False, so callers see no lookups loaded until a subclass overrides
        ' this.
        Return Await Task.FromResult(False)
    End Function

    Public Overridable Async Function LoadLookupsCompletedAsync() As Task
        Await Task.FromResult(True)
    End Function

    ''' <returns>ServerReplyContext</returns>
    Public Overridable Function AfterUpdateUserCode() As Task(Of ServerReplyContext)
        Return Task.FromResult(New ServerReplyContext)
    End Function
    Public Overridable Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext) Implements IListModifyItemBaseViewModel.AfterUpdateUserCodeAsync
        If IsOverridden(GetType(ListModifyItemBaseViewModel), "AfterUpdateUserCode") Then Return Await AfterUpdateUserCode()
        Return Await Task.Run(Function() New ServerReplyContext)
    End Function

    ''' <returns>ServerReplyContext</returns>
    Public Overridable Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext) Implements IListModifyItemBaseViewModel.AfterUpdateProcessUserCodeAsync
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overridable Function BeforeUpdateUserCode() As Task(Of ServerReplyContext)
        Return Task.FromResult(New ServerReplyContext)
    End Function
    Public Overridable Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext) Implements IListModifyItemBaseViewModel.BeforeUpdateUserCodeAsync
        If IsOverridden(GetType(ListModifyItemBaseViewModel), "BeforeUpdateUserCode") Then Return Await BeforeUpdateUserCode()
        Return Await Task.Run(Function() New ServerReplyContext)
    End Function

    Public Overridable Async Function BeforeUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext) Implements IListModifyItemBaseViewModel.BeforeUpdateProcessUserCodeAsync
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overridable Sub AfterGetItem()
    End Sub
    Public Overridable Async Function AfterGetItemAsync() As Task(Of ServerReplyContext) Implements IListModifyItemBaseViewModel.AfterGetItemAsync
        AfterGetItem()
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>Gets the Item with the ID value.</summary>
    ''' <param name="ID">The key value of Item TypeModel to be read</param>
    ''' <param name="IncludeDependantsMask">The Inclusion mask. See <see cref="ClassTypeEnum"/> for details of the values.</param>
    ''' <returns></returns>
    Public Overridable Async Function GetItemAsync(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext) Implements IListModifyItemBaseViewModel.GetItemAsync
        If IsOverridden(GetType(ListModifyItemBaseViewModel), "GetItem", GetType(Guid), GetType(Integer)) Then Return Await GetItem(ID, IncludeDependantsMask)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

End Class
