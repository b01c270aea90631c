' Edits one application user, held as a tblUser record with its attached tblContact, in a
' record-card form. Populate loads both records by the same ID, or starts blank ones, and
' DisplayData copies them into the controls, splitting the user groups into allocated and
' available lists. Any edit raises Modified through FormDataChanged, the group buttons or the
' photo buttons. UpdateData copies the controls back into tblUser and works out which user-right
' rows to add or mark deleted. UpdateOK then validates, refreshes the lookup row and the session
' user, saves through the User business object and raises UpdateContact.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports System.Collections.Generic
Imports Infragistics.Win.UltraWinToolbars

Partial Public Class frmUser

    ''' <summary>
    ''' Holds the Signature ribbon tab built in the constructor, the one given to the HTML editor as
    ''' its first tab.
    ''' </summary>
    Private m_RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab

    Dim tblUser As Tortenix.DataObject.Models.tblUser
    ''' <summary>
    ''' True when the ID matched a contact that has no user row yet. DisplayData and Load then leave
    ''' the form marked Modified, so the new user data counts as unsaved.
    ''' </summary>
    Dim ConvertFromContact As Boolean

    ''' <summary>
    ''' Matches ShowPopupMenu so the HTML editor's ribbon can call back into this form.
    ''' </summary>
    Private Delegate Sub dShowPopupMenu(ByVal Key As String)

#Region "Events"
#Region "UpdateContact"
    ''' <summary>
    ''' Raised only after UpdateUser returns without an exception.
    ''' </summary>
    Public Event UpdateContact()
#End Region
#End Region
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim ci As New DashboardCommunicationInfo

        Me.DefineCommunicationAndExtractMenuItems("{UserName}", "Users", ci.GetCommunicationInfo("tblUser"))

        ' Every editable control is wired to FormDataChanged, so any change marks the record
        ' unsaved. The name control is hooked on both its Modified and TextChanged events.
        AddHandler Me.txtUserLogonID.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtUserTelephone.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtUserName.Modified, AddressOf FormDataChanged
        AddHandler Me.txtUserName.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtJobTitle.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtEmail.TextChanged, AddressOf FormDataChanged
        AddHandler Me.TortenixHTML1.HTMLChanged, AddressOf FormDataChanged
        AddHandler Me.dtpDBSCheck.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.dtpDBSCheckSubmitted.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.txtDBSCheckRef.TextChanged, AddressOf FormDataChanged

        Me.TortenixHTML1.ShowTextLibrary = False
        ' The Signature and Data tabs receive the HTML editor's commands through BuildRibbon.
        Dim tabSignatures As Infragistics.Win.UltraWinToolbars.RibbonTab = Me.AddRibbonTab("Signature", "Signature", False)
        Dim tabData As Infragistics.Win.UltraWinToolbars.RibbonTab = Me.AddRibbonTab("Data", "Data", False)
        Me.TortenixHTML1.BuildRibbon("HTML", tabSignatures, tabData, New dShowPopupMenu(AddressOf ShowPopupMenu))
        Me.m_RibbonTab = tabSignatures

        Select Case Common.curConfiguration.LoginMethod
            Case 0 '"Logon"
                If Common.curConfiguration.AllowWebAccess = True Then

                Else

                End If
            ' Only the email login method changes the layout. It hides the login field and moves
            ' the details panel to a left of -80.
            Case 1 '"Email"
                lblLogin.Visible = False
                txtUserLogonID.Visible = False
                pnlDetails.Left = -80
            Case 2 '"Both"
                If Common.curConfiguration.AllowWebAccess = True Then

                Else

                End If
        End Select

        ' -------------------------------------------------
        ' Initialise all the controls first time out...
        ' -------------------------------------------------
        Me.ActiveControl = Me.txtUserName

        'Vistors can have hyperlinks in their signatures so changed to True from one.
        Me.TortenixHTML1.ProcessInlineImages = ProcessInlineImages.True

    End Sub

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Users"
    End Sub


