''' <summary>
''' Holds Debtor_SelectDDPaymentsViewModel rows built from server models as a bindable list, with
''' column headings, a filter on FilterNewAccounts and the settings used by the IExcelViewModel
''' export. Rows arrive in one of two ways. GetItemsAsync fetches a reply and hands it to
''' LoadListAsync, which initialises each row's data load and then refreshes the list.
''' GetLookupDDPaymentsAsync empties the list first, builds rows without that initialisation and
''' then selects the first record. GetFilteredList reads FilterNewAccounts, and setting that
''' property refreshes the list so the filter is applied again. Each heading is the user's own label
''' when UserGetLabelDsc supplies one, and otherwise the language string.
''' </summary>
Public Class Debtor_SelectDDPaymentsViewModelCollection
    Inherits ListBaseViewModelCollection(Of Debtor_SelectDDPaymentsViewModel)
    Implements IExcelViewModel
    Public Sub New()
        ' Set before InitialiseViewModel so initialisation runs with this flag already False.
        IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        ' Root, parent and ComplexViewModel are all assigned before InitialiseViewModel, so
        ' initialisation can see them.
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    Public Function Add(Debtor_SelectDDPaymentsModel As Tortenix.Xperios.Models.Debtor_SelectDDPaymentsModel) As Debtor_SelectDDPaymentsViewModel
        ' The new item receives this collection and True, and nothing else is done to VmList here.
        ' ItemModel is set by the With initializer, which runs after the constructor finishes, so
        ' the constructor cannot see the model.
        Return New Debtor_SelectDDPaymentsViewModel(Me, True) With {.ItemModel = Debtor_SelectDDPaymentsModel}
    End Function

