' Routes each click on the tbRecordCardBase toolbar to its action. Standard menu keys go first to
' the ribbon extender. Fixed keys such as New, Save, Delete, Archive and the navigation keys drive
' the load, edit and save cycle of the current record. Any other key is looked up in the dynamic
' menu table to open email, SMS, mail-merge, extract or analysis windows. Saving runs a fixed
' chain: commit focus, UpdateData, ValidateData, UpdateOK, then UpdateUserData. Each record load
' pairs PopulateWithAuditEntry with GetUserData. LKView and its binding manager LKbm hold the list
' that navigation, delete and archive move through.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Newtonsoft.Json


Partial Public Class frmRecordCardBase
    Inherits Tortenix.CoreV4.frmBase



#Region " Toolbar Clicks "

    ''' <summary>
    ''' Single dispatcher for the form's toolbar. When ProcessStandardmenu reports the key as
    ''' handled, nothing below runs. Otherwise the fixed keys are matched first, and only unmatched
    ''' keys reach the dynamic menu handling in Case Else.
    ''' </summary>
    Private Sub ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) Handles tbRecordCardBase.ToolClick
        ' Always True. It is only compared with GetArchive below to choose between restoring and
        ' archiving.
        Dim blnAsked As Boolean = True

        ' ProcessStandardmenu returns True when it consumed the key itself, so the record card's
        ' own cases are skipped for those keys.
        If Not RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then
            Select Case e.Tool.Key
                ' New clears the card to an empty record (Guid.Empty). RequestUpdate must return
                ' True first, so a refusal there leaves the current record and its edits in place.
                Case "New"
                    If RequestUpdate() Then
                        PopulateWithAuditEntry(formDisplayType.frmRecordCard, Guid.Empty)
                        GetUserData()
                        UpdateMenus()

                    End If
                ' ProcessTabKey(True) moves focus to the next control, so the value being typed in
                ' the focused editor is committed before UpdateData copies control values into the
                ' record. Without it the last edit could be lost. CancelUpdate set to True aborts
                ' the whole save.
                Case "Save"
                    Me.ProcessTabKey(True)
                    If CancelUpdate = False Then
                        UpdateData()
                        ' ValidateData returns an empty string when the record is acceptable; any
                        ' other text is the message shown to the user, and nothing is written.
                        Dim strError As String = ValidateData()
                        If strError = "" Then
                            ' UpdateOK does the write. User field data is saved only after the
                            ' main record succeeds, and Exists becomes True so that a later
                            ' Refresh reloads this record by ID instead of starting blank.
                            If UpdateOK() Then
                                UpdateUserData()
                                Exists = True
                            End If
                        Else
                            CoreFunctions.ShowMessage(strError, m_FunctionKey)
                        End If
                        Me.BringToFront()
                    End If
                ' Same save chain as Save, but on success the card is reset to a new empty record.
                ' UpdateMenus is not called on this path.
                Case "SaveAndNew"
                    Me.ProcessTabKey(True)
                    If CancelUpdate = False Then
                        UpdateData()
                        Dim strError As String = ValidateData()
                        If strError = "" Then
                            If UpdateOK() Then
                                UpdateUserData()
                                PopulateWithAuditEntry(formDisplayType.frmRecordCard, Guid.Empty)
                                GetUserData()
                            End If
                        Else
                            CoreFunctions.ShowErrorMessage(strError, m_FunctionKey)
                        End If
                    End If
                ' Same save chain as Save; the form closes only when validation and UpdateOK both
                ' succeed, so a failed save keeps the form open with the user's edits.
                Case "SaveAndClose"
                    Me.ProcessTabKey(True)
                    If CancelUpdate = False Then
                        UpdateData()
                        Dim strError As String = ValidateData()
                        If strError = "" Then
                            If UpdateOK() Then
                                UpdateUserData()
                                Me.Close()
                            End If
                        Else
                            CoreFunctions.ShowErrorMessage(strError, m_FunctionKey)
                        End If
                    End If
                ' Focus is moved first so a pending edit is committed to the controls before
                ' Close, letting any closing logic see it.
                Case "Quit"
                    Me.ProcessTabKey(True)
                    Me.Close()
                ' Undo reloads the stored copy of the current record by its ID, replacing every
                ' unsaved change on the card and in the user fields.
                Case "Undo"
                    PopulateWithAuditEntry(CurDisplayType, RecordCardDTO.RecordCardID)
                    GetUserData()
                    UpdateMenus()
                ' Delete first asks CheckDeleteAllowed whether other records refer to this one. An
                ' empty result means no references and deletion may go ahead.
                Case "Delete"
                    Me.ProcessTabKey(True)
                    Dim CheckDeleteMessage As String
                    ' A relationship type can be referenced through two columns, so both are
                    ' checked. The second check runs only when the first found nothing, and the
                    ' first non-empty message wins.
                    If RecordCardDTO.RecordCardIDColumnName = "Relationship Type" Then
                        CheckDeleteMessage = DataProxyFunctions.CheckDeleteAllowed(ConnectionKey, RecordCardDTO.RecordCardID, "Parent1RelationshipType")
                        If CheckDeleteMessage = "" Then
                            CheckDeleteMessage = DataProxyFunctions.CheckDeleteAllowed(ConnectionKey, RecordCardDTO.RecordCardID, "Parent2RelationshipType")
                        End If
                    Else
                        CheckDeleteMessage = DataProxyFunctions.CheckDeleteAllowed(ConnectionKey, RecordCardDTO.RecordCardID, RecordCardDTO.RecordCardIDColumnName)
                    End If
                    If CheckDeleteMessage = "" Then
                        If CoreFunctions.Question("Do you really want to delete this item", "Check Delete") Then
                            ' The lookup view is synced to this record before deleting because the
                            ' row removed afterwards is the one at LKbm.Position. The list entry
                            ' is only dropped once UpdateOK confirms the database delete.
                            SyncLookupView(RecordCardDTO.RecordCardID)
                            RecordCardDTO.Delete()
                            If UpdateOK() Then
                                DeleteUserData()
                                LKView.RemoveAt(LKbm.Position)
                                Exists = False
                                ' Count is used as a Boolean, so any non-zero count loads the
                                ' record now at LKbm.Position. An empty list falls back to a blank
                                ' new record.
                                If LKView.Count Then
                                    PopulateWithAuditEntry(formDisplayType.frmRecordCard, LKView(LKbm.Position).id)
                                    GetUserData()
                                    UpdateMenus()
                                Else
                                    PopulateWithAuditEntry(formDisplayType.frmRecordCard, Guid.Empty)
                                    GetUserData()
                                    UpdateMenus()
                                End If
                            End If
                        End If
                        Me.BringToFront()
                    Else
                        ' Mid from position 4 drops the first three characters of the
                        ' CheckDeleteAllowed message, and the rest is shown as the list of
                        ' referring record types.
                        CoreFunctions.ShowInformation("The record you are trying to delete is in use by other records of type " & Mid(CheckDeleteMessage, 4) & " and so cannot be removed.  As an alternative you can archive the record", "Delete")
                    End If
                ' A single frmFind instance is created on first use, owned by this form, and
                ' reused afterwards. False starts a fresh search over LKView.
                Case "FindItem", "Find"
                    If ffind Is Nothing Then
                        ffind = New frmFind
                        Me.AddOwnedForm(ffind)
                    End If
                    ffind.Display(LKView, Me, False)
                ' FindNextItem passes True to continue the previous search when a find window
                ' exists. Without one it opens a fresh search instead.
                Case "FindNextItem"
                    If ffind Is Nothing Then
                        ffind = New frmFind
                        ffind.Display(LKView, Me, False)
                    Else
                        ffind.Display(LKView, Me, True)
                    End If
                Case "Archive"
                    Me.ProcessTabKey(True)
                    Dim CheckArchiveMessage As String
                    ' When the record is already archived this key acts as Restore. Exit Select
                    ' leaves the whole key dispatch, so the archive steps below never run after a
                    ' restore, whether or not it was confirmed.
                    If RecordCardDTO.GetArchive = blnAsked Then   'Then Restore
                        If CoreFunctions.Question("Do you really want to restore this item", "Check Restore") Then
                            RecordCardDTO.SetArchive(False)
                            SyncLookupView(RecordCardDTO.RecordCardID)
                            ' After a restore the record stays on screen and in the list; only the
                            ' menus are reset to reflect its new state.
                            UpdateOK()
                            SetMenu()
                        End If
                        Me.BringToFront()
                        Exit Select
                    End If
                    'Archive
                    Try
                        Dim Response As System.Windows.Forms.DialogResult
                        ' Archiving reuses the delete reference check, but a non-empty result only
                        ' changes the question's wording. Archiving is still allowed for records
                        ' that are in use, unlike Delete.
                        CheckArchiveMessage = DataProxyFunctions.CheckDeleteAllowed(ConnectionKey, RecordCardDTO.RecordCardID, RecordCardDTO.RecordCardIDColumnName)
                        If CheckArchiveMessage <> "" Then   'Record in use so question archive
                            Response = CoreFunctions.Question("The record you are trying to archive is refered to by other records of type " & Mid(CheckArchiveMessage, 4) & " - Do you really want to archive this item?", "Check Archive")
                        Else
                            Response = CoreFunctions.Question("Do you really want to archive this item?", "Check Archive")
                        End If
                        If Response = True Then
                            RecordCardDTO.SetArchive(True)
                            SyncLookupView(RecordCardDTO.RecordCardID)
                            ' On a successful archive the record leaves the lookup list and the
                            ' card moves on to the record now at LKbm.Position, or to a blank
                            ' record when the list is empty, exactly as after Delete.
                            If UpdateOK() Then
                            LKView.RemoveAt(LKbm.Position)
                            Exists = False
                            If LKView.Count Then
                                PopulateWithAuditEntry(formDisplayType.frmRecordCard, LKView(LKbm.Position).id)
                                GetUserData()
                                UpdateMenus()
                            Else
                                PopulateWithAuditEntry(formDisplayType.frmRecordCard, Guid.Empty)
                                GetUserData()
                                UpdateMenus()
                            End If
                            End If
                        End If
                        Me.BringToFront()
                    Catch ex As Exception
                        CoreFunctions.ShowErrorMessage(ex.Message, "Archive")
                    End Try
                ' Refresh reloads from storage after RequestUpdate allows it. Exists decides
                ' whether to reload the saved record by ID or to reset to a blank new record.
                Case "Refresh"
                    If RequestUpdate() Then
                        If Exists Then   'it must
                            PopulateWithAuditEntry(CurDisplayType, RecordCardDTO.RecordCardID)
                        Else
                            PopulateWithAuditEntry(CurDisplayType, Guid.Empty)
                        End If
                        GetUserData()
                        UpdateMenus()
                    End If
                ' Focus is committed first, then the audit log window opens for this record,
                ' identified by its record key, description and ID.
                Case "History"
                    Me.ProcessTabKey(True)
                    Dim frmAuditLogInstance As New frmAuditLog
                    frmAuditLogInstance.Display(RecordCardDTO.GetRecordKey, RecordCardDTO.RecordCardDsc, RecordCardDTO.RecordCardID)
                ' Navigation buttons are disabled while moving so repeated clicks cannot overlap a
                ' load. The guard keeps Position inside the list: with Count 3 and Position 2, 2 <
                ' 2 is False and the card stays put.
                Case "NextItem", "Next"
                    DisableNavButtons()
                    If RequestUpdate() Then
                        If LKbm.Position < LKbm.Count - 1 Then
                            LKbm.Position += 1
                            PopulateWithAuditEntry(formDisplayType.frmRecordCard, LKView(LKbm.Position).id)
                            GetUserData()
                            UpdateMenus()
                        End If
                    End If
                    enableNavButtons()

                ' Moves back one row only when Position is above 0, so on the first row the click
                ' does nothing but re-enable the buttons.
                Case "PreviousItem", "Previous"
                    DisableNavButtons()
                    If RequestUpdate() Then
                        If LKbm.Position > 0 Then
                            LKbm.Position -= 1
                            PopulateWithAuditEntry(formDisplayType.frmRecordCard, LKView(LKbm.Position).id)
                            GetUserData()
                            UpdateMenus()
                        End If
                    End If
                    enableNavButtons()

                ' Jumps to row 0 and loads it.
                Case "FirstItem"
                    DisableNavButtons()
                    If RequestUpdate() Then
                        LKbm.Position = 0
                        PopulateWithAuditEntry(formDisplayType.frmRecordCard, LKView(LKbm.Position).id)
                        GetUserData()
                        UpdateMenus()
                    End If
                    enableNavButtons()
                    ' These three tools are disabled after enableNavButtons runs, so their final
                    ' state shows that no earlier row exists, even if RequestUpdate refused the
                    ' move.
                    tbRecordCardBase.Tools("Previous").SharedProps.Enabled = False
                    tbRecordCardBase.Tools("PreviousItem").SharedProps.Enabled = False
                    tbRecordCardBase.Tools("FirstItem").SharedProps.Enabled = False

                ' Jumps to the last row, Count - 1, and loads it.
                Case "LastItem"
                    DisableNavButtons()
                    If RequestUpdate() Then
                        LKbm.Position = LKbm.Count - 1
                        PopulateWithAuditEntry(formDisplayType.frmRecordCard, LKView(LKbm.Position).id)
                        GetUserData()
                        UpdateMenus()
                    End If
                    enableNavButtons()
                    ' Set after enableNavButtons for the same reason as FirstItem: these three
                    ' tools stay disabled because no later row exists.
                    tbRecordCardBase.Tools("Next").SharedProps.Enabled = False
                    tbRecordCardBase.Tools("NextItem").SharedProps.Enabled = False
                    tbRecordCardBase.Tools("LastItem").SharedProps.Enabled = False

                ' Opens the user-field designer for this form's user tab list. UpdateForm is wired
                ' to DefineUserFields so that the card rebuilds its user fields when the designer
                ' raises that event.
                Case "UserFields"
                    Dim frmUserFieldInstance As New frmUserField
                    AddHandler frmUserFieldInstance.UpdateForm, AddressOf DefineUserFields

                    frmUserFieldInstance.Display(UpdateContext, Me, tblUserTabList)
                Case Else
                    ' ToolBarClick returns True when it handles the key itself, and then the
                    ' dynamic menu table is not consulted. The RequestUpdate result is ignored
                    ' here, so the dynamic action runs whatever the user answers.
                    If Not ToolBarClick(e) Then
                        RequestUpdate()
                        ' Dynamic menu items are looked up by the tool's key; keys not in the
                        ' table fall through and do nothing.
                        If m_htToolDynamicMenuItems.ContainsKey(e.Tool.Key) Then
                            '18/09/13
                            'Changes done so that the values passed to the Extract calls always come from Control.Text and not from Grid cell.value
                            Dim objMenuItem As DynamicMenuItem = m_htToolDynamicMenuItems(e.Tool.Key)
                            Dim CommInfo As CommunicationInfo = objMenuItem.CommunicationInfo

                            Select Case objMenuItem.DynamicMenuType
                                ' Hands the current record ID and the item's first argument to the
                                ' plugin's print routine for the item's function key.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.ExtractFromRecordCard

                                    'Determine the Required ReportID
                                    Tortenix.CoreV4.Common.PluginDefinition.PrintFromRecordCard(objMenuItem.FunctionKey, Me.RecordCardDTO.RecordCardID, objMenuItem.Arguments(0))

                                ' Email loads the current record's full row through
                                ' DefaultSQLSingle so the email form can use its fields. A query
                                ' error, a missing table or zero rows stops the action with a
                                ' message before any window opens.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.Email
                                    'Read the contact information from the Person record
                                    Dim dtSingle As New DataSet
                                    Dim strError As String = ""
                                    Dim cmdSingle As New SqlClient.SqlCommand(DefaultSQLSingle)

                                    cmdSingle.CommandType = CommandType.Text
                                    Dim obj As New SQLManager(ConnectionKey)
                                    dtSingle = obj.ExecuteSelectQuery(cmdSingle, strError)
                                    If strError <> "" OrElse dtSingle Is Nothing OrElse dtSingle.Tables.Count = 0 OrElse dtSingle.Tables(0).Rows.Count = 0 Then
                                        CoreFunctions.ShowErrorMessage(If(strError <> "", strError, "There is a problem performing this action"), "Email")
                                        Exit Select
                                    End If
                                    'Retrieve the Email Address to find and add the Recipent ID (if any)

                                    Dim pvRecipientID As Guid = Me.GetRecipientID(objMenuItem)
                                    'Do not allow sending mail TO yourself

                                    If pvRecipientID = RecordCardDTO.RecordCardID Then
                                        pvRecipientID = Nothing
                                    End If
                                    Dim frmEmailInstance As New frmEmail
                                    ' The address is read from the on-screen Email field of the
                                    ' configured contact property, from the parent when isParent
                                    ' is set, and the first row of the query supplies the
                                    ' remaining data.
                                    frmEmailInstance.Display(Me.GetFieldValue(CommInfo.ContactPropertyName, "Email", CommInfo.isParent), RecordCardDTO.RecordCardID, pvRecipientID, dtSingle.Tables(0).Rows(0), "", "")


                                ' Resolves the recipient the same way as Email and clears it when
                                ' it equals this record. The mobile number comes from the
                                ' displayed Mobile1 field and is converted to a string.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.SendSMS
                                    Dim pvRecipientID As Guid = GetRecipientID(objMenuItem)
                                    'Do not allow sending message from/to yourself

                                    If pvRecipientID = RecordCardDTO.RecordCardID Then
                                        pvRecipientID = Nothing
                                    End If
                                    Dim fSendSMS As New frmSendSMS
                                    'Taking the values from display screen - see above comment
                                    fSendSMS.Display(isSMSPurchaseAllowed, e.Tool.SharedProps.Caption, CStr(Me.GetFieldValue(CommInfo.ContactPropertyName, "Mobile1", CommInfo.isParent)), "", Me.RecordCardDTO.RecordCardID, pvRecipientID)
                                ' These three types analyse only the current record, so they use
                                ' DefaultSQLSingle rather than the list query DefaultSQL.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.RecordCardInsight, DynamicMenuItem.DynamicMenuTypeEnum.DashboardSQL, DynamicMenuItem.DynamicMenuTypeEnum.PersonInsight
                                    Dim frmAnalysisInstance As New Insight.frmAnalysis
                                    If Not frmAnalysisInstance.Display(e.Tool.SharedProps.Caption, DefaultSQLSingle, objMenuItem, Nothing) Then
                                        CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                                    End If

                                ' The plugin's ExtractData gets the first chance at the item when
                                ' this function key's plugin is loaded. The analysis window opens
                                ' as a fallback only when ExtractData returns False.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.Extract
                                    'Must not force the existence of a DynMenuID and DocumentStream
                                    If LoadedFunctionList.ContainsKey(m_FunctionKey) And Not Common.PluginDefinition.ExtractData(m_FunctionKey, objMenuItem, e.Tool.SharedProps.Caption) Then
                                        Dim frmAnalysisInstance As New Insight.frmAnalysis
                                        If Not frmAnalysisInstance.Display(e.Tool.SharedProps.Caption, DefaultSQL, objMenuItem, Nothing) Then
                                            CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                                        End If
                                    End If

                                ' Same plugin-then-fallback rule as Extract, over the list query
                                ' DefaultSQL.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.Insight
                                    'Must not force the existence of a DynMenuID and DocumentStream
                                    If LoadedFunctionList.ContainsKey(m_FunctionKey) And Not Common.PluginDefinition.ExtractData(m_FunctionKey, objMenuItem, e.Tool.SharedProps.Caption) Then
                                        Dim frmAnalysisInstance As New Insight.frmAnalysis
                                        If Not frmAnalysisInstance.Display(e.Tool.SharedProps.Caption, DefaultSQL, objMenuItem, Nothing) Then
                                            CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                                        End If
                                    End If

                                ' Same plugin-then-fallback rule as Extract.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.Actions
                                    '23134 Actions menu produces error no action configured
                                    'Must not force the existence of a DynMenuID and DocumentStream
                                    If LoadedFunctionList.ContainsKey(m_FunctionKey) And Not Common.PluginDefinition.ExtractData(m_FunctionKey, objMenuItem, e.Tool.SharedProps.Caption) Then
                                        Dim frmAnalysisInstance As New Insight.frmAnalysis
                                        If Not frmAnalysisInstance.Display(e.Tool.SharedProps.Caption, DefaultSQL, objMenuItem, Nothing) Then
                                            CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                                        End If
                                    End If

                                ' Same plugin-then-fallback rule, written with AndAlso, so
                                ' ExtractData is called only when the function key is in
                                ' LoadedFunctionList.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.ActionsUpgrade
                                    '23134 Actions menu produces error no action configured
                                    'Must not force the existence of a DynMenuID and DocumentStream
                                    If LoadedFunctionList.ContainsKey(m_FunctionKey) AndAlso Not Common.PluginDefinition.ExtractData(m_FunctionKey, objMenuItem, e.Tool.SharedProps.Caption) Then
                                        Dim frmAnalysisInstance As New Insight.frmAnalysis
                                        If Not frmAnalysisInstance.Display(e.Tool.SharedProps.Caption, DefaultSQL, objMenuItem, Nothing) Then
                                            CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                                        End If
                                    End If

                                ' Same plugin-then-fallback rule as ActionsUpgrade.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.Forms
                                    '23134 Forms menu produces error no form configured
                                    'Must not force the existence of a DynMenuID and DocumentStream
                                    If LoadedFunctionList.ContainsKey(m_FunctionKey) AndAlso Not Common.PluginDefinition.ExtractData(m_FunctionKey, objMenuItem, e.Tool.SharedProps.Caption) Then
                                        Dim frmAnalysisInstance As New Insight.frmAnalysis
                                        If Not frmAnalysisInstance.Display(e.Tool.SharedProps.Caption, DefaultSQL, objMenuItem, Nothing) Then
                                            CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                                        End If
                                    End If

                                ' Mail merge uses the first table of the single-record query as
                                ' its data source.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.MailMerge
                                    '18/09/13
                                    'As this sub will work in unbound mode then no need for code to put MailMerged letters into smart link folders
                                    Dim frmWordMailMerge As New frmWordMailMerge

                                    'Take the values from the standard SQL statement
                                    'Read the contact information from the Person record
                                    Dim dtSingle As New DataSet
                                    Dim strError As String = ""
                                    Dim cmdSingle As New SqlClient.SqlCommand(DefaultSQLSingle)
                                    cmdSingle.CommandType = CommandType.Text
                                    Dim obj As New SQLManager(ConnectionKey)
                                    dtSingle = obj.ExecuteSelectQuery(cmdSingle, strError)
                                    ' When the card shows a user record (ID column UserID), no
                                    ' extended properties are passed. Every other card type gets
                                    ' the logged-in user's first name, last name, position and
                                    ' email, for use as sender details in the letter.
                                    If RecordCardDTO.RecordCardIDColumnName = "UserID" Then
                                        frmWordMailMerge.Display(objMenuItem.CommunicationInfo, dtSingle.Tables(0), Nothing)
                                    Else
                                        Dim ExtendProperties As New Dictionary(Of String, Object)
                                        ExtendProperties.Add("UserFirstName", Common.CurrenttblUser.tblContact.FirstName)
                                        ExtendProperties.Add("UserLastName", Common.CurrenttblUser.tblContact.LastName)
                                        ExtendProperties.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
                                        ExtendProperties.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)
                                        frmWordMailMerge.Display(objMenuItem.CommunicationInfo, dtSingle.Tables(0), ExtendProperties)
                                    End If


                                ' Same plugin-then-fallback rule as ActionsUpgrade.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.DashboardSQLOverview
                                    'Must not force the existence of a DynMenuID and DocumentStream
                                    If LoadedFunctionList.ContainsKey(m_FunctionKey) AndAlso Not Common.PluginDefinition.ExtractData(m_FunctionKey, objMenuItem, e.Tool.SharedProps.Caption) Then
                                        Dim frmAnalysisInstance As New Insight.frmAnalysis
                                        If Not frmAnalysisInstance.Display(e.Tool.SharedProps.Caption, DefaultSQL, objMenuItem, Nothing) Then
                                            CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                                        End If
                                    End If

                                ' Merges a Word template directly, with no dialog. The template
                                ' location comes from DocumentName, the letter body from
                                ' DocumentStream, and the sender fields come from the logged-in
                                ' user's contact as in MailMerge.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.WordMailMerge
                                    Dim ExtendProperties As New Dictionary(Of String, Object)
                                    ExtendProperties.Add("UserFirstName", Common.CurrenttblUser.tblContact.FirstName)
                                    ExtendProperties.Add("UserLastName", Common.CurrenttblUser.tblContact.LastName)
                                    ExtendProperties.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
                                    ExtendProperties.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)
                                    Dim dtSingle As New DataSet
                                    Dim strError As String = ""
                                    Dim cmdSingle As New SqlClient.SqlCommand(DefaultSQLSingle)
                                    cmdSingle.CommandType = CommandType.Text
                                    Dim obj As New SQLManager(ConnectionKey)
                                    dtSingle = obj.ExecuteSelectQuery(cmdSingle, strError)

                                    Dim ReportTemplateEx As New ManageWord
                                    ReportTemplateEx.DataSource = dtSingle.Tables(0)
                                    ReportTemplateEx.TemplateLocation = objMenuItem.DocumentName
                                    ReportTemplateEx.BaseTemplateLocation = ""  'Communication review
                                    ReportTemplateEx.ComInfo = objMenuItem.CommunicationInfo
                                    ReportTemplateEx.ExtendedProperties = ExtendProperties
                                    ReportTemplateEx.MergeLetter(objMenuItem.DocumentStream)

                                ' Unlike Extract, this type calls the plugin without checking
                                ' LoadedFunctionList. The fallback analysis window gets the
                                ' logged-in user's details as extended properties together with
                                ' the list query.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.ExtractCommunicationEngine 'Grid Lookup information Communication
                                    If Not Common.PluginDefinition.ExtractData(m_FunctionKey, objMenuItem, e.Tool.SharedProps.Caption) Then
                                        Dim frmAnalysisInstance As New Insight.frmAnalysis
                                        Dim ExtendProperties As New Dictionary(Of String, Object)
                                        ExtendProperties.Add("UserLastName", Common.CurrenttblUser.tblContact.LastName)
                                        ExtendProperties.Add("UserFirstName", Common.CurrenttblUser.tblContact.FirstName)
                                        ExtendProperties.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
                                        ExtendProperties.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)
                                        If Not frmAnalysisInstance.Display(e.Tool.SharedProps.Caption, DefaultSQL, objMenuItem, ExtendProperties) Then
                                            CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                                        End If
                                    End If

                                ' Opens the analysis window over the single-record query so the
                                ' item can write back to a field of this record.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.WriteToField 'WriteToField
                                    Dim frmAnalysisInstance As New Insight.frmAnalysis
                                    If Not frmAnalysisInstance.Display(e.Tool.SharedProps.Caption, DefaultSQLSingle, objMenuItem, Nothing) Then

                                        CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                                    End If

                                ' Plugin first, then the analysis window over the list query
                                ' DefaultSQL when ExtractData returns False.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.ExtractCommunicationEngineSingle 'Read Contact information Communication
                                    If Not Common.PluginDefinition.ExtractData(m_FunctionKey, objMenuItem, e.Tool.SharedProps.Caption) Then
                                        Dim frmAnalysisInstance As New Insight.frmAnalysis
                                        If Not frmAnalysisInstance.Display(e.Tool.SharedProps.Caption, DefaultSQL, objMenuItem, Nothing) Then
                                            CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                                        End If
                                    End If

                                ' Opens the analysis window over the single-record query, with no
                                ' plugin step.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.RecordCardSingle
                                    Dim frmAnalysisInstance As New Insight.frmAnalysis
                                    If Not frmAnalysisInstance.Display(e.Tool.SharedProps.Caption, DefaultSQLSingle, objMenuItem, Nothing) Then
                                        CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                                    End If

                                ' Plugin first, then the analysis window over DefaultSQL when
                                ' ExtractData returns False.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.SCORM
                                    If Not Common.PluginDefinition.ExtractData(m_FunctionKey, objMenuItem, e.Tool.SharedProps.Caption) Then
                                        Dim frmAnalysisInstance As New Insight.frmAnalysis
                                        If Not frmAnalysisInstance.Display(e.Tool.SharedProps.Caption, DefaultSQL, objMenuItem, Nothing) Then
                                            CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                                        End If
                                    End If

                                ' After the management dialog closes, the dynamic communication
                                ' and extract menus are rebuilt so that items added or removed
                                ' there show up at once. The same holds for the two cases below.
                                Case DynamicMenuItem.DynamicMenuTypeEnum.ManageWordMenu
                                    Dim frmMergeMenuItemsInstance As New frmManageWordMenuItems
                                    frmMergeMenuItemsInstance.Display(m_FunctionKey)
                                    RedefineCommunicationAndExtractMenuItems()

                                Case DynamicMenuItem.DynamicMenuTypeEnum.ManageWriteField
                                    Dim frmWriteMenuItemsInstance As New frmManageWriteMenuItems
                                    frmWriteMenuItemsInstance.Display(m_FunctionKey)
                                    RedefineCommunicationAndExtractMenuItems()

                                Case DynamicMenuItem.DynamicMenuTypeEnum.ManageLabelMenu
                                    Dim frmLabelMenuItemsInstance As New frmManageLabelMenuItems
                                    frmLabelMenuItemsInstance.Display(m_FunctionKey)
                                    RedefineCommunicationAndExtractMenuItems()

                            End Select
                        End If
                    End If
            End Select
        End If

    End Sub

#End Region
End Class