#Region "Populate Form"
    ''' <summary>
    ''' A Guid compared with Nothing is Guid.Empty, so an empty ID starts a blank user and contact
    ''' with Exists False. Any other ID loads the user and then the contact with that same ID.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As Tortenix.CoreV4.formDisplayType, ByVal ID As System.Guid) As System.Guid
        CurDisplayType = DisplayType
        If ID = Nothing Then
            tblUser = New Tortenix.DataObject.Models.tblUser
            tblUser.tblContact = New Tortenix.DataObject.Models.tblContact
            Exists = False
            ConvertFromContact = False
        Else
            Try
                SyncLookupView(ID)

                Using UserBusiness As New User(Common.ConnectionKey)
                    tblUser = UserBusiness.GetUser(ID)
                End Using
                ' No user row but a contact with this ID means a contact is being turned into a
                ' user.
                If tblUser Is Nothing Then
                    tblUser = New Tortenix.DataObject.Models.tblUser
                    ConvertFromContact = True
                Else
                    ConvertFromContact = False
                End If

                ' The contact is fetched with the user's ID, so a user and its contact share one
                ' key.
                Using ContactBusiness As New Contact(Common.ConnectionKey)
                    tblUser.tblContact = ContactBusiness.GetContact(ID)
                End Using

                ' Exists stays True even for a converted contact, so UpdateOK edits the current
                ' lookup row instead of adding one.
                Exists = True ' because on populate we should have something for the lookupview
            Catch thr As Exception
                ' Exit Function returns Guid.Empty here, and DisplayData is not called, so the
                ' controls keep their previous contents.
                ShowErrorMessage(thr.Message, "User")
                Exit Function
            End Try
        End If

        If tblUser Is Nothing Then
            tblUser = New Tortenix.DataObject.Models.tblUser
            tblUser.tblContact = New Tortenix.DataObject.Models.tblContact
            Exists = False
            ConvertFromContact = False
        End If

        ' GetContact can leave the contact as Nothing. A blank contact stops DisplayData and
        ' UpdateData from failing on it.
        If tblUser.tblContact Is Nothing Then
            tblUser.tblContact = New Tortenix.DataObject.Models.tblContact
        End If

        Me.RecordCardDTO = tblUser
        ID = tblUser.UserID
        'display the data on the memory stream
        Me.DisplayData()

        Return ID

    End Function
#End Region

#Region "Update Form"

    'user changed the data
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Modified = True
    End Sub

    'change the database
    Public Overrides Function UpdateOK() As Boolean
        Try
            ' Validation is skipped for a record marked deleted, so deleting needs no name, login
            ' or email.
            If tblUser.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted Then
                ' The user is rejected only when both first and last name are empty. Either one on
                ' its own is enough.
                If Me.txtUserName.FirstName = "" And Me.txtUserName.LastName = "" Then
                    ShowErrorMessage("Please enter the User's name", "User")
                    Return False
                End If

                ' A login name is required unless the login method is 1. In that case UpdateData
                ' falls back to the email address.
                If Common.curConfiguration.LoginMethod <> 1 AndAlso Me.txtUserLogonID.Text = "" Then
                    ShowErrorMessage("Please enter the User's Login name", "User")
                    Return False
                End If

                ' Methods 1 and 2 both log in by email, so an address is required for them.
                If (Common.curConfiguration.LoginMethod = 1 OrElse Common.curConfiguration.LoginMethod = 2) AndAlso Me.txtEmail.Text = "" Then
                    ShowErrorMessage("Please enter an email address for the user", "user")
                    Return False
                End If

                Dim UserLookup As New List(Of Tortenix.DataObject.dtoUserLookup)

                Using UserBusiness As New User(Common.ConnectionKey)
                    UserLookup = UserBusiness.UserLk(True, False)
                End Using

                ' Logins are compared case-insensitively, skipping this user's own row and blank
                ' logins. For example, an existing "JSmith" rejects a new "jsmith". The message
                ' notes that the match may be an archived user.
                For Each ExistingUser In UserLookup
                    If ExistingUser.ID <> tblUser.UserID Then
                        If ExistingUser.DomainLoginID <> "" Then
                            If ExistingUser.DomainLoginID.ToLower = tblUser.DomainLoginID.ToLower Then
                                ShowErrorMessage(String.Format("The User {0} already exists with the DomainLoginID {1} (Note the user may have been Archived)", tblUser.tblContact.FirstName & " " & tblUser.tblContact.LastName, tblUser.DomainLoginID), "Validate User")
                                Return False
                            End If
                        End If

                    End If
                Next
            End If

            ' The telephone number is copied here rather than in UpdateData.
            tblUser.TelephoneNumber = Me.txtUserTelephone.Text

            ' The lookup and session updates below run only when editing, and never for a deleted
            ' record.
            If CurDisplayType = formDisplayType.Edit AndAlso tblUser.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted Then
                ' When editing the logged-in user, the session copy is replaced. The SMTP sender
                ' address is also updated and saved so outgoing mail uses the new email.
                If tblUser.UserID = Common.CurrenttblUser.UserID Then
                    Common.CurrenttblUser = tblUser

                    'also need to now update the smtpsettings, just in case the user has updated their email address
                    Common.curSMTPSettings.SMTPUserEmail = tblUser.tblContact.Email
                    Common.curSMTPSettings.SaveSettings()
                End If

                'need to update LkView with new changes
                Dim UserDTO As Tortenix.DataObject.dtoUserLookup
                ' An existing record updates the lookup row under the cursor. A new one appends a
                ' row to LKView.
                If Exists = True Then
                    UserDTO = LKbm.Current
                Else
                    UserDTO = New Tortenix.DataObject.dtoUserLookup
                    LKView.Add(UserDTO)
                End If

                UserDTO.ID = tblUser.UserID
                UserDTO.DomainLoginID = tblUser.DomainLoginID
                UserDTO.Title = tblUser.tblContact.Title
                UserDTO.FirstName = tblUser.tblContact.FirstName
                UserDTO.LastName = tblUser.tblContact.LastName
                UserDTO.UserEmailAddress = tblUser.tblContact.Email
                UserDTO.TelephoneNumber = tblUser.TelephoneNumber

                ' Moving the position forward and back, then restoring it, makes the bound list
                ' reread the edited row so it shows the new values.
                Dim LKpos As Integer = Me.LKbm.Position
                Me.LKbm.Position = Me.LKbm.Position + 1
                Me.LKbm.Position = Me.LKbm.Position - 1
                Me.LKbm.Position = LKpos
            End If

            Using UserBusiness As New User(Common.ConnectionKey)
                ' The lookup row and session changes above are made before this call, so they
                ' remain if the save throws.
                UserBusiness.UpdateUser(UpdateContext, tblUser)
            End Using

            RaiseEvent UpdateContact()

            Me.Modified = False
            Return True
        Catch thr As Exception
            ' A delete refused by the FK_tblFunctionLog_tblUser constraint is found by matching
            ' the inner exception's text. The user is then told to archive instead.
            If thr.InnerException IsNot Nothing AndAlso thr.InnerException.Message.Contains("The DELETE statement conflicted with the REFERENCE constraint") AndAlso thr.InnerException.Message.Contains("FK_tblFunctionLog_tblUser") Then
                ShowErrorMessage("This user has items in the Function Log. Please Archive the User instead of deleting them.", "Update Error")
            Else
                ShowErrorMessage(thr.Message, "Update Error")
            End If

            Return False
        End Try
    End Function
#End Region

#Region "DisplayData"
    ''' <summary>
    ''' Copies tblUser and its contact into the controls. The user groups go to the allocated list
    ''' when any tblUserRights row references the group, and to the available list otherwise.
    ''' </summary>
    Private Sub DisplayData()

        Me.txtUserName.Populate(tblUser.tblContact.Title, tblUser.tblContact.FirstName, tblUser.tblContact.MiddleName, tblUser.tblContact.LastName)
        Me.txtJobTitle.Text = tblUser.tblContact.Position

        Me.txtUserLogonID.Text = tblUser.DomainLoginID
        Me.txtUserTelephone.Text = tblUser.TelephoneNumber


        Me.txtEmail.Text = tblUser.tblContact.Email
        Me.TortenixHTML1.Html = tblUser.EmailSignature
        If tblUser.tblContact.Photo Is Nothing Then
            Me.pbxPhoto.Image = Nothing
        Else
            Me.pbxPhoto.Image = System.Drawing.Image.FromStream(New IO.MemoryStream(tblUser.tblContact.Photo))
        End If
        Me.txtDBSCheckRef.Value = tblUser.tblContact.DBSCheckRef
        ' A null date leaves the picker's value unchanged and unchecks it. UpdateData reads an
        ' unchecked picker back as Nothing.
        If tblUser.tblContact.DBSCheck.HasValue Then
            Me.dtpDBSCheck.Value = tblUser.tblContact.DBSCheck.Value
            Me.dtpDBSCheck.Checked = True
        Else
            dtpDBSCheck.Checked = False
        End If

        If tblUser.tblContact.DBSCheckSubmit.HasValue Then
            Me.dtpDBSCheckSubmitted.Value = tblUser.tblContact.DBSCheckSubmit.Value
            Me.dtpDBSCheckSubmitted.Checked = True
        Else
            dtpDBSCheckSubmitted.Checked = False
        End If

        Me.lvAvailableGroups.Items.Clear()
        Me.lvAllocatedGroups.Items.Clear()

        Dim UserGroupLK As New List(Of Tortenix.DataObject.dtoUserGroupLookup)

        Using UserGroupBusiness As New UserGroup(Common.ConnectionKey)
            UserGroupLK = UserGroupBusiness.UserGroupLookup(Common.IncludeArchive)
        End Using

        ' Image index 1 marks an allocated group and 0 an available one. Tag holds the group ID
        ' that UpdateData matches against tblUserRights.
        For Each GroupItem In UserGroupLK

            Dim found As Boolean = False
            For Each UserRight In tblUser.tblUserRights
                If UserRight.UserGroup = GroupItem.ID Then
                    found = True
                    Exit For
                End If
            Next

            If found = True Then
                Dim ListItem As New ListViewItem(GroupItem.UserGroupDsc, 1)
                ListItem.Tag = GroupItem.ID
                Me.lvAllocatedGroups.Items.Add(ListItem)
            Else
                Dim ListItem As New ListViewItem(GroupItem.UserGroupDsc, 0)
                ListItem.Tag = GroupItem.ID
                Me.lvAvailableGroups.Items.Add(ListItem)
            End If
        Next

        'it's not an update, but there is new data to update on the tblcontact table
        Me.Modified = Me.ConvertFromContact

    End Sub
#End Region

#Region "UpdateData"
    ''' <summary>
    ''' Copies the controls back into tblUser and its contact. It also reconciles tblUserRights with
    ''' the allocated list, adding missing rights and marking removed ones deleted.
    ''' </summary>
    Public Overrides Sub UpdateData()
        'get the screen data into the memory stream
        Me.tblUser.tblContact.Title = Me.txtUserName.Title
        Me.tblUser.tblContact.FirstName = Me.txtUserName.FirstName
        Me.tblUser.tblContact.MiddleName = Me.txtUserName.MiddleName
        Me.tblUser.tblContact.LastName = Me.txtUserName.LastName

        Me.tblUser.tblContact.Position = Me.txtJobTitle.Text
        Me.tblUser.tblContact.Email = Me.txtEmail.Text

        Me.tblUser.EmailSignature = Me.TortenixHTML1.Html

        Me.tblUser.tblContact.DBSCheckRef = Me.txtDBSCheckRef.Text
        If Me.dtpDBSCheck.Checked = True Then
            ' Converting to a short date string and back drops the time part. For example, 14:30
            ' on a day is stored as midnight of that day.
            Me.tblUser.tblContact.DBSCheck = CDate(dtpDBSCheck.Value.ToShortDateString)
        Else
            Me.tblUser.tblContact.DBSCheck = Nothing
        End If
        If Me.dtpDBSCheckSubmitted.Checked = True Then
            Me.tblUser.tblContact.DBSCheckSubmit = CDate(dtpDBSCheckSubmitted.Value.ToShortDateString)
        Else
            Me.tblUser.tblContact.DBSCheckSubmit = Nothing
        End If

        ' With the email login method and no login entered, the email address becomes the
        ' DomainLoginID.
        If Common.curConfiguration.LoginMethod = 1 AndAlso Me.txtUserLogonID.Text = "" Then 'will use their email address
            Me.tblUser.DomainLoginID = Me.txtEmail.Text
        Else
            Me.tblUser.DomainLoginID = Me.txtUserLogonID.Text
        End If

        If Me.pbxPhoto.Image Is Nothing Then
            Me.tblUser.tblContact.Photo = Nothing
        Else
            ' Any photo shown is re-encoded as JPEG on every save, even if it was not changed.
            Dim ms As New IO.MemoryStream
            Me.pbxPhoto.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
            ' The array bounds 0 to Length-1 give exactly one element per stream byte. For
            ' example, a 2048-byte stream gives indices 0 to 2047.
            Dim Data(0 To ms.Length - 1) As Byte
            ms.Position = 0
            ms.Read(Data, 0, ms.Length)
            Me.tblUser.tblContact.Photo = Data
        End If


        ' Each allocated group with no matching right gets a new tblUserRight tied to this user's
        ' ID.
        For Each lvItem As ListViewItem In Me.lvAllocatedGroups.Items
            Dim found As Boolean = False
            For Each UsrRt In Me.tblUser.tblUserRights
                If UsrRt.UserGroup = CType(lvItem.Tag, Guid) Then
                    found = True
                    Exit For
                End If
            Next

            If found = False Then
                Dim UserRight = New DataObject.Models.tblUserRight()
                UserRight.UserGroup = lvItem.Tag
                UserRight.UserID = Me.tblUser.UserID
                Me.tblUser.tblUserRights.Add(UserRight)
            End If
        Next

        ' The loop runs over a copy, so it is unaffected if MarkAsDeleted changes tblUserRights.
        ' Any right whose group is no longer in the allocated list is marked deleted.
        Dim MydeletedUsrRts As New List(Of DataObject.Models.tblUserRight)(Me.tblUser.tblUserRights)
        For Each UsrRt In MydeletedUsrRts
            Dim found As Boolean = False
            For Each lvItem As ListViewItem In Me.lvAllocatedGroups.Items
                If UsrRt.UserGroup = CType(lvItem.Tag, Guid) Then
                    found = True
                    Exit For
                End If
            Next

            If found = False Then
                UsrRt.MarkAsDeleted()
            End If
        Next
    End Sub
#End Region

#Region "btnAdd_Click"
    ''' <summary>
    ''' Moves the selected available groups to the allocated list, giving them the allocated image
    ''' and clearing their selection. Modified is set only if at least one group moves.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        For Each lvItem As ListViewItem In Me.lvAvailableGroups.Items
            If lvItem.Selected = True Then
                Me.lvAvailableGroups.Items.Remove(lvItem)
                lvItem.ImageIndex = 1
                lvItem.Selected = False
                Me.lvAllocatedGroups.Items.Add(lvItem)
                Modified = True
            End If
        Next
    End Sub

