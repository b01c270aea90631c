' Overrides one inherited read-only property so that this ledger view model labels each entry by
' its transaction number only.
Imports Tortenix.Core
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Zendevio.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel
#Region "Exposed Fields"


#Region "Inherited Properties"
#End Region


    ''' <summary>
    ''' Overridden to return TransNo alone, with no line number appended.
    ''' </summary>
    Public Overrides ReadOnly Property TransNoLineNo As String
        Get
            ' The value is read fresh from TransNo on every access, so Nothing or an empty string
            ' passes through unchanged.
            Return Me.TransNo
        End Get
    End Property

#End Region

End Class
