Imports Tortenix.Core

''' <summary>
''' Lookup row of Repairer as the data proxy's local table holds it; the field names match
''' syncRepairerModel.
''' </summary>
Public Class LKRepairerModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property RepairerID As Guid

    Public Property ContactName As String

    Public Property FirstName As String

    Public Property LastName As String

    Public Property Individual As Boolean

    Public Property Email As String

    Public Property Mobile1 As String

    Public Property ZendevioContactID As Guid?

    Public Property AddressLine1 As String

    Public Property AddressLine2 As String

    Public Property Town As String

    Public Property County As String

    Public Property PostCode As String

    Public Property BlockAllCommunication As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return RepairerID
        End Get
    End Property

End Class
