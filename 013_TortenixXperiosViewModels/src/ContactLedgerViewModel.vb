' Defines an abstract view model for one row of a contact's ledger, plus a partial collection
' class that groups these rows. Each row wraps a ledger transaction model. It works out its
' transaction type from its concrete runtime class and signs its amount so that it lands in a
' debit or a credit column. Rows read the shared lookup lists through their parent collection, and
' each Available…LK property first asks the base class's GetAvailableLK. When that yields Nothing,
' it filters the parent's list with FilterLookup instead. Subclasses must supply
' EnsureLedgerItemLoadedAsync to load the underlying ledger item.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
    Implements IContactLedgerViewModelCollection
    Implements IExcelViewModel

End Class

''' <summary>
''' Base for the concrete ledger row types (invoice, invoice line, receipt, refund, journal). Amount
''' display, allocation colouring and lookup access live here, so the subclasses only differ in type
''' and loading.
''' </summary>
Public MustInherit Class ContactLedgerViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IContactLedgerViewModel

    ''' <summary>
    ''' The base ParentListCollection cast to this row type's collection. An InvalidCastException is
    ''' thrown if the row sits in another list type, and Nothing passes through unchanged.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ContactLedgerViewModelCollection Implements IContactLedgerViewModel.ParentCollection
        Get
            Return DirectCast(MyBase.ParentListCollection, ContactLedgerViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' The base ItemModelBase viewed as a ledger transaction model. The cast throws if the wrapped
    ''' model does not implement ILedgerTransactionModel.
    ''' </summary>
    Public ReadOnly Property LedgerModel() As ILedgerTransactionModel Implements IContactLedgerViewModel.LedgerModel
        Get
            Return DirectCast(MyBase.ItemModelBase, ILedgerTransactionModel)
        End Get
    End Property

    ''' <summary>
    ''' Short code for the row's type, looked up by DebtorsManager from the TransType derived from
    ''' the runtime class.
    ''' </summary>
    Public ReadOnly Property TransTypeAbbrv() As String Implements IContactLedgerViewModel.TransTypeAbbrv
        Get
            Dim str As String = ""
            Return DebtorsManager.TransTypeAbbrv(TransType) & str
        End Get
    End Property



    ''' <summary>
    ''' Signed amount used to choose the debit or credit column. A receipt is negated: a receipt of
    ''' 50 gives -50 and so shows as a credit. Refunds and all other types keep TransValue as
    ''' stored, so an invoice of 120 gives 120 and shows as a debit.
    ''' </summary>
    Public ReadOnly Property LedgerValue As Decimal
        Get
            Select Case TransType
                Case TortenixCoreEnums.TransactionTypesEnum.Receipt
                    Return (-TransValue)
                Case TortenixCoreEnums.TransactionTypesEnum.Refund
                    Return TransValue
                Case Else
                    Return TransValue
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Finds the invoice this row is allocated to among its sibling rows. It returns Nothing when
    ''' InvoiceTransID is Guid.Empty or no match exists. Otherwise it scans ParentCollection.VmList
    ''' for the first row whose TransType is Invoice and whose TransID equals InvoiceTransID. Each
    ''' call repeats this linear scan, and it needs a parent collection to be present.
    ''' </summary>
    Public Overridable ReadOnly Property LinkedDLInvoiceViewModel() As DLInvoiceViewModel
        Get
            If (Me.InvoiceTransID = Guid.Empty) Then Return Nothing
            Return DirectCast((From x In ParentCollection.VmList Where x.TransType = TortenixCoreEnums.TransactionTypesEnum.Invoice AndAlso x.TransID = InvoiceTransID).FirstOrDefault(), DLInvoiceViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Localised credit column heading, with "Credit" passed as the key and the default text.
    ''' </summary>
    Public Overridable ReadOnly Property Credit_ColLabel As String Implements IContactLedgerViewModel.Credit_ColLabel
        Get
            Return XperiosLanguage.GetLanguageString("Credit", "Credit")
        End Get
    End Property

    ''' <summary>
    ''' Localised debit column heading, with "Debit" as both key and default text.
    ''' </summary>
    Public Overridable ReadOnly Property Debit_ColLabel As String Implements IContactLedgerViewModel.Debit_ColLabel
        Get
            Return XperiosLanguage.GetLanguageString("Debit", "Debit")
        End Get
    End Property

    ''' <summary>
    ''' Uses exact type identity (Is GetType), not inheritance. A class derived from, say,
    ''' DLReceiptViewModel therefore gets 0 unless it overrides this property.
    ''' </summary>
    Public Overridable Property TransType As Integer Implements IContactLedgerViewModel.TransType
        Get
            If Me.GetType Is GetType(DLInvoiceViewModel) Then
                Return TortenixCoreEnums.TransactionTypesEnum.Invoice
            ElseIf Me.GetType Is GetType(DLInvoiceLineViewModel) Then
                Return TortenixCoreEnums.TransactionTypesEnum.InvoiceLine
            ElseIf Me.GetType Is GetType(DLReceiptViewModel) Then
                Return TortenixCoreEnums.TransactionTypesEnum.Receipt
            ElseIf Me.GetType Is GetType(DLRefundViewModel) Then
                Return TortenixCoreEnums.TransactionTypesEnum.Refund
            ElseIf Me.GetType Is GetType(DLJournalViewModel) Then
                Return TortenixCoreEnums.TransactionTypesEnum.Journal
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' The type is fixed by the runtime class, so any assignment raises an exception
            ' instead of storing a value.
            Throw New Exception("Invalit Attempt to set TransType")
        End Set
    End Property

    ''' <summary>
    ''' Localised heading for the transaction type column.
    ''' </summary>
    Public Overridable ReadOnly Property TransType_Label As String Implements IContactLedgerViewModel.TransType_Label
        Get
            Return XperiosLanguage.GetLanguageString("TransType", "TransType")
        End Get
    End Property

    Public Overridable ReadOnly Property TransType_Visible As Boolean Implements IContactLedgerViewModel.TransType_Visible
        Get
            Return m_TransType_Visible
        End Get
    End Property
    ''' <summary>
    ''' Backing field for TransType_Visible, left at its default of False here.
    ''' </summary>
    Private m_TransType_Visible As Boolean


    Public Overridable ReadOnly Property TransType_ToolTip As String Implements IContactLedgerViewModel.TransType_ToolTip
        Get
            Return m_TransType_ToolTip
        End Get
    End Property
    Private m_TransType_ToolTip As String

    ''' <summary>
    ''' The description lookup is told whether the raw TransValue is negative. It uses TransValue
    ''' rather than LedgerValue, so a receipt of 50 passes False even though it shows as a credit.
    ''' </summary>
    Public Overridable ReadOnly Property TransTypeDsc() As String Implements IContactLedgerViewModel.TransTypeDsc
        Get
            Return DebtorsManager.TransTypeDsc(TransType, (TransValue < 0))
        End Get
    End Property

    ''' <summary>
    ''' Identifier of this transaction. LinkedDLInvoiceViewModel matches other rows' InvoiceTransID
    ''' against the TransID of invoice rows.
    ''' </summary>
    Public Overridable Property TransID As System.Guid Implements IContactLedgerViewModel.TransID
    Public Overridable ReadOnly Property TransID_Label As String Implements IContactLedgerViewModel.TransID_Label
        Get
            Return m_TransID_Label
        End Get
    End Property
    Private m_TransID_Label As String

    Public Overridable ReadOnly Property TransID_Visible As Boolean Implements IContactLedgerViewModel.TransID_Visible
        Get
            Return m_TransID_Visible
        End Get
    End Property
    Private m_TransID_Visible As Boolean


    Public Overridable ReadOnly Property TransID_ToolTip As String Implements IContactLedgerViewModel.TransID_ToolTip
        Get
            Return m_TransID_ToolTip
        End Get
    End Property
    Private m_TransID_ToolTip As String

    Public Overridable Property TransDate As Date Implements IContactLedgerViewModel.TransDate
    Public Overridable ReadOnly Property TransDate_Label As String Implements IContactLedgerViewModel.TransDate_Label
        Get
            Return m_TransDate_Label
        End Get
    End Property
    Private m_TransDate_Label As String

    Public Overridable ReadOnly Property TransDate_Visible As Boolean Implements IContactLedgerViewModel.TransDate_Visible
        Get
            Return m_TransDate_Visible
        End Get
    End Property
    Private m_TransDate_Visible As Boolean


    Public Overridable ReadOnly Property TransDate_ToolTip As String Implements IContactLedgerViewModel.TransDate_ToolTip
        Get
            Return m_TransDate_ToolTip
        End Get
    End Property
    Private m_TransDate_ToolTip As String

    ''' <summary>
    ''' Raw stored amount. LedgerValue and the debit/credit properties derive their sign and column
    ''' from it.
    ''' </summary>
    Public Overridable Property TransValue As Decimal Implements IContactLedgerViewModel.TransValue
    Public Overridable ReadOnly Property TransValue_Label As String Implements IContactLedgerViewModel.TransValue_Label
        Get
            Return m_TransValue_Label
        End Get
    End Property
    Private m_TransValue_Label As String

    Public Overridable ReadOnly Property TransValue_Visible As Boolean Implements IContactLedgerViewModel.TransValue_Visible
        Get
            Return m_TransValue_Visible
        End Get
    End Property
    Private m_TransValue_Visible As Boolean


    Public Overridable ReadOnly Property TransValue_ToolTip As String Implements IContactLedgerViewModel.TransValue_ToolTip
        Get
            Return m_TransValue_ToolTip
        End Get
    End Property
    Private m_TransValue_ToolTip As String

    ''' <summary>
    ''' Text for the debit column. Rows with Status "R" show nothing in either column. Otherwise the
    ''' column is filled only when LedgerValue is zero or more, and the amount is shown as a
    ''' positive currency value in the current culture. Example: an invoice of 120 shows 120 here,
    ''' while an invoice of -30 shows blank here and 30 under credit.
    ''' </summary>
    Public Overridable ReadOnly Property DebitTransValue_Formatted As String Implements IContactLedgerViewModel.DebitTransValue_Formatted
        Get
            ' With VB string equality a Nothing Status counts as empty, so it does not match "R"
            ' and the amount is shown.
            If Status = "R" Then Return ""
            If Me.LedgerValue < 0 Then
                Return ""
            Else
                Return $"{Math.Abs(TransValue):c}"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Text for the credit column, filled only when LedgerValue is negative. Its test is the exact
    ''' complement of the debit test, so outside status "R" exactly one of the two columns shows an
    ''' amount. A zero amount goes to the debit side.
    ''' </summary>
    Public Overridable ReadOnly Property CreditTransValue_Formatted As String Implements IContactLedgerViewModel.CreditTransValue_Formatted
        Get
            If Status = "R" Then Return ""
            If Me.LedgerValue >= 0 Then
                Return ""
            Else
                Return $"{Math.Abs(TransValue):c}"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Numeric form of the debit column, so rows can be summed. For any row, DebitTransValue plus
    ''' CreditTransValue equals the absolute TransValue, or 0 when Status is "R".
    ''' </summary>
    Public Overridable ReadOnly Property DebitTransValue() As Decimal
        Get
            If Status = "R" Then Return 0
            If Me.LedgerValue < 0 Then
                Return 0
            Else
                Return Math.Abs(TransValue)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Numeric form of the credit column. A receipt of 50 gives 50 here and 0 in DebitTransValue.
    ''' </summary>
    Public Overridable ReadOnly Property CreditTransValue() As Decimal
        Get
            If Status = "R" Then Return 0
            If Me.LedgerValue >= 0 Then
                Return 0
            Else
                Return Math.Abs(TransValue)
            End If
        End Get
    End Property

    Public Overridable ReadOnly Property Outstanding_Formatted As String Implements IContactLedgerViewModel.Outstanding_Formatted
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Rows allocated to an invoice (non-empty InvoiceTransID) take the settable
    ''' AllocatedBaseColour. Unallocated rows use the fixed ForegroundContrast6 colour.
    ''' </summary>
    Public Overridable ReadOnly Property Allocated_Colour As TortenixCoreEnums.StandardColoursEnum Implements IContactLedgerViewModel.Allocated_Colour
        Get
            If Me.InvoiceTransID <> Guid.Empty Then
                Return Me.AllocatedBaseColour
            Else
                Return TortenixCoreEnums.StandardColoursEnum.ForegroundContrast6
            End If
        End Get
    End Property

    Public Property AllocatedBaseColour As TortenixCoreEnums.StandardColoursEnum Implements IContactLedgerViewModel.AllocatedBaseColour
        Get
            Return m_AllocatedBaseColour
        End Get
        Set(value As TortenixCoreEnums.StandardColoursEnum)
            ' Notifications are raised only when ChangePropertyValue reports a change.
            ' Allocated_Colour is announced too because it is derived from this value and has no
            ' notification of its own.
            If Me.ChangePropertyValue(m_AllocatedBaseColour, value, "") Then
                Me.RaisePropertyChanged(NameOf(AllocatedBaseColour))
                Me.RaisePropertyChanged(NameOf(Allocated_Colour))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Allocated rows use the standard foreground until a caller assigns another colour.
    ''' </summary>
    Private m_AllocatedBaseColour As TortenixCoreEnums.StandardColoursEnum = TortenixCoreEnums.StandardColoursEnum.ForegroundSTD


    ''' <summary>
    ''' Status "R" blanks every debit/credit value on the row.
    ''' </summary>
    Public Overridable Property Status As String Implements IContactLedgerViewModel.Status
    Public Overridable ReadOnly Property Status_Label As String Implements IContactLedgerViewModel.Status_Label
        Get
            Return m_Status_Label
        End Get
    End Property
    ''' <summary>
    ''' Unlike the TransType and column headings, this label is a fixed text, not a localised
    ''' lookup.
    ''' </summary>
    Private m_Status_Label As String = "Status"

    Public Overridable ReadOnly Property Status_Visible As Boolean Implements IContactLedgerViewModel.Status_Visible
        Get
            Return m_Status_Visible
        End Get
    End Property
    ''' <summary>
    ''' Status is the only column here whose visibility defaults to True; the other visibility
    ''' fields default to False.
    ''' </summary>
    Private m_Status_Visible As Boolean = True


    Public Overridable ReadOnly Property Status_ToolTip As String Implements IContactLedgerViewModel.Status_ToolTip
        Get
            Return m_Status_ToolTip
        End Get
    End Property
    Private m_Status_ToolTip As String

    ''' <summary>
    ''' Read-only auto-property, so only this class's constructor or an initialiser could assign it.
    ''' </summary>
    Public Overridable ReadOnly Property Status_Formatted As String Implements IContactLedgerViewModel.Status_Formatted
    ''' <summary>
    ''' Free-text description of the transaction.
    ''' </summary>
    Public Overridable Property Narrative As String Implements IContactLedgerViewModel.Narrative
    Public Overridable ReadOnly Property Narrative_Label As String Implements IContactLedgerViewModel.Narrative_Label
        Get
            Return m_Narrative_Label
        End Get
    End Property
    Private m_Narrative_Label As String

    Public Overridable ReadOnly Property Narrative_Visible As Boolean Implements IContactLedgerViewModel.Narrative_Visible
        Get
            Return m_Narrative_Visible
        End Get
    End Property
    Private m_Narrative_Visible As Boolean


    Public Overridable ReadOnly Property Narrative_ToolTip As String Implements IContactLedgerViewModel.Narrative_ToolTip
        Get
            Return m_Narrative_ToolTip
        End Get
    End Property
    Private m_Narrative_ToolTip As String

    ''' <summary>
    ''' Only the transaction number as text. Being overridable, subclasses may extend it.
    ''' </summary>
    Public Overridable ReadOnly Property TransNoLineNo As String Implements IContactLedgerViewModel.TransNoLineNo
        Get
            Return TransNo.ToString
        End Get
    End Property

    ''' <summary>
    ''' Identifier of the debtor the transaction belongs to.
    ''' </summary>
    Public Overridable Property Debtor As System.Guid Implements IContactLedgerViewModel.Debtor
    Public Overridable ReadOnly Property Debtor_Label As String Implements IContactLedgerViewModel.Debtor_Label
        Get
            Return m_Debtor_Label
        End Get
    End Property
    Private m_Debtor_Label As String

    Public Overridable ReadOnly Property Debtor_Visible As Boolean Implements IContactLedgerViewModel.Debtor_Visible
        Get
            Return m_Debtor_Visible
        End Get
    End Property
    Private m_Debtor_Visible As Boolean


    Public Overridable ReadOnly Property Debtor_ToolTip As String Implements IContactLedgerViewModel.Debtor_ToolTip
        Get
            Return m_Debtor_ToolTip
        End Get
    End Property
    Private m_Debtor_ToolTip As String

    ''' <summary>
    ''' Transaction number, shown through TransNoLineNo.
    ''' </summary>
    Public Overridable Property TransNo As Integer Implements IContactLedgerViewModel.TransNo
    Public Overridable ReadOnly Property TransNo_Label As String Implements IContactLedgerViewModel.TransNo_Label
        Get
            Return m_TransNo_Label
        End Get
    End Property
    Private m_TransNo_Label As String

    Public Overridable ReadOnly Property TransNo_Visible As Boolean Implements IContactLedgerViewModel.TransNo_Visible
        Get
            Return m_TransNo_Visible
        End Get
    End Property
    Private m_TransNo_Visible As Boolean


    Public Overridable ReadOnly Property TransNo_ToolTip As String Implements IContactLedgerViewModel.TransNo_ToolTip
        Get
            Return m_TransNo_ToolTip
        End Get
    End Property
    Private m_TransNo_ToolTip As String

    ''' <summary>
    ''' Link to the invoice this row is allocated against, with Guid.Empty meaning unallocated. It
    ''' drives LinkedDLInvoiceViewModel and Allocated_Colour.
    ''' </summary>
    Public Overridable Property InvoiceTransID As System.Guid Implements IContactLedgerViewModel.InvoiceTransID
    Public Overridable ReadOnly Property InvoiceTransID_Label As String Implements IContactLedgerViewModel.InvoiceTransID_Label
        Get
            Return m_InvoiceTransID_Label
        End Get
    End Property
    Private m_InvoiceTransID_Label As String

    Public Overridable ReadOnly Property InvoiceTransID_Visible As Boolean Implements IContactLedgerViewModel.InvoiceTransID_Visible
        Get
            Return m_InvoiceTransID_Visible
        End Get
    End Property
    Private m_InvoiceTransID_Visible As Boolean


    Public Overridable ReadOnly Property InvoiceTransID_ToolTip As String Implements IContactLedgerViewModel.InvoiceTransID_ToolTip
        Get
            Return m_InvoiceTransID_ToolTip
        End Get
    End Property
    Private m_InvoiceTransID_ToolTip As String

    ''' <summary>
    ''' Checkbox state for the invoice link column.
    ''' </summary>
    Public Overridable Property InvoiceTransID_IsChecked As Boolean Implements IContactLedgerViewModel.InvoiceTransID_IsChecked

    ''' <summary>
    ''' Shared VAT code lookup held once by the parent collection, not per row. It needs
    ''' ParentCollection to be set.
    ''' </summary>
    Public ReadOnly Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Return ParentCollection.VATCodeLK
        End Get
    End Property

    ''' <summary>
    ''' A non-Nothing result from the base GetAvailableLK is copied into a new list. Otherwise the
    ''' parent's VAT codes are filtered by FilterLookup under the key "VATCode". Nothing is returned
    ''' when neither source exists, and each read builds a fresh list.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Dim coll = GetAvailableLK(Of LKVATCodeViewModel)()
            If coll Is Nothing Then
                If VATCodeLK Is Nothing Then
                    Return Nothing
                Else
                    Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
                End If
            Else
                Return coll.ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared subsidy lookup from the parent collection.
    ''' </summary>
    Public ReadOnly Property SubsidyLK As List(Of LKSubsidyViewModel)
        Get
            Return ParentCollection.SubsidyLK
        End Get
    End Property

    ''' <summary>
    ''' Same two-step source as AvailableVATCodeLK, filtering under the key "Subsidy".
    ''' </summary>
    Public ReadOnly Property AvailableSubsidyLK As List(Of LKSubsidyViewModel)
        Get
            Dim coll = GetAvailableLK(Of LKSubsidyViewModel)()
            If coll Is Nothing Then
                If SubsidyLK Is Nothing Then
                    Return Nothing
                Else
                    Return FilterLookup(Of LKSubsidyViewModel)("Subsidy", SubsidyLK)
                End If
            Else
                Return coll.ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared bursary lookup from the parent collection.
    ''' </summary>
    Public ReadOnly Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            Return ParentCollection.BursaryLK
        End Get
    End Property

    ''' <summary>
    ''' Same fallback order, filtering the bursary list under "Bursary".
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            Dim coll = GetAvailableLK(Of LKBursaryViewModel)()
            If coll Is Nothing Then
                If BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    Return FilterLookup(Of LKBursaryViewModel)("Bursary", BursaryLK)
                End If
            Else
                Return coll.ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared remission lookup from the parent collection.
    ''' </summary>
    Public ReadOnly Property RemissionLK As List(Of LKRemissionViewModel)
        Get
            Return ParentCollection.RemissionLK
        End Get
    End Property

    ''' <summary>
    ''' Same fallback order, filtering under "Remission".
    ''' </summary>
    Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
        Get
            Dim coll = GetAvailableLK(Of LKRemissionViewModel)()
            If coll Is Nothing Then
                If RemissionLK Is Nothing Then
                    Return Nothing
                Else
                    Return FilterLookup(Of LKRemissionViewModel)("Remission", RemissionLK)
                End If
            Else
                Return coll.ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared discount code lookup from the parent collection.
    ''' </summary>
    Public ReadOnly Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            Return ParentCollection.DiscountCodeLK
        End Get
    End Property

    ''' <summary>
    ''' Same fallback order, filtering under "DiscountCode".
    ''' </summary>
    Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            Dim coll = GetAvailableLK(Of LKDiscountCodeViewModel)()
            If coll Is Nothing Then
                If DiscountCodeLK Is Nothing Then
                    Return Nothing
                Else
                    Return FilterLookup(Of LKDiscountCodeViewModel)("DiscountCode", DiscountCodeLK)
                End If
            Else
                Return coll.ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared ledger code lookup from the parent collection.
    ''' </summary>
    Public ReadOnly Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            Return ParentCollection.LedgerCodeLK
        End Get
    End Property

    ''' <summary>
    ''' Same fallback order, filtering under "LedgerCode".
    ''' </summary>
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            Dim coll = GetAvailableLK(Of LKLedgerCodeViewModel)()
            If coll Is Nothing Then
                If LedgerCodeLK Is Nothing Then
                    Return Nothing
                Else
                    Return FilterLookup(Of LKLedgerCodeViewModel)("LedgerCode", LedgerCodeLK)
                End If
            Else
                Return coll.ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared user lookup from the parent collection.
    ''' </summary>
    Public ReadOnly Property UserLK As List(Of LKUserViewModel)
        Get
            Return ParentCollection.UserLK
        End Get
    End Property

    ''' <summary>
    ''' Same fallback order, filtering under "User".
    ''' </summary>
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            Dim coll = GetAvailableLK(Of LKUserViewModel)()
            If coll Is Nothing Then
                If UserLK Is Nothing Then
                    Return Nothing
                Else
                    Return FilterLookup(Of LKUserViewModel)("User", UserLK)
                End If
            Else
                Return coll.ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared service type lookup from the parent collection.
    ''' </summary>
    Public ReadOnly Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Return ParentCollection.ServiceTypeLK
        End Get
    End Property

    ''' <summary>
    ''' Same fallback order, filtering under "ServiceType".
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Dim coll = GetAvailableLK(Of LKServiceTypeViewModel)()
            If coll Is Nothing Then
                If ServiceTypeLK Is Nothing Then
                    Return Nothing
                Else
                    Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
                End If
            Else
                Return coll.ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared activity rate lookup from the parent collection.
    ''' </summary>
    Public ReadOnly Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            Return ParentCollection.ActivityRateLK
        End Get
    End Property

    ''' <summary>
    ''' Same fallback order, filtering under "ActivityRate".
    ''' </summary>
    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            Dim coll = GetAvailableLK(Of LKActivityRateViewModel)()
            If coll Is Nothing Then
                If ActivityRateLK Is Nothing Then
                    Return Nothing
                Else
                    Return FilterLookup(Of LKActivityRateViewModel)("ActivityRate", ActivityRateLK)
                End If
            Else
                Return coll.ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared academic year lookup from the parent collection.
    ''' </summary>
    Public ReadOnly Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Return ParentCollection.AcademicYearLK
        End Get
    End Property

    ''' <summary>
    ''' Same fallback order, filtering under "AcademicYear".
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Dim coll = GetAvailableLK(Of LKAcademicYearViewModel)()
            If coll Is Nothing Then
                If AcademicYearLK Is Nothing Then
                    Return Nothing
                Else
                    Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
                End If
            Else
                Return coll.ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared academic year term lookup from the parent collection.
    ''' </summary>
    Public ReadOnly Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            Return ParentCollection.AcademicYearTermLK
        End Get
    End Property

    ''' <summary>
    ''' Same fallback order, filtering under "AcademicYearTerm".
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            Dim coll = GetAvailableLK(Of LKAcademicYearTermViewModel)()
            If coll Is Nothing Then
                If AcademicYearTermLK Is Nothing Then
                    Return Nothing
                Else
                    Return FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", AcademicYearTermLK)
                End If
            Else
                Return coll.ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared credit reason lookup from the parent collection.
    ''' </summary>
    Public ReadOnly Property CreditReasonLK As List(Of LKCreditReasonViewModel)
        Get
            Return ParentCollection.CreditReasonLK
        End Get
    End Property

    ''' <summary>
    ''' Same fallback order, filtering under "CreditReason". When neither GetAvailableLK nor the
    ''' parent supplies a list, the result is Nothing, not an empty list.
    ''' </summary>
    Public ReadOnly Property AvailableCreditReasonLK As List(Of LKCreditReasonViewModel)
        Get
            Dim coll = GetAvailableLK(Of LKCreditReasonViewModel)()
            If coll Is Nothing Then
                If CreditReasonLK Is Nothing Then
                    Return Nothing
                Else
                    Return FilterLookup(Of LKCreditReasonViewModel)("CreditReason", CreditReasonLK)
                End If
            Else
                Return coll.ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Protected because the class is abstract; only the concrete ledger row types construct it.
    ''' </summary>
    Protected Sub New()

    End Sub

    ''' <summary>
    ''' Adds no setup of its own and only runs the base initialisation, leaving a place for
    ''' subclasses to extend.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        MyBase.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Each concrete row type loads its own underlying ledger item and reports the outcome as a
    ''' ServerReplyContext.
    ''' </summary>
    Public MustOverride Function EnsureLedgerItemLoadedAsync() As System.Threading.Tasks.Task(Of ServerReplyContext) Implements IContactLedgerViewModel.EnsureLedgerItemLoadedAsync

End Class
