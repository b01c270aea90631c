' Presents group equipment order lookup records for binding. A collection view model fetches the
' records through GroupEquipmentOrderProxy and wraps each one in an item view model that points
' back to the collection. It exposes them both whole (VMLK) and filtered (VMFilteredLK). Loading
' replaces VMLK outright; then, when AutoSelect is on and items came back, it selects the first
' shown, non-archived item of the filtered view, and finally it raises a change for VMFilteredLK
' so bound views re-read it. Each item keeps its model in the base class's LKBaseModel and turns
' every field into a value, a label and a visibility flag, falling back to placeholders, language
' strings and per-field user settings.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading

''' <summary>
''' Holds the lookup list and chooses its current item; LKFilter, AutoSelect, GetFilteredLKList and
''' SetCurrentLKViewModelAsync come from LKBaseViewModelCollection.
''' </summary>
Public Class LKGroupEquipmentOrderViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Finds the first loaded item whose ID matches and asks it to re-raise its lookup change
    ''' notification with an empty property name. An ID not in VMLK does nothing, and no server call
    ''' is made.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim vm As LKGroupEquipmentOrderViewModel = (From x As LKGroupEquipmentOrderViewModel In VMLK
                                       Where (x.ID = ID)).FirstOrDefault()

        If vm IsNot Nothing Then vm.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Backing field for VMLK; whichever collection it holds is the one the CollectionChanged
    ''' handler is attached to.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKGroupEquipmentOrderViewModel)
    Public Property VMLK As ObservableCollection(Of LKGroupEquipmentOrderViewModel)
        Get
            Return (m_vmLK)
        End Get
        Set(value As ObservableCollection(Of LKGroupEquipmentOrderViewModel))
            ' The handler is moved from the old collection to the new one, so a replaced list
            ' stops calling ListChanged and the new one calls it, including for each Add made
            ' right after assignment in LoadLookupItemsAsync.
            If (m_vmLK IsNot Nothing) Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If (m_vmLK IsNot Nothing) Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Predicate is passed unchanged to the server lookup. The reply context is returned whether or
    ''' not it succeeded, so callers must check Success themselves.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Threading.Tasks.Task(Of ServerReplyContext)
        Dim ModelListRC As ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel) =
                    Await (New GroupEquipmentOrderProxy()).GroupEquipmentOrderLookupAsync(Predicate)
        ' On failure VMLK still gets a fresh empty collection, so bindings see an empty list
        ' instead of items from an earlier load.
        If Not ModelListRC.Success Then
            VMLK = New ObservableCollection(Of LKGroupEquipmentOrderViewModel)
        Else
            VMLK = New ObservableCollection(Of LKGroupEquipmentOrderViewModel)
            For Each Model As LKGroupEquipmentOrderModel In ModelListRC.ModelList
                ' ParentCollection ties each item back to this collection. Items are added to the
                ' collection already assigned to VMLK, so each Add raises CollectionChanged.
                VMLK.Add(New LKGroupEquipmentOrderViewModel() With {.LKGroupEquipmentOrderModel = Model, .ParentCollection = Me})
            Next
        End If
        ' Index -1 picks from VMFilteredLK, so the current LKFilter applies. If the filter matches
        ' nothing, SetCurrentLKViewModelAsync receives Nothing.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        ' Raised after loading and selection, because VMFilteredLK is computed on each read and
        ' has no setter that could announce the new list.
        RaisePropertyChanged("VMFilteredLK")
        Return ModelListRC
    End Function

    ''' <summary>
    ''' Index -1 means the first item of the filtered view that is shown and not archived; any other
    ''' index is a position in the filtered view.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync((From x As LKGroupEquipmentOrderViewModel In VMFilteredLK
                        Where (x.ShowItem = True And x.Archive = False)).FirstOrDefault())
        Else
            ' ElementAtOrDefault gives Nothing for an index past the end, e.g. index 5 on a
            ' three-item view, so Nothing is passed on rather than an exception being thrown.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))

        End If
    End Function

    ''' <summary>
    ''' Recomputed on every read, not cached. The GUID branch returns a deferred query, so it
    ''' reflects VMLK at the time it is enumerated.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKGroupEquipmentOrderViewModel)
        Get
            ' A filter 36 characters long with a hyphen at position 8 has the layout of a
            ' hyphenated GUID (8 characters, hyphen, and so on). When it also parses as a GUID,
            ' it selects only the item with that ID and skips text filtering. The filter is
            ' parsed once, before the deferred query is built.
            Dim FilterID As Guid
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, FilterID) Then
                Return (From t As LKGroupEquipmentOrderViewModel In VMLK
                        Where (t.ID = FilterID))
            End If
            Try
                If VMLK Is Nothing Then
                    Return Nothing
                End If

                ' The base class's filtered list is cast to this item type; when it returns
                ' Nothing, the whole VMLK is returned unfiltered.
                Dim LKList As IEnumerable(Of LKGroupEquipmentOrderViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKGroupEquipmentOrderViewModel))

                If LKList IsNot Nothing Then
                    Return LKList
                Else
                    Return VMLK
                End If


            Catch ex As Exception
                ' Any exception while filtering, including a failed cast, yields Nothing instead
                ' of reaching the binding.
                Return Nothing
            End Try
        End Get
    End Property

