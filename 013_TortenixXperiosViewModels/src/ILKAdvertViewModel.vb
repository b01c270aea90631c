''' <summary>
''' Lookup row for an advert with title, detail, link and integer type. ExpiresDate is nullable, so
''' Nothing means no expiry date is held.
''' </summary>
Public Interface ILKAdvertViewModel
    Inherits ILKBaseViewModel
    Property LKAdvertModel() As Models.LKAdvertModel
    ReadOnly Property AdvertDsc() As String
    ReadOnly Property AdvertTitle() As String
    ReadOnly Property AdvertType() As Integer
    ReadOnly Property AdvertDetail() As String
    ReadOnly Property ContactCategory() As Integer
    ReadOnly Property ExpiresDate() As Date?
    ReadOnly Property Link() As String
End Interface
