' Exposes one application record as bindable properties. Each field is read from and written to
' ItemModel, and each has label, tooltip, visibility and, for the Guid fields, check-state
' companions that the UI binds to by name. Every field setter takes the same path: it changes the
' model value, raises change notifications, and marks the model, this view model and (when
' attached) the parent collection as modified. It then reports the old value through
' PropertyModified. The constructor links the instance to its parent collection before building
' the child collection of application lines, which draws its context from that parent. Lookup
' lists come from the parent collection when there is one, and each has an "available" variant
' that drops archived entries.
Imports System.Collections.Generic
Imports System.Linq
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports Tortenix.Models

Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel

    '***************************
    <VSEditor("tblApplication", "Payment12")>
    Public Property Payment12 As Decimal
        Get
            ' Design mode returns 1 without touching ItemModel. At run time the model's value is
            ' returned. With no model, Nothing is assigned, which for a Decimal is 0, so a missing
            ' model reads the same as a zero payment.
            Dim result As Decimal
            If Bootstrapper.isDesignMode Then
                result = 1
            Else
                If Not Me.ItemModel Is Nothing Then
                    result = Me.ItemModel.Payment12
                Else
                    result = Nothing
                End If
            End If
            Return result
        End Get
        Set(value As Decimal)
            ' The old value is read before ChangePropertyValue runs, so PropertyModified receives
            ' the value that was in place before this assignment. The setter reads ItemModel
            ' directly, so a model must already be loaded.
            Dim oldValue As Decimal = Me.ItemModel.Payment12
            ' Both the raw property and Payment12_Formatted are announced together, so bindings to
            ' either refresh. This happens only when ChangePropertyValue reports True; the
            ' modification steps below run even when it reports False.
            If Me.ChangePropertyValue(Me.ItemModel.Payment12, value, "Payment12") = True Then
                Me.RaisePropertyChanged("Payment12")
                Me.RaisePropertyChanged("Payment12_Formatted")
            End If
            ' The model, the parent collection and this view model are all flagged, so whatever
            ' saves at any of those levels sees the change.
            Me.ItemModel.MarkAsModified()
            ' The collection is flagged only for an attached instance, one added to its vmList in
            ' the constructor. A detached instance leaves the collection's Modified flag alone.
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Payment12", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment12_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc fills result and returns True when a user-defined label exists.
            ' Otherwise the text is looked up by key through EnsembleViewModel.GetTextString,
            ' which is given the spaced default text.
            If Not Me.UserGetLabelDsc("Payment12", result) Then
                result = EnsembleViewModel.GetTextString("Payment12", "Payment 12")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Payment12_Visible As Boolean
        Get
            ' Hidden and Visible from user code override everything, and any unlisted result hides
            ' the field. Automatic hides it only in View mode when it holds no data, here a
            ' payment of 0; every other mode shows it so it can be entered. Example: Automatic,
            ' View mode, Payment12 = 0 gives False, while the same value outside View mode gives
            ' True.
            Select Case Me.UserCodeCheckVisibility("Payment12")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Payment12 = 0 Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Payment12_ToolTip As String
        Get
            ' A user-defined tooltip wins. An empty result falls back to the fixed prompt text.
            Dim result As String = Me.UserDefinedToolTip("Payment12")
            If result = "" Then
                result = "Enter Payment12"
            End If
            Return result
        End Get
    End Property

    '***************************
    <VSEditor("tblApplication", "CardTransaction")>
    Public Property CardTransaction As Guid?
        Get
            ' Design mode returns a Guid parsed from a fixed literal. At run time, a missing model
            ' and a model field with no value both yield Nothing, so HasValue on the result tells
            ' whether a transaction is linked.
            Dim result As Guid?
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not Me.ItemModel Is Nothing Then
                    If Me.ItemModel.CardTransaction.HasValue Then
                        result = Me.ItemModel.CardTransaction
                    Else
                        result = Nothing
                    End If
                Else
                    result = Nothing
                End If
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' Same order as the Payment12 setter: capture the old value, notify only on a reported
            ' change, then set the modified flags unconditionally.
            Dim oldValue As Guid? = Me.ItemModel.CardTransaction
            If Me.ChangePropertyValue(Me.ItemModel.CardTransaction, value, "CardTransaction") = True Then
                Me.RaisePropertyChanged("CardTransaction")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("CardTransaction", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction_Label As String
        Get
            Dim result As String = ""
            ' Falls back to the shared text lookup with a spaced default when no user label is
            ' defined.
            If Not Me.UserGetLabelDsc("CardTransaction", result) Then
                result = EnsembleViewModel.GetTextString("CardTransaction", "Card Transaction")
            End If
            Return result
        End Get
    End Property

    Public Property CardTransaction_IsChecked As Boolean
        Get
            ' The check state has no field of its own; it is derived from whether CardTransaction
            ' holds a value.
            Return Me.CardTransaction.HasValue
        End Get
        Set(value As Boolean)
            ' Unchecking clears CardTransaction through its own setter, so the model and
            ' collection are marked modified there. Checking changes no value, so the box reads
            ' back unchecked until a Guid is actually assigned.
            Dim oldValue As Boolean = Me.CardTransaction.HasValue
            If value = False Then
                Me.CardTransaction = Nothing
            End If
            ' Visibility is re-raised because, in View mode, it depends on HasValue, which
            ' clearing may just have changed.
            Me.RaisePropertyChanged("CardTransaction_IsChecked")
            Me.RaisePropertyChanged("CardTransaction_Visible")
            Me.PropertyModified("CardTransaction_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction_Visible As Boolean
        Get
            ' Same rules as Payment12_Visible, except that Automatic in View mode hides the field
            ' when no transaction Guid is set.
            Select Case Me.UserCodeCheckVisibility("CardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Me.CardTransaction.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardTransaction_ToolTip As String
        Get
            ' A user tooltip wins, with the fixed prompt used when it is empty.
            Dim result As String = Me.UserDefinedToolTip("CardTransaction")
            If result = "" Then
                result = "Enter CardTransaction"
            End If
            Return result
        End Get
    End Property

    '***************************
    <VSEditor("tblApplication", "CardSchedule")>
    Public Property CardSchedule As Guid?
        Get
            ' Design mode returns a Guid parsed from a literal. At run time, no model or an empty
            ' model value both give Nothing.
            Dim result As Guid?
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not Me.ItemModel Is Nothing Then
                    If Me.ItemModel.CardSchedule.HasValue Then
                        result = Me.ItemModel.CardSchedule
                    Else
                        result = Nothing
                    End If
                Else
                    result = Nothing
                End If
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' The old value is kept for PropertyModified before ChangePropertyValue can overwrite
            ' the model field. Modified flags are set whether or not a change was reported.
            Dim oldValue As Guid? = Me.ItemModel.CardSchedule
            If Me.ChangePropertyValue(Me.ItemModel.CardSchedule, value, "CardSchedule") = True Then
                Me.RaisePropertyChanged("CardSchedule")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("CardSchedule", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardSchedule_Label As String
        Get
            Dim result As String = ""
            ' User label first, then the shared text lookup keyed by field name.
            If Not Me.UserGetLabelDsc("CardSchedule", result) Then
                result = EnsembleViewModel.GetTextString("CardSchedule", "Card Schedule")
            End If
            Return result
        End Get
    End Property

    Public Property CardSchedule_IsChecked As Boolean
        Get
            ' Checked exactly when CardSchedule holds a Guid.
            Return Me.CardSchedule.HasValue
        End Get
        Set(value As Boolean)
            ' Only unchecking has an effect on data: it sets CardSchedule to Nothing through its
            ' setter. Checking just raises the notifications.
            Dim oldValue As Boolean = Me.CardSchedule.HasValue
            If value = False Then
                Me.CardSchedule = Nothing
            End If
            Me.RaisePropertyChanged("CardSchedule_IsChecked")
            Me.RaisePropertyChanged("CardSchedule_Visible")
            Me.PropertyModified("CardSchedule_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardSchedule_Visible As Boolean
        Get
            ' Automatic in View mode hides the schedule when none is set; it is always shown
            ' outside View mode.
            Select Case Me.UserCodeCheckVisibility("CardSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Me.CardSchedule.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardSchedule_ToolTip As String
        Get
            ' Empty user tooltip falls back to the fixed prompt.
            Dim result As String = Me.UserDefinedToolTip("CardSchedule")
            If result = "" Then
                result = "Enter CardSchedule"
            End If
            Return result
        End Get
    End Property

    '***************************
    <VSEditor("tblApplication", "InvoiceTransID")>
    Public Property InvoiceTransID As Guid?
        Get
            ' Nothing is returned both for a missing model and for a model without an invoice
            ' transaction.
            Dim result As Guid?
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not Me.ItemModel Is Nothing Then
                    If Me.ItemModel.InvoiceTransID.HasValue Then
                        result = Me.ItemModel.InvoiceTransID
                    Else
                        result = Nothing
                    End If
                Else
                    result = Nothing
                End If
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' Same sequence as the other Guid setters; PropertyModified gets the value captured
            ' before the change.
            Dim oldValue As Guid? = Me.ItemModel.InvoiceTransID
            If Me.ChangePropertyValue(Me.ItemModel.InvoiceTransID, value, "InvoiceTransID") = True Then
                Me.RaisePropertyChanged("InvoiceTransID")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("InvoiceTransID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim result As String = ""
            ' User label first, then the text lookup with its spaced default.
            If Not Me.UserGetLabelDsc("InvoiceTransID", result) Then
                result = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return result
        End Get
    End Property

    Public Property InvoiceTransID_IsChecked As Boolean
        Get
            ' Derived from whether InvoiceTransID has a value.
            Return Me.InvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            ' Unchecking routes through the InvoiceTransID setter, so the clear is tracked like
            ' any edit. Checking leaves the Guid as it was.
            Dim oldValue As Boolean = Me.InvoiceTransID.HasValue
            If value = False Then
                Me.InvoiceTransID = Nothing
            End If
            Me.RaisePropertyChanged("InvoiceTransID_IsChecked")
            Me.RaisePropertyChanged("InvoiceTransID_Visible")
            Me.PropertyModified("InvoiceTransID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            ' Automatic in View mode shows the field only when an invoice transaction is linked.
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Me.InvoiceTransID.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            ' User tooltip or the fixed prompt.
            Dim result As String = Me.UserDefinedToolTip("InvoiceTransID")
            If result = "" Then
                result = "Enter InvoiceTransID"
            End If
            Return result
        End Get
    End Property

    '***************************
    <VSEditor("tblApplication", "IPAddress", MaxLength:=20)>
    Public Property IPAddress As String
        Get
            ' Design mode returns a literal string. With no model the getter returns Nothing
            ' rather than an empty string.
            If Bootstrapper.isDesignMode Then
                Return "(IPAddress Value)"
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.IPAddress
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: no model change, no notification and no
            ' modified flags. The address therefore cannot be set to Nothing through this setter,
            ' though an empty string is accepted and tracked.
            If Not value Is Nothing Then
                Dim oldValue As String = Me.ItemModel.IPAddress
                If Me.ChangePropertyValue(Me.ItemModel.IPAddress, value, "IPAddress") = True Then
                    Me.RaisePropertyChanged("IPAddress")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("IPAddress", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IPAddress_Label As String
        Get
            Dim result As String = ""
            ' User label first, then the text lookup.
            If Not Me.UserGetLabelDsc("IPAddress", result) Then
                result = EnsembleViewModel.GetTextString("IPAddress", "IPAddress")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property IPAddress_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IPAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so a missing address
                        ' and an empty one both hide the field in View mode.
                        If Me.IPAddress = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IPAddress_ToolTip As String
        Get
            ' User tooltip or the fixed prompt.
            Dim result As String = Me.UserDefinedToolTip("IPAddress")
            If result = "" Then
                result = "Enter IPAddress"
            End If
            Return result
        End Get
    End Property

    Public Sub New(ParentCollection As ApplicationViewModelCollection, Attach As Boolean)

        ' ParentCollection must be set before ViewModelInitialisation runs. The line collection
        ' built there gets its record-card and container context through ParentRecordCardViewModel
        ' and ParentContainerViewModel, and both read ParentCollection.
        Me.ParentCollection = ParentCollection
        ' Attached also decides, in every field setter, whether an edit flags the parent
        ' collection as modified.
        Me.Attached = Attach

        If Attach = True Then
            ' Only an attached instance joins the collection's vmList. A detached one still keeps
            ' its ParentCollection reference for lookups and context.
            Me.ParentCollection.vmList.Add(Me)
        End If

        Me.ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()

        ' Starts on the first tab; the item type description is used where the UI names these
        ' records.
        Me.SelectedTabIndex = 0
        Me.ItemTypeDsc = "Applications"
        ' The menu toolbar is built only at run time, never in the designer.
        If Bootstrapper.isDesignMode = False Then
            Me.DefineMenuToolBar()
        End If
        ' The child collection is given this view model as its owner. Its vmList CollectionChanged
        ' is routed to LinkedTable_CollectionChanged, so lines added or removed there reach this
        ' record.
        Me.ApplicationLineViewModelCollection = New ApplicationLineViewModelCollection(Me.ParentRecordCardViewModel, Me.ParentContainerViewModel, Me, True)
        AddHandler Me.ApplicationLineViewModelCollection.vmList.CollectionChanged, AddressOf Me.LinkedTable_CollectionChanged

    End Sub


    Public Property CurrentApplicationLineViewModel() As ApplicationLineViewModel
        Get
            Return Me.m_CurrentApplicationLineViewModel
        End Get
        Set(value As ApplicationLineViewModel)

            ' Selection goes through ChangePropertyValue without a property name, and notification
            ' is raised only on a reported change. Selecting a line does not mark the record
            ' modified.
            If Me.ChangePropertyValue(Me.m_CurrentApplicationLineViewModel, value) = True Then
                Me.RaisePropertyChanged("CurrentApplicationLineViewModel")
            End If

        End Set
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' UserGetFormWidth is called once to test and again to return. Any result of 0 or less
            ' gives the default. Example: 0 gives 800, while 1024 gives 1024.
            If Me.UserGetFormWidth > 0 Then
                Return Me.UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth with a default of 300. Example: -1 gives 300.
            If Me.UserGetFormHeight > 0 Then
                Return Me.UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property

    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' Returns Nothing for an instance with no parent collection. That Nothing is what the
            ' line collection receives in ViewModelInitialisation.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Same null-safe pass-through to the parent collection's container view model.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    Protected Overrides Sub LoadLinkedTables()
        ' Fills the line collection from the model's ApplicationLineModels and does nothing when
        ' the collection was never built. ItemModel must be loaded when this runs.
        If Not Me.ApplicationLineViewModelCollection Is Nothing Then
            Me.ApplicationLineViewModelCollection.LoadDependantList(Me.ItemModel.ApplicationLineModels)
        End If
    End Sub

    Public Function AddApplicationLine() As ApplicationLineViewModel

        Dim newItemModel As ApplicationLineModel
        Dim newItemViewModel As ApplicationLineViewModel
        ' The model creates the line first, so it exists on the data side, and the collection then
        ' wraps it in a view model that is returned. Only this view model's Modified flag is set
        ' here, not the model's or the collection's.
        newItemModel = Me.ItemModel.AddApplicationLine()
        newItemViewModel = Me.ApplicationLineViewModelCollection.Add(newItemModel)

        Me.Modified = True

        Return newItemViewModel

    End Function

    '***************************
    Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            ' With a parent, every record in the collection reads the one list held by
            ' ApplicationViewModelCollection. The local field is read only when there is no
            ' parent.
            If Not Me.ParentCollection Is Nothing Then
                Return DirectCast(Me.ParentCollection, ApplicationViewModelCollection).InterestSourceLK
            Else
                Return Me.m_InterestSourceLK
            End If

        End Get
        Set(value As List(Of LKInterestSourceViewModel))
            ' The setter stores only the local field. While a parent collection exists, the getter
            ' keeps returning the parent's list, not the stored value.
            If Me.ChangePropertyValue(Me.m_InterestSourceLK, value) = True Then
                Me.RaisePropertyChanged("InterestSource")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            Dim result As IEnumerable(Of LKInterestSourceViewModel)

            ' A non-Nothing GetAvailableLK result wins and is copied to a new list. Otherwise the
            ' non-archived entries of InterestSourceLK are returned, or Nothing when neither
            ' exists. Example: three lookup entries with one marked Archive return two.
            result = Me.GetAvailableLK(Of LKInterestSourceViewModel)()

            If Not result Is Nothing Then
                Return result.ToList()
            ElseIf Not Me.InterestSourceLK Is Nothing Then
                Return Me.InterestSourceLK.Where(Function(rx) Not rx.Archive).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

    '***************************
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            ' The shared parent-collection list is preferred over the local field.
            If Not Me.ParentCollection Is Nothing Then
                Return DirectCast(Me.ParentCollection, ApplicationViewModelCollection).VATCodeLK
            Else
                Return Me.m_VATCodeLK
            End If

        End Get
        Set(value As List(Of LKVATCodeViewModel))
            ' Only the local field changes; the getter ignores it while a parent collection
            ' exists.
            If Me.ChangePropertyValue(Me.m_VATCodeLK, value) = True Then
                Me.RaisePropertyChanged("VATCode")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Dim result As IEnumerable(Of LKVATCodeViewModel)

            ' The GetAvailableLK result first, else non-archived VAT codes, else Nothing.
            result = Me.GetAvailableLK(Of LKVATCodeViewModel)()

            If Not result Is Nothing Then
                Return result.ToList()
            ElseIf Not Me.VATCodeLK Is Nothing Then
                Return Me.VATCodeLK.Where(Function(rx) Not rx.Archive).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

    '***************************
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            ' Reads the parent collection's shared list when there is a parent, the local field
            ' otherwise.
            If Not Me.ParentCollection Is Nothing Then
                Return DirectCast(Me.ParentCollection, ApplicationViewModelCollection).TortenixFormLK
            Else
                Return Me.m_TortenixFormLK
            End If

        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            ' Stores to the local field, which is read only when no parent collection is set.
            If Me.ChangePropertyValue(Me.m_TortenixFormLK, value) = True Then
                Me.RaisePropertyChanged("TortenixForm")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Dim result As IEnumerable(Of LKTortenixFormViewModel)

            ' The GetAvailableLK result first, else non-archived entries of TortenixFormLK, else
            ' Nothing.
            result = Me.GetAvailableLK(Of LKTortenixFormViewModel)()

            If Not result Is Nothing Then
                Return result.ToList()
            ElseIf Not Me.TortenixFormLK Is Nothing Then
                Return Me.TortenixFormLK.Where(Function(rx) Not rx.Archive).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

    '***************************
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            ' The parent collection's list is shared by all its records; the field serves only
            ' parentless instances.
            If Not Me.ParentCollection Is Nothing Then
                Return DirectCast(Me.ParentCollection, ApplicationViewModelCollection).ServiceTypeLK
            Else
                Return Me.m_ServiceTypeLK
            End If

        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            ' Writes the local field only.
            If Me.ChangePropertyValue(Me.m_ServiceTypeLK, value) = True Then
                Me.RaisePropertyChanged("ServiceType")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Dim result As IEnumerable(Of LKServiceTypeViewModel)

            ' The GetAvailableLK result is used when present; otherwise archived service types are
            ' filtered out of ServiceTypeLK.
            result = Me.GetAvailableLK(Of LKServiceTypeViewModel)()

            If Not result Is Nothing Then
                Return result.ToList()
            ElseIf Not Me.ServiceTypeLK Is Nothing Then
                Return Me.ServiceTypeLK.Where(Function(rx) Not rx.Archive).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

    '***************************
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            ' Shared list from the parent collection, or the local field without one.
            If Not Me.ParentCollection Is Nothing Then
                Return DirectCast(Me.ParentCollection, ApplicationViewModelCollection).BursaryLK
            Else
                Return Me.m_BursaryLK
            End If

        End Get
        Set(value As List(Of LKBursaryViewModel))
            ' Local field only; hidden by the parent's list while attached to a collection.
            If Me.ChangePropertyValue(Me.m_BursaryLK, value) = True Then
                Me.RaisePropertyChanged("Bursary")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            Dim result As IEnumerable(Of LKBursaryViewModel)

            ' The GetAvailableLK result, else non-archived bursaries, else Nothing. Example: all
            ' entries archived gives an empty list, not Nothing.
            result = Me.GetAvailableLK(Of LKBursaryViewModel)()

            If Not result Is Nothing Then
                Return result.ToList()
            ElseIf Not Me.BursaryLK Is Nothing Then
                Return Me.BursaryLK.Where(Function(rx) Not rx.Archive).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

    '***************************
    Public Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            ' The parent collection's list first, then the local field.
            If Not Me.ParentCollection Is Nothing Then
                Return DirectCast(Me.ParentCollection, ApplicationViewModelCollection).ExamBoardCentreLK
            Else
                Return Me.m_ExamBoardCentreLK
            End If

        End Get
        Set(value As List(Of LKExamBoardCentreViewModel))
            ' Updates the local field used when there is no parent collection.
            If Me.ChangePropertyValue(Me.m_ExamBoardCentreLK, value) = True Then
                Me.RaisePropertyChanged("ExamBoardCentre")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            Dim result As IEnumerable(Of LKExamBoardCentreViewModel)

            ' The GetAvailableLK result wins; the fallback drops archived exam board centres.
            result = Me.GetAvailableLK(Of LKExamBoardCentreViewModel)()

            If Not result Is Nothing Then
                Return result.ToList()
            ElseIf Not Me.ExamBoardCentreLK Is Nothing Then
                Return Me.ExamBoardCentreLK.Where(Function(rx) Not rx.Archive).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

    '***************************
    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            ' Shared parent list when a parent exists, otherwise the local field.
            If Not Me.ParentCollection Is Nothing Then
                Return DirectCast(Me.ParentCollection, ApplicationViewModelCollection).ExamBoardGradeLK
            Else
                Return Me.m_ExamBoardGradeLK
            End If

        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            ' Stores only the local field.
            If Me.ChangePropertyValue(Me.m_ExamBoardGradeLK, value) = True Then
                Me.RaisePropertyChanged("ExamBoardGrade")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            Dim result As IEnumerable(Of LKExamBoardGradeViewModel)

            ' The GetAvailableLK result, else non-archived grades from ExamBoardGradeLK, else
            ' Nothing.
            result = Me.GetAvailableLK(Of LKExamBoardGradeViewModel)()

            If Not result Is Nothing Then
                Return result.ToList()
            ElseIf Not Me.ExamBoardGradeLK Is Nothing Then
                Return Me.ExamBoardGradeLK.Where(Function(rx) Not rx.Archive).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

    '***************************
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            ' Shared parent-collection list, or the local field for a parentless instance.
            If Not Me.ParentCollection Is Nothing Then
                Return DirectCast(Me.ParentCollection, ApplicationViewModelCollection).SubjectLK
            Else
                Return Me.m_SubjectLK
            End If

        End Get
        Set(value As List(Of LKSubjectViewModel))
            ' Local field only, with notification raised only when ChangePropertyValue reports a
            ' change.
            If Me.ChangePropertyValue(Me.m_SubjectLK, value) = True Then
                Me.RaisePropertyChanged("Subject")
            End If
        End Set
    End Property

End Class
