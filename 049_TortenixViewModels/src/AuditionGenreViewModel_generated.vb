' Handles server round trips for the audition–genre record. GetItem loads the model through
' AuditionGenreProxy. Save runs validation and the user hooks, writes the model, then pushes the
' change to sync. LoadLookups fills AuditionLK and GenreLK. The methods share the LookupsLoaded,
' Modified and ItemModel state with the other half of the class.
Option Strict Off
Imports System.Threading.Tasks
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models.DependantModels


Partial Public Class AuditionGenreViewModel
    Inherits ListModifyItemBaseViewModel

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Async Overrides Function GetItem(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Stores the ID first, because the mask-only overload loads whatever Me.ID holds.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Async Overrides Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim rcontext As ServerModelReplyContext(Of Models.AuditionGenreModel)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired returns False, an empty reply is returned and no server call is
        ' made.
        If Not UpdateRequired() Then Return New ServerReplyContext
        ' Only a standalone item loads its own lists; items in a collection take GenreLK from the
        ' collection.
        If Me.ParentCollection Is Nothing AndAlso Not Me.LookupsLoaded Then
            Me.LookupsLoaded = Await LoadLookups()
        End If
        Me.BeforeGetItem()
        Dim proxy As New AuditionGenreProxy
        rcontext = Await proxy.GetAuditionGenreAsync(Me.ID, False)
        If rcontext.Success Then
            ' A successful reply without a model is turned into a failure carrying a not-found
            ' message for this ID.
            If rcontext.Model Is Nothing Then
                rcontext.ResultInformation = ""
                rcontext.Success = False
                rcontext.ErrorContext = New ErrorContext(String.Format("AuditionGenre with ID {0} not found", Me.ID), "", "")
                Return rcontext.ToServerReplyContext
            Else
                ' The model is assigned before LoadLinkedTables and AfterGetItem run.
                ' RaisePropertyChanged("") then refreshes every binding, and Modified is cleared
                ' last, so the loaded item starts unmodified.
                Me.ItemModel = rcontext.Model
                Me.LoadLinkedTables()
                Me.AfterGetItem()
                RaisePropertyChanged("")
                Me.Modified = False
            End If
        End If
        Return rcontext.ToServerReplyContext
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim rcontext As ServerReplyContext
        ' The chain stops at the first failure: OKToSave, BeforeUpdateUserCode, the proxy update,
        ' then AfterUpdateUserCode. Modified is cleared and sync runs only when every step
        ' succeeded.
        rcontext = Me.OKToSave
        If Not rcontext.Success Then Return rcontext
        rcontext = Await Me.BeforeUpdateUserCode()
        If rcontext.Success Then
            Dim proxy As New AuditionGenreProxy
            rcontext = Await proxy.UpdateAuditionGenreAsync(Me.ItemModel, False)
            If rcontext.Success Then
                rcontext = Await Me.AfterUpdateUserCode()
            End If
            If rcontext.Success Then
                Me.Modified = False
                Await UpdateLKData(proxy)
            End If
        End If
        Return rcontext
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Async Function UpdateLKData(ByVal AuditionGenreProxy As AuditionGenreProxy) As Task
        ' An added or modified record sends all three Guid values; a deleted one sends only the
        ' AuditionGenre key; otherwise nothing is sent.
        If Me.ItemModel.WasAddedOrModified Then
            Dim syncModel = New syncAuditionGenreModel
            syncModel.AuditionGenre = Me.AuditionGenre
            syncModel.Audition = Me.Audition
            syncModel.Genre = Me.Genre
            Await AuditionGenreProxy.UpdateAuditionGenreToSyncAsync(True, syncModel, False)
        ElseIf Me.ItemModel.WasDeleted Then
            Await AuditionGenreProxy.DeleteAuditionGenreToSyncAsync(True, Me.AuditionGenre, False)
        End If
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' The flag is set before the awaits, so a second call made while loading is still in
        ' progress returns True at once.
        If Me.LookupsLoaded Then Return True
        Me.LookupsLoaded = True
        Dim rcontext As Models.ServerLKModelListReplyContext(Of Models.LKAuditionModel)
        Dim storeproxy As New AuditionProxy
        ' ConfigureAwait(False) lets the code after this point run off the caller's context, so
        ' the following property notifications may come from another thread.
        rcontext = Await storeproxy.AuditionLookupAsync("", False).ConfigureAwait(False)
        Dim lklist As New List(Of LKAuditionViewModel)
        ' A failed request leaves an empty list rather than Nothing, so AvailableAuditionLK falls
        ' back to an empty list.
        If rcontext.Success Then
            For Each m As Models.LKAuditionModel In rcontext.ModelList
                Dim vm As New LKAuditionViewModel
                vm.LKAuditionModel = m
                lklist.Add(vm)
            Next
            Me.AuditionLK = lklist
        Else : Me.AuditionLK = New List(Of LKAuditionViewModel)
        End If
        RaisePropertyChanged("AvailableAuditionLK")
        RaisePropertyChanged("Audition_DisplayName")
        RaisePropertyChanged("Audition_DisplayName")
        Dim storeproxy1 As New GenreProxy
        Dim rcontext1 As Models.ServerLKModelListReplyContext(Of Models.LKGenreModel)
        rcontext1 = Await storeproxy1.GenreLookupAsync("", False).ConfigureAwait(False)
        Dim lklist1 As New List(Of LKGenreViewModel)
        ' Genres follow the same pattern; on failure GenreLK becomes an empty list.
        If rcontext1.Success Then
            For Each m As Models.LKGenreModel In rcontext1.ModelList
                Dim vm As New LKGenreViewModel
                vm.LKGenreModel = m
                lklist1.Add(vm)
            Next
            Me.GenreLK = lklist1
        Else : Me.GenreLK = New List(Of LKGenreViewModel)
        End If
        RaisePropertyChanged("AvailableGenreLK")
        RaisePropertyChanged("Genre_DisplayName")
        RaisePropertyChanged("Genre_DisplayName")
        Return True
    End Function
End Class
