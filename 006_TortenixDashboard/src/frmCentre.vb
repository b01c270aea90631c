Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for centres: the centres where tuition is held, the area, department and funding each falls under, and how it is billed.
''' A contact's ID opens the card too: with no such record yet, a new one is built round that
''' contact and the first save makes it.
''' </summary>
Public Class frmCentre

    Private tblCentre As tblCentre

    ''' <summary>Raised after a save, so a contact card that opened this one reloads its roles.</summary>
    Public Event UpdateContact()

    ''' <summary>
    ''' True when the ID matched a contact but no record, so the first save creates the record.
    ''' </summary>
    Private ConvertFromContact As Boolean

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Centre"
    End Sub

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Fill the lookups.
        ComboLookup.LookupArea(cbxArea)
        ComboLookup.LookupDepartment(cbxDepartment)
        ComboLookup.LookupFunding(cbxFunding)
        ComboLookup.LookupBillingType(cbxBillingType)
        ComboLookup.LookupContactList(cbxManager)
        ComboLookup.LookupProspectus(cbxProspectusID)

        'Prepare the communications menu items
        DefineCommunicationAndExtractMenuItems("{ContactName}", "Centres", Common.PluginDefinition.GetCommunicationInfo("tblCentre"))

        'Add any changes event handlers here.
        AddHandler txtName.Modified, AddressOf FormDataChanged
        AddHandler txtAddress.Modified, AddressOf FormDataChanged
        AddHandler txtLandLine1.TextChanged, AddressOf FormDataChanged
        AddHandler txtMobile1.TextChanged, AddressOf FormDataChanged
        AddHandler txtEmail.TextChanged, AddressOf FormDataChanged
        AddHandler cbxArea.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxDepartment.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxFunding.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxBillingType.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxManager.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxProspectusID.ValueChanged, AddressOf FormDataChanged
        AddHandler rtfNotes.ValueChanged, AddressOf FormDataChanged

        Me.ActiveControl = txtName
    End Sub

    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As System.Guid) As Guid
        Me.txtName.Focus()
        Me.CurDisplayType = DisplayType

        If ID = Guid.Empty Then
            tblCentre = New tblCentre
            tblCentre.tblContactByCentreID.Individual = False
            Me.Exists = False
            Me.ConvertFromContact = False
            PadlockExtender1.SetEnablePadlock(Me.txtName, CoreV4.EnableType.Enabled)
        Else
            Try
                SyncLookupView(ID)

                Using proxy As New Centre(Common.ConnectionKey)
                    tblCentre = proxy.GetCentre(ID)
                End Using

                ' No record for the ID means the ID is a contact's: a new record is built round it.
                If tblCentre Is Nothing Then
                    tblCentre = New tblCentre
                    ConvertFromContact = True
                Else
                    ConvertFromContact = False
                End If

                If ConvertFromContact OrElse tblCentre.tblContactByCentreID Is Nothing Then
                    Using objContact As New Contact(CoreV4.Common.ConnectionKey)
                        tblCentre.tblContactByCentreID = objContact.GetContact(ID)
                    End Using
                End If

                Me.Exists = True
                PadlockExtender1.SetEnablePadlock(Me.txtName, CoreV4.EnableType.DoNotChange)

            Catch ex As Exception
                CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Centre")
                Return Nothing
            End Try
        End If

        If tblCentre Is Nothing OrElse tblCentre.tblContactByCentreID Is Nothing Then
            tblCentre = New tblCentre
            tblCentre.tblContactByCentreID.Individual = False
            Me.Exists = False
            Me.ConvertFromContact = False
        End If
        ID = tblCentre.CentreID

        Me.RecordCardDTO = tblCentre

        DisplayData()

        Return ID
    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        Using proxy As New Centre(CoreV4.Common.ConnectionKey)
            Return proxy.ValidateCentre(tblCentre)
        End Using
    End Function

    Public Overrides Function UpdateOK() As Boolean
        Try
            If Me.CurDisplayType = formDisplayType.Searching AndAlso tblCentre.ChangeTracker.State <> ObjectState.Deleted Then
                Dim tmpLookup As dtoCentreLookup
                If Exists AndAlso Not ConvertFromContact Then
                    tmpLookup = CType(LKbm.Current, dtoCentreLookup)
                Else
                    tmpLookup = New dtoCentreLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblCentre.CentreID
                tmpLookup.Name = tblCentre.tblContactByCentreID.ContactName
                tmpLookup.AddressLine1 = tblCentre.tblContactByCentreID.AddressLine1
                tmpLookup.AddressLine2 = tblCentre.tblContactByCentreID.AddressLine2
                tmpLookup.Town = tblCentre.tblContactByCentreID.Town
                tmpLookup.County = tblCentre.tblContactByCentreID.County
                tmpLookup.PostCode = tblCentre.tblContactByCentreID.PostCode
                tmpLookup.TelNo = tblCentre.tblContactByCentreID.LandLine1
                tmpLookup.AreaDsc = cbxArea.Text
                tmpLookup.DepartmentDsc = cbxDepartment.Text
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos
            End If

            Using proxy As New Centre(Common.ConnectionKey)
                proxy.UpdateCentre(UpdateContext, tblCentre)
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
        With tblCentre.tblContactByCentreID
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
        cbxArea.Value = tblCentre.Area
        cbxDepartment.Value = tblCentre.Department
        cbxFunding.Value = tblCentre.Funding
        cbxBillingType.Value = tblCentre.BillingType
        cbxManager.Value = tblCentre.Manager
        cbxProspectusID.Value = tblCentre.ProspectusID

        ' A card converted from a contact counts as unsaved.
        Modified = ConvertFromContact
    End Sub

    Public Overrides Sub UpdateData()
        With tblCentre.tblContactByCentreID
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
        If TypeOf cbxArea.Value Is Guid Then tblCentre.Area = DirectCast(cbxArea.Value, Guid)
        If TypeOf cbxDepartment.Value Is Guid Then tblCentre.Department = DirectCast(cbxDepartment.Value, Guid)
        If TypeOf cbxFunding.Value Is Guid Then tblCentre.Funding = DirectCast(cbxFunding.Value, Guid)
        If TypeOf cbxBillingType.Value Is Guid Then tblCentre.BillingType = DirectCast(cbxBillingType.Value, Guid)
        If cbxManager.Value Is Nothing OrElse Not TypeOf cbxManager.Value Is Guid Then
            tblCentre.Manager = Nothing
        Else
            tblCentre.Manager = DirectCast(cbxManager.Value, Guid)
        End If
        If cbxProspectusID.Value Is Nothing OrElse Not TypeOf cbxProspectusID.Value Is Guid Then
            tblCentre.ProspectusID = Nothing
        Else
            tblCentre.ProspectusID = DirectCast(cbxProspectusID.Value, Guid)
        End If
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
