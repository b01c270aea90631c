' Supplies the bindable state of a pupil activity record: linked pupil, debtor and booker view
' models, ledger invoices tied to this activity, the academic term chosen for calculation, and a
' breakdown of fee amounts. Most amounts are read from and written into one CalculationOutput
' object. When that object is absent they read as zero and writes are ignored. Replacing it
' announces every currency-formatted companion string. Invoice lookups and the current invoice
' selection live on ParentCollection.ContactLedgerViewModelCollection, and a new selection is
' handed to the parent collection on a background task. Optional amounts are shown or hidden by
' UserCodeCheckVisibility, the form mode and the current value, while the term panels depend on
' the academic year and the service type's invoice frequency.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public MustInherit Class PupilActivityViewModel
    Implements IPupilActivityViewModel


    ''' <summary>
    ''' Like most settable properties here, the setter goes through ChangePropertyValue and raises
    ''' PropertyChanged only when it returns True, so assigning the current value again stays
    ''' silent.
    ''' </summary>
    Public Property PerformCalculationOnChange() As Boolean Implements IPupilActivityViewModel.PerformCalculationOnChange
        Get
            Return m_PerformCalculationOnChange
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_PerformCalculationOnChange, value) Then
                RaisePropertyChanged("PerformCalculationOnChange")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing the term ID also announces the lookup, description and visibility properties
    ''' further down, because they are computed from this ID and raise no notifications of their
    ''' own.
    ''' </summary>
    Public Property CalculationAcademicYearTerm As Guid? Implements IPupilActivityViewModel.CalculationAcademicYearTerm
        Get
            Return m_CalculationAcademicYearTerm
        End Get
        Set(value As Guid?)
            If ChangePropertyValue(m_CalculationAcademicYearTerm, value) Then
                RaisePropertyChanged("CalculationAcademicYearTerm")
                RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
                RaisePropertyChanged("AcademicYearTermDsc")
                RaisePropertyChanged("AcademicYearTerm_Visible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' PupilCurrentSchool reads the school list through this property, so replacing the pupil
    ''' changes its result, but this setter announces only PupilViewModel itself.
    ''' </summary>
    Public Property PupilViewModel As PupilViewModel
        Get
            Return m_PupilViewModel
        End Get
        Set(value As PupilViewModel)
            If ChangePropertyValue(m_PupilViewModel, value) Then
                RaisePropertyChanged("PupilViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the surrounding properties, the three evidence collection setters assign the field
    ''' directly and raise no PropertyChanged, so a binding already showing the old collection keeps
    ''' it.
    ''' </summary>
    Public Property EventEvidenceViewModelCollection As EventEvidenceViewModelCollection
        Get
            Return _EventEvidenceViewModelCollection
        End Get
        Set(value As EventEvidenceViewModelCollection)
            _EventEvidenceViewModelCollection = value
        End Set
    End Property

    Public Property GroupEvidenceViewModelCollection As GroupEvidenceViewModelCollection
        Get
            Return _GroupEvidenceViewModelCollection
        End Get
        Set(value As GroupEvidenceViewModelCollection)
            _GroupEvidenceViewModelCollection = value
        End Set
    End Property

    Public Property AuditionEvidenceViewModelCollection As AuditionEvidenceViewModelCollection
        Get
            Return _AuditionEvidenceViewModelCollection
        End Get
        Set(value As AuditionEvidenceViewModelCollection)
            _AuditionEvidenceViewModelCollection = value
        End Set
    End Property

    Public Property DebtorViewModel As DebtorViewModel Implements IPupilActivityViewModel.DebtorViewModel
        Get
            Return m_DebtorViewModel
        End Get

        Set(value As DebtorViewModel)
            If ChangePropertyValue(m_DebtorViewModel, value) Then
                RaisePropertyChanged("DebtorViewModel")
            End If
        End Set
    End Property

    Public Property BookerViewModel As BookerViewModel Implements IPupilActivityViewModel.BookerViewModel
        Get
            Return m_BookerViewModel
        End Get
        Set(value As BookerViewModel)
            If ChangePropertyValue(m_BookerViewModel, value) Then
                RaisePropertyChanged("BookerViewModel")
            End If
        End Set
    End Property

#Region "Lookups"
    ''' <summary>
    ''' CType returns Nothing when LKViewModel is Nothing and throws InvalidCastException when it
    ''' holds a lookup of any other type.
    ''' </summary>
    Public ReadOnly Property LKPupilActivityViewModel As LKPupilActivityViewModel
        Get
            Return CType(LKViewModel, LKPupilActivityViewModel)
        End Get
    End Property

#End Region

#Region "Related Invoice"
    ' This is only populated and used for LKServiceTypes with InvoiceFrequency 'O' but also other instances e.g. Prorata
    Public ReadOnly Property DepositDLInvoiceViewModel As DLInvoiceViewModel
        Get
            If Not DepositInvoiceTransID.HasValue Then
                Return Nothing
            End If

            ' Matches the ledger entry whose TransID equals DepositInvoiceTransID; with duplicate
            ' IDs the first in VmList order wins, and no match gives Nothing.
            Return ParentCollection.ContactLedgerViewModelCollection.VmList.Where(Function(x) x.TransID = DepositInvoiceTransID).FirstOrDefault
        End Get
    End Property

    Public ReadOnly Property DLInvoiceViewModel As DLInvoiceViewModel
        Get
            If Not InvoiceTransID.HasValue Then
                Return Nothing
            End If

            ' The null-conditional operator short-circuits the whole rest of the chain, so a
            ' missing ledger collection yields Nothing instead of reaching Where.
            Return ParentCollection.ContactLedgerViewModelCollection?.VmList.Where(Function(x) x.TransID = InvoiceTransID).FirstOrDefault
        End Get
    End Property

    Public Overridable ReadOnly Property PupilCurrentSchool As Guid?
        Get
            ' Without an attached pupil or school collection there is no current school, and the
            ' getter falls through to Nothing.
            If PupilViewModel IsNot Nothing AndAlso PupilViewModel.PupilSchoolViewModelCollection IsNot Nothing Then
                ' Only schools starting on or before StartDate are considered (every school while
                ' StartDate is not set), and the one with the latest start date is taken. If no
                ' school started by StartDate, Nothing is returned.
                Dim _PupilSchoolViewModel = PupilViewModel.PupilSchoolViewModelCollection.VmList.Where(Function(x) Not StartDate.HasValue OrElse x.StartDate <= StartDate.Value).OrderBy(Function(x) x.StartDate).LastOrDefault
                If _PupilSchoolViewModel IsNot Nothing Then
                    Return _PupilSchoolViewModel.SchoolID
                End If
            End If

            Return Nothing
        End Get


    End Property

    Public ReadOnly Property RelatedInvoices As IEnumerable(Of IContactLedgerViewModel) Implements IPupilActivityViewModel.RelatedInvoices
        Get
            ' When the ledger list is empty, a new empty list is returned in place of the query,
            ' so callers get an empty sequence rather than Nothing.
            If ParentCollection.ContactLedgerViewModelCollection.VmList.Count <> 0 Then
                ' Only debtor ledger invoices whose PupilActivityIDList holds this ActivityID are
                ' returned, oldest TransDate first. Each invoice entry is cast to
                ' DLInvoiceViewModel, so an entry of any other type throws InvalidCastException.
                ' The query is deferred and re-runs against the ledger list every time it is
                ' enumerated.
                Return ParentCollection.ContactLedgerViewModelCollection.VmList.Where(Function(x) x.TransType = XperiosEnums.TransTypeEnum.TransInvoice AndAlso CType(x, DLInvoiceViewModel).PupilActivityIDList.Any(Function(z) z = ActivityID)).OrderBy(Function(x) x.TransDate)
            End If
            Dim empty As New List(Of IContactLedgerViewModel)
            Return empty

        End Get
    End Property

    Public Property SelectedRelatedInvoice As DLInvoiceViewModel
        Get
            ' The selection is stored on the ledger collection owned by ParentCollection, not on
            ' this object, so anything reading that collection sees the same current invoice.
            Return ParentCollection.ContactLedgerViewModelCollection.CurrentListViewModel
        End Get
        Set(value As DLInvoiceViewModel)
            ' A different invoice is passed to ParentCollection.ChangeCurrentPupilActivity on a
            ' thread-pool task that is not awaited, so the setter returns before that call
            ' completes, and this branch raises no notification itself.
            If Not Equals(ParentCollection.ContactLedgerViewModelCollection.CurrentListViewModel, value) Then
                Task.Run(Function()
                             Return ParentCollection.ChangeCurrentPupilActivity(Me, value)
                         End Function)
            Else
                ' Re-selecting the invoice that is already current only re-raises the
                ' notification, so a bound control re-reads the value the collection holds.
                RaisePropertyChanged("SelectedRelatedInvoice")
            End If
        End Set
    End Property

    Public ReadOnly Property RelatedInvoices_Visible As Boolean
        Get
            ' RelatedInvoices is evaluated twice and Count enumerates the whole query each time.
            ' The list is shown only with two or more invoices, so one invoice gives False and two
            ' give True.
            If RelatedInvoices IsNot Nothing AndAlso RelatedInvoices.Count > 1 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#End Region

#Region "CalculationAcademicYearTerm"

    Public ReadOnly Property AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
        Get
            ' An unset term returns Nothing without reading AvailableAcademicYearTermLK. Otherwise
            ' the first lookup entry with that ID is used, or Nothing if none matches.
            If CalculationAcademicYearTerm Is Nothing Then
                Return Nothing
            End If

            Return AvailableAcademicYearTermLK.Where(Function(prq) prq.ID = CalculationAcademicYearTerm).FirstOrDefault

        End Get

    End Property

    Public ReadOnly Property AcademicYearTermDsc As String
        Get
            If AcademicYearTerm_AcademicYearTermLK IsNot Nothing Then
                Return AcademicYearTerm_AcademicYearTermLK.AcademicYearTermDsc
            End If

            ' An empty string, not Nothing, stands for no term, and that is what
            ' AcademicYearTerm_Visible tests for.
            Return ""
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            ' VB string comparison treats Nothing as equal to "", so a term whose description is
            ' Nothing is hidden too.
            Return (AcademicYearTermDsc <> "")
        End Get

    End Property

    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            ' The label and tooltip are fixed English text and do not go through XperiosLanguage
            ' like the fee labels.
            Return "Academic Term"
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToolTip As String
        Get
            Return "Academic Term"
        End Get
    End Property

#End Region

    Public Property NewStartDate As Date
        Get
            Return m_NewStartDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_NewStartDate, value) Then
                RaisePropertyChanged("NewStartDate")
            End If
        End Set
    End Property

    Public Property StartDateFrom As Date?
        Get
            ' A stored Date.MinValue is reported as Nothing, so bindings show an empty date rather
            ' than the minimum date; StartDateTo maps it the same way.
            If m_StartDateFrom = Date.MinValue Then
                Return Nothing
            End If
            Return m_StartDateFrom
        End Get
        Set(value As Date?)
            If ChangePropertyValue(m_StartDateFrom, value) Then
                RaisePropertyChanged("StartDateFrom")
            End If
        End Set
    End Property

    Public Property StartDateTo As Date?
        Get
            If m_StartDateTo = Date.MinValue Then
                Return Nothing
            End If
            Return m_StartDateTo
        End Get
        Set(value As Date?)
            If ChangePropertyValue(m_StartDateTo, value) Then
                RaisePropertyChanged("StartDateTo")
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DropItemDescription As String
        Get
            ' Overrides the base drop text with FirstName and LastName joined through
            ' CombineWithSpace.
            Return FirstName.CombineWithSpace(LastName)
        End Get
    End Property

    Public Property InstallmentPlanModel As InstallmentPlanModel Implements IPupilActivityViewModel.InstallmentPlanModel
        Get
            Return m_InstallmentPlanModel
        End Get
        Set(value As InstallmentPlanModel)
            If ChangePropertyValue(m_InstallmentPlanModel, value) Then
                RaisePropertyChanged("InstallmentPlanModel")
            End If
        End Set
    End Property

    Public Property CalculationOutput As CalculationOutput
        Get
            Return m_CalculationOutput
        End Get
        Set(value As CalculationOutput)
            ' Every *_Formatted string is computed from CalculationOutput, so all of them are
            ' announced here. The raw amounts, DiscountCodeAmt and the *_Visible flags are not
            ' announced by this setter.
            If ChangePropertyValue(m_CalculationOutput, value) Then
                RaisePropertyChanged("CalculationOutput")
                RaisePropertyChanged("Fee_Formatted")
                RaisePropertyChanged("DeliveryAmt_Formatted")
                RaisePropertyChanged("DepositAmt_Formatted")
                RaisePropertyChanged("SubsidyAmt_Formatted")
                RaisePropertyChanged("RemissionAmt_Formatted")
                RaisePropertyChanged("SiblingDiscount_Formatted")
                RaisePropertyChanged("MultiDiscount_Formatted")
                RaisePropertyChanged("Bursary1AmtApplied_Formatted")
                RaisePropertyChanged("Bursary2AmtApplied_Formatted")
                RaisePropertyChanged("DiscountApplied_Formatted")
                RaisePropertyChanged("GoodsValue_Formatted")
                RaisePropertyChanged("VATValue_Formatted")
                RaisePropertyChanged("NettValue_Formatted")

            End If
        End Set
    End Property

    Public ReadOnly Property DeliveryAmt_Formatted As String
        Get
            ' {0:c} formats with the current culture's currency settings; for example, 12.5 under
            ' en-GB gives £12.50.
            Return String.Format("{0:c}", DeliveryAmt)
        End Get
    End Property

    Public ReadOnly Property DeliveryAmt As Decimal
        Get
            ' The delivery amount has no setter here: it mirrors DeliveryAmtApplied and falls back
            ' to 0 when there is no calculation.
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.DeliveryAmtApplied
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property DeliveryAmt_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DeliveryAmt", "Delivery Amt")
        End Get
    End Property

    ''' <summary>
    ''' DeliveryAmt_Visible and Fee_Visible return True unless a derived class overrides them,
    ''' unlike the deposit and discount flags, which consult UserCodeCheckVisibility.
    ''' </summary>
    Public Overridable ReadOnly Property DeliveryAmt_Visible() As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property DeliveryAmt_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DeliveryAmt_ToolTip", "Enter Delivery Amt")
        End Get
    End Property

    Public ReadOnly Property DepositAmt_Formatted As String
        Get
            Return String.Format("{0:c}", DepositAmt)
        End Get
    End Property

    Public Overridable Property DepositAmt As Decimal
        Get
            ' The amount setters in this block write straight into the current CalculationOutput
            ' and raise no PropertyChanged. With no CalculationOutput the value is dropped, so
            ' setting DepositAmt to 25 and reading it back yields 0.
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.DepositAmtApplied
            End If
            Return 0
        End Get
        Set(value As Decimal)
            If CalculationOutput IsNot Nothing Then
                CalculationOutput.DepositAmtApplied = value
            End If
        End Set
    End Property

    Public Overridable ReadOnly Property DepositAmt_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DepositAmt", "Deposit Amt")
        End Get
    End Property

    Public Overridable ReadOnly Property DepositAmt_Visible() As Boolean
        Get

            ' UserCodeCheckVisibility decides first, and Hide and Show are final. With no rule,
            ' Add mode hides the deposit while it is 0 and shows it once it is non-zero, so 0
            ' hides and 25 shows. Any other mode shows it, and any other enum value hides it.
            Select Case UserCodeCheckVisibility("DepositAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Add Then
                        If DepositAmt = 0 Then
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

    Public Overridable ReadOnly Property DepositAmt_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DepositAmt_ToolTip", "Enter Deposit Amt")
        End Get
    End Property

    Public ReadOnly Property Fee_Formatted As String
        Get
            Return String.Format("{0:c}", Fee)
        End Get
    End Property

    Public Overridable Property Fee As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.FeeApplied
            End If
            Return 0
        End Get
        Set(value As Decimal)
            If CalculationOutput IsNot Nothing Then
                CalculationOutput.FeeApplied = value
            End If
        End Set
    End Property

    Public Overridable ReadOnly Property Fee_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Fee", "Fee")
        End Get

    End Property

    Public Overridable ReadOnly Property Fee_Visible As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overridable ReadOnly Property Fee_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Fee_ToolTip", "Enter Fee")
        End Get
    End Property

    Public ReadOnly Property SubsidyAmt_Formatted As String
        Get
            Return String.Format("{0:c}", SubsidyAmt)
        End Get
    End Property

    Public Overridable Property SubsidyAmt As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.SubsidyAmtApplied
            End If
            Return 0
        End Get
        Set(value As Decimal)
            If CalculationOutput IsNot Nothing Then
                CalculationOutput.SubsidyAmtApplied = value
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Return String.Format("{0:c}", RemissionAmt)
        End Get
    End Property

    Public Overridable Property RemissionAmt As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.RemissionAmtApplied
            End If
            Return 0
        End Get
        Set(value As Decimal)
            If CalculationOutput IsNot Nothing Then
                CalculationOutput.RemissionAmtApplied = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscountCodeAmt has no _Formatted companion and is not among the names that the
    ''' CalculationOutput setter announces.
    ''' </summary>
    Public Overridable Property DiscountCodeAmt As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.DiscountCodeAmtApplied
            End If
            Return 0
        End Get
        Set(value As Decimal)
            If CalculationOutput IsNot Nothing Then
                CalculationOutput.DiscountCodeAmtApplied = value
            End If
        End Set
    End Property

    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get
            Return String.Format("{0:c}", SiblingDiscount)
        End Get
    End Property

    Public Overridable Property SiblingDiscount As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.SiblingDiscountAmtApplied
            End If
            Return 0
        End Get
        Set(value As Decimal)
            If CalculationOutput IsNot Nothing Then
                CalculationOutput.SiblingDiscountAmtApplied = value
            End If
        End Set
    End Property

    Public Overridable ReadOnly Property SiblingDiscount_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
        End Get
    End Property

    Public Overridable ReadOnly Property SiblingDiscount_Visible() As Boolean
        Get
            ' Same rule as DepositAmt_Visible, keyed on "SiblingDiscount": in Add mode with no
            ' user rule, a zero sibling discount is hidden and any non-zero one is shown.
            Select Case UserCodeCheckVisibility("SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Add Then
                        If SiblingDiscount = 0 Then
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

    Public Overridable ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_Formatted As String
        Get
            Return String.Format("{0:c}", MultiDiscount)
        End Get
    End Property

    Public Overridable Property MultiDiscount As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.MultiActivityDiscountAmtApplied
            End If
            Return 0
        End Get
        Set(value As Decimal)
            If CalculationOutput IsNot Nothing Then
                CalculationOutput.MultiActivityDiscountAmtApplied = value
            End If
        End Set
    End Property

    Public Overridable ReadOnly Property MultiDiscount_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
        End Get
    End Property

    Public Overridable ReadOnly Property MultiDiscount_Visible() As Boolean
        Get
            ' Same rule again, keyed on "MultiDiscount" and checked against
            ' MultiActivityDiscountAmtApplied through MultiDiscount.
            Select Case UserCodeCheckVisibility("MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Add Then
                        If MultiDiscount = 0 Then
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

    Public Overridable ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("MultiDiscount_ToolTip", "Enter Multi Discount")
        End Get
    End Property

    Public ReadOnly Property Bursary1AmtApplied_Formatted As String
        Get
            Return String.Format("{0:c}", Bursary1AmtApplied)
        End Get
    End Property

    ''' <summary>
    ''' The bursary, discount and nett amounts have no setters, so they change only when the values
    ''' inside CalculationOutput change.
    ''' </summary>
    Public ReadOnly Property Bursary1AmtApplied As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.Bursary1AmtApplied
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property Bursary2AmtApplied_Formatted As String
        Get
            Return String.Format("{0:c}", Bursary2AmtApplied)
        End Get
    End Property

    Public ReadOnly Property Bursary2AmtApplied As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.Bursary2AmtApplied
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property DiscountApplied_Formatted As String
        Get
            Return String.Format("{0:c}", DiscountApplied)
        End Get
    End Property

    Public ReadOnly Property DiscountApplied As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.DiscountAmtApplied
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Return String.Format("{0:c}", GoodsValue)
        End Get
    End Property

    Public Overridable Property GoodsValue As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.GoodsAmtApplied
            End If
            Return 0
        End Get
        Set(value As Decimal)
            If CalculationOutput IsNot Nothing Then
                CalculationOutput.GoodsAmtApplied = value
            End If
        End Set
    End Property

    Public Overridable ReadOnly Property GoodsValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("GoodValue", "Goods Value")
        End Get
    End Property

    Public Overridable ReadOnly Property GoodsValue_Visible() As Boolean
        Get
            ' Goods value is shown only when the current configuration uses VAT.
            Return XperiosViewModel.CurrentConfiguration.UseVAT
        End Get
    End Property

    Public ReadOnly Property VATValue_Formatted As String
        Get
            Return String.Format("{0:c}", VATValue)
        End Get
    End Property

    ''' <summary>
    ''' Setting VATValue writes VATAmtApplied only. NettValue is read from NettFeeApplied and is not
    ''' recomputed here when goods or VAT values are set.
    ''' </summary>
    Public Overridable Property VATValue As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.VATAmtApplied
            End If
            Return 0
        End Get
        Set(value As Decimal)
            If CalculationOutput IsNot Nothing Then
                CalculationOutput.VATAmtApplied = value
            End If
        End Set
    End Property

    Public ReadOnly Property NettValue_Formatted As String
        Get
            Return String.Format("{0:c}", NettValue)
        End Get
    End Property

    Public ReadOnly Property NettValue As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.NettFeeApplied
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property NettValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("NettValue", "Nett Value")
        End Get
    End Property


    ''' <summary>
    ''' The six term finance slots follow the same ChangePropertyValue pattern. Whether a slot is
    ''' shown is decided separately by its _Visible property, as for terms 1 and 2 below.
    ''' </summary>
    Public Property Term1ActivityFinanceViewModel As ActivityFinanceViewModel Implements IPupilActivityViewModel.Term1ActivityFinanceViewModel
        Get
            Return m_Term1ActivityFinanceViewModel
        End Get
        Set(value As ActivityFinanceViewModel)
            If ChangePropertyValue(m_Term1ActivityFinanceViewModel, value) Then
                RaisePropertyChanged("Term1ActivityFinanceViewModel")
            End If

        End Set

    End Property

    Public Property Term2ActivityFinanceViewModel As ActivityFinanceViewModel Implements IPupilActivityViewModel.Term2ActivityFinanceViewModel
        Get
            Return m_Term2ActivityFinanceViewModel
        End Get
        Set(value As ActivityFinanceViewModel)
            If ChangePropertyValue(m_Term2ActivityFinanceViewModel, value) Then
                RaisePropertyChanged("Term2ActivityFinanceViewModel")
            End If

        End Set

    End Property

    Public Property Term3ActivityFinanceViewModel As ActivityFinanceViewModel Implements IPupilActivityViewModel.Term3ActivityFinanceViewModel
        Get
            Return m_Term3ActivityFinanceViewModel
        End Get
        Set(value As ActivityFinanceViewModel)
            If ChangePropertyValue(m_Term3ActivityFinanceViewModel, value) Then
                RaisePropertyChanged("Term3ActivityFinanceViewModel")
            End If

        End Set

    End Property

    Public Property Term4ActivityFinanceViewModel As ActivityFinanceViewModel Implements IPupilActivityViewModel.Term4ActivityFinanceViewModel
        Get
            Return m_Term4ActivityFinanceViewModel
        End Get
        Set(value As ActivityFinanceViewModel)
            If ChangePropertyValue(m_Term4ActivityFinanceViewModel, value) Then
                RaisePropertyChanged("Term4ActivityFinanceViewModel")
            End If

        End Set

    End Property

    Public Property Term5ActivityFinanceViewModel As ActivityFinanceViewModel Implements IPupilActivityViewModel.Term5ActivityFinanceViewModel
        Get
            Return m_Term5ActivityFinanceViewModel
        End Get
        Set(value As ActivityFinanceViewModel)
            If ChangePropertyValue(m_Term5ActivityFinanceViewModel, value) Then
                RaisePropertyChanged("Term5ActivityFinanceViewModel")
            End If

        End Set

    End Property

    Public Property Term6ActivityFinanceViewModel As ActivityFinanceViewModel Implements IPupilActivityViewModel.Term6ActivityFinanceViewModel
        Get
            Return m_Term6ActivityFinanceViewModel
        End Get
        Set(value As ActivityFinanceViewModel)
            If ChangePropertyValue(m_Term6ActivityFinanceViewModel, value) Then
                RaisePropertyChanged("Term6ActivityFinanceViewModel")
            End If

        End Set

    End Property

    Public ReadOnly Property Term1ActivityFinanceViewModel_Visible As Boolean
        Get
            ' Without an academic year, the term panel is hidden outright.
            If AcademicYear Is Nothing Then
                Return False
            End If
            ' Term 1 depends on the term table only when InvoiceFrequency is "T". It is then
            ' hidden if ParentCollection.AcademicYearTermLK has no term 1 for this year, or if
            ' StartDate falls after that term's ToDate; for example, a start one day after term
            ' 1's ToDate hides it. Any other frequency shows term 1 whenever an academic year is
            ' set.
            If LKServiceTypeViewModel.InvoiceFrequency = "T" Then
                Dim _TermEndDate = ParentCollection.AcademicYearTermLK.Where(Function(x) x.AcademicYear = AcademicYear AndAlso x.TermNo = 1).FirstOrDefault
                If _TermEndDate Is Nothing OrElse StartDate > _TermEndDate.ToDate Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    Public ReadOnly Property Term2ActivityFinanceViewModel_Visible As Boolean
        Get
            If AcademicYear Is Nothing Then
                Return False
            End If

            ' Term 2 is stricter than term 1: any frequency other than "T" hides it. With "T" it
            ' needs a term 2 row in ParentCollection.AcademicYearTermLK whose ToDate is not before
            ' StartDate, and the row found is used only for that ToDate.
            If LKServiceTypeViewModel.InvoiceFrequency = "T" Then
                Dim _TermEndDate = ParentCollection.AcademicYearTermLK.Where(Function(x) x.AcademicYear = AcademicYear AndAlso x.TermNo = 2).FirstOrDefault
                If _TermEndDate Is Nothing OrElse StartDate > _TermEndDate.ToDate Then
                    Return False
                End If
            Else
                Return False
            End If

            ' The final check uses this object's AcademicYearTermLK rather than
            ' ParentCollection's. It passes only if that list holds a term numbered 2 or higher
            ' for the same year, so a year with a single term there hides term 2.
            Return AcademicYearTermLK.Where(Function(x) x.AcademicYear = AcademicYear AndAlso (x.TermNo >= 2)).Any
        End Get
    End Property


End Class
