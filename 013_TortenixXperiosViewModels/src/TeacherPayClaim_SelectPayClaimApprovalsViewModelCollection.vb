' A list view model that fetches pay claim approval rows through TeacherPayClaimProxy, wraps each
' row in a child view model with its own SourceID collection, and shows only unprocessed claims
' through GetFilteredList. GetItemsAsync drives the load: it calls the proxy, awaits LoadListAsync
' on the reply, then returns the reply to the caller. The column label properties return localised
' text, and the DataGrid members hold the IExcelViewModel export state.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Enums.WindowEnum
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection

    Inherits ListBaseViewModelCollection(Of TeacherPayClaim_SelectPayClaimApprovalsViewModel)
    Implements IExcelViewModel


#Region " Constructors "

    Sub New()
        IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Root and parent are stored before InitialiseViewModel runs, so both are already set while
    ''' initialisation executes.
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub


#End Region


#Region " List details "

    Public Overloads Function Add(TeacherPayClaim_SelectPayClaimApprovalsModel As TeacherPayClaim_SelectPayClaimApprovalsModel) As TeacherPayClaim_SelectPayClaimApprovalsViewModel
        ' Unlike LoadListAsync, this neither awaits InitialiseDataloadAsync nor builds the
        ' SourceID child collection on the new view model.
        Return New TeacherPayClaim_SelectPayClaimApprovalsViewModel(Me, True) With {.ItemModel = TeacherPayClaim_SelectPayClaimApprovalsModel}
    End Function

    Public Overrides Function GetFilteredList() As IEnumerable(Of TeacherPayClaim_SelectPayClaimApprovalsViewModel)
        ' The query is lazy, so if a loaded claim's PayclaimProcessed later becomes True, the next
        ' enumeration drops it without a reload.
        Return VmList.Where(Function(x) Not x.PayclaimProcessed)
    End Function

    Public ReadOnly Property FirstName_ColLabel As String
        Get
            ' Each label is looked up again on every read rather than cached.
            Return XperiosLanguage.GetLanguageString("FirstName_ColLabel", "First Name")
        End Get
    End Property

    Public ReadOnly Property LastName_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("LastName_ColLabel", "Last Name")
        End Get
    End Property

    Public ReadOnly Property PayReference_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("PayReference_ColLabel", "Pay Reference")
        End Get
    End Property

    Public ReadOnly Property NINumber_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("NINumber_ColLabel", "NI Number")
        End Get
    End Property

    Public ReadOnly Property Duration_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Duration_ColLabel", "Duration")
        End Get
    End Property

    Public ReadOnly Property PayAmount_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("PayAmount_ColLabel", "Pay Amount")
        End Get
    End Property

#End Region

#Region " DataGrid "

    Private m_CurrentExportRecord As Integer
    Public Property CurrentExportRecord As Integer Implements IExcelViewModel.CurrentExportRecord
        Get
            Return m_CurrentExportRecord
        End Get
        Set(value As Integer)
            ' PropertyChanged is raised only when ChangePropertyValue returns True, so assigning
            ' the current value again notifies nobody.
            If Me.ChangePropertyValue(m_CurrentExportRecord, value, "") Then
                RaisePropertyChanged(NameOf(CurrentExportRecord))
            End If
        End Set
    End Property

    Private m_DataGridUID As String
    Public Property DataGridUID As String Implements IExcelViewModel.DataGridUID
        Get
            Return m_DataGridUID
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(m_DataGridUID, value, "") Then
                RaisePropertyChanged(NameOf(DataGridUID))
            End If
        End Set
    End Property

    Private Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction

#End Region

#Region " DataLoad "

    Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of TeacherPayClaim_SelectPayClaimApprovalsModel))
        ' UseMaster is passed straight to the proxy, so this collection's setting decides how the
        ' query is made.
        Dim ServerReply = Await New TeacherPayClaimProxy(Me.UseMaster).SelectPayClaimApprovalsAsync()
        ' The list is filled before the reply is returned, and a failed reply still comes back so
        ' the caller can check Success.
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeacherPayClaim_SelectPayClaimApprovalsModel)) As Task

        ' Clearing only on success keeps the earlier rows on screen when the server call fails.
        If ServerReply.Success Then
            VmList.Clear()
        Else
            Exit Function
        End If

        'Put data into the list
        Dim vm As TeacherPayClaim_SelectPayClaimApprovalsViewModel
        For Each ItemModel As TeacherPayClaim_SelectPayClaimApprovalsModel In ServerReply.ModelList
            vm = New TeacherPayClaim_SelectPayClaimApprovalsViewModel(Me, True)
            vm.ItemModel = ItemModel
            ' Items are initialised one at a time in reply order, each awaited before the next
            ' starts.
            Await vm.InitialiseDataloadAsync()
            ' Each child collection shares this collection's root and takes this collection as its
            ' parent.
            vm.TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection = New TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection(RootViewModel, Me)
            ' The nested list is filled from the item model's own SourceID model list.
            Await vm.TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection.LoadListAsync(ItemModel.TeacherPayClaim_SelectPayClaimApprovals_SourceIDModelList)
        Next

        'Update any dependant childview list
        RaisePropertyChanged(NameOf(VmList))

        'Set the current record
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SelectFirstAvailableRecord)

    End Function


#End Region

End Class
