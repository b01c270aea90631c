' Partial view model for one refund entry in a list, linking a refund item model to its parent
' collection, a lookup view model, a child collection of refund line view models and a cached
' debtor lookup row. The constructor wires the item into its parent collection before
' initialisation builds the line collection, which reads the parent links. Field properties read
' from the item model when present and from the lookup view model otherwise. Writes go to the item
' model and set the modified flags on the item and, when attached, on the parent collection.
' Debtor fields all read through one cached lookup row filled by a background load. Each field has
' matching label, visibility, tooltip or formatted-text properties that user overrides can
' replace.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Windows
Imports System.ComponentModel

Partial Public Class DLRefundViewModel
    Inherits ListModifyItemBaseViewModel

    ' Common functionality 
#Region "Common Variables"
#End Region

#Region "Properties"
    ''' <summary>
    ''' Forwards to the parent collection's record card view model, and returns Nothing instead of
    ''' failing when the item has no parent collection.
    ''' </summary>
    ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same null-safe forwarding as ParentRecordCardViewModel, for the container view model.
    ''' </summary>
    ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Fields are assigned before ViewModelInitialisation because it reads ParentCollection,
    ''' through the two parent properties, to build the line collection. ParentCollection must not
    ''' be Nothing: it is dereferenced to set the current item whether or not Attach is set. When
    ''' Attach is True the item also joins the collection's vmList.
    ''' </summary>
    Public Sub New(ParentCollection As DLRefundViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing)
        UseAs = UseAsEnum.DLRefundEntry
        Me.CommonTaskViewModel = Nothing
        Me.ParentCollection = ParentCollection
        Me.ItemModel = ItemModel

        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ' Runs whether or not the item was attached, so even a detached item becomes the
        ' collection's current item.
        ParentCollection.CurrentListViewModel = Me

        ' Runs last so the parent links and lookup set above are available when the line
        ' collection is created.
        ViewModelInitialisation()

    End Sub

    ''' <summary>
    ''' Selects the first tab and sets the item type description. It builds the menu and toolbar
    ''' only outside design mode. It then creates the child line collection with this item as its
    ''' owner and subscribes to changes in that collection's vmList.
    ''' </summary>
    Private Sub ViewModelInitialisation()

        SelectedTabIndex = 0

        ItemTypeDsc = "DLRefunds"

        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If

        DLRefundLineViewModelCollection = New DLRefundLineViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, Me, True)
        ' The subscription belongs to this particular line collection instance; assigning a new
        ' DLRefundLineViewModelCollection elsewhere would need the handler attached again to keep
        ' LinkedTable_CollectionChanged informed.
        AddHandler DLRefundLineViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
    End Sub


#End Region

