''' <summary>
''' The schedule as a receipt posted to it reads it (ContactLedgerViewModelCollection's receipt posts):
''' its ID and the line a payment goes to.
''' </summary>
Partial Public Class PaymentScheduleViewModel

    Public ReadOnly Property PaymentScheduleID As Guid
        Get
            Return PaymentSchedule
        End Get
    End Property

    ''' <summary>
    ''' The line a payment posted to the schedule goes to: its current line, else its first line by
    ''' due date not yet processed (status other than S), else its last line.
    ''' </summary>
    Public ReadOnly Property DefaultScheduleLineViewModel As PaymentScheduleLineViewModel
        Get
            Dim Lines = PaymentScheduleLineViewModelCollection
            If Lines Is Nothing Then Return Nothing
            If Lines.CurrentListViewModel IsNot Nothing Then Return Lines.CurrentListViewModel
            Return If(Lines.VmList.Where(Function(x) x.Status <> "S").OrderBy(Function(x) x.DueDate).FirstOrDefault,
                      Lines.VmList.OrderBy(Function(x) x.DueDate).LastOrDefault)
        End Get
    End Property

End Class

Partial Public Class PaymentScheduleLineViewModel

    Public ReadOnly Property PaymentScheduleLineID As Guid
        Get
            Return PaymentScheduleLine
        End Get
    End Property

End Class

Partial Public Class PaymentScheduleViewModelCollection

    ''' <summary>
    ''' Hands the schedules' changes to the server: they are flagged for the ledger's next save
    ''' (ContactLedgerViewModelCollection.UpdateListAsync saves its schedules).
    ''' </summary>
    Public Sub UpdateServer()
        Modified = True
    End Sub

End Class
