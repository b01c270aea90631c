Imports Tortenix.Xperios.Core

''' <summary>
''' Base model for List Items that can be modified
''' </summary>
Public MustInherit Class ListModifyItemBaseViewModel
    Inherits ListItemBaseViewModel
    Implements IListModifyItemBaseViewModel

    Protected Friend LookupsLoaded As Boolean

    Private m_LKViewModel As ILKBaseViewModel
    Public Property LKViewModel As ILKBaseViewModel
        Get
            Return m_LKViewModel
        End Get
        Set(value As ILKBaseViewModel)
            ' PropertyChanged is raised only when ChangePropertyValue returns True.
            If ChangePropertyValue(m_LKViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Complete any pre-load actions
    ''' </summary>
    Public Overridable Sub BeforeGetItem()
        'Default behaviour - do nothing
    End Sub

    ''' <summary>
    ''' Create a New Record and set any lookup default values on screen - this is the older version of Create a New Record
    ''' </summary>
    Protected Overridable Function SetLookupValues() As Boolean Implements IListModifyItemBaseViewModel.SetLookupValues
        ' The base has no lookups to set and returns True, so CreateInstance always goes on to
        ' SetDefaults.
        Return True
    End Function

    ''' <summary>
    ''' Do Nothing - only use this if you specifically where notified that some data is loaded. This does nothing if the view is not an IView MasterDetail
    ''' </summary>
    Protected Overridable Sub LookupPopulated(LookupName As String)
        'DO NOTHING
        'ONLY USE THIS IF YOU SPECIFICALLY WHERE NOTIFIED THAT SOME DATA IS LOADED
    End Sub

    ''' <summary>
    ''' Add New Command
    ''' NOTE:
    '''     - When overriding SetLookupValues, avoid setting any default set there here
    ''' </summary>
    Public Function CreateInstance(Of T As IListBaseModel)() As Boolean
        Dim Result As Boolean = True

        Try
            ' T needs a public parameterless constructor. If it has none, Activator throws,
            ' and the Catch below reports the error and returns False.
            ItemModelBase = CType(Activator.CreateInstance(GetType(T)), IBaseModel)
            ' The lookup view model is set up before SetLookupValues and SetDefaults run, so
            ' both can use it.
            InitLookupViewModel()

            If SetLookupValues() Then
                If SetDefaults() Then
                    ' Values filled in by lookups and defaults should not count as user edits,
                    ' so the new record starts unmodified.
                    Modified = False
                Else
                    'Clean up
                    Result = False
                    ' When SetDefaults fails, the half-built record is dropped and
                    ' ItemModelBase is left empty.
                    ItemModelBase = Nothing
                    Modified = False
                End If
            Else
                'Clean up
                Result = False
                ItemModelBase = Nothing
                Modified = False
            End If

        Catch ex As Exception
            ' Exceptions are shown to the user, not rethrown. The caller only sees False, and
            ' any state set before the throw stays as it was.
            DisplayErrorMessage("Add New Record", ex.Message)
            Result = False
        End Try

        Return Result
    End Function

    Protected Overridable Sub InitLookupViewModel() Implements IListModifyItemBaseViewModel.InitLookupViewModel
        'DO NOTHING
    End Sub

    Public Sub SetCalculatedLookupValues(ColumnList As String, LKBaseViewModel As Object)
        'FUNCTIONALITY DEPRECATED
        'DO NOTHING

    End Sub

    Protected Overridable Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext) Implements IListModifyItemBaseViewModel.LoadLinkedTablesAsync
        ' An empty reply that is already complete, so callers can await it with no extra work.
        Dim Results = Await Task.FromResult(New ServerReplyContext)
        Return Results
    End Function

    Public Overridable Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' The base has no lookups to load and always returns False. Override this to load them
        ' and report the result.
        Return Await Task.FromResult(False)
    End Function

    Public Overridable Async Function LoadLookupsCompletedAsync() As Task
        'ONLY USE THIS IF YOU SPECIFICALLY WHERE NOTIFIED THAT SOME DATA IS LOADED
        'DO NOTHING
        Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Procedure to be performed after successful write to the database from SaveItemAsync()
    ''' </summary>
    Public Overridable Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Return Await Task.Run(Function()
                                  Return New ServerReplyContext()
                              End Function)
    End Function

    ''' <summary>
    ''' Procedure to be performed after successful database write to server executed by Process Control
    ''' </summary>
    Public Overridable Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Procedure to be performed before a record is written to database from SaveItemAsync()
    ''' </summary>
    Public Overridable Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Return Await Task.Run(Function()
                                  Return New ServerReplyContext()
                              End Function)
    End Function

    ''' <summary>
    ''' Procedure to be performed before database write to server in Process Control
    ''' </summary>
    Public Overridable Async Function BeforeUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Procedure to be performed after successful read from the database from GetItemAsync()
    ''' </summary>
    Public Overridable Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    '''  Get item identified by ID
    ''' </summary>
    Public Overridable Async Function GetItemAsync(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The base reads nothing and ignores ID and IncludeDependantsMask. It returns an empty
        ' reply.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    '''  Get item identified by ID
    ''' </summary>
    Public Overridable Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Same as the ID overload: nothing is read and the mask is ignored.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function
End Class