#Region "Authorisation"

    ''' <summary>
    ''' Checkbox view of AuthorisedDate: True when a date is set. Checking stamps today's date with
    ''' the time removed, replacing any date already held even if it was already checked. Unchecking
    ''' clears the date. Visibility is re-raised because, in View mode under VisibleIfEntered, it
    ''' depends on whether a date is present.
    ''' </summary>
    Public Property AuthorisedDate_IsChecked As Boolean
        Get
            Return AuthorisedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim _OldValue As Boolean = AuthorisedDate.HasValue
            If Not value Then
                AuthorisedDate = Nothing
            Else
                AuthorisedDate = Date.Now.Date
            End If
            RaisePropertyChanged("AuthorisedDate_IsChecked")
            RaisePropertyChanged("AuthorisedDate_Visible")
            ' Passes the checked state from before the change, for example False when a previously
            ' empty date has just been stamped.
            PropertyModified(Of Boolean)("AuthorisedDate_IsChecked", _OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Visibility rule repeated by the field properties below. UserCodeCheckVisibility decides:
    ''' AlwaysHidden gives False and AlwaysVisible gives True. VisibleIfEntered shows the field in
    ''' any mode other than View, and in View mode only when a value exists. Any other result hides
    ''' it. For example, VisibleIfEntered in View mode with no AuthorisedDate gives False, while the
    ''' same setting in another mode gives True.
    ''' </summary>
    ReadOnly Property AuthorisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfEntered
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AuthorisedDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Uses the user-defined tooltip when one exists. A Nothing or empty result falls back to a
    ''' fixed prompt, because VB string equality treats Nothing as equal to an empty string.
    ''' </summary>
    ReadOnly Property AuthorisedDate_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("AuthorisedDate")
            If _ToolTip = "" Then _ToolTip = "Enter AuthorisedDate"
            Return _ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Reads from the item model when one is loaded, otherwise from the lookup view model's
    ''' AuthorisedBy value, and gives Nothing when neither exists. Design mode returns a fixed
    ''' placeholder before either source is consulted.
    ''' </summary>
    <VSEditor("tblDLRefund", "AuthorisedBy")>
    Public Property AuthorisedBy As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.AuthorisedBy.HasValue Then
                    Return ItemModel.AuthorisedBy
                Else
                    Return Nothing
                End If
            Else
                If LKDLRefundViewModel IsNot Nothing Then
                    Return LKDLRefundViewModel.GetValue(Of Guid?)("AuthorisedBy")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' The setter dereferences ItemModel, so unlike the getter it has no lookup fallback.
            ' Notification is raised only when ChangePropertyValue reports a change. The model is
            ' still marked modified, the flags are set and PropertyModified is called even when
            ' the same value is assigned again.
            Dim _OldValue As Guid? = ItemModel.AuthorisedBy
            If ChangePropertyValue(ItemModel.AuthorisedBy, value, "AuthorisedBy") Then RaisePropertyChanged("AuthorisedBy")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("AuthorisedBy", _OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Label pattern used throughout: UserGetLabelDsc fills _dsc and returns True when a user label
    ''' exists. Otherwise GetTextString supplies text for the field key, with the given default
    ''' wording.
    ''' </summary>
    ReadOnly Property AuthorisedBy_Label As String
        Get
            Dim _dsc As String = ""
            If Not UserGetLabelDsc("AuthorisedBy", _dsc) Then _dsc = GetTextString("AuthorisedBy", "Authorised By")
            Return _dsc
        End Get
    End Property
    ''' <summary>
    ''' Checking does not write AuthorisedBy directly; it assigns the first entry of AvailableUserLK
    ''' to AuthorisedBy_UserLK. If that list is Nothing or empty, it shows a message and leaves
    ''' AuthorisedBy unchanged, so IsChecked can still read False right after being set True.
    ''' Unchecking clears AuthorisedBy.
    ''' </summary>
    Public Property AuthorisedBy_IsChecked As Boolean
        Get
            Return AuthorisedBy.HasValue
        End Get
        Set(value As Boolean)
            Dim _OldValue As Boolean = AuthorisedBy.HasValue
            If Not value Then
                AuthorisedBy = Nothing
            Else
                If AvailableUserLK Is Nothing OrElse AvailableUserLK.Count = 0 Then
                    ' The notifications below are raised on this path too, so bound controls
                    ' re-read the unchanged state.
                    DisplayMessage("Select " & AuthorisedBy_Label, "No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
                Else
                    ' Takes the first entry in whatever order GetAvailableLK or UserLK supplies
                    ' the users.
                    AuthorisedBy_UserLK = AvailableUserLK(0)
                    RaisePropertyChanged("AuthorisedBy_UserLK")
                End If
            End If
            RaisePropertyChanged("AuthorisedBy_IsChecked")
            RaisePropertyChanged("AuthorisedBy_Visible")
            PropertyModified(Of Boolean)("AuthorisedBy_IsChecked", _OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Same visibility rule as AuthorisedDate_Visible, keyed on AuthorisedBy having a value.
    ''' </summary>
    ReadOnly Property AuthorisedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfEntered
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AuthorisedBy.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Falls back to a fixed prompt in the same way as AuthorisedDate_ToolTip.
    ''' </summary>
    ReadOnly Property AuthorisedBy_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("AuthorisedBy")
            If _ToolTip = "" Then _ToolTip = "Enter AuthorisedBy"
            Return _ToolTip
        End Get
    End Property

#End Region


    ' Data Relations and Dependants
#Region "Data Relations and Dependants"

    ''' <summary>
    ''' Fills the line collection from the item model's line models. The guard skips loading while
    ''' the line collection has not yet been created.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        If DLRefundLineViewModelCollection IsNot Nothing Then
            DLRefundLineViewModelCollection.LoadDependantList(ItemModel.DLRefundLineModels)
        End If

    End Sub

#Region "DLRefundLineViewModelCollection"



    ''' <summary>
    ''' Tracks the selected line. ChangePropertyValue receives an empty name, and the explicit
    ''' notification follows only when it reports that the stored reference changed.
    ''' </summary>
    Public Property CurrentDLRefundLineViewModel As DLRefundLineViewModel
        Get
            Return m_CurrentDLRefundLineViewModel
        End Get
        Set(value As DLRefundLineViewModel)
            If ChangePropertyValue(m_CurrentDLRefundLineViewModel, value, "") Then
                RaisePropertyChanged("CurrentDLRefundLineViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Asks the item model to create the line record first, then wraps it in an attached line view
    ''' model under DLRefundLineViewModelCollection. The object initializer copies the line's
    ''' TransLineID into ID after that constructor has run. Only this item is marked modified here;
    ''' the parent collection's flag is left as it was.
    ''' </summary>
    Public Function AddDLRefundLine() As DLRefundLineViewModel
        Dim _TransLine = ItemModel.AddDLRefundLine()

        Dim vm As New DLRefundLineViewModel(DLRefundLineViewModelCollection, True, _TransLine, Nothing) With {.ID = _TransLine.TransLineID}
        Modified = True
        Return vm
    End Function

#End Region

#End Region 'Data Relations and Dependants

#Region "Form Dimensions"
    ''' <summary>
    ''' Uses the user's saved width when it is positive, otherwise 800, so a stored zero or negative
    ''' width falls back to the default. UserGetFormWidth is called twice and both calls must give
    ''' the same answer.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as FormWidth, with a default height of 530.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 530
            End If
        End Get
    End Property
#End Region

#Region "Lookup Tables"

    ''' <summary>
    ''' Exposes LKViewModel as the refund-specific lookup type. It is the instance passed to the
    ''' constructor or the one created by InitLookupViewModel. AuthorisedBy reads through it when no
    ''' item model is loaded.
    ''' </summary>
    Public ReadOnly Property LKDLRefundViewModel As LKDLRefundViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Creates a new lookup view model around an empty LKDLRefundModel and stores it as
    ''' LKViewModel, replacing any lookup given to the constructor.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim _LKViewModel As New LKDLRefundViewModel
        _LKViewModel.LKDLRefundModel = New LKDLRefundModel()
        LKViewModel = _LKViewModel
    End Sub


#Region "UserLK"
    ''' <summary>
    ''' Items with a parent collection read that collection's user list, so every item in the
    ''' collection shares one list; only an item without a parent uses its own m_UserLK. The setter
    ''' always writes m_UserLK, so for an item with a parent a value set here is not what the getter
    ''' returns.
    ''' </summary>
    Public Property UserLK As List(Of LKUserViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.UserLK
            Else
                Return m_UserLK
            End If
        End Get
        Set(value As List(Of LKUserViewModel))
            If ChangePropertyValue(m_UserLK, value, "") Then
                RaisePropertyChanged("User")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Prefers the list from GetAvailableLK. Otherwise it filters UserLK to entries whose Archive
    ''' flag is False, so three users with one archived give two. Returns Nothing when neither
    ''' source exists, which AuthorisedBy_IsChecked treats the same as an empty list.
    ''' </summary>
    ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            Dim LKTable = GetAvailableLK(Of LKUserViewModel)()
            If LKTable IsNot Nothing Then
                Return LKTable.ToList
            Else
                If UserLK IsNot Nothing Then
                    Return UserLK.Where(Function(m As LKUserViewModel) Not m.Archive).ToList
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
#End Region

#End Region

#Region "Linked Lookup Fields"
#Region "Debtor"

    ''' <summary>
    ''' Cached debtor lookup row for the item's Debtor. The getter starts a background
    ''' EnsureDebtor_DebtorLKLoaded only when Debtor is set and the cache is empty or holds a
    ''' different ID. Every Debtor_ field below reads through this getter, so one refresh of several
    ''' fields can start several loads while the cache is stale.
    ''' </summary>
    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            If Debtor <> Nothing Then
                If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
                    ' The lookup loads on a background task and this getter does not wait for
                    ' it. Until the load finishes it returns the earlier cached row, which may
                    ' belong to a previous debtor, or Nothing.
                    System.Threading.Tasks.Task.Run(Async Function()
                                                        Await EnsureDebtor_DebtorLKLoaded()
                                                    End Function)
                End If
            End If
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' Setting a row also moves Debtor to that row's ID when they differ, and marks the
            ' parent collection modified if attached, otherwise this item. Setting Nothing clears
            ' the cache but leaves Debtor as it was, so the next read starts a reload when Debtor
            ' is set.
            m_Debtor_DebtorLK = value
            If m_Debtor_DebtorLK IsNot Nothing Then
                If Debtor <> m_Debtor_DebtorLK.ID Then
                    Debtor = m_Debtor_DebtorLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Design mode returns a placeholder. At run time this is Nothing until a debtor row is in the
    ''' cache.
    ''' </summary>
    ReadOnly Property Debtor_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim vm = Debtor_DebtorLK
            If vm Is Nothing Then Return Nothing
            Return vm.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Pattern for the debtor fields below: a design-mode placeholder, then the value from the
    ''' cached debtor row, or Nothing while no row is cached.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AccountNo Value)"
            Dim vm = Debtor_DebtorLK
            If vm Is Nothing Then Return Nothing
            Return vm.AccountNo
        End Get
    End Property
    ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim _dsc As String = ""
            If Not UserGetLabelDsc("Debtor_AccountNo", _dsc) Then _dsc = GetTextString("AccountNo", "Account No")
            Return _dsc
        End Get
    End Property
    ''' <summary>
    ''' The empty-text test in View mode also hides the field when no debtor row is cached, because
    ''' VB treats a Nothing string as equal to an empty string.
    ''' </summary>
    ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfEntered
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_AccountNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    ReadOnly Property Debtor_DebtorStatus As String
        Get
            If Bootstrapper.isDesignMode Then Return "C"
            Dim vm = Debtor_DebtorLK
            If vm Is Nothing Then Return Nothing
            Return vm.DebtorStatus
        End Get
    End Property
    ''' <summary>
    ''' A user format wins when UserGetFormattedValue returns True. Otherwise the one-letter status
    ''' code is mapped: C to Closed, H to Held, N to Normal. Nothing or any other code gives an
    ''' empty string, so a debtor with status H displays Held.
    ''' </summary>
    ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim _value As String = ""
            If UserGetFormattedValue("Debtor_DebtorStatus", _value) = False Then
                If Debtor_DebtorStatus Is Nothing Then
                    _value = ""
                Else
                    Select Case Debtor_DebtorStatus
                        Case "C" : _value = "Closed"
                        Case "H" : _value = "Held"
                        Case "N" : _value = "Normal"
                        Case Else : _value = ""
                    End Select
                End If
            End If
            Return _value
        End Get
    End Property
    ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim _dsc As String = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", _dsc) Then _dsc = GetTextString("DebtorStatus", "Debtor Status")
            Return _dsc
        End Get
    End Property
    ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfEntered
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DebtorStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returning Nothing from a Boolean property yields False, so with no cached debtor row this
    ''' reads False, the same as a debtor with no allowance.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowance")>
    ReadOnly Property Debtor_DebtAllowance As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return Nothing
            Dim vm = Debtor_DebtorLK
            If vm Is Nothing Then Return Nothing
            Return vm.DebtAllowance
        End Get
    End Property
    ReadOnly Property Debtor_DebtAllowance_Label As String
        Get
            Dim _dsc As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowance", _dsc) Then _dsc = GetTextString("DebtAllowance", "Debt Allowance")
            Return _dsc
        End Get
    End Property
    ReadOnly Property Debtor_DebtAllowance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfEntered
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim vm = Debtor_DebtorLK
            If vm Is Nothing Then Return Nothing
            Return vm.DebtAllowanceDate
        End Get
    End Property
    ''' <summary>
    ''' Formats with the current UI culture as a two-digit day, abbreviated month name and two-digit
    ''' year, separated by hyphens. A missing date, including the case with no cached debtor row,
    ''' gives an empty string unless a user format applies.
    ''' </summary>
    ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim _value As String = ""
            If UserGetFormattedValue("Debtor_DebtAllowanceDate", _value) = False Then
                If Debtor_DebtAllowanceDate.HasValue Then _value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
            End If
            Return _value
        End Get
    End Property
    ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim _dsc As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", _dsc) Then _dsc = GetTextString("DebtAllowanceDate", "Debt Allowance Date")
            Return _dsc
        End Get
    End Property
    ''' <summary>
    ''' Compares the nullable date with Nothing, so in View mode VisibleIfEntered hides the field
    ''' when the debtor has no date or no row is cached.
    ''' </summary>
    ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfEntered
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DebtAllowanceDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DebtAllowanceNotes Value)"
            Dim vm = Debtor_DebtorLK
            If vm Is Nothing Then Return Nothing
            Return vm.DebtAllowanceNotes
        End Get
    End Property
    ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim _dsc As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", _dsc) Then _dsc = GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
            Return _dsc
        End Get
    End Property
    ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfEntered
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DebtAllowanceNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDSortCode Value)"
            Dim vm = Debtor_DebtorLK
            If vm Is Nothing Then Return Nothing
            Return vm.DDSortCode
        End Get
    End Property
    ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim _dsc As String = ""
            If Not UserGetLabelDsc("Debtor_DDSortCode", _dsc) Then _dsc = GetTextString("DDSortCode", "DDSort Code")
            Return _dsc
        End Get
    End Property
    ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfEntered
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDSortCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDAccountNo Value)"
            Dim vm = Debtor_DebtorLK
            If vm Is Nothing Then Return Nothing
            Return vm.DDAccountNo
        End Get
    End Property
    ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim _dsc As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountNo", _dsc) Then _dsc = GetTextString("DDAccountNo", "DDAccount No")
            Return _dsc
        End Get
    End Property
    ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfEntered
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDAccountNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDAccountName Value)"
            Dim vm = Debtor_DebtorLK
            If vm Is Nothing Then Return Nothing
            Return vm.DDAccountName
        End Get
    End Property
    ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim _dsc As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountName", _dsc) Then _dsc = GetTextString("DDAccountName", "DDAccount Name")
            Return _dsc
        End Get
    End Property
    ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfEntered
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDAccountName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returning Nothing from a Decimal property yields 0, so a missing debtor row reads as a zero
    ''' amount. In View mode under VisibleIfEntered it is then hidden just like a real zero amount.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    ReadOnly Property Debtor_DDAmount As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim vm = Debtor_DebtorLK
            If vm Is Nothing Then Return Nothing
            Return vm.DDAmount
        End Get
    End Property
    ''' <summary>
    ''' String.Format without a format provider uses the current thread culture for the currency
    ''' symbol and decimals, unlike the date fields, which pass the UI culture. For example, the
    ''' design-mode value 1 renders as one unit of that culture's currency. A missing row formats as
    ''' zero, not as an empty string.
    ''' </summary>
    ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim _value As String = ""
            If UserGetFormattedValue("Debtor_DDAmount", _value) = False Then
                _value = String.Format("{0:c}", Debtor_DDAmount)
            End If
            Return _value
        End Get
    End Property
    ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim _dsc As String = ""
            If Not UserGetLabelDsc("Debtor_DDAmount", _dsc) Then _dsc = GetTextString("DDAmount", "DDAmount")
            Return _dsc
        End Get
    End Property
    ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfEntered
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDAmount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDRef Value)"
            Dim vm = Debtor_DebtorLK
            If vm Is Nothing Then Return Nothing
            Return vm.DDRef
        End Get
    End Property
    ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim _dsc As String = ""
            If Not UserGetLabelDsc("Debtor_DDRef", _dsc) Then _dsc = GetTextString("DDRef", "DDRef")
            Return _dsc
        End Get
    End Property
    ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfEntered
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDStartDate")>
    ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim vm = Debtor_DebtorLK
            If vm Is Nothing Then Return Nothing
            Return vm.DDStartDate
        End Get
    End Property
    ''' <summary>
    ''' Same date format and empty-string fallback as Debtor_DebtAllowanceDate_Formatted, keyed on
    ''' DDStartDate.
    ''' </summary>
    ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim _value As String = ""
            If UserGetFormattedValue("Debtor_DDStartDate", _value) = False Then
                If Debtor_DDStartDate.HasValue Then _value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
            End If
            Return _value
        End Get
    End Property


#End Region
#End Region

#Region "CommonTaskViewModel"

#Region "SetValue Functions"

#End Region
#End Region
End Class
