''' <summary>
''' One installed ODBC driver as ODBCManager reads it from the registry: its name and the
''' name/value pairs stored under its key (Driver, Setup, APILevel ...).
''' </summary>
Public Class ODBCDriver
    Private m_DriverName As String
    Private m_DriverValues As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Builds the driver from the value names and values of its registry key; a value left
    ''' Nothing (the arrays may be one longer than the names) is skipped.
    ''' </summary>
    Public Shared Function ParseForDriver(driverName As String, driverValueNames As String(), driverValues As String()) As ODBCDriver
        Dim Driver As New ODBCDriver
        Driver.m_DriverName = driverName
        If driverValueNames IsNot Nothing AndAlso driverValues IsNot Nothing Then
            For i As Integer = 0 To Math.Min(driverValueNames.Length, driverValues.Length) - 1
                If driverValueNames(i) IsNot Nothing AndAlso driverValues(i) IsNot Nothing Then Driver.m_DriverValues(driverValueNames(i)) = driverValues(i)
            Next
        End If
        Return Driver
    End Function
End Class
