' Shows and edits a parent's record card. Populate loads the tblParent and its tblContact by ID,
' or starts a blank one. DisplayData copies the contact into the name, address, phone, email and
' notes controls, and UpdateData copies them back before UpdateOK saves. Control edits set
' Modified, and landline 1 or address edits also set AddressChanged, which makes UpdateOK offer
' frmChangeAddress for an existing contact. When PopulateContactByRef supplies the record, the
' database load and UpdateParent are skipped, and the caller gets the edited contact through the
' ContactChanged, ContactCreated and ParentUpdated events. Linked pupils are listed in a grid, and
' correspondence loads the first time its tab opens after each Populate.
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.Core.Firm
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinDataSource
Imports Tortenix.Manager.DataProxy
Imports System.ComponentModel

''' <summary>
''' This form is used to view and maintain Parent information
''' </summary>
''' <remarks></remarks>
Partial Public Class frmParent
    Inherits frmRecordCardBase

    ''' <summary>
    ''' Raised after a save when the record already existed (Exists True); ContactCreated is raised
    ''' instead for a new record, and either one is followed by ParentUpdated.
    ''' </summary>
    Public Event ContactChanged(ByVal tblContact As tblContact)
    Public Event ContactCreated(ByVal tblContact As tblContact)

    ''' <summary>
    ''' Raised after each successful UpdateOK, except when the normal save path finds the record
    ''' deleted.
    ''' </summary>
    Public Event ParentUpdated(ByVal tblContact As tblContact)

    ''' <summary>
    ''' The record being edited; its tblContact holds every displayed field, so Populate or
    ''' PopulateContactByRef must set it before DisplayData, UpdateData or UpdateOK run.
    ''' </summary>
    Private tblParent As tblParent
    ''' <summary>
    ''' True once the correspondence tab has been displayed for the current record; Populate resets
    ''' it, and UpdateOK saves contact activity only when it is set.
    ''' </summary>
    Private CorrespondenceLoaded As Boolean = False
    Private m_listContactCategories As List(Of String)
    Private m_listConvertTo As List(Of String)
    Private NumberEntered As Boolean
    ''' <summary>
    ''' Set by PopulateContactByRef and not cleared in this class; while True, Populate keeps the
    ''' supplied tblParent and UpdateOK returns before the database update.
    ''' </summary>
    Private PopulateByRef As Boolean = False
    ''' <summary>
    ''' Set through ParentAddressChanged by landline 1 or address edits and cleared by DisplayData;
    ''' UpdateOK reads it to decide whether to offer frmChangeAddress.
    ''' </summary>
    Private AddressChanged As Boolean
    ''' <summary>
    ''' Lets ShowProfile display the publish profile only once per DisplayData.
    ''' </summary>
    Private ProfileDisplayed As Boolean

    Private WithEvents frmChangeAddress As frmChangeAddress
    ''' <summary>
    ''' Signature of ShowPopupMenu, handed to the notes and correspondence controls so they can open
    ''' this form's popup menus by key.
    ''' </summary>
    Private Delegate Sub dShowPopupMenu(Key As String)

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Parent"
    End Sub

    Public Sub New(Enu As ContactCategoryEnum)
        Me.New()
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_FunctionKey = "Parent"

        ' Add any initialization after the InitializeComponent() call.
        DefineCommunicationAndExtractMenuItems("{Name}", "Parent", CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblParent"))

        ' The Notes and Correspondence ribbon tabs are built here, and
        ' TabControl1_SelectedTabChanged shows or hides them as pages change.
        Dim tabNotes As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Notes", "Notes", False)
        txtNotes.BuildRibbon("Notes_", tabNotes, New dShowPopupMenu(AddressOf Me.ShowPopupMenu))

        tabNotes = AddRibbonTab("Correspondence", "Correspondence", False)
        Me.TortenixContactActivity1.BuildRibbon(tabNotes)

        Me.AddHandlers()

    End Sub

#Region "Public Methods"

    ''' <summary>
    ''' Prefills the contact and displays it. tblParent must already be set, for example by Populate
    ''' with Guid.Empty. Modified is set after DisplayData so the prefilled values count as unsaved.
    ''' </summary>
    Public Sub Create(ByVal LastName As String, ByVal AddressLine1 As String, ByVal AddressLine2 As String, ByVal Town As String, ByVal County As String, ByVal Country As String, ByVal PostCode As String, ByVal TelNo As String)
        Me.CurDisplayType = formDisplayType.AddNew

        With Me.tblParent.tblContact
            .LandLine1 = TelNo
            .AddressLine1 = AddressLine1
            .AddressLine2 = AddressLine2
            .Town = Town
            .County = County
            .PostCode = PostCode
            .LastName = LastName
            .Country = Country
        End With

        Me.DisplayData()

        Me.Modified = True
    End Sub

    ''' <summary>
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function Populate(DisplayType As Tortenix.CoreV4.formDisplayType, ID As System.Guid) As System.Guid
        'Reset CorrespondenceLoaded flag.
        Me.CorrespondenceLoaded = False

        Me.CurDisplayType = DisplayType

        ' When PopulateContactByRef supplied the record, nothing is loaded, and the given ID is
        ' replaced below by that record's ParentID.
        If Not Me.PopulateByRef Then


            ' Guid.Empty starts a blank record that does not yet exist, and its name padlock stays
            ' disabled.
            If ID = Guid.Empty Then
                Me.tblParent = New tblParent
                Me.Exists = False

                Me.PadlockExtender1.SetEnablePadlock(Me.TortenixName1, EnableType.AlwaysDisabled)

            Else

                Try
                    ' Parent and contact share one ID, so both are fetched with it and the contact
                    ' is attached to the parent object.
                    Me.SyncLookupView(ID)

                    Using bizParent As New Parent(Common.ConnectionKey)
                        Me.tblParent = bizParent.GetParent(ID)
                    End Using

                    Using bizContact As New Contact(Common.ConnectionKey)
                        Me.tblParent.tblContact = bizContact.GetContact(ID)
                    End Using

                    Me.Exists = True

                    Me.PadlockExtender1.SetEnablePadlock(Me.TortenixName1, EnableType.DependsOnMode)
                Catch ex As Exception
                    CoreFunctions.ShowErrorMessage(ex.Message, "Parents")
                    ' Exit Function returns the default Guid.Empty and skips the redisplay.
                    Exit Function
                End Try
            End If

            ' A lookup that finds no parent falls back to a blank new record instead of failing.
            If Me.tblParent Is Nothing Then
                Me.tblParent = New tblParent
                Me.Exists = False
            End If

        End If

        ' Returns the ID actually shown, which is the blank record's ParentID for a new record.
        ' Modified is cleared after DisplayData because setting the text boxes fires their
        ' TextChanged handlers.
        ID = Me.tblParent.ParentID
        Me.RecordCardDTO = Me.tblParent
        Me.DisplayData()
        Me.Modified = False

        Return ID
    End Function

    ''' <summary>
    ''' Setting PopulateByRef before Display means any Populate run for this record keeps this
    ''' in-memory object instead of loading it from the database.
    ''' </summary>
    Public Sub PopulateContactByRef(ByVal tblParent As tblParent)
        Me.PopulateByRef = True

        Me.tblParent = tblParent
        Me.Display(tblParent.ParentID)
    End Sub
    ''' <summary>
    ''' Returns True only when the correspondence control handled the ribbon click.
    ''' </summary>
    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        If Me.TortenixContactActivity1.RibbonToolClick(e) Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Copies every contact field into the controls, refreshes the pupil grid and resets the
    ''' profile flag; tblParent.tblContact must be set.
    ''' </summary>
    Private Sub DisplayData()

        Me.txtEmail.Text = Me.tblParent.tblContact.Email
        Me.txtLandline1.Text = Me.tblParent.tblContact.LandLine1
        Me.txtLandline2.Text = Me.tblParent.tblContact.LandLine2
        Me.txtMobile1.Text = Me.tblParent.tblContact.Mobile1
        Me.txtMobile2.Text = Me.tblParent.tblContact.Mobile2
        Me.txtNotes.RTFText = Me.tblParent.tblContact.Notes

        Me.TortenixAddress1.Populate(Me.tblParent.tblContact.AddressLine1, Me.tblParent.tblContact.AddressLine2, Me.tblParent.tblContact.Town, Me.tblParent.tblContact.County, Me.tblParent.tblContact.Country, Me.tblParent.tblContact.PostCode)
        Me.TortenixName1.Populate(Me.tblParent.tblContact.Title, Me.tblParent.tblContact.FirstName, Me.tblParent.tblContact.MiddleName, Me.tblParent.tblContact.LastName)
        ' Cleared after the address and home number are filled, so a flag raised while populating
        ' does not reach UpdateOK.
        Me.AddressChanged = False

        ' Makes ShowProfile display again for the newly shown record.
        Me.ProfileDisplayed = False

        Me.GetChildContacts()

        'Select Details tab
        Me.TabControl1.Tabs("Detail").Selected = True
    End Sub

    ''' <summary>
    ''' Displays the publish profile at most once per DisplayData, because DisplayData clears
    ''' ProfileDisplayed.
    ''' </summary>
    Private Sub ShowProfile()

        If Me.TortenixUserPublishProfile1 IsNot Nothing Then
            If Not Me.ProfileDisplayed Then
                Me.TortenixUserPublishProfile1.Display(m_FunctionKey, "Y", Me.tblParent.ParentID)
                Me.ProfileDisplayed = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the business layer's validation text for tblParent, so UpdateData must copy the
    ''' controls in first for current input to be checked.
    ''' </summary>
    Public Overrides Function ValidateData() As String
        Using bizParent = New Parent(Common.ConnectionKey)
            Return bizParent.ValidateParent(Me.tblParent)
        End Using
    End Function

    ''' <summary>
    ''' Handler for landline 1 and the address control. Besides setting Modified, it flags
    ''' AddressChanged so UpdateOK offers to record the new address.
    ''' </summary>
    Private Sub ParentAddressChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.AddressChanged = True
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' Runs in order: the optional address-change dialog, the pupil check, then either the
    ''' by-reference shortcut or the lookup refresh and database update, and raises the change
    ''' events last.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        If Me.tblParent.tblContact Is Nothing = False Then
            ' The dialog is offered only for a contact that exists and is neither deleted nor
            ' newly added, and only when the address or landline 1 changed.
            If Me.tblParent.tblContact.ChangeTracker.State <> ObjectState.Deleted Then
                If Me.tblParent.tblContact.ChangeTracker.State <> ObjectState.Added Then
                    If Me.AddressChanged Then
                        'Get new address and insert into Actions
                        'Prompt to update at all addresses
                        Dim Name As String = "Parent"
                        Me.frmChangeAddress = New frmChangeAddress()
                        ' The dialog opens only when its Populate returns True, and its outcome
                        ' does not stop the save.
                        If Me.frmChangeAddress.Populate(formDisplayType.AddNew, Me.tblParent.tblContact.ContactID, Name, Me.tblParent.tblContact.LandLine1, Me.tblParent.tblContact.AddressLine1, Me.tblParent.tblContact.AddressLine2, Me.tblParent.tblContact.Town, Me.tblParent.tblContact.County, Me.tblParent.tblContact.PostCode) Then
                            Me.frmChangeAddress.ShowDialog()
                        End If
                    End If
                End If
            End If
        End If

        Using bizParent = New Parent(Common.ConnectionKey)
            ' Refuses the save if any pupil linked to this parent has the parent's own ID.
            For Each infoPupil In bizParent.GetPupilsByParent(Me.tblParent.ParentID)
                If infoPupil.ID = Me.tblParent.ParentID = True Then
                    CoreFunctions.ShowErrorMessage("Parent must be unique to Pupils", "Pupil")
                    Return False
                End If
            Next
        End Using


        'We will update form dynamically so just exit.
        If Me.PopulateByRef Then
            ' In by-reference mode only the profile is saved, and the events pass the edited
            ' contact to the caller in place of a database update.
            Me.TortenixUserPublishProfile1.UpdateProfile()

            Me.Modified = False

            If Me.Exists Then
                RaiseEvent ContactChanged(Me.tblParent.tblContact)
            Else
                RaiseEvent ContactCreated(Me.tblParent.tblContact)
            End If

            RaiseEvent ParentUpdated(Me.tblParent.tblContact)

            Return True
        End If

        Me.BeginUpdate()

        Try

            ' The lookup list is updated only in update mode. An existing record's current lookup
            ' row is edited in place, and a new record gets a new row added to LKView.
            If Me.CurDisplayType = formDisplayType.UpdateRec Then

                If Me.tblParent.ChangeTracker.State <> ObjectState.Deleted Then

                    Dim curParentLookup As dtoParentLookup
                    If Me.Exists Then
                        curParentLookup = CType(Me.LKbm.Current, dtoParentLookup)
                    Else
                        curParentLookup = New dtoParentLookup
                        Me.LKView.add(curParentLookup)
                    End If

                    curParentLookup.ID = Me.tblParent.tblContact.ContactID
                    curParentLookup.Title = Me.tblParent.tblContact.Title
                    curParentLookup.LastName = Me.tblParent.tblContact.LastName
                    curParentLookup.FirstName = Me.tblParent.tblContact.FirstName
                    curParentLookup.AddressLine1 = Me.tblParent.tblContact.AddressLine1
                    curParentLookup.AddressLine2 = Me.tblParent.tblContact.AddressLine2
                    curParentLookup.Town = Me.tblParent.tblContact.Town
                    curParentLookup.County = Me.tblParent.tblContact.County
                    curParentLookup.PostCode = Me.tblParent.tblContact.PostCode
                    curParentLookup.LandLine1 = Me.tblParent.tblContact.LandLine1
                    curParentLookup.Mobile1 = Me.tblParent.tblContact.Mobile1

                    ' Moving the binding position away and back, then restoring it, makes views
                    ' bound to LKbm re-read the edited lookup item.
                    Dim LKpos As Integer = Me.LKbm.Position
                    Me.LKbm.Position += 1
                    Me.LKbm.Position -= 1
                    Me.LKbm.Position = LKpos
                End If

            End If

            Using bizParent As New Parent(Common.ConnectionKey)
                bizParent.UpdateParent(Me.UpdateContext, Me.tblParent)
            End Using

            ' The profile is saved after the parent. Correspondence is saved only if its tab was
            ' loaded, because otherwise it was never displayed or edited.
            Me.TortenixUserPublishProfile1.UpdateProfile()

            If Me.CorrespondenceLoaded Then
                Me.TortenixContactActivity1.UpdateContactActivity()
            End If

            Me.Modified = False

            ' No change events are raised for a deleted record.
            If Me.tblParent IsNot Nothing Then
                If Me.tblParent.ChangeTracker.State <> ObjectState.Deleted Then
                    If Me.Exists Then
                        RaiseEvent ContactChanged(Me.tblParent.tblContact)
                    Else
                        RaiseEvent ContactCreated(Me.tblParent.tblContact)
                    End If
                    RaiseEvent ParentUpdated(Me.tblParent.tblContact)
                End If
            End If

            Return True
        Catch ex As Exception
            ' Any failure in the update path is shown and reported as False, and Modified stays
            ' set.
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function

    ''' <remarks>Derived classes update data directly onto the business object (tblStaff, etc).  
    ''' The base class then performs the update.</remarks>
    Public Overrides Sub UpdateData()

        ' Reverses DisplayData by copying the address, name, phone, email and notes back into
        ' tblContact for ValidateData and UpdateOK.
        Me.tblParent.tblContact.AddressLine1 = Me.TortenixAddress1.AddressLine1
        Me.tblParent.tblContact.AddressLine2 = Me.TortenixAddress1.AddressLine2
        Me.tblParent.tblContact.Town = Me.TortenixAddress1.Town
        Me.tblParent.tblContact.County = Me.TortenixAddress1.County
        Me.tblParent.tblContact.Country = Me.TortenixAddress1.Country
        Me.tblParent.tblContact.PostCode = Me.TortenixAddress1.PostCode

        Me.tblParent.tblContact.Title = Me.TortenixName1.Title
        Me.tblParent.tblContact.FirstName = Me.TortenixName1.FirstName
        Me.tblParent.tblContact.MiddleName = Me.TortenixName1.MiddleName
        Me.tblParent.tblContact.LastName = Me.TortenixName1.LastName

        Me.tblParent.tblContact.Email = Me.txtEmail.Text
        Me.tblParent.tblContact.LandLine1 = Me.txtLandline1.Text
        Me.tblParent.tblContact.LandLine2 = Me.txtLandline2.Text
        Me.tblParent.tblContact.Mobile1 = Me.txtMobile1.Text
        Me.tblParent.tblContact.Mobile2 = Me.txtMobile2.Text
        Me.tblParent.tblContact.Notes = Me.txtNotes.RTFText
    End Sub

#End Region

#Region " Form Handlers "

    Private Sub FormDataChanged()
        Me.Modified = True
    End Sub
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.FormDataChanged()
    End Sub

    ''' <summary>
    ''' Landline 1 and the address control go to ParentAddressChanged. Every other edit, including
    ''' profile and correspondence note changes, only sets Modified.
    ''' </summary>
    Private Sub AddHandlers()

        AddHandler txtEmail.TextChanged, AddressOf FormDataChanged
        AddHandler txtLandline1.TextChanged, AddressOf ParentAddressChanged
        AddHandler txtLandline2.TextChanged, AddressOf FormDataChanged
        AddHandler txtMobile1.TextChanged, AddressOf FormDataChanged
        AddHandler txtMobile2.TextChanged, AddressOf FormDataChanged

        AddHandler txtNotes.TextChanged, AddressOf FormDataChanged
        AddHandler TortenixName1.Modified, AddressOf FormDataChanged
        AddHandler TortenixAddress1.Modified, AddressOf ParentAddressChanged

        AddHandler TortenixUserPublishProfile1.ProfileModified, AddressOf TortenixUserPublishProfile1_ProfileModified

        'Correspondence
        AddHandler TortenixContactActivity1.NoteAddedOrChanged, AddressOf FormDataChanged

    End Sub

    ''' <summary>
    ''' Loads the pupils linked to this parent into the grid and hides the grid when there are none.
    ''' </summary>
    Private Sub GetChildContacts()
        Using bizParent As New Parent(Common.ConnectionKey)
            bsPupils.DataSource = bizParent.GetPupilsByParent(Me.tblParent.ParentID)
        End Using

        'Multiple sibs show grid
        If bsPupils.Count = 0 Then
            dgPupils.Visible = False
        Else
            dgPupils.Visible = True
            dgPupils.DataSource = bsPupils

            ' For example, a pupil with FirstName "Ann" and LastName "Lee" shows "Ann Lee" in the
            ' Name cell.
            For Each row In dgPupils.Rows.GetFilteredInNonGroupByRows
                FormatPupilRow(row)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Correspondence activity loads on the first opening after each Populate. Any page other than
    ''' Notes or Correspondence hides both ribbon tabs.
    ''' </summary>
    Private Sub TabControl1_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles _
        TabControl1.SelectedTabChanged

        Select Case e.Tab.Key
            Case "Notes"
                Me.ShowRibbonTab("Notes", True)
            Case "Correspondence"

                If Not Me.CorrespondenceLoaded Then
                    Me.TortenixContactActivity1.Display(m_FunctionKey, Me.tblParent.ParentID, New dShowPopupMenu(AddressOf Me.ShowPopupMenu))
                    Me.CorrespondenceLoaded = True
                End If

                Me.ShowRibbonTab("Correspondence", True)
            Case Else
                Me.HideRibbonTab("Notes", "Home")
                Me.HideRibbonTab("Correspondence", "Home")
        End Select

    End Sub

    Private Sub FormatPupilRow(row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        Dim dto = CType(row.ListObject, dtoContactRelatedLookup)
        row.Cells("Name").Value = dto.FirstName & " " & dto.LastName
        ' Modified is cleared so filling the Name cell does not count as an unsaved edit.
        Me.Modified = False
    End Sub

    ''' <summary>
    ''' Does nothing while a new record is being added. Unsaved changes must be saved first, and
    ''' declining the save leaves the pupil card closed.
    ''' </summary>
    Private Sub dgPupils_DoubleClickRow(sender As Object, e As EventArgs) Handles dgPupils.DoubleClickRow
        'Removed Try Catch
        'The ongoing issue resulted from not allowing record cards to open
        'Allow Users To Switch Pupils Where Child Is A Parent

        If Me.CurDisplayType = formDisplayType.AddNew Then Exit Sub

        If Me.Modified Then
            If CoreFunctions.Question("You need to save the Contact before you can view the Child Record Card. Would you like to save?", "Contact") Then
                Me.UpdateData()
                Me.UpdateOK()
                Me.Modified = False
            Else
                Exit Sub
            End If
        End If

        ' Opens the pupil card for the active row's ID.
        Dim dto As dtoContactRelatedLookup = Me.dgPupils.ActiveRow.ListObject
        Dim FnPupil As New frmPupil
        FnPupil.Display(formDisplayType.AddNew, dto.ID.Value, "")

    End Sub

    ''' <summary>
    ''' Reloads the record, or keeps the by-reference object, and redisplays it with no pending
    ''' changes.
    ''' </summary>
    Private Sub UpdateContact()
        Me.Populate(Me.CurDisplayType, Me.tblParent.ParentID)
        Me.DisplayData()
        Me.Modified = False
    End Sub

    Private Sub frmParent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.InitialiseFunction()
    End Sub
    Private Sub TortenixUserPublishProfile1_ProfileModified(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Modified = True

    End Sub

#End Region

    ''' <summary>
    ''' Cancelling Validating keeps focus in the field until CoreFunctions accepts the number. The
    ''' mobile fields use the mobile check and the landline fields use the home check.
    ''' </summary>
    Private Sub txtMobile1_Validation(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtMobile1.Validating
        If CoreFunctions.ValidMobTelNoCheck(txtMobile1.Text) = False Then e.Cancel = True
    End Sub
    Private Sub txtMobile2_Validation(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtMobile2.Validating
        If CoreFunctions.ValidMobTelNoCheck(txtMobile2.Text) = False Then e.Cancel = True
    End Sub
    Private Sub txtLandLine1_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtLandline1.Validating
        If CoreFunctions.ValidHomeTelNoCheck(txtLandline1.Text) = False Then e.Cancel = True
    End Sub
    Private Sub txtLandLine2_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtLandline2.Validating
        If CoreFunctions.ValidHomeTelNoCheck(txtLandline2.Text) = False Then e.Cancel = True
    End Sub

End Class
