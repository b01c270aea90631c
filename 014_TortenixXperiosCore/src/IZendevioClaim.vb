''' <summary>
''' Declares a read-only identity claim: an optional Guid ID, an access token, name parts, address
''' lines, phone numbers, a language code, a role and an email address.
''' </summary>
Public Interface IZendevioClaim

    ''' <summary>
    ''' Nullable, so a claim can exist without a ZendevioID.
    ''' </summary>
    ReadOnly Property ZendevioID As Guid?
    ''' <summary>
    ''' Every member is ReadOnly, so a consumer cannot change a claim through this interface.
    ''' </summary>
    ReadOnly Property AccessToken As String
    ReadOnly Property Town As String
    ReadOnly Property AddressLine1 As String
    ReadOnly Property AddressLine2 As String
    ReadOnly Property County As String
    ReadOnly Property Country As String
    ReadOnly Property Name As String
    ReadOnly Property Title As String
    ReadOnly Property FirstName As String
    ReadOnly Property Surname As String
    ReadOnly Property LandLine As String
    ReadOnly Property Mobile As String
    ReadOnly Property LanguageCode As String
    ReadOnly Property PostCode As String
    ''' <summary>
    ''' The role is plain text rather than an enum, so it is compared as a string.
    ''' </summary>
    ReadOnly Property ZendevioRole As String
    ReadOnly Property Email As String

End Interface
