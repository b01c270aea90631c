' Carries one ledger code record for serialization: a Guid key, a description and a reference. Its
' overrides report the table name, and give the key and the description as its unique ID and
' display text.
Imports System.Runtime.Serialization

Public Class LedgerCodeModel
    Inherits Tortenix.Xperios.Core.RecordCardBaseModel

    <DataMember()> _
    Public Property LedgerCode As System.Guid
    <DataMember()> _
    Public Property LedgerCodeDsc As String
    <DataMember()> _
    Public Property LedgerCodeRef As String

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblLedgerCode"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As System.Guid
        Get
            Return LedgerCode
        End Get
    End Property

    ''' <summary>
    ''' A new instance gets a fresh Guid key and empty strings rather than Nothing, and is not
    ''' archived.
    ''' </summary>
    Public Sub New()
        LedgerCode = System.Guid.NewGuid()
        LedgerCodeDsc = ""
        LedgerCodeRef = ""
        Archive = False
    End Sub

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return LedgerCodeDsc
        End Get
    End Property

End Class
