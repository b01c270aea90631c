' Lookup row for ledger codes carrying a Guid key, a description, a separate string reference and
' an archive flag behind ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKLedgerCodeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    Public Property LedgerCode As Guid
    Public Property LedgerCodeDsc As String
    Public Property LedgerCodeRef As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region

#Region "ByPass Properties"
    ''' <summary>
    ''' ID mirrors the LedgerCode Guid, not LedgerCodeRef.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return LedgerCode
        End Get
    End Property
#End Region

End Class
