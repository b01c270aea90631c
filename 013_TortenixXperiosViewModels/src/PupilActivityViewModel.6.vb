' Decides, for each pupil activity record, which termly finance panels appear and how they are
' captioned, and supplies fee figures and lookup lists to the view. The term panels combine the
' service type's InvoiceFrequency with the record's AcademicYear and StartDate and the term rows
' for that year. Fee figures are read by field name from LKPupilActivityViewModel, with fixed
' placeholders in design mode. Each lookup list comes from the ParentCollection's shared list when
' one is attached, and otherwise from this instance's own m_ field. Each Available list prefers
' GetAvailableLK and falls back to a FilterLookup of that lookup list.
Imports Tortenix.Xperios.Core

Partial Public MustInherit Class PupilActivityViewModel
    Implements IPupilActivityViewModel

#Region "Pro-Forma Terms"
    ''' <summary>
    ''' Works as a chain of early exits, each giving False: no AcademicYear, a frequency other than
    ''' "T", no term 3 row for the year in the parent's term list, or a StartDate after that row's
    ''' ToDate. Only when all of these pass does the last check decide. The date test is strict, so
    ''' a StartDate equal to term 3's ToDate still shows the panel, while one a day later hides it.
    ''' </summary>
    Public ReadOnly Property Term3ActivityFinanceViewModel_Visible As Boolean Implements IPupilActivityViewModel.Term3ActivityFinanceViewModel_Visible
        Get
            ' Only shown for termly invoicing, when the start date is not after the end of this term

            If AcademicYear Is Nothing Then Return False

            ' Any other frequency, including the "Y" that turns TermlyInstallments_Visible on,
            ' hides this panel whatever the dates are.
            If LKServiceTypeViewModel.InvoiceFrequency = "T" Then
                ' Reads ParentCollection directly rather than through AcademicYearTermLK, so
                ' ParentCollection must be set whenever the frequency is "T". FirstOrDefault gives
                ' Nothing when the year has no row with TermNo 3.
                Dim term_2th = ParentCollection.AcademicYearTermLK.Where(Function(x) x.AcademicYear = AcademicYear AndAlso x.TermNo = 3).FirstOrDefault

                If term_2th IsNot Nothing Then
                    ' A StartDate anywhere up to the end of term 3 passes here; only a record that
                    ' starts after the term is over loses the panel.
                    If StartDate > term_2th.ToDate Then Return False
                Else
                    Return False
                End If
            Else
                Return False
            End If

            ' Reached only when the term 3 row exists and had not ended before StartDate. It goes
            ' through the AcademicYearTermLK getter, so it reads the parent's list when one is
            ' attached, and asks whether any row of the same year is numbered 3 or higher.
            Return AcademicYearTermLK.Any(Function(x) x.AcademicYear = AcademicYear AndAlso
                                                      x.TermNo >= 3)
        End Get
    End Property

    ''' <summary>
    ''' Same chain as the term 3 panel, keyed on TermNo 4: termly frequency, a term 4 row for the
    ''' year, a StartDate not after that row's ToDate, and a row numbered 4 or higher in the year's
    ''' list.
    ''' </summary>
    Public ReadOnly Property Term4ActivityFinanceViewModel_Visible As Boolean Implements IPupilActivityViewModel.Term4ActivityFinanceViewModel_Visible
        Get
            ' Only shown for termly invoicing, when the start date is not after the end of this term

            If AcademicYear Is Nothing Then Return False

            If LKServiceTypeViewModel.InvoiceFrequency = "T" Then
                ' The match needs both the same AcademicYear and TermNo 4, so a term 4 row
                ' belonging to another year does not count.
                Dim term_3th = ParentCollection.AcademicYearTermLK.Where(Function(x) x.AcademicYear = AcademicYear AndAlso x.TermNo = 4).FirstOrDefault

                If term_3th IsNot Nothing Then
                    If term_3th IsNot Nothing Then
                        If StartDate > term_3th.ToDate Then Return False
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If

            ' The term 4 row already found satisfies TermNo >= 4 whenever both lookups read the
            ' same list, so in that case this check passes.
            Return AcademicYearTermLK.Any(Function(x) x.AcademicYear = AcademicYear AndAlso
                                                      x.TermNo >= 4)
        End Get
    End Property

    ''' <summary>
    ''' Term 5 variant of the same chain. A StartDate after term 5 ends hides it, even when term 6
    ''' is still to come.
    ''' </summary>
    Public ReadOnly Property Term5ActivityFinanceViewModel_Visible As Boolean Implements IPupilActivityViewModel.Term5ActivityFinanceViewModel_Visible
        Get
            ' Only shown for termly invoicing, when the start date is not after the end of this term

            If AcademicYear Is Nothing Then Return False

            If LKServiceTypeViewModel.InvoiceFrequency = "T" Then
                ' For a year defined with only four terms this finds nothing, so the term 5 panel
                ' stays hidden even under termly invoicing.
                Dim term_4th = ParentCollection.AcademicYearTermLK.Where(Function(x) x.AcademicYear = AcademicYear AndAlso x.TermNo = 5).FirstOrDefault

                If term_4th IsNot Nothing Then
                    If StartDate > term_4th.ToDate Then Return False
                Else
                    Return False
                End If
            Else
                Return False
            End If

            Return AcademicYearTermLK.Any(Function(x) x.AcademicYear = AcademicYear AndAlso
                                                      x.TermNo >= 5)
        End Get
    End Property

    ''' <summary>
    ''' Term 6 variant of the same chain. A year defined with five term rows has no TermNo 6 match,
    ''' so this panel is hidden for every record in that year.
    ''' </summary>
    Public ReadOnly Property Term6ActivityFinanceViewModel_Visible As Boolean Implements IPupilActivityViewModel.Term6ActivityFinanceViewModel_Visible
        Get
            ' Only shown for termly invoicing, when the start date is not after the end of this term

            If AcademicYear Is Nothing Then Return False

            If LKServiceTypeViewModel.InvoiceFrequency = "T" Then
                Dim term_5th = ParentCollection.AcademicYearTermLK.Where(Function(x) x.AcademicYear = AcademicYear AndAlso x.TermNo = 6).FirstOrDefault

                If term_5th IsNot Nothing Then
                    If StartDate > term_5th.ToDate Then Return False
                Else
                    Return False
                End If
            Else
                Return False
            End If

            ' With rows 1 to 6 present and StartDate on or before term 6's ToDate, row 6 itself
            ' meets TermNo >= 6, so the panel is shown.
            Return AcademicYearTermLK.Any(Function(x) x.AcademicYear = AcademicYear AndAlso
                                                      x.TermNo >= 6)
        End Get
    End Property

#End Region

#Region "Activity Finance Labels"
    ''' <summary>
    ''' Only the term 1 caption adapts to yearly invoicing. With frequency "Y" the prefix is
    ''' dropped, so the caption is just "Invoice" or "Pro-Forma". With "T" or any other value it
    ''' reads, for example, "Term 1 - Pro-Forma".
    ''' </summary>
    Public ReadOnly Property Term1ActivityFinanceViewModel_Label As String Implements IPupilActivityViewModel.Term1ActivityFinanceViewModel_Label
        Get
            Dim lbl As String = "Term 1 - "

            ' Under "Y" there is a single yearly charge, shown through the term 1 slot, so a term
            ' number in its caption would mislead.
            If LKServiceTypeViewModel.InvoiceFrequency = "Y" Then
                lbl = ""
            End If

            ' A Term1InvoiceLineID that is not Nothing marks the term as invoiced. Without one,
            ' the same figures are captioned as a pro-forma.
            If Term1InvoiceLineID IsNot Nothing Then
                Return lbl & "Invoice"
            Else
                Return lbl & "Pro-Forma"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Terms 2 to 6 always carry their "Term n - " prefix whatever the invoice frequency. Each
    ''' switches from Pro-Forma to Invoice once its own TermnInvoiceLineID is set.
    ''' </summary>
    Public ReadOnly Property Term2ActivityFinanceViewModel_Label As String Implements IPupilActivityViewModel.Term2ActivityFinanceViewModel_Label
        Get
            If Term2InvoiceLineID IsNot Nothing Then
                Return "Term 2 - Invoice"
            Else
                Return "Term 2 - Pro-Forma"
            End If
        End Get
    End Property

    Public ReadOnly Property Term3ActivityFinanceViewModel_Label As String Implements IPupilActivityViewModel.Term3ActivityFinanceViewModel_Label
        Get
            If Term3InvoiceLineID IsNot Nothing Then
                Return "Term 3 - Invoice"
            Else
                Return "Term 3 - Pro-Forma"
            End If
        End Get
    End Property

    Public ReadOnly Property Term4ActivityFinanceViewModel_Label As String Implements IPupilActivityViewModel.Term4ActivityFinanceViewModel_Label
        Get
            If Term4InvoiceLineID IsNot Nothing Then
                Return "Term 4 - Invoice"
            Else
                Return "Term 4 - Pro-Forma"
            End If
        End Get
    End Property

    Public ReadOnly Property Term5ActivityFinanceViewModel_Label As String Implements IPupilActivityViewModel.Term5ActivityFinanceViewModel_Label
        Get
            If Term5InvoiceLineID IsNot Nothing Then
                Return "Term 5 - Invoice"
            Else
                Return "Term 5 - Pro-Forma"
            End If
        End Get
    End Property

    Public ReadOnly Property Term6ActivityFinanceViewModel_Label As String Implements IPupilActivityViewModel.Term6ActivityFinanceViewModel_Label
        Get
            If Term6InvoiceLineID IsNot Nothing Then
                Return "Term 6 - Invoice"
            Else
                Return "Term 6 - Pro-Forma"
            End If
        End Get
    End Property

