' What the TransferedFrom_TuitionApplicantLK getter (.47.2) reads its lookup through: the table's
' lookup cache, the data context its select runs in and the user's security groups it hands the
' lookup it makes.
Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' The TransferedFrom lookups of the tuition application table's rows, by ID: one table of
    ''' applications in this program, so the class holds it and its rows share it.
    ''' </summary>
    Friend Shared ReadOnly _TransferedFrom_TuitionApplicantLKTableLKCache As New TablesLKCacheCollection

    ''' <summary>
    ''' The data context this row's lookup selects run in (the master or local database, as the
    ''' row uses).
    ''' </summary>
    Private ReadOnly Property _TortenixContext As TortenixContext
        Get
            Return New TortenixContext(Me.UseMaster)
        End Get
    End Property

    ''' <summary>
    ''' The signed-in user's rights.
    ''' </summary>
    Public ReadOnly Property UserSecurityGroups As List(Of UserRightModel)
        Get
            Return XperiosViewModel.CurrentUserModel?.UserRightModels
        End Get
    End Property

End Class