#End Region
#Region "btnAddAll_Click"
    ''' <summary>
    ''' Moves every available group to the allocated list and marks the form modified.
    ''' </summary>
    Private Sub btnAddAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddAll.Click
        For Each lvItem As ListViewItem In Me.lvAvailableGroups.Items
            Me.lvAvailableGroups.Items.Remove(lvItem)
            lvItem.ImageIndex = 1
            lvItem.Selected = False
            Me.lvAllocatedGroups.Items.Add(lvItem)
            Modified = True
        Next
    End Sub

#End Region
#Region "btnRemove_Click"
    ''' <summary>
    ''' Moves the selected allocated groups back to the available list with the available image.
    ''' Rights for them are marked deleted at the next UpdateData.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        For Each lvItem As ListViewItem In Me.lvAllocatedGroups.Items
            If lvItem.Selected = True Then
                Me.lvAllocatedGroups.Items.Remove(lvItem)
                lvItem.ImageIndex = 0
                lvItem.Selected = False
                Me.lvAvailableGroups.Items.Add(lvItem)
                Modified = True
            End If
        Next
    End Sub

#End Region
#Region "btnRemoveAll_Click"
    ''' <summary>
    ''' Moves every allocated group back to the available list, so UpdateData marks all of this
    ''' user's rights deleted.
    ''' </summary>
    Private Sub btnRemoveAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveAll.Click
        For Each lvItem As ListViewItem In Me.lvAllocatedGroups.Items
            Me.lvAllocatedGroups.Items.Remove(lvItem)
            lvItem.ImageIndex = 0
            lvItem.Selected = False
            Me.lvAvailableGroups.Items.Add(lvItem)
            Modified = True
        Next
    End Sub

