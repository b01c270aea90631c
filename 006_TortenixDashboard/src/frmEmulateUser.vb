' A modal picker that chooses which user login to act as. The choice is left in the public
' UserDomainLogin field, which callers read after Display returns. The chargeable checkbox
' replaces the choice with the support account name and hides the picker.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Public Class frmEmulateUser
    Inherits Tortenix.CoreV4.frmBase

    Public UserDomainLogin As String

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = "Emulate User"
    End Sub

    Public Sub Display()

        Dim UserList As New List(Of dtoUserLookup)
        Dim FinalUserList As List(Of dtoUserLookup)
        Using tUser As New User(Common.ConnectionKey)
            UserList = tUser.UserLk(False, True)
        End Using
        ' Users with an empty login are dropped. In VB a Nothing string also equals "", so those
        ' are removed as well.
        FinalUserList = UserList.Where(Function(O) O.DomainLoginID <> "").ToList
        ' Bindings are cleared before the new list and member names are set.
        cbxUser.DataSource = Nothing
        cbxUser.DisplayMember = ""
        cbxUser.ValueMember = ""

        cbxUser.DataSource = FinalUserList
        cbxUser.DisplayMember = "DomainLoginID"
        cbxUser.ValueMember = "DomainLoginID"
        cbxUser.DisplayLayout.Bands(0).Columns("ID").Hidden = True
        ' IIf keeps the login column at least 150 pixels wide.
        cbxUser.DisplayLayout.Bands(0).Columns("DomainLoginID").Width = IIf(cbxUser.Width < 150, 150, cbxUser.Width)
        ' Every column except the login is hidden, so the drop-down shows logins only.
        cbxUser.DisplayLayout.Bands(0).Columns("UserEmailAddress").Hidden = True
        cbxUser.DisplayLayout.Bands(0).Columns("Title").Hidden = True
        cbxUser.DisplayLayout.Bands(0).Columns("FirstName").Hidden = True
        cbxUser.DisplayLayout.Bands(0).Columns("LastName").Hidden = True
        cbxUser.DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        cbxUser.DisplayLayout.Bands(0).Columns("AllowBackOfficeAccess").Hidden = True

        ' Blocks until the form closes. The OK button only closes the form and sets no
        ' DialogResult.
        Me.ShowDialog()
    End Sub

    Private Sub cbxUser_ValueChanged(sender As Object, e As EventArgs) Handles cbxUser.ValueChanged
        Me.UserDomainLogin = cbxUser.Value
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub chkChargeable_CheckedChanged(sender As Object, e As EventArgs) Handles chkChargeable.CheckedChanged
        If chkChargeable.Checked Then
            cbxUser.Visible = False
            lblEmulateUser.Visible = False
            ' This is the same name CheckLicence exempts from licence counting. Unchecking the box
            ' only shows the picker again; the support name stays until another user is picked.
            UserDomainLogin = "TortenixSupport"
        Else
            cbxUser.Visible = True
            lblEmulateUser.Visible = True
        End If

    End Sub
End Class
