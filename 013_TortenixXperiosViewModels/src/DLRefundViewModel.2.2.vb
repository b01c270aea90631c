Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel


    ''' <summary>
    ''' The setter only works on a loaded ItemModel; without one the assignment is silently dropped.
    ''' The getter falls back from design-time sample to loaded model to lookup view model, and
    ''' finally to the default Date.
    ''' </summary>
    Public Overrides Property TransDate As Date
        Set(value As Date)
            If ItemModel IsNot Nothing Then

                ' The value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the old value rather than the new one.
                Dim CurrentValue As Date = ItemModel.TransDate
                If ChangePropertyValue(ItemModel.TransDate, value) Then
                    RaisePropertyChanged("TransDate")
                    ' The formatted text is derived from TransDate, so bindings to it must be told
                    ' as well.
                    RaisePropertyChanged("TransDate_Formatted")
                End If

                ' This runs whether or not the value changed, so assigning the same date still
                ' marks the record and its owner as modified.
                ItemModel.MarkAsModified()
                ' An attached view model carries its dirty flag on the parent collection; a
                ' detached one carries it itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
                PropertyModified("TransDate", CurrentValue)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return Date.Today
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransDate
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                ' With no model loaded, the value is read from the lookup row.
                Return LKDLRefundViewModel.GetValue(Of Date)("TransDate")
            Else
                ' For Date, Nothing gives the default value (01-Jan-0001), which the visibility
                ' check reads as "no value".
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property TransDate_Label As String
        Get
            Dim ReturnValue As String = ""
            ' A user-supplied label wins; otherwise the language string is used, with the English
            ' text as fallback.
            If UserGetLabelDsc("TransDate", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            Return ReturnValue
        End Get
    End Property

    Public Overrides ReadOnly Property TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransDate") 'Check for User Code provided function
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UsePropertyDefaults 'user code requires that we apply our own logic to find the solution
                    ' Outside data entry the field is always shown when user code leaves the
                    ' decision to the defaults.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        If TransDate = Nothing Then Return False Else Return True  ' if the property has no value and we are in Data Entry mode then it should not be visible
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property TransDate_ToolTip As String
        Get
            Dim ReturnValue As String = ""
            ReturnValue = UserDefinedToolTip("TransDate")
            If ReturnValue = "" Then ReturnValue = ""
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' PKey. Identy (UID). 
    ''' </summary>
    Public Overrides Property TransID As Guid
        Set(value As Guid)
            If ItemModel IsNot Nothing Then

                Dim CurrentValue As Guid = ItemModel.TransID
                If ChangePropertyValue(ItemModel.TransID, value) Then
                    RaisePropertyChanged("TransID")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
                PropertyModified("TransID", CurrentValue)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransID
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                ' The lookup row exposes this key under "ID", not "TransID".
                Return LKDLRefundViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property TransID_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("TransID", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            Return ReturnValue
        End Get
    End Property

    Public Overrides ReadOnly Property TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID") 'Check for User Code provided function
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UsePropertyDefaults 'user code requires that we apply our own logic to find the solution
                    ' TransID is shown in every view mode unless user code hides it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property TransID_ToolTip As String
        Get
            Dim ReturnValue As String = ""
            ReturnValue = UserDefinedToolTip("TransID")
            If ReturnValue = "" Then ReturnValue = ""
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Only relevent to debtor ledger updates. XRef to transction table holding the other part of the transaction
    ''' </summary>
    Public Overrides Property TransNo As Integer
        Set(value As Integer)
            If ItemModel IsNot Nothing Then

                Dim CurrentValue As Integer = ItemModel.TransNo
                If ChangePropertyValue(ItemModel.TransNo, value) Then
                    RaisePropertyChanged("TransNo")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
                PropertyModified("TransNo", CurrentValue)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransNo
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of Integer)("TransNo")
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property TransNo_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("TransNo", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            Return ReturnValue
        End Get
    End Property

    Public Overrides ReadOnly Property TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransNo") 'Check for User Code provided function
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UsePropertyDefaults 'user code requires that we apply our own logic to find the solution
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' Nothing on an Integer means zero, so a TransNo of 0 is hidden in data
                        ' entry.
                        If TransNo = Nothing Then Return False Else Return True  ' if the property has no value and we are in Data Entry mode then it should not be visible
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property TransNo_ToolTip As String
        Get
            Dim ReturnValue As String = ""
            ReturnValue = UserDefinedToolTip("TransNo")
            If ReturnValue = "" Then ReturnValue = ""
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim ReturnValue As String = ""
            ' String.Format with "c" uses the current culture; 12.5 gives "£12.50" under en-GB.
            If UserGetFormattedValue("TransValue", ReturnValue) = False Then ReturnValue = String.Format("{0:c}", TransValue)
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Pound value stored as transacted (SSOS). Maybe -pe to assist debt recovery!
    ''' </summary>
    Public Overrides Property TransValue As Decimal
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then

                Dim CurrentValue As Decimal = ItemModel.TransValue
                If ChangePropertyValue(ItemModel.TransValue, value) Then
                    RaisePropertyChanged("TransValue")
                    RaisePropertyChanged("TransValue_Formatted")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
                PropertyModified("TransValue", CurrentValue)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransValue
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of Decimal)("TransValue")
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property TransValue_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("TransValue", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            Return ReturnValue
        End Get
    End Property

    Public Overrides ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue") 'Check for User Code provided function
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UsePropertyDefaults 'user code requires that we apply our own logic to find the solution
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' A value of exactly 0 is hidden in data entry, while negative values are
                        ' still shown.
                        If TransValue = Nothing Then Return False Else Return True  ' if the property has no value and we are in Data Entry mode then it should not be visible
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property TransValue_ToolTip As String
        Get
            Dim ReturnValue As String = ""
            ReturnValue = UserDefinedToolTip("TransValue")
            If ReturnValue = "" Then ReturnValue = ""
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Set once in the constructor; the current line is held by this collection, not by this view
    ''' model.
    ''' </summary>
    Public Property DLRefundLineViewModelCollection As DLRefundLineViewModelCollection
    Public Property CurrentDLRefundLineViewModel As DLRefundLineViewModel
        Set(value As DLRefundLineViewModel)
            ' The selection is stored on the collection, so this property needs
            ' DLRefundLineViewModelCollection to be set.
            If ChangePropertyValue(DLRefundLineViewModelCollection.CurrentListViewModel, value) Then
                RaisePropertyChanged("CurrentDLRefundLineViewModel")
            End If
        End Set
        Get
            Return DLRefundLineViewModelCollection.CurrentListViewModel
        End Get
    End Property

    Public ReadOnly Property LKDLRefundViewModel As LKDLRefundViewModel
        Get
            Return LKViewModel
        End Get
    End Property
    ''' <summary>
    ''' Parent, model and lookup are assigned before the lines collection is built and
    ''' InitialiseViewModel runs, so both see them.
    ''' </summary>
    Sub New(ParentCollection As ContactLedgerViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        Me.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only attached view models are registered in the parent's list.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "DLRefunds"
        ' The lines collection exists before InitialiseViewModel runs.
        DLRefundLineViewModelCollection = New DLRefundLineViewModelCollection(RootViewModel, Me, True)
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Tests to see if the ItemModel has been loaded from the DB. If not attempts to load it.
    ''' </summary>
    ''' <returns>replycontext returned by GetItem</returns>
    ''' <remarks>should only be called immediatly before attempting to save an item</remarks>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' New items go through GetItemAsync. An existing loaded item returns an empty reply
        ' without reloading. A record not loaded is read by its key (the lookup row's): the
        ' ledger's refunds, the refund approval task's among them, are attached view models,
        ' which GetItemAsync without a key refuses to read for.
        If ItemModel IsNot Nothing Then
            If ItemModel.IsNew Then
                Return Await GetItemAsync()
            Else 'existing record already loaded, no need to reload
                Return New ServerReplyContext
            End If
        Else 'record not loaded
            Return Await GetItemAsync(TransID)
        End If
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim ServerReplyContext As New ServerReplyContext
        ' Attached view models never read; the refusal is returned as a display message, not
        ' thrown.
        If Attached Then
            ServerReplyContext.DisplayMessages.Add(New DisplayMessage(Me.ItemTypeDsc, "ba-DLR786", "Can only read data for a Detached ViewModel"))
            Return ServerReplyContext
        End If
        ' In design mode an empty reply is returned with no ReplyModel.
        If Bootstrapper.IsDesignMode Then

        ElseIf ID = Nothing Then 'we might have ID supplied by the LK view model
            ServerReplyContext.ReplyModel = ItemModel
        Else
            Await GetItemAsync(ID, IncludeDependantsMask)
            ServerReplyContext.ReplyModel = ItemModel
        End If

        Return ServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' IsLoading stays set while the model is swapped and LinkedInit runs.
        IsLoading = True

        ' When the same TransID is already loaded, it is reused. Otherwise a new lookup view model
        ' replaces the old one and supplies the model.
        If ItemModel IsNot Nothing AndAlso ItemModel.TransID = ID Then
            'already loaded
        Else
            LKViewModel = New LKDLRefundViewModel
            ItemModel = Await (CType(LKViewModel, LKDLRefundViewModel)).LoadLKItem(ID)

        End If

        LinkedInit(IncludeDependantsMask)

        IsLoading = False
        ' Lines are loaded by the requested ID after IsLoading is cleared. A failure here returns
        ' early, so linked tables and load-complete actions are skipped.
        Dim ReplyContext = Await DLRefundLineViewModelCollection.LoadAsync(ID)

        If Not ReplyContext.OK Then

            Return ReplyContext

        End If
        Dim ServerReplyContext = Await LoadLinkedTablesAsync()
        If Not ServerReplyContext.OK Then Return ServerReplyContext

        ' ActionsLoadComplete fires only after the lines and linked tables have both loaded
        ' successfully.
        ServerReplyContext.ReplyModel = ItemModel
        'fire any actions linked to loadcomplete
        ActionsLoadComplete()

        Return ServerReplyContext

    End Function



    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await LoadLinkedTablesAsync()
    End Function
    ''' <summary>
    ''' Needs a loaded ItemModel; the model creates the line and this wraps it in an attached line
    ''' view model.
    ''' </summary>
    Public Function AddDLRefundLine() As DLRefundLineViewModel
        Dim NewDLRefundLineModel As DLRefundLineModel
        Dim NewDLRefundLineViewModel As DLRefundLineViewModel

        NewDLRefundLineModel = ItemModel.AddDLRefundLine

        NewDLRefundLineViewModel = New DLRefundLineViewModel(DLRefundLineViewModelCollection, True, NewDLRefundLineModel)

        ' The dirty flag is set on this view model directly, whether attached or not.
        Modified = True

        ' The refresh makes the last record current, which is where the new line is expected to
        ' sit.
        DLRefundLineViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.LastRecord)

        Return NewDLRefundLineViewModel
    End Function


    ''' <summary>
    ''' Starts a fresh lookup view model with an empty lookup model.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKDLRefundViewModel As New LKDLRefundViewModel
        LKDLRefundViewModel.LKDLRefundModel = New LKDLRefundModel
        LKViewModel = LKDLRefundViewModel
    End Sub
    ''' <summary>
    ''' The setter writes Debtor only when the ID differs, so reselecting the same debtor never
    ''' marks the record modified. Assigning Nothing clears the cache but leaves Debtor unchanged.
    ''' </summary>
    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Set(value As LKDebtorViewModel)
            m_Debtor_DebtorLK = value
            If m_Debtor_DebtorLK IsNot Nothing AndAlso Debtor <> m_Debtor_DebtorLK.ID Then
                Debtor = m_Debtor_DebtorLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
        Get
            ' An empty Debtor drops any cached lookup.
            If Debtor = Nothing Then
                m_Debtor_DebtorLK = Nothing
            ElseIf m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
                Task.Run(Async Function() As Task
                             Await EnsureDebtor_DebtorLKLoadedAsync()
                         End Function)
            End If
            Return m_Debtor_DebtorLK
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 30 is the editor limit for AccountNo.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            Else
                Dim LKViewModel = Debtor_DebtorLK
                If LKViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return LKViewModel.AccountNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim ReturnValue As String = ""
            ' The user override is keyed "Debtor_AccountNo", while the language string is keyed
            ' "AccountNo".
            If UserGetLabelDsc("Debtor_AccountNo", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo") 'Check for User Code provided function
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UsePropertyDefaults 'user code requires that we apply our own logic to find the solution
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' For strings, = Nothing is also true for "", so an empty account number
                        ' is hidden as well.
                        If Debtor_AccountNo = Nothing Then Return False Else Return True  ' if the property has no value and we are in Data Entry mode then it should not be visible
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Existing, ex, held (holds updates to their account). Payment Indemnitee special status. Editor Lookup table. Default 'N'
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "C"
            Else
                Dim LKViewModel = Debtor_DebtorLK
                If LKViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return LKViewModel.DebtorStatus
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim ReturnValue As String = ""
            ' A user-supplied format wins and skips the code mapping below.
            If UserGetFormattedValue("Debtor_DebtorStatus", ReturnValue) Then Return ReturnValue
            If Debtor_DebtorStatus Is Nothing Then Return ""
            ' Only C, H and N have text; any other code, including the design-time value's
            ' neighbours, shows as "".
            Select Case Debtor_DebtorStatus
                Case "C"
                    Return "Closed"
                Case "H"
                    Return "Held"
                Case "N"
                    Return "Normal"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("Debtor_DebtorStatus", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus") 'Check for User Code provided function
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UsePropertyDefaults 'user code requires that we apply our own logic to find the solution
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' As with account number, an empty status string counts as no value.
                        If Debtor_DebtorStatus = Nothing Then Return False Else Return True  ' if the property has no value and we are in Data Entry mode then it should not be visible
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The per-status visibility ignores view mode and defaults to shown.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed") 'Check for User Code provided function
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UsePropertyDefaults 'user code requires that we apply our own logic to find the solution
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held") 'Check for User Code provided function
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UsePropertyDefaults 'user code requires that we apply our own logic to find the solution
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal") 'Check for User Code provided function
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UsePropertyDefaults 'user code requires that we apply our own logic to find the solution
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' If currently allow to owe money, date credit allowance stops
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time sample; parsed with the current culture.
                Return CDate("01-Jan-2000")
            Else
                Dim LKViewModel = Debtor_DebtorLK
                If LKViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return LKViewModel.DebtAllowanceDate
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim ReturnValue As String = ""
            If UserGetFormattedValue("Debtor_DebtAllowanceDate", ReturnValue) Then Return ReturnValue
            ' Uses the UI culture for month names; 01-Jan-2000 shows as "01-Jan-00" under an
            ' English culture.
            If Debtor_DebtAllowanceDate.HasValue Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
            Return ""
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceDate", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate") 'Check for User Code provided function
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UsePropertyDefaults 'user code requires that we apply our own logic to find the solution
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' This is a nullable date, so only a missing value hides it; any actual
                        ' date is shown.
                        If Debtor_DebtAllowanceDate Is Nothing Then Return False Else Return True  ' if the property has no value and we are in Data Entry mode then it should not be visible
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free text box to record any messages to the debtor record about the currant debt given by debtor
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            Else
                Dim LKViewModel = Debtor_DebtorLK
                If LKViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return LKViewModel.DebtAllowanceNotes
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceNotes", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            Return ReturnValue
        End Get
    End Property

End Class
