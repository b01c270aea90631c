' Holds a list of debtor financial summary view models for one debtor and fills it from the
' server. GetItemsAsync and SelectLookupFinancialSummaryAsync each fetch a reply through
' DebtorProxy and pass it to LoadListAsync, which rebuilds the list and then selects the first
' record. The two parameterised constructors set the parent view models, then call
' InitialiseViewModel and DefineMenuToolBar in that order; the parameterless constructor calls
' neither.
#Region "Imports"
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
#End Region

Public Class Debtor_SelectFinancialSummaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of Debtor_SelectFinancialSummaryViewModel)

#Region "Constructors"
    Sub New()
        MyBase.New()
    End Sub

    Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()

        ' This form has no updateable parent, and the collection is marked as not being a
        ' dependency view model.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Sub New(ParentUpdateableViewModel As IUpdateableViewModel _
            , ParentContainerViewModel As IContainerViewModel _
            , Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent also serves as ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region

    Public Function Add(ByVal Debtor_SelectFinancialSummaryModel As Debtor_SelectFinancialSummaryModel) As Debtor_SelectFinancialSummaryViewModel

        Dim vmDebtor_SelectFinancialSummary As Debtor_SelectFinancialSummaryViewModel

        ' The new view model receives this collection and True, but no data-load initialisation
        ' runs here, unlike in LoadListAsync.
        vmDebtor_SelectFinancialSummary = New Debtor_SelectFinancialSummaryViewModel(Me _
                                                , True) With {.ItemModel = Debtor_SelectFinancialSummaryModel}

        Return vmDebtor_SelectFinancialSummary

    End Function

#Region "Data Interface"
    Public Async Function GetItemsAsync(ByVal Debtor As Guid _
                                  ) As Task(Of ServerModelListReplyContext(Of Debtor_SelectFinancialSummaryModel))

        ' Reads with the current UseMaster setting and False, whereas the lookup call uses the
        ' proxy's default constructor.
        Dim ServerReply As ServerModelListReplyContext(Of Debtor_SelectFinancialSummaryModel) = Await New DebtorProxy(Me.UseMaster, False).SelectFinancialSummaryAsync(Debtor)

        Await LoadListAsync(ServerReply)

        Return ServerReply

    End Function


    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Debtor_SelectFinancialSummaryModel)) As Task

        ' On a failed reply the existing items are kept rather than cleared.
        If ServerReply.Success Then

            VmList.Clear()

            For Each DebtorModel In ServerReply.ModelList
                ' Each item is built against this collection and its data load is awaited before
                ' the next starts, so items initialise one at a time in server order.
                Await New Debtor_SelectFinancialSummaryViewModel(Me _
                        , True) With {.ItemModel = DebtorModel}.InitialiseDataloadAsync

            Next

            RaisePropertyChanged("vmList")

        End If

        ' Runs on success and failure alike, selecting the first record of whatever the list now
        ' holds.
        RefreshCollectionList(SetCurrentRecordEnum.First)

    End Function

    ''' <summary>
    ''' Selects Debtor list{Lookup}.
    ''' </summary>
    ''' <param name="Debtor"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function SelectLookupFinancialSummaryAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_SelectFinancialSummaryModel))

        Dim ServerReply As ServerModelListReplyContext(Of Debtor_SelectFinancialSummaryModel) = Await New DebtorProxy().SelectLookupFinancialSummaryAsync(Debtor)

        Await LoadListAsync(ServerReply)

        Return ServerReply

    End Function

#End Region


End Class
