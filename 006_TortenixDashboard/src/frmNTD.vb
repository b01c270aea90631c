Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for non trade debtors: the non trade debtors.
''' A contact's ID opens the card too: with no such record yet, a new one is built round that
''' contact and the first save makes it.
''' </summary>
Public Class frmNTD

    Private tblNTD As tblNTD

    ''' <summary>Raised after a save, so a contact card that opened this one reloads its roles.</summary>
    Public Event UpdateContact()

    ''' <summary>
    ''' True when the ID matched a contact but no record, so the first save creates the record.
    ''' </summary>
    Private ConvertFromContact As Boolean

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "NTD"
    End Sub

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Prepare the communications menu items
        DefineCommunicationAndExtractMenuItems("{ContactName}", "Non Trade Debtors", Common.PluginDefinition.GetCommunicationInfo("tblNTD"))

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
            tblNTD = New tblNTD
            tblNTD.tblContact.Individual = False
            Me.Exists = False
            Me.ConvertFromContact = False
            PadlockExtender1.SetEnablePadlock(Me.txtName, CoreV4.EnableType.Enabled)
        Else
            Try
                SyncLookupView(ID)

                Using proxy As New NTD(Common.ConnectionKey)
                    tblNTD = proxy.GetNTD(ID)
                End Using

                ' No record for the ID means the ID is a contact's: a new record is built round it.
                If tblNTD Is Nothing Then
                    tblNTD = New tblNTD
                    ConvertFromContact = True
                Else
                    ConvertFromContact = False
                End If

                If ConvertFromContact OrElse tblNTD.tblContact Is Nothing Then
                    Using objContact As New Contact(CoreV4.Common.ConnectionKey)
                        tblNTD.tblContact = objContact.GetContact(ID)
                    End Using
                End If

                Me.Exists = True
                PadlockExtender1.SetEnablePadlock(Me.txtName, CoreV4.EnableType.DoNotChange)

            Catch ex As Exception
                CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Non Trade Debtor")
                Return Nothing
            End Try
        End If

        If tblNTD Is Nothing OrElse tblNTD.tblContact Is Nothing Then
            tblNTD = New tblNTD
            tblNTD.tblContact.Individual = False
            Me.Exists = False
            Me.ConvertFromContact = False
        End If
        ID = tblNTD.NTD

        Me.RecordCardDTO = tblNTD

        DisplayData()

        Return ID
    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        Using proxy As New NTD(CoreV4.Common.ConnectionKey)
            Return proxy.ValidateNTD(tblNTD)
        End Using
    End Function

    Public Overrides Function UpdateOK() As Boolean
        Try
            If Me.CurDisplayType = formDisplayType.Searching AndAlso tblNTD.ChangeTracker.State <> ObjectState.Deleted Then
                Dim tmpLookup As dtoNTDLookup
                If Exists AndAlso Not ConvertFromContact Then
                    tmpLookup = CType(LKbm.Current, dtoNTDLookup)
                Else
                    tmpLookup = New dtoNTDLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblNTD.NTD
                tmpLookup.ContactName = tblNTD.tblContact.ContactName
                tmpLookup.ContactLastName = tblNTD.tblContact.LastName
                tmpLookup.ContactFirstName = tblNTD.tblContact.FirstName
                tmpLookup.AddressLine1 = tblNTD.tblContact.AddressLine1
                tmpLookup.AddressLine2 = tblNTD.tblContact.AddressLine2
                tmpLookup.Town = tblNTD.tblContact.Town
                tmpLookup.County = tblNTD.tblContact.County
                tmpLookup.PostCode = tblNTD.tblContact.PostCode
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos
            End If

            Using proxy As New NTD(Common.ConnectionKey)
                proxy.UpdateNTD(UpdateContext, tblNTD)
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
        With tblNTD.tblContact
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
        With tblNTD.tblContact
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
