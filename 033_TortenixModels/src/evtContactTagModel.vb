' A contact tag record in two shapes with the same fields. syncContactTagModel marks each property
' as a data member for serialized transfer. LKContactTagModel holds the same values as an
' ILKRowBaseModel row.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncContactTagModel
    Inherits BaseModel

    <DataMember> Public Property ContactTagID() As Guid
    <DataMember> Public Property ContactTagDsc() As String
    <DataMember> Public Property ContactTag() As String
    <DataMember> Public Property ContactTagColour() As String
    <DataMember> Public Property ContactTagType() As Byte
    <DataMember> Public Property Archive() As Boolean

End Class


Public Class LKContactTagModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property ContactTagID() As Guid
    Public Property ContactTagDsc() As String
    Public Property ContactTag() As String
    Public Property ContactTagColour() As String
    Public Property ContactTagType() As Byte
    Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' This is the ILKRowBaseModel key. It has no setter and reads ContactTagID each time, so
    ''' changing ContactTagID changes the row ID.
    ''' </summary>
    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.ContactTagID
        End Get
    End Property


End Class
