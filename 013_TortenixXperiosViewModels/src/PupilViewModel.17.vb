' Loads one pupil record by ID, saves its pending changes and fetches a lighter lookup item, all
' through a pupil data proxy. GetItemAsync loads lookups, fetches the model, then loads linked
' tables and runs the after-load hook. SaveDataAsync wraps the proxy update in before and after
' hooks and bumps the UpdateStages and UpdateProgress counters around the call. After a successful
' save, it refreshes the console's lookup list when that list holds pupils, then accepts the
' model's changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

#Region "Load LookupItem"

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of Core.ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports no reload is needed, a new reply is returned and
        ' nothing is fetched.
        If Not Await Me.UpdateRequiredAsync() Then Return New ServerReplyContext

        Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Me.BeforeGetItem()

        Dim ThisReply = Await (New Tortenix.Xperios.DataProxy.PupilProxy(Me.UseMaster, False)).GetPupilModelAsync(Me.ID, Me.IncludeContact)

        If Not ThisReply.Success Then Return ThisReply.ToServerReplyContext()

        ' A successful call with no model means no pupil has this ID, so the reply is turned into
        ' a failure with an error naming the ID.
        If ThisReply.Model Is Nothing Then
            ThisReply.ResultInformation = ""
            ThisReply.Success = False
            ThisReply.ErrorContext = New Core.ErrorContext($"Pupil with ID {Me.ID} not found", "", "")
            Return ThisReply.ToServerReplyContext()
        End If

        Me.ItemModel = ThisReply.Model


        Await Me.LoadLinkedTablesAsync()
        Dim AfterReply = Await Me.AfterGetItemAsync()

        ' Modified is cleared before the after-load result is checked, so a failing hook still
        ' leaves the item unmodified, and its reply is returned instead of the fetch reply.
        Me.Modified = False
        If Not AfterReply.Success Then Return AfterReply
        Return ThisReply.ToServerReplyContext()
    End Function
#End Region

#Region "Save Data"

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ThisReply As ServerReplyContext = Await Me.BeforeUpdateProcessUserCodeAsync()
        If Not ThisReply.Success Then Return ThisReply

        Dim ThisProxy As New Tortenix.Xperios.DataProxy.PupilProxy(Me.UseMaster, False)

        If Me.ItemModel.IsAddedOrModifiedOrDeleted() Then
            ThisReply = Await Me.BeforeUpdateUserCodeAsync()
            Me.UpdateStages += 1

            ThisReply = Await ThisProxy.UpdatePupilModelAsync(Me.ItemModel)
            Me.UpdateProgress += 1

            If ThisReply.Success Then
                ThisReply = Await Me.AfterUpdateUserCodeAsync()
                If ThisReply.Success Then
                    Me.Modified = False

                    Dim ThisLKCollection As LKPupilViewModelCollection = Nothing
                    ' The console's lookup collection is used only when it holds pupils; otherwise
                    ' UpdateLKDataAsync receives Nothing and no list refresh happens.
                    If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKPupilViewModelCollection Then
                        ThisLKCollection = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKPupilViewModelCollection)
                    End If

                    Await Me.UpdateLKDataAsync(ThisProxy, ThisLKCollection)

                    If ThisLKCollection IsNot Nothing Then ThisLKCollection.RefreshLookupList()

                    Me.RaisePropertyChanged("LKViewModel")
                    ' Accepting changes last clears the added, modified or deleted state, so an
                    ' immediate second save skips the proxy update.
                    Me.ItemModel.AcceptAllChanges()
                End If
            End If
        End If

        ' This hook also runs when nothing was modified, provided every earlier step succeeded.
        If ThisReply.Success Then ThisReply = Await Me.AfterUpdateProcessUserCodeAsync()

        Return ThisReply
    End Function

#End Region

#Region "LK code"
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' A lookup view model that is already loaded short-circuits the proxy call.
        If Me.LKViewModel IsNot Nothing Then Return New ServerReplyContext

        Using ThisProxy As New Tortenix.Xperios.DataProxy.PupilProxy(Me.UseMaster, False)
            Dim ThisReply = Await ThisProxy.PupilLookupItemAsync(Me.ID)
            If Not ThisReply.Success Then Return ThisReply

            Me.LKViewModel = New LKPupilViewModel With {.LKPupilModel = ThisReply.Model}
            Await Me.LoadLookupsAsync()

            Return ThisReply
        End Using
    End Function

#End Region

    ''' <summary>
    ''' Returns an already-completed, new reply without loading anything.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
    End Function
End Class
