Namespace Models

    ''' <summary>
    ''' The values are distinct powers of two, so states can be combined and tested with And.
    ''' </summary>
    <Flags()>
    Public Enum ObjectState
        Unchanged = 1
        Added = 2
        Modified = 4
        Deleted = 8
        ' A new record, as the dashboard's allocation form names it.
        [New] = Added
    End Enum

End Namespace
