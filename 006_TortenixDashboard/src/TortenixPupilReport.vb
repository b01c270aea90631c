' Lists one pupil's reports in a grid, merges this control's ribbon tools into a host tab, and
' prints or opens the chosen report. Display must run first. It stores the pupil ID and callbacks,
' loads the report list into the binding source behind the grid, and hooks the double-click
' handler. RibbonToolClick reads the grid's active row. The double-click handler looks up the
' cached list by the clicked row's index, so it relies on grid order matching list order.
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.DataObject
Public Class TortenixPupilReport
    Inherits System.Windows.Forms.UserControl
#Region " Tortenix Form Code "

    Dim m_dtoPupilReport As dtoPupilReport
    Private m_PupilID As Guid
    Private m_dCallBack As System.Delegate
    Private m_dShowPopupMenu As System.Delegate
    Private m_listPupilReport As List(Of dtoPupilReport)
    Private UpdateContext As Tortenix.DataObject.UpdateContext

#End Region

#Region " parent Form Control Methods "
    Private ContainerToolbar As Infragistics.Win.UltraWinToolbars.RibbonTab
    Public Sub New()

            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call

            Me.Dock = DockStyle.Fill

    End Sub


    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)

            ContainerToolbar = RibbonTab

            ' The "Reports_" prefix matches the tool key tested in RibbonToolClick.
            MergeRibbon("Reports_", RibbonTab, tbPupilReports, 0)

    End Sub

    Public Sub Display(ByVal FunctionKey As String, ByVal PupilID As Guid, ByVal dCallBack As System.Delegate, ByVal dShowPopupMenu As System.Delegate)
        ' Each Display builds a fresh context from the current user and the caller's function key.
        UpdateContext = New Tortenix.DataObject.UpdateContext(Common.CurrenttblUser.UserID, FunctionKey)
        ComboLookup.LookupTeacher(cbxAuthorised)
        ComboLookup.LookupTeacher(cbxTeacher)

        m_dCallBack = dCallBack
        m_PupilID = PupilID
        m_dShowPopupMenu = dShowPopupMenu

        ' Get a list of pupil reports for this pupil, from a function on one of the core objects
        Using objPupil As New Pupil(Common.ConnectionKey)
            m_listPupilReport = objPupil.GetPupilReportList(m_PupilID)
        End Using

        ' Set up the binding source
        bsPupilReports.DataSource = m_listPupilReport

        ' Assign the binding context to the grid
        dgPupilReports.DataSource = bsPupilReports

        AddHandler dgPupilReports.DoubleClickRow, AddressOf dgPupilReport_DoubleClickRow

    End Sub

    Private Sub Modified()
        BeginInvoke(m_dCallBack)
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
            Select Case e.Tool.Key

                Case "Reports_PrintReport"

                ' Printing needs an active row. Without one, nothing is shown, but the tool still
                ' counts as handled.
                If dgPupilReports.Rows.Count > 0 AndAlso dgPupilReports.ActiveRow IsNot Nothing Then

                    Dim pupilProvisionID As Guid = dgPupilReports.ActiveRow.Cells("PupilProvision").Value
                    Dim pupilName As String
                    Dim activityName As String
                    Dim subjectName As String
                    Dim startYear As Integer

                    Using objContact As Contact = New Contact(Common.ConnectionKey)
                        ' The display name is the contact's first and last names joined by one
                        ' space.
                        pupilName = objContact.GetContact(m_PupilID).FirstName + " " + objContact.GetContact(m_PupilID).LastName
                    End Using

                    activityName = CStr(dgPupilReports.ActiveRow.Cells("ActivityPlanDsc").Value)
                    subjectName = CStr(dgPupilReports.ActiveRow.Cells("ProvisionPeriodDsc").Value)
                    startYear = CInt(dgPupilReports.ActiveRow.Cells("ProvisionPeriodYear").Value)

                    'Display the print form                        
                    Dim printForm As New frmPrintPupilReports
                    printForm.PrintFromPupil(pupilProvisionID, pupilName, activityName, startYear, subjectName)

                End If

                ' True tells the host this tool was handled. Keys of other tools fall to Case Else
                ' and return False.
                Return True

                Case Else
                    Return False

            End Select

    End Function

    Private Sub dgPupilReport_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs)

        ' Only rows in the band keyed "dtoPupilReport" open the editor. Rows of any other band are
        ' ignored.
        If e.Row.Band.Key = "dtoPupilReport" Then
            Dim frmReport As New frmPupilReport

            m_dtoPupilReport = m_listPupilReport(e.Row.Index)
            Dim ProvisionID As Guid = e.Row.Cells("PupilProvision").Value
            frmReport.Display(m_dtoPupilReport, m_PupilID, ProvisionID)
            ' ShowDialog blocks until the form closes. A modal form is not disposed on close, so
            ' the next line disposes it.
            frmReport.ShowDialog()
            frmReport.Dispose()
        End If

    End Sub

#End Region

End Class
