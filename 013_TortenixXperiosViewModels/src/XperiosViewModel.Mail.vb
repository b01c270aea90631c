Imports Tortenix.Xperios.Models

''' <summary>
''' The program's dialogs, users and mail, and its product settings, as a ledger document's e-mail
''' reads them (DLRefundViewModel.SendRefundIssuedEmailAsync).
''' </summary>
Partial Public Class XperiosViewModel

    Public Shared ReadOnly Property ModalManagerViewModel As New ModalManagerViewModel

    Public Shared ReadOnly Property CoreManagerViewModel As New CoreManagerViewModel

    ''' <summary>
    ''' The product's settings: the configuration in use.
    ''' </summary>
    Public Shared ReadOnly Property CurrentProductSettingsModel As Configuration_SelectSummaryModel
        Get
            Return CurrentConfiguration
        End Get
    End Property

End Class
