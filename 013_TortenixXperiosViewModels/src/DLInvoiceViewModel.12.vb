' Declares DLInvoiceViewModel as a subclass of ContactLedgerViewModel and adds no members here, so
' what it does in this file comes from that base class.
Imports System.Collections.Concurrent
Imports System.Data.Common
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.Dto
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.Data
Imports Tortenix.Xperios.DataProxy.Data.Trans
Imports Tortenix.Xperios.DataProxy.Data.Trans.Base
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Public Class DLInvoiceViewModel
  Inherits ContactLedgerViewModel
End Class