#End Region

    ''' <summary>
    ''' SMTP settings are loaded here if missing because UpdateOK writes the sender address when
    ''' users edit themselves. Modified is reset after loading as in DisplayData.
    ''' </summary>
    Private Sub frmUser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()

        If Common.curSMTPSettings Is Nothing Then
            Common.curSMTPSettings = New Tortenix.CoreV4.SMTPSettings
            Common.curSMTPSettings.GetSettingsNoValidation()
        End If
        Modified = Me.ConvertFromContact
    End Sub

#Region "btnPhoto_Click"

    Private Sub btnPhoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPhoto.Click
        ' Only an OK result replaces the photo. Cancelling leaves the current image and the
        ' Modified state unchanged.
        Using f As New frmGetImage(False)
            Dim dr As System.Windows.Forms.DialogResult
            dr = f.Display(Me.txtUserName.Text, Me.pbxPhoto.Image)
            If dr = System.Windows.Forms.DialogResult.OK Then
                Me.pbxPhoto.Image = f.GetImage
                Modified = True
            End If
        End Using
    End Sub
#End Region

    ''' <summary>
    ''' Clears both the picture and the stored photo bytes. UpdateData would also save Nothing for
    ''' an empty picture.
    ''' </summary>
    Private Sub btnDeletePhoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeletePhoto.Click
        Me.pbxPhoto.Image = Nothing
        Me.tblUser.tblContact.Photo = Nothing
        Modified = True
    End Sub

    ''' <summary>
    ''' The Signature ribbon tab is shown only while the Signature page is selected and is hidden on
    ''' every other page.
    ''' </summary>
    Private Sub UltraTabControl1_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        Dim SelectedTab As String = Me.UltraTabControl1.SelectedTab.Key
        Select Case SelectedTab
            Case "Signature" '"Signatures"
                Me.ShowRibbonTab("Signature", True)
            Case Else
                Me.HideRibbonTab("Signature", "Home")
        End Select
    End Sub

End Class
