' Acts as the view model for one invoice line of a list. It ties together its parent collection,
' the line's DLInvoiceLineModel and a lookup view model. Lookup lists such as VAT codes and
' bursaries are read from the parent collection when there is one, so every line shares the
' collection's lists, and each has an Available variant that filters them. A linked invoice
' lookup, set through TransID_DLInvoiceLK, keeps TransID in step and feeds a set of read-only
' TransID_ fields. Most of those fields have a label, and some also have a formatted value and a
' visibility flag, each asking user settings first and falling back to built-in defaults. The
' constructor registers the line with its collection before it initialises menus.
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy
Imports Tortenix.Models


Partial Public Class DLInvoiceLineViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' What the line is shown for: entering an adjustment, or authorising one.
    ''' </summary>
    Public Enum UseAsEnum
        DLAdjustmentEntry
        DLAdjustmentAuthorise
    End Enum

    ''' <summary>
    ''' Starts in entry mode. Nothing in this part changes it, so any switch to authorising must be
    ''' made elsewhere in the class.
    ''' </summary>
    Private m_UseAs As UseAsEnum = UseAsEnum.DLAdjustmentEntry

    ''' <summary>
    ''' A user-stored width wins only when it is positive; a result of 0 or any negative value falls
    ''' back to 800. UserGetFormWidth is called twice when it wins, so it should give the same value
    ''' on both calls.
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
    ''' Works like FormWidth, with a default height of 1070 whenever the user value is not above
    ''' zero.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 1070
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when no lookup is set. CType throws InvalidCastException if LKViewModel
    ''' holds some other lookup type, which InitLookupViewModel avoids by creating this exact type.
    ''' </summary>
    Public ReadOnly Property LKDLInvoiceLineViewModel As LKDLInvoiceLineViewModel
        Get
            Return CType(LKViewModel, LKDLInvoiceLineViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Passes the request on to the parent collection. A line built with no collection yields
    ''' Nothing instead of failing.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as ParentRecordCardViewModel: it comes from the collection, or is
    ''' Nothing when there is none.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection must not be Nothing, because it is dereferenced to set CurrentListViewModel
    ''' even when Attach is False. ItemModel must be a DLInvoiceLineModel, or the CType throws.
    ''' </summary>
    Public Sub New(ParentCollection As DLInvoiceLineViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing)
        ' The collection is stored first because the steps below and the lookup-list getters all
        ' read it.
        Me.ParentCollection = ParentCollection
        Me.ItemModel = CType(ItemModel, DLInvoiceLineModel)
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        ' Only attached lines join vmList. A detached line is still made current below, so it can
        ' be edited without being listed.
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ' This runs for both attached and detached lines, so the newest line built always becomes
        ' the collection's current one.
        Me.ParentCollection.CurrentListViewModel = Me
        ' Initialisation comes last, after the parent, model and lookup are in place, because menu
        ' setup may read them.
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Resets the line to its first tab and names its item type before any menu is built.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "DLInvoiceLines"
        ' Menu and toolbar setup is skipped in the designer, where the application's runtime
        ' services are not running.
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' The body is empty, so this line loads no linked tables of its own. Its lookup lists come
    ''' from the parent collection.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

    ''' <summary>
    ''' Builds a fresh lookup with its own empty model. This replaces any LKViewModel passed to the
    ''' constructor whenever the base class calls it.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim lk As New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = New LKDLInvoiceLineModel()}
        LKViewModel = lk
    End Sub

#Region "VATCode Property"

    ''' <summary>
    ''' Reads come from the parent collection when there is one, so all lines share one list, and
    ''' the local field serves only lines without a parent. Writes always go to the local field.
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If Me.ParentCollection Is Nothing Then
                Return m_VATCodeLK
            Else
                Return ParentCollection.VATCodeLK
            End If
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            ' The notification is raised under the name "VATCode" rather than the property's own
            ' name, and only when ChangePropertyValue reports that the value changed.
            If ChangePropertyValue(m_VATCodeLK, value, "") Then
                RaisePropertyChanged("VATCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A non-Nothing result from GetAvailableLK is returned as given, even if empty, and is not
    ''' checked for archived entries. Only when it is Nothing does the code fall back to the
    ''' filtered VATCodeLK. For example, with no base result and 5 codes of which 2 are archived, 3
    ''' come back.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            ' The base class decides first which VAT codes are on offer. Its answer takes
            ' precedence over the shared list.
            Dim aLK As IEnumerable(Of LKVATCodeViewModel) = GetAvailableLK(Of LKVATCodeViewModel)()
            If aLK IsNot Nothing Then
                Return aLK.ToList()
            Else
                If VATCodeLK IsNot Nothing Then
                    ' The default VAT filter keeps the codes not archived. The result is Nothing
                    ' only when neither source has a list.
                    Return VATCodeLK.Where(Function(c) c.Archive = False).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

#End Region

#Region "Bursary Property"

    ''' <summary>
    ''' Shares the collection's bursary list the same way VATCodeLK does, and raises "Bursary" when
    ''' the local list changes.
    ''' </summary>
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If Me.ParentCollection Is Nothing Then
                Return m_BursaryLK
            Else
                Return ParentCollection.BursaryLK
            End If
        End Get
        Set(value As List(Of LKBursaryViewModel))
            If ChangePropertyValue(m_BursaryLK, value, "") Then
                RaisePropertyChanged("Bursary")
            End If
        End Set
    End Property

    ''' <summary>
    ''' When GetAvailableLK returns Nothing and BursaryLK is Nothing too, the combo gets Nothing
    ''' rather than an empty list.
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            Dim aLK As IEnumerable(Of LKBursaryViewModel) = GetAvailableLK(Of LKBursaryViewModel)()
            If aLK IsNot Nothing Then
                Return aLK.ToList()
            Else
                If BursaryLK IsNot Nothing Then
                    ' The fallback lists of bursaries, remissions, discount codes, ledger codes
                    ' and users leave out archived entries.
                    Return BursaryLK.Where(Function(c) c.Archive = False).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

#End Region

#Region "Remission Property"

    ''' <summary>
    ''' Same sharing rule as the other lookup lists: the collection's list when there is a parent,
    ''' otherwise the local one.
    ''' </summary>
    Public Property RemissionLK As List(Of LKRemissionViewModel)
        Get
            If Me.ParentCollection Is Nothing Then
                Return m_RemissionLK
            Else
                Return ParentCollection.RemissionLK
            End If
        End Get
        Set(value As List(Of LKRemissionViewModel))
            If ChangePropertyValue(m_RemissionLK, value, "") Then
                RaisePropertyChanged("Remission")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each call builds a new list with ToList, so adding to or removing from the result leaves the
    ''' shared RemissionLK untouched.
    ''' </summary>
    Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
        Get
            Dim aLK As IEnumerable(Of LKRemissionViewModel) = GetAvailableLK(Of LKRemissionViewModel)()
            If aLK IsNot Nothing Then
                Return aLK.ToList()
            Else
                If RemissionLK IsNot Nothing Then
                    Return RemissionLK.Where(Function(c) c.Archive = False).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

#End Region

#Region "DiscountCode Property"

    ''' <summary>
    ''' Shares the collection's discount-code list and raises "DiscountCode" on a real change.
    ''' </summary>
    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            If Me.ParentCollection Is Nothing Then
                Return m_DiscountCodeLK
            Else
                Return ParentCollection.DiscountCodeLK
            End If
        End Get
        Set(value As List(Of LKDiscountCodeViewModel))
            If ChangePropertyValue(m_DiscountCodeLK, value, "") Then
                RaisePropertyChanged("DiscountCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The base class answer comes first; otherwise the shared list is filtered on Archive.
    ''' </summary>
    Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            Dim aLK As IEnumerable(Of LKDiscountCodeViewModel) = GetAvailableLK(Of LKDiscountCodeViewModel)()
            If aLK IsNot Nothing Then
                Return aLK.ToList()
            Else
                If DiscountCodeLK IsNot Nothing Then
                    Return DiscountCodeLK.Where(Function(c) c.Archive = False).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

#End Region

#Region "LedgerCode Property"

    ''' <summary>
    ''' Shares the collection's ledger-code list and raises "LedgerCode" when the local field
    ''' changes.
    ''' </summary>
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If Me.ParentCollection Is Nothing Then
                Return m_LedgerCodeLK
            Else
                Return ParentCollection.LedgerCodeLK
            End If
        End Get
        Set(value As List(Of LKLedgerCodeViewModel))
            If ChangePropertyValue(m_LedgerCodeLK, value, "") Then
                RaisePropertyChanged("LedgerCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same precedence as the other Available lists: any non-Nothing base result is used
    ''' unfiltered.
    ''' </summary>
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            Dim aLK As IEnumerable(Of LKLedgerCodeViewModel) = GetAvailableLK(Of LKLedgerCodeViewModel)()
            If aLK IsNot Nothing Then
                Return aLK.ToList()
            Else
                If LedgerCodeLK IsNot Nothing Then
                    Return LedgerCodeLK.Where(Function(c) c.Archive = False).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

#End Region

#Region "User Property"

    ''' <summary>
    ''' Shares the collection's user list and raises "User" when the local field changes.
    ''' </summary>
    Public Property UserLK As List(Of LKUserViewModel)
        Get
            If Me.ParentCollection Is Nothing Then
                Return m_UserLK
            Else
                Return ParentCollection.UserLK
            End If
        End Get
        Set(value As List(Of LKUserViewModel))
            If ChangePropertyValue(m_UserLK, value, "") Then
                RaisePropertyChanged("User")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns a fresh list on every read, so bindings that compare by reference see a new list
    ''' each time.
    ''' </summary>
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            Dim aLK As IEnumerable(Of LKUserViewModel) = GetAvailableLK(Of LKUserViewModel)()
            If aLK IsNot Nothing Then
                Return aLK.ToList()
            Else
                If UserLK IsNot Nothing Then
                    Return UserLK.Where(Function(c) c.Archive = False).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

#End Region

#Region "ServiceType Property"

    ''' <summary>
    ''' Shares the collection's service-type list and raises "ServiceType" on a real change.
    ''' </summary>
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If Me.ParentCollection Is Nothing Then
                Return m_ServiceTypeLK
            Else
                Return ParentCollection.ServiceTypeLK
            End If
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            If ChangePropertyValue(m_ServiceTypeLK, value, "") Then
                RaisePropertyChanged("ServiceType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A base result is taken as is; only the fallback list is narrowed.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Dim aLK As IEnumerable(Of LKServiceTypeViewModel) = GetAvailableLK(Of LKServiceTypeViewModel)()
            If aLK IsNot Nothing Then
                Return aLK.ToList()
            Else
                If ServiceTypeLK IsNot Nothing Then
                    ' Service types are narrowed to those not archived.
                    Return ServiceTypeLK.Where(Function(c) c.Archive = False).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

#End Region

#Region "TransID Lookup"

    ''' <summary>
    ''' Holds the invoice lookup this line points at. All the read-only TransID_ fields below read
    ''' through it.
    ''' </summary>
    Public Property TransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            Return m_TransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            m_TransID_DLInvoiceLK = value
            ' The lookup is always stored, but TransID changes only for a non-Nothing lookup whose
            ' ID differs. Setting Nothing leaves TransID and the modified flags as they were. For
            ' example, with TransID 5, a lookup with ID 7 sets TransID to 7 and marks a change,
            ' while a second lookup with ID 7 marks nothing.
            If m_TransID_DLInvoiceLK IsNot Nothing AndAlso TransID <> m_TransID_DLInvoiceLK.ID Then
                TransID = m_TransID_DLInvoiceLK.ID
                ' An attached line reports its change through the collection, which owns saving. A
                ' detached line flags itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gives Nothing when no invoice is linked, so a bound label shows blank.
    ''' </summary>
    Public ReadOnly Property TransID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Dim lk As LKDLInvoiceViewModel = TransID_DLInvoiceLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.DisplayName
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' In design mode a fixed value is returned and the lookup is not touched. Otherwise an
    ''' unlinked line reads 0, which the visibility rule below treats as empty.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property TransID_TransNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Dim lk As LKDLInvoiceViewModel = TransID_DLInvoiceLK
                If lk Is Nothing Then
                    Return 0
                Else
                    Return lk.TransNo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' A label stored in user settings wins. Otherwise the shared text table is asked for
    ''' "TransNo", with "Trans No" as its default.
    ''' </summary>
    Public ReadOnly Property TransID_TransNo_Label As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc fills label by reference and returns whether it found one, so the
            ' text lookup runs only on a miss.
            If Not UserGetLabelDsc("TransID_TransNo", label) Then label = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the user setting first. Hidden and Visible are final, and any other
    ''' setting value hides the field.
    ''' </summary>
    Public ReadOnly Property TransID_TransNo_Visible As Boolean
        Get
            ' This same pattern repeats for each TransID_ field that has a _Visible flag. Only the
            ' emptiness test differs per field, and Debtor has none.
            Select Case UserCodeCheckVisibility("TransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' With the default rule, an empty value is hidden only in View mode, so in any
                    ' other mode the field stays visible even when the line has no linked invoice.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TransID_TransNo = 0 Then Return False
                        Return True
                    End If
                    Return True
                ' Values outside the three known settings hide the field rather than show it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date.MinValue stands for no linked invoice. TransID_TransDate_Visible tests for exactly that
    ''' value.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property TransID_TransDate As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lk As LKDLInvoiceViewModel = TransID_DLInvoiceLK
                If lk Is Nothing Then
                    Return Date.MinValue
                Else
                    Return lk.TransDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback formatting does not blank Date.MinValue, so an unlinked line gets a formatted
    ''' minimum date here and relies on the Visible flag to hide it.
    ''' </summary>
    Public ReadOnly Property TransID_TransDate_Formatted As String
        Get
            Dim formatted As String = ""
            ' The pattern gives a two-digit day, abbreviated month name and two-digit year, using
            ' the UI culture for the month name. The currency fields below use String.Format's
            ' default culture instead.
            If Not UserGetFormattedValue("TransID_TransDate", formatted) Then formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransID_TransDate)
            Return formatted
        End Get
    End Property

    Public ReadOnly Property TransID_TransDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransID_TransDate", label) Then label = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In View mode a line with no linked invoice hides the date, because its value is
    ''' Date.MinValue.
    ''' </summary>
    Public ReadOnly Property TransID_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This compares against the same Date.MinValue that TransID_TransDate
                        ' returns when no lookup is set.
                        If TransID_TransDate = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid.Empty is returned when no invoice is linked. The visibility rule does not test for it,
    ''' though.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property TransID_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKDLInvoiceViewModel = TransID_DLInvoiceLK
                If lk Is Nothing Then
                    Return Guid.Empty
                Else
                    Return lk.Debtor
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransID_Debtor_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransID_Debtor", label) Then label = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other fields, the default rule here shows the debtor in every mode, even when it
    ''' is Guid.Empty.
    ''' </summary>
    Public ReadOnly Property TransID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches return True, so ViewMode has no effect on this field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns 0D when unlinked, so a real zero-value invoice and a missing one both hide in View
    ''' mode.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property TransID_TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                Dim lk As LKDLInvoiceViewModel = TransID_DLInvoiceLK
                If lk Is Nothing Then
                    Return 0D
                Else
                    Return lk.TransValue
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' "{0:c}" formats as currency in the thread's current culture, so the symbol and decimal
    ''' places follow that setting.
    ''' </summary>
    Public ReadOnly Property TransID_TransValue_Formatted As String
        Get
            Dim formatted As String = ""
            ' The user formatter is tried first. It fills formatted by reference and returns
            ' whether it handled the value.
            If Not UserGetFormattedValue("TransID_TransValue", formatted) Then formatted = String.Format("{0:c}", TransID_TransValue)
            Return formatted
        End Get
    End Property

    Public ReadOnly Property TransID_TransValue_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransID_TransValue", label) Then label = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In View mode a value of exactly 0D is hidden. Any non-zero amount, negative ones included,
    ''' is shown.
    ''' </summary>
    Public ReadOnly Property TransID_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TransID_TransValue = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlinked lines read 0D, the same as an invoice with nothing paid.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property TransID_PaidValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                Dim lk As LKDLInvoiceViewModel = TransID_DLInvoiceLK
                If lk Is Nothing Then
                    Return 0D
                Else
                    Return lk.PaidValue
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransID_PaidValue_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("TransID_PaidValue", formatted) Then formatted = String.Format("{0:c}", TransID_PaidValue)
            Return formatted
        End Get
    End Property

    Public ReadOnly Property TransID_PaidValue_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransID_PaidValue", label) Then label = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' As with TransValue, a zero paid value is hidden only in View mode.
    ''' </summary>
    Public ReadOnly Property TransID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TransID_PaidValue = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nothing is returned when no invoice is linked. The formatter and visibility rule both handle
    ''' that case.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property TransID_Status As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "D"
            Else
                Dim lk As LKDLInvoiceViewModel = TransID_DLInvoiceLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.Status
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Without a user format, a Nothing status gives an empty string. Only the three codes listed
    ''' are turned into words, so any other code also shows blank.
    ''' </summary>
    Public ReadOnly Property TransID_Status_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("TransID_Status", formatted) Then
                If TransID_Status Is Nothing Then
                    formatted = ""
                Else
                    ' The Select Case compares whole strings, so a lowercase code falls to Case
                    ' Else and shows blank.
                    Select Case TransID_Status
                        Case "D"
                            formatted = "Disputed"
                        Case "N"
                            formatted = "Normal"
                        Case "R"
                            formatted = "Review"
                        Case Else
                            formatted = ""
                    End Select
                End If
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property TransID_Status_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransID_Status", label) Then label = EnsembleViewModel.GetTextString("Status", "Status")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' An unlinked line's status is hidden in View mode.
    ''' </summary>
    Public ReadOnly Property TransID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic a Nothing string equals "", so this hides both a missing
                        ' status and an empty one.
                        If TransID_Status = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gives Nothing when there is no linked invoice.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property TransID_OrderNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(OrderNo Value)"
            Else
                Dim lk As LKDLInvoiceViewModel = TransID_DLInvoiceLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.OrderNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransID_OrderNo_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransID_OrderNo", label) Then label = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            Return label
        End Get
    End Property

    Public ReadOnly Property TransID_OrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The "" comparison also matches Nothing, so an unlinked line hides the
                        ' order number in View mode.
                        If TransID_OrderNo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gives Nothing when unlinked, and the Visible rule hides it in View mode by the same ""
    ''' comparison.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property TransID_InvoiceHeading As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(InvoiceHeading Value)"
            Else
                Dim lk As LKDLInvoiceViewModel = TransID_DLInvoiceLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.InvoiceHeading
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransID_InvoiceHeading_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransID_InvoiceHeading", label) Then label = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
            Return label
        End Get
    End Property

    Public ReadOnly Property TransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID_InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TransID_InvoiceHeading = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so an unlinked line and an invoice with no academic year both give a value without
    ''' HasValue.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property TransID_AcademicYear As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKDLInvoiceViewModel = TransID_DLInvoiceLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.AcademicYear
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransID_AcademicYear_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransID_AcademicYear", label) Then label = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            Return label
        End Get
    End Property

    Public ReadOnly Property TransID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Tests HasValue rather than comparing with Guid.Empty, so an empty but
                        ' present Guid still shows.
                        If Not TransID_AcademicYear.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable byte. It gives Nothing when no invoice is linked, otherwise whatever the lookup
    ''' holds.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property TransID_InvoiceType As Byte?
        Get
            If Bootstrapper.isDesignMode Then
                Return CByte(1)
            Else
                Dim lk As LKDLInvoiceViewModel = TransID_DLInvoiceLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.InvoiceType
                End If
            End If
        End Get
    End Property

#End Region

    End Class
