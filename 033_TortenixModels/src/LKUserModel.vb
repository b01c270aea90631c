Imports Tortenix.Core

''' <summary>
''' Lookup row of User as the data proxy's local table holds it; the field names match
''' syncUserModel.
''' </summary>
Public Class LKUserModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property UserID As Guid

    Public Property EmailSignature As String

    Public Property LicenceAllocated As Boolean

    Public Property Theme As String

    Public Property WorkEmail As String

    Public Property Email As String

    Public Property Title As String

    Public Property FirstName As String

    Public Property LastName As String

    Public Property Mobile1 As String

    Public Property ZendevioContactID As Guid?

    Public Property BlockAllCommunication As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return UserID
        End Get
    End Property

End Class