#End Region

#Region "Activity Finance Expanded"
    ''' <summary>
    ''' The six Expanded properties only expose their m_ backing fields and have no setter here. Any
    ''' change to one of those fields needs its own RaisePropertyChanged call before a bound view
    ''' will notice it.
    ''' </summary>
    Public ReadOnly Property Term1ActivityFinanceViewModel_Expanded As Boolean Implements IPupilActivityViewModel.Term1ActivityFinanceViewModel_Expanded
        Get
            Return m_Term1ActivityFinanceViewModel_Expanded
        End Get
    End Property

    Public ReadOnly Property Term2ActivityFinanceViewModel_Expanded As Boolean Implements IPupilActivityViewModel.Term2ActivityFinanceViewModel_Expanded
        Get
            Return m_Term2ActivityFinanceViewModel_Expanded
        End Get
    End Property

    Public ReadOnly Property Term3ActivityFinanceViewModel_Expanded As Boolean Implements IPupilActivityViewModel.Term3ActivityFinanceViewModel_Expanded
        Get
            Return m_Term3ActivityFinanceViewModel_Expanded
        End Get
    End Property

    Public ReadOnly Property Term4ActivityFinanceViewModel_Expanded As Boolean Implements IPupilActivityViewModel.Term4ActivityFinanceViewModel_Expanded
        Get
            Return m_Term4ActivityFinanceViewModel_Expanded
        End Get
    End Property

    Public ReadOnly Property Term5ActivityFinanceViewModel_Expanded As Boolean Implements IPupilActivityViewModel.Term5ActivityFinanceViewModel_Expanded
        Get
            Return m_Term5ActivityFinanceViewModel_Expanded
        End Get
    End Property

    Public ReadOnly Property Term6ActivityFinanceViewModel_Expanded As Boolean Implements IPupilActivityViewModel.Term6ActivityFinanceViewModel_Expanded
        Get
            Return m_Term6ActivityFinanceViewModel_Expanded
        End Get
    End Property
#End Region

#Region "Fee Values"
    ''' <summary>
    ''' Like FirstName, LastName and the teacher names, this returns a placeholder in parentheses in
    ''' design mode. At run time it reads the named field from LKPupilActivityViewModel, and ?.
    ''' yields Nothing when that object is absent. Overridable lets a subclass supply the value
    ''' another way.
    ''' </summary>
    Public Overridable ReadOnly Property DebtorContactName As String Implements IPupilActivityViewModel.DebtorContactName
        Get
            If Not Bootstrapper.IsDesignMode Then
                ' The key string must match the field name that GetValue looks up. Renaming the
                ' property does not rename the key.
                Return LKPupilActivityViewModel?.GetValue(Of String)("DebtorContactName")
            Else
                ' A fixed placeholder lets a designer surface show the binding without any record
                ' loaded.
                Return "(DebtorContactName)"
            End If
        End Get
    End Property

    Public Overridable ReadOnly Property FirstName As String Implements IPupilActivityViewModel.FirstName
        Get
            If Not Bootstrapper.IsDesignMode Then
                Return LKPupilActivityViewModel?.GetValue(Of String)("FirstName")
            Else
                Return "(FirstName)"
            End If
        End Get
    End Property
    Public Overridable ReadOnly Property LastName As String Implements IPupilActivityViewModel.LastName
        Get
            If Not Bootstrapper.IsDesignMode Then
                Return LKPupilActivityViewModel?.GetValue(Of String)("LastName")
            Else
                Return "(LastName)"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Built only from FirstName and LastName joined by CombineWithSpace, so in design mode it
    ''' shows the two placeholders combined.
    ''' </summary>
    Public ReadOnly Property PupilName As String Implements IPupilActivityViewModel.PupilName
        Get
            Return FirstName.CombineWithSpace(LastName)
        End Get
    End Property

    Public ReadOnly Property TeacherFirstName As String Implements IPupilActivityViewModel.TeacherFirstName
        Get
            If Not Bootstrapper.IsDesignMode Then
                Return LKPupilActivityViewModel?.GetValue(Of String)("TeacherFirstName")
            Else
                Return "(TeacherFirstName)"
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherLastName As String Implements IPupilActivityViewModel.TeacherLastName
        Get
            If Not Bootstrapper.IsDesignMode Then
                Return LKPupilActivityViewModel?.GetValue(Of String)("TeacherLastName")
            Else
                Return "(TeacherLastName)"
            End If
        End Get
    End Property

    ''' <summary>
    ''' A record without a TeacherID shows an empty string, not Nothing, even if teacher name fields
    ''' are present.
    ''' </summary>
    Public ReadOnly Property TeacherName As String Implements IPupilActivityViewModel.TeacherName
        Get
            ' This check comes before the name lookups, so the two GetValue reads are skipped when
            ' there is no teacher.
            If TeacherID Is Nothing Then Return ""
            Return TeacherFirstName.CombineWithSpace(TeacherLastName)
        End Get
    End Property

    ''' <summary>
    ''' Design mode and a missing LKPupilActivityViewModel both give 0D, so Balance and the
    ''' formatted strings can always be computed.
    ''' </summary>
    Public ReadOnly Property PaidValue As Decimal Implements IPupilActivityViewModel.PaidValue
        Get
            If Not Bootstrapper.IsDesignMode Then
                ' An explicit Nothing check is used here instead of ?., so the property returns a
                ' plain Decimal zero.
                If LKPupilActivityViewModel Is Nothing Then Return 0D
                Return LKPupilActivityViewModel.GetValue(Of Decimal)("PaidValue")
            Else
                Return 0D
            End If
        End Get
    End Property

    Public ReadOnly Property TransValue As Decimal Implements IPupilActivityViewModel.TransValue
        Get
            If Not Bootstrapper.IsDesignMode Then
                If LKPupilActivityViewModel Is Nothing Then Return 0D
                Return LKPupilActivityViewModel.GetValue(Of Decimal)("TransValue")
            Else
                Return 0D
            End If
        End Get
    End Property

    ''' <summary>
    ''' The "{0:c}" format uses the current culture's currency symbol and decimal places, so the
    ''' text depends on the locale. The 0D default shows as zero in that currency.
    ''' </summary>
    Public ReadOnly Property TransValue_Formatted As String
        Get
            Return String.Format("{0:c}", TransValue)
        End Get
    End Property

    ''' <summary>
    ''' Amount still owed: with TransValue 120 and PaidValue 45 the balance is 75. An overpayment
    ''' gives a negative value, and with no record both parts are 0D, so the balance is 0.
    ''' </summary>
    Public ReadOnly Property Balance As Decimal Implements IPupilActivityViewModel.Balance
        Get
            Return TransValue - PaidValue
        End Get
    End Property

    Public ReadOnly Property Balance_Formatted As String
        Get
            Return String.Format("{0:c}", Balance)
        End Get
    End Property

#End Region

#Region "Fee InstallmentPanel"

    ''' <summary>
    ''' True only for frequency "Y". That is the same condition that drops the term 1 prefix, and it
    ''' hides panels 3 to 6, which need "T", so the installments panel and those termly panels never
    ''' show together.
    ''' </summary>
    Public ReadOnly Property TermlyInstallments_Visible As Boolean
        Get
            Return LKServiceTypeViewModel.InvoiceFrequency = "Y"
        End Get
    End Property


