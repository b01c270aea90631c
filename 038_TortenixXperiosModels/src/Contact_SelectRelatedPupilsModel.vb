' List model for one related pupil, holding an identifier, first and last name, and a relationship
' description, all serializable.
#Region " Imports "

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#End Region

''' <summary>
''' Contact_SelectRelatedPupils Model
''' </summary>
Public Class Contact_SelectRelatedPupilsModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.new()
        PupilID = Guid.NewGuid()
        ' The strings start empty rather than Nothing, so callers can concatenate or compare names
        ' without null checks.
        FirstName = ""
        LastName = ""
        RelationshipTypeDsc = ""
    End Sub

#Region " Parameters "

    <DataMember()> _
    Public Property PupilID() As Guid
    <DataMember()> _
    Public Property FirstName() As String
    <DataMember()> _
    Public Property LastName() As String
    <DataMember()> _
    Public Property RelationshipTypeDsc() As String

#End Region

End Class
