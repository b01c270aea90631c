' Shows a modal wizard in which the user picks where email addresses come from: a row of pre-set
' communication info or a database column taken from a query's schema, plus the columns that
' identify each recipient. The caller passes both tables to SelectEmailAddresses, which fills the
' grids and list, shows the dialog and returns OK only from CreateEmails. The caller then reads
' UseCommInfo, CommInfoIndex or ColumnOrdinal, and IdentifyFields. The ToolClick handler moves
' between tabs by key and keeps the Previous and Next buttons in step with the current tab.
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Public Class frmEmailWizard

#Region " Class Properties"
    ''' <summary>
    ''' Holds one row per schema column, with table name, field name and ordinal. It backs
    ''' dgAvailableFields through a DataView whose RowFilter chkShowAllColumns swaps.
    ''' </summary>
    Dim tblAvailableFields As New DataTable

    Public ReadOnly Property CommInfoIndex() As Integer
        Get
            ' Cell 1 is the second column of the caller's comm-info table. It is hidden from view
            ' in SelectEmailAddresses and converted implicitly to Integer.
            Return dgAvailableEmails.ActiveRow.Cells(1).Value
        End Get
    End Property
    Public ReadOnly Property ColumnOrdinal() As Integer
        Get
            ' Cell 2 is ColumnOrdinal. It is stored as a String because the DataColumns are
            ' created untyped, so CInt turns "3" into 3.
            Return CInt(dgAvailableFields.ActiveRow.Cells(2).Value)
        End Get
    End Property
    Public ReadOnly Property UseCommInfo() As Boolean
        Get
            ' When there are no pre-set rows, rdoPreset is disabled and rdoDataField is checked,
            ' so the user cannot make this True.
            If Me.rdoPreset.Checked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property IdentifyFields() As List(Of Integer)
        Get
            Dim Index As Integer
            Dim ReturnList As New List(Of Integer)
            ' Item keys are the ordinal strings set in SelectEmailAddresses, so this returns the
            ' schema ordinals of the checked columns in list order, or an empty list when none are
            ' checked.
            For Index = 0 To lvIdentifyColumns.Items.Count - 1
                If lvIdentifyColumns.Items(Index).CheckState = CheckState.Checked Then
                    ReturnList.Add(CInt(lvIdentifyColumns.Items(Index).Key))
                End If
            Next
            Return ReturnList
        End Get
    End Property


#End Region

