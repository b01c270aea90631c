' Holds configuration values as shared properties that any code can set and read. ToJson reflects
' over them and writes an indented JSON object keyed by property name.
Imports System.Text.Json

Public Class AzureSettings
    Public Shared Property Authority As String
    Public Shared Property Audience As String
    Public Shared Property ClientId As String
    Public Shared Property TenantID As String
    Public Shared Property Domain As String
    Public Shared Property B2C_ExtensionAttributeObjectID As String
    Public Shared Property B2C_ClientApplicationId As String
    Public Shared Property ZendevioClientSecret As String
    Public Shared Property Instance As String
    Public Shared Property SignUpSignInPolicyId As String

    Public Shared Function ToJson() As String
        Dim props As New Dictionary(Of String, Object)()
        ' Only public Shared properties are picked up, so a new one appears in the output with no
        ' change here; an unset string is written as null.
        For Each prop As System.Reflection.PropertyInfo In GetType(AzureSettings).GetProperties(Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)
            Dim value As Object = prop.GetValue(Nothing)
            props.Add(prop.Name, value)
        Next

        Return JsonSerializer.Serialize(props, New JsonSerializerOptions() With {
            .WriteIndented = True
        })
    End Function
End Class