#End Region

#Region "Fee Panel"
    ''' <summary>
    ''' Unlike the read-only Expanded properties this one is two-way, so the view can open and close
    ''' the fee panel through the binding.
    ''' </summary>
    Public Property FeeExpanded As Boolean
        Get
            Return m_FeeExpanded
        End Get
        Set(value As Boolean)
            ' ChangePropertyValue receives an empty name, so the notification is raised here by
            ' name, and only when the call returns True.
            If ChangePropertyValue(m_FeeExpanded, value, "") Then RaisePropertyChanged("FeeExpanded")
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Lookup - AcademicYear
    ''' </summary>
    ''' <returns>List</returns>
#Region "AcademicYear Lookup"

    ''' <summary>
    ''' When a ParentCollection is attached, every record shares that collection's list, so the
    ''' lookup exists once for the whole set. A standalone instance uses m_AcademicYearLK instead.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel) Implements IPupilActivityViewModel.AcademicYearLK
        Get
            ' ParentCollection is checked on every read, so attaching or detaching it switches the
            ' source at once without copying any list.
            If ParentCollection Is Nothing Then
                Return m_AcademicYearLK
            Else
                Return ParentCollection.AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            ' The setter always writes m_AcademicYearLK. While a ParentCollection is attached, the
            ' getter keeps returning the parent's list, and the assigned value is only seen once
            ' the instance stands alone. The notification uses the name without the LK suffix.
            If ChangePropertyValue(m_AcademicYearLK, value, "") Then
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Available List - AcademicYear
    ''' </summary>
    ''' <returns>Available List Collection of AcademicYear</returns>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel) Implements IPupilActivityViewModel.AvailableAcademicYearLK
        Get
            ' GetAvailableLK takes priority. Only when it returns Nothing does the full list go
            ' through FilterLookup under the key "AcademicYear", and a non-Nothing result is
            ' copied into a new List by ToList.
            Dim ResultIEnumerable = GetAvailableLK(Of LKAcademicYearViewModel)()

            If ResultIEnumerable Is Nothing Then
                ' With neither source available the property yields Nothing rather than an empty
                ' list, so bound controls must accept Nothing.
                If AcademicYearLK Is Nothing Then
                    Return Nothing
                End If

                Return FilterLookup("AcademicYear", AcademicYearLK)
            Else
                Return ResultIEnumerable.ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolves the same way as AcademicYearLK. This is the list the term panels' final TermNo
    ''' check reads through, and its setter raises "AcademicYearTerm".
    ''' </summary>
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel) Implements IPupilActivityViewModel.AcademicYearTermLK
        Get
            If ParentCollection Is Nothing Then
                Return m_AcademicYearTermLK
            Else
                Return ParentCollection.AcademicYearTermLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            If ChangePropertyValue(m_AcademicYearTermLK, value, "") Then
                RaisePropertyChanged("AcademicYearTerm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Available List - AcademicYearTerm
    ''' </summary>
    ''' <returns>Available List Collection of AcademicYearTerm</returns>
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel) Implements IPupilActivityViewModel.AvailableAcademicYearTermLK
        Get
            ' Same order as the other Available lists: GetAvailableLK first, then FilterLookup
            ' keyed "AcademicYearTerm", then Nothing when no list exists at all.
            Dim ResultIEnumerable = GetAvailableLK(Of LKAcademicYearTermViewModel)()

            If ResultIEnumerable Is Nothing Then
                If AcademicYearTermLK Is Nothing Then
                    Return Nothing
                End If

                Return FilterLookup("AcademicYearTerm", AcademicYearTermLK)
            Else
                Return ResultIEnumerable.ToList
            End If
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Lookup - ActivityRate
    ''' </summary>
    ''' <returns>List</returns>
#Region "ActivityRate Lookup"

    ''' <summary>
    ''' Uses the parent's list when attached and m_ActivityRateLK otherwise. The setter writes only
    ''' the local field and raises "ActivityRate".
    ''' </summary>
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel) Implements IPupilActivityViewModel.ActivityRateLK
        Get
            If ParentCollection Is Nothing Then
                Return m_ActivityRateLK
            Else
                Return ParentCollection.ActivityRateLK
            End If
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            If ChangePropertyValue(m_ActivityRateLK, value, "") Then
                RaisePropertyChanged("ActivityRate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Available List - ActivityRate
    ''' </summary>
    ''' <returns>Available List Collection of ActivityRate</returns>
    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel) Implements IPupilActivityViewModel.AvailableActivityRateLK
        Get
            ' The "ActivityRate" key passed to FilterLookup below must stay in step with the
            ' lookup name used by the filtering logic.
            Dim ResultIEnumerable = GetAvailableLK(Of LKActivityRateViewModel)()

            If ResultIEnumerable Is Nothing Then
                If ActivityRateLK Is Nothing Then
                    Return Nothing
                End If

                Return FilterLookup("ActivityRate", ActivityRateLK)
            Else
                Return ResultIEnumerable.ToList
            End If
        End Get
    End Property

#End Region

#Region "Bursary Lookup"

    ''' <summary>
    ''' Unlike the lookups above, this list and its Available form are not part of
    ''' IPupilActivityViewModel, but they resolve and notify the same way. The setter raises
    ''' "Bursary".
    ''' </summary>
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If ParentCollection Is Nothing Then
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
    ''' Available List - Bursary
    ''' </summary>
    ''' <returns>Available List Collection of Bursary</returns>
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            Dim ResultIEnumerable = GetAvailableLK(Of LKBursaryViewModel)()

            If ResultIEnumerable Is Nothing Then
                If BursaryLK Is Nothing Then
                    Return Nothing
                End If

                Return FilterLookup("Bursary", BursaryLK)
            Else
                Return ResultIEnumerable.ToList
            End If
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Lookup - DiscountCode
    ''' </summary>
    ''' <returns>List</returns>
#Region "DiscountCode Lookup"

    ''' <summary>
    ''' Same parent-or-local resolution. The setter raises "DiscountCode", and the Available form is
    ''' filtered under the same key.
    ''' </summary>
    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            If ParentCollection Is Nothing Then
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
    ''' Available List - DiscountCode
    ''' </summary>
    ''' <returns>Available List Collection of DiscountCode</returns>
    Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            Dim ResultIEnumerable = GetAvailableLK(Of LKDiscountCodeViewModel)()

            If ResultIEnumerable Is Nothing Then
                If DiscountCodeLK Is Nothing Then
                    Return Nothing
                End If

                Return FilterLookup("DiscountCode", DiscountCodeLK)
            Else
                Return ResultIEnumerable.ToList
            End If
        End Get
    End Property

