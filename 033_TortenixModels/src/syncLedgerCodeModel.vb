' Ledger code data with key, description, reference and archive flag, each marked DataMember for
' data contract serialization.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncLedgerCodeModel
    Inherits BaseModel

#Region "Properties"
    <DataMember>
    Public Property LedgerCode As Guid
    <DataMember>
    Public Property LedgerCodeDsc As String
    <DataMember>
    Public Property LedgerCodeRef As String
    <DataMember>
    Public Property Archive As Boolean
#End Region

End Class
