' Holds a centre as a contact-based record. The base-class overrides give the record's type name,
' its table and its unique identifier. The constructor takes the centre's identifier from
' ContactModel and leaves area, manager and archive date unset.
Imports System.Runtime.Serialization

Public Class CentreModel
    Inherits ContactBaseModel

#Region "Constructors"

    Sub New()
        ' Guid is a value type, so this copies the ContactID value at construction. Later changes
        ' to ContactID do not reach CentreID.
        _CentreID = ContactModel.ContactID
        _Area = Nothing
        _Manager = Nothing
        _FinancialCode = ""
        ' Set through the Archive property rather than a backing field.
        Archive = False
        _ArchivedDate = Nothing
    End Sub

#End Region

#Region "Public Properties"

    <DataMember()> _
    Public Property CentreID As System.Guid

    <DataMember()> _
    Public Property Area As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property Manager As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property FinancialCode As String

    <DataMember()> _
    Public Property ArchivedDate As System.Nullable(Of System.DateTime)
#End Region

#Region "Base properties"

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' Describes the record type, independent of whether an Area is set.
            Return "Centre"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblCentre"
        End Get
    End Property

    ''' <summary>
    ''' Returns CentreID, so the value set in the constructor becomes the record's unique
    ''' identifier.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As System.Guid
        Get
            Return CentreID
        End Get
    End Property

#End Region

End Class
