' Loads one user record into this card view model through UserProxy, either in full or as a lookup
' item. GetItemAsync(ID) stores the ID and hands off to the mask overload. That overload loads
' lookups, runs BeforeGetItem, fetches the model, then fills linked tables and runs
' AfterGetItemAsync before clearing Modified. Bit 1 of IncludeDependantsMask decides whether user
' rights are loaded.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ModuleIDs
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class UserViewModel
    Inherits RecordCardBaseViewModel(Of UserModel)
    Implements IContactTypeViewModel, IActivityClientViewModel


    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, an empty reply comes back and no lookup load, server call or
        ' model change happens.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If

        'WICHTIG: Cannot be tired in .ctor 
        LookupsLoaded = Await LoadLookupsAsync()

        Call BeforeGetItem()

        Using SR As New UserProxy(UseMaster, False)

        Dim oSR As ServerModelReplyContext(Of UserModel) = Await SR.GetUserModelAsync(Me.ID, Me.IncludeDependantsMask, IncludeContact)

        If oSR.Success Then
            ' A successful reply without a model becomes a failure with a not-found error, so
            ' ItemModel is never replaced by Nothing.
            If oSR.Model Is Nothing Then
                oSR.ResultInformation = ""
                oSR.Success = False
                oSR.ErrorContext = New ErrorContext($"User with ID {Me.ID} not found", "", "")
                Return oSR.ToServerReplyContext
            End If

            'JobViewModelCollection Is moved to Load Dependant List.
            Me.ItemModel = oSR.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()

            ' Cleared after linked tables and AfterGetItemAsync, so any Modified flag set while
            ' they run is reset for the freshly loaded record.
            Modified = False
        End If

        Return oSR.ToServerReplyContext
        End Using
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' An existing lookup view model short-circuits the call, so repeated calls reach the
        ' server only once.
        If LKViewModel IsNot Nothing Then
            Return New ServerReplyContext
        End If

        Using SR As New UserProxy(UseMaster, False)

            Dim oSR As ServerLKModelReplyContext(Of LKUserModel) = Await SR.UserLookupItemAsync(Me.ID)
            If oSR.Success Then
                LKViewModel = New LKUserViewModel With {.LKUserModel = oSR.Model}
                'VM must be able to be created when LKModel.RecordCreated or found
                Await LoadLookupsAsync()
            End If
            Return oSR
        End Using
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' A mask of 1 or 3 loads the rights, while 0 or 2 skips them.
        If (Me.IncludeDependantsMask And 1) <> 0 Then
            Await UserRightViewModelCollection.LoadDependantListAsync(ItemModel.UserRightModels)
            UserRightViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)
        End If


        ' Always yields an empty reply, whether or not rights were loaded.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

End Class
