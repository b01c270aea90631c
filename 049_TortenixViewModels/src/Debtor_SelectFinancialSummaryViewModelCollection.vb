' Holds the view models for a debtor's financial summary rows and refills them from the server.
' GetItems and SelectLookupFinancialSummaryAsync each make a new DebtorProxy, await a list reply
' for one debtor ID and pass it to LoadList before returning that reply unchanged. LoadList
' therefore decides what the shared vmList holds after either call. The constructors only set the
' parent links that the view models in this collection are built against.
Imports Tortenix.Core.ViewModels

Public Class Debtor_SelectFinancialSummaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of Debtor_SelectFinancialSummaryViewModel)

#Region "Constructor"
    Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Used when the collection lives only under a container: the record-card and parent links are
    ''' cleared and the collection is marked as not being a dependency.
    ''' </summary>
    Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New
        Me.ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' When no ParentViewModel is passed, the record card also serves as the parent, so
    ''' ParentViewModel is set whenever ParentRecordCardViewModel is.
    ''' </summary>
    Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing)
        MyBase.New
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region

#Region "Load List"
#Region "List Reply"
    ''' <summary>
    ''' Only a successful reply clears and rebuilds the items; a failed reply leaves the earlier
    ''' contents in place. Each model is wrapped in a view model constructed with this collection as
    ''' its owner, and both vmList and vmFilteredList raise change notifications so bindings to
    ''' either refresh.
    ''' </summary>
    Private Sub LoadList(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.Debtor_SelectFinancialSummaryModel))
        If ServerReply.Success Then
            vmList.Clear()

            For Each item In ServerReply.ModelList
                Dim tempvm As New Debtor_SelectFinancialSummaryViewModel(Me, True) With {.ItemModel = item}
            Next item

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        ' This check runs whether or not the reply succeeded, so a failed reload still resets the
        ' selection on any old items.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub
#End Region

#End Region

#Region "Add New"
    Public Function Add(Debtor_SelectFinancialSummaryModel As Models.Debtor_SelectFinancialSummaryModel) As Debtor_SelectFinancialSummaryViewModel
        ' Wraps the model exactly as LoadList does, with this collection as owner, and hands the
        ' new view model back to the caller.
        Dim Debtor_SelectFinancialSummaryNewViewModel = New Debtor_SelectFinancialSummaryViewModel(Me, True) With {.ItemModel = Debtor_SelectFinancialSummaryModel}
        Return Debtor_SelectFinancialSummaryNewViewModel
    End Function
#End Region

#Region "Refresh Item"
    ''' <summary>
    ''' Update an existing item in the collection
    ''' </summary>
    ''' <param name="ID">The ID of the item to be updated</param>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
    End Sub
#End Region

#Region "Design Mode"
    Public Shared Shadows ReadOnly Property Debtor_SelectFinancialSummaryViewModelCollection_DesignMode As Debtor_SelectFinancialSummaryViewModelCollection
        Get
            ' Passing Nothing selects the container-only constructor, so the design-time instance
            ' has no parent links and holds one sample item.
            Dim Debtor_SelectFinancialSummaryViewModelCollection = New Debtor_SelectFinancialSummaryViewModelCollection(Nothing)
            Debtor_SelectFinancialSummaryViewModelCollection.vmList.Add(Debtor_SelectFinancialSummaryViewModel.Debtor_SelectFinancialSummaryViewModel_DesignMode)


            Return Debtor_SelectFinancialSummaryViewModelCollection
        End Get
    End Property
#End Region

#Region "Get List"
#Region "Get List by master item ID Async"

    ''' <summary>
    ''' Get the complete list of Debtor_SelectFinancialSummary
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function GetItems(Debtor As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.Debtor_SelectFinancialSummaryModel))

        Dim DebtorProxy As New DataProxy.DebtorProxy
        ' Passes False as a second argument; the lookup call below takes only the debtor ID.
        Dim ServerReply = Await DebtorProxy.SelectFinancialSummaryAsync(Debtor, False)
        LoadList(ServerReply)
        Return ServerReply

    End Function

#End Region

#End Region

#Region "Load Lookups Async"
    ''' <summary>
    ''' Load the lookup value for Debtor_SelectFinancialSummary's collections
    ''' </summary>
    ''' <returns>True</returns>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' No lookups are loaded here; the result is always True.
        Return Await Task.FromResult(True)
    End Function
#End Region

#Region "Select Lookup Async"
    ''' <summary>
    ''' List all the lookups to be used in lookup screens
    ''' </summary>
    ''' <returns>Server reply with the list of Debtor_SelectFinancialSummaryModel</returns>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function SelectLookupFinancialSummaryAsync(Debtor As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.Debtor_SelectFinancialSummaryModel))
        Dim DebtorProxy As New DataProxy.DebtorProxy
        ' The lookup reply goes through the same LoadList, so it replaces the items in the same
        ' shared list that GetItems fills.
        Dim ServerReply = Await DebtorProxy.SelectLookupFinancialSummaryAsync(Debtor)
        LoadList(ServerReply)
        Return ServerReply
    End Function
#End Region


End Class
