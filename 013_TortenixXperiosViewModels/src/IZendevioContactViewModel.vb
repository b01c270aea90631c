' Declares a contact's sign-in account: the wrapped model, account ID, sign-in email, password,
' thumbnail, names, new-value flags, and validity with an error description.
Imports Tortenix.Xperios.Models
Public Interface IZendevioContactViewModel
    Property ZendevioContactModel As ZendevioContactModel
    Property ZendevioID As Guid
    Property EmailSignIn As String
    Property ForcePasswordReset As Boolean
    Property Thumbnail As Byte()
    Property NewSignInEmail As String
    Property NewThumbnail As Boolean
    Property Password As String
    Property Surname As String
    Property UserPrincipalName As String
    Property CreationType As String
    Property Valid As Boolean
    Property ErrorDsc As String
    Property Email As String
End Interface
