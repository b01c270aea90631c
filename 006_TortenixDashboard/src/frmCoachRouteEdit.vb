' Modal dialog that edits the coach route and stop for one record through an embedded route
' control. Display loads the control, sets the caption and blocks until the dialog closes. Any
' change in the control marks the form modified. ApplyChanges raises CoachRouteModified with the
' record ID and the control itself, so the listener reads the selection from it.
Imports System.Windows.Forms
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Public Class frmCoachRouteEdit
    Inherits frmEditBase

    Private m_RecordId As Guid

    Public Event CoachRouteModified(ByVal RecordId As Guid, ByVal TortenixCoachRoute As TortenixCoachRoute)

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "CoachRouteEdit"
    End Sub

    Public Overrides Sub ApplyChanges()
        RaiseEvent CoachRouteModified(m_RecordId, TortenixCoachRoute1)
        ' Cleared before closing so the form is not left marked as modified.
        Modified = False
        Me.Close()
    End Sub

    Public Sub Display(ByVal RecordId As Guid, ByVal DisplayText As String, ByVal CoachRoute As Guid?, ByVal CoachRouteStop As Guid?)
        m_RecordId = RecordId

        TortenixCoachRoute1.Display(CoachRoute, CoachRouteStop)

        lblEditText.Text = DisplayText

        Me.ShowDialog()
    End Sub


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler TortenixCoachRoute1.FormDataChanged, AddressOf formDataChanged
    End Sub

    Private Sub formDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub

End Class
