Public Class TortenixSearchBox
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub DoSearchEventHandler(sender As Object, e As EventArgs)
    Public Event DoSearch As DoSearchEventHandler

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Dock = Windows.Forms.DockStyle.Fill
    End Sub

    Sub Display(ByVal searchButtonText As String)
        Display(searchButtonText, "")
    End Sub
    Sub Display(ByVal searchButtonText As String, Summary As String)
        btnSearch.Text = searchButtonText
        txtSearchSummary.Text = Summary
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Sender is the button, not this panel, so handlers must not cast it to TortenixSearchBox.
        RaiseEvent DoSearch(sender, e)
    End Sub

    ''' <summary>
    ''' Text maps to the summary box; the button caption changes only through Display.
    ''' </summary>
    Public Overrides Property Text As String
        Get
            Return Me.txtSearchSummary.Text
        End Get
        Set(value As String)
            Me.txtSearchSummary.Text = value
        End Set
    End Property
End Class
