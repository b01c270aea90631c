Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
                    System.Threading.Tasks.Task.Run(Async Function() As Task
                                                        Dim LK_DLInvoiceLinesCollection = Await RuntimeData.GetLKDLInvoiceLines(False)
                                                        ' The shared runtime lookup list is checked first,
                                                        ' so a line already held there needs no database
                                                        ' call.
                                                        If LK_DLInvoiceLinesCollection.ContainsKey(SubsidyTransLineID) = True Then
                                                            m_SubsidyTransLineID_DLInvoiceLineLK = LK_DLInvoiceLinesCollection(SubsidyTransLineID)
                                                            Return
                                                        End If

                                                        ' This database read is the fallback. If it fails,
                                                        ' the cache stays as it was and the next read tries
                                                        ' again, because the IDs still differ.
                                                        Dim rtnDLInvoiceLine = Await DLInvoiceLineProxy.Dao.GetAsync(m_Connection, Me.SubsidyTransLineID)
                                                        If rtnDLInvoiceLine.Success Then
                                                            ' The wrapper is built and assigned only after a
                                                            ' successful read.
                                                            m_SubsidyTransLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel(Me, NameOf(SubsidyTransLineID_DLInvoiceLineLK))
                                                            m_SubsidyTransLineID_DLInvoiceLineLK.Data = rtnDLInvoiceLine.Data
                                                        End If
                                                    End Function)

End Class
