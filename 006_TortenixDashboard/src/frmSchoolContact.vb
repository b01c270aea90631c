''' <summary>
''' Edits a contact in a modal dialog. Display copies the contact into the controls, keeps it and
''' shows the form. UpdateData writes the control values back into that same object, and UpdateOK
''' hands it to SchoolContactSave handlers, so both depend on Display having run first.
''' </summary>
Public Class frmSchoolContact
    Inherits frmSingleBase

    Private m_tblContact As Tortenix.DataObject.Models.tblContact

    Public Event SchoolContactSave(tblContact As Tortenix.DataObject.Models.tblContact)

    Public Sub Display(tblContact As Tortenix.DataObject.Models.tblContact)
        Me.InitialiseFunction()
        With tblContact
            Me.TortenixName1.Populate(.Title, .FirstName, .MiddleName, .LastName)
            Me.txtEmail.Text = .Email
            Me.txtPhone.Text = .LandLine1
            Me.txtPosition.Text = .Position
            ' Stored before ShowDialog, since UpdateData and UpdateOK use it while the dialog is
            ' open.
            Me.m_tblContact = tblContact
        End With
        Me.ShowDialog()
    End Sub

    Public Overrides Sub UpdateData()
        With Me.m_tblContact
            .Email = Me.txtEmail.Text
            .Position = Me.txtPosition.Text
            .LandLine1 = Me.txtPhone.Text
            .Title = Me.TortenixName1.Title
            .FirstName = Me.TortenixName1.FirstName
            .MiddleName = Me.TortenixName1.MiddleName
            .LastName = Me.TortenixName1.LastName
        End With
    End Sub

    Public Overrides Function UpdateOK() As Boolean
        RaiseEvent SchoolContactSave(Me.m_tblContact)
        ' Always succeeds; no field is checked here.
        Return True
    End Function
End Class
