Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for repairers: the repairers that resources are sent to.
''' A contact's ID opens the card too: with no such record yet, a new one is built round that
''' contact and the first save makes it.
''' </summary>
Public Class frmRepairer

    Private tblRepairer As tblRepairer

    ''' <summary>Raised after a save, so a contact card that opened this one reloads its roles.</summary>
    Public Event UpdateContact()

    ''' <summary>
    ''' True when the ID matched a contact but no record, so the first save creates the record.
    ''' </summary>
    Private ConvertFromContact As Boolean

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Repairer"
    End Sub

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Prepare the communications menu items
        DefineCommunicationAndExtractMenuItems("{ContactName}", "Repairers", Common.PluginDefinition.GetCommunicationInfo("tblRepairer"))

        'Add any changes event handlers here.
        AddHandler txtName.Modified, AddressOf FormDataChanged
        AddHandler txtAddress.Modified, AddressOf FormDataChanged
        AddHandler txtLandLine1.TextChanged, AddressOf FormDataChanged
        AddHandler txtMobile1.TextChanged, AddressOf FormDataChanged
        AddHandler txtEmail.TextChanged, AddressOf FormDataChanged
        AddHandler rtfNotes.ValueChanged, AddressOf FormDataChanged

        Me.ActiveControl = txtName
    End Sub

    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As System.Guid) As Guid
        Me.txtName.Focus()
        Me.CurDisplayType = DisplayType

        If ID = Guid.Empty Then
            tblRepairer = New tblRepairer
            tblRepairer.tblContact.Individual = False
            Me.Exists = False
            Me.ConvertFromContact = False
            PadlockExtender1.SetEnablePadlock(Me.txtName, CoreV4.EnableType.Enabled)
        Else
            Try
                SyncLookupView(ID)

                Using proxy As New ResourceRepairs(Common.ConnectionKey)
                    tblRepairer = proxy.GetRepairer(ID)
                End Using

                ' No record for the ID means the ID is a contact's: a new record is built round it.
                If tblRepairer Is Nothing Then
                    tblRepairer = New tblRepairer
                    ConvertFromContact = True
                Else
                    ConvertFromContact = False
                End If

                If ConvertFromContact OrElse tblRepairer.tblContact Is Nothing Then
                    Using objContact As New Contact(CoreV4.Common.ConnectionKey)
                        tblRepairer.tblContact = objContact.GetContact(ID)
                    End Using
                End If

                Me.Exists = True
                PadlockExtender1.SetEnablePadlock(Me.txtName, CoreV4.EnableType.DoNotChange)

            Catch ex As Exception
                CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Repairer")
                Return Nothing
            End Try
        End If

        If tblRepairer Is Nothing OrElse tblRepairer.tblContact Is Nothing Then
            tblRepairer = New tblRepairer
            tblRepairer.tblContact.Individual = False
            Me.Exists = False
            Me.ConvertFromContact = False
        End If
        ID = tblRepairer.RepairerID

        Me.RecordCardDTO = tblRepairer

        DisplayData()

        Return ID
    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        If tblRepairer.tblContact.Individual = False AndAlso tblRepairer.tblContact.ContactName = "" Then Return "Please enter the Repairer's Name"
        If tblRepairer.tblContact.Individual AndAlso tblRepairer.tblContact.FirstName = "" AndAlso tblRepairer.tblContact.LastName = "" Then Return "Please enter the Repairer's Name"
        Return ""
    End Function

    Public Overrides Function UpdateOK() As Boolean
        Try
            If Me.CurDisplayType = formDisplayType.Searching AndAlso tblRepairer.ChangeTracker.State <> ObjectState.Deleted Then
                Dim tmpLookup As dtoRepairerLookup
                If Exists AndAlso Not ConvertFromContact Then
                    tmpLookup = CType(LKbm.Current, dtoRepairerLookup)
                Else
                    tmpLookup = New dtoRepairerLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblRepairer.RepairerID
                tmpLookup.ContactName = tblRepairer.tblContact.ContactName
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos
            End If

            Using proxy As New ResourceRepairs(Common.ConnectionKey)
                proxy.UpdateRepairer(UpdateContext, tblRepairer)
            End Using

            ' Raised only after a successful save.
            RaiseEvent UpdateContact()

            ConvertFromContact = False
            Modified = False
            Return True

        Catch ex As Exception
            CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Private Sub DisplayData()
        With tblRepairer.tblContact
            Me.txtName.Individual = .Individual
            If .Individual Then
                Me.txtName.Populate(.Title, .FirstName, .MiddleName, .LastName)
            Else
                Me.txtName.Text = .ContactName
            End If
            Me.txtAddress.Populate(.AddressLine1, .AddressLine2, .Town, .County, .Country, .PostCode)
            txtLandLine1.Text = .LandLine1
            txtMobile1.Text = .Mobile1
            txtEmail.Text = .Email
            rtfNotes.RTFText = .Notes
        End With

        ' A card converted from a contact counts as unsaved.
        Modified = ConvertFromContact
    End Sub

    Public Overrides Sub UpdateData()
        With tblRepairer.tblContact
            If .Individual Then
                .Title = txtName.Title
                .FirstName = txtName.FirstName
                .MiddleName = txtName.MiddleName
                .LastName = txtName.LastName
            Else
                .ContactName = txtName.Text
            End If
            .AddressLine1 = txtAddress.AddressLine1
            .AddressLine2 = txtAddress.AddressLine2
            .Town = txtAddress.Town
            .County = txtAddress.County
            .Country = txtAddress.Country
            .PostCode = txtAddress.PostCode
            .LandLine1 = txtLandLine1.Text
            .Mobile1 = txtMobile1.Text
            .Email = txtEmail.Text
            .Notes = rtfNotes.RTFText
        End With
    End Sub

    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()

        'Mark as modified if we popuated from contact
        Me.Modified = ConvertFromContact
    End Sub

    Private Sub txtLandLine1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLandLine1.Validating
        If Not CoreFunctions.ValidHomeTelNoCheck(txtLandLine1.Text) Then e.Cancel = True
    End Sub

    Private Sub txtMobile1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMobile1.Validating
        If Not CoreFunctions.ValidMobTelNoCheck(txtMobile1.Text) Then e.Cancel = True
    End Sub

End Class
