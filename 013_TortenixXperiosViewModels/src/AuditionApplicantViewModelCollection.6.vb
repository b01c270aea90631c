Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class AuditionApplicantViewModelCollection


    ''' <summary>
    ''' Loads the single AuditionApplicant with the given ID, replacing the list, along with the
    ''' dependant collections chosen by the flag.
    ''' </summary>
    Public Overloads Async Function GetItemAsync(ID As Guid, AuditionApplicantDependantsFlag As AuditionApplicantDependantEnum) As Task(Of ServerReplyContext)


        Dim proxy As New AuditionApplicantProxy(UseMaster, False)
        Dim ListReply = Await proxy.GetAuditionApplicantModelAsync(ID, AuditionApplicantDependantsFlag)
        If ListReply.Success Then
            If ListReply.Model IsNot Nothing Then
                ' The list is cleared only once a model has come back, so a failed or empty reply
                ' leaves the current items in place.
                VmList.Clear()
                Dim vmAuditionApplicant As New AuditionApplicantViewModel(Me, True, ListReply.Model, Nothing, False)
                Await vmAuditionApplicant.InitialiseDataloadAsync

                ' Each dependant collection loads only when its bit is set in the flag. For
                ' example, passing both flags combined with Or fills both items and time slots.
                If AuditionApplicantDependantsFlag And AuditionApplicantDependantEnum.AuditionApplicantItemModel Then
                    Await vmAuditionApplicant.AuditionApplicantItemViewModelCollection.LoadDependantListAsync(ListReply.Model.AuditionApplicantItemModels)
                End If

                If AuditionApplicantDependantsFlag And AuditionApplicantDependantEnum.AuditionApplicantTimeSlotModel Then
                    Await vmAuditionApplicant.AuditionApplicantTimeSlotViewModelCollection.LoadDependantListAsync(ListReply.Model.AuditionApplicantTimeSlotModels)
                End If


                ' Only a top-level collection loads the shared lookups; a dependency collection
                ' skips this.
                If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

                ' Both lists are raised after all loading, so bound views refresh once with the
                ' complete item.
                RaisePropertyChanged(NameOf(VmList))
                RaisePropertyChanged(NameOf(VmFilteredList))
            End If
        End If

        ' The reply is returned whether or not it succeeded, so the caller can read Success,
        ' ErrorCode and ErrorMessage.
        Return ListReply


    End Function


    ''' <summary>
    ''' Retrieves and loads all AuditionApplicants into this AuditionApplicantViewModelCollection. To return all items set Take to 0.
    ''' </summary>
    ''' <param name="Offset">Number of rows to skip.</param>
    ''' <param name="Take">Number of rows to return, or 0 for all.</param>
    ''' <returns>A ServerReplyContext specifiying Success, ErrorCode and ErrorMessage if there was a data access problem.</returns>
    Public Overloads Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Using dataProxy As New AuditionApplicantProxy(UseMaster, False)
            Dim ListReply = Await dataProxy.GetAuditionApplicantModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset = 0 clears the list first, so the first page replaces the contents and later
            ' pages append. For example, Offset 0 with Take 50 replaces the list, and Offset 50
            ' with Take 50 then adds rows 51 to 100.
            Await LoadListAsync(ListReply, Offset = 0)
            Return ListReply.ToServerReplyContext
        End Using

    End Function

    ''' <summary>
    ''' Retrieves and loads all AuditionApplicants into this AuditionApplicantViewModelCollection related to the specified Audition.
    ''' </summary>
    ''' <param name="Audition">Audition for which related AuditionApplicants will be retrieved.</param>
    ''' <param name="IncludeAuditionApplicantDependantsMask">Optional bit mask used to specify which dependant object collections to retrieve.</param>
    ''' <param name="ClearList">Specifies wether or not to clear this AuditionApplicantViewModelCollection before loading retrieved items.</param>
    ''' <returns>A ServerModelListReplyContext(Of AuditionApplicantModel) specifiying retrieved AuditionApplicants, Success, ErrorCode and ErrorMessage if there was a problem.</returns>
    Public Overloads Async Function GetItemsByAuditionAsync(Audition As Guid, Optional IncludeAuditionApplicantDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        Dim proxy As New AuditionApplicantProxy(UseMaster, False)
        Dim ListReply = Await proxy.GetAuditionApplicantModelListByAuditionAsync(Audition, IncludeAuditionApplicantDependantsMask)
        Await LoadListAsync(ListReply, ClearList)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

        Return ListReply

    End Function

    ''' <summary>
    ''' Retrieves and loads all AuditionApplicants into this AuditionApplicantViewModelCollection related to the specified Booker.
    ''' </summary>
    ''' <param name="Booker">Booker for which related AuditionApplicants will be retrieved.</param>
    ''' <param name="IncludeAuditionApplicantDependantsMask">Optional bit mask used to specify which dependant object collections to retrieve.</param>
    ''' <param name="ClearList">Specifies wether or not to clear this AuditionApplicantViewModelCollection before loading retrieved items.</param>
    ''' <returns>A ServerModelListReplyContext(Of AuditionApplicantModel) specifiying retrieved AuditionApplicants, Success, ErrorCode and ErrorMessage if there was a problem.</returns>
    Public Overloads Async Function GetItemsByBookerAsync(Booker As Guid, Optional IncludeAuditionApplicantDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        Dim proxy As New AuditionApplicantProxy(UseMaster, False)
        Dim ListReply = Await proxy.GetAuditionApplicantModelListByBookerAsync(Booker, IncludeAuditionApplicantDependantsMask)
        Await LoadListAsync(ListReply, ClearList)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

        Return ListReply

    End Function


End Class
