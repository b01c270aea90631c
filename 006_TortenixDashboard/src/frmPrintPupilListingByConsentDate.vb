''' <summary>
''' A print-options form for a pupil listing filtered by customer type (school, centre or group), a
''' date range and one of four consent dates. The constructor fills the lookup combos and builds a
''' fixed four-row consent-date list. Radio buttons pick the customer type. Each radio shows its own
''' checkbox, and each checkbox shows its venue combo, so these events cascade. PrintFromRecordCard
''' locks the form to one venue handed over by a delegate. DefineReports validates the controls and
''' builds a single stored-procedure Report from their values, which it places in the Reports
''' collection.
''' </summary>
Public Class frmPrintPupilListingByConsentDate

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintPupilListingByConsentDate"
    End Sub

    Public Sub New()
        InitializeComponent()

        Me.Size = New Size(700, 640)

        ComboLookup.LookupSchool(cbxSchool)
        ComboLookup.LookupCentre(cbxCentre)
        ComboLookup.LookupGroup(cbxGroup)

        ' Now.Date drops the time part, so the comparison date starts at today's midnight.
        dtpConsentDateComparison.Value = Now.Date

        'Default to schools as the customer type
        rdoSchool.Checked = True

        'Populate the consent date combo with all valid consent dates
        Dim oDT As New DataTable
        ' The Byte column holds the numbers 1 to 4 that DefineReports later sends as
        ' @ConsentDateNo through the combo's ValueMember.
        oDT.Columns.Add("ConsentDateNo", GetType(Byte))
        oDT.Columns.Add("ConsentDateDsc", GetType(String))

        ' The parameter record is read once. Each empty description falls back to "Consent Date
        ' N", so the list always has exactly four rows numbered 1 to 4. For example, a blank
        ' ConsentDate2Dsc gives row 2 the text "Consent Date 2". VB string comparison treats
        ' Nothing as equal to "", so a Nothing description falls back too.
        Dim oParameterEducation As Tortenix.DataObject.Models.tblParameterEducation = ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey)
        If oParameterEducation.ConsentDate1Dsc <> "" Then
            oDT.Rows.Add(1, oParameterEducation.ConsentDate1Dsc)
        Else
            oDT.Rows.Add(1, "Consent Date 1")
        End If

        If oParameterEducation.ConsentDate2Dsc <> "" Then
            oDT.Rows.Add(2, oParameterEducation.ConsentDate2Dsc)
        Else
            oDT.Rows.Add(2, "Consent Date 2")
        End If

        If oParameterEducation.ConsentDate3Dsc <> "" Then
            oDT.Rows.Add(3, oParameterEducation.ConsentDate3Dsc)
        Else
            oDT.Rows.Add(3, "Consent Date 3")
        End If

        If oParameterEducation.ConsentDate4Dsc <> "" Then
            oDT.Rows.Add(4, oParameterEducation.ConsentDate4Dsc)
        Else
            oDT.Rows.Add(4, "Consent Date 4")
        End If
        oParameterEducation = Nothing

        'Create the combo
        cbxConsentDate.DataSource = oDT
        cbxConsentDate.DisplayMember = "ConsentDateDsc"
        cbxConsentDate.ValueMember = "ConsentDateNo"
        ' Headers and the number column are hidden so only the description shows.
        cbxConsentDate.DisplayLayout.Bands(0).ColHeadersVisible = False
        cbxConsentDate.DisplayLayout.Bands(0).Columns("ConsentDateNo").Hidden = True
        ' Selecting the first row makes consent date 1 the default. DropDownList blocks typed
        ' text, so Value stays one of the four row numbers.
        cbxConsentDate.SelectedRow = cbxConsentDate.Rows(0)
        cbxConsentDate.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        cbxConsentDate.DropDownWidth = cbxConsentDate.Width
        cbxConsentDate.DisplayLayout.Bands(0).Columns("ConsentDateDsc").Width = cbxConsentDate.Width - 2
    End Sub

    ''' <summary>
    ''' The delegate is invoked with the function key and an empty list. When it returns true,
    ''' prmList(0) holds the venue ID and prmList(1) a type code of "S", "G" or "C". Any other code
    ''' leaves the form unshown and unchanged.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate)
        Dim prmList As New List(Of Object)
        If dGetReportParameters.DynamicInvoke(FunctionKey, prmList) Then
            Dim sType As Object
            sType = prmList(1)

            If sType = "S" Then
                'Schools
                Me.Show()
                ' Checking the radio fires its CheckedChanged handler, which clears the matching
                ' checkbox. That is why the checkbox is set to checked only afterwards. Checking
                ' it then fires the checkbox handler that makes the combo visible.
                rdoSchool.Checked = True
                rdoSchool.Enabled = False
                rdoCentre.Visible = False
                rdoGroup.Visible = False
                cbxSchool.Value = prmList(0)

                chkSchool.Checked = True
                ' The combo is made read-only and the radio and checkbox are disabled, so the
                ' report stays tied to the venue passed in.
                cbxSchool.ReadOnly = True
                chkSchool.Enabled = False

                chkCentre.Visible = False
                chkGroup.Visible = False
                cbxCentre.Visible = False
                cbxGroup.Visible = False
            ElseIf sType = "G" Then
                'Groups
                Me.Show()
                rdoGroup.Checked = True
                rdoGroup.Enabled = False
                rdoCentre.Visible = False
                rdoSchool.Visible = False

                cbxGroup.Value = prmList(0)

                chkGroup.Checked = True
                cbxGroup.Visible = True
                cbxGroup.ReadOnly = True
                chkGroup.Enabled = False

                chkCentre.Visible = False
                chkSchool.Visible = False
                cbxCentre.Visible = False
                cbxSchool.Visible = False
            ElseIf sType = "C" Then
                'Centres
                Me.Show()
                rdoCentre.Checked = True
                rdoCentre.Enabled = False
                rdoGroup.Visible = False
                rdoSchool.Visible = False

                cbxCentre.Value = prmList(0)
                cbxCentre.Visible = True
                cbxCentre.ReadOnly = True

                chkCentre.Checked = True
                chkCentre.Enabled = False

                chkGroup.Visible = False
                chkSchool.Visible = False
                cbxGroup.Visible = False
                cbxSchool.Visible = False

                ' Only the centre case moves focus to the date range control.
                TortenixDateRange1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This fires both when the radio is checked and when it is unchecked. On checking, only this
    ''' type's checkbox stays visible, and every checkbox is cleared. Clearing them fires the
    ''' checkbox handlers, which hide all venue combos, so a new type always starts with no venue
    ''' chosen.
    ''' </summary>
    Private Sub rdoSchool_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSchool.CheckedChanged
        If rdoSchool.Checked Then
            chkSchool.Visible = True
            chkSchool.Checked = False
            chkCentre.Visible = False
            chkCentre.Checked = False
            chkGroup.Visible = False
            chkGroup.Checked = False
        Else
            chkSchool.Visible = False
        End If
    End Sub

    Private Sub rdoCentre_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCentre.CheckedChanged
        If rdoCentre.Checked Then
            chkCentre.Visible = True
            chkCentre.Checked = False
            chkSchool.Visible = False
            chkSchool.Checked = False
            chkGroup.Visible = False
            chkGroup.Checked = False
        Else
            chkCentre.Visible = False
        End If
    End Sub

    Private Sub rdoGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoGroup.CheckedChanged
        If rdoGroup.Checked Then
            chkCentre.Visible = False
            chkCentre.Checked = False
            chkSchool.Visible = False
            chkSchool.Checked = False
            chkGroup.Visible = True
            chkGroup.Checked = False
            ' The group type changes the date range wording from lessons to memberships. The Else
            ' branch swaps it back when group is unchecked, so the two calls must stay mirror
            ' images.
            TortenixDateRange1.replaceDateRangeText("pupils in lessons", "pupils with memberships")
        Else

            chkGroup.Visible = False
            TortenixDateRange1.replaceDateRangeText("pupils with memberships", "pupils in lessons")

        End If
    End Sub

    Private Sub chkSchool_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSchool.CheckedChanged
        If chkSchool.Checked Then
            cbxSchool.Visible = True
        Else
            cbxSchool.Visible = False
        End If
    End Sub

    Private Sub chkCentre_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCentre.CheckedChanged
        If chkCentre.Checked Then
            cbxCentre.Visible = True
        Else
            cbxCentre.Visible = False
        End If
    End Sub

    Private Sub chkGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGroup.CheckedChanged
        If chkGroup.Checked Then
            cbxGroup.Visible = True
        Else

            cbxGroup.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' InitialiseFunction runs when the form loads, after the constructor has already filled the
    ''' combos.
    ''' </summary>
    Private Sub frmPrintPupilRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        InitialiseFunction()

    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure. A missing venue is an error only when
    ''' its type and checkbox are both selected. Every failed check returns before Reports.Clear, so
    ''' on failure the collection keeps whatever it held before.
    ''' </summary>
    Protected Overrides Sub DefineReports()
        'Validation
        If rdoCentre.Checked _
        AndAlso chkCentre.Checked _
        AndAlso cbxCentre.Value Is Nothing Then
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please select a centre", "Print Pupil Listing By Consent Date")
            Return

        ElseIf rdoSchool.Checked _
        AndAlso chkSchool.Checked _
        AndAlso cbxSchool.Value Is Nothing Then
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please select a school", "Print Pupil Listing By Consent Date")
            Return

        ElseIf rdoGroup.Checked _
        AndAlso chkGroup.Checked _
        AndAlso cbxGroup.Value Is Nothing Then
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please select a Group", "Print Pupil Listing By Consent Date")
            Return

        ElseIf Not TortenixDateRange1.ValidateDateRange Then
            Return
        End If

        Dim sDescription As String

        ' The date range text is appended to the report title chosen below.
        sDescription = TortenixDateRange1.getDateRangeString

        Reports.Clear()
        Dim oReport As Report = Nothing

        ' The report is looked up by name in this assembly, and its command runs the
        ' rptx_PupilListingByConsentDate procedure.
        oReport = New Report(Reflection.Assembly.GetExecutingAssembly, "PupilListingByConsentDate")
        oReport.ReportSQLCommand.CommandText = "rptx_PupilListingByConsentDate"

        Dim sTitleSuffix As New System.Text.StringBuilder

        ' Each customer type sends its one-letter code: S, C or G. It also sends either the chosen
        ' venue or Guid.Empty, and a matching title.
        If rdoSchool.Checked Then
            oReport.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "S")
            If chkSchool.Checked Then
                oReport.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxSchool.Value)
            Else
                oReport.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", Guid.Empty)
            End If

            oReport.RunTimeLocalFields.Add("__ReportTitle", "School Pupil Listing " & sDescription)
        ElseIf rdoCentre.Checked Then
            oReport.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "C")
            If chkCentre.Checked Then
                oReport.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxCentre.Value)
            Else
                oReport.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", Guid.Empty)
            End If
            oReport.RunTimeLocalFields.Add("__ReportTitle", "Centre Pupil Listing " & sDescription)
        ElseIf rdoGroup.Checked Then
            oReport.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "G")
            If chkGroup.Checked Then
                oReport.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxGroup.Value)
            Else
                oReport.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", Guid.Empty)
            End If
            oReport.RunTimeLocalFields.Add("__ReportTitle", "Group Pupil Listing " & sDescription)
        End If

        oReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate)
        oReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate)
        ' ProvisionType comes from the date range control along with the two dates.
        oReport.ReportSQLCommand.Parameters.AddWithValue("@ProvisionType", TortenixDateRange1.ProvisionType)

        'This is the subtitle of the report
        Select Case optConsentDateComparisonType.Value
            ' The subtitle follows the comparison code. A blank space means pupils without the
            ' chosen consent date and "S" means pupils with it. "<" and ">" add "before" or
            ' "after" plus the comparison date formatted as dd-MMM-yy, for example "Pupils with
            ' consent date: Consent Date 1 before" followed by that date. Any other value adds no
            ' subtitle.
            Case " "
                oReport.RunTimeLocalFields.Add("__ReportSubTitle", String.Format("Pupils without consent date: {0}", cbxConsentDate.Text))
            Case "S"
                oReport.RunTimeLocalFields.Add("__ReportSubTitle", String.Format("Pupils with consent date: {0}", cbxConsentDate.Text))
            Case "<"
                oReport.RunTimeLocalFields.Add("__ReportSubTitle", String.Format("Pupils with consent date: {0} before {1}", cbxConsentDate.Text, Format(dtpConsentDateComparison.Value, "dd-MMM-yy")))
            Case ">"
                oReport.RunTimeLocalFields.Add("__ReportSubTitle", String.Format("Pupils with consent date: {0} after {1}", cbxConsentDate.Text, Format(dtpConsentDateComparison.Value, "dd-MMM-yy")))
        End Select

        ' The comparison date is sent even for the blank and "S" codes, when its picker is hidden.
        ' Interpreting it is left to the stored procedure.
        oReport.ReportSQLCommand.Parameters.AddWithValue("@ConsentDateNo", cbxConsentDate.Value)
        oReport.ReportSQLCommand.Parameters.AddWithValue("@ConsentDateComparisonType", optConsentDateComparisonType.Value)
        oReport.ReportSQLCommand.Parameters.AddWithValue("@ConsentDateComparison", dtpConsentDateComparison.Value)
        oReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeNotes", chkIncludePupilNotes.Checked)

        'Increase the Timeout for running the stored procedure
        oReport.ReportSQLCommand.CommandTimeout = 240

        oReport.RunTimeLocalFields.Add("__BusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
        ' The command type only needs to be set before the report runs, so its place after the
        ' parameters does not matter.
        oReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        ' Exactly one report is added per run.
        Reports.Add(oReport)
    End Sub

    ''' <summary>
    ''' The date picker shows only for the before and after options. Each option places it at its
    ''' own vertical offset, 368 for "&gt;" and 392 for "&lt;". The handler runs only when the value
    ''' changes.
    ''' </summary>
    Private Sub optConsentDateComparisonType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optConsentDateComparisonType.ValueChanged
        Select Case optConsentDateComparisonType.Value
            Case " ", "S"
                dtpConsentDateComparison.Visible = False
            Case ">"
                dtpConsentDateComparison.Top = 368
                dtpConsentDateComparison.Visible = True
            Case "<"
                dtpConsentDateComparison.Top = 392
                dtpConsentDateComparison.Visible = True
        End Select
    End Sub

    Private Sub TortenixDateRange1_Load(sender As Object, e As EventArgs) Handles TortenixDateRange1.Load

    End Sub
End Class
