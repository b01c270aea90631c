Option Explicit On
Option Infer On

Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' Form to maintain an employee's details.
''' </summary>
''' <remarks></remarks>
Public Class frmEmployee

#Region "Local Variables"
  Private tblEmployee As tblEmployee
#End Region

  Public Event UpdateContact()

#Region "Local variables"
  ''' <summary>
  ''' True when the ID matched a contact but no employee, so the first save creates the employee.
  ''' </summary>
  Private ConvertFromContact As Boolean
  Private NumberEntered As Boolean
#End Region

  Private Delegate Sub dShowPopupMenu(ByVal Key As String)

#Region "Base Class Overrides"

    ''' <summary>
    ''' Sets the function key for this form
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Employee"
    End Sub
#End Region

#Region "Public Properties"
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Prepare the communications menu items
        DefineCommunicationAndExtractMenuItems("{Employee}", "Employees", Common.PluginDefinition.GetCommunicationInfo("tblEmployee"))

        ' Add any initialization after the InitializeComponent() call.
        Dim Dashboard As RibbonTab = Me.AddRibbonTab("Notes", "Notes", False)
        Me.TortenixRichTextEditor1.BuildRibbon("Notes_", Dashboard, New dShowPopupMenu(AddressOf ShowPopupMenu))

        'Add any changes event handlers here.
        AddHandler txtBankSort.TextChanged, AddressOf FormDataChanged
        AddHandler txtBankAcc.TextChanged, AddressOf FormDataChanged
        AddHandler txtBankName.TextChanged, AddressOf FormDataChanged
        AddHandler txtName.Modified, AddressOf FormDataChanged
        AddHandler txtAddress.Modified, AddressOf FormDataChanged
        AddHandler txtLandLine1.TextChanged, AddressOf FormDataChanged
        AddHandler txtMobile1.TextChanged, AddressOf FormDataChanged
        AddHandler txtEmail.TextChanged, AddressOf FormDataChanged
        AddHandler TortenixRichTextEditor1.TextChanged, AddressOf FormDataChanged

        'This is a kludge to force the text to be correctly aligned in the email address text box
        Me.ActiveControl = txtBankSort
        Me.ActiveControl = txtBankAcc
        Me.ActiveControl = txtBankName
        Me.ActiveControl = txtName
        Me.ActiveControl = txtAddress
        Me.ActiveControl = txtLandLine1
        Me.ActiveControl = txtMobile1
        Me.ActiveControl = txtEmail
        Me.ActiveControl = Me.TortenixRichTextEditor1

    End Sub
#End Region

#Region "Interface Implementation"
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As System.Guid) As Guid
        Me.txtLandLine1.Focus()
        'Set this.CurDisplayType of form
        Me.CurDisplayType = DisplayType

        ' Guid.Empty means a new, empty employee whose name can be edited.
        If ID = Guid.Empty Then
            tblEmployee = New tblEmployee
            Me.Exists = False
            Me.ConvertFromContact = False
            PadlockExtender1.SetEnablePadlock(Me.txtName, CoreV4.EnableType.Enabled)

        Else
            Try
                SyncLookupView(ID)

                Using objEmployee As New Employee(Common.ConnectionKey)
                    tblEmployee = objEmployee.GetEmployee(ID)
                End Using

                ' GetEmployee returns Nothing when the ID has a contact but no employee record
                ' yet. A new employee is then built around that contact, and ConvertFromContact
                ' marks the card for saving.
                If tblEmployee Is Nothing Then
                    tblEmployee = New tblEmployee
                    ConvertFromContact = True
                Else
                    ConvertFromContact = False
                End If

                ' The contact is fetched with the same ID as the employee, so an employee and its
                ' contact share one key.
                Using objContact As New Contact(CoreV4.Common.ConnectionKey)
                    tblEmployee.tblContact = objContact.GetContact(ID)
                End Using

                Me.Exists = True
                ' Existing records keep the name padlock as it is. New records (above) get it
                ' enabled.
                PadlockExtender1.SetEnablePadlock(Me.txtName, CoreV4.EnableType.DoNotChange)

            Catch ex As Exception
                CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Employee")
                ' Returning Nothing from a Guid function gives Guid.Empty to the caller, which
                ' signals that the load failed.
                Return Nothing
            End Try
        End If

        If tblEmployee Is Nothing Then
            tblEmployee = New tblEmployee
            Me.Exists = False
            Me.ConvertFromContact = False
        End If
        ' The returned ID comes from the loaded or new record, not from the argument.
        ID = tblEmployee.Employee

        'Set the Record Card DTO
        Me.RecordCardDTO = tblEmployee

        ' DisplayData sets control text, which fires the TextChanged and Modified handlers added
        ' in the constructor. Modified is therefore reset at the end of DisplayData.
        DisplayData()

        Return ID
    End Function

    ''' <summary>
    ''' Event handler used to flag when the details on the form have changed.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        Using der As New Employee(CoreV4.Common.ConnectionKey)
            Return der.ValidateEmployee(tblEmployee)
        End Using
    End Function

    Public Overrides Function UpdateOK() As Boolean
        Try
            'If the record does not exist, then add the emp # to the select list of employee
            If Me.CurDisplayType = formDisplayType.Change Then
                ' A record marked for deletion is not written back into the lookup list.
                If tblEmployee.ChangeTracker.State <> Tortenix.DataObject.Models.ObjectState.Deleted Then
                    Dim objEmployee As dtoEmployeeLookup

                    ' This relies on SyncLookupView in Populate having positioned LKbm on this
                    ' record. New records get a fresh lookup row instead.
                    If Exists Then
                        objEmployee = CType(LKbm.Current, dtoEmployeeLookup)
                    Else
                        objEmployee = New dtoEmployeeLookup
                        LKView.Add(objEmployee)
                    End If

                    objEmployee.ID = tblEmployee.Employee
                    objEmployee.Title = tblEmployee.tblContact.Title
                    objEmployee.FirstName = tblEmployee.tblContact.FirstName
                    objEmployee.LastName = tblEmployee.tblContact.LastName
                    ' Moving the position away and back pushes the changed name values to anything
                    ' bound to the lookup list.
                    Dim lookupPosition As Integer = LKbm.Position
                    LKbm.Position += 1
                    LKbm.Position -= 1
                    LKbm.Position = lookupPosition
                End If
            End If

            Using objEmployee As New Employee(Common.ConnectionKey)
                objEmployee.UpdateEmployee(UpdateContext, tblEmployee)
            End Using

            ' This is raised only after a successful save. On an exception the event is skipped
            ' and Modified stays set.
            RaiseEvent UpdateContact()

            Modified = False
            Return True

        Catch ex As Exception
            CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function

    Private Sub DisplayData()
        txtBankSort.Text = tblEmployee.BankSort
        txtBankAcc.Text = tblEmployee.BankAcc
        txtBankName.Text = tblEmployee.BankName
        Me.txtName.Populate(tblEmployee.tblContact.Title, tblEmployee.tblContact.FirstName, tblEmployee.tblContact.MiddleName, _
                             tblEmployee.tblContact.LastName)

        Me.txtAddress.Populate(tblEmployee.tblContact.AddressLine1, tblEmployee.tblContact.AddressLine2, tblEmployee.tblContact.Town, _
                               tblEmployee.tblContact.County, tblEmployee.tblContact.Country, tblEmployee.tblContact.PostCode)

        txtLandLine1.Text = tblEmployee.tblContact.LandLine1
        txtMobile1.Text = tblEmployee.tblContact.Mobile1
        txtEmail.Text = tblEmployee.tblContact.Email
        Me.TortenixRichTextEditor1.RTFText = tblEmployee.tblContact.Notes

        ' Any value other than "M" or "F" leaves the radio buttons as they were. The designer
        ' checks Male by default, so UpdateData would then save "M".
        Select Case tblEmployee.Gender
            Case "M"
                rdoMale.Checked = True
            Case "F"
                rdoFemale.Checked = True
        End Select

        'Mark as modified if we popuated from contact
        Modified = ConvertFromContact
    End Sub

    ''' <summary>
    ''' Set the DTO from the form inputs
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub UpdateData()
        With tblEmployee
            .BankSort = txtBankSort.Text
            .BankAcc = txtBankAcc.Text
            .BankName = txtBankName.Text

            .tblContact.Notes = TortenixRichTextEditor1.RTFText
            .tblContact.Title = txtName.Title
            .tblContact.FirstName = txtName.FirstName
            .tblContact.MiddleName = txtName.MiddleName
            .tblContact.LastName = txtName.LastName

            .tblContact.AddressLine1 = txtAddress.AddressLine1
            .tblContact.AddressLine2 = txtAddress.AddressLine2
            .tblContact.Town = txtAddress.Town
            .tblContact.County = txtAddress.County
            .tblContact.Country = txtAddress.Country
            .tblContact.PostCode = txtAddress.PostCode
            .tblContact.LandLine1 = txtLandLine1.Text
            .tblContact.Mobile1 = txtMobile1.Text
            .tblContact.Email = txtEmail.Text
            ' Male is checked by default, so one of the two branches always sets Gender.
            If rdoMale.Checked Then
                .Gender = "M"
            ElseIf rdoFemale.Checked Then
                .Gender = "F"
            End If
        End With
    End Sub
#End Region

#Region "Form Event Handlers"
  Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' InitialiseFunction may touch the controls, so the modified flag is set again afterwards. A
    ' card converted from a contact still counts as unsaved.
    InitialiseFunction()

    'Mark as modified if we popuated from contact
    Me.Modified = ConvertFromContact
  End Sub

    Private Sub tabControl_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabControl.SelectedTabChanged
        Select Case e.Tab.Key
            Case "Details"
                ' The Notes ribbon tab is shown only while the Notes page is selected.
                Me.HideRibbonTab("Notes", "Home")

            Case "Notes"
                Me.ShowRibbonTab("Notes", True)
        End Select

    End Sub

  ''' <summary>
  ''' This is called to validate that a landline telephone number has been provided.
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub txtLandLine1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLandLine1.Validating
    ' Cancelling keeps focus in the field until the number passes the check.
    If Not CoreFunctions.ValidHomeTelNoCheck(txtLandLine1.Text) Then e.Cancel = True
  End Sub

  ''' <summary>
  ''' This is called to validate that a mobile telephone number has been provided.
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub txtMobTelNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMobile1.Validating
    If Not CoreFunctions.ValidMobTelNoCheck(txtMobile1.Text) Then e.Cancel = True
  End Sub

  ''' <summary>
  ''' This is called to validate that a account number has been provided.
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub txtDDAccountNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBankAcc.Validating
    ' Cancelling keeps focus in the field until the account number passes the check.
    If Not CoreFunctions.ValidAccountNoCheck(txtBankAcc.Text) Then e.Cancel = True
  End Sub

  ''' <summary>
  ''' This is called to validate that a sort code has been provided.
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub txtDDSortCode_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBankSort.Validating
    ' Cancelling keeps focus in the field until the sort code passes the check.
    If Not CoreFunctions.ValidDDSortCodeCheck(txtBankSort.Text) Then e.Cancel = True
  End Sub
#End Region

End Class
