' Shows one payer's account: Display loads a debtor summary once, binds its non-zero ledger
' entries and its pupils, and activates the first pupil row. Activating a pupil row fetches that
' pupil's group memberships, tuitions and resource hires into their own bound lists. Every other
' method reads state that Display fills, so Display must run first. Each section box shows only
' when its list has items, with its height grown per row, and double-clicking rows opens pupil or
' group forms.
Imports Tortenix.DataObject
Public Class TortenixPayerSummary

    ''' <summary>
    ''' The detail lists start empty so the Refresh methods can read Count before any pupil has been
    ''' selected.
    ''' </summary>
    Private m_dtoPayerSummary As dtoPayerSummary = New dtoPayerSummary
    Private m_dtoPupilLookupList As List(Of dtoPupilLookup) = New List(Of dtoPupilLookup)
    Private m_dtoGroupMemberLookupList As List(Of dtoPupilGroupSummary) = New List(Of dtoPupilGroupSummary)
    Private m_dtoPupilTuitionLookupList As List(Of dtoPupilTuitionSummary) = New List(Of dtoPupilTuitionSummary)
    Private m_dtoResourceHireLookupList As List(Of dtoPupilResourceSummary) = New List(Of dtoPupilResourceSummary)

    Dim m_DebtorId As Guid
    ''' <summary>
    ''' True while the activation handler holds layout suspended, so a nested activation skips a
    ''' second suspend and resume.
    ''' </summary>
    Dim m_LayoutSuspended As Boolean
    ''' <summary>
    ''' Ledger entries from the last loaded summary; RefreshLedgerSummary filters this list each
    ''' time it runs.
    ''' </summary>
    Public m_vwDebtorsLedgerList As List(Of Tortenix.DataObject.Models.vw_DebtorsLedger) = New List(Of Tortenix.DataObject.Models.vw_DebtorsLedger)

    Public Sub Display(ByVal DebtorId As Guid)

        ' Kept so later calls can refer to the debtor being shown.
        m_DebtorId = DebtorId

        Using dbDebtor As Debtor = New Debtor(Tortenix.CoreV4.Common.ConnectionKey)
            m_dtoPayerSummary = dbDebtor.GetDebtorSummary(m_DebtorId, False)
        End Using

        GetLedgerSummary()
        GetPupilSummary()
        RefreshLedgerSummary()

    End Sub

    Private Sub GetLedgerSummary()

        bsDebtorsLedger.Clear()
        m_vwDebtorsLedgerList = m_dtoPayerSummary.vw_DebtorsLedgerList
        ' A summary without ledger entries gives an empty list, so the query in
        ' RefreshLedgerSummary always has something to enumerate.
        If m_vwDebtorsLedgerList Is Nothing Then m_vwDebtorsLedgerList = New List(Of Tortenix.DataObject.Models.vw_DebtorsLedger)

        RefreshLedgerSummary()

        ' Activation moves the grid to the first ledger row when any row passed the filter.
        If dgLedger.Rows.Count > 0 Then
            dgLedger.Rows(0).Activate()
        End If

    End Sub
    Public Sub RefreshLedgerSummary()

        ' Rows whose OutStanding is exactly zero are left out; entries of 10, 0 and -5 bind two
        ' rows, since negatives are kept.
        bsDebtorsLedger.DataSource = (From O In m_vwDebtorsLedgerList
                                      Where O.OutStanding <> 0).ToList

        If bsDebtorsLedger.Count > 0 Then
            gbxLedgerSummary.Visible = True
            ' Styling runs after binding so the grid already holds the rows whose icons it sets.
            StyleLedger()
        Else
            gbxLedgerSummary.Visible = False
        End If

    End Sub

    Private Sub GetPupilSummary()

        bsPupilLookup.Clear()
        bsPupilGroup.Clear()
        bsPupilTuition.Clear()
        bsResourceHire.Clear()

        'We are only concerned with Pupil

        m_dtoPupilLookupList = m_dtoPayerSummary.dtoPupilLookupList
        ' Same guard as the ledger list, so RefreshPupilSummary can read Count.
        If m_dtoPupilLookupList Is Nothing Then m_dtoPupilLookupList = New List(Of dtoPupilLookup)


        bsPupilLookup.DataSource = m_dtoPupilLookupList

        RefreshPupilSummary()

        'Select First Row
        If dgPupilsSummary.Rows.Count > 0 Then
            dgPupilsSummary.Rows(0).Activate()
        Else
            ' With no pupil row to activate, nothing is fetched, so the boxes are sized from the
            ' detail lists as they stand.
            RefreshGroupSummary()
            RefreshResourceSummary()
            RefreshTuitionSummary()
            ResizeAll()
        End If

    End Sub

    Private Sub GetPupilGroupSummary(ByVal PupilId As Guid)

        Using dbPupilGroup As PupilGroup = New PupilGroup(Tortenix.CoreV4.Common.ConnectionKey)
            m_dtoGroupMemberLookupList = dbPupilGroup.GetPupilGroupSummary(PupilId)
        End Using

        bsPupilGroup.DataSource = m_dtoGroupMemberLookupList
        RefreshGroupSummary()

    End Sub

    Private Sub GetPupilTuitionSummary(ByVal PupilId As Guid)
        Using dbPupilTuition As PupilTuition = New PupilTuition(Tortenix.CoreV4.Common.ConnectionKey)
            m_dtoPupilTuitionLookupList = dbPupilTuition.GetPupilTuitionSummary(PupilId)
        End Using

        bsPupilTuition.DataSource = m_dtoPupilTuitionLookupList

        RefreshTuitionSummary()

    End Sub

    Private Sub GetPupilResourceSummary(ByVal PupilId As Guid)

        Using dbResourceHire As ResourceHireLoan = New ResourceHireLoan(Tortenix.CoreV4.Common.ConnectionKey)
            m_dtoResourceHireLookupList = dbResourceHire.GetPupilResourceSummary(PupilId)
        End Using

        bsResourceHire.DataSource = m_dtoResourceHireLookupList

        RefreshResourceSummary()

    End Sub

    Private Sub PupilSelected()

        ' Nothing is loaded when activation leaves no active row.
        If dgPupilsSummary.ActiveRow Is Nothing Then Exit Sub

        ' The grid row's bound object is the pupil item; ID is read through Value, so the item
        ' must carry an ID.
        Dim dtoPupil As dtoPupilLookup = dgPupilsSummary.ActiveRow.ListObject

        GetPupilGroupSummary(dtoPupil.ID.Value)
        GetPupilResourceSummary(dtoPupil.ID.Value)
        GetPupilTuitionSummary(dtoPupil.ID.Value)

        ResizeAll()

    End Sub

    ''' <summary>
    ''' Outside a nested call it suspends layout while the three lookups rebind their grids, and the
    ''' Finally block resumes layout and clears the flag even when a lookup throws, while Throw
    ''' passes the error on unchanged.
    ''' </summary>
    Private Sub dgPupilsSummary_AfterRowActivate(sender As Object, e As EventArgs) Handles dgPupilsSummary.AfterRowActivate
        If m_LayoutSuspended Then
            PupilSelected()
            Exit Sub
        End If
        Try
            Me.SuspendLayout()
            m_LayoutSuspended = True
            PupilSelected()
        Catch ex As Exception
            Throw
        Finally
            Me.ResumeLayout()
            m_LayoutSuspended = False
        End Try


    End Sub

    Private Sub RefreshPupilSummary()

        If m_dtoPupilLookupList.Count > 0 Then
            gbxPupils.Text = String.Format("Pupils ({0})", m_dtoPupilLookupList.Count)
            gbxPupils.Expanded = True
            gbxPupils.Visible = True
            ' The height is 60 plus 20 per pupil, so three pupils give 60 + 3 * 20 = 120.
            gbxPupils.Height = 60 + (m_dtoPupilLookupList.Count * 20)
        Else
            gbxPupils.Expanded = False
            gbxPupils.Visible = False
        End If
    End Sub
    Private Sub RefreshGroupSummary()

        If m_dtoGroupMemberLookupList.Count > 0 Then
            gbxGroup.Text = String.Format("Group Memberships ({0})", m_dtoGroupMemberLookupList.Count)
            gbxGroup.Expanded = True
            gbxGroup.Visible = True
            ' Sized like the pupil box: 60 plus 20 per membership.
            gbxGroup.Height = 60 + (m_dtoGroupMemberLookupList.Count * 20)
        Else
            gbxGroup.Expanded = False
            gbxGroup.Visible = False

        End If

    End Sub

    Private Sub RefreshTuitionSummary()

        If m_dtoPupilTuitionLookupList.Count > 0 Then
            gbxPupilTuition.Text = String.Format("Pupil Tuitions ({0})", m_dtoPupilTuitionLookupList.Count)
            gbxPupilTuition.Expanded = True
            gbxPupilTuition.Visible = True
            ' Sized like the pupil box: 60 plus 20 per tuition.
            gbxPupilTuition.Height = 60 + (m_dtoPupilTuitionLookupList.Count * 20)
        Else
            gbxPupilTuition.Expanded = False
            gbxPupilTuition.Visible = False

        End If

    End Sub

    Private Sub RefreshResourceSummary()

        If m_dtoResourceHireLookupList.Count > 0 Then
            gbxResources.Text = String.Format("Resources On Hire ({0})", m_dtoResourceHireLookupList.Count)
            gbxResources.Expanded = True
            gbxResources.Visible = True
            ' Sized like the pupil box: 60 plus 20 per resource on hire.
            gbxResources.Height = 60 + (m_dtoResourceHireLookupList.Count * 20)
        Else
            gbxResources.Expanded = False
            gbxResources.Visible = False
        End If

    End Sub

    Private Sub dgPupilsSummary_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgPupilsSummary.DoubleClickRow
        ' The clicked row's own pupil item supplies the ID handed to the pupil form.
        Dim dtoPupil As dtoPupilLookup = e.Row.ListObject
        Dim ucPupil As New frmPupil
        ucPupil.Display(dtoPupil.ID.Value)
    End Sub

    Private Sub dgPupilResources_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgPupilResources.DoubleClickRow
        Dim dtoResourceHire As dtoPupilResourceSummary = e.Row.ListObject
        Dim frmHire As New frmResourceHireLoan
    End Sub

    Private Sub dgPupilLessonsSummary_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgPupilLessonsSummary.DoubleClickRow
        ' The lessons grid opens the pupil that is active in the pupils grid, not anything from
        ' the clicked lesson row.
        If dgPupilsSummary.ActiveRow Is Nothing Then Exit Sub
        Dim dtoPupil As dtoPupilLookup = dgPupilsSummary.ActiveRow.ListObject
        Dim frmPupil As New frmPupil
        frmPupil.Display(dtoPupil.ID.Value)
    End Sub

    Private Sub dgPupilGroupSummary_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgPupilGroupSummary.DoubleClickRow
        ' The group form is opened with the GroupId of the clicked membership.
        Dim dtoGroup As dtoPupilGroupSummary = e.Row.ListObject
        Dim frmGroup As New frmGroup
        frmGroup.Display(dtoGroup.GroupId)
    End Sub

    Private Sub ResizeAll()

    End Sub

    ''' <summary>
    ''' Walks every ledger grid row and sets the Disputed cell's icon from the Status code; codes
    ''' other than D, S and P leave that cell unchanged.
    ''' </summary>
    Public Sub StyleLedger()
        Dim rowEnum As Infragistics.Win.UltraWinGrid.RowEnumerator = dgLedger.Rows.GetEnumerator()

        Do While (rowEnum.MoveNext())
            With rowEnum.Current

                Select Case .Cells("Status").Value
                    Case "D"
                        .Cells("Disputed").Value = My.Resources.Stop16
                    Case "S"
                        .Cells("Disputed").Value = My.Resources.PrintLables16
                    Case "P"
                        .Cells("Disputed").Value = My.Resources.Tick16
                End Select

            End With
        Loop


    End Sub

End Class
