' Holds process-wide configuration as Shared properties. These cover mail and SMS keys, storage
' account names and keys, master database values, a cryptography key, and live/staging key pairs
' for several Event Grid topics. Values are set by assignment and last for the application's
' lifetime, and only the whitelist and distribution lists have defaults. ToJson reads every public
' Shared property through reflection and writes the names and values out as one indented JSON
' object.
Imports System.Reflection
Imports System.Text.Json
Imports System.Text.Json.Serialization

Public Class XperiosSettings

    Public Shared Property EmailAPIKey As String
    Public Shared Property TortenixMailDomain As String
    Public Shared Property SMSAPIKey As String
    ''' <summary>
    ''' Several addresses are packed into one comma-separated string rather than held in a list.
    ''' </summary>
    Public Shared Property TestEmailWhiteList As String = "alice@mailhost.example,bob@mailhost.example,carol@webmail.example"
    Public Shared Property DevelopersDistributionList As String = "devteam@mailhost.example"
    Public Shared Property DemonstrationDistributionList As String = "demo@mailhost.example"
    Public Shared Property CryptographyKey As String
    Public Shared Property MasterDatabaseServer As String
    Public Shared Property MasterCustomerNo As String
    Public Shared Property MasterKeyEncrypted As String
    Public Shared Property TortenixAzureBlobAccountName As String
    Public Shared Property TortenixAzureBlobAccountKey As String
    Public Shared Property TortenixCustomerPrivateAzureBlobAccountName As String
    Public Shared Property TortenixCustomerPrivateAzureBlobAccountKey As String
    Public Shared Property TortenixCustomerPublicAzureBlobAccountName As String
    Public Shared Property TortenixCustomerPublicAzureBlobAccountKey As String
    Public Shared Property ContactActivityEventGridKeyLive As String
    Public Shared Property ContactActivityEventGridKeyStaging As String
    Public Shared Property ProcessJobEventGridKeyLive As String
    Public Shared Property ProcessJobEventGridKeyStaging As String
    Public Shared Property ApiCacheEventGridKeyLive As String
    Public Shared Property ApiCacheEventGridKeyStaging As String
    Public Shared Property LocalisationEventGridKeyLive As String
    Public Shared Property LocalisationEventGridKeyStaging As String


    ''' <summary>
    ''' Serializes all public Shared properties of XperiosSettings into a JSON string
    ''' </summary>
    Public Shared Function ToJson() As String
        Dim dict As New Dictionary(Of String, Object)
        ' Public Or Static picks up every Shared property declared above, key and account values
        ' included. Reflection returns them in no guaranteed order, so the key order in the JSON
        ' can vary.
        Dim properties = GetType(XperiosSettings).GetProperties(BindingFlags.Public Or BindingFlags.Static)

        For Each prop In properties
            ' Nothing works as the target because the properties are Shared. A property never
            ' assigned yields Nothing, so CryptographyKey before assignment is written as
            ' "CryptographyKey": null.
            Dim val = prop.GetValue(Nothing)
            ' Add would throw on a repeated key, but property names within one type are unique, so
            ' each name appears once.
            dict.Add(prop.Name, val)
        Next

        ' The dictionary becomes a single JSON object mapping each name to its value, and
        ' WriteIndented puts each entry on its own line.
        Return JsonSerializer.Serialize(dict, New JsonSerializerOptions With {.WriteIndented = True})
    End Function
End Class
