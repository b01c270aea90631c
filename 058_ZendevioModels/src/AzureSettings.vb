''' <summary>
''' Provides static configured access to the appsettings.json "AzureConfig" section
''' </summary>
Public Class AzureSettings
    ''' <summary>
    ''' Shared auto-properties keep one process-wide value each; every one starts as Nothing until
    ''' assigned, and no setter validates it.
    ''' </summary>
    Public Shared Property Instance As String

    Public Shared Property ClientId As String
    Public Shared Property Domain As String

    Public Shared Property SignUpSignInPolicyId As String

    Public Shared Property TenantID As String

    Public Shared Property ZendevioClientSecret As String

    Public Shared Property ZendevioAPIKey As String

    ''' <summary>
    ''' Stored exactly as assigned; nothing in this class decrypts it.
    ''' </summary>
    Public Shared Property ZendevioDatabaseEncryptedPassword As String

    Public Shared Property B2C_ClientApplicationId As String
    Public Shared Property B2C_ExtensionAttributeObjectID As String

End Class
