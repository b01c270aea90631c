' Wraps one SMS price record (archive flag, text count, price, key and description) for data
' binding, reading each value from the loaded item model, else from the lookup view model, else a
' default, with fixed placeholders in design mode. Each field has companion label, visibility and
' tooltip properties that ask user-code hooks first and fall back to language strings. Every
' setter follows the same pattern: write through ChangePropertyValue, raise notifications, then
' mark the model, the parent collection (when attached) and this item as modified. Loading goes
' proxy fetch, set ItemModel, linked tables, after-get hook, then clear Modified. Saving chains
' the before-update hook, the proxy update and the after-update hook, then pushes a sync copy.
Imports Tortenix.Xperios.Core

Public Class SMSPriceViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base ParentListCollection; it is Nothing for an item built without a
    ''' collection.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As SMSPriceViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase. While it is Nothing, the field getters below read from the
    ''' lookup view model instead and the setters do nothing.
    ''' </summary>
    Public Shadows Property ItemModel As Models.SMSPriceModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal value As Models.SMSPriceModel)
            ItemModelBase = value
        End Set
    End Property


#Region "Table attributes"

    ''' <summary>
    ''' The getter checks sources in a fixed order: design mode, then the loaded item model, then
    ''' the lookup row, then False.
    ''' </summary>
    <VSEditor("tblSMSPrice", "Archive")> Public Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType(0, Boolean)
            Else
                If ItemModel Is Nothing = False Then
                    Return ItemModel.Archive
                Else
                    If LKSMSPriceViewModel Is Nothing = False Then
                        Return LKSMSPriceViewModel.GetValue(Of Boolean)("Archive")
                    Else
                        Return CType(0, Boolean)
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel Is Nothing = False Then
                Dim OldValue = ItemModel.Archive
                ' Nothing else assigns ItemModel.Archive, so the new value reaches the model
                ' through this call. Change notification is raised only when the call returns
                ' True.
                If ChangePropertyValue(Of Boolean)(ItemModel.Archive, value, "Archive") = True Then
                    RaisePropertyChanged("Archive")
                End If
                ' These steps run whether or not the value changed, so assigning the same value
                ' still flags the item and its collection as dirty.
                ItemModel.MarkAsModified()
                ' The parent collection is touched only for attached items, because a detached
                ' item may have no collection at all.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' OldValue was captured before ChangePropertyValue ran, so the hook receives the
                ' value before the change.
                PropertyModified(Of Boolean)("Archive", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim sRet As String = ""
            ' When the user-code hook supplies a label, it fills sRet and returns True. Otherwise
            ' the language string for key "Archive" is used, with the English text as its
            ' fallback.
            If UserGetLabelDsc("Archive", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code wins. Only when user code leaves it
            ' unspecified does ViewMode decide, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches return True, so Archive is hidden only when user code
                    ' says so.
                    Select Case ViewMode
                        Case 0

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Archive_ToolTip As String
        Get
            ' An empty user tooltip counts as none, and the localized "Archive_ToolTip" text is
            ' used instead.
            Dim ToolTip As String = UserDefinedToolTip("Archive")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblSMSPrice", "NoOfTexts")> Public Property NoOfTexts As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design-time placeholder so the designer shows a non-zero count.
                Return 1
            Else
                If ItemModel Is Nothing = False Then
                    Return ItemModel.NoOfTexts
                Else
                    If LKSMSPriceViewModel Is Nothing = False Then
                        Return LKSMSPriceViewModel.GetValue(Of Integer)("NoOfTexts")
                    Else
                        Return 0
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel Is Nothing = False Then
                Dim OldValue = ItemModel.NoOfTexts
                If ChangePropertyValue(Of Integer)(ItemModel.NoOfTexts, value, "NoOfTexts") = True Then
                    RaisePropertyChanged("NoOfTexts")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Integer)("NoOfTexts", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property NoOfTexts_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("NoOfTexts", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("NoOfTexts", "No Of Texts")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property NoOfTexts_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfTexts")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' In ViewMode 0 a zero count is hidden. For example, NoOfTexts 0 is
                            ' hidden and 5 is shown. With no item model and no lookup row the
                            ' getter returns 0, so the field is hidden then as well.
                            If NoOfTexts = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property NoOfTexts_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("NoOfTexts")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("NoOfTexts_ToolTip", "Enter No Of Texts")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for Price: a user-code formatted value if the hook provides one, otherwise the
    ''' currency format of the current culture, such as 2.5 shown as "$2.50" under en-US.
    ''' </summary>
    Public ReadOnly Property Price_Formatted As String
        Get
            Dim sRet As String = ""
            If UserGetFormattedValue("Price", sRet) = False Then
                sRet = String.Format("{0:c}", Price)
            End If
            Return sRet
        End Get
    End Property

    <VSEditor("tblSMSPrice", "Price")> Public Property Price As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType(1, Decimal)
            Else
                If ItemModel Is Nothing = False Then
                    Return ItemModel.Price
                Else
                    If LKSMSPriceViewModel Is Nothing = False Then
                        Return LKSMSPriceViewModel.GetValue(Of Decimal)("Price")
                    Else
                        Return CType(0, Decimal)
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel Is Nothing = False Then
                Dim OldValue = ItemModel.Price
                If ChangePropertyValue(Of Decimal)(ItemModel.Price, value, "Price") = True Then
                    RaisePropertyChanged("Price")
                    ' Price_Formatted is derived from Price, so bound text showing it must be told
                    ' to refresh too.
                    RaisePropertyChanged("Price_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)("Price", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Price_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("Price", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Price", "Price")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property Price_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Price")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' Same rule as NoOfTexts: in ViewMode 0 a price of 0 is hidden and any
                            ' non-zero price is shown.
                            If Price = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Price_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Price")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Price_ToolTip", "Enter Price")
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblSMSPrice", "SMSPrice")> Public Property SMSPrice As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing = False Then
                    Return ItemModel.SMSPrice
                Else
                    If LKSMSPriceViewModel Is Nothing = False Then
                        ' The lookup row stores this key under "ID", not "SMSPrice".
                        Return LKSMSPriceViewModel.GetValue(Of Guid)("ID")
                    Else
                        Return Guid.Empty
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel Is Nothing = False Then
                Dim OldValue = ItemModel.SMSPrice
                If ChangePropertyValue(Of Guid)(ItemModel.SMSPrice, value, "SMSPrice") = True Then
                    RaisePropertyChanged("SMSPrice")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("SMSPrice", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SMSPrice_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("SMSPrice", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("SMSPrice", "SMSPrice")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property SMSPrice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SMSPrice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0

                            ' Both branches show, so like Archive the key field is hidden only by
                            ' user code.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SMSPrice_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SMSPrice")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SMSPrice_ToolTip", "Enter SMSPrice")
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblSMSPrice", "SMSPriceDsc", MaxLength:=50)> Public Property SMSPriceDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(SMSPriceDsc Value)"
            Else
                If ItemModel Is Nothing = False Then
                    Return ItemModel.SMSPriceDsc
                Else
                    If LKSMSPriceViewModel Is Nothing = False Then
                        Return LKSMSPriceViewModel.GetValue(Of String)("SMSPriceDsc")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored entirely: nothing is marked modified. An empty
            ' string is still written.
            If value Is Nothing = False Then
                If ItemModel Is Nothing = False Then
                    Dim OldValue = ItemModel.SMSPriceDsc
                    If ChangePropertyValue(Of String)(ItemModel.SMSPriceDsc, value, "SMSPriceDsc") = True Then
                        RaisePropertyChanged("SMSPriceDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("SMSPriceDsc", OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property SMSPriceDsc_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("SMSPriceDsc", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("SMSPriceDsc", "SMSPrice")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property SMSPriceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SMSPriceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' In VB, Nothing = "" is True, so a missing description is hidden in
                            ' ViewMode 0 just like an empty one.
                            If SMSPriceDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SMSPriceDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SMSPriceDsc")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SMSPriceDsc_ToolTip", "Enter SMSPrice")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Returns the base LKViewModel as the SMS price lookup type. It is filled by the constructor
    ''' argument or by InitLookupViewModel.
    ''' </summary>
    Public ReadOnly Property LKSMSPriceViewModel As LKSMSPriceViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection. An item with no collection has no root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

#Region "ViewModel Methods"

    ''' <summary>
    ''' Base state is set before the item joins its collection and before InitialiseViewModel runs,
    ''' so both see a fully wired item. Attach = True needs a non-null ParentCollection, because its
    ''' VmList is used directly.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As SMSPriceViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.New
        MyBase.ParentListCollection = ParentCollection
        MyBase.ParentViewModel = ParentCollection?.ParentViewModel
        MyBase.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel
        If Attach = True Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "SMSPrices"

        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Supplies an empty lookup view model with a fresh lookup model when the base needs one.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim vm As New LKSMSPriceViewModel
        vm.LKSMSPriceModel = New Models.LKSMSPriceModel
        LKViewModel = vm
    End Sub

    ''' <summary>
    ''' Returns an empty reply if the model is already loaded. Otherwise it fetches by the current
    ''' SMSPrice key, which comes from the lookup "ID" when no model is loaded.
    ''' </summary>
    Public Shadows Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing = False Then
            Return New ServerReplyContext
        Else
            Return Await GetItemAsync(0)
        End If
    End Function
    ''' <summary>
    ''' Fetches using the key currently exposed by the SMSPrice property.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(SMSPrice, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the early exit, so it is kept even when no fetch happens.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When the base says no update is needed, an empty reply is returned and the model is left
        ' untouched.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        ' Only a standalone item loads its own lookups. An item inside a collection skips this.
        If ParentCollection Is Nothing = True Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()

        Dim SMSPriceProxy As New DataProxy.SMSPriceProxy(UseMaster, False)
        Dim SMSPriceReply = Await SMSPriceProxy.GetSMSPriceModelAsync(ID)
        If SMSPriceReply.Success = True Then
            ' A successful call that returns no model is turned into a failure carrying a "not
            ' found" error, and ItemModel keeps its previous value.
            If SMSPriceReply.Model Is Nothing = True Then
                SMSPriceReply.ResultInformation = ""
                SMSPriceReply.Success = False
                SMSPriceReply.ErrorContext = New Core.ErrorContext($"SMSPrice with ID {ID} not found", "", "")
                Return SMSPriceReply.ToServerReplyContext()
            End If
            ' Setting ItemModel before the linked tables and the after-get hook run means both see
            ' the new data.
            ItemModel = SMSPriceReply.Model

            ' The replies from LoadLinkedTablesAsync and AfterGetItemAsync are not inspected, so
            ' they cannot change the returned result.
            Dim LoadLinkedTablesReply = Await LoadLinkedTablesAsync()

            Dim AfterGetReply = Await AfterGetItemAsync()

            ' Cleared last, so a fresh load is not reported as a pending edit.
            Modified = False
        End If

        ' On proxy failure this returns the failure reply, and ItemModel and Modified are left
        ' unchanged.
        Return SMSPriceReply.ToServerReplyContext()
    End Function


#Region "Linked Table Data"
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    ''' <summary>
    ''' This record has no linked tables, so this completes at once with an empty reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
#End Region

#Region "Save Data"

    ''' <summary>
    ''' Each step runs only if the previous reply succeeded, and the first failing reply is returned
    ''' as is.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Reply = Await BeforeUpdateUserCodeAsync()
        If Reply.Success = True Then
            Dim SMSPriceProxy As New DataProxy.SMSPriceProxy(UseMaster, False)
            Reply = Await SMSPriceProxy.UpdateSMSPriceModelAsync(ItemModel)
            If Reply.Success = True Then
                Reply = Await AfterUpdateUserCodeAsync()
                If Reply.Success = True Then
                    ' Modified is cleared only after the proxy update and both hooks succeed. The
                    ' sync push that follows does not affect the returned reply.
                    Modified = False
                    Await UpdateLKDataAsync(SMSPriceProxy)
                End If
            End If
        End If
        Return Reply
    End Function

    Public Async Function UpdateLKDataAsync(ByVal SMSPriceProxy As DataProxy.SMSPriceProxy) As Task

        ' The added-or-modified check comes first, so if both flags were set the record would be
        ' pushed as an update, not a delete. When neither flag is set, nothing is sent.
        If ItemModel.WasAddedOrModified = True Then
            ' The sync copy is built from the view model's current property values in a new model
            ' instance rather than by passing ItemModel itself.
            Dim LKSMSPriceModel As New Models.SMSPriceModel
            LKSMSPriceModel.SMSPrice = SMSPrice
            LKSMSPriceModel.SMSPriceDsc = SMSPriceDsc
            LKSMSPriceModel.NoOfTexts = NoOfTexts
            LKSMSPriceModel.Price = Price
            LKSMSPriceModel.Archive = Archive
            Await SMSPriceProxy.UpdateSMSPriceToSyncAsync(True, LKSMSPriceModel)
        ElseIf ItemModel.WasDeleted = True Then
            Await SMSPriceProxy.DeleteSMSPriceToSyncAsync(True, SMSPrice)
        End If

    End Function

#End Region

    ''' <summary>
    ''' There are no lookups to fetch, so this just sets the flag and reports success.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
