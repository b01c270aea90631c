''' <summary>
''' Runs a modal wizard that lets the user choose where SMS numbers come from: either a preset
''' communication entry or a database column taken from a query's schema. SelectSMSAddresses fills
''' both grids and the identify-columns list, then opens the dialog, and the toolbar handler moves
''' between tabs along the chosen path. Closing through CreateSMS yields OK, while Quit yields
''' Cancel. After the dialog returns, the caller reads the choice through UseCommInfo,
''' CommInfoIndex, ColumnOrdinal and IdentifyFields, which all read the state the user left in the
''' controls.
''' </summary>
Public Class frmSendSMSWizard
    ''' <summary>
    ''' Holds one row per schema column (table, field, ordinal), and the field grid shows it through
    ''' a filtered DataView.
    ''' </summary>
    Dim tblAvailableFields As New DataTable

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        tbManager.Ribbon.ApplicationMenuButtonImage = Tortenix.CoreV4.StyleManager.Logo32

        ' Add any initialization after the InitializeComponent() call.
        tblAvailableFields.Columns.Add(New DataColumn("TableName"))
        tblAvailableFields.Columns.Add(New DataColumn("FieldName"))
        tblAvailableFields.Columns.Add(New DataColumn("ColumnOrdinal"))
        ' By default the view shows only fields whose name contains SMS or Mobile, sorted by table
        ' then field; chkShowAllColumns swaps this filter at run time.
        dgAvailableFields.DataSource = New DataView(tblAvailableFields, "FieldName like '%SMS%' or FieldName like '%Mobile%'", "TableName,FieldName", DataViewRowState.CurrentRows)
        dgAvailableFields.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
    End Sub

    Protected Friend Overrides Sub SetFunctionKey()
        m_FunctionKey = "SendSMSWizard"
    End Sub

    Public Function SelectSMSAddresses(ByVal tblAvailableSMSCommInfo As DataTable, ByVal SQLCmdSchema As DataTable) As DialogResult
        ' With at least one preset entry, the preset path is offered and preselected; otherwise
        ' the wizard starts on the field tab with the preset option disabled.
        If tblAvailableSMSCommInfo.Rows.Count <> 0 Then
            rdoPreset.Checked = True
            dgAvailableSMS.DataSource = New DataView(tblAvailableSMSCommInfo, "", "Description", DataViewRowState.CurrentRows)
            dgAvailableSMS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            dgAvailableSMS.DisplayLayout.Bands(0).Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            dgAvailableSMS.DisplayLayout.Bands(0).Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            dgAvailableSMS.DisplayLayout.Bands(0).ColHeadersVisible = False
            ' Column 1 is hidden but is the value CommInfoIndex returns, so column order in the
            ' passed table matters.
            dgAvailableSMS.DisplayLayout.Bands(0).Columns(1).Hidden = True
            If dgAvailableSMS.Rows.Count <> 0 Then dgAvailableSMS.Rows(0).Selected = True
        Else
            rdoDataField.Checked = True
            rdoPreset.Enabled = False
            tcWizard.Tabs("DatabaseFields").Selected = True
        End If

        ' Clearing first lets the form be reused for another call without stale fields or list
        ' items.
        tblAvailableFields.Rows.Clear()
        lvIdentifyColumns.Items.Clear()
        For Each schemaRow As DataRow In SQLCmdSchema.Rows()
            tblAvailableFields.Rows.Add(schemaRow("BaseTableName"), schemaRow("ColumnName"), schemaRow("ColumnOrdinal"))
            ' The list item key is the column ordinal as text, which IdentifyFields parses back
            ' into an integer.
            Dim i As Infragistics.Win.UltraWinListView.UltraListViewItem = lvIdentifyColumns.Items.Add(CStr(schemaRow("ColumnOrdinal")), schemaRow("BaseTableName") & "." & schemaRow("ColumnName"))
            i.Appearance.Image = My.Resources.Teacher16
        Next
        ' Preselects and scrolls to the first row, in the view's current sort order, whose field
        ' name contains sms or mobile (case-insensitive), then stops.
        For Each dgRow As Infragistics.Win.UltraWinGrid.UltraGridRow In dgAvailableFields.Rows
            If CStr(dgRow.Cells(1).Value).ToLower.IndexOf("sms") >= 0 Or CStr(dgRow.Cells(1).Value).ToLower.IndexOf("mobile") >= 0 Then
                dgRow.Selected = True
                dgAvailableFields.ActiveRowScrollRegion.FirstRow = dgRow
                Exit For
            End If
        Next
        dgAvailableFields.DisplayLayout.Bands(0).Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        dgAvailableFields.DisplayLayout.Bands(0).Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        dgAvailableFields.DisplayLayout.Bands(0).ColHeadersVisible = True
        ' Column 2 is the hidden ordinal that ColumnOrdinal reads.
        dgAvailableFields.DisplayLayout.Bands(0).Columns(2).Hidden = True

        ' With exactly one preset, Next on Welcome skips the CommunicationInfo tab, so the wording
        ' names that single choice.
        If dgAvailableSMS.Rows.Count = 1 Then rdoPreset.Text = "Use pre-defined SMS field for this data selection"

        ' Blocks until CreateSMS or Quit sets DialogResult and closes the form.
        ShowDialog()
        Return DialogResult
    End Function


    Public ReadOnly Property CommInfoIndex() As Integer
        Get
            ' Expects an active preset row; the value comes from hidden column 1 of that row.
            Return CInt(dgAvailableSMS.ActiveRow.Cells(1).Value)
        End Get
    End Property
    Public ReadOnly Property ColumnOrdinal() As Integer
        Get
            ' For example, a cell holding "3" returns 3, which matches the schema's ColumnOrdinal
            ' for that field.
            Return CInt(dgAvailableFields.ActiveRow.Cells(2).Value)
        End Get
    End Property
    Public ReadOnly Property UseCommInfo() As Boolean
        Get
            ' The preset radio decides the path: True means use CommInfoIndex, and False means use
            ' ColumnOrdinal.
            If rdoPreset.Checked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "CreateSMS"
                CreateSMS()
            Case "Quit"
                DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            Case "Previous"
                Select Case tcWizard.SelectedTab.Key
                    Case "Welcome"
                    Case "CommunicationInfo"
                        ' Returning to Welcome is allowed only when both grids have rows, because
                        ' otherwise the wizard opened directly on these tabs.
                        If dgAvailableSMS.Rows.Count <> 0 And dgAvailableFields.Rows.Count <> 0 Then
                            tcWizard.Tabs("Welcome").Selected = True
                        End If
                    Case "DatabaseFields"
                        If dgAvailableSMS.Rows.Count <> 0 And dgAvailableFields.Rows.Count <> 0 Then
                            tcWizard.Tabs("Welcome").Selected = True
                        End If
                    Case "DatabaseNameFields"
                        ' Relies on the tab order placing DatabaseFields just before
                        ' DatabaseNameFields.
                        tcWizard.Tabs(tcWizard.SelectedTab.Index - 1).Selected = True
                    Case "Finish"
                        ' Goes back along the path Next took: a single preset jumped straight from
                        ' Welcome to Finish, so Previous returns there.
                        If rdoPreset.Checked Then
                            If dgAvailableSMS.Rows.Count = 1 Then
                                tcWizard.Tabs("Welcome").Selected = True
                            Else
                                tcWizard.Tabs("CommunicationInfo").Selected = True
                            End If
                        Else
                            tcWizard.Tabs("DatabaseNameFields").Selected = True
                        End If
                End Select
                ' Both buttons are re-enabled and then narrowed to fit the tab that is now
                ' showing.
                tbManager.Tools("Next").SharedProps.Enabled = True
                tbManager.Tools("Previous").SharedProps.Enabled = True
                Select Case tcWizard.SelectedTab.Key
                    Case "Welcome"
                        tbManager.Tools("Previous").SharedProps.Enabled = False
                    Case "CommunicationInfo"
                        ' When either grid is empty, this tab acts as the start page, so there is
                        ' nothing earlier to go back to.
                        If (dgAvailableSMS.Rows.Count = 0) Or (dgAvailableFields.Rows.Count = 0) Then tbManager.Tools("Previous").SharedProps.Enabled = False
                    Case "DatabaseFields"
                        If (dgAvailableSMS.Rows.Count = 0) Or (dgAvailableFields.Rows.Count = 0) Then tbManager.Tools("Previous").SharedProps.Enabled = False
                End Select
            Case "Next"
                Select Case tcWizard.SelectedTab.Key
                    Case "Welcome"
                        If rdoPreset.Checked Then
                            ' For example, Preset with one row goes Welcome to Finish, Preset with
                            ' several rows goes Welcome to CommunicationInfo to Finish, and Data
                            ' field goes Welcome to DatabaseFields to DatabaseNameFields to
                            ' Finish.
                            If dgAvailableSMS.Rows.Count = 1 Then
                                tcWizard.Tabs("Finish").Selected = True
                            Else
                                tcWizard.Tabs("CommunicationInfo").Selected = True
                            End If
                        Else
                            tcWizard.Tabs("DatabaseFields").Selected = True
                        End If
                    Case "CommunicationInfo"
                        tcWizard.Tabs("Finish").Selected = True
                    Case "DatabaseFields"
                        tcWizard.Tabs("DatabaseNameFields").Selected = True
                    Case "DatabaseNameFields"
                        tcWizard.Tabs("Finish").Selected = True
                    Case "Finish"

                End Select

                ' Enable both
                tbManager.Tools("Previous").SharedProps.Enabled = True
                tbManager.Tools("Next").SharedProps.Enabled = True

                'Now check to see which buttons should be disabled
                Select Case tcWizard.SelectedTab.Key
                    Case "Finish"
                        ' Finish is the last page, so only Previous and CreateSMS remain useful
                        ' there.
                        tbManager.Tools("Next").SharedProps.Enabled = False
                    Case Else

                End Select
        End Select

    End Sub

    Private Sub CreateSMS()
        ' An OK result tells the caller to read the selection properties.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub dgAvailableSMS_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles dgAvailableSMS.AfterSelectChange
        If Not dgAvailableSMS.ActiveRow Is Nothing Then
            ' Keeps the active row and the selected row the same, so the label and CommInfoIndex
            ' refer to the same entry.
            dgAvailableSMS.ActiveRow.Selected = True
            ' Shows the first column of the chosen preset row.
            lbSMSAddress.Text = "SMS will be sent to '" & dgAvailableSMS.ActiveRow.Cells(0).Value & "'"
        End If
    End Sub
    Private Sub dgAvailableFields_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles dgAvailableFields.AfterSelectChange
        If Not dgAvailableFields.ActiveRow Is Nothing Then
            dgAvailableFields.ActiveRow.Selected = True
            ' Builds the label from the table and field columns, for example "Contacts.MobileNo".
            lblSelectedField.Text = "SMS will be sent to SMS addresses held in the database field '" & dgAvailableFields.ActiveRow.Cells(0).Value & "." & dgAvailableFields.ActiveRow.Cells(1).Value & "'"
        End If
    End Sub

    Private Sub chkShowAllColumns_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowAllColumns.CheckedChanged
        If chkShowAllColumns.Checked Then
            ' An empty filter shows every schema column, while unchecking restores the SMS/Mobile
            ' filter from the constructor.
            CType(dgAvailableFields.DataSource, DataView).RowFilter = ""
        Else
            CType(dgAvailableFields.DataSource, DataView).RowFilter = "FieldName like '%SMS%' or FieldName like '%Mobile%'"
        End If
    End Sub

    Public ReadOnly Property IdentifyFields() As List(Of Integer)
        Get
            Dim Fields As New List(Of Integer)
            ' Returns the ordinals of checked items in list order, and an empty list if none are
            ' checked.
            For i As Integer = 0 To lvIdentifyColumns.Items.Count - 1
                If lvIdentifyColumns.Items(i).CheckState = CheckState.Checked Then
                    Fields.Add(CInt(lvIdentifyColumns.Items(i).Key))
                End If
            Next
            Return Fields
        End Get
    End Property

End Class
