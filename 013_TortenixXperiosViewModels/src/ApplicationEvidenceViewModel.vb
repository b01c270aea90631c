' View model for one application evidence record kept in a list collection. It stores an
' ApplicationEvidenceModel in the base ItemModelBase and reaches the parent updateable and
' container view models through its collection. Loading checks UpdateRequiredAsync, loads lookups
' when the item stands alone, fetches through ApplicationEvidenceProxy, then runs the linked-table
' and after-get steps. Saving runs a before hook, the proxy update and an after hook in order,
' stopping at the first failure.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class ApplicationEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

    Public ReadOnly Property ParentCollection As ApplicationEvidenceViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Shadows gives the base model a typed view, so ItemModelBase is expected to hold an
    ''' ApplicationEvidenceModel.
    ''' </summary>
    Public Shadows Property ItemModel As ApplicationEvidenceModel
        Get
            Return ItemModelBase
        End Get
        set(value As ApplicationEvidenceModel)
            ItemModelBase = value
        End Set
    End Property

    Public Shadows ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' An item with no parent collection returns Nothing here instead of throwing.
            If ParentCollection Is Nothing Then
                Return nothing
            else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return nothing
            else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region

#Region "Constructors"
    Public Sub New(ByVal ParentCollection As ApplicationEvidenceViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        ' ParentListCollection is set first so that ParentCollection resolves when the item adds
        ' itself to VmList below.
        Me.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach = True Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is set before InitialiseViewModel runs.
        ItemTypeDsc = "ApplicationEvidences"
        InitialiseViewModel()
    End Sub
#End Region

#Region "BaseModel Functions"
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' When a model is already present, this returns an empty reply with no server call.
        If ItemModel IsNot Nothing Then
            Return New ServerReplyContext
        Else
            Return Await GetItemAsync()
        End If
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Delegates to the ID overload, using ApplicationEvidence as the key.
        Return Await GetItemAsync(ApplicationEvidence, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' If no update is required, this returns a default reply without fetching.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        'Essential lookups
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()
        Dim RepCon As ServerModelReplyContext(Of ApplicationEvidenceModel) = Await New ApplicationEvidenceProxy(UseMaster, False).GetApplicationEvidenceAsync(ID)
        If RepCon.Success Then
            ' A successful call that returns no model becomes a failure with a not-found error, so
            ' callers see Success as False.
            If RepCon.Model Is Nothing Then
                RepCon.ResultInformation = ""
                RepCon.Success = False
                RepCon.ErrorContext = New ErrorContext($"ApplicationEvidence with ID {ID} not found", "", "")
                Return RepCon.ToServerReplyContext
            Else
                ItemModel = RepCon.Model
            End If
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Modified is cleared only after a successful fetch, so a failed fetch leaves it
            ' unchanged.
            Modified = False
        End If

        Return RepCon.ToServerReplyContext
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Returns success at once without loading anything.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Each step runs only if the one before it succeeded, and the first failing reply is
        ' returned unchanged. On failure Modified stays set.
        Dim Result As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If Result.Success Then Result = Await New ApplicationEvidenceProxy(UseMaster, False).UpdateApplicationEvidenceAsync(ItemModel)
        If Result.Success Then Result = Await AfterUpdateUserCodeAsync()
        If Result.Success Then Modified = False
        Return Result
    End Function
#End Region

#Region "ViewModel Functions"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Sets the flag and reports True without loading anything.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
#End Region

End Class
