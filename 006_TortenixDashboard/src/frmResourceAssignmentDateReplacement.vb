Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class frmResourceAssignmentDateReplacement
    Inherits Tortenix.Dashboard.frmEditBase
    Public HasChanges As Boolean = False

    Public DateReplaced As Date? = Now.Date
    ''' <summary>
    ''' One calendar month on; DateAdd clamps to month end, so 31 January gives the last day of
    ''' February.
    ''' </summary>
    Public DateReturnDue As Date? = DateAdd(DateInterval.Month, 1, Now.Date)

    Public ResourceID As Guid

    Public m_Requirement As tblResourceHireLoanRequirement

    Private m_ResourcesMadeNonAvailableInMemoryList As List(Of Guid)

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Must run before btnReplacementResource is clicked, since the search uses m_Requirement and
    ''' the list stored here.
    ''' </summary>
    Public Sub Display(OrigRequirement As tblResourceHireLoanRequirement, OrigAssignment As tblResourceHireLoanAssignment, ByVal ResourcesMadeNonAvailableInMemoryList As List(Of Guid))
        m_Requirement = OrigRequirement

        m_ResourcesMadeNonAvailableInMemoryList = ResourcesMadeNonAvailableInMemoryList
        
        Call GetOriginalResourceDetails(OrigAssignment)

        Dim _DefaultDate As Date = Date.Today

        If Not (OrigAssignment.DateProvided Is Nothing) Then

            ' As soon as a resource is assigned or hired the requirement 
            ' status has been updated and will now show "In Progress". As 
            ' soon as a new current assignment is made
            ' the date the resource was replaced will be the current date,
            ' the replacement date however cannot be less than the original
            ' assignment date.

            Dim _DateProvided As Date = OrigAssignment.DateProvided.Value

            Dim _DaysToAdd As Integer = 1

            If _DateProvided.Date >= Date.Today Then
                _DaysToAdd = 0
                _DefaultDate = _DateProvided
            End If

            ' The earliest allowed replacement is the day after the original hand-over, or the
            ' hand-over day itself when that is today or later. E.g. provided 3 March, today 10
            ' March: minimum 4 March, default 10 March.
            dtpReplaced.MinDate = _DateProvided.Date.AddDays(_DaysToAdd)

        End If

        ' Set after MinDate so the default is applied under the bound just set.
        dtpReplaced.Value = _DefaultDate

        ' Filling in the original details is not a user edit, so the form starts unmodified.
        Me.Modified = False

    End Sub

    Public Overrides Sub ApplyChanges()

        ' An unchecked box yields Nothing, which the caller reads as "no date".
        If chkReplaced.Checked Then
            DateReplaced = dtpReplaced.Value
        Else
            DateReplaced = Nothing
        End If

        If chkReturnDue.Checked Then
            DateReturnDue = dtpReturnDue.Value
        Else
            DateReturnDue = Nothing
        End If

        ' Callers read HasChanges after Close; it stays False if the dialog is closed without
        ' applying.
        Me.HasChanges = True

        Me.Modified = False

        Me.Close()

    End Sub

    Public Sub GetOriginalResourceDetails(ByVal OrigAssignment As tblResourceHireLoanAssignment)

        Dim _OrigResource As New tblResource

        Using _data As New Resource(CoreV4.Common.ConnectionKey)
            _OrigResource = _data.GetResource(OrigAssignment.ResourceID)
        End Using

        Using _data As New ResourceType(CoreV4.Common.ConnectionKey)
            txtOrigResourceType.Text = _data.GetResourceType(_OrigResource.ResourceType).ResourceTypeDsc
        End Using

        Dim _detail As New Text.StringBuilder
        _detail.AppendLine(_OrigResource.RefID)
        _detail.AppendLine(_OrigResource.SerialNo)
        _detail.AppendLine(_OrigResource.Make)
        _detail.AppendLine(_OrigResource.Model)

        txtOrigResourceDetail.Text = _detail.ToString

    End Sub

    Public Sub GetNewResourceDetails(ByVal NewResource As dtoResourceLookup)

        Me.ResourceID = NewResource.ID.Value

        Using _data As New ResourceType(CoreV4.Common.ConnectionKey)
            txtReplacementResourceType.Text = _data.GetResourceType(NewResource.ResourceType).ResourceTypeDsc
        End Using


        Dim _detail As New Text.StringBuilder
        _detail.AppendLine(NewResource.RefID)
        _detail.AppendLine(NewResource.SerialNo)
        _detail.AppendLine(NewResource.Make)
        _detail.AppendLine(NewResource.Model)

        txtReplacementResourceDetail.Text = _detail.ToString

        Me.Modified = True

    End Sub

    Private Sub chkReplaced_CheckedChanged(sender As Object, e As EventArgs) Handles chkReplaced.CheckedChanged
        dtpReplaced.Visible = chkReplaced.Checked
    End Sub

    Private Sub chkReturnDate_CheckedChanged(sender As Object, e As EventArgs) Handles chkReturnDue.CheckedChanged
        dtpReturnDue.Visible = chkReturnDue.Checked
    End Sub

    Private Sub btnFindResource_Click(sender As Object, e As EventArgs) Handles btnReplacementResource.Click

        Using _f As New frmResourceSearch

            ' With the parameter set, the search is not limited by resource type; otherwise it is
            ' limited to the requirement's type.
            If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).AllowAnyResourceTypeReplace = True Then
                _f.Display(False, Nothing, m_ResourcesMadeNonAvailableInMemoryList)
            Else
                _f.Display(False, m_Requirement.ResourceType, m_ResourcesMadeNonAvailableInMemoryList)
            End If

            _f.ShowDialog()

            If _f.HasChanges Then
                GetNewResourceDetails(_f.SingleResource)
                Me.Modified = True
            End If

        End Using

    End Sub

End Class
