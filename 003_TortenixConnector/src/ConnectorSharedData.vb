''' <summary>
''' Holds shared state for the connector: the current connection, its settings, a live flag and a
''' release level. UseLocalWebServer reads isUsingLocalCloudDatabase, which reads curConnection, so
''' assigning curConnection can change the web-server flag. A character-shifting routine is
''' included.
''' </summary>
Public Class ConnectorSharedData
    Public Shared Property curConnection As Connection
    Public Shared Property isTortenixLive As Boolean
    Public Shared Property curConnectionSettings As ConnectionSettings
    Private Shared m_ReleaseLevel As String = "P"
    Public Shared Property ReleaseLevel() As String
        Get
            Return m_ReleaseLevel
        End Get
        Set(ByVal Value As String)
            m_ReleaseLevel = Value
        End Set
    End Property
    Private Shared m_UseLocalWebServer As Boolean = False
    Public Shared Property UseLocalWebServer() As Boolean
        Get
            ' A connection with a nonempty SQL server name makes this true whatever was stored.
            If isUsingLocalCloudDatabase Then
                Return True
            Else
                Return m_UseLocalWebServer
            End If

        End Get
        Set(ByVal Value As Boolean)
            m_UseLocalWebServer = Value
        End Set
    End Property
    Public Shared ReadOnly Property isRunningInVisualStudio() As Boolean
        Get
            Return System.Diagnostics.Debugger.IsAttached
        End Get
    End Property
    Public Shared ReadOnly Property isUsingLocalCloudDatabase() As Boolean
        Get
            ' A missing connection and an empty server name both give false.
            If curConnection Is Nothing Then Return False
            If curConnection.SQLServerName = "" Then Return False
            Return True
        End Get
    End Property

    Public Shared Function SimpleCrypt(ByVal Text As String) As String
        Dim i As Integer
        Dim iLen As Integer
        Dim strText As String
        strText = ""
        iLen = Len(Text)
        i = 1
        Do While i <= iLen
            ' Codes below 128 gain 128 and codes above it lose 128, so "A" (65) becomes code 193,
            ' and a second pass gives back 65.
            If Asc(Mid$(Text, i, 1)) < 128 Then
                strText = CStr(Asc(Mid$(Text, i, 1)) + 128)
            ElseIf Asc(Mid$(Text, i, 1)) > 128 Then
                strText = CStr(Asc(Mid$(Text, i, 1)) - 128)
            End If
            ' The Mid$ statement changes only this ByVal copy.
            Mid$(Text, i, 1) = Chr(CInt(strText))
            i = i + 1
        Loop
        SimpleCrypt = Text
    End Function
End Class
