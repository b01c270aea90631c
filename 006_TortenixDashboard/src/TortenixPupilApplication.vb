' A docked user control that shows one pupil's pupil applications and resource applications in two
' grids, and lets the user view, delete and save them. The host calls BuildRibbon first to hand
' over the ribbon's toolbars manager, then Display to load both lists and hide unused columns and
' panels. Ribbon clicks go to RibbonToolClick, which acts on the grid named by m_selectedGrid.
' Edits open separate forms that share the host's modified delegate. Deletes call MarkAsDeleted on
' the row object and leave it in its list, so UpdateApplication must be called to write both lists
' back.
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.CoreFunctions

Public Class TortenixPupilApplication

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Dock = System.Windows.Forms.DockStyle.Fill

    End Sub

    ''' <summary>
    ''' Set only in BuildRibbon. Display reads it when both lists are empty, so BuildRibbon must run
    ''' before Display or that branch hits Nothing.
    ''' </summary>
    Private ContainerToolBarManager As UltraToolbarsManager

    Private WithEvents frmPupilApplication As frmPupilApplication

    ''' <summary>
    ''' Host-supplied callback. It is invoked on the parent form after a delete and on
    ''' ApplicationModified, and is passed on to every edit form this control opens.
    ''' </summary>
    Private m_dModified As System.Delegate

    ''' <summary>
    ''' These exact list instances are set as binding-source data and later walked by
    ''' UpdateApplication, so changes made to their items are what gets saved.
    ''' </summary>
    Private m_listOfPupilApplications As List(Of tblPupilApplication)
    Private m_listOfResourceApplications As List(Of tblResourceApplication)

    ''' <summary>
    ''' Keeps the caller's function key. It is stamped into the UpdateContext on save and mapped to
    ''' a one-letter key for the pupil application form.
    ''' </summary>
    Private m_FunctionKey As String

    ''' <summary>
    ''' Decides which grid the ribbon View and Delete commands act on. It starts as PupilApplication
    ''' and is changed by grid clicks and by Display when a list is empty.
    ''' </summary>
    Private m_selectedGrid As SelectedGrid = SelectedGrid.PupilApplication
    Private Enum SelectedGrid
        PupilApplication
        ResourceApplication
    End Enum

    ''' <summary>
    ''' Must follow BuildRibbon. It fills the lookup combos, applies column visibility, loads both
    ''' lists for PupilID, binds them, and then adjusts the panels and selection to match which
    ''' lists have rows.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal PupilID As System.Guid, ByVal dModified As System.Delegate)

        m_FunctionKey = FunctionKey

        ' Instanciate the drop down grids - Adding new items can be done from here for now
        ComboLookup.LookupResourceGroup(cbxResourceGroup)
        ComboLookup.LookupSubject(cbxSubject)
        ComboLookup.LookupTeacher(cbxTeacher)
        ComboLookup.LookupActivityRate(cbxActivityRate, "P", False)

        m_dModified = dModified

        'Hide/Show subjects grid
        If (ParameterEducation.tblParameterEducation(ConnectionKey).UseSubjects = True) Then
            ' Column visibility follows the education parameters for the current connection: the
            ' subject column shows when UseSubjects is set, and the three coach columns show when
            ' UseCoachRoutes is set.
            dgApplications.DisplayLayout.Bands(0).Columns("Subject").Hidden = False
        Else
            dgApplications.DisplayLayout.Bands(0).Columns("Subject").Hidden = True
        End If

        'Hide/Show Coach stuff
        If (ParameterEducation.tblParameterEducation(ConnectionKey).UseCoachRoutes = True) Then
            dgApplications.DisplayLayout.Bands(0).Columns("CoachFee").Hidden = False
            dgApplications.DisplayLayout.Bands(0).Columns("CoachRoute").Hidden = False
            dgApplications.DisplayLayout.Bands(0).Columns("CoachRouteStop").Hidden = False
        Else
            dgApplications.DisplayLayout.Bands(0).Columns("CoachFee").Hidden = True
            dgApplications.DisplayLayout.Bands(0).Columns("CoachRoute").Hidden = True
            dgApplications.DisplayLayout.Bands(0).Columns("CoachRouteStop").Hidden = True
        End If

        ' Each manager is disposed straight after its single query; only the returned list is
        ' kept.
        Using pupilappsman As New PupilApplication(ConnectionKey)
            m_listOfPupilApplications = pupilappsman.GetPupilApplicationByPupil(PupilID)
        End Using

        Using resourceappsman As New ResourceApplication(ConnectionKey)
            m_listOfResourceApplications = resourceappsman.GetResourceApplicationsForPupil(PupilID)
        End Using

        bsTblPupilApplication.DataSource = m_listOfPupilApplications
        bsTblResourceApplication.DataSource = m_listOfResourceApplications

        ' With no rows in either grid, View and Delete are disabled, since there is no active row
        ' to act on.
        If m_listOfPupilApplications.Count = 0 AndAlso m_listOfResourceApplications.Count = 0 Then
            ContainerToolBarManager.Tools("Application_ViewApplication").SharedProps.Enabled = False
            ContainerToolBarManager.Tools("Application_DeleteApplication").SharedProps.Enabled = False
        End If

        ' For example, with 0 pupil applications and 2 resource applications, the pupil panel
        ' collapses, selection moves to the resource grid, and the pupil grid's click handler is
        ' removed so it cannot switch selection back to the hidden grid.
        If m_listOfPupilApplications.Count = 0 Then
            m_selectedGrid = SelectedGrid.ResourceApplication
            RemoveHandler dgApplications.Click, AddressOf dgApplications_Click
            SplitContainer1.Panel1Collapsed = True
        End If

        ' This check runs after the previous one, so when both lists are empty m_selectedGrid ends
        ' as PupilApplication.
        If m_listOfResourceApplications.Count = 0 Then
            m_selectedGrid = SelectedGrid.PupilApplication
            RemoveHandler dgResourceApplications.Click, AddressOf dgResourceApplications_Click
            SplitContainer1.Panel2Collapsed = True
        End If

    End Sub

    Public Sub UpdateApplication()

        ' A single context, carrying the current user and the stored function key, is shared by
        ' every save in both loops.
        Dim UpdateContext As New UpdateContext(CurrenttblUser.UserID, m_FunctionKey)

        Using pupilAppMan As New PupilApplication(ConnectionKey)
            ' Every item in the list is passed to the update, including those only marked with
            ' MarkAsDeleted.
            For Each app In m_listOfPupilApplications
                pupilAppMan.UpdatePupilApplication(UpdateContext, app)
            Next
        End Using

        Using ResourceApplicationMan As New ResourceApplication(ConnectionKey)
            For Each app In m_listOfResourceApplications
                ResourceApplicationMan.UpdateResourceApplication(UpdateContext, app)
            Next
        End Using

    End Sub

    Private Sub dgApplications_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgApplications.DoubleClickRow
        ' ListObject is the row's bound item. It is converted to the edit method's parameter type
        ' when the call is made.
        EditPupilApplicationItem(e.Row.ListObject)
    End Sub

    Private Sub dgResourceApplications_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgResourceApplications.DoubleClickRow
        EditResourceApplicationItem(e.Row.ListObject)
    End Sub

    Private Sub EditPupilApplicationItem(tblPupilApplication As tblPupilApplication)

        ' Maps the stored key to the form's key: "School" becomes "S", "Centre" becomes "C", and
        ' any other value falls back to "P".
        Dim FunctionKey As String = "P"
        If (m_FunctionKey = "School") Then
            FunctionKey = "S"
        ElseIf (m_FunctionKey = "Centre") Then
            FunctionKey = "C"
        End If

        Dim frmPupilApplication As New frmPupilApplication(FunctionKey, False)

        frmPupilApplication.Show()
        frmPupilApplication.Display(tblPupilApplication, m_dModified)
        frmPupilApplication.BringToFront()

    End Sub

    Private Sub EditResourceApplicationItem(tblResourceApplication As tblResourceApplication)

        Dim frmResourceApplication As New frmResourceApplication

        frmResourceApplication.Display(tblResourceApplication, m_dModified)
        frmResourceApplication.BringToFront()

    End Sub

    Private Sub frmPupilApplication_ApplicationModified() Handles frmPupilApplication.ApplicationModified
        ' Control.Invoke runs the host delegate synchronously on the parent form's UI thread, with
        ' no arguments.
        Me.ParentForm.Invoke(m_dModified)
    End Sub

    Public Sub BuildRibbon(RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)

        ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        ' The control's tools are merged with the "Application_" prefix, which is the prefix
        ' RibbonToolClick's keys expect.
        MergeRibbon("Application_", RibbonTab, tbApplication, 0)

    End Sub

    ''' <summary>
    ''' Returns True when the key belongs to this control and was handled, even if no row was
    ''' active. Returns False for keys it does not own, or when the user cancels a delete.
    ''' </summary>
    Public Function RibbonToolClick(e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

        Dim result As System.Windows.Forms.DialogResult
        Dim tblPayslip As tblPayslip

        Select Case e.Tool.Key

            Case "Application_ViewApplication"
                Select Case m_selectedGrid

                    Case SelectedGrid.PupilApplication
                        If Not dgApplications.ActiveRow Is Nothing Then
                            EditPupilApplicationItem(dgApplications.ActiveRow.ListObject)
                        End If
                        Return True

                    Case SelectedGrid.ResourceApplication
                        If Not dgResourceApplications.ActiveRow Is Nothing Then
                            EditResourceApplicationItem(dgResourceApplications.ActiveRow.ListObject)
                        End If
                        Return True

                End Select

            Case "Application_DeleteApplication"
                Select Case m_selectedGrid

                    Case SelectedGrid.PupilApplication
                        If Not dgApplications.ActiveRow Is Nothing Then
                            ' A pupil application with no ReceiptID skips every warning and is
                            ' marked deleted at once.
                            Dim delApplication As tblPupilApplication = dgApplications.ActiveRow.ListObject

                            ' Check that any receipt associated with the application has not been banked

                            If delApplication.ReceiptID.HasValue Then

                                Using pMan As New Payslip(ConnectionKey)
                                    tblPayslip = pMan.GetPayslip(delApplication.ReceiptID.Value)
                                End Using

                                ' The receipt's own line decides which warning is shown: a pay
                                ' slip number other than blank or "0" marks it banked. Cancel on
                                ' either warning stops the delete and returns False.
                                Dim receiptBanked As Boolean = False
                                ' receiptBanked makes sure only one warning appears. A matching
                                ' banked line shows the banked message and exits the loop, and any
                                ' other outcome falls through to the not-banked message.
                                For Each item In tblPayslip.tblPayslipLines

                                    If item.TransLineNo = delApplication.ReceiptLineNo AndAlso item.PaySlipNo <> "" AndAlso item.PaySlipNo <> "0" Then 'we should have the correct line for the Invoice id - need to allow for more than one receipt tho.

                                        receiptBanked = True
                                        result = MessageBox.Show("This Application included a receipt and this receipt has been banked - Note deleting this application will not delete the receipt from the payers account", "Delete Application", MessageBoxButtons.OKCancel)

                                        If (result = Windows.Forms.DialogResult.Cancel) Then
                                            Return False
                                        End If
                                        Exit For

                                    End If

                                Next

                                ' This warning also shows when no line matches ReceiptLineNo at
                                ' all, so a missing receipt line is treated as unbanked.
                                If Not receiptBanked Then
                                    Select Case MessageBox.Show("This Application included a receipt and this receipt has not been banked - Note deleting this application will delete the receipt from the payers account", "Delete Application", MessageBoxButtons.OKCancel)
                                        Case Windows.Forms.DialogResult.Cancel
                                            Return False
                                    End Select
                                End If

                            End If

                            ' The row object stays in m_listOfPupilApplications. The change
                            ' reaches the database only when UpdateApplication runs, and the host
                            ' is told straight away through the delegate.
                            delApplication.MarkAsDeleted()

                            Me.ParentForm.Invoke(m_dModified)

                        End If
                        Return True

                    Case SelectedGrid.ResourceApplication

                        If Not dgResourceApplications.ActiveRow Is Nothing Then
                            Dim delApplication As tblResourceApplication = dgResourceApplications.ActiveRow.ListObject

                            ' Check that any receipt associated with the application has not been banked

                            If delApplication.ReceiptID.HasValue Then

                                Using pMan As New Payslip(ConnectionKey)
                                    tblPayslip = pMan.GetPayslip(delApplication.ReceiptID.Value)
                                End Using

                                For Each item In tblPayslip.tblPayslipLines

                                    If item.TransLineNo = delApplication.ReceiptLineNo Then 'we should have the correct line for the Invoice id - need to allow for more than one receipt tho.
                                    End If

                                Next

                            End If
                        End If

                        Return True

                End Select

        End Select

        Return False

    End Function

    ''' <summary>
    ''' Clicking a grid makes it the target of the ribbon commands. Display removes this handler
    ''' when the grid's list is empty.
    ''' </summary>
    Private Sub dgApplications_Click(sender As Object, e As EventArgs) Handles dgApplications.Click
        m_selectedGrid = SelectedGrid.PupilApplication
    End Sub

    Private Sub dgResourceApplications_Click(sender As Object, e As EventArgs) Handles dgResourceApplications.Click
        m_selectedGrid = SelectedGrid.ResourceApplication
    End Sub

End Class
