Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for creditors: the suppliers that are paid, their bank details and credit limit.
''' A contact's ID opens the card too: with no such record yet, a new one is built round that
''' contact and the first save makes it.
''' </summary>
Public Class frmCreditor

    Private tblCreditor As tblCreditor

    ''' <summary>Raised after a save, so a contact card that opened this one reloads its roles.</summary>
    Public Event UpdateContact()

    ''' <summary>
    ''' True when the ID matched a contact but no record, so the first save creates the record.
    ''' </summary>
    Private ConvertFromContact As Boolean

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Creditor"
    End Sub

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Prepare the communications menu items
        DefineCommunicationAndExtractMenuItems("{ContactName}", "Creditors", Common.PluginDefinition.GetCommunicationInfo("tblCreditor"))

        'Add any changes event handlers here.
        AddHandler txtName.Modified, AddressOf FormDataChanged
        AddHandler txtAddress.Modified, AddressOf FormDataChanged
        AddHandler txtLandLine1.TextChanged, AddressOf FormDataChanged
        AddHandler txtMobile1.TextChanged, AddressOf FormDataChanged
        AddHandler txtEmail.TextChanged, AddressOf FormDataChanged
        AddHandler txtPayName.TextChanged, AddressOf FormDataChanged
        AddHandler txtAccountNo.TextChanged, AddressOf FormDataChanged
        AddHandler txtBankName.TextChanged, AddressOf FormDataChanged
        AddHandler txtBankSort.TextChanged, AddressOf FormDataChanged
        AddHandler txtBankAcc.TextChanged, AddressOf FormDataChanged
        AddHandler numCreditLimit.ValueChanged, AddressOf FormDataChanged
        AddHandler rtfNotes.ValueChanged, AddressOf FormDataChanged

        Me.ActiveControl = txtName
    End Sub

    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As System.Guid) As Guid
        Me.txtName.Focus()
        Me.CurDisplayType = DisplayType

        If ID = Guid.Empty Then
            tblCreditor = New tblCreditor
            tblCreditor.tblContact.Individual = False
            Me.Exists = False
            Me.ConvertFromContact = False
            PadlockExtender1.SetEnablePadlock(Me.txtName, CoreV4.EnableType.Enabled)
        Else
            Try
                SyncLookupView(ID)

                Using proxy As New Creditor(Common.ConnectionKey)
                    tblCreditor = proxy.GetCreditor(ID)
                End Using

                ' No record for the ID means the ID is a contact's: a new record is built round it.
                If tblCreditor Is Nothing Then
                    tblCreditor = New tblCreditor
                    ConvertFromContact = True
                Else
                    ConvertFromContact = False
                End If

                If ConvertFromContact OrElse tblCreditor.tblContact Is Nothing Then
                    Using objContact As New Contact(CoreV4.Common.ConnectionKey)
                        tblCreditor.tblContact = objContact.GetContact(ID)
                    End Using
                End If

                Me.Exists = True
                PadlockExtender1.SetEnablePadlock(Me.txtName, CoreV4.EnableType.DoNotChange)

            Catch ex As Exception
                CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Creditor")
                Return Nothing
            End Try
        End If

        If tblCreditor Is Nothing OrElse tblCreditor.tblContact Is Nothing Then
            tblCreditor = New tblCreditor
            tblCreditor.tblContact.Individual = False
            Me.Exists = False
            Me.ConvertFromContact = False
        End If
        ID = tblCreditor.Creditor

        Me.RecordCardDTO = tblCreditor

        DisplayData()

        Return ID
    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        Using proxy As New Creditor(CoreV4.Common.ConnectionKey)
            Return proxy.ValidateCreditor(tblCreditor)
        End Using
    End Function

    Public Overrides Function UpdateOK() As Boolean
        Try
            If Me.CurDisplayType = formDisplayType.Searching AndAlso tblCreditor.ChangeTracker.State <> ObjectState.Deleted Then
                Dim tmpLookup As dtoCreditorLookup
                If Exists AndAlso Not ConvertFromContact Then
                    tmpLookup = CType(LKbm.Current, dtoCreditorLookup)
                Else
                    tmpLookup = New dtoCreditorLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblCreditor.Creditor
                tmpLookup.ContactName = tblCreditor.tblContact.ContactName
                tmpLookup.ContactLastName = tblCreditor.tblContact.LastName
                tmpLookup.ContactFirstName = tblCreditor.tblContact.FirstName
                tmpLookup.ContactTitle = tblCreditor.tblContact.Title
                tmpLookup.AddressLine1 = tblCreditor.tblContact.AddressLine1
                tmpLookup.AddressLine2 = tblCreditor.tblContact.AddressLine2
                tmpLookup.Town = tblCreditor.tblContact.Town
                tmpLookup.County = tblCreditor.tblContact.County
                tmpLookup.PostCode = tblCreditor.tblContact.PostCode
                tmpLookup.TelNo = tblCreditor.tblContact.LandLine1
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos
            End If

            Using proxy As New Creditor(Common.ConnectionKey)
                proxy.UpdateCreditor(UpdateContext, tblCreditor)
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
        With tblCreditor.tblContact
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
        txtPayName.Text = tblCreditor.PayName
        txtAccountNo.Text = tblCreditor.AccountNo
        txtBankName.Text = tblCreditor.BankName
        txtBankSort.Text = tblCreditor.BankSort
        txtBankAcc.Text = tblCreditor.BankAcc
        numCreditLimit.Value = tblCreditor.CreditLimit

        ' A card converted from a contact counts as unsaved.
        Modified = ConvertFromContact
    End Sub

    Public Overrides Sub UpdateData()
        With tblCreditor.tblContact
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
        tblCreditor.PayName = txtPayName.Text
        tblCreditor.AccountNo = txtAccountNo.Text
        tblCreditor.BankName = txtBankName.Text
        tblCreditor.BankSort = txtBankSort.Text
        tblCreditor.BankAcc = txtBankAcc.Text
        tblCreditor.CreditLimit = CInt(numCreditLimit.Value)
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
