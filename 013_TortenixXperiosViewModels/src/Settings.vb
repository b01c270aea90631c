''' <summary>
''' Settings of the issue lookups.
''' </summary>
Public Class Settings

    ''' <summary>
    ''' The issue an issue lookup selects when it loads. Guid.Empty (none) until set.
    ''' </summary>
    Public Shared Property DefaultSQLGuid As Guid

End Class
