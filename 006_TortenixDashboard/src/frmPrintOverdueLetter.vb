' Builds and prints overdue-payment letter reports on a print form derived from frmPrintBase. It
' has three modes chosen by radio buttons: print the next due letters for a date, reproduce
' letters for a date used before, or test-print one letter layout. The constructor reads finance
' parameters, hides controls that do not apply and fills the reproduce-date combo. DefineReports
' rebuilds the Reports list from the current selections, and BeforeReportProduced then creates new
' letter records once per build, only in next-due mode. The CheckedChanged handlers keep the
' visible controls in step with the chosen mode, audience and test target, with
' m_UseExternalBadDebt and LettersCreated as the state these steps share.
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4

Public Class frmPrintOverdueLetter
    Inherits frmPrintBase


    ''' <summary>
    ''' Overrides the base form's hook to set m_FunctionKey, the fixed identifier of this print
    ''' function held by frmPrintBase; it does not depend on any selection on the form.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "OverdueLetter"
    End Sub

    ''' <summary>
    ''' Set to True at the end of ReporduceLettersLoadDates, once the reproduce-date combo has been
    ''' bound and a default row chosen.
    ''' </summary>
    Private LessonDatesLoaded As Boolean = False
    Private m_UseExternalBadDebt As Boolean
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'Load Billing Type
        ComboLookup.LookupBillingType(cbxBillingType)
        ' With a single billing type there is nothing to choose, so both the label and the combo
        ' are hidden.
        If cbxBillingType.DataSource.count = 1 Then
            Me.lblBillingType.Visible = False
            Me.cbxBillingType.Visible = False
        End If
        ' Bounds the test letter-number spinner from 1 to the configured count of payer debt
        ' letters. In test mode this spinner picks which TypeN layout DefineReports prints for a
        ' parent letter.
        Me.nupTest.Maximum = CInt(ParameterFinance.tblParameterFinance(Common.ConnectionKey).DebtLetterCount)
        Me.nupTest.Minimum = 1
        ' The external-debt flag is read inside a Using block on a ParameterFinance instance,
        ' which is disposed as soon as the value has been copied into m_UseExternalBadDebt.
        Using New ParameterFinance(Common.ConnectionKey)
            m_UseExternalBadDebt = ParameterFinance.tblParameterFinance(Common.ConnectionKey).UseExternalDebt
        End Using
        ' In external bad debt mode the billing type, the school-letter panel and the test option
        ' are all hidden. The next-due and reproduce choices remain.
        If m_UseExternalBadDebt Then
            Me.lblBillingType.Visible = False
            Me.cbxBillingType.Visible = False
            Me.pnlSchoolLetters.Visible = False
            Me.rdoTest.Visible = False
        End If

        ' Runs only after m_UseExternalBadDebt is known, because the lookup inside picks between
        ' external and ordinary letter dates by that flag; calling it earlier would load the
        ' ordinary list.
        ReporduceLettersLoadDates()

    End Sub

    ''' <summary>
    ''' Guards BeforeReportProduced so letters are created at most once per report build;
    ''' DefineReports resets it to False at the start of each build.
    ''' </summary>
    Private LettersCreated As Boolean = False
    ''' <summary>
    ''' Rebuilds Me.Reports from scratch out of the current form state. Outside test mode it adds
    ''' one or more letter stages, then a warnings report, then optional teacher and venue letters,
    ''' in that order. Each report runs a stored procedure and receives the letter date as a
    ''' dd-MMM-yyyy string.
    ''' </summary>
    Protected Overrides Sub DefineReports()

        ' Reset before anything else, so that the first BeforeReportProduced call after this build
        ' creates letters again.
        Me.LettersCreated = False
        Me.setProgressText("Starting Report Compilation")
        Me.Reports.Clear()

        Dim Rep As Report
        ' Starts as Date's default value, but each of the three branches below overwrites it; test
        ' mode uses today's date.
        Dim ReportLetterDate As Date = Nothing

        If Me.rdoNextDueLetters.Checked Then
            ReportLetterDate = Me.dtpLetterDate.Value.date
        ElseIf Me.rdoReproduceLastLetters.Checked Then
            ReportLetterDate = CDate(Me.cbxLetterDate.Value)
        Else
            'test mode
            ReportLetterDate = Now.Date
        End If

        Dim Base As String = ""

        ' School and payer letters share the Type1 to Type4 layout naming and differ only by this
        ' prefix, e.g. OverdueLettersSchoolType2 versus OverdueLettersType2.
        If Me.rdoSchoolLetters.Checked Then
            Base = "OverdueLettersSchool"
        Else
            Base = "OverdueLetters"
        End If

        ' Test mode adds exactly one report with @TestMode 1 and never appends the warnings,
        ' teacher or venue reports that the live branch adds.
        If Me.rdoTest.Checked Then
            If Me.rdoParent.Checked Then
                ' Picks the layout from the spinner: 1, 2 and 3 map directly and anything higher
                ' maps to Type4, while @LetterNo still gets the spinner value. For example, a
                ' value of 5 prints Type4 with @LetterNo 5.
                Select Case Me.nupTest.Value
                    Case 1
                        Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type1")
                    Case 2
                        Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type2")
                    Case 3
                        Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type3")
                    Case Else
                        Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type4")
                End Select
                Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterNo", Me.nupTest.Value)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                ' The parent test letter ignores the billing combo and passes Guid.Empty, and
                ' @ExternalBadDebt is fixed at 0 whatever m_UseExternalBadDebt holds.
                Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Guid.Empty)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 1)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@SchoolLetters", Me.rdoSchoolLetters.Checked)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 0)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                Rep.ReportSQLCommand.CommandText = "rptx_OverdueLetters"


                ' Business details go to the layout as runtime fields rather than SQL parameters,
                ' read from the current configuration at build time.
                Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                Me.Reports.Add(Rep)
            ElseIf Me.rdoTeacher.Checked Then
                Rep = New Report(Reflection.Assembly.GetExecutingAssembly, "OverdueTeacherLetter")
                Rep.SuppressNoDataWarning = True
                ' A 180-second command timeout is set for the school/teacher procedure here and in
                ' the live extras below; the rptx_OverdueLetters reports keep the command's
                ' default timeout.
                Rep.ReportSQLCommand.CommandTimeout = 180
                Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                Rep.ReportSQLCommand.CommandText = "rptx_OverdueLettersSchoolTeacher"
                Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                Rep.ReportSQLCommand.Parameters.AddWithValue("@AsAtDate", Format(Now.Date, "dd-MMM-yyyy"))
                ' Unlike the parent test letter, this branch takes @BillingType from the combo
                ' rather than passing Guid.Empty.
                Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 1)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                Rep.RunTimeLocalFields.Add("__ReportBusinessFaxNo", Common.curConfiguration.FaxNo)
                Rep.RunTimeLocalFields.Add("__ReportBusinessEmail", Common.curConfiguration.EmailAddress)
                ' Only the teacher letter gets the letter date as a runtime field; the venue
                ' letter below gets fax and email but not the date.
                Rep.RunTimeLocalFields.Add("__ReportLetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                Me.Reports.Add(Rep)
            ElseIf Me.rdoSchool.Checked Then
                Rep = New Report(Reflection.Assembly.GetExecutingAssembly, "OverdueVenueLetter")
                Rep.SuppressNoDataWarning = True
                Rep.ReportSQLCommand.CommandTimeout = 180
                Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                Rep.ReportSQLCommand.CommandText = "rptx_OverdueLettersSchoolTeacher"
                Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                Rep.ReportSQLCommand.Parameters.AddWithValue("@AsAtDate", Format(Now.Date, "dd-MMM-yyyy"))
                Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 1)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                Rep.RunTimeLocalFields.Add("__ReportBusinessFaxNo", Common.curConfiguration.FaxNo)
                Rep.RunTimeLocalFields.Add("__ReportBusinessEmail", Common.curConfiguration.EmailAddress)
                Me.Reports.Add(Rep)
            End If
        Else
            ' Live runs print every letter stage up to the configured count, taking the school
            ' count or the payer count according to the audience radio.
            Dim CurrentDebt As Integer = 0
            If Me.rdoSchoolLetters.Checked Then
                CurrentDebt = ParameterFinance.tblParameterFinance(Common.ConnectionKey).SchoolDebtLetterCount
            Else
                CurrentDebt = ParameterFinance.tblParameterFinance(Common.ConnectionKey).DebtLetterCount
            End If

            ' The cases are cumulative: a count of 1 adds Type1, 2 adds Type1 and Type2, 3 adds
            ' Type1 to Type3, and any other value adds all four. For a count of 3 this builds
            ' three letter reports with @LetterNo 1, 2 and 3, and the warnings report below makes
            ' four before any teacher or venue letters.
            Select Case CurrentDebt
                Case 1
                    Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type1")
                    Rep.SuppressNoDataWarning = True
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterNo", 1)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 0)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@SchoolLetters", Me.rdoSchoolLetters.Checked)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                    ' @ExternalBadDebt mirrors m_UseExternalBadDebt as 1 or 0. Every stage block
                    ' in every case repeats this choice, so any change to the flag must be made in
                    ' each block.
                    If m_UseExternalBadDebt Then
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 1)
                    Else
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 0)
                    End If
                    Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                    Rep.ReportSQLCommand.CommandText = "rptx_OverdueLetters"

                    Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                    Me.Reports.Add(Rep)
                ' Case 2 rebuilds the Case 1 report unchanged and then adds the second stage; the
                ' stage blocks differ only in the layout suffix and @LetterNo.
                Case 2
                    Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type1")
                    Rep.SuppressNoDataWarning = True
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterNo", 1)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 0)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@SchoolLetters", Me.rdoSchoolLetters.Checked)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                    If m_UseExternalBadDebt Then
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 1)
                    Else
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 0)
                    End If
                    Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                    Rep.ReportSQLCommand.CommandText = "rptx_OverdueLetters"

                    Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                    Me.Reports.Add(Rep)

                    Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type2")
                    Rep.SuppressNoDataWarning = True
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterNo", 2)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 0)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@SchoolLetters", Me.rdoSchoolLetters.Checked)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                    If m_UseExternalBadDebt Then
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 1)
                    Else
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 0)
                    End If
                    Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                    Rep.ReportSQLCommand.CommandText = "rptx_OverdueLetters"

                    Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                    Me.Reports.Add(Rep)
                Case 3
                    Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type1")
                    Rep.SuppressNoDataWarning = True
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterNo", 1)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 0)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@SchoolLetters", Me.rdoSchoolLetters.Checked)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                    If m_UseExternalBadDebt Then
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 1)
                    Else
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 0)
                    End If
                    Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                    Rep.ReportSQLCommand.CommandText = "rptx_OverdueLetters"

                    Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                    Me.Reports.Add(Rep)

                    Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type2")
                    Rep.SuppressNoDataWarning = True
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterNo", 2)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 0)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@SchoolLetters", Me.rdoSchoolLetters.Checked)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                    If m_UseExternalBadDebt Then
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 1)
                    Else
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 0)
                    End If
                    Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                    Rep.ReportSQLCommand.CommandText = "rptx_OverdueLetters"

                    Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                    Me.Reports.Add(Rep)

                    ' In these live blocks the stage number passed as @LetterNo always equals the
                    ' TypeN suffix of the layout.
                    Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type3")
                    Rep.SuppressNoDataWarning = True
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterNo", 3)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 0)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@SchoolLetters", Me.rdoSchoolLetters.Checked)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                    If m_UseExternalBadDebt Then
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 1)
                    Else
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 0)
                    End If
                    Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                    Rep.ReportSQLCommand.CommandText = "rptx_OverdueLetters"

                    Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                    Me.Reports.Add(Rep)
                ' Reached for counts of 4 or more and also for 0 or negative counts, so a zero
                ' count still prints all four letter stages.
                Case Else
                    Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type1")
                    Rep.SuppressNoDataWarning = True
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterNo", 1)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 0)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@SchoolLetters", Me.rdoSchoolLetters.Checked)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                    If m_UseExternalBadDebt Then
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 1)
                    Else
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 0)
                    End If
                    Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                    Rep.ReportSQLCommand.CommandText = "rptx_OverdueLetters"

                    Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                    Me.Reports.Add(Rep)

                    Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type2")
                    Rep.SuppressNoDataWarning = True
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterNo", 2)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 0)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@SchoolLetters", Me.rdoSchoolLetters.Checked)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                    If m_UseExternalBadDebt Then
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 1)
                    Else
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 0)
                    End If
                    Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                    Rep.ReportSQLCommand.CommandText = "rptx_OverdueLetters"

                    Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                    Me.Reports.Add(Rep)

                    Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type3")
                    Rep.SuppressNoDataWarning = True
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterNo", 3)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 0)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@SchoolLetters", Me.rdoSchoolLetters.Checked)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                    If m_UseExternalBadDebt Then
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 1)
                    Else
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 0)
                    End If
                    Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                    Rep.ReportSQLCommand.CommandText = "rptx_OverdueLetters"

                    Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                    Me.Reports.Add(Rep)
                    ' Type4 is the highest layout built, so counts above 4 still produce only four
                    ' stages.
                    Rep = New Report(Reflection.Assembly.GetExecutingAssembly, Base & "Type4")
                    Rep.SuppressNoDataWarning = True
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterNo", 4)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 0)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@SchoolLetters", Me.rdoSchoolLetters.Checked)
                    Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                    If m_UseExternalBadDebt Then
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 1)
                    Else
                        Rep.ReportSQLCommand.Parameters.AddWithValue("@ExternalBadDebt", 0)
                    End If
                    Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                    Rep.ReportSQLCommand.CommandText = "rptx_OverdueLetters"

                    Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                    Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                    Me.Reports.Add(Rep)
            End Select


            ' Appended after the letter stages in every live run and filtered by the same letter
            ' date, billing type and audience, but without @TestMode or @userID. Its subtitle is
            ' "Letter Date " followed by the same dd-MMM-yyyy string.
            Rep = New Report(Reflection.Assembly.GetExecutingAssembly, "OverdueLettersWarning")
            Rep.SuppressNoDataWarning = True
            Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
            Rep.ReportSQLCommand.CommandText = "rptx_OverdueLettersWarnings"
            Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
            Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
            Rep.ReportSQLCommand.Parameters.AddWithValue("@SchoolLetters", Me.rdoSchoolLetters.Checked)
            Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
            Rep.RunTimeLocalFields.Add("__ReportTitle", "Overdue Letter Warnings")
            Rep.RunTimeLocalFields.Add("__ReportSubTitle", String.Format("Letter Date {0}", Format(ReportLetterDate, "dd-MMM-yyyy")))
            Me.Reports.Add(Rep)

            ' Teacher letters are added only when the finance parameter enables them and payer
            ' letters are selected; school-letter runs never include them.
            If ParameterFinance.tblParameterFinance(Common.ConnectionKey).TeacherDebtLetters _
                AndAlso Not Me.rdoSchoolLetters.Checked Then
                Rep = New Report(Reflection.Assembly.GetExecutingAssembly, "OverdueTeacherLetter")
                Rep.SuppressNoDataWarning = True
                Rep.ReportSQLCommand.CommandTimeout = 180
                Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                Rep.ReportSQLCommand.CommandText = "rptx_OverdueLettersSchoolTeacher"
                Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                Rep.ReportSQLCommand.Parameters.AddWithValue("@AsAtDate", Format(Now.Date, "dd-MMM-yyyy"))
                Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                ' Apart from @TestMode 0, the parameters match the teacher test branch, and
                ' @AsAtDate is still today's date.
                Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 0)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                Rep.RunTimeLocalFields.Add("__ReportBusinessFaxNo", Common.curConfiguration.FaxNo)
                Rep.RunTimeLocalFields.Add("__ReportBusinessEmail", Common.curConfiguration.EmailAddress)
                Rep.RunTimeLocalFields.Add("__ReportLetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                Me.Reports.Add(Rep)
            End If

            ' Venue letters follow the same rule using the SchoolDebtLetters parameter. They come
            ' after any teacher letter, so their position in the list depends on both flags.
            If ParameterFinance.tblParameterFinance(Common.ConnectionKey).SchoolDebtLetters _
                AndAlso Not Me.rdoSchoolLetters.Checked Then
                Rep = New Report(Reflection.Assembly.GetExecutingAssembly, "OverdueVenueLetter")
                Rep.SuppressNoDataWarning = True
                Rep.ReportSQLCommand.CommandTimeout = 180
                Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
                Rep.ReportSQLCommand.CommandText = "rptx_OverdueLettersSchoolTeacher"
                Rep.ReportSQLCommand.Parameters.AddWithValue("@LetterDate", Format(ReportLetterDate, "dd-MMM-yyyy"))
                Rep.ReportSQLCommand.Parameters.AddWithValue("@AsAtDate", Format(Now.Date, "dd-MMM-yyyy"))
                Rep.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@TestMode", 0)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@userID", Common.CurrenttblUser.UserID)
                Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
                Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
                Rep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
                Rep.RunTimeLocalFields.Add("__ReportBusinessFaxNo", Common.curConfiguration.FaxNo)
                Rep.RunTimeLocalFields.Add("__ReportBusinessEmail", Common.curConfiguration.EmailAddress)
                Me.Reports.Add(Rep)
            End If

        End If
        ' Stops the inherited ReportTimer once the list is complete, in every mode.
        Me.ReportTimer.Stop()
    End Sub


    ''' <summary>
    ''' Defers to the base form's initialisation once the form has loaded, after the constructor has
    ''' already set up the controls and the date list.
    ''' </summary>
    Private Sub frmPrintOverDueLetters_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Me.InitialiseFunction()

    End Sub

    ''' <summary>
    ''' Override of the base form's hook; the rep argument is not examined. LettersCreated limits
    ''' the work to the first call after DefineReports. Only next-due mode writes new letters, ahead
    ''' of the first report that reaches this hook; reproduce and test modes just set the flag.
    ''' </summary>
    Protected Overrides Sub BeforeReportProduced(rep As Report)

        If Not Me.LettersCreated Then
            If Me.rdoNextDueLetters.Checked Then
                'Automatically create Overdue Letters
                Using Bud As New Debtor(Common.ConnectionKey)
                    ' Parses the date from the picker's text, whereas DefineReports uses the
                    ' picker's Value; only the date part is passed on.
                    Dim dt As Date = CDate(Me.dtpLetterDate.Text)
                    ' External mode creates letters from the date alone; otherwise the combo's
                    ' billing type and the school-letter choice also go to CreateLetters.
                    If m_UseExternalBadDebt Then
                        Bud.CreateExternalLetters(dt.Date)
                    Else
                        Bud.CreateLetters(dt.Date, Me.cbxBillingType.Value, Me.rdoSchoolLetters.Checked)
                    End If
                End Using
            End If
            ' Set even when no letters were created, so later reports in the same build skip the
            ' check; only DefineReports clears it.
            Me.LettersCreated = True
        End If

    End Sub

    ''' <summary>
    ''' Shared by the three mode radios. It checks which radio is checked rather than using sender,
    ''' so the result is the same whichever radio raised the event. Next-due shows the date picker,
    ''' reproduce shows the letter-date combo, and test shows the test panel.
    ''' </summary>
    Private Sub rdoNextDueLetters_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoNextDueLetters.CheckedChanged, rdoReproduceLastLetters.CheckedChanged, rdoTest.CheckedChanged
        If Me.rdoNextDueLetters.Checked Then
            Me.cbxLetterDate.Visible = False
            Me.lblLetterDate.Visible = True
            Me.dtpLetterDate.Visible = True
            Me.pnlTest.Visible = False
            ' Billing type reappears in next-due and reproduce modes only when external bad debt
            ' is off, so the constructor's external-mode hiding stays in force.
            If Not m_UseExternalBadDebt Then
                Me.lblBillingType.Visible = True
                Me.cbxBillingType.Visible = True
            End If
        ElseIf Me.rdoReproduceLastLetters.Checked Then
            Me.cbxLetterDate.Visible = True
            Me.lblLetterDate.Visible = False
            Me.dtpLetterDate.Visible = False
            Me.pnlTest.Visible = False
            If Not m_UseExternalBadDebt Then
                Me.lblBillingType.Visible = True
                Me.cbxBillingType.Visible = True
            End If
        Else
            ' Test mode hides the billing type whether or not external bad debt is in use.
            Me.cbxLetterDate.Visible = False
            Me.lblLetterDate.Visible = False
            Me.dtpLetterDate.Visible = False
            Me.pnlTest.Visible = True
            Me.lblBillingType.Visible = False
            Me.cbxBillingType.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The letter-number spinner is shown only for parent test letters, the only test output whose
    ''' layout DefineReports picks from nupTest.
    ''' </summary>
    Private Sub pnlTest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSchool.CheckedChanged, rdoTeacher.CheckedChanged, rdoParent.CheckedChanged
        If Me.rdoParent.Checked Then
            Me.lblTest.Visible = True
            Me.nupTest.Visible = True
        Else
            Me.lblTest.Visible = False
            Me.nupTest.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing school letters relabels the parent option "Schools", forces it checked and disables
    ''' the teacher and venue options; choosing payer relabels it "Payer" and enables them again.
    ''' Both branches reload the dates, because the lookup depends on rdoSchoolLetters.
    ''' </summary>
    Private Sub pnLSchoolLetters_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSchoolLetters.CheckedChanged, rdoPayerLetters.CheckedChanged
        If Me.rdoSchoolLetters.Checked Then
            ' The other audience radio is cleared explicitly, so the pair stays mutually exclusive
            ' however the radios are grouped.
            Me.rdoPayerLetters.Checked = False
            Me.rdoParent.Text = "Schools"
            Me.rdoParent.Checked = True
            Me.rdoTeacher.Enabled = False
            Me.rdoSchool.Enabled = False
            Me.ReporduceLettersLoadDates()
        ElseIf Me.rdoPayerLetters.Checked Then
            Me.rdoSchoolLetters.Checked = False
            Me.rdoParent.Text = "Payer"
            Me.rdoTeacher.Enabled = True
            Me.rdoSchool.Enabled = True
            Me.ReporduceLettersLoadDates()
        End If
    End Sub

    ''' <summary>
    ''' Fetches the dates on which letters were produced before, external or by audience according
    ''' to the current settings. It binds them to the reproduce combo and preselects a default row.
    ''' </summary>
    Private Sub ReporduceLettersLoadDates()

        Dim lstOverdueLetterDates As List(Of Date)

        Using Budz As New Debtor(Common.ConnectionKey)
            If m_UseExternalBadDebt Then
                lstOverdueLetterDates = Budz.LookupExternalDebtorsLetters()
            Else
                lstOverdueLetterDates = Budz.LookupDebtorsLetters(Me.rdoSchoolLetters.Checked)
            End If
        End Using


        'Load combo box with Letter Dates
        Me.cbxLetterDate.DataSource = lstOverdueLetterDates
        ' The combo is bound to a List(Of Date), so display and value both use the "Value" member;
        ' CDate on the combo's Value in DefineReports relies on that value being a date.
        Me.cbxLetterDate.DisplayMember = "Value"
        Me.cbxLetterDate.ValueMember = "Value"
        ComboLookup.SetText(Me.cbxLetterDate)

        'Try to default to the latest date
        Dim rowIterator = Me.cbxLetterDate.Rows.GetEnumerator
        ' Walks the rows in list order and selects the first whose date is not later than now, so
        ' the choice matches the comment above only if the lookup returns the newest date first.
        ' Rows for next week, yesterday and last month select yesterday; if no date qualifies, no
        ' row is selected.
        While rowIterator.MoveNext
            Dim lsnrow As UltraGridRow = rowIterator.Current
            ' Cells(0) holds the bound date, which is compared with Now including the time of day,
            ' so a date of today at midnight counts as not in the future.
            If lsnrow.Cells(0).Value <= Now Then
                lsnrow.Selected = True
                Exit While
            End If
        End While

        Me.LessonDatesLoaded = True

    End Sub

End Class
