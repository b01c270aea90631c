''' <summary>
''' Plain data holder with a required flag, a Guid and three strings, and no logic.
''' </summary>
Public Class SelectedResource

    Public Property Required As Boolean
    Public Property ResourceID As Guid
    Public Property RefID As String
    Public Property SerialNo As String
    Public Property ResourceTypeDsc As String
End Class
