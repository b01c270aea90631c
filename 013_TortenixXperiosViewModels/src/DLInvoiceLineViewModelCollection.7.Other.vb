Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataCore
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ModelCore
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModelCollection
            If DLInvoiceLine.IsDeleteRequired Then

                ServerReply = Await DLInvoiceLineProxy.DLInvoiceLineDeleteAsync(DLInvoiceLine)

            Else

                ' In Visual Basic a Date compared with Nothing is compared with its default
                ' value, so a line without a creation date is inserted and any other line is
                ' updated.
                If DLInvoiceLine.CreationDate = Nothing Then

                    ServerReply = Await DLInvoiceLineProxy.DLInvoiceLineInsertAsync(DLInvoiceLine)

                Else

                    ServerReply = Await DLInvoiceLineProxy.DLInvoiceLineUpdateAsync(DLInvoiceLine)

                End If

            End If

End Class
