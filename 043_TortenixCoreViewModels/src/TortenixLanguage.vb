''' <summary>
''' The core text strings, the last step of the language lookup: XperiosLanguage and
''' ZendevioLanguage try their own TextStrings first and then ask here. Reads the TextStrings
''' resources of this assembly; a key they lack, or resources that are missing, give Fallback.
''' </summary>
Public Class TortenixLanguage

    Private Shared m_CoreResourceManager As System.Resources.ResourceManager
    Public Shared ReadOnly Property CoreResourceManager As System.Resources.ResourceManager
        Get
            If m_CoreResourceManager Is Nothing Then
                Dim CoreAssembly As System.Reflection.Assembly = GetType(TortenixLanguage).Assembly
                m_CoreResourceManager = New System.Resources.ResourceManager(CoreAssembly.GetName.Name & ".TextStrings", CoreAssembly)
            End If
            Return m_CoreResourceManager
        End Get
    End Property

    ''' <summary>
    ''' Key to fallback text of each string the resources lacked; the windows' Ctrl+Shift+R copies
    ''' them as resx entries and clears the list.
    ''' </summary>
    Public Shared ReadOnly Property MissingResources As New Dictionary(Of String, String)

    Public Shared Function GetLanguageString(Key As String, Fallback As String) As String
        Try
            Dim LanguageString As String = CoreResourceManager.GetString(Key)
            If LanguageString Is Nothing Then
                MissingResources(Key) = Fallback
                Return Fallback
            End If
            Return LanguageString
        Catch ex As System.Resources.MissingManifestResourceException
            MissingResources(Key) = Fallback
            Return Fallback
        End Try
    End Function

End Class
