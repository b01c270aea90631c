''' <summary>
''' Borderless form that PropertyColorEditorService shows beside the property grid to host an
''' editor's dropdown control. Closing it hides the control, which ends the service's modal loop;
''' Escape closes it as cancelled, Enter or a click elsewhere as accepted.
''' </summary>
Class PropertyDropDownHostForm
    Inherits Form

    Private m_Control As Control
    Private m_Canceled As Boolean

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        Me.TopMost = True
        Me.KeyPreview = True
    End Sub

    Public ReadOnly Property Canceled() As Boolean
        Get
            Return m_Canceled
        End Get
    End Property

    Public Sub SetControl(ByVal control As Control)
        m_Control = control
        Me.Controls.Add(control)
    End Sub

    Public Sub CloseDropDown()
        If m_Control IsNot Nothing Then m_Control.Visible = False
        Me.Hide()
    End Sub

    Protected Overrides Sub OnDeactivate(ByVal e As EventArgs)
        MyBase.OnDeactivate(e)
        CloseDropDown()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyCode = Keys.Escape Then
            m_Canceled = True
            CloseDropDown()
        ElseIf e.KeyCode = Keys.Enter Then
            CloseDropDown()
        End If
    End Sub

End Class
