' Lets the user attach resources to a hire or loan requirement passed in by the caller. Display
' must run before the form is shown, because the Shown handler opens the resource search right
' away and uses the stored requirement and exclusion list. The search dialog fills
' SelectedResources, which feeds the grid. ApplyChanges turns each selected resource into a new
' assignment on the requirement and reports back through HasChanges.
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Public Class frmResourceAssignment
    Inherits Tortenix.Dashboard.frmEditBase
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim rbt As Infragistics.Win.UltraWinToolbars.RibbonTab  'defaults to Home
        'Return the ribbon tab so we can modify it dynamically
        rbt = Me.AddRibbonTab("Home", "Home", True)
        CoreFunctions.MergeRibbon("Home_", rbt, Me.tbAssignments, 0)
    End Sub
#Region "Local Variables"
    Private m_ResourcesMadeNonAvailableInMemoryList As List(Of Guid)
    Public HasChanges As Boolean = False
    Private tblResourceHireLoanRequirement As Tortenix.DataObject.Models.tblResourceHireLoanRequirement

    Private Property SelectedResources As List(Of dtoResourceLookup)


#End Region
    ''' <summary>
    ''' The list is passed on to the search dialog so that resources already marked unavailable in
    ''' memory can be excluded there.
    ''' </summary>
    Public Sub Display(Requirement As tblResourceHireLoanRequirement, ResourcesMadeNonAvailableInMemoryList As List(Of Guid))
        m_ResourcesMadeNonAvailableInMemoryList = ResourcesMadeNonAvailableInMemoryList
        tblResourceHireLoanRequirement = Requirement
        dtpProvided.Value = Now.Date
    End Sub

    ''' <summary>
    ''' Returns True only for a tool this form handles, so any other key is left to other handling.
    ''' </summary>
    Public Overrides Function ToolClick(e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "Home_AddResources"
                AddResources()
                Return True
            Case Else

                Return False
        End Select
    End Function

    Private Sub AddResources()
        Using newForm As New frmResourceSearch
            newForm.Display(True, tblResourceHireLoanRequirement.ResourceType, m_ResourcesMadeNonAvailableInMemoryList)
            newForm.ShowDialog()
            If newForm.HasChanges Then
                ' Each search replaces the whole selection rather than adding to it.
                SelectedResources = newForm.MultiResource
                RefreshGrid()
                Modified = True
            End If
        End Using
    End Sub
    ''' <summary>
    ''' HasChanges is set before any work so the caller sees True even when every selected resource
    ''' was already assigned.
    ''' </summary>
    Public Overrides Sub ApplyChanges()
        HasChanges = True
        Modified = False
        For Each s In SelectedResources
            ' A resource whose ID already has an assignment is skipped, so repeating a search
            ' never creates duplicate assignments.
            If tblResourceHireLoanRequirement.tblResourceHireLoanAssignments.Any(Function(O) O.ResourceID = s.ID) Then
                Continue For
            End If
            Dim newAssignment As New tblResourceHireLoanAssignment

            newAssignment.ResourceID = s.ID
            newAssignment.RefID = s.RefID
            newAssignment.SerialNo = s.SerialNo
            newAssignment.ResourceTypeDsc = s.ResourceTypeDsc
            ' Each date is copied only when its checkbox is ticked; otherwise that date is left
            ' unset on the assignment.
            If Me.chkDateProvided.Checked Then
                newAssignment.DateProvided = dtpProvided.Value
            End If

            If Me.chkDateReturned.Checked Then
                newAssignment.DateReturned = dtpReturned.Value
            End If

            If Me.chkReturnDue.Checked Then
                newAssignment.DateReturnDue = dtpReturnDue.Value
            End If

            tblResourceHireLoanRequirement.tblResourceHireLoanAssignments.Add(newAssignment)
        Next

        ' The requirement's resource type is taken from the first assignment's resource. For
        ' example, with assignments [A, B], the type comes from A, even if A existed before this
        ' edit.
        If tblResourceHireLoanRequirement.tblResourceHireLoanAssignments.Count > 0 Then
            Using rManager As New Resource(CoreV4.Common.ConnectionKey)
                tblResourceHireLoanRequirement.ResourceType = New Guid?(rManager.GetResource(tblResourceHireLoanRequirement.tblResourceHireLoanAssignments(0).ResourceID).ResourceType)
            End Using
        End If

        Me.Close()
    End Sub

    Private Sub RefreshGrid()
        bsResourceAssignment.DataSource = SelectedResources
    End Sub

    Private Sub chkProvided_CheckedChanged(sender As Object, e As EventArgs) Handles chkDateProvided.CheckedChanged
        ' Each date picker is visible only while its checkbox is ticked, matching the dates that
        ' ApplyChanges copies.
        dtpProvided.Visible = chkDateProvided.Checked
    End Sub

    Private Sub chkReturned_CheckedChanged(sender As Object, e As EventArgs) Handles chkDateReturned.CheckedChanged
        dtpReturned.Visible = chkDateReturned.Checked
    End Sub

    Private Sub chkReturnDue_CheckedChanged(sender As Object, e As EventArgs) Handles chkReturnDue.CheckedChanged
        dtpReturnDue.Visible = chkReturnDue.Checked
    End Sub

    Private Sub frmResourceAssignment_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The search opens as soon as the form appears, so the user goes straight to picking
        ' resources.
        AddResources()
    End Sub
End Class
