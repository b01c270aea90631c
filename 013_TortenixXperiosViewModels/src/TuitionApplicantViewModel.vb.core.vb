Imports Tortenix.Core
Imports Tortenix.Core.ServerClientCommon
Imports Tortenix.Core.UserMessages
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel


    ''' <summary>
    ''' Parent, model, lookup and flags are all assigned before InitialiseViewModel, so
    ''' initialisation can rely on them. Attach decides two things: whether this item adds
    ''' itself to the parent collection's VmList, and whether later lookup edits mark the
    ''' collection or the item as modified.
    ''' </summary>
    Public Sub New(ParentCollection As TuitionApplicantsCollection, Attach As Boolean, ItemModel As IBaseModel,
                Optional LKViewModel As ILKBaseViewModel = Nothing,
                Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        MyBase.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "TuitionApplicants"

        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Runs the synchronous EnsureItemLoaded on a thread-pool thread so an awaiting caller is
    ''' not blocked. Its reply is passed back unchanged, and any exception surfaces at the
    ''' Await. The other Async members below follow the same pattern.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        Return Await Task.Run(Function()
                                  Dim retVal As ServerReplyContext
                                  retVal = EnsureItemLoaded()

                                  Return retVal
                              End Function)
    End Function

    ''' <summary>
    ''' IncludeDependantsMask is handed to GetItem as given, with 0 as the default.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Task.Run(Function()
                                  Dim retVal As ServerReplyContext
                                  retVal = GetItem(IncludeDependantsMask)

                                  Return retVal
                              End Function)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid,
                                      Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Task.Run(Function()
                                  Dim retVal As ServerReplyContext
                                  retVal = GetItem(ID, IncludeDependantsMask)

                                  Return retVal
                              End Function)
    End Function
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.Run(Function()
                                  Dim retVal As ServerReplyContext
                                  retVal = GetLinkedTables()

                                  Return retVal
                              End Function)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.Run(Function()
                                  Dim retVal As ServerReplyContext
                                  retVal = LoadLinkedTables()

                                  Return retVal
                              End Function)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Return Await Task.Run(Function()
                                  Dim retVal As ServerReplyContext
                                  retVal = SaveData()

                                  Return retVal
                              End Function)
    End Function

    ''' <summary>
    ''' Returns no result; UpdateLKData runs on a thread-pool thread with the given proxy.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TuitionApplicantProxy As TuitionApplicantProxy) As Task
        Await Task.Run(Sub()
                           UpdateLKData(TuitionApplicantProxy)
                       End Sub)
    End Function

    ''' <summary>
    ''' Replaces any existing LKViewModel with a new lookup view model holding an empty
    ''' LKTuitionApplicantModel.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim viewModel = New LKTuitionApplicantViewModel()
        viewModel.LKTuitionApplicantModel = New LKTuitionApplicantModel
        LKViewModel = viewModel
    End Sub

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await Task.Run(Function()
                                  Dim retVal As Boolean
                                  retVal = LoadLookups()

                                  Return retVal
                              End Function)
    End Function
End Class
