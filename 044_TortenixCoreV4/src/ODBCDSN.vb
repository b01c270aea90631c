''' <summary>
''' One ODBC data source as ODBCManager reads it from the registry: its name, its driver and the
''' name/value pairs stored under its key.
''' </summary>
Public Class ODBCDSN
    Private m_DSNName As String
    Private m_DSNDriverName As String
    Private m_DSNValues As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Builds the DSN from the value names and values of its registry key; a value left Nothing
    ''' (the arrays may be one longer than the names) is skipped.
    ''' </summary>
    Public Shared Function ParseForODBCDSN(dsnName As String, dsnDriverName As String, keys As String(), values As String()) As ODBCDSN
        Dim DSN As New ODBCDSN
        DSN.m_DSNName = dsnName
        DSN.m_DSNDriverName = dsnDriverName
        If keys IsNot Nothing AndAlso values IsNot Nothing Then
            For i As Integer = 0 To Math.Min(keys.Length, values.Length) - 1
                If keys(i) IsNot Nothing AndAlso values(i) IsNot Nothing Then DSN.m_DSNValues(keys(i)) = values(i)
            Next
        End If
        Return DSN
    End Function

    Public Function GetDSNName() As String
        Return m_DSNName
    End Function

    Public Function GetDSNDriverName() As String
        Return m_DSNDriverName
    End Function

    Public Function GetDSNDescription() As String
        Dim Description As String = Nothing
        If m_DSNValues.TryGetValue("Description", Description) Then Return Description
        Return ""
    End Function
End Class
