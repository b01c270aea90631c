''' <summary>
''' What the signed-in user works under, for the lookups that select it when they load.
''' </summary>
Public Class XperiosApp

    ''' <summary>
    ''' The user's own department: a department lookup selects it when it loads. Guid.Empty
    ''' (none) until set.
    ''' </summary>
    Public Shared Property Department As Guid

End Class
