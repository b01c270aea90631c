''' <summary>
''' Lookup row for a centre with contact name, optional area and manager keys, email and mobile, and
''' address lines.
''' </summary>
Public Interface ILKCentreViewModel
    Inherits ILKBaseViewModel

    Property LKCentreModel() As Models.LKCentreModel
    ReadOnly Property ContactName As String

    ''' <summary>
    ''' Area and Manager are nullable keys, so a centre may have neither.
    ''' </summary>
    ReadOnly Property Area As Guid?
    ReadOnly Property Manager As Guid?

    ReadOnly Property Email As String
    ReadOnly Property WorkEmail As String
    ReadOnly Property Mobile1 As String

    ReadOnly Property AddressLine1 As String
    ReadOnly Property AddressLine2 As String
    ReadOnly Property Town As String
    ReadOnly Property County As String
    ReadOnly Property PostCode As String
End Interface
