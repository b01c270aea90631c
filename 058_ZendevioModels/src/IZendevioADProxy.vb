Imports System.Threading.Tasks
Imports Tortenix.Core

''' <summary>
''' Every member is asynchronous and returns a Tortenix.Core reply context rather than a bare
''' value. Lookup by ID returns a single model, but lookups by sign-in and by ZendevioName
''' return list contexts, so callers must handle no match or several. The two update calls
''' return a plain ServerReplyContext with no model, so the account must be read again to see
''' the stored result. ResetUserPasswordAsync takes a password from the caller, and
''' ForcePasswordChange defaults to False, so leaving it out sets a password the user is not
''' made to change. Thumbnails travel as raw bytes in both directions.
''' </summary>
Public Interface IZendevioADProxy
    ' -----------------------------------------------------------------------------
    ' ZendevioTenant Services
    ' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get ZendevioTenant detail
    ''' </summary>
    Function GetTenantDetailAsync() As Task(Of ServerModelReplyContext(Of ZendevioTenantModel))

    ' -----------------------------------------------------------------------------
    ' ZendevioUsers / Contacts Services
    ' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the user details as Zendevios by ZendevioID
    ''' </summary>
    Function GetUserByIDAsync(ByVal ZendevioID As Guid, ZendevioContactRead As ZendevioEnums.ZendevioContactReadEnum) As Task(Of ServerModelReplyContext(Of ZendevioContactModel))

    ''' <summary>
    ''' Gets a list of user detail as Zendevios by filtering the Zendevios
    ''' </summary>
    ''' <param name="FilterValue">Filter value or partial value</param>
    ''' <param name="PageSize">Page size of list to return</param>
    ''' <param name="PageNo">Page number of return list that data is being returned</param>
    Function SearchUsersAsync(ByVal FilterValue As String, ZendevioContactRead As ZendevioEnums.ZendevioContactReadEnum, ByVal PageSize As Integer, ByVal PageNo As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioContactModel))

    ''' <summary>
    ''' Gets a list of user detail as Zendevios by SignIn
    ''' </summary>
    Function GetUserBySignInAsync(ByVal SignIn As String, ZendevioContactRead As ZendevioEnums.ZendevioContactReadEnum) As Task(Of ServerModelListReplyContext(Of ZendevioContactModel))

    ''' <summary>
    ''' Gets a list of user detail as Zendevios by ZendevioName
    ''' </summary>
    ''' <param name="ZendevioName">ZendevioName are cast as emails because tenant domains matching other email services that may already be used for contact (like contoso.com user1@contoso.com) would cause problems with replication</param>
    Function GetZendevioContactByZendevioNameAsync(ByVal ZendevioName As String) As Task(Of ServerModelListReplyContext(Of ZendevioContactModel))

    ''' <summary>
    ''' Creates a user as a Zendevio
    ''' </summary>
    Function CreateUserAsync(ByVal ZendevioContactModel As ZendevioContactModel) As Task(Of ServerModelReplyContext(Of ZendevioContactModel))

    ''' <summary>
    ''' Updates a Zendevio
    ''' </summary>
    Function UpdateUserSignInAsync(ByVal ZendevioID As Guid, ByVal EmailSignIn As String) As Task(Of ServerReplyContext)

    ''' <summary>
    ''' Updates a Zendevio
    ''' </summary>
    Function UpdateUserAsync(ByVal ZendevioContactModel As ZendevioContactModel) As Task(Of ServerReplyContext)

    ''' <summary>
    ''' Resets a user password
    ''' </summary>
    ''' <param name="ZendevioID">The ID of the User to reset</param>
    ''' <param name="Password">A password generated and sent to this service. We do not generate it here in case the service does not allow us to set a password and instead must generate it as a service function.</param>
    ''' <param name="ForcePasswordChange">If True then the password is only temporary and the user must change it at the time of next sign on</param>
    Function ResetUserPasswordAsync(ByVal ZendevioID As Guid, ByVal Password As String, Optional ByVal ForcePasswordChange As Boolean = False) As Task(Of ServerReplyContext)

    ''' <summary>
    ''' Deletes a user
    ''' </summary>
    Function DeleteUserByIDAsync(ByVal ZendevioID As Guid) As Task(Of ServerReplyContext)

    ''' <summary>
    ''' Gets the User's thumbnail
    ''' </summary>
    Function GetUserThumbnailAsync(ByVal ZendevioID As Guid) As Task(Of ServerObjectReplyContext(Of Byte()))

    ''' <summary>
    ''' Updates the User's thumbnail
    ''' </summary>
    Function UpdateUserThumbnailAsync(ByVal ZendevioID As Guid, ByVal Thumbnail As Byte()) As Task(Of ServerReplyContext)

    ''' <summary>
    ''' Get Statistics
    ''' </summary>
    Function GetStatisticsAsync() As Task(Of ServerModelReplyContext(Of ZendevioStatisticsModel))

    ''' <summary>
    ''' Enable a User
    ''' </summary>
    Function EnableUserAsync(ByVal ZendevioID As Guid) As Task(Of ServerReplyContext)

    ''' <summary>
    ''' Disable a User
    ''' </summary>
    Function DisableUserAsync(ByVal ZendevioID As Guid) As Task(Of ServerReplyContext)

End Interface
