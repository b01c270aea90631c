' Adds save validation and two enumerations to the debtor view model. Saving first checks the
' direct debit details, then falls back to the base class check.
Imports Tortenix.Xperios.Models

Partial Public Class DebtorViewModel
  Implements IContactTypeViewModel
  Implements IPupilActivityParentViewModel
  Implements IActivityClientViewModel

  Public Enum TabIndexEnum As Integer
    TabDetail = 0
    TabActivity = 1
    TabInvoices = 2
    TabLedger = 3
    TabPaymentSchedule = 4
    TabDeposits = 5
  End Enum



  Public Overrides Async Function OKToSaveAsync() As Task(Of Core.ServerReplyContext)
    ' Account details are required only once a direct debit start date is set; with no start date
    ' this check is skipped.
    If Me.DDStartDate IsNot Nothing Then
      If String.IsNullOrWhiteSpace(Me.DDAccountNo) OrElse String.IsNullOrWhiteSpace(Me.DDAccountName) OrElse String.IsNullOrWhiteSpace(Me.DDAccountNo) Then
        Dim outError As New Core.ServerReplyContext
        outError.SetError("Validation", "Please complete the DD information", "")
        ' Returning early means the base validation does not run when direct debit details are
        ' incomplete.
        Return outError
      End If
    End If

    Return Await MyBase.OKToSaveAsync()

  End Function


  ''' <summary>
  ''' Values are implicit, so ExamBoard is 0 and Bursary is 10. Inserting a member shifts every
  ''' later value.
  ''' </summary>
  Public Enum VMDebtorListLookupEnum As Integer
    ExamBoard
    LeaveReason
    DiscountCode
    LearningDuration
    Genre
    Subject
    LedgerCode
    VATCode
    ServiceType
    EthnicGroup
    Bursary
  End Enum


End Class
