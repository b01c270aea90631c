''' <summary>
''' Holds default record IDs, where LedgerCodeID may be left as Nothing.
''' </summary>
Public Class DefaultRecordIDs

    Public Property LedgerCodeID() As Guid?

End Class