#End Region

#Region "InterestSource Lookup"

    ''' <summary>
    ''' Same parent-or-local resolution, with "InterestSource" used both for the notification and as
    ''' the FilterLookup key.
    ''' </summary>
    Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_InterestSourceLK
            Else
                Return ParentCollection.InterestSourceLK
            End If
        End Get
        Set(value As List(Of LKInterestSourceViewModel))
            If ChangePropertyValue(m_InterestSourceLK, value, "") Then
                RaisePropertyChanged("InterestSource")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Available List - InterestSource
    ''' </summary>
    ''' <returns>Available List Collection of InterestSource</returns>
    Public ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            Dim ResultIEnumerable = GetAvailableLK(Of LKInterestSourceViewModel)()

            If ResultIEnumerable Is Nothing Then
                If InterestSourceLK Is Nothing Then
                    Return Nothing
                End If

                Return FilterLookup("InterestSource", InterestSourceLK)
            Else
                Return ResultIEnumerable.ToList
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Lookup - LeaveReason
    ''' </summary>
    ''' <returns>List</returns>
#Region "LeaveReason Lookup"

    ''' <summary>
    ''' Same parent-or-local resolution, with "LeaveReason" used both for the notification and as
    ''' the FilterLookup key.
    ''' </summary>
    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_LeaveReasonLK
            Else
                Return ParentCollection.LeaveReasonLK
            End If
        End Get
        Set(value As List(Of LKLeaveReasonViewModel))
            If ChangePropertyValue(m_LeaveReasonLK, value, "") Then
                RaisePropertyChanged("LeaveReason")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Available List - LeaveReason
    ''' </summary>
    ''' <returns>Available List Collection of LeaveReason</returns>
    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            Dim ResultIEnumerable = GetAvailableLK(Of LKLeaveReasonViewModel)()

            If ResultIEnumerable Is Nothing Then
                If LeaveReasonLK Is Nothing Then
                    Return Nothing
                End If

                Return FilterLookup("LeaveReason", LeaveReasonLK)
            Else
                Return ResultIEnumerable.ToList
            End If
        End Get
    End Property