#Region "Column Labels"
    Public ReadOnly Property AddressLine1_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            ' UserGetLabelDsc fills p_ColLabel and returns True when the user has a label for the
            ' key. The text is looked up on every read and is not cached. Every _ColLabel property
            ' below follows this pattern with its own key.
            If UserGetLabelDsc("AddressLine1", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property ContactName_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("ContactName", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property DDAccountName_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("DDAccountName", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property DDAccountNo_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("DDAccountNo", p_ColLabel) = False Then
                ' The key and the fallback text differ only in spacing: "DDAccountNo" is paired
                ' with "DDAccount No".
                p_ColLabel = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property DDAmount_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("DDAmount", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property DDRef_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("DDRef", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property DDSortCode_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("DDSortCode", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property DDStartDate_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("DDStartDate", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property DDSubmittedAmount_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("DDSubmittedAmount", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property DDSubmittedDate_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("DDSubmittedDate", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("Debtor", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property Email_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("Email", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property FirstName_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("FirstName", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property Individual_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("Individual", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property LastReceiptTransID_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("LastReceiptTransID", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("LastReceiptTransID", "Last Receipt Trans ID")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property Mobile1_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("Mobile1", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return p_ColLabel
        End Get
    End Property
    Public ReadOnly Property Title_ColLabel As String
        Get
            Dim p_ColLabel As String = ""
            If UserGetLabelDsc("Title", p_ColLabel) = False Then
                p_ColLabel = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return p_ColLabel
        End Get
    End Property
#End Region

#Region "Properties"
    ''' <summary>
    ''' GetFilteredList reads this flag. Starts False, so the unfiltered base list is used until it
    ''' is set.
    ''' </summary>
    Private m_FilterNewAccounts As Boolean = False
    Public Property FilterNewAccounts As Boolean
        Get
            Return m_FilterNewAccounts
        End Get
        Set(value As Boolean)
            ' ChangePropertyValue decides whether a change happened. Assigning the current value
            ' again raises nothing and skips the refresh.
            If ChangePropertyValue(m_FilterNewAccounts, value, "") Then
                RaisePropertyChanged("FilterNewAccounts")
                ' The refresh runs after the change notice so the view picks up the new filter,
                ' and the current record moves to the last row. For example, with three rows of
                ' which one has no DDSubmittedDate, setting True leaves one visible row.
                RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
            End If
        End Set
    End Property

    Private m_MonthSubmitted As Boolean
    Public Property MonthSubmitted As Boolean
        Get
            Return m_MonthSubmitted
        End Get
        Set(value As Boolean)
            ' Only raises a change notice. Nothing in this class reads the value or refreshes the
            ' list when it changes.
            If ChangePropertyValue(m_MonthSubmitted, value, "") Then
                RaisePropertyChanged("MonthSubmitted")
            End If
        End Set
    End Property

#End Region
#Region "Column Names"
    ''' <summary>
    ''' Short fixed headings, kept apart from the _ColLabel properties. These are not passed through
    ''' UserGetLabelDsc or the language strings.
    ''' </summary>
    Private _DDAmount_ColName As String = "Amount"
    Public ReadOnly Property DDAmount_ColName As String
        Get
            Return _DDAmount_ColName
        End Get
    End Property
    Private _DDStartDate_ColName As String = "Start Date"
    Public ReadOnly Property DDStartDate_ColName As String
        Get
            Return _DDStartDate_ColName
        End Get
    End Property
    Private _DDRef_ColName As String = "Ref"
    Public ReadOnly Property DDRef_ColName As String
        Get
            Return _DDRef_ColName
        End Get
    End Property
    Private _DDSubmittedDate_ColName As String = "Submitted Date"
    Public ReadOnly Property DDSubmittedDate_ColName As String
        Get
            Return _DDSubmittedDate_ColName
        End Get
    End Property
    Private _DDSubmittedAmount_ColName As String = "Submitted Amt"
    Public ReadOnly Property DDSubmittedAmount_ColName As String
        Get
            Return _DDSubmittedAmount_ColName
        End Get
    End Property
#End Region
#Region "BaseExport"
    '*** variables ***
    Private m_CurrentExportRecord As Integer
    Public Property CurrentExportRecord As Integer Implements IExcelViewModel.CurrentExportRecord
        Get
            Return m_CurrentExportRecord
        End Get
        Set(value As Integer)
            ' The three export properties share one rule: the change notice is raised only when
            ' ChangePropertyValue reports that the value changed.
            If ChangePropertyValue(m_CurrentExportRecord, value, "") Then
                RaisePropertyChanged("CurrentExportRecord")
            End If
        End Set
    End Property

    Private m_DataGridUID As String
    Public Property DataGridUID As String Implements IExcelViewModel.DataGridUID
        Get
            Return m_DataGridUID
        End Get
        Set(value As String)
            If ChangePropertyValue(m_DataGridUID, value, "") Then
                RaisePropertyChanged("DataGridUID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Supplied from outside and only stored here. This class never invokes it.
    ''' </summary>
    Private m_GetFilteredDataAction As Func(Of List(Of Object))
    Public Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction
        Get
            Return m_GetFilteredDataAction
        End Get
        Set(value As Func(Of List(Of Object)))
            If ChangePropertyValue(m_GetFilteredDataAction, value, "") Then
                RaisePropertyChanged("GetFilteredDataAction")
            End If
        End Set
    End Property

    Public Overrides Function GetFilteredList() As IEnumerable(Of Debtor_SelectDDPaymentsViewModel)
        If Me.FilterNewAccounts Then
            ' Where is lazy, so VmList is read when the result is enumerated, not when this method
            ' returns. Rows whose DDSubmittedDate is Nothing pass; every row with a submitted date
            ' is dropped.
            Return Me.VmList.Where(Function(x) x.DDSubmittedDate Is Nothing)
        Else
            ' With the flag off, the base class decides which rows are shown.
            Return MyBase.GetFilteredList()
        End If
    End Function

#End Region
#Region "Overides"
    ''' <summary>
    ''' Shadows hides the base member of this name. A call made through a base-typed reference
    ''' reaches the base version, not this one.
    ''' </summary>
    Public Shadows Async Function GetItemsAsync(PostReceipts As Boolean, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.Debtor_SelectDDPaymentsModel))
        ' PostReceipts is passed straight to SelectDDPaymentsAsync. The proxy is built with
        ' UseMaster and False for this single call.
        Dim p_XperiosServerReply As ServerModelListReplyContext(Of Models.Debtor_SelectDDPaymentsModel) = Await New Xperios.DataProxy.DebtorProxy(UseMaster, False).SelectDDPaymentsAsync(PostReceipts)
        Await LoadListAsync(p_XperiosServerReply, ClearList)
        ' The raw reply is returned so the caller can check Success; LoadListAsync has already
        ' changed the list.
        Return p_XperiosServerReply
    End Function
#End Region
    Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.Debtor_SelectDDPaymentsModel), ClearList As Boolean) As Task
        ' On a failed reply the list is not touched at all, even when ClearList is True. The old
        ' rows stay and only the refresh below runs.
        If ServerReply.Success Then
            If ClearList Then
                VmList.Clear()
            End If
            Dim p_Debtor_SelectDDPaymentsViewModel As Debtor_SelectDDPaymentsViewModel
            For Each Item In ServerReply.ModelList
                ' Rows are constructed with this collection and True, the same as in Add. This
                ' method makes no explicit VmList add.
                p_Debtor_SelectDDPaymentsViewModel = New Debtor_SelectDDPaymentsViewModel(Me, True) With {.ItemModel = Item}
                ' Each row's data load is awaited before the next row is built, so rows initialise
                ' one at a time in reply order.
                Await p_Debtor_SelectDDPaymentsViewModel.InitialiseDataloadAsync()
            Next Item
            RaisePropertyChanged("VmList")
        End If
        ' Runs on both success and failure, after any rows have been built.
        RefreshCollectionList()
    End Function

    Public Async Function GetLookupDDPaymentsAsync(ReturnJustNewAccounts As Boolean) As Task(Of ServerReplyContext)
        ' Cleared before the request is sent, so a failed reply leaves the list empty instead of
        ' keeping the previous rows.
        VmList.Clear()
        Using p_DebtorProxy As New Xperios.DataProxy.DebtorProxy
            Dim p_XperiosServerReply As ServerModelListReplyContext(Of Models.Debtor_SelectDDPaymentsModel) = Await p_DebtorProxy.GetLookupDDPayments(ReturnJustNewAccounts)
            If p_XperiosServerReply.Success = False Then
                ' Leaving here still disposes the proxy through Using. The current record is not
                ' reset on this path.
                Return p_XperiosServerReply.ToServerReplyContext()
            End If
            For Each Item In p_XperiosServerReply.ModelList
                ' Unlike LoadListAsync, rows are built without InitialiseDataloadAsync. No VmList
                ' change notice is raised here.
                Dim p_Debtor_SelectDDPaymentsViewModel As New Debtor_SelectDDPaymentsViewModel(Me, True) With {.ItemModel = Item}
            Next Item
        End Using
        ' Runs after the Using block has disposed the proxy. It selects the first row of the
        ' rebuilt list.
        Await SetCurrentListItemAsync(DataEnums.SetCurrentRecordEnum.First, True)
        ' The success path returns a new ServerReplyContext, not the server reply converted with
        ' ToServerReplyContext.
        Return New ServerReplyContext
    End Function

End Class
