Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class GroupMemberViewModel

    ''' <summary>
    ''' Loads the Term4 invoice line lookup into the cache, but only when Term4InvoiceLineID is set
    ''' and the cache is empty or holds a different line. When the ID is Nothing nothing happens,
    ''' and a cache that already matches is kept without a fetch. On a failed fetch the cache is
    ''' left as it was, so the next read of the lookup property tries again.
    ''' </summary>
    Public Async Function EnsureTerm4InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        Dim pm_oOldModified As Boolean
        If Term4InvoiceLineID IsNot Nothing Then
            ' A cached line is reused only while its ID still equals Term4InvoiceLineID. Any
            ' change of ID forces a new fetch.
            If m_Term4InvoiceLineID_DLInvoiceLineLK Is Nothing OrElse m_Term4InvoiceLineID_DLInvoiceLineLK.ID <> Term4InvoiceLineID.Value Then
                ' The Modified flag is saved before the fetch. For a detached member it is
                ' restored at the end, so loading a lookup never leaves that flag changed. For an
                ' attached member the flag is not restored.
                pm_oOldModified = Modified
                Dim lp_oLK As LKDLInvoiceLineViewModel = Await DLInvoiceLineLKDataProxy.GetLKDLInvoiceLineAsync(Term4InvoiceLineID)
                If lp_oLK Is Nothing Then
                    ' The error goes to the data error handler first. It is thrown only when the
                    ' handler returns False, so a handled failure ends quietly with nothing
                    ' cached.
                    If Not Bootstrapper.DPWrapper.HandleDataError(New TortenixException("Your Request for Term4InvoiceLineID_DLInvoiceLineLK failed (the record was not found) - your session may have expired.", TortenixExceptionTypeEnum.ContextException)) Then
                        Throw New TortenixException("Your Request for Term4InvoiceLineID_DLInvoiceLineLK failed (the record was not found) - your session may have expired.", TortenixExceptionTypeEnum.ContextException)
                    End If
                ElseIf EntityHasMatchingLookup(lp_oLK) Then
                    m_Term4InvoiceLineID_DLInvoiceLineLK = lp_oLK
                Else
                    If Not Bootstrapper.DPWrapper.HandleDataError(New TortenixException("Your Request for Term4InvoiceLineID_DLInvoiceLineLK failed (the record retrieved by the request was not the same as the one requested) - your session may have expired.", TortenixExceptionTypeEnum.ContextException)) Then
                        Throw New TortenixException("Your Request for Term4InvoiceLineID_DLInvoiceLineLK failed (the record retrieved by the request was not the same as the one requested) - your session may have expired.", TortenixExceptionTypeEnum.ContextException)
                    End If
                End If
                If Not Attached Then Modified = pm_oOldModified
            End If
        End If
    End Function

End Class
