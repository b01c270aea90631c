' Holds a repairer's own fields over the inherited contact fields, and reports its table and key
' through the overridden record properties.
Imports System.Runtime.Serialization

''' <summary>
''' The fields that make up a Repairer.
''' </summary>
Public Class RepairerModel
    Inherits Tortenix.Models.ContactBaseModel

    <DataMember()> Public Property RepairerID() As Guid
    <DataMember()> Public Property ArchivedDate() As Date?

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Archive.ToString
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblRepairer"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return RepairerID
        End Get
    End Property

    Public Sub New()
        ' This is copied once, after the base constructor has run, so the key starts equal to the
        ' contact's ID; later changes to either value do not carry over to the other.
        RepairerID = Me.ContactModel.ContactID
        Archive = False
        ArchivedDate = Nothing
    End Sub
End Class
