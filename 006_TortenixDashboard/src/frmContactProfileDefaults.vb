''' <summary>
''' Shows and saves five publish-profile controls, one per contact kind. On load it calls
''' InitialiseFunction, then has each control display using the form's function key and its own
''' one-letter code. Any control's ProfileModified event sets the inherited Modified flag, and
''' UpdateOK asks every control to update its profile before clearing that flag.
''' </summary>
Public Class frmContactProfileDefaults
    Inherits frmSingleBase

    Protected Overrides Sub SetFunctionKey()
        ' The key set here is passed to every Display call in the load handler.
        m_FunctionKey = "ContactProfileDefaults"
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
    Public Overrides Function UpdateOK() As Boolean

        TortenixPublishProfileTeacher.UpdateProfile()
        TortenixPublishProfileSchool.UpdateProfile()
        TortenixPublishProfilePayer.UpdateProfile()
        TortenixPublishProfilePupil.UpdateProfile()
        TortenixPublishProfileParent.UpdateProfile()
        Modified = False
        Return True
    End Function
    Private Sub frmContactProfileDefaults_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
        ' All five calls share the function key and Nothing, differing only in control and letter
        ' code.
        TortenixPublishProfileTeacher.Display(m_FunctionKey, "T", Nothing)
        TortenixPublishProfileSchool.Display(m_FunctionKey, "S", Nothing)
        TortenixPublishProfilePayer.Display(m_FunctionKey, "D", Nothing)
        TortenixPublishProfilePupil.Display(m_FunctionKey, "P", Nothing)
        TortenixPublishProfileParent.Display(m_FunctionKey, "Y", Nothing)
        ' Cleared after display so freshly loaded values do not count as changes.
        Modified = False
    End Sub

    Private Sub TortenixUserPublishProfileParent_ProfileModified(sender As Object, e As EventArgs) Handles TortenixPublishProfileParent.ProfileModified
        Modified = True
    End Sub

    Private Sub TortenixUserPublishProfilePayer_ProfileModified(sender As Object, e As EventArgs) Handles TortenixPublishProfilePayer.ProfileModified
        Modified = True
    End Sub

    Private Sub TortenixUserPublishProfilePupil_ProfileModified(sender As Object, e As EventArgs) Handles TortenixPublishProfilePupil.ProfileModified
        Modified = True
    End Sub

    Private Sub TortenixUserPublishProfileSchool_ProfileModified(sender As Object, e As EventArgs) Handles TortenixPublishProfileSchool.ProfileModified
        Modified = True
    End Sub

    Private Sub TortenixUserPublishProfileTeacher_ProfileModified(sender As Object, e As EventArgs) Handles TortenixPublishProfileTeacher.ProfileModified
        Modified = True
    End Sub
End Class