End Class
''' <summary>
''' One lookup row. Every field getter reads through LKGroupEquipmentOrderModel, so a row with no
''' model still binds and shows placeholder values.
''' </summary>
Public Class LKGroupEquipmentOrderViewModel
    Inherits LKBaseViewModel
    Implements ILKGroupEquipmentOrderViewModel
    ''' <summary>
    ''' Fetches a model by the given ID only when none is set yet; a model that is already loaded is
    ''' kept even if ID differs from it. On a failed fetch the server reply is converted and
    ''' returned, and the model stays Nothing. Otherwise a new ServerReplyContext is returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKGroupEquipmentOrderModel Is Nothing Then
            Dim ModelRC As ServerLKModelReplyContext(Of LKGroupEquipmentOrderModel) =
        Await (New GroupEquipmentOrderProxy()).GroupEquipmentOrderLookupItemAsync(ID)

            If Not ModelRC.Success Then
                Return ModelRC.ToServerReplyContext()
            End If

            LKGroupEquipmentOrderModel = ModelRC.Model
        End If
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' The model is stored in the base class's LKBaseModel, so base members see the same object.
    ''' The getter's CType raises InvalidCastException if LKBaseModel holds some other model type.
    ''' </summary>
    Public Property LKGroupEquipmentOrderModel As LKGroupEquipmentOrderModel Implements ILKGroupEquipmentOrderViewModel.LKGroupEquipmentOrderModel
        Set(value As LKGroupEquipmentOrderModel)
            Me.LKBaseModel = value
            Me.RaisePropertyChanged("LKGroupEquipmentOrderModel")
        End Set
        Get
            Return (CType(Me.LKBaseModel, LKGroupEquipmentOrderModel))
        End Get
    End Property


    ''' <summary>
    ''' Design mode and a missing model both return the same fixed GUID, so rows without a model
    ''' share one ID.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            If Me.LKGroupEquipmentOrderModel Is Nothing Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            Return (Me.LKGroupEquipmentOrderModel.ID)
        End Get
    End Property

    ''' <summary>
    ''' Uses the user's own description for the field key when UserGetLabelDsc supplies one.
    ''' Otherwise it uses the language string for the same key, with the English text as its
    ''' default. Every _Label property below follows this pattern.
    ''' </summary>
    Public ReadOnly Property GroupEquipmentOrder_Label As String
        Get
            Dim NewLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("GroupEquipmentOrder", NewLabelDsc) Then
                Return (XperiosLanguage.GetLanguageString("GroupEquipmentOrder", "Group Equipment Order"))
            End If
            Return (NewLabelDsc)
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show decide outright, and Notspecified shows this field. Any other enum value falls
    ''' through to False. The _Visible properties below repeat this, some of them hiding empty
    ''' values under Notspecified.
    ''' </summary>
    Public ReadOnly Property GroupEquipmentOrder_Visible As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("GroupEquipmentOrder"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    ''' <summary>
    ''' Like ID, returns the fixed placeholder GUID in design mode or without a model.
    ''' </summary>
    Public ReadOnly Property GroupMemberID As Guid Implements ILKGroupEquipmentOrderViewModel.GroupMemberID
        Get
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            If Me.LKGroupEquipmentOrderModel Is Nothing Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            Return (Me.LKGroupEquipmentOrderModel.GroupMemberID)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim NewLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID", NewLabelDsc) Then
                Return (XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID"))
            End If
            Return (NewLabelDsc)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("GroupMemberID"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property GroupEquipment As Guid Implements ILKGroupEquipmentOrderViewModel.GroupEquipment
        Get
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            If Me.LKGroupEquipmentOrderModel Is Nothing Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            Return (Me.LKGroupEquipmentOrderModel.GroupEquipment)
        End Get
    End Property

    Public ReadOnly Property GroupEquipment_Label As String
        Get
            Dim NewLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("GroupEquipment", NewLabelDsc) Then
                Return (XperiosLanguage.GetLanguageString("GroupEquipment", "Group Equipment"))
            End If
            Return (NewLabelDsc)
        End Get
    End Property

    Public ReadOnly Property GroupEquipment_Visible As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("GroupEquipment"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    ''' <summary>
    ''' Design mode and a missing model return 1 Jan 2000 rather than Date's default, which
    ''' OrderDate_Visible depends on.
    ''' </summary>
    Public ReadOnly Property OrderDate As Date Implements ILKGroupEquipmentOrderViewModel.OrderDate
        Get
            If Bootstrapper.IsDesignMode Then
                Return (New Date(2000, 1, 1))
            End If
            If Me.LKGroupEquipmentOrderModel Is Nothing Then
                Return (New Date(2000, 1, 1))
            End If
            Return (Me.LKGroupEquipmentOrderModel.OrderDate)
        End Get
    End Property

    Public ReadOnly Property OrderDate_Formatted As String
        Get
            Dim NewFormatted As String = ""
            If Not Me.UserGetFormattedValue("OrderDate", NewFormatted) Then
                ' Without a user format, the date is written day-month-year with a short month
                ' name taken from the UI culture; 1 Jan 2000 becomes 01-Jan-00 under an English
                ' culture.
                Return (System.String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.OrderDate))
            End If
            Return (NewFormatted)
        End Get
    End Property

    Public ReadOnly Property OrderDate_Label As String
        Get
            Dim NewLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("OrderDate", NewLabelDsc) Then
                Return (XperiosLanguage.GetLanguageString("OrderDate", "Order Date"))
            End If
            Return (NewLabelDsc)
        End Get
    End Property

    Public ReadOnly Property OrderDate_Visible As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("OrderDate"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing here is Date's default, 1 Jan 0001, so an unset model date is
                    ' hidden, while the 1 Jan 2000 placeholder of a missing model stays visible.
                    If Me.OrderDate = Nothing Then
                        Return (False)
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property Size As String Implements ILKGroupEquipmentOrderViewModel.Size
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(Size Value)")
            End If
            If Me.LKGroupEquipmentOrderModel Is Nothing Then
                Return ("(Size Value)")
            End If
            Return (Me.LKGroupEquipmentOrderModel.Size)
        End Get
    End Property

    Public ReadOnly Property Size_Label As String
        Get
            Dim NewLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Size", NewLabelDsc) Then
                Return (XperiosLanguage.GetLanguageString("Size", "Size"))
            End If
            Return (NewLabelDsc)
        End Get
    End Property

    Public ReadOnly Property Size_Visible As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("Size"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The placeholder (Size Value) is not empty, so a row with no model shows
                    ' Size. In Visual Basic a Nothing string also equals "" here, so a model whose
                    ' Size is Nothing hides it, as an empty one does.
                    If Me.Size = "" Then
                        Return (False)
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property Qty As Integer Implements ILKGroupEquipmentOrderViewModel.Qty
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If Me.LKGroupEquipmentOrderModel Is Nothing Then
                Return 1
            End If
            Return (Me.LKGroupEquipmentOrderModel.Qty)
        End Get
    End Property

    Public ReadOnly Property Qty_Label As String
        Get
            Dim NewLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Qty", NewLabelDsc) Then
                Return (XperiosLanguage.GetLanguageString("Qty", "Qty"))
            End If
            Return (NewLabelDsc)
        End Get
    End Property

    Public ReadOnly Property Qty_Visible As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("Qty"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing model reports 1, so only a model with Qty 0 hides the field;
                    ' negative quantities stay visible.
                    If Me.Qty = 0 Then
                        Return (False)
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property GoodsValue As Decimal Implements ILKGroupEquipmentOrderViewModel.GoodsValue
        Get
            If Bootstrapper.IsDesignMode Then
                Return (CType(1, Decimal))
            End If
            If Me.LKGroupEquipmentOrderModel Is Nothing Then
                Return (CType(1, Decimal))
            End If
            Return (Me.LKGroupEquipmentOrderModel.GoodsValue)
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim NewFormatted As String = ""
            If Not Me.UserGetFormattedValue("GoodsValue", NewFormatted) Then
                ' Currency format with no provider, so it follows the thread's current culture
                ' rather than the UI culture used for OrderDate.
                Return (System.String.Format("{0:c}", Me.GoodsValue))
            End If
            Return (NewFormatted)
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim NewLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("GoodsValue", NewLabelDsc) Then
                Return (XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value"))
            End If
            Return (NewLabelDsc)
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("GoodsValue"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero hides the field under Notspecified, while a missing model's placeholder
                    ' of 1 keeps it visible.
                    If Me.GoodsValue = 0 Then
                        Return (False)
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property VATCode As Guid Implements ILKGroupEquipmentOrderViewModel.VATCode
        Get
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            If Me.LKGroupEquipmentOrderModel Is Nothing Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            Return (Me.LKGroupEquipmentOrderModel.VATCode)
        End Get
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim NewLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("VATCode", NewLabelDsc) Then
                Return (XperiosLanguage.GetLanguageString("VATCode", "VATCode"))
            End If
            Return (NewLabelDsc)
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("VATCode"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    ''' <summary>
    ''' Nullable, unlike the other GUID fields. Design mode and a missing model return a parsed
    ''' placeholder that counts as having a value; only a loaded model whose InvoiceTransID is unset
    ''' yields Nothing.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID As Guid? Implements ILKGroupEquipmentOrderViewModel.InvoiceTransID
        Get
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            If Me.LKGroupEquipmentOrderModel Is Nothing Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            If Me.LKGroupEquipmentOrderModel IsNot Nothing Then
                If Me.LKGroupEquipmentOrderModel.InvoiceTransID.HasValue Then
                    Return (Me.LKGroupEquipmentOrderModel.InvoiceTransID)
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim NewLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID", NewLabelDsc) Then
                Return (XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID"))
            End If
            Return (NewLabelDsc)
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("InvoiceTransID"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With a loaded model, a missing invoice transaction hides the field. A row
                    ' with no model shows it, because its placeholder has a value.
                    If Not Me.InvoiceTransID.HasValue Then
                        Return (False)
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the base class's GetDisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Return Me.GetDisplayName()
        End Get
    End Property

End Class
