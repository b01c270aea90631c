Public Class frmNonWorkingTime

    Private Delegate Sub dModifiedCallBack()

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Whether pending changes can be saved is decided entirely by the hosted editor.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        Return TortenixNonWorkingTime.UpdateOk()
    End Function

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "NonWorkingTime"
    End Sub

    Private Sub frmNonWorkingTime_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '###############################
        'Set / Initialise the Function Key for the form
        '###############################
        m_FunctionKey = "NonWorkingTime"

        InitialiseFunction()

        ' The editor receives the same function key assigned at the start of Load.
        TortenixNonWorkingTime.Display(m_FunctionKey)
    End Sub

End Class
