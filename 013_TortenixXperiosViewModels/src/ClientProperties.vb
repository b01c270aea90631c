Namespace Global.Tortenix.Xperios.Client

    ''' <summary>
    ''' What the user has picked in the client, for the lookups that select it when they load.
    ''' </summary>
    Public Class Properties

        ''' <summary>
        ''' The known issue a known-issue lookup selects when it loads. Guid.Empty (none) until
        ''' set.
        ''' </summary>
        Public Shared Property SelectedKnownIssue As Guid

    End Class

End Namespace
