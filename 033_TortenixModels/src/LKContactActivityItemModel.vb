' Holds one recipient row of a contact activity: the parent activity, the contact, the address,
' substitution values, an optional link, copy flags and an optional viewed date.
Imports Tortenix.Core

Public Class LKContactActivityItemModel
    Inherits BaseModel
    Implements ILKRowBaseModel
    Public Property ContactActivityItem As System.Guid
    Public Property ContactActivity As System.Guid
    Public Property ContactID As System.Guid
    Public Property ToAddress As String
    Public Property SubstitutionValues As String
    Public Property Annotation As String
    Public Property LinkType As Integer
    Public Property LinkID As Nullable(Of System.Guid)
    Public Property CCopy As Boolean
    Public Property BCCopy As Boolean
    Public Property ViewedDate As Nullable(Of System.DateTime)
    Public Property ContactName As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID is read-only and returns ContactActivityItem, so assigning that property is the only way
    ''' to change the row's interface key.
    ''' </summary>
    Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ContactActivityItem
        End Get
    End Property
End Class
