Imports System.ComponentModel

Partial Public Class PupilActivityViewModel
    ''' <summary>
    ''' Each read builds a new TermInfo, so changes to the returned object never reach Terms.
    ''' Term2Info to Term6Info follow the same rule for their TermNo.
    ''' </summary>
    Public ReadOnly Property Term1Info As TermInfo
        Get
            ' Only terms of the current AcademicYear count. If several share the year and TermNo
            ' the first one wins, and none gives Nothing.
            Dim o = Terms.Where(Function(x) x.AcademicYear = Me.AcademicYear AndAlso x.TermNo = 1).FirstOrDefault
            If o Is Nothing Then
                Return Nothing
            Else
                Return New TermInfo(o.InstallmentNo, o.Fee, o.NoOfSessions, o.InstallmentAmount, o.InstallmentDate)
            End If
        End Get
    End Property
    Public ReadOnly Property Term2Info As TermInfo
        Get
            Dim o = Terms.Where(Function(x) x.AcademicYear = Me.AcademicYear AndAlso x.TermNo = 2).FirstOrDefault
            If o Is Nothing Then
                Return Nothing
            Else
                Return New TermInfo(o.InstallmentNo, o.Fee, o.NoOfSessions, o.InstallmentAmount, o.InstallmentDate)
            End If
        End Get
    End Property
    Public ReadOnly Property Term3Info As TermInfo
        Get
            Dim o = Terms.Where(Function(x) x.AcademicYear = Me.AcademicYear AndAlso x.TermNo = 3).FirstOrDefault
            If o Is Nothing Then
                Return Nothing
            Else
                Return New TermInfo(o.InstallmentNo, o.Fee, o.NoOfSessions, o.InstallmentAmount, o.InstallmentDate)
            End If
        End Get
    End Property
    Public ReadOnly Property Term4Info As TermInfo
        Get
            Dim o = Terms.Where(Function(x) x.AcademicYear = Me.AcademicYear AndAlso x.TermNo = 4).FirstOrDefault
            If o Is Nothing Then
                Return Nothing
            Else
                Return New TermInfo(o.InstallmentNo, o.Fee, o.NoOfSessions, o.InstallmentAmount, o.InstallmentDate)
            End If
        End Get
    End Property
    Public ReadOnly Property Term5Info As TermInfo
        Get
            Dim o = Terms.Where(Function(x) x.AcademicYear = Me.AcademicYear AndAlso x.TermNo = 5).FirstOrDefault
            If o Is Nothing Then
                Return Nothing
            Else
                Return New TermInfo(o.InstallmentNo, o.Fee, o.NoOfSessions, o.InstallmentAmount, o.InstallmentDate)
            End If
        End Get
    End Property
    Public ReadOnly Property Term6Info As TermInfo
        Get
            Dim o = Terms.Where(Function(x) x.AcademicYear = Me.AcademicYear AndAlso x.TermNo = 6).FirstOrDefault
            If o Is Nothing Then
                Return Nothing
            Else
                Return New TermInfo(o.InstallmentNo, o.Fee, o.NoOfSessions, o.InstallmentAmount, o.InstallmentDate)
            End If
        End Get
    End Property
    Public ReadOnly Property Deposit As IContactLedgerViewModel
        Get
            ' Returns the first ledger entry whose TransID equals DepositInvoiceTransID, or
            ' Nothing when none matches.
            Return Me.ContactLedger.Where(Function(x) x.TransID = Me.DepositInvoiceTransID).FirstOrDefault
        End Get
    End Property
    Public ReadOnly Property Invoices As IEnumerable(Of IContactLedgerViewModel)
        Get
            ' The query is deferred, so each enumeration reads the ledger and InvoiceTransID as
            ' they are then. No match gives an empty sequence, not Nothing.
            Return Me.ContactLedger.Where(Function(x) x.TransID = Me.InvoiceTransID)
        End Get
    End Property

End Class
