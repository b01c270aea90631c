' Handles the label wizard's appearance dialogs, keeps the label-size fields in step with the
' chosen label style, loads preset styles from an embedded XML resource, and fills a grid with
' predefined address definitions. GetLabelStyles fills m_LabelStyles, and the style combo looks
' styles up by name through LabelStyles. While code writes the size fields, their change handlers
' are detached, so programmatic updates do not reset the combos to "Custom". GetComunicationInfos
' fills CommunicationInfoList and a grid whose hidden column holds each entry's dictionary key,
' and the selection handler reads that key back. The definition radios switch which panel is
' shown.
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmLabelWizard
    Inherits Tortenix.CoreV4.frmBase

    Private Sub btnLabelBackColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLabelBackColour.Click
        ' Start the dialog from the current colour, so choosing OK without a change keeps it and
        ' Cancel leaves it untouched.
        Me.ColorDialog1.Color = Me.txtAppearance.Appearance.BackColor

        Dim saveResults As System.Windows.Forms.DialogResult
        saveResults = ColorDialog1.ShowDialog()

        If saveResults = System.Windows.Forms.DialogResult.OK Then
            Me.txtAppearance.Appearance.BackColor = Me.ColorDialog1.Color
        End If
    End Sub

    Private Sub btnLabelFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLabelFont.Click
        ' Same pattern as the colour button: start from the current font and apply the new one
        ' only when the user clicks OK.
        Me.FontDialog1.Font = Me.txtAppearance.Font

        Dim saveResults As System.Windows.Forms.DialogResult
        saveResults = FontDialog1.ShowDialog()

        If saveResults = System.Windows.Forms.DialogResult.OK Then
            Me.txtAppearance.Font = Me.FontDialog1.Font
        End If
    End Sub

