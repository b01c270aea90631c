''' <summary>
''' Wraps one frmHelp window and shows it to the caller, who can reach it by reference across
''' application domains because the class inherits MarshalByRefObject. LoadHelp creates the form on
''' first use and only shows it again while it stays open. When the form closes, FormClosed drops
''' the reference and raises HelpClosed, so the next LoadHelp builds a fresh form. The form's
''' DocumentRequest is re-raised with this object as sender. Invoke calls any method by name through
''' reflection.
''' </summary>
Public Class Help
    Inherits MarshalByRefObject


    Public Event HelpClosed(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DocumentRequest(ByVal sender As Object, ByVal e As HelpDocumentRequest_EventArgs)

    Private WithEvents DisplayForm As frmHelp

    ''' <summary>
    ''' With no open form, reads return an empty string and writes are ignored.
    ''' </summary>
    Public Property URL As String
        Get
            If DisplayForm Is Nothing Then
                URL = ""
            Else
                URL = DisplayForm.URL
            End If
        End Get
        Set(value As String)
            If DisplayForm IsNot Nothing Then DisplayForm.URL = value
        End Set
    End Property

    Public Sub LoadHelp(ByVal HelpSiteURL As String, ByVal HelpName As String)
        If DisplayForm Is Nothing Then
            DisplayForm = New frmHelp
            ' Display runs only for a new form, so a later call with a different HelpSiteURL just
            ' re-shows the existing window.
            DisplayForm.Display(HelpSiteURL, HelpName, "")
        End If
        DisplayForm.Show()
    End Sub

    Public Sub Close()
        If DisplayForm IsNot Nothing Then DisplayForm.Close()
    End Sub

    Private Sub DisplayForm_DocumentRequest(ByVal sender As Object, ByVal e As HelpDocumentRequest_EventArgs) Handles DisplayForm.DocumentRequest
        RaiseEvent DocumentRequest(Me, e)
    End Sub

    Private Sub DisplayForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles DisplayForm.FormClosed
        DisplayForm = Nothing
        RaiseEvent HelpClosed(Me, New EventArgs)
    End Sub

    Public Sub SetURL(ByVal URL As String)
        Me.URL = URL
    End Sub

    Public Function Invoke(ByVal lcMethod As String, ByRef Parameters() As Object) As Object
        Return Me.GetType.InvokeMember(lcMethod, Reflection.BindingFlags.InvokeMethod, Nothing, Me, Parameters)
    End Function

End Class
