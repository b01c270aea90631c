Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for opportunities: the sales opportunities of CRM accounts and contacts, their pipeline and status.
''' </summary>
Public Class frmOpportunity

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Opportunity"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Fill the lookups.
        ComboLookup.LookupContactList(cbxAccountID)
        ComboLookup.LookupContactList(cbxContactID)
        ComboLookup.LookupUser(cbxUserID, True)
        ComboLookup.LookupDepartment(cbxDepartment)

        cboStatus.Items.Add(CByte(0), "Open")
        cboStatus.Items.Add(CByte(1), "Won")
        cboStatus.Items.Add(CByte(2), "Lost")
        cboStatus.Items.Add(CByte(3), "Suspended")

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{OpportunityDsc}", "Opportunities", Common.PluginDefinition.GetCommunicationInfo("tblOpportunity"))

        'Wire up Modified event handler
        AddHandler txtOpportunityDsc.TextChanged, AddressOf FormDataChanged
        AddHandler cbxAccountID.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxContactID.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxUserID.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxDepartment.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpCreateDate.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpExpectedCloseDate.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpCloseDate.ValueChanged, AddressOf FormDataChanged
        AddHandler numPipeline.ValueChanged, AddressOf FormDataChanged
        AddHandler cboStatus.ValueChanged, AddressOf FormDataChanged
        AddHandler numDiscountPercentage.ValueChanged, AddressOf FormDataChanged
        AddHandler txtUserNeed.TextChanged, AddressOf FormDataChanged
        AddHandler txtProposedSolution.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtOpportunityDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblOpportunity As tblOpportunity
#End Region

    ''' <summary>Raised when an opportunity opened from a contact or account card is added to that contact.</summary>
    Public Event OppurtunityAdded()

    ''' <summary>The contact or account card's contact, when AddToContact is set; otherwise Nothing.</summary>
    Private m_tblContact As tblContact

    ''' <summary>
    ''' Opens a new opportunity for a contact (an individual) or an account (an organisation). With
    ''' AddToContact set, saving adds it to that contact's opportunities, to be saved with the
    ''' contact's card, and raises OppurtunityAdded; otherwise it is saved by itself. Modal shows the
    ''' card as a dialog.
    ''' </summary>
    Public Overloads Sub Display(ByVal tblContact As tblContact, ByVal AddToContact As Boolean, ByVal Modal As Boolean)
        If AddToContact Then m_tblContact = tblContact

        If Modal Then
            If PopulateWithAuditEntry(formDisplayType.Display, Guid.Empty) = Guid.Empty Then
                Me.Close()
                Return
            End If
            LinkToContact(tblContact)
            Me.ShowDialog()
        Else
            Display(Guid.Empty)
            LinkToContact(tblContact)
        End If
    End Sub

    ''' <summary>
    ''' An individual is the opportunity's contact, an organisation its account.
    ''' </summary>
    Private Sub LinkToContact(ByVal tblContact As tblContact)
        If tblContact.Individual Then
            tblOpportunity.ContactID = tblContact.ContactID
        Else
            tblOpportunity.AccountID = tblContact.ContactID
            tblOpportunity.AccountName = tblContact.ContactName
        End If
        DisplayData()
    End Sub

    ''' <summary>
    ''' An empty ID gives a blank new opportunity; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtOpportunityDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank opportunity.
            tblOpportunity = New tblOpportunity
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Opportunity(Common.ConnectionKey)
                    tblOpportunity = proxy.GetOpportunity(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Opportunity")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblOpportunity Is Nothing Then
            tblOpportunity = New tblOpportunity
            Me.Exists = False
        End If

        ID = tblOpportunity.Opportunity

        Me.RecordCardDTO = tblOpportunity

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        If tblOpportunity.OpportunityDsc = "" Then
            Return "Please enter the Opportunity description"
        End If
        Return ""

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            ' An opportunity opened from a contact's card joins that contact and is saved with it.
            If m_tblContact IsNot Nothing Then
                If m_tblContact.Individual Then
                    If Not m_tblContact.tblOpportunityByContactID.Contains(tblOpportunity) Then m_tblContact.tblOpportunityByContactID.Add(tblOpportunity)
                Else
                    If Not m_tblContact.tblOpportunityByAccountID.Contains(tblOpportunity) Then m_tblContact.tblOpportunityByAccountID.Add(tblOpportunity)
                End If
                RaiseEvent OppurtunityAdded()
                Modified = False
                Return True
            End If

            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblOpportunity.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoOpportunityLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoOpportunityLookup)
                Else
                    tmpLookup = New dtoOpportunityLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblOpportunity.Opportunity
                tmpLookup.OpportunityDsc = tblOpportunity.OpportunityDsc
                tmpLookup.AccountName = cbxAccountID.Text
                tmpLookup.ContactName = cbxContactID.Text
                tmpLookup.Pipeline = tblOpportunity.Pipeline
                tmpLookup.Status = tblOpportunity.Status
                tmpLookup.CreateDate = tblOpportunity.CreateDate
                tmpLookup.ExpectedCloseDate = tblOpportunity.ExpectedCloseDate
                tmpLookup.DepartmentDsc = cbxDepartment.Text

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Opportunity(Common.ConnectionKey)
                proxy.UpdateOpportunity(UpdateContext, tblOpportunity)
            End Using

            Modified = False

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Modified is cleared after filling because setting the controls raises their change
    ''' events, which set it.
    ''' </summary>
    Private Sub DisplayData()

        'Fill control values.
        txtOpportunityDsc.Text = tblOpportunity.OpportunityDsc
        cbxAccountID.Value = tblOpportunity.AccountID
        cbxContactID.Value = tblOpportunity.ContactID
        cbxUserID.Value = tblOpportunity.UserID
        cbxDepartment.Value = tblOpportunity.Department
        dtpCreateDate.Value = tblOpportunity.CreateDate
        dtpExpectedCloseDate.Value = tblOpportunity.ExpectedCloseDate
        dtpCloseDate.Value = tblOpportunity.CloseDate
        numPipeline.Value = tblOpportunity.Pipeline
        cboStatus.Value = tblOpportunity.Status
        numDiscountPercentage.Value = tblOpportunity.DiscountPercentage
        txtUserNeed.Text = tblOpportunity.UserNeed
        txtProposedSolution.Text = tblOpportunity.ProposedSolution

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Opportunity properties.
        tblOpportunity.OpportunityDsc = txtOpportunityDsc.Text
        If TypeOf cbxAccountID.Value Is Guid Then tblOpportunity.AccountID = DirectCast(cbxAccountID.Value, Guid)
        If cbxContactID.Value Is Nothing OrElse Not TypeOf cbxContactID.Value Is Guid Then
            tblOpportunity.ContactID = Nothing
        Else
            tblOpportunity.ContactID = DirectCast(cbxContactID.Value, Guid)
        End If
        If TypeOf cbxUserID.Value Is Guid Then tblOpportunity.UserID = DirectCast(cbxUserID.Value, Guid)
        If TypeOf cbxDepartment.Value Is Guid Then tblOpportunity.Department = DirectCast(cbxDepartment.Value, Guid)
        tblOpportunity.CreateDate = CDate(dtpCreateDate.Value)
        If dtpExpectedCloseDate.Value Is Nothing Then
            tblOpportunity.ExpectedCloseDate = Nothing
        Else
            tblOpportunity.ExpectedCloseDate = CDate(dtpExpectedCloseDate.Value)
        End If
        If dtpCloseDate.Value Is Nothing Then
            tblOpportunity.CloseDate = Nothing
        Else
            tblOpportunity.CloseDate = CDate(dtpCloseDate.Value)
        End If
        tblOpportunity.Pipeline = CByte(numPipeline.Value)
        If cboStatus.Value IsNot Nothing Then tblOpportunity.Status = CByte(cboStatus.Value)
        tblOpportunity.DiscountPercentage = CSng(numDiscountPercentage.Value)
        tblOpportunity.UserNeed = txtUserNeed.Text
        tblOpportunity.ProposedSolution = txtProposedSolution.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
