' Fetches exam session applicant models from the server through ExamSessionApplicantProxy,
' filtered by subsidy, by VAT code, or by invoice transaction plus exam session, and builds an
' ExamSessionApplicantViewModel for each. Each public fetch passes the reply to LoadListAsync,
' then loads lookups into LookupsLoaded unless IsDependancyViewModel is set.
' LoadDependantListAsync instead merges a supplied model list into view models already in VmList
' by matching ID.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModelCollection


    ''' <summary>
    ''' ClearList defaults to False here, so results are appended to VmList unless the caller asks
    ''' for a clear; LoadListAsync's own default of True never applies because the value is always
    ''' passed.
    ''' </summary>
    Public Async Function GetItemsBySubsidyAsync(ByVal Subsidy As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        Dim ServerReply As ServerModelListReplyContext(Of ExamSessionApplicantModel) = Await New ExamSessionApplicantProxy(UseMaster, False).GetExamSessionApplicantModelListBySubsidyAsync(Subsidy)
        Await LoadListAsync(ServerReply, ClearList)
        ' Lookups load even when the server reply failed, and the reply is returned either way so
        ' the caller can check Success.
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByVATCodeAsync(ByVal VATCode As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        Dim ServerReply As ServerModelListReplyContext(Of ExamSessionApplicantModel) = Await New ExamSessionApplicantProxy(UseMaster, False).GetExamSessionApplicantModelListByVATCodeAsync(VATCode)
        Await LoadListAsync(ServerReply, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByInvoiceTransIDExamSessionAsync(ByVal InvoiceTransID As Nullable(Of Guid), ByVal ExamSession As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        Dim ServerReply As ServerModelListReplyContext(Of ExamSessionApplicantModel) = Await New ExamSessionApplicantProxy(UseMaster, False).GetExamSessionApplicantModelListByInvoiceTransIDExamSessionAsync(InvoiceTransID, ExamSession)
        Await LoadListAsync(ServerReply, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ExamSessionApplicantModel), Optional ByVal ClearList As Boolean = True) As Task

        ' A failed reply leaves VmList untouched and raises no change notifications.
        If ServerReply.Success Then
            If ClearList Then
                VmList.Clear()
            End If
            For Each Item As ExamSessionApplicantModel In ServerReply.ModelList
                Await New ExamSessionApplicantViewModel(Me, True, Item, Nothing, False).InitialiseDataloadAsync()
            Next
            ' Both list properties are raised so views bound to either the full or filtered list
            ' refresh.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ExamSessionApplicantModel)) As Task

        For Each Item As ExamSessionApplicantModel In ItemList
            ' FirstOrDefault yields Nothing when no view model has this ID, so a new one is
            ' created; otherwise the existing one just takes the new model.
            Dim vm As ExamSessionApplicantViewModel = VmList.Where(Function(x As IPupilActivityViewModel) x.ID = Item.ExamSessionApplicant).FirstOrDefault()
            If vm Is Nothing Then
                vm = New ExamSessionApplicantViewModel(Me, True, Item, Nothing, False)
            Else
                vm.ItemModel = Item
            End If
            Await vm.InitialiseDataloadAsync()
            ' Unlike LoadListAsync, this path also loads linked tables for every item.
            Await vm.GetLinkedTablesAsync()
        Next
    End Function


End Class