#End Region

#Region "Activity Lookup"

    ''' <summary>
    ''' Same parent-or-local resolution. Its setter raises "Activity", so activity-dependent
    ''' bindings refresh when a standalone list is replaced.
    ''' </summary>
    Public Property ActivityLK As List(Of LKActivityViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_ActivityLK
            Else
                Return ParentCollection.ActivityLK
            End If
        End Get
        Set(value As List(Of LKActivityViewModel))
            If ChangePropertyValue(m_ActivityLK, value, "") Then
                RaisePropertyChanged("Activity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Available List - Activity
    ''' </summary>
    ''' <returns>Available List Collection of Activity</returns>
    Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
        Get
            Dim ResultIEnumerable = GetAvailableLK(Of LKActivityViewModel)()

            If ResultIEnumerable Is Nothing Then
                If ActivityLK Is Nothing Then
                    Return Nothing
                End If

                Return FilterLookup("Activity", ActivityLK)
            Else
                Return ResultIEnumerable.ToList
            End If
        End Get
    End Property

#End Region

#Region "Subsidy Lookup"

    ''' <summary>
    ''' SubsidyLK belongs to the interface while AvailableSubsidyLK does not. The list itself
    ''' resolves like the others.
    ''' </summary>
    Public Property SubsidyLK As List(Of LKSubsidyViewModel) Implements IPupilActivityViewModel.SubsidyLK
        Get
            If ParentCollection Is Nothing Then
                Return m_SubsidyLK
            Else
                Return ParentCollection.SubsidyLK
            End If
        End Get
        Set(value As List(Of LKSubsidyViewModel))
            If ChangePropertyValue(m_SubsidyLK, value, "") Then
                RaisePropertyChanged("Subsidy")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Available List - Subsidy
    ''' </summary>
    ''' <returns>Available List Collection of Subsidy</returns>
    Public ReadOnly Property AvailableSubsidyLK As List(Of LKSubsidyViewModel)
        Get
            Dim ResultIEnumerable = GetAvailableLK(Of LKSubsidyViewModel)()

            If ResultIEnumerable Is Nothing Then
                If SubsidyLK Is Nothing Then
                    Return Nothing
                End If

                ' Only the FilterLookup fallback is narrowed by school. An unset
                ' PupilCurrentSchool keeps every filtered subsidy, and a list from GetAvailableLK
                ' is returned without this school check.
                If PupilCurrentSchool Is Nothing Then
                    Return FilterLookup("Subsidy", SubsidyLK)
                Else
                    ' The school test runs after FilterLookup, so a subsidy must pass both. For
                    ' example, a filtered list holding subsidies for two schools comes back with
                    ' only those whose SchoolID equals PupilCurrentSchool.
                    Return FilterLookup("Subsidy", SubsidyLK).Where(Function(x) x.SchoolID = PupilCurrentSchool).ToList
                End If
            Else
                Return ResultIEnumerable.ToList
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Lookup - LedgerCode
    ''' </summary>
    ''' <returns>List</returns>
#Region "LedgerCode Lookup"

    ''' <summary>
    ''' Same parent-or-local resolution, with "LedgerCode" used both for the notification and as the
    ''' FilterLookup key.
    ''' </summary>
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If ParentCollection Is Nothing Then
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
    ''' Available List - LedgerCode
    ''' </summary>
    ''' <returns>Available List Collection of LedgerCode</returns>
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            Dim ResultIEnumerable = GetAvailableLK(Of LKLedgerCodeViewModel)()

            If ResultIEnumerable Is Nothing Then
                If LedgerCodeLK Is Nothing Then
                    Return Nothing
                End If

                Return FilterLookup("LedgerCode", LedgerCodeLK)
            Else
                Return ResultIEnumerable.ToList
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Lookup - TortenixForm
    ''' </summary>
    ''' <returns>List</returns>
#Region "TortenixForm Lookup"

    ''' <summary>
    ''' Same parent-or-local resolution, with "TortenixForm" used both for the notification and as
    ''' the FilterLookup key.
    ''' </summary>
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_TortenixFormLK
            Else
                Return ParentCollection.TortenixFormLK
            End If
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            If ChangePropertyValue(m_TortenixFormLK, value, "") Then
                RaisePropertyChanged("TortenixForm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Available List - TortenixForm
    ''' </summary>
    ''' <returns>Available List Collection of TortenixForm</returns>
    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Dim ResultIEnumerable = GetAvailableLK(Of LKTortenixFormViewModel)()

            If ResultIEnumerable Is Nothing Then
                If TortenixFormLK Is Nothing Then
                    Return Nothing
                End If

                Return FilterLookup("TortenixForm", TortenixFormLK)
            Else
                Return ResultIEnumerable.ToList
            End If
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Lookup - User
    ''' </summary>
    ''' <returns>List</returns>
#Region "User Lookup"

    ''' <summary>
    ''' Same parent-or-local resolution, with "User" used both for the notification and as the
    ''' FilterLookup key.
    ''' </summary>
    Public Property UserLK As List(Of LKUserViewModel)
        Get
            If ParentCollection Is Nothing Then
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
    ''' Available List - User
    ''' </summary>
    ''' <returns>Available List Collection of User</returns>
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            Dim ResultIEnumerable = GetAvailableLK(Of LKUserViewModel)()

            If ResultIEnumerable Is Nothing Then
                If UserLK Is Nothing Then
                    Return Nothing
                End If

                Return FilterLookup("User", UserLK)
            Else
                Return ResultIEnumerable.ToList
            End If
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Lookup - VATCode
    ''' </summary>
    ''' <returns>List</returns>
#Region "VATCode Lookup"

    ''' <summary>
    ''' Same parent-or-local resolution, with "VATCode" used both for the notification and as the
    ''' FilterLookup key.
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_VATCodeLK
            Else
                Return ParentCollection.VATCodeLK
            End If
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            If ChangePropertyValue(m_VATCodeLK, value, "") Then
                RaisePropertyChanged("VATCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Available List - VATCode
    ''' </summary>
    ''' <returns>Available List Collection of VATCode</returns>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Dim ResultIEnumerable = GetAvailableLK(Of LKVATCodeViewModel)()

            If ResultIEnumerable Is Nothing Then
                If VATCodeLK Is Nothing Then
                    Return Nothing
                End If

                Return FilterLookup("VATCode", VATCodeLK)
            Else
                Return ResultIEnumerable.ToList
            End If
        End Get
    End Property

#End Region

#Region "ServiceType Lookup"

    ''' <summary>
    ''' Only the list property is defined here, with no Available counterpart. Its setter raises
    ''' "ServiceType" when the local list is replaced.
    ''' </summary>
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If ParentCollection Is Nothing Then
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

#End Region

End Class