#Region "Label Size"
    Private Sub cboLabelStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLabelStyle.SelectedIndexChanged
        ' Detach first, because each field assigned below would otherwise raise
        ' StandardLabelChanged and flip both combos to "Custom".
        RemoveLabelSizeHandlers()

        Try
            ' If anything in this block throws, such as a name with no stored style or a value a
            ' control rejects, the Catch shows "Custom". Any fields already written before the
            ' failure keep their new values.
            Dim tmpLabelStyle As LabelStyle = Me.LabelStyles(Me.cboLabelStyle.Text)

            Me.cboLabelPageSize.Text = tmpLabelStyle.PageSize
            Me.txtLabelPageLeftMargin.Value = tmpLabelStyle.PageLeftMargin
            Me.txtLabelPageTopMargin.Value = tmpLabelStyle.PageTopMargin
            Me.txtHorizontalPitch.Value = tmpLabelStyle.HorizontalPitch
            Me.txtVirticalPitch.Value = tmpLabelStyle.VirticalPitch
            Me.txtLabelsLeftMargin.Value = tmpLabelStyle.LeftMargin
            Me.txtLabelsTopMargin.Value = tmpLabelStyle.TopMargin
        Catch ex As Exception
            Me.cboLabelStyle.Text = "Custom"
        End Try

        ' AddLabelSizeHandlers removes the handlers before it adds them, so the handlers end up
        ' attached exactly once.
        AddLabelSizeHandlers()
    End Sub

    ''' <summary>
    ''' There is no Handles clause, so this runs only while AddLabelSizeHandlers has attached it.
    ''' </summary>
    Private Sub cboLabelPageSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RemoveLabelSizeHandlers()

        ' Any named page size resets the four page values to one fixed set. Choosing "Custom"
        ' keeps whatever values the user entered.
        If Me.cboLabelPageSize.Text <> "Custom" Then
            Me.txtLabelPageLeftMargin.Value = 0.72
            Me.txtLabelPageTopMargin.Value = 1.51
            Me.txtHorizontalPitch.Value = 6.6
            Me.txtVirticalPitch.Value = 3.81
        End If

        ' After a page-size change the sheet no longer matches a named style.
        Me.cboLabelStyle.Text = "Custom"

        AddLabelSizeHandlers()
    End Sub

    ''' <summary>
    ''' Only the four page fields are wired to this handler. Edits to txtLabelsLeftMargin and
    ''' txtLabelsTopMargin do not reset the combos.
    ''' </summary>
    Private Sub StandardLabelChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.cboLabelPageSize.Text = "Custom"
        Me.cboLabelStyle.Text = "Custom"
    End Sub

    ''' <summary>
    ''' Keep this list identical to RemoveLabelSizeHandlers, or a handler is left attached or added
    ''' twice. Any set still attached (a style change attaches one) is taken off first.
    ''' </summary>
    Private Sub AddLabelSizeHandlers()
        RemoveLabelSizeHandlers()
        AddHandler Me.cboLabelPageSize.SelectedIndexChanged, AddressOf cboLabelPageSize_SelectedIndexChanged
        AddHandler Me.txtLabelPageLeftMargin.ValueChanged, AddressOf StandardLabelChanged
        AddHandler Me.txtLabelPageTopMargin.ValueChanged, AddressOf StandardLabelChanged
        AddHandler Me.txtHorizontalPitch.ValueChanged, AddressOf StandardLabelChanged
        AddHandler Me.txtVirticalPitch.ValueChanged, AddressOf StandardLabelChanged
    End Sub

    ''' <summary>
    ''' RemoveHandler does nothing for a delegate that is not attached, so this can be called
    ''' whether or not the handlers are currently on.
    ''' </summary>
    Private Sub RemoveLabelSizeHandlers()
        RemoveHandler Me.cboLabelPageSize.SelectedIndexChanged, AddressOf cboLabelPageSize_SelectedIndexChanged
        RemoveHandler Me.txtLabelPageLeftMargin.ValueChanged, AddressOf StandardLabelChanged
        RemoveHandler Me.txtLabelPageTopMargin.ValueChanged, AddressOf StandardLabelChanged
        RemoveHandler Me.txtHorizontalPitch.ValueChanged, AddressOf StandardLabelChanged
        RemoveHandler Me.txtVirticalPitch.ValueChanged, AddressOf StandardLabelChanged
    End Sub

#End Region

    ''' <summary>
    ''' Returns the number of rows placed in the grid. When DashboardBaseAssembly is Nothing the
    ''' Else branch is empty, so the function returns the Integer default of 0.
    ''' </summary>
    Private Function GetComunicationInfos() As Integer
        Dim DT As New DataTable
        Dim CommInfos As Generic.List(Of Tortenix.CoreV4.CommunicationInfo)

        If Tortenix.CoreV4.Common.DashboardBaseAssembly Is Nothing = False Then

            DT = New DataTable
            DT.Columns.Add(New DataColumn("Description"))
            DT.Columns.Add(New DataColumn("CommInfoIdx", GetType(Integer)))
            DT.Columns.Add(New DataColumn("Note"))

            ' Rebuilt on every call. Its keys are the idx values stored in the hidden CommInfoIdx
            ' column, and that column is how a grid row maps back to its object.
            CommunicationInfoList = New Dictionary(Of Integer, Tortenix.CoreV4.CommunicationInfo)
            If Me.CommunicationList IsNot Nothing Then
                Dim idx As Integer = 0
                ' When an explicit list is supplied, every entry is taken as it is, with no schema
                ' check and an empty note.
                For Each tmpCommInfo In CommunicationList
                    CommunicationInfoList.Add(idx, tmpCommInfo)
                    DT.Rows.Add(New Object() {tmpCommInfo.Description, idx, ""})
                    idx += 1
                Next

            Else
                ' Without a list, collect the distinct non-null base table names from the schema.
                ' Each one is looked up below.
                Dim tableList As New Generic.List(Of String)

                For Each dr As DataRow In Me.SQLSchemaInfo.Rows
                    If Not dr("BaseTableName") Is DBNull.Value Then
                        If Not tableList.Contains(dr("BaseTableName")) Then tableList.Add(dr("BaseTableName"))
                    End If
                Next

                Dim idx As Integer
                idx = 0
                For Each tableName As String In tableList
                    ' The type is created by name from the dashboard assembly and then called
                    ' late-bound, so GetCommunicationInfo is resolved at run time.
                    Dim tempcom = Tortenix.CoreV4.Common.DashboardBaseAssembly.CreateInstance("Tortenix.Dashboard.DashboardCommunicationInfo")

                    CommInfos = tempcom.GetCommunicationInfo(tableName)
                    If Not CommInfos Is Nothing Then
                        For Each tmpCommInfo As CommunicationInfo In CommInfos
                            Dim wm As CommunicationInfo.SchemaMatchesEnum = tmpCommInfo.GetSchemaMatches(Me.SQLSchemaInfo)
                            ' An entry is kept unless both the field list and the name are
                            ' missing. For example, wm = NameMissing alone makes the first test
                            ' true, so the entry is kept with the note "Name Missing". With both
                            ' bits set, both tests are false and the entry is dropped.
                            If (wm And CommunicationInfo.SchemaMatchesEnum.fieldListMissing) = 0 Or (wm And CommunicationInfo.SchemaMatchesEnum.NameMissing) = 0 Then
                                Dim note As String = ""
                                ' Each missing part adds a phrase, joined with " and ". For
                                ' example, NameMissing plus partOfAddressMissing gives "Name
                                ' Missing and Part of Address Missing".
                                If (wm And CommunicationInfo.SchemaMatchesEnum.NameMissing) <> 0 Then note &= "Name Missing"
                                If (wm And CommunicationInfo.SchemaMatchesEnum.partOfAddressMissing) <> 0 Then
                                    If note <> "" Then note &= " and "
                                    note &= "Part of Address Missing"
                                End If
                                If (wm And CommunicationInfo.SchemaMatchesEnum.fieldListMissing) <> 0 Then
                                    If note <> "" Then note &= " and "
                                    note &= "All of Address Missing"
                                End If

                                CommunicationInfoList.Add(idx, tmpCommInfo)
                                DT.Rows.Add(New Object() {tmpCommInfo.Description, idx, note})
                                idx = idx + 1
                            End If
                        Next
                    End If

                    ' Plugin-supplied definitions go through the same filter and notes. idx keeps
                    ' counting across both sources and all tables, so the dictionary keys never
                    ' repeat.
                    CommInfos = Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo(tableName)
                    If Not CommInfos Is Nothing Then
                        For Each tmpCommInfo As CommunicationInfo In CommInfos
                            Dim wm As CommunicationInfo.SchemaMatchesEnum = tmpCommInfo.GetSchemaMatches(Me.SQLSchemaInfo)
                            If (wm And CommunicationInfo.SchemaMatchesEnum.fieldListMissing) = 0 Or (wm And CommunicationInfo.SchemaMatchesEnum.NameMissing) = 0 Then
                                Dim note As String = ""
                                If (wm And CommunicationInfo.SchemaMatchesEnum.NameMissing) <> 0 Then note &= "Name Missing"
                                If (wm And CommunicationInfo.SchemaMatchesEnum.partOfAddressMissing) <> 0 Then
                                    If note <> "" Then note &= " and "
                                    note &= "Part of Address Missing"
                                End If
                                If (wm And CommunicationInfo.SchemaMatchesEnum.fieldListMissing) <> 0 Then
                                    If note <> "" Then note &= " and "
                                    note &= "All of Address Missing"
                                End If

                                CommunicationInfoList.Add(idx, tmpCommInfo)
                                DT.Rows.Add(New Object() {tmpCommInfo.Description, idx, note})
                                idx = idx + 1
                            End If
                        Next
                    End If
                Next

            End If


            ' The view is sorted by Description, so the grid order can differ from idx. That is
            ' why the hidden key, not the row position, identifies an entry.
            Me.dgPredefinedAddresses.DataSource = New DataView(DT, "", "Description", DataViewRowState.CurrentRows)
            Me.dgPredefinedAddresses.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            Me.dgPredefinedAddresses.DisplayLayout.Bands(0).Override.CellClickAction = CellClickAction.RowSelect
            Me.dgPredefinedAddresses.DisplayLayout.Bands(0).Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

            Me.dgPredefinedAddresses.DisplayLayout.Bands(0).ColHeadersVisible = False
            ' Column 1 is CommInfoIdx. It is hidden from the user but still read by the selection
            ' handler.
            Me.dgPredefinedAddresses.DisplayLayout.Bands(0).Columns(1).Hidden = True
            Me.dgPredefinedAddresses.DisplayLayout.Bands(0).Columns(0).Width = 200
            If Me.dgPredefinedAddresses.Rows.Count <> 0 Then Me.dgPredefinedAddresses.Rows(0).Selected = True

            GetComunicationInfos = DT.Rows.Count
        Else

        End If
    End Function


    Private Sub dgPredefinedAddresses_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles dgPredefinedAddresses.AfterSelectChange
        ' A change that leaves no row selected changes nothing.
        If Me.dgPredefinedAddresses.Selected.Rows.Count = 0 Then Exit Sub

        Me.lblPredefinedAddress.Text = "Labels will be created for '" & Me.dgPredefinedAddresses.Selected.Rows(0).Cells(0).Value & "'"

        Dim selectedCommInfo As Tortenix.CoreV4.CommunicationInfo
        ' Cells(1) holds the idx key, which points back into CommunicationInfoList as built by
        ' GetComunicationInfos.
        selectedCommInfo = CommunicationInfoList(CInt(Me.dgPredefinedAddresses.Selected.Rows(0).Cells(1).Value))

        ' Copy the chosen definition's formatting options into the checkboxes.
        Me.chkCombineCountyPostCode.Checked = selectedCommInfo.CombineCountyPostCode
        Me.chkIncludeCountry.Checked = selectedCommInfo.IncludeCountry
        Me.chkIncludeJobTitle.Checked = selectedCommInfo.IncludeJobTitle
    End Sub

    Private Sub GetLabelStyles()
        ' The style dictionary is rebuilt from scratch on each call.
        m_LabelStyles = New Dictionary(Of String, LabelStyle)

        Dim XMLSettings As New XmlReaderSettings
        ' Fragment conformance lets the reader accept the resource without checking its
        ' document-level rules. CloseInput makes disposing the reader also close the resource
        ' stream.
        XMLSettings.ConformanceLevel = ConformanceLevel.Fragment
        XMLSettings.IgnoreWhitespace = True
        XMLSettings.IgnoreComments = True
        XMLSettings.CloseInput = True

        Dim Stream As Stream
        ' The resource name is the form's namespace plus the file name. GetManifestResourceStream
        ' returns Nothing when no resource has that name.
        Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType.Namespace & ".LabelDefinitions.xml")

        Using reader As XmlReader = XmlReader.Create(Stream, XMLSettings)

            'Position the reader at the root node
            reader.MoveToContent()
            ' Element and attribute names are compared in lower case, so matching ignores case.
            If reader.Name.ToLower = "labels" Then
                Do While reader.Read
                    ' A fresh style object is made for each node read, but it is stored only when
                    ' the node is a label start element.
                    Dim tmpLabelStyle As New LabelStyle

                    If reader.Name.ToLower = "label" AndAlso reader.IsStartElement Then
                        ' Attributes are matched by name in any order, and unknown names are
                        ' ignored. CDbl parses each number using the current culture.
                        Do While reader.MoveToNextAttribute
                            Select Case reader.Name.ToLower
                                Case "name" : tmpLabelStyle.StyleName = reader.Value
                                Case "pagesize" : tmpLabelStyle.PageSize = reader.Value
                                Case "pageleftmargin" : tmpLabelStyle.PageLeftMargin = CDbl(reader.Value)
                                Case "pagetopmargin" : tmpLabelStyle.PageTopMargin = CDbl(reader.Value)
                                Case "horizontalpitch" : tmpLabelStyle.HorizontalPitch = CDbl(reader.Value)
                                Case "virticalpitch" : tmpLabelStyle.VirticalPitch = CDbl(reader.Value)
                                Case "leftmargin" : tmpLabelStyle.LeftMargin = CDbl(reader.Value)
                                Case "topmargin" : tmpLabelStyle.TopMargin = CDbl(reader.Value)
                            End Select
                        Loop

                        ' Dictionary.Add throws for a name that is already present, and also for a
                        ' label with no name attribute, because that leaves the key Nothing.
                        m_LabelStyles.Add(tmpLabelStyle.StyleName, tmpLabelStyle)
                    End If

                    'reposition the reader to the current element
                    reader.MoveToElement()
                Loop

            Else
                ' A resource whose root is not "labels" stops the load here.
                Throw New Exception("The file does not contain a label definition")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' A single handler serves all three radios. It reads the current state instead of the sender,
    ''' so it gives the same result whether it was raised by the radio being unchecked or the one
    ''' being checked.
    ''' </summary>
    Private Sub Definition_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoExistingDefinition.CheckedChanged, rdoNewDefinition.CheckedChanged, rdoDocumentManager.CheckedChanged
        If Me.rdoNewDefinition.Checked = True Then
            ' The preset-address option is chosen only outside stand-alone mode and when a
            ' communication list exists. Otherwise the wizard falls back to a data field.
            If AnalysisBase.StandAloneMode = False And Not Me.CommunicationList Is Nothing Then
                Me.pnlNewDefinition.Visible = True
                Me.rdoPreset.Checked = True
            Else
                Me.rdoDataField.Checked = True

            End If

            Me.pnlExistingDefinition.Visible = False
            Me.pnlNewDefinition.Visible = True

        ElseIf Me.rdoDocumentManager.Checked = True Then
            Me.pnlNewDefinition.Visible = False
            Me.pnlExistingDefinition.Visible = False
        Else
            Me.pnlNewDefinition.Visible = False
            Me.pnlExistingDefinition.Visible = True
        End If
    End Sub

    Private Sub btnExistingDefinition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExistingDefinition.Click
        Dim sdtStartPath As String

        ' The start folder under common application data depends on whether the dashboard assembly
        ' is loaded: the product key folder if it is, or a fixed Insight folder if it is not.
        If Common.DashboardBaseAssembly Is Nothing = False Then
            sdtStartPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\" & Tortenix.CoreV4.Common.Product.Key
        Else
            sdtStartPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\Tortenix.Insight"
        End If

        Dim tempFileDlg As New OpenFileDialog
        tempFileDlg.Filter = "Definitions|*.lblx"
        tempFileDlg.InitialDirectory = sdtStartPath & "\SavedDefinitions"
        Dim result As DialogResult

        result = tempFileDlg.ShowDialog()
        If result = System.Windows.Forms.DialogResult.OK Then
            ' Only the chosen path is stored here. The file itself is not opened or read.
            Me.txtExistingDefinition.Text = tempFileDlg.FileName
        End If
    End Sub
End Class
