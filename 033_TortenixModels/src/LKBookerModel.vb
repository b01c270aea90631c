' Holds one booker's contact details (name, address, email and phone fields) plus flags for
' individual, blocked communication and archive. Through ILKRowBaseModel it exposes a shared ID
' and Archive, so code written for any LK lookup row can handle bookers too.
Imports Tortenix.Core

Public Class LKBookerModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region " Model Structure "

    Public Property Booker As Guid
    Public Property ContactName As String
    Public Property Individual As Boolean
    Public Property ContactCategory As Integer
    Public Property Title As String
    Public Property FirstName As String
    Public Property LastName As String
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property Town As String
    Public Property County As String
    Public Property PostCode As String
    Public Property Email As String
    Public Property Mobile1 As String
    Public Property LandLine1 As String
    ''' <summary>
    ''' Nullable, unlike the Booker key, so a booker can exist without this link.
    ''' </summary>
    Public Property ZendevioContactID As Guid?
    Public Property BlockAllCommunication As Boolean
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


#End Region

#Region " Methods "

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' ID has no storage of its own, so changing Booker changes ID.
            Return Me.Booker
        End Get
    End Property

#End Region

End Class
