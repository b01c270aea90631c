' Prints pay claim advice for a chosen processed pay claim date, either for one teacher or for all
' teachers. The constructor fills the teacher and date pickers from the database, and
' DefineReports checks the choices and rebuilds Reports with one stored-procedure report.
' PrintFromRecordCard lets a caller supply the teacher and then locks that choice. The teacher
' checkbox decides whether the teacher picker is shown and whether its value is sent as a filter.
Imports Tortenix.CoreV4

Public Class frmPrintPayClaimAdvice

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ClaimAdvice"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupTeacher(Me.cbxTeacher)

        Me.cbxPayClaimDate.ValueMember = "PayClaimProcessed"
        Me.cbxPayClaimDate.DisplayMember = "PayClaimDateDsc"
        Using dbPayClaim As New Teacher(Tortenix.CoreV4.Common.ConnectionKey)
            Me.cbxPayClaimDate.DataSource = dbPayClaim.GetTeacherPayClaimProcessedDates
        End Using
        Me.cbxPayClaimDate.DisplayLayout.Bands(0).ColHeadersVisible = False
        Me.cbxPayClaimDate.DisplayLayout.Bands(0).Columns("PayClaimProcessed").Hidden = True
        Me.cbxPayClaimDate.DataBind()
        ' The row count is used as a Boolean, so any non-zero count picks the first row. Zero rows
        ' shows a message and disables the date picker.
        If Me.cbxPayClaimDate.DataSource.rows.count Then
            ' Value is taken from column index 1 of the first row, not looked up by column name.
            Me.cbxPayClaimDate.Value = Me.cbxPayClaimDate.DataSource.rows(0)(1)
        Else
            CoreFunctions.ShowMessage("No claims have been processed", "Print Pay Claim Report")
            Me.cbxPayClaimDate.Enabled = False
        End If
    End Sub

    Public Overrides Sub PrintFromRecordCard(FunctionKey As String, dGetReportParameters As [Delegate])
        Dim List As New List(Of Object)
        ' The delegate's return value is treated as a Boolean and is expected to fill List.
        ' List(0) then becomes the teacher. Both controls are locked so that this teacher cannot
        ' be changed or left out.
        If dGetReportParameters.DynamicInvoke(FunctionKey, List) Then
            Me.Show()
            Me.cbxTeacher.Value = List(0)
            Me.chkTeacher.Checked = True
            Me.cbxTeacher.ReadOnly = True
            Me.chkTeacher.Enabled = False
        End If
    End Sub

    Protected Overrides Sub DefineReports()

        ' A teacher is needed only when filtering by teacher. If either check fails, the method
        ' returns before Reports.Clear, so any reports already in Reports remain.
        If Me.chkTeacher.Checked AndAlso Me.cbxTeacher.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a teacher", "Print Pay Claim Advice")
        ElseIf String.IsNullOrWhiteSpace(Me.cbxPayClaimDate.Text) Then
            CoreFunctions.ShowErrorMessage("Please select a pay claim date", "Print Pay Claim Advice")
        Else
            Me.Reports.Clear()
            Dim rptTeachers As New Report(System.Reflection.Assembly.GetExecutingAssembly, "PayClaimAdvice")
            If Me.chkTeacher.Checked Then
                rptTeachers.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Me.cbxTeacher.Value)
            Else
                ' With no teacher filter, Guid.Empty is passed so the stored procedure always gets
                ' a @TeacherID value.
                rptTeachers.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Guid.Empty)
            End If
            ' The date comes from the displayed text, not Value. CDate throws if the text cannot
            ' be parsed, and .Date drops any time of day.
            rptTeachers.ReportSQLCommand.Parameters.AddWithValue("@PayClaimProcessDate", CDate(Me.cbxPayClaimDate.Text).Date)

            rptTeachers.ReportSQLCommand.CommandText = "rptx_PayClaimAdvice"
            rptTeachers.ReportSQLCommand.CommandType = CommandType.StoredProcedure
            rptTeachers.RunTimeLocalFields.Add("__ReportTitle", String.Format("Pay Claim Report"))
            rptTeachers.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
            rptTeachers.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress())
            rptTeachers.RunTimeLocalFields.Add("__ReportBusinessAddressSingleLine", Common.curConfiguration.GetBusinessAddressSingleLine(True))
            rptTeachers.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
            rptTeachers.RunTimeLocalFields.Add("__ReportBusinessFaxNo", Common.curConfiguration.FaxNo)

            rptTeachers.RunTimeLocalFields.Add("__EmailAddress", Common.curConfiguration.EmailAddress)
            ' Length is used as a Boolean, so both a missing logo and a zero-length logo add
            ' Nothing under the image name.
            If ParameterPortal.tblParameterPortal(Common.ConnectionKey).HeaderLogo IsNot Nothing _
      AndAlso ParameterPortal.tblParameterPortal(Common.ConnectionKey).HeaderLogo.Length Then
                rptTeachers.RunTimeLocalImages.Add("HeaderLogo", ParameterPortal.tblParameterPortal(Common.ConnectionKey).HeaderLogo)
            Else rptTeachers.RunTimeLocalImages.Add("HeaderLogo", Nothing)
            End If
            ' The FooterLogo slot is filled from HeaderLogo, using the same rule as above.
            If ParameterPortal.tblParameterPortal(Common.ConnectionKey).HeaderLogo IsNot Nothing _
                AndAlso ParameterPortal.tblParameterPortal(Common.ConnectionKey).HeaderLogo.Length Then
                rptTeachers.RunTimeLocalImages.Add("FooterLogo", ParameterPortal.tblParameterPortal(Common.ConnectionKey).HeaderLogo)
            Else rptTeachers.RunTimeLocalImages.Add("FooterLogo", Nothing)
            End If
            Me.Reports.Add(rptTeachers)
        End If
    End Sub

    ''' <summary>
    ''' The teacher picker is visible exactly when the checkbox is checked.
    ''' </summary>
    Private Sub chkTeacher_CheckedChanged(sender As Object, e As EventArgs) Handles chkTeacher.CheckedChanged

        If Me.chkTeacher.Checked Then
            Me.cbxTeacher.Visible = True
        ElseIf Not Me.chkTeacher.Checked Then
            Me.cbxTeacher.Visible = False
        End If
    End Sub


    Private Sub frmPrintTeacherAgreements_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub
End Class
