' Fetches audition applicant items from a server proxy into this collection: one item by ID, a
' page by offset and count, or every item for one applicant or one audition item. Each method
' builds a new AuditionApplicantItemProxy with UseMaster, passes the reply to LoadListAsync or
' wraps a single model in a view model, and returns the server reply so callers can check whether
' it succeeded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantItemViewModelCollection

    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim model As ServerModelReplyContext(Of AuditionApplicantItemModel) =
            Await New AuditionApplicantItemProxy(Me.UseMaster, False).GetAuditionApplicantItemModelAsync(ID)
        ' The list is cleared only when the reply succeeded and carries a model, so a failed or
        ' empty fetch keeps the current items.
        If model.Success AndAlso model.Model IsNot Nothing Then
            Me.VmList.Clear()
            Await New ViewModels.AuditionApplicantItemViewModel(Me, True, model.Model, Nothing, False).InitialiseDataloadAsync()
            ' Lookups are loaded only when this collection is not a dependency view model, and
            ' LookupsLoaded records the result.
            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If
            ' Both list properties are raised so that views bound to either one refresh.
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
        Return model
    End Function

    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Dim response As ServerModelListReplyContext(Of AuditionApplicantItemModel)
        ' Unlike the other loaders, this one disposes its proxy through Using and never loads
        ' lookups.
        Using m As New AuditionApplicantItemProxy(Me.UseMaster, False)
            response =
                Await m.GetAuditionApplicantItemModelListAsync(
                                            XperiosViewModel.IncludeArchive,
                                            Offset, Take)
            ' The clear flag is True only for the first page, so Offset 0 asks for a clear while
            ' Offset 20 does not.
            Await Me.LoadListAsync(response, (Offset = 0))
        End Using
        ' The typed list reply is cast to its base type and converted, so callers get a plain
        ' ServerReplyContext.
        Return CType(response, ServerReplyContext).ToServerReplyContext
    End Function

    Public Async Function GetItemsByAuditionApplicantAsync(ByVal AuditionApplicant As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim response As ServerModelListReplyContext(Of AuditionApplicantItemModel) =
            Await New AuditionApplicantItemProxy(Me.UseMaster, False).GetAuditionApplicantItemModelListByAuditionApplicantAsync(
                                                 AuditionApplicant)
        ' ClearList defaults to False, so the list is not cleared unless the caller asks.
        Await Me.LoadListAsync(response, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return response
    End Function

    Public Async Function GetItemsByAuditionItemAsync(ByVal AuditionItem As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim response As ServerModelListReplyContext(Of AuditionApplicantItemModel) =
            Await New AuditionApplicantItemProxy(Me.UseMaster, False).GetAuditionApplicantItemModelListByAuditionItemAsync(
                                                 AuditionItem)
        ' As with the applicant query, the list is cleared only when ClearList is passed as True.
        Await Me.LoadListAsync(response, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return response
    End Function

End Class
