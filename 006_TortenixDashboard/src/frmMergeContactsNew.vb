' Finds contacts that have duplicates, merges them in one step and reports the result through the
' print workflow inherited from the base form. The constructor fills a queue of duplicate contact
' IDs and sets the status prompt. CurrentTblContact loads the contact at the head of that queue
' and caches it. When the base form is about to produce a report, the merge runs first and its
' change count goes to the status label. DefineReports sets up the single report of today's merge
' activity.
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.Models

Public Class frmMergeContactsNew : Inherits frmPrintBase

    Private ContainerToolBarManager As UltraToolbarsManager
    Dim connectionString As String
    Dim m_currentIndex As Integer = 0
    Dim m_ListOfMatches As List(Of tblContact)
    Enum MergeTypeEnum
        Debtor
        Pupil
        Contact
    End Enum
    Dim m_MergeType As MergeTypeEnum
    Dim CurrentContactModified As Boolean

    ''' <summary>
    ''' The head of this queue picks the contact that CurrentTblContact loads; Peek is used, so
    ''' reading the property does not consume the queue.
    ''' </summary>
    Private m_tblContactList As Queue(Of Guid)
    Private m_CurrentTblContact As tblContact

    Sub New()
        MyBase.New()
        'Form Construction
        InitializeComponent()
        Me.Text = "Merge Duplicate Contacts"
        ' This must follow InitializeComponent, because it writes to lblMergeStatus.
        GetDuplicateContactIdList()
        Me.Show()
    End Sub

    Private Sub GetDuplicateContactIdList()
        Using accessor As New Contact(CoreV4.Common.ConnectionKey)
            m_tblContactList = New Queue(Of Guid)(accessor.GetDuplicateContactIds())
        End Using
        lblMergeStatus.Text = String.Format("Click on Preview to Merge the Contacts")
    End Sub

    Private Sub LoadMatches()
        Using accessor As New Contact(CoreV4.Common.ConnectionKey)
            ' CurrentTblContact returns Nothing when the queue is empty, so the accessor receives
            ' Nothing in that case.
            m_ListOfMatches = accessor.GetContactDuplicates(CurrentTblContact)
        End Using
    End Sub

    Public ReadOnly Property CurrentTblContact As tblContact
        Get
            If m_tblContactList.Count = 0 Then Return Nothing

            ' The contact is fetched again only when nothing is cached or the queue head no longer
            ' matches the cached ContactID. For example, if the head changes from A to B, the next
            ' read loads B; otherwise the cached object is returned.
            If m_CurrentTblContact Is Nothing OrElse m_tblContactList.Peek() <> m_CurrentTblContact.ContactID Then
                Using accessor As New Contact(CoreV4.Common.ConnectionKey)
                    m_CurrentTblContact = accessor.GetContactAndAllContactTypes(m_tblContactList.Peek)
                End Using
            End If
            Return m_CurrentTblContact
        End Get
    End Property

    Private Sub ContactsMerge()
        Using MergeDuplicateContact As New Contact(CoreV4.Common.ConnectionKey)
            Dim results As Integer = MergeDuplicateContact.ContactMerge
            ' A negative result signals an error. -1 means no changes were made, while a value
            ' below -1 carries the change count as its magnitude, so -5 shows "5 Changes". A
            ' result of zero or more is the count of changes from a successful merge.
            If results <= -1 Then
                CoreV4.CoreFunctions.ShowInformation("An error occurred during the process. Check the merge contact report to see the problem.", Me.Text)
                If results = -1 Then
                    lblMergeStatus.Text = String.Format("{0} Changes", 0)
                Else
                    lblMergeStatus.Text = String.Format("{0} Changes", Math.Abs(results))
                End If
            Else
                lblMergeStatus.Text = String.Format("{0} Changes", results)
            End If
        End Using
    End Sub

    Protected Overrides Sub BeforeReportProduced(ByVal Rep As Report)
        ' The merge runs before the report is built, so the report's date range for today includes
        ' this run's merges.
        ContactsMerge()
    End Sub
    Protected Overrides Sub DefineReports()
        ' Clearing first keeps repeated calls from adding a second copy of the report.
        Me.Reports.Clear()
        Dim aReport As Report
        aReport = New Report(Reflection.Assembly.GetExecutingAssembly, "ListContactMerge")
        aReport.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
        aReport.RunTimeLocalFields.Add("__ReportTitle", "List Contact Merge")
        aReport.RunTimeLocalFields.Add("__ReportPrintDate", Now.Date)
        ' The report covers today only, from 00:00:00 to 23:59:59.997 local time.
        aReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0))
        aReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", New Date(Now.Year, Now.Month, Now.Day, 23, 59, 59, 997))
        aReport.ReportSQLCommand.CommandText = "rptx_ContactMerge"
        aReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        Me.Reports.Add(aReport)

    End Sub

    Private Sub UpdateProgress(ByVal StatusText As String, ByVal NumberCalculated As Integer, ByVal TotalToCalculate As Integer)
    End Sub

End Class
