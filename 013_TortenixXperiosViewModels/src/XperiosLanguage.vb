' Resolves display text by key, first from the TextStrings resource of the assigned view-model
' assembly, then from TortenixLanguage when that resource has no entry for the key.
' ViewModelAssembly must be set before the first lookup, since the resource manager is built from
' it.
Imports System.Reflection
Imports System.Resources

Imports Tortenix.Xperios.Core


Public Class XperiosLanguage

    Public Shared Property ViewModelAssembly As Assembly

    Private Shared m_ViewModelResourceManager As ResourceManager
    Public Shared ReadOnly Property ViewModelResourceManager As ResourceManager
        Get
            ' Created on first access and cached, so changing ViewModelAssembly afterwards has no
            ' effect on lookups.
            If m_ViewModelResourceManager Is Nothing Then
                m_ViewModelResourceManager = New ResourceManager(ViewModelAssembly.GetName.Name & ".TextStrings",
                                                                 ViewModelAssembly)
            End If
            Return m_ViewModelResourceManager
        End Get
    End Property

    Public Shared Function GetLanguageString(ByVal Key As String,
                                             ByVal Fallback As String) As String
        Try
            Dim LanguageString As String = ViewModelResourceManager.GetString(Key)
            If LanguageString Is Nothing Then
                LanguageString = TortenixLanguage.GetLanguageString(Key,
                                                                   Fallback)
            End If
            Return LanguageString
        Catch ex As Exception
            ' Any failure, such as an unset assembly or a missing resource file, returns Fallback
            ' instead of propagating.
            Return Fallback
        End Try
    End Function

End Class
