Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the LKLedgerCode View Model
''' </summary>
Public Interface ILKLedgerCodeViewModel
    Inherits ILKBaseViewModel

    Property LKLedgerCodeModel As LKLedgerCodeModel

    ''' <summary>
    ''' Description and reference are both strings; the ledger code type below is an Integer.
    ''' </summary>
    ReadOnly Property LedgerCodeDsc As String

    ReadOnly Property LedgerCodeRef As String

    ReadOnly Property LedgerCodeType As Integer

End Interface