#Region " Class Functions"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()
        'Add the columns to the Output table
        Me.tblAvailableFields.Columns.Add(New DataColumn("TableName"))
        Me.tblAvailableFields.Columns.Add(New DataColumn("FieldName"))
        ' Columns added without a type default to String.
        Me.tblAvailableFields.Columns.Add(New DataColumn("ColumnOrdinal"))

        ' The initial filter lists only fields whose name contains "Email", sorted by table and
        ' then field. The view stays the DataSource so chkShowAllColumns can cast it back and
        ' change its filter.
        Me.dgAvailableFields.DataSource = New DataView(Me.tblAvailableFields, "FieldName like '%Email%'", "TableName,FieldName", DataViewRowState.CurrentRows)
        Me.dgAvailableFields.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn


        ' disable the previous button
        Me.tbManager.Tools("Previous").SharedProps.Enabled = False

    End Sub

    Protected Friend Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "EmailWizard"
    End Sub

    ''' <summary>
    ''' The form's entry point. The comm-info table needs a Description column and at least two
    ''' columns. Each schema row needs BaseTableName, BaseColumnName and ColumnOrdinal, as in a data
    ''' reader schema table. The call blocks until the dialog closes.
    ''' </summary>
    Public Function SelectEmailAddresses(ByVal tblAvailableEmailCommInfo As DataTable,
                                         ByVal SQLCmdSchema As DataTable) As DialogResult
        If tblAvailableEmailCommInfo.Rows.Count <> 0 Then
            ' With pre-set addresses available, preset mode is the default and the first row is
            ' selected.
            rdoPreset.Checked = True
            Me.dgAvailableEmails.DataSource = New DataView(tblAvailableEmailCommInfo, "", "Description", DataViewRowState.CurrentRows)
            Me.dgAvailableEmails.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            Me.dgAvailableEmails.DisplayLayout.Bands(0).Override.CellClickAction = CellClickAction.RowSelect
            Me.dgAvailableEmails.DisplayLayout.Bands(0).Override.RowSelectors = DefaultableBoolean.False
            Me.dgAvailableEmails.DisplayLayout.Bands(0).ColHeadersVisible = False
            Me.dgAvailableEmails.DisplayLayout.Bands(0).Columns(1).Hidden = True
            If Me.dgAvailableEmails.Rows.Count <> 0 Then
                Me.dgAvailableEmails.Rows(0).Selected = True
            End If
        Else
            ' With no pre-set addresses, data-field mode is forced, the preset option is locked
            ' out, and the wizard opens on the field-selection tab.
            rdoDataField.Checked = True
            rdoPreset.Enabled = False
            tcWizard.Tabs("DatabaseEmailFields").Selected = True
        End If

        ' Both lists are cleared first so that calling this again on the same form does not
        ' duplicate entries.
        tblAvailableFields.Rows.Clear()
        'Populate the list with available email columns
        lvIdentifyColumns.Items.Clear()
        For Each row As DataRow In SQLCmdSchema.Rows
            Me.tblAvailableFields.Rows.Add(New Object() {row.Item("BaseTableName"), row.Item("BaseColumnName"), row.Item("ColumnOrdinal")})
            ' The key is the ordinal as a string, which IdentifyFields converts back. The text
            ' shows "Table.Column".
            With lvIdentifyColumns.Items.Add(CType(row.Item("ColumnOrdinal"), String), row.Item("BaseTableName") & "." & row.Item("BaseColumnName"))
                .Appearance.Image = My.Resources.Teacher16
            End With
        Next

        ' find the first row to scroll to
        For Each Row As UltraGridRow In Me.dgAvailableFields.Rows
            ' Rows arrive in view order, filtered and sorted. The first row whose FieldName
            ' contains "email", matched without regard to case, is selected and scrolled to the
            ' top. With an empty schema nothing is selected.
            If CStr(Row.Cells(1).Value).ToLower.IndexOf("email") >= 0 Then
                Row.Selected = True
                Me.dgAvailableFields.ActiveRowScrollRegion.FirstRow = Row
                Exit For
            End If
        Next

        Me.dgAvailableFields.DisplayLayout.Bands(0).Override.CellClickAction = CellClickAction.RowSelect
        Me.dgAvailableFields.DisplayLayout.Bands(0).Override.RowSelectors = DefaultableBoolean.False
        Me.dgAvailableFields.DisplayLayout.Bands(0).ColHeadersVisible = True
        Me.dgAvailableFields.DisplayLayout.Bands(0).Columns(2).Hidden = True
        ' With exactly one pre-set row, Next from Welcome skips CommunicationInfo and goes
        ' straight to Finish.
        If Me.dgAvailableEmails.Rows.Count = 1 Then
            Me.rdoPreset.Text = "Use pre-defined email addresses for this data selection"
        End If
        Me.ShowDialog()
        Return Me.DialogResult
    End Function
#End Region

#Region " Form Events"
    ''' <summary>
    ''' The forward paths are Welcome→Finish for a single pre-set row,
    ''' Welcome→CommunicationInfo→Finish for several, and
    ''' Welcome→DatabaseEmailFields→DatabaseNameFields→Finish for data-field mode. Previous retraces
    ''' the same paths.
    ''' </summary>
    Private Sub tbManager_ToolClick(sender As Object, e As ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "CreateEmails"
                CreateEmails()
            Case "Quit"
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            Case "Previous"
                ' user clicked the previous button so we always want the previous tab
                Select Case tcWizard.SelectedTab.Key
                    Case "Welcome"
                        ' should never see this
                    Case "CommunicationInfo"
                        ' Make sure that there is at least ONE row in the available fields 
                        If Me.dgAvailableFields.Rows.Count <> 0 And Me.dgAvailableEmails.Rows.Count <> 0 Then tcWizard.Tabs("Welcome").Selected = True
                    Case "DatabaseEmailFields"
                        If Me.dgAvailableFields.Rows.Count <> 0 And Me.dgAvailableEmails.Rows.Count <> 0 Then tcWizard.Tabs("Welcome").Selected = True
                    Case "DatabaseNameFields"
                        ' This moves back by index, so it depends on DatabaseEmailFields sitting
                        ' immediately before DatabaseNameFields in the tab order.
                        tcWizard.Tabs(tcWizard.SelectedTab.Index - 1).Selected = True
                    Case "Finish"
                        ' The step back from Finish mirrors whichever forward path led to it.
                        If Me.rdoPreset.Checked Then
                            If Me.dgAvailableEmails.Rows.Count = 1 Then
                                Me.tcWizard.Tabs("Welcome").Selected = True
                            Else
                                Me.tcWizard.Tabs("CommunicationInfo").Selected = True
                            End If
                        Else
                            Me.tcWizard.Tabs("DatabaseNameFields").Selected = True
                        End If
                End Select

                ' we always enable next on the back
                tbManager.Tools("Next").SharedProps.Enabled = True
                ' Both buttons are enabled first, then the block below disables Previous where
                ' going back is impossible.
                tbManager.Tools("Previous").SharedProps.Enabled = True

                ' need to enable or disable the back button based on tab selected
                Select Case tcWizard.SelectedTab.Key
                    Case "Welcome"
                        ' disable the previous button
                        tbManager.Tools("Previous").SharedProps.Enabled = False
                    Case "CommunicationInfo"
                        ' This matches the guard that blocks the move back to Welcome when either
                        ' grid is empty.
                        If Me.dgAvailableFields.Rows.Count = 0 Or Me.dgAvailableEmails.Rows.Count = 0 Then tbManager.Tools("Previous").SharedProps.Enabled = False
                    Case "DatabaseEmailFields"
                        If Me.dgAvailableFields.Rows.Count = 0 Or Me.dgAvailableEmails.Rows.Count = 0 Then tbManager.Tools("Previous").SharedProps.Enabled = False
                End Select
            Case "Next"
                ' user clicked the next button so we always want the next tab
                Select Case tcWizard.SelectedTab.Key
                    Case "Welcome"
                        ' Preset mode with a single address needs no choice, so it jumps to
                        ' Finish.
                        If Me.rdoPreset.Checked Then
                            'see if the Engine supplied addresses
                            If Me.dgAvailableEmails.Rows.Count = 1 Then
                                tcWizard.Tabs("Finish").Selected = True
                            Else
                                tcWizard.Tabs("CommunicationInfo").Selected = True
                            End If
                        Else
                            ' select a field
                            tcWizard.Tabs("DatabaseEmailFields").Selected = True
                        End If
                    Case "CommunicationInfo"
                        tcWizard.Tabs("Finish").Selected = True
                    Case "DatabaseEmailFields"
                        tcWizard.Tabs("DatabaseNameFields").Selected = True
                    Case "DatabaseNameFields"
                        tcWizard.Tabs("Finish").Selected = True
                    Case "Finish"
                        ' should not see this
                End Select

                ' we always enable previous on next
                tbManager.Tools("Previous").SharedProps.Enabled = True
                tbManager.Tools("Next").SharedProps.Enabled = True

                ' need to enable or disable the Next button
                Select Case tcWizard.SelectedTab.Key
                    Case "Finish"
                        ' Finish is the last tab, so Next is disabled and the CreateEmails tool
                        ' ends the wizard.
                        tbManager.Tools("Next").SharedProps.Enabled = False
                End Select

        End Select
    End Sub

    Private Sub CreateEmails()
        ' This OK is what SelectEmailAddresses returns. Quit sets Cancel instead.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub dgAvailableEmails_AfterSelectChange(sender As Object, e As AfterSelectChangeEventArgs) Handles dgAvailableEmails.AfterSelectChange
        If Me.dgAvailableEmails.Selected.Rows.Count <> 0 Then
            ' Cell 0 is the first column of the caller's comm-info table, which is shown as the
            ' chosen destination.
            lbEmailAddress.Text = "Emails will be sent to '" & Me.dgAvailableEmails.Selected.Rows(0).Cells(0).Value & "'"
        End If
    End Sub

    Private Sub dgAvailableFields_AfterSelectChange(sender As Object, e As AfterSelectChangeEventArgs) Handles dgAvailableFields.AfterSelectChange
        If Me.dgAvailableFields.Selected.Rows.Count <> 0 Then
            ' Cell 1 is FieldName.
            Me.lblSelectedField.Text = "Emails will be sent to email addresses held in the database field '" & Me.dgAvailableFields.Selected.Rows(0).Cells(1).Value & "'"
        End If
    End Sub

    Private Sub chkShowAllColumns_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowAllColumns.CheckedChanged
        'Using the rowFilter, only display those columns that have the word Email in there FldTitle
        If chkShowAllColumns.Checked = True Then
            ' An empty filter lists every schema column. Unchecking the box restores the same
            ' filter the constructor set.
            CType(Me.dgAvailableFields.DataSource, DataView).RowFilter = ""
        Else
            CType(Me.dgAvailableFields.DataSource, DataView).RowFilter = "FieldName like '%Email%'"
        End If
    End Sub
#End Region
End Class
