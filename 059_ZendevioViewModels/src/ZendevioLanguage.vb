' Resolves localized text by key from this assembly's TextStrings resources, deferring to the
' Tortenix lookup for absent keys and returning the fallback when lookup throws.
Imports System.Reflection
Imports System.Resources

Public Class ZendevioLanguage
    Private Shared m_ViewModelAssembly As Assembly
    Public Shared ReadOnly Property ViewModelAssembly As Assembly
        Get
            ' Cached on first access, so later reads reuse the same assembly.
            If m_ViewModelAssembly Is Nothing Then m_ViewModelAssembly = Assembly.GetExecutingAssembly
            Return m_ViewModelAssembly
        End Get
    End Property

    Private Shared m_ViewModelResourceManager As ResourceManager
    Public Shared ReadOnly Property ViewModelResourceManager As ResourceManager
        Get
            If m_ViewModelResourceManager Is Nothing Then
                ' The base name must match the embedded resource name: assembly name plus
                ' ".TextStrings".
                m_ViewModelResourceManager = New ResourceManager(ViewModelAssembly.GetName.Name & ".TextStrings", ViewModelAssembly)
            End If
            Return m_ViewModelResourceManager
        End Get
    End Property

    Public Shared Function GetLanguageString(Key As String, Fallback As String) As String
        Try
            Dim retVal As String = ViewModelResourceManager.GetString(Key)
            ' GetString returns Nothing for a missing key, so the key and fallback are passed on
            ' unchanged.
            If retVal Is Nothing Then
                retVal = Tortenix.Core.ViewModels.TortenixLanguage.GetLanguageString(Key, Fallback)
            End If
            Return retVal
        Catch ex As Exception
            Return Fallback
        End Try
    End Function

End Class
