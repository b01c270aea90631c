''' <summary>
''' Edits the number of sessions and session length of one provision line. The ordered duration
''' follows sessions x length; the teacher duration starts equal to it and may be changed.
''' </summary>
Public Class frmProvisonDuration

    Public Event ProvisionDurationSelected(ByVal NoOfSessions As Integer, ByVal SessionDuration As Integer, ByVal OrderedDuration As Integer, ByVal TeacherDuration As Integer)
    Public Event TeacherDurationSelected(ByVal NoOfSessions As Integer, ByVal SessionDuration As Integer, ByVal OrderedDuration As Integer)

    ' Without a teacher duration (an allowance line) the dialog reports TeacherDurationSelected.
    Private m_WithTeacherDuration As Boolean

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "ProvisionDuration"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Sub Display(ByVal ProvisionDsc As String, ByVal NoOfSessions As Short, ByVal SessionDuration As Short, ByVal OrderedDuration As Short)
        m_WithTeacherDuration = False
        lblTeacherDuration.Visible = False
        numTeacherDuration.Visible = False
        ShowValues(ProvisionDsc, NoOfSessions, SessionDuration, OrderedDuration, OrderedDuration)
    End Sub

    Public Sub Display(ByVal ProvisionDsc As String, ByVal NoOfSessions As Short, ByVal SessionDuration As Short, ByVal OrderedDuration As Short, ByVal TeacherDuration As Short)
        m_WithTeacherDuration = True
        ShowValues(ProvisionDsc, NoOfSessions, SessionDuration, OrderedDuration, TeacherDuration)
    End Sub

    Private Sub ShowValues(ByVal ProvisionDsc As String, ByVal NoOfSessions As Short, ByVal SessionDuration As Short, ByVal OrderedDuration As Short, ByVal TeacherDuration As Short)
        lblProvisionDsc.Text = ProvisionDsc
        numNoOfSessions.Value = NoOfSessions
        numSessionDuration.Value = SessionDuration
        numOrderedDuration.Value = OrderedDuration
        numTeacherDuration.Value = TeacherDuration
        numOrderedDuration.ReadOnly = True
        Me.ShowDialog()
    End Sub

    Private Sub Sessions_ValueChanged(sender As Object, e As EventArgs) Handles numNoOfSessions.ValueChanged, numSessionDuration.ValueChanged
        Dim Ordered As Integer = CInt(numNoOfSessions.Value) * CInt(numSessionDuration.Value)
        ' The teacher duration follows while it still matches the ordered duration.
        If CInt(numTeacherDuration.Value) = CInt(numOrderedDuration.Value) Then numTeacherDuration.Value = Ordered
        numOrderedDuration.Value = Ordered
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If m_WithTeacherDuration Then
            RaiseEvent ProvisionDurationSelected(CInt(numNoOfSessions.Value), CInt(numSessionDuration.Value), CInt(numOrderedDuration.Value), CInt(numTeacherDuration.Value))
        Else
            RaiseEvent TeacherDurationSelected(CInt(numNoOfSessions.Value), CInt(numSessionDuration.Value), CInt(numOrderedDuration.Value))
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
