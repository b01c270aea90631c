' Describes a booker as a contact record whose table name, fixed type description and unique ID
' are supplied to the base class through overrides.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class BookerModel : Inherits ContactBaseModel

#Region "Properties"
    <DataMember()> Public Property Booker As Guid
    <DataMember()> Public Property ArchivedDate As DateTime?

#Region "Overrides"
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return "Booker"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblBooker"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Booker
        End Get
    End Property
#End Region

#End Region

#Region "Constructor"
    Sub New()
        ' The booker key is copied from the contact's ID, so RecordUniqueID reports the contact's
        ' Guid rather than a new one.
        Booker = ContactModel.ContactID
        Archive = False
        ' A new booker starts unarchived, with the nullable date holding no value.
        ArchivedDate = Nothing
    End Sub
#End Region

End Class
