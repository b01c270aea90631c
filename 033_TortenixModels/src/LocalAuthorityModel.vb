' Carries one local authority record for serialization: a Guid key, a description and a number.
' Its overrides give the table name, and report the key and the description as its unique ID and
' display text.
Imports System.Runtime.Serialization

Public Class LocalAuthorityModel
    Inherits Tortenix.Xperios.Core.RecordCardBaseModel

    <DataMember()> _
    Public Property LocalAuthority As System.Guid
    <DataMember()> _
    Public Property LocalAuthorityDsc As String
    <DataMember()> _
    Public Property LocalAuthorityNo As String

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblLocalAuthority"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As System.Guid
        Get
            Return LocalAuthority
        End Get
    End Property

    ''' <summary>
    ''' A new record starts with a fresh Guid and empty text, and is not archived.
    ''' </summary>
    Public Sub New()
        LocalAuthority = System.Guid.NewGuid()
        LocalAuthorityDsc = ""
        LocalAuthorityNo = ""
        Archive = False
    End Sub

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return LocalAuthorityDsc
        End Get
    End Property

End Class
