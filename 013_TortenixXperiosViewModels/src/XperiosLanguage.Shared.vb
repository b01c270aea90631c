' Resolves localized text: a lazily built ResourceManager reads the "TextStrings" resources of
' ViewModelAssembly, and lookups fall back to TortenixLanguage and then to the caller's fallback.
' ViewModelAssembly must be set before the first lookup.
Imports System.Reflection
Imports System.Resources

Public Class XperiosLanguage

#Region "View Model Language Resource"

    Private Shared m_ViewModelResourceManager As ResourceManager

    Public Shared Property ViewModelAssembly As Assembly


    Public Shared ReadOnly Property ViewModelResourceManager() As ResourceManager
        Get
            If (m_ViewModelResourceManager Is Nothing) Then

                ' Built once; changing ViewModelAssembly afterwards does not rebuild it.
                m_ViewModelResourceManager = New ResourceManager(XperiosLanguage.ViewModelAssembly.GetName.Name & ".TextStrings", XperiosLanguage.ViewModelAssembly)

            End If

            Return m_ViewModelResourceManager
        End Get
    End Property

#End Region


#Region "Get Language Strings"

    Public Shared Function GetLanguageString(ByVal Key As String, ByVal Fallback As String) As String
        Try
            Dim ret As String = ViewModelResourceManager.GetString(Key)

            If (ret Is Nothing) Then
                ret = Core.ViewModels.TortenixLanguage.GetLanguageString(Key, Fallback)
            End If

            Return ret

        Catch ex As Exception
            ' Any failure, including an unset assembly, yields Fallback.
            Return Fallback
        End Try

    End Function

#End Region

End Class
