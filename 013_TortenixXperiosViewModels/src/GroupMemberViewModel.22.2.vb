Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel












































    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            ' A missing debtor reads as not archived.
            Return If(Debtor_DebtorLK?.Archive, False)
        End Get
    End Property




#Region "Tortenix Xperios My Invoicing"

    ''' <summary>
    ''' Group Member First Term Invoice Line ID ViewModel Async Loader for Term1InvoiceLineID_DLInvoiceLineLK Lookup Field Backer
    ''' </summary>
    Public Async Function EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync() As System.Threading.Tasks.Task
        ' Reading the property here can itself queue a background load; this then awaits a
        ' separate load so the caller resumes only after it finishes. With no ID set there is
        ' nothing to load. A cached record with a different ID is not Nothing, so it is not
        ' reloaded here.
        If (Term1InvoiceLineID_DLInvoiceLineLK Is Nothing) AndAlso Term1InvoiceLineID.HasValue Then
            Await LookupTerm1InvoiceLine(Term1InvoiceLineID.Value)
        End If
    End Function 'EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync

    ''' <summary>
    ''' First invoice line for this group member Primary Lookup Field (resolves to DLInvoiceLine Record): [Group Member First Term Invoice Line ID] (Navigates to the default FromType Page (if it has one))
    ''' </summary>
    ''' <remarks>Backed by ViewModel: LKDLInvoiceLineViewModel</remarks>
    Public Property Term1InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            ' Reading this getter has side effects: it may start a load or clear the cached
            ' record.
            If (Term1InvoiceLineID IsNot Nothing) Then
                ' A load starts only when nothing is cached or the cached record's ID differs from
                ' Term1InvoiceLineID. Until it finishes, this getter returns the old record or
                ' Nothing, so a stale line can show briefly after the ID changes.
                If (m_Term1InvoiceLineID_DLInvoiceLineLK Is Nothing) OrElse (m_Term1InvoiceLineID_DLInvoiceLineLK.ID <> Term1InvoiceLineID) Then
                    'Async loader, when data is returned, will update the local member...
                    System.Threading.Tasks.Task.Run(
                        Async Function()
                            ' Task.Run runs this on the thread pool, so the result arrives off the
                            ' thread that read the property.
                            Await LookupTerm1InvoiceLine(Term1InvoiceLineID.Value)
                        End Function)
                End If
            Else
                ' With no ID there is nothing to resolve, so the cached record is dropped and
                ' Nothing is returned.
                m_Term1InvoiceLineID_DLInvoiceLineLK = Nothing
            End If
            Return m_Term1InvoiceLineID_DLInvoiceLineLK
        End Get
        Set
            ' The backing field is stored before the check, so the record is kept even when its ID
            ' already matches.
            m_Term1InvoiceLineID_DLInvoiceLineLK = Value
            ' In VB, comparing against a Nothing nullable gives Nothing, which If treats as false.
            ' The Is Nothing test is what lets a record be assigned when no ID is set yet.
            ' Assigning Nothing, or the same ID again, changes no ID and marks nothing modified.
            If (m_Term1InvoiceLineID_DLInvoiceLineLK IsNot Nothing) AndAlso (Term1InvoiceLineID <> m_Term1InvoiceLineID_DLInvoiceLineLK.ID OrElse Term1InvoiceLineID Is Nothing) Then
                Term1InvoiceLineID = m_Term1InvoiceLineID_DLInvoiceLineLK.ID
                ' An attached member reports its change through the parent collection instead of
                ' its own flag, so ParentCollection must be set whenever Attached is True.
                If (Attached = True) Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DisplayName As String
        Get
            ' Placeholder text for the designer, which has no invoice line to resolve.
            If (Bootstrapper.IsDesignMode) Then
                Return "(DisplayName)"
            End If
            ' This reads through the lookup getter, so it can queue a background load and gives
            ' Nothing until the record arrives.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.DisplayName
        End Get
    End Property




#End Region 'Tortenix Xperios My Invoicing

End Class 'GroupMemberViewModel
