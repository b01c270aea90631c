' Prepares a login report for either teachers or debtors, taking the title from a radio button and
' a Y/N ShowDetail field from a check box. BeforeReportProduced starts a background worker and
' then polls on the UI thread every half second, moving the progress bar on and changing the
' status text. The loop ends only when the worker's completion handler clears the shared
' Processing flag.
Imports System.Windows
Imports System.Threading
Imports Infragistics.Win.UltraWinGrid

Imports Tortenix.CoreV4
Imports Tortenix.Models

Public Class frmPrintContactZendevioLogins
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintContactZendevioLogins"
    End Sub

    Public Sub New()

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Sub AfterReportProduced(ByVal Rep As Report)

    End Sub

    ''' <summary>
    ''' The caller is held in this loop until the worker finishes, while DoEvents keeps the form
    ''' painting and responsive. RunWorkerCompleted is delivered through the UI message queue, so
    ''' without DoEvents Processing would never be cleared.
    ''' </summary>
    Protected Overrides Sub BeforeReportProduced(ByVal Report As Report)
        ' Set before the worker starts so that a very fast completion cannot be overwritten back
        ' to True.
        Processing = True
        Dim tickCount As Integer = 0
        BackgroundWorker1.RunWorkerAsync()
        While Processing
            IncrementProgress()
            System.Threading.Thread.Sleep(500)
            tickCount += 1
            ' Each tick is at least half a second, so the text follows elapsed time: tick 20 is
            ' about 10 seconds, tick 100 about 50 seconds and tick 900 about 7.5 minutes. Between
            ' the listed ticks the last text stays on screen, and past 900 it no longer changes.
            Select Case tickCount
                Case 1
                    lblProgress.Text = "Connecting to Microsoft Identity Management System (Azure AD B2C)"
                Case 20
                    lblProgress.Text = "Connecting to Microsoft Identity Management System (Azure AD B2C) ."
                Case 40
                    lblProgress.Text = "Connecting to Microsoft Identity Management System (Azure AD B2C) .."
                Case 60
                    lblProgress.Text = "Connecting to Microsoft Identity Management System (Azure AD B2C) ..."
                Case 100
                    lblProgress.Text = "Retrieving Zendevio accounts from Microsoft"
                Case 150
                    lblProgress.Text = "Retrieving Zendevio accounts from Microsoft ."
                Case 200
                    lblProgress.Text = "Retrieving Zendevio accounts from Microsoft .."
                Case 250
                    lblProgress.Text = "Retrieving Zendevio accounts from Microsoft ..."
                Case 300
                    lblProgress.Text = "Retrieving Zendevio accounts from Microsoft ...."
                Case 350
                    lblProgress.Text = "Retrieving Zendevio accounts from Microsoft ....."
                Case 400
                    lblProgress.Text = "Analysing Zendevio accounts from Microsoft"
                Case 450
                    lblProgress.Text = "Analysing Zendevio accounts from Microsoft ."
                Case 500
                    lblProgress.Text = "Analysing Zendevio accounts from Microsoft .."
                Case 550
                    lblProgress.Text = "Analysing Zendevio accounts from Microsoft ..."
                Case 600
                    lblProgress.Text = "Analysing Zendevio accounts from Microsoft ...."
                Case 700
                    lblProgress.Text = "Analysing Zendevio accounts from Microsoft ....."
                Case 800
                    lblProgress.Text = "Analysing Zendevio accounts from Microsoft ......"
                Case 900
                    lblProgress.Text = "Analysing Zendevio accounts from Microsoft ......."
            End Select
            System.Windows.Forms.Application.DoEvents()
        End While
        ' Reached only after the completion handler has set Processing to False.
        lblProgress.Text = "Producing Report"
    End Sub

    Protected Overrides Sub DefineReports()
        ' Removes any status text left over from an earlier run before the new report is defined.
        lblProgress.Text = ""

        Reports.Clear()

        Dim Rep As Report = Nothing
        Rep = New Report(Reflection.Assembly.GetExecutingAssembly, "ContactZendevioLogins", "")

        ' The radio choice changes only the title here. Both choices use the same
        ' ContactZendevioLogins report.
        If rdoTeachers.Checked Then
            Rep.RunTimeLocalFields.Add("__ReportTitle", "Teacher Zendevio Login Report")
        Else
            Rep.RunTimeLocalFields.Add("__ReportTitle", "Debtor Zendevio Login Report")
        End If
        Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress())
        Rep.RunTimeLocalFields.Add("__ReportPrintDate", Now.Date)
        Rep.RunTimeLocalFields.Add("__TelephoneNumber", Common.curConfiguration.TelNo)
        Rep.RunTimeLocalFields.Add("__EmailAddress", Common.curConfiguration.EmailAddress)
        ' Stored as the text Y or N rather than as a Boolean.
        Rep.RunTimeLocalFields.Add("ShowDetail", IIf(chkShowDetail.Checked, "Y", "N"))

        Reports.Add(Rep)

    End Sub

    ''' <summary>
    ''' Despite its name, this handles this form's own Load event and calls InitialiseFunction.
    ''' </summary>
    Private Sub frmPrintCredits_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.InitialiseFunction()

    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

    End Sub

    ''' <summary>
    ''' Shared between the polling loop and the completion handler. No locking is used around it.
    ''' </summary>
    Dim Processing As Boolean = False
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Processing = False
    End Sub

End Class
