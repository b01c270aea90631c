' Reports whether the user who created this invoice is archived, as a read-only Boolean that is
' False in design mode or when no creator is loaded.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models
Partial Public Class DLInvoiceViewModel
  Inherits ContactLedgerViewModel





























  <VSEditor("tblUser", "Archive")>
  Public ReadOnly Property CreatedBy_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      ' Reading CreatedBy_UserLK once into a local makes the null check and the Archive read use
      ' the same object.
      Dim _CreatedBy_UserLK = Me.CreatedBy_UserLK
      ' As with BlockAllCommunication, a missing creator reads as False.
      If _CreatedBy_UserLK Is Nothing Then Return Nothing
      Return _CreatedBy_UserLK.Archive
    End Get
  End Property




End Class
