' Drives a contact record card: a contact object is either passed in or fetched by ID through the
' Contact proxy, DisplayData copies it into the form's controls, and UpdateData copies the
' controls back before UpdateOK saves it. Change events from the controls all set Modified, which
' marks unsaved edits. UpdateOK refreshes the calling form's lookup row, saves the contact and
' then its correspondence, and raises events to listeners. Opportunities live in the contact's
' tblOpportunityByContactID collection; removing one marks it Deleted, and RefreshOpportunities
' leaves those out of the grid. m_tblContact must be set before DisplayData, UpdateData or Create
' runs.
Imports System.ComponentModel
Imports System.IO
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
Imports System.Linq

Partial Public Class frmCRMContact

    Inherits frmRecordCardBase

    ''' <summary>
    ''' Declared WithEvents so that methods with a Handles clause can receive events from whichever
    ''' related record form is assigned here.
    ''' </summary>
    Private WithEvents frmBank As frmBank
    Private WithEvents frmCentre As frmCentre
    Private WithEvents frmCreditor As frmCreditor
    Private WithEvents frmPupilPayer As frmPupilPayer
    Private WithEvents frmEmployee As frmEmployee
    Private WithEvents frmNTC As frmNTC
    Private WithEvents frmNTD As frmNTD
    Private WithEvents frmPupil As frmPupil
    Private WithEvents frmSchool As frmSchool
    Private WithEvents frmTeacher As frmTeacher
    Private WithEvents frmUser As frmUser



    ''' <summary>
    ''' Sets the key that later identifies this form in UpdateContext and when correspondence is
    ''' displayed; the constructor also sets it directly.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "CRMContact"
    End Sub

    Sub New(ByVal Enu As ContactCategoryEnum)
        MyClass.New()
    End Sub
    ''' <summary>
    ''' Builds the ribbon and fills the lookup combos before AddHandlers runs, so value changes made
    ''' during setup do not reach FormDataChanged.
    ''' </summary>
    Sub New()
        MyBase.new()

        InitializeComponent()
        m_FunctionKey = "CRMContact"

        DefineCommunicationAndExtractMenuItems("{Name}", "Contact", Common.PluginDefinition.GetCommunicationInfo("tblContact"))

        Dim tab As RibbonTab = AddRibbonTab("Opportunity", "Opportunity", True)
        ' The "Opportunity_" prefix matches the tool keys tested in ToolBarClick.
        CoreFunctions.MergeToolbar("Opportunity_", tab, tbOpportunity)

        'Add Correspondence menu
        tab = AddRibbonTab("Correspondence", "Correspondence", False)
        ' Tools on this tab that ToolBarClick does not match are passed on to the activity
        ' control's RibbonToolClick.
        TortenixContactActivity1.BuildRibbon(tab)

        ComboLookup.LookupJobRole(cbxJobRole)
        ComboLookup.LookupBusinessType(cbxBusinessType)
        ComboLookup.LookupDepartment(cbxDepartment)
        ' The combos are filled here so that later DisplayData calls can set cbxJobRole.Value to a
        ' row that exists.
        ComboLookup.LookupUser(cbxUser, False)


        ''Licence Key added 
        ''Licencing added
        If Common.CurrentCustomer.CRMLicence = True Or Common.Product.ProductID = TortenixProductID.MyOpportunity Then
            tcContact.Tabs("Opportunity").Visible = True
            chkJobRole.Visible = True
            cbxJobRole.Visible = True
        Else
            tcContact.Tabs("Opportunity").Visible = False
            chkJobRole.Visible = False
            cbxJobRole.Visible = False
        End If

        AddHandlers()

    End Sub


    ''' <summary>
    ''' Shows a contact that the caller supplies as a new record (Exists False, name padlock
    ''' insert-only) in a modal dialog. Unlike the ID overload, it creates the UpdateContext here,
    ''' after DisplayData.
    ''' </summary>
    Public Overloads Function Populate(ByVal DisplayType As formDisplayType, tblContact As Tortenix.DataObject.Models.tblContact) As Guid
        CurDisplayType = DisplayType
        m_tblContact = tblContact

        Exists = False
        PadlockExtender1.SetEnablePadlock(TortenixName1, EnableType.AllowInsertOnly)

        RecordCardDTO = tblContact

        DisplayData()

        UpdateContext = New DataObject.UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)

        Me.Modified = False

        ' ShowDialog blocks until the form closes, so the returned ContactID is read after any
        ' save made while the dialog was open.
        ShowDialog()

        Return m_tblContact.ContactID


    End Function

    ''' <summary>
    ''' Prefills the address and telephone on the current m_tblContact and redisplays it. Modified
    ''' is set so that the form counts as changed even if the user edits nothing.
    ''' </summary>
    Public Sub Create(ByVal AddressLine1 As String, ByVal AddressLine2 As String, ByVal Town As String, ByVal County As String, ByVal Country As String, ByVal PostCode As String, ByVal TelNo As String)

        CurDisplayType = formDisplayType.Add

        With m_tblContact
            .LandLine1 = TelNo
            .AddressLine1 = AddressLine1
            .AddressLine2 = AddressLine2
            .Town = Town
            .County = County
            .PostCode = PostCode
            .Country = Country
        End With

        DisplayData()

        Modified = True

    End Sub

    ''' <summary>
    ''' An empty ID starts a new contact; any other ID is loaded. If loading throws, the error is
    ''' shown and Exit Function returns the default Guid.Empty without displaying anything.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As System.Guid) As System.Guid

        CurDisplayType = DisplayType

        If ID = System.Guid.Empty Then
            m_tblContact = New DataObject.Models.tblContact
            Exists = False
            PadlockExtender1.SetEnablePadlock(TortenixName1, EnableType.AllowInsertOnly)
        Else
            Try
                SyncLookupView(ID)
                Using O As New Contact(CoreV4.Common.ConnectionKey)
                    m_tblContact = O.GetCRMContact(ID)
                End Using
                Exists = True
                PadlockExtender1.SetEnablePadlock(TortenixName1, EnableType.AllowUpdateOnly)
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "Contacts")
                Exit Function
            End Try
        End If

        ' When the proxy returns Nothing, a blank contact is used and treated as new.
        If (m_tblContact Is Nothing) Then
            m_tblContact = New DataObject.Models.tblContact
            Exists = False
        End If

        ' The returned value is the ContactID of the record actually shown, not the argument, so a
        ' new contact returns its own ContactID.
        ID = m_tblContact.ContactID

        RecordCardDTO = m_tblContact

        DisplayData()

        Me.Modified = False

        Return ID

    End Function

    ''' <summary>
    ''' Copies every field of m_tblContact into the controls, then reloads the related parent and
    ''' child contacts, categories and opportunities.
    ''' </summary>
    Private Sub DisplayData()

        txtEmail.Text = m_tblContact.Email

        txtLandline1.Text = m_tblContact.LandLine1
        txtLandline2.Text = m_tblContact.LandLine2
        txtMobile1.Text = m_tblContact.Mobile1
        txtMobile2.Text = m_tblContact.Mobile2
        txtFax.Text = m_tblContact.FaxNo
        txtWebsiteURL.Text = m_tblContact.WebSiteURL
        txtKnownAs.Text = m_tblContact.KnownAs
        txtPosition.Text = m_tblContact.Position

        cbxJobRole.Value = m_tblContact.JobRole

        If (m_tblContact.Photo Is Nothing) Then
            pbxPhoto.Image = Nothing
        Else
            ' The stream is left open because Image.FromStream requires its stream to stay open
            ' for the life of the image.
            Dim Ms As New System.IO.MemoryStream(m_tblContact.Photo)
            pbxPhoto.Image = System.Drawing.Image.FromStream(Ms)

        End If


        TortenixAddress1.Populate(m_tblContact.AddressLine1, m_tblContact.AddressLine2, m_tblContact.Town, m_tblContact.County, m_tblContact.Country, m_tblContact.PostCode)
        ' Individual contacts show separate name parts; other contacts show the single
        ' ContactName.
        If m_tblContact.Individual Then
            TortenixName1.Populate(m_tblContact.Title, m_tblContact.FirstName, m_tblContact.MiddleName, m_tblContact.LastName)
        Else
            TortenixName1.Text = m_tblContact.ContactName
        End If

        ' A DOB with no value leaves the picker unchecked; UpdateData maps an unchecked picker
        ' back to no DOB.
        If m_tblContact.DOB.HasValue = False Then
            TortenixDatePicker1.Checked = False
        Else
            TortenixDatePicker1.Checked = True
            TortenixDatePicker1.Value = m_tblContact.DOB.Value
        End If

        ' With no job role, the first row is preselected so that ticking chkJobRole gives a value
        ' at once; the combo's visibility here follows the checkbox rather than the licence test
        ' in the constructor.
        If m_tblContact.JobRole.HasValue = False Then

            If cbxJobRole.Rows.Count <> 0 Then
                cbxJobRole.SelectedRow = cbxJobRole.Rows(0)
            End If

            chkJobRole.Checked = False
            cbxJobRole.Visible = False

        Else

            cbxJobRole.Value = m_tblContact.JobRole
            chkJobRole.Checked = True
            cbxJobRole.Visible = True

        End If

        GetParentContacts()
        GetChildContacts()
        GetContactCategories()
        ' The convert combo is reset to its "(Select)" entry on every display.
        cbxConvert.Value = "(Select)"

        ' Roles can only be added once the contact has been saved (Exists).
        btnAddRole.Enabled = Exists
        RefreshOpportunities()

    End Sub

    ''' <summary>
    ''' Validation rules belong to the Contact proxy; the form returns its message string unchanged.
    ''' </summary>
    Public Overrides Function ValidateData() As String

        Using O As New Contact(CoreV4.Common.ConnectionKey)
            Return O.ValidateContact(m_tblContact)
        End Using


    End Function

    ''' <summary>
    ''' Saves in order: lookup row, contact, then correspondence. If correspondence fails, the
    ''' contact is already saved, but Modified stays True and False is returned.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean

        BeginUpdate()

        Try
            ' Update the calling form's lookup recordset
            If CurDisplayType = formDisplayType.Update AndAlso Not m_tblContact.ChangeTracker.State = DataObject.Models.ObjectState.Deleted Then
                Dim ContactRow As DataObject.dtoContactLookup

                ' An existing contact edits the lookup's current row; a new one gets a fresh row
                ' appended to LKView.
                If Exists Then
                    ContactRow = CType(LKbm.Current, DataObject.dtoContactLookup)
                Else
                    ' Create a new row
                    ContactRow = New DataObject.dtoContactLookup
                    LKView.add(ContactRow)

                End If

                ' Assign any required values
                ContactRow.ID = m_tblContact.ContactID
                ContactRow.LastName = m_tblContact.LastName
                ContactRow.FirstName = m_tblContact.FirstName
                ContactRow.AddressLine1 = m_tblContact.AddressLine1
                ContactRow.AddressLine2 = m_tblContact.AddressLine2
                ContactRow.Town = m_tblContact.Town
                ContactRow.County = m_tblContact.County
                ContactRow.Postcode = m_tblContact.PostCode
                ContactRow.LandLine1 = m_tblContact.LandLine1

                ' Moving the position away and back makes the binding manager re-read the current
                ' row, so bound views show the new values. Pos is restored because Position clamps
                ' at the ends: at the last of 5 rows, 4 + 1 stays 4, minus 1 gives 3, and only the
                ' restore returns it to 4.
                Dim Pos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = Pos

            End If

            Using O As New Contact(CoreV4.Common.ConnectionKey)
                O.UpdateContact(UpdateContext, m_tblContact)
            End Using

            If Not TortenixContactActivity1 Is Nothing Then
                If Not TortenixContactActivity1.UpdateContactActivity Then
                    Modified = True
                    Return False
                End If
            End If

            ' No modification at this stage
            Modified = False

            ' Exists is not changed here, so a newly created contact raises ContactCreated; the
            ' school and debtor save events are raised in both cases.
            If Not m_tblContact Is Nothing AndAlso Not m_tblContact.ChangeTracker.State = DataObject.Models.ObjectState.Deleted Then
                If Exists Then
                    RaiseEvent ContactChanged(m_tblContact)
                Else
                    RaiseEvent ContactCreated(m_tblContact)
                End If

                RaiseEvent SchoolContactSave(m_tblContact)
                RaiseEvent DebtorContactSave(m_tblContact)

            End If

            Return True

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update error")
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Copies the control values back into m_tblContact; the photo and job role are handled after
    ''' the With block.
    ''' </summary>
    Public Overrides Sub UpdateData()

        With m_tblContact
            .AddressLine1 = TortenixAddress1.AddressLine1
            .AddressLine2 = TortenixAddress1.AddressLine2
            .Town = TortenixAddress1.Town
            .County = TortenixAddress1.County
            .PostCode = TortenixAddress1.PostCode
            .Country = TortenixAddress1.Country

            If TortenixDatePicker1.Checked Then
                .DOB = TortenixDatePicker1.Value.Date
            Else
                .DOB = Nothing
            End If

            .Title = TortenixName1.Title
            .FirstName = TortenixName1.FirstName
            .MiddleName = TortenixName1.MiddleName
            .LastName = TortenixName1.LastName

            .Email = txtEmail.Text

            .LandLine1 = txtLandline1.Text
            .LandLine2 = txtLandline2.Text
            .Mobile1 = txtMobile1.Text
            .Mobile2 = txtMobile2.Text
            .FaxNo = txtFax.Text
            .WebSiteURL = txtWebsiteURL.Text
            .KnownAs = txtKnownAs.Text
            .Position = txtPosition.Text

            .JobRole = CType(cbxJobRole.Value, Guid?)

        End With
        'PHOTO
        If (pbxPhoto.Image Is Nothing) Then
            m_tblContact.Photo = Nothing
        Else
            ' The photo is re-encoded as JPEG on every save, whatever format it was loaded in. The
            ' upper bound Length - 1 gives Length bytes: a 2048-byte stream yields buffer(2047),
            ' which holds 2048 elements.
            Dim Ms As New MemoryStream()
            pbxPhoto.Image.Save(Ms, System.Drawing.Imaging.ImageFormat.Jpeg)
            Dim buffer(Ms.Length - 1) As Byte
            Ms.Position = 0
            Ms.Read(buffer, 0, CInt(Ms.Length))
            m_tblContact.Photo = buffer

        End If

        ' This replaces the JobRole set inside the With block: an unticked checkbox stores no job
        ' role even if the combo holds a value.
        If chkJobRole.Checked = True Then
            m_tblContact.JobRole = CType(cbxJobRole.Value, Guid?)
        Else
            m_tblContact.JobRole = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The single flag behind the record card's unsaved-changes state; the overload below adapts it
    ''' to event handler signatures.
    ''' </summary>
    Private Sub FormDataChanged()
        Me.Modified = True
    End Sub

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        FormDataChanged()
    End Sub

    ''' <summary>
    ''' The address, name and date controls report edits through their own events, and the text
    ''' boxes and job role controls through change events, all routed to FormDataChanged.
    ''' </summary>
    Private Sub AddHandlers()

        AddHandler txtEmail.TextChanged, AddressOf FormDataChanged
        AddHandler txtLandline1.TextChanged, AddressOf FormDataChanged
        AddHandler txtLandline2.TextChanged, AddressOf FormDataChanged
        AddHandler txtMobile1.TextChanged, AddressOf FormDataChanged
        AddHandler txtMobile2.TextChanged, AddressOf FormDataChanged
        AddHandler txtFax.TextChanged, AddressOf FormDataChanged
        AddHandler txtWebsiteURL.TextChanged, AddressOf FormDataChanged
        AddHandler txtKnownAs.TextChanged, AddressOf FormDataChanged
        AddHandler txtPosition.TextChanged, AddressOf FormDataChanged


        AddHandler TortenixAddress1.Modified, AddressOf FormDataChanged
        AddHandler TortenixName1.Modified, AddressOf FormDataChanged
        AddHandler TortenixDatePicker1.ValueChanged, AddressOf FormDataChanged

        AddHandler cbxJobRole.ValueChanged, AddressOf FormDataChanged
        AddHandler chkJobRole.CheckedChanged, AddressOf FormDataChanged


    End Sub


    ''' <summary>
    ''' Correspondence is loaded only on the first visit to its tab, with the ContactID current at
    ''' that moment; CorrespondenceLoaded stops it loading again.
    ''' </summary>
    Private Sub tcAccount_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs) Handles tcContact.SelectedTabChanged
        Select Case e.Tab.Key

            Case "Details"
                HideRibbonTab("Opportunity", "Home")
            Case "Opportunity"
                ShowRibbonTab("Opportunity", True)
            Case "Correspondence"
                If CorrespondenceLoaded = False Then
                    TortenixContactActivity1.Display(m_FunctionKey, m_tblContact.ContactID, New dShowPopupMenu(AddressOf ShowPopupMenu))
                    CorrespondenceLoaded = True
                End If
                ShowRibbonTab("Correspondence", True)
        End Select

    End Sub

    ''' <summary>
    ''' Returns True for the two opportunity tools handled here; every other key is passed to the
    ''' activity control, whose result is returned.
    ''' </summary>
    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

        Select Case e.Tool.Key
            Case "Opportunity_NewOpportunity"
                Dim FrmOpp As New frmOpportunity
                ' UpdateGrid runs when the opportunity form raises OppurtunityAdded, refreshing
                ' the grid and marking the contact modified.
                AddHandler FrmOpp.OppurtunityAdded, AddressOf Me.UpdateGrid
                FrmOpp.Display(m_tblContact, True, False)
                Return True
            Case "Opportunity_RemoveOpportunity"
                ' Mark the active row in the grid for removal

                If Not dgOpportunity.ActiveRow Is Nothing Then

                    ' The opportunity stays in the contact's collection marked Deleted;
                    ' RefreshOpportunities then drops it from the grid.
                    Dim tblOpp = DirectCast(dgOpportunity.ActiveRow.ListObject, DataObject.Models.tblOpportunity)
                    tblOpp.MarkAsDeleted()
                    RefreshOpportunities()
                    Me.Modified = True
                End If

                Return True

        End Select

        Return TortenixContactActivity1.RibbonToolClick(e)

    End Function

    Public Sub UpdateGrid()

        RefreshOpportunities()
        Modified = True

    End Sub

    ''' <summary>
    ''' Rebinds the grid to a new list of the contact's opportunities that are not marked Deleted.
    ''' </summary>
    Public Sub RefreshOpportunities()

        bsOpportunity.DataSource = (From _tblOpportunity In m_tblContact.tblOpportunityByContactID
                                   Select _tblOpportunity).Where(Function(O) Not O.ChangeTracker.State = DataObject.Models.ObjectState.Deleted).ToList
    End Sub

    Private Sub btnPhoto_Click(sender As Object, e As EventArgs)
        ' Only an OK result replaces the picture; UpdateData turns it into bytes at save time.
        Dim frmImage As New frmGetImage(False)
        Dim retVal As DialogResult

        retVal = frmImage.Display(TortenixName1.Text, pbxPhoto.Image)
        If retVal = Windows.Forms.DialogResult.OK Then
            pbxPhoto.Image = frmImage.GetImage
            Modified = True
        End If

    End Sub

    ''' <summary>
    ''' Clears both the picture box and the stored bytes; UpdateData would also store no photo for
    ''' an empty picture box.
    ''' </summary>
    Private Sub btnDeletePhoto_Click(sender As Object, e As EventArgs)
        pbxPhoto.Image = Nothing
        m_tblContact.Photo = Nothing
        Modified = True
    End Sub

    Private Sub TortenixCorrespondence_NoteAddedOrChanged() Handles TortenixContactActivity1.NoteAddedOrChanged
        Modified = True
    End Sub

    Private Sub txtLandLine1_Validating(sender As Object, e As CancelEventArgs) Handles txtLandline1.Validating
        ' Setting Cancel keeps focus in the box until the number passes the check; the other three
        ' handlers below work the same way.
        If Not CoreFunctions.ValidHomeTelNoCheck(txtLandline1.Text) Then e.Cancel = True
    End Sub

    Private Sub txtLandLine2_Validating(sender As Object, e As CancelEventArgs) Handles txtLandline2.Validating
        If Not CoreFunctions.ValidHomeTelNoCheck(txtLandline2.Text) Then e.Cancel = True
    End Sub

    Private Sub txtMobile1_Validation(sender As Object, e As CancelEventArgs) Handles txtMobile1.Validating
        If Not CoreFunctions.ValidMobTelNoCheck(txtMobile1.Text) Then e.Cancel = True
    End Sub

    Private Sub txtMobile2_Validation(sender As Object, e As CancelEventArgs) Handles txtMobile2.Validating
        If Not CoreFunctions.ValidMobTelNoCheck(txtMobile2.Text) Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Loads the contacts linked to this contact as their child, hides the grid when there are
    ''' none, and otherwise binds it and formats each filtered-in, non-group-by row.
    ''' </summary>
    Private Sub GetParentContacts()

        'Getting a list of parent contacts
        Dim OL As List(Of Tortenix.DataObject.Models.tblContact) = New List(Of DataObject.Models.tblContact)

        Using ProxyContact As New Contact(CoreV4.Common.ConnectionKey)
            OL = ProxyContact.GetContactAssociationsForChildContactRecord(m_tblContact.ContactID)
        End Using

        bsParentContacts.DataSource = OL

        If bsParentContacts.Count = 0 Then
            dgParentContacts.Visible = False
            Return
        End If

        dgParentContacts.Visible = True
        dgParentContacts.DataSource = bsParentContacts

        For Each MyRow In dgParentContacts.Rows.GetFilteredInNonGroupByRows
            FormatRelatedContactRow(MyRow)
        Next

    End Sub

End Class
