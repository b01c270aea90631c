' Lists the hires and loans for either a single resource or a contact record card in a grid, and
' keeps every edit in memory until the host calls UpdateOK to save it. Display records the card
' type and calls InitialiseControl, which loads summary DTOs into listResourceHire and binds a
' filtered copy of them to the grid through bsResourceHireLoan. Full hire entities are fetched
' only when needed by CheckResourceHireLoanLoaded and cached in tblResourceHireLoanList, which is
' the set that UpdateOK sends to the data proxy. New and edited hires come back from
' frmResourceHireLoan, and the control then updates the summaries, the in-memory
' unavailable-resource list and, on a resource card, the resource's status. BuildRibbon must run
' before Display because the ribbon methods read m_ContainerToolBarManager.
Imports Tortenix.DataObject
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataProxy

Public Class TortenixResourceHireLoan

    ''' <summary>
    ''' Raised by the HasChanges setter when the flag flips, and again by SetModified on every
    ''' modification.
    ''' </summary>
    Public Event HireLoanChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised through SetResourceStatusChanged after the resource's status may have changed, so the
    ''' host can refresh its own view of the resource.
    ''' </summary>
    Public Event ResourceStatusChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Cache of full hire entities, filled by CheckResourceHireLoanLoaded and by the new-hire form.
    ''' UpdateOK saves every entry, including ones that were only read, edited copies and ones
    ''' marked deleted.
    ''' </summary>
    Private tblResourceHireLoanList As List(Of DataObject.Models.tblResourceHireLoan)
    ''' <summary>
    ''' Pupil tuition records collected from the hire forms. UpdateOK saves each of them one at a
    ''' time.
    ''' </summary>
    Private tblPupilTuitionList As New List(Of DataObject.Models.tblPupilTuition)
    ''' <summary>
    ''' IDs of resources given an unreturned assignment during this session. Each hire form receives
    ''' this list so it can treat those resources as taken before anything is saved.
    ''' </summary>
    Private ResourcesMadeNonAvailableInMemoryList As List(Of Guid)
    ''' <summary>
    ''' Summary rows for the grid. RefreshGridFilter binds either a filtered copy or the list
    ''' itself.
    ''' </summary>
    Private listResourceHire As List(Of dtoResourceHireLoan)

    Private m_ContainerToolBarManager As UltraToolbarsManager
    Private m_tblResource As DataObject.Models.tblResource = Nothing
    Private m_tblContact As DataObject.Models.tblContact = Nothing
    Private m_HasChanges As Boolean = False
    Private m_CurrentHiresLoaded As Boolean
    Private m_FinishedHiresLoaded As Boolean
    Private UpdateContext As UpdateContext

    ''' <summary>
    ''' Hire IDs whose requirement summaries have already been fetched on row expansion, so each
    ''' hire is fetched once.
    ''' </summary>
    Private LoadedHires As List(Of Guid)

    ''' <summary>
    ''' Hire type of the most recently opened new-hire form, read by frmResourceHireLoanClosed to
    ''' choose the resource status.
    ''' </summary>
    Private m_HireType As String

    ''' <summary>
    ''' Raises HireLoanChanged only when the value actually changes.
    ''' </summary>
    Public Property HasChanges() As Boolean
        Get
            Return m_HasChanges
        End Get
        Set(ByVal value As Boolean)
            If Not m_HasChanges = value Then
                m_HasChanges = value

                RaiseEvent HireLoanChanged(Me, New EventArgs)
            End If
        End Set
    End Property

    Private m_CurrentHiresOnly As Boolean

    ''' <summary>
    ''' A resource card always reports False, so it shows every hire and no "current only" filter
    ''' applies.
    ''' </summary>
    Public Property CurrentHiresOnly() As Boolean
        Get
            If RecordCardType = "R" Then Return False
            Return m_CurrentHiresOnly
        End Get
        Set(ByVal value As Boolean)
            m_CurrentHiresOnly = value
        End Set
    End Property

    ''' <summary>
    ''' "R" means a resource card. SetRibbon maps the contact card letters P, S, C, G, T and D to
    ''' their own new-hire groups.
    ''' </summary>
    Private RecordCardType As String
    Private m_FunctionKey As String

    ''' <summary>
    ''' The BeforeRowExpanded handler is attached by hand rather than with Handles, so the expand
    ''' handler can detach it while it expands rows itself.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        Me.Dock = DockStyle.Fill

        dgResourceHireLoan_AddHandlers()

    End Sub

    ''' <summary>
    ''' Shared setup for both Display overloads. It needs m_FunctionKey and RecordCardType set, and
    ''' BuildRibbon already called, because SetRibbon, RefreshGridFilter and RefreshRibbon all use
    ''' the toolbar manager.
    ''' </summary>
    Private Sub InitialiseControl()

        ComboLookup.LookupActivityRate(cbxActivityRate, "H", True)
        ComboLookup.LookupResourceType(cbxResourceType, True)

        LoadedHires = New List(Of Guid)

        ' Every save made by UpdateOK carries this user and function key.
        UpdateContext = New UpdateContext(CoreV4.Common.CurrenttblUser.UserID, m_FunctionKey)

        ' Each Display starts on the current-only view with the load flags cleared.
        m_CurrentHiresOnly = True
        m_CurrentHiresLoaded = False
        m_FinishedHiresLoaded = False

        ' A resource card shows a flat grid. Contact cards use multiple bands so a hire can expand
        ' into its requirements and assignments.
        If RecordCardType = "R" Then
            dgResourceHireLoan.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
            GetResourceHireLoanByResource()
        Else
            dgResourceHireLoan.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.MultiBand

            GetResourceHireLoanByContact()
        End If
        SetRibbon()
        ' The entity cache and the in-memory list are reset after the summaries load. They must
        ' exist before RefreshGridFilter and before any click handler runs.
        tblResourceHireLoanList = New List(Of DataObject.Models.tblResourceHireLoan)

        ResourcesMadeNonAvailableInMemoryList = New List(Of Guid)
        RefreshGridFilter()

        RefreshRibbon()

    End Sub

    ''' <summary>
    ''' Shows the hires for one resource, so RecordCardType is fixed at "R".
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal tblResource As DataObject.Models.tblResource)
        m_FunctionKey = FunctionKey

        RecordCardType = "R"

        m_tblResource = tblResource

        InitialiseControl()

    End Sub
    ''' <summary>
    ''' Shows the hires for a contact, with RecordCardTypeChar naming the kind of contact card (P,
    ''' S, C, G, T or D in SetRibbon).
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal tblContact As DataObject.Models.tblContact, ByVal RecordCardTypeChar As String)

        m_FunctionKey = FunctionKey
        m_tblContact = tblContact
        RecordCardType = RecordCardTypeChar
        InitialiseControl()
    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to save or the save succeeds. On an exception it shows
    ''' the message and returns False, leaving the in-memory lists as they were so the user can
    ''' retry.
    ''' </summary>
    Public Function UpdateOK() As Boolean

        If m_HasChanges Then
            Try
                Using oActor As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
                    ' All cached entities go to the proxy in one call, including those marked
                    ' deleted by RemoveHireLoan.
                    oActor.UpdateResourceHireLoans(UpdateContext, tblResourceHireLoanList)
                End Using
                ' Each tuition record is saved through its own actor instance. A failure partway
                ' through reaches the Catch after the earlier saves have already been made.
                For Each oPupilTuition In tblPupilTuitionList
                    Using oPupilActor As New PupilTuition(CoreV4.Common.ConnectionKey)
                        oPupilActor.UpdatePupilTuition(UpdateContext, oPupilTuition)
                    End Using
                Next
                Return True
            Catch err As Exception
                CoreV4.CoreFunctions.ShowErrorMessage(String.Format("There was a problem saving resource information: {0}", err.Message), "Resource Hire Loan")
                Return False
            End Try
        Else
            Return True
        End If

    End Function

    Private Sub GetResourceHireLoanByResource()

        Using oHireActor As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
            ' On a resource card every hire is fetched in one call. CurrentHiresOnly is always
            ' False there.
            listResourceHire = oHireActor.GetResourceHireLoanSummaryByResource(m_tblResource.ResourceID)
        End Using

    End Sub

    ''' <summary>
    ''' Passes (True, False) to the proxy for the current-only view and (False, True) otherwise,
    ''' replacing listResourceHire either way.
    ''' </summary>
    Private Sub GetResourceHireLoanByContact()

        If CurrentHiresOnly Then
            If m_CurrentHiresLoaded = False Then

                Using oHireActor As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
                    listResourceHire = oHireActor.GetResourceHireLoanSummaryByContact(m_tblContact.ContactID, True, False)
                End Using
            End If
        Else

            If m_CurrentHiresLoaded = False Then
                Using oHireActor As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
                    listResourceHire = oHireActor.GetResourceHireLoanSummaryByContact(m_tblContact.ContactID, False, True)
                End Using
            End If
        End If


    End Sub

    ''' <summary>
    ''' Asks for confirmation, then removes the active hire from the grid and marks its entity graph
    ''' deleted. The deletion only reaches the database when UpdateOK runs. The function returns
    ''' True whether or not anything was removed.
    ''' </summary>
    Private Function RemoveHireLoan() As Boolean

        If Not dgResourceHireLoan.ActiveRow Is Nothing Then

            Dim MessageString As String = ""
            Dim oHire As dtoResourceHireLoan = DirectCast(dgResourceHireLoan.ActiveRow.ListObject, dtoResourceHireLoan)

            If oHire.IsHire Then
                MessageString = "Are you sure you want to delete the hire?"
            Else
                MessageString = "Are you sure you want to delete the loan?"
            End If

            Dim ConfirmResult = MsgBox(MessageString, MsgBoxStyle.OkCancel)
            If ConfirmResult = MsgBoxResult.Ok Then
                ' The full entity is needed, even if it was never opened, so that it sits in
                ' tblResourceHireLoanList and UpdateOK sends the deletion.
                Dim otblResourceHireLoan As DataObject.Models.tblResourceHireLoan = CheckResourceHireLoanLoaded(oHire.HireID)
                If RecordCardType = "R" Then

                    ' On a resource card, if this hire still holds the resource (an assignment for
                    ' it with no DateReturned), deleting the hire makes the resource Available
                    ' again.
                    Dim ResourceOnHire As Boolean = otblResourceHireLoan.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments).Any(Function(O) O.ResourceID = m_tblResource.ResourceID AndAlso O.DateReturned.HasValue = False)
                    If ResourceOnHire Then
                        m_tblResource.ResourceStatus = Models.enumResourceStatus.Available
                    End If
                    SetResourceStatusChanged()
                End If
                ' Only the summary is removed. The entity stays in the cache so that it can be
                ' saved as deleted.
                listResourceHire.Remove(oHire)
                DataObject.Models.ObjectWithChangeTrackerExtensions.MarkAllAsDeleted(otblResourceHireLoan)
                RefreshGridFilter()
                SetModified()
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Merges this control's toolbar into the host ribbon tab with the "HireDetails_" prefix and
    ''' keeps the host's toolbar manager, which all later ribbon calls use.
    ''' </summary>
    Public Sub BuildRibbon(ByVal RibbonTab As RibbonTab, ByVal RecordCardTypeChar As String)

        Dim RibbonName As String = ""

        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager

        CoreV4.CoreFunctions.MergeRibbon("HireDetails_", RibbonTab, Me.tbResourceHireLoan, 0)

    End Sub
    ''' <summary>
    ''' Shows only the new-hire groups that fit the card type. For example, an "S" card shows
    ''' NewSchoolHire and NewSchoolLoan, while an "R" card shows the generic NewLoan and NewHire
    ''' groups and hides View.
    ''' </summary>
    Private Sub SetRibbon()

        m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_NewPupilHire").Visible = (RecordCardType = "P")
        m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_NewPupilLoan").Visible = (RecordCardType = "P")
        m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_NewSchoolHire").Visible = (RecordCardType = "S")
        m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_NewSchoolLoan").Visible = (RecordCardType = "S")
        m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_NewCentreLoan").Visible = (RecordCardType = "C")
        m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_NewGroupLoan").Visible = (RecordCardType = "G")
        m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_NewTeacherLoan").Visible = (RecordCardType = "T")
        m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_NewDebtorHire").Visible = (RecordCardType = "D")
        m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_NewLoan").Visible = (RecordCardType = "R")
        m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_NewHire").Visible = (RecordCardType = "R")
        m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_View").Visible = (RecordCardType <> "R")

    End Sub

    ''' <summary>
    ''' The Selected group appears only when the active row is a top-level hire, not a requirement
    ''' or assignment row in a child band.
    ''' </summary>
    Private Sub RefreshRibbon()
        If Not dgResourceHireLoan.ActiveRow Is Nothing AndAlso dgResourceHireLoan.ActiveRow.Band.Key = "dtoResourceHireLoan" Then
            m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_Selected").Visible = True
        Else
            m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_Selected").Visible = False
        End If

        ' Contact cards can always start new hires. A resource card can only start one while its
        ' resource is Available, so a resource already out on hire cannot be hired again.
        Dim ResourceAvailable As Boolean = (RecordCardType <> "R" OrElse m_tblResource.ResourceStatus = Models.enumResourceStatus.Available)

        m_ContainerToolBarManager.Tools("HireDetails_PupilHire").SharedProps.Visible = ResourceAvailable
        m_ContainerToolBarManager.Tools("HireDetails_SchoolHire").SharedProps.Visible = ResourceAvailable
        m_ContainerToolBarManager.Tools("HireDetails_SchoolHireForPupil").SharedProps.Visible = ResourceAvailable
        m_ContainerToolBarManager.Tools("HireDetails_PupilLoan").SharedProps.Visible = ResourceAvailable
        m_ContainerToolBarManager.Tools("HireDetails_SchoolLoan").SharedProps.Visible = ResourceAvailable
        m_ContainerToolBarManager.Tools("HireDetails_SchoolLoanForPupil").SharedProps.Visible = ResourceAvailable
        m_ContainerToolBarManager.Tools("HireDetails_CentreLoan").SharedProps.Visible = ResourceAvailable
        m_ContainerToolBarManager.Tools("HireDetails_GroupLoan").SharedProps.Visible = ResourceAvailable
        m_ContainerToolBarManager.Tools("HireDetails_TeacherLoan").SharedProps.Visible = ResourceAvailable

    End Sub

    ''' <summary>
    ''' Returns True when the tool belongs to this control, so the host can route other keys
    ''' elsewhere. The letter passed as hire type is "P" for pupil, "S" for school, "X" for
    ''' school-for-pupil, "C" for centre, "G" for group and "T" for teacher, and the Boolean chooses
    ''' hire (True) or loan (False).
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As ToolClickEventArgs) As Boolean


        Select Case e.Tool.Key
            Case "HireDetails_PupilHire"
                ShowNewHireLoanForm("P", True)
                Return True
            Case "HireDetails_SchoolHire"
                ShowNewHireLoanForm("S", True)
                Return True
            Case "HireDetails_SchoolHireForPupil"
                ShowNewHireLoanForm("X", True)
                Return True
            Case "HireDetails_PupilLoan"
                ShowNewHireLoanForm("P", False)
                Return True
            Case "HireDetails_SchoolLoan"
                ShowNewHireLoanForm("S", False)
                Return True
            Case "HireDetails_SchoolLoanForPupil"
                ShowNewHireLoanForm("X", False)
                Return True
            Case "HireDetails_CentreLoan"
                ShowNewHireLoanForm("C", False)
                Return True
            Case "HireDetails_GroupLoan"
                ShowNewHireLoanForm("G", False)
                Return True
            Case "HireDetails_TeacherLoan"
                ShowNewHireLoanForm("T", False)
                Return True
            Case "HireDetails_Remove"
                RemoveHireLoan()
                Return True
            Case "HireDetails_History"
                ToggleHistory()
                Return True
            Case "HireDetails_Edit"
                ' ActiveRow may be Nothing. EditResourceHireLoan checks for that.
                EditResourceHireLoan(dgResourceHireLoan.ActiveRow)
                Return True
            Case Else
                Return False
        End Select


    End Function

    ''' <summary>
    ''' When a hire row is about to expand, loads its requirement summaries on first use and
    ''' collapses every other row, so only one hire is open at a time.
    ''' </summary>
    Private Sub dgResourceHireLoan_BeforeRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs)
        If e.Row.Band.Key = "dtoResourceHireLoan" Then
            If Not e.Row.IsExpanded Then
                ' Refreshing and ExpandAll below raise BeforeRowExpanded again. Detaching the
                ' handler stops it from re-entering itself, and the Finally block reattaches it
                ' even when an exception is rethrown.
                dgResourceHireLoan_RemoveHandlers()
                Try

                    Dim oHire As dtoResourceHireLoan = CType(e.Row.ListObject, dtoResourceHireLoan)
                    ' Activity rates only apply to hires, so the column is hidden for a loan.
                    Me.dgResourceHireLoan.DisplayLayout.Bands("ResourceHireLoanRequirements").Columns("ActivityRateID").Hidden = (oHire.IsHire = False)

                    ' A hire that already has requirements, such as a summary rebuilt by
                    ' CopytblResourceHireLoanToDtoResourceHireLoan, is not fetched again.
                    If Not LoadedHires.Contains(oHire.HireID) Then

                        'Get the resource hire loan requirement summary
                        If oHire.ResourceHireLoanRequirements Is Nothing OrElse oHire.ResourceHireLoanRequirements.Count = 0 Then
                            Dim olist As New List(Of dtoResourceHireLoanRequirement)
                            Using oActor As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
                                olist = oActor.GetResourceHireLoanRequirementSummary(oHire.HireID)
                            End Using
                            oHire.ResourceHireLoanRequirements = olist
                            ' The whole grid is reloaded so the new child collection shows up as
                            ' child rows.
                            dgResourceHireLoan.Rows.Refresh(RefreshRow.ReloadData, True)
                            LoadedHires.Add(oHire.HireID)
                        End If
                    End If
                    ' Collapses every row except the one being expanded.
                    For Each row As UltraGridRow In dgResourceHireLoan.Rows
                        If row Is e.Row Then
                        Else
                            row.CollapseAll()
                        End If
                    Next
                    e.Row.ExpandAll()

                Catch ex As Exception
                    Throw
                Finally

                    dgResourceHireLoan_AddHandlers()
                End Try

            End If
        End If
    End Sub
    Private Sub dgResourceHireLoan_AddHandlers()
        AddHandler Me.dgResourceHireLoan.BeforeRowExpanded, AddressOf dgResourceHireLoan_BeforeRowExpanded

    End Sub

    Private Sub dgResourceHireLoan_RemoveHandlers()
        RemoveHandler Me.dgResourceHireLoan.BeforeRowExpanded, AddressOf dgResourceHireLoan_BeforeRowExpanded

    End Sub

    ''' <summary>
    ''' The Selected group depends on the active row, so the ribbon is refreshed whenever the row
    ''' changes.
    ''' </summary>
    Private Sub dgResourceHireLoan_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResourceHireLoan.AfterRowActivate
        RefreshRibbon()
    End Sub

    ''' <summary>
    ''' Edits a hire in a modal form working on a clone, so cancelling leaves the cached entity
    ''' untouched. If the form reports changes, the clone replaces the original in the cache and the
    ''' summary, the unavailable-resource list and the resource status are brought in line with it.
    ''' </summary>
    Private Sub EditResourceHireLoan(ByVal row As UltraGridRow)

        If Not row Is Nothing AndAlso row.Band.Key = "dtoResourceHireLoan" Then
            ' Expanding first runs the lazy load in BeforeRowExpanded, so the row's child bands
            ' are populated.
            If row.IsExpanded = False Then
                row.ExpandAll()
            End If


            Dim oHire As dtoResourceHireLoan = DirectCast(row.ListObject, dtoResourceHireLoan)

            If Not oHire Is Nothing Then
                Dim otblResourceHireLoan = CheckResourceHireLoanLoaded(oHire.HireID)
                'Make a copy for editing
                Dim otblResourceHireLoanCopy = DirectCast(otblResourceHireLoan.Clone, DataObject.Models.tblResourceHireLoan)

                ' A hire with no requirement rows cannot be edited, so the user gets a message
                ' instead of the form.
                If otblResourceHireLoanCopy.tblResourceHireLoanRequirements.Count = 0 Then
                    CoreV4.CoreFunctions.ShowMessage("The resource hire is missing a resource hire loan requirement and therefore cannot be edited", "Unable to Edit Hire")
                Else
                    Using oForm As New frmResourceHireLoan()
                        oForm.Display(otblResourceHireLoanCopy, ResourcesMadeNonAvailableInMemoryList, RecordCardType)
                        oForm.ShowDialog()

                        If oForm.HasChanges Then
                            SetModified()

                            ' The clone takes the original's place, so each HireID stays in the
                            ' cache only once, which CheckResourceHireLoanLoaded's SingleOrDefault
                            ' relies on.
                            tblResourceHireLoanList.Remove(otblResourceHireLoan)
                            tblResourceHireLoanList.Add(otblResourceHireLoanCopy)

                            For Each otblPupil In oForm.m_tblPupilTuitionListToBeUpdated
                                tblPupilTuitionList.Add(otblPupil)
                            Next
                            Dim otblAssignment As DataObject.Models.tblResourceHireLoanAssignment = Nothing
                            If RecordCardType = "R" Then


                                ' The latest assignment of this resource by DateProvided. If none
                                ' is left, the resource was taken off this hire, so the hire no
                                ' longer belongs on this resource's card.
                                otblAssignment = otblResourceHireLoanCopy.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments).Where(Function(O) O.ResourceID = m_tblResource.ResourceID).OrderByDescending(Function(O) O.DateProvided).FirstOrDefault

                            End If
                            If otblAssignment Is Nothing AndAlso RecordCardType = "R" Then
                                listResourceHire.Remove(oHire)
                            Else
                                CopytblResourceHireLoanToDtoResourceHireLoan(otblResourceHireLoanCopy, oHire)
                                row.Refresh(RefreshRow.ReloadData, True)
                                row.ExpandAll()
                            End If

                            ' Every resource still out on this hire (no DateReturned) is recorded
                            ' as unavailable in memory. On a resource card, the card's own
                            ' resource gets the status that matches the hire type.
                            For Each otblAssignment2 In otblResourceHireLoanCopy.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments.Where(Function(X) X.DateReturned.HasValue = False)).ToList
                                If Not ResourcesMadeNonAvailableInMemoryList.Contains(otblAssignment2.ResourceID) Then
                                    ResourcesMadeNonAvailableInMemoryList.Add(otblAssignment2.ResourceID)
                                End If
                                If RecordCardType = "R" Then
                                    If m_tblResource.ResourceID = otblAssignment2.ResourceID Then
                                        Select Case otblResourceHireLoanCopy.HireType
                                            Case "P"
                                                m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToPupil
                                            Case "S"
                                                m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToSchool
                                            Case "X"
                                                m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToSchoolForPupil
                                            Case "C"
                                                m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToCentre
                                            Case "G"
                                                m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToGroup
                                            Case "T"
                                                m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToTeacher
                                            Case "O"
                                                m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToOrganisation
                                        End Select
                                    End If
                                End If
                            Next
                            If RecordCardType = "R" Then
                                ' Compares the original and the edited copy for an unreturned
                                ' assignment of this resource. If it was out and is now returned
                                ' or removed, the resource becomes Available. If it was not out
                                ' and now is, for example after being added to a type "S" hire, it
                                ' becomes HiredLoanedToSchool. If neither holds, the status is
                                ' left unchanged.
                                If otblResourceHireLoan.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments).Any(Function(O) O.ResourceID = m_tblResource.ResourceID And O.DateReturned.HasValue = False) And Not otblResourceHireLoanCopy.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments).Any(Function(O) O.ResourceID = m_tblResource.ResourceID And O.DateReturned.HasValue = False) Then
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.Available

                                ElseIf otblResourceHireLoan.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments).Any(Function(O) O.ResourceID = m_tblResource.ResourceID And O.DateReturned.HasValue = False) = False And otblResourceHireLoanCopy.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments).Any(Function(O) O.ResourceID = m_tblResource.ResourceID And O.DateReturned.HasValue = False) Then
                                    Select Case otblResourceHireLoanCopy.HireType

                                        Case "P"
                                            m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToPupil
                                        Case "S"
                                            m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToSchool
                                        Case "X"
                                            m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToSchoolForPupil
                                        Case "C"
                                            m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToCentre
                                        Case "G"
                                            m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToGroup
                                        Case "T"
                                            m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToTeacher
                                        Case "O"
                                            m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToOrganisation
                                    End Select
                                End If
                            End If
                            ' Raised after every saved edit, even when the status did not move.
                            SetResourceStatusChanged()
                        End If

                    End Using
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' For a hire row, returns the hire's PupilID, or its ContactID when there is no pupil. Returns
    ''' Nothing for a missing row or a child-band row.
    ''' </summary>
    Private Function GetPupilID(ByVal row As UltraGridRow) As Guid?
        If Not row Is Nothing AndAlso row.Band.Key = "dtoResourceHireLoan" Then
            If row.IsExpanded = False Then
                row.ExpandAll()
            End If


            Dim oHire As dtoResourceHireLoan = DirectCast(row.ListObject, dtoResourceHireLoan)

            If Not oHire Is Nothing Then
                Dim otblResourceHireLoan As DataObject.Models.tblResourceHireLoan = CheckResourceHireLoanLoaded(oHire.HireID)
                If otblResourceHireLoan.PupilID.HasValue Then
                    Return otblResourceHireLoan.PupilID
                Else
                    Return otblResourceHireLoan.ContactID
                End If


            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The ribbon is refreshed first because ResourceAvailable depends on the new status.
    ''' </summary>
    Private Sub SetResourceStatusChanged()
        RefreshRibbon()
        RaiseEvent ResourceStatusChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Double-clicking the pupil name opens that pupil's record using GetPupilID. Any other cell
    ''' opens the hire editor, which itself ignores child-band rows.
    ''' </summary>
    Private Sub dgResourceHireLoan_DoubleClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickCellEventArgs) Handles dgResourceHireLoan.DoubleClickCell

        Select Case e.Cell.Column.Key.ToLower
            Case "pupilname"
                Dim PupilID = GetPupilID(e.Cell.Row)
                If PupilID.HasValue Then
                    Dim ofrmPupil As New frmPupil()
                    ofrmPupil.Display(PupilID.Value)
                End If
            Case Else
                EditResourceHireLoan(e.Cell.Row)
        End Select

    End Sub
    Private Sub dgResourceHireLoan_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgResourceHireLoan.DoubleClickRow

    End Sub

    ''' <summary>
    ''' Copies the header fields from the entity into the summary, then rebuilds its requirement and
    ''' assignment children from scratch, so the grid's child bands match the edited entity. The
    ''' entity's ActivityRate maps to ActivityRateID, and DateProvided, DateReturnDue and
    ''' DateReturned map to Provided, ReturnDue and Returned.
    ''' </summary>
    Private Sub CopytblResourceHireLoanToDtoResourceHireLoan(ByVal tblResourceHireLoan As DataObject.Models.tblResourceHireLoan, ByVal dtoResourceHireLoan As dtoResourceHireLoan)

        dtoResourceHireLoan.DatePrintHireAgreement = tblResourceHireLoan.DatePrintHireAgreement
        dtoResourceHireLoan.DateSignedHireAgreement = tblResourceHireLoan.DateSignedHireAgreement
        dtoResourceHireLoan.HireNotes = tblResourceHireLoan.HireNotes
        dtoResourceHireLoan.HirerName = tblResourceHireLoan.HirerName
        dtoResourceHireLoan.HireType = tblResourceHireLoan.HireType
        dtoResourceHireLoan.PupilName = tblResourceHireLoan.PupilName
        dtoResourceHireLoan.TeacherName = tblResourceHireLoan.TeacherName
        dtoResourceHireLoan.DateHireAgreementEnds = tblResourceHireLoan.DateHireAgreementEnds

        dtoResourceHireLoan.HireID = tblResourceHireLoan.HireID
        dtoResourceHireLoan.IsHire = tblResourceHireLoan.IsHire

        'Create the child entries
        dtoResourceHireLoan.ResourceHireLoanRequirements.Clear()

        For Each otblResourceHireLoanRequirement In tblResourceHireLoan.tblResourceHireLoanRequirements

            Dim odtoResourceHireLoanRequirement As New dtoResourceHireLoanRequirement
            odtoResourceHireLoanRequirement.ActivityRateID = otblResourceHireLoanRequirement.ActivityRate
            odtoResourceHireLoanRequirement.HireID = otblResourceHireLoanRequirement.HireID
            odtoResourceHireLoanRequirement.Quantity = otblResourceHireLoanRequirement.Quantity
            odtoResourceHireLoanRequirement.ResourceType = otblResourceHireLoanRequirement.ResourceType
            dtoResourceHireLoan.ResourceHireLoanRequirements.Add(odtoResourceHireLoanRequirement)
            For Each otblResourceHireLoanAssignment In otblResourceHireLoanRequirement.tblResourceHireLoanAssignments

                Dim odtoResourceHireLoanAssignment As New dtoResourceHireLoanAssignment
                odtoResourceHireLoanAssignment.Provided = otblResourceHireLoanAssignment.DateProvided
                odtoResourceHireLoanAssignment.RefID = otblResourceHireLoanAssignment.RefID
                odtoResourceHireLoanAssignment.ResourceID = otblResourceHireLoanAssignment.ResourceID
                odtoResourceHireLoanAssignment.ResourceTypeDsc = otblResourceHireLoanAssignment.ResourceTypeDsc
                odtoResourceHireLoanAssignment.ReturnDue = otblResourceHireLoanAssignment.DateReturnDue
                odtoResourceHireLoanAssignment.Returned = otblResourceHireLoanAssignment.DateReturned
                odtoResourceHireLoanAssignment.SerialNo = otblResourceHireLoanAssignment.SerialNo
                odtoResourceHireLoanRequirement.ResourceHireLoanAssignments.Add(odtoResourceHireLoanAssignment)

            Next
        Next

    End Sub

    ''' <summary>
    ''' Opens the new-hire form with a Display overload suited to the card. A resource card passes
    ''' the resource, while contact cards pass the contact ID. On a pupil card, type "X" passes
    ''' Guid.Empty plus the contact ID as the last argument. The results are handled when the form
    ''' closes.
    ''' </summary>
    Private Sub ShowNewHireLoanForm(ByVal HireType As String, ByVal IsHire As Boolean)

        Dim ofrmResourceHireLoan As New frmResourceHireLoan

        If RecordCardType = "R" Then
            ofrmResourceHireLoan.Display(HireType, IsHire, m_tblResource, ResourcesMadeNonAvailableInMemoryList)
        ElseIf RecordCardType = "P" Then
            If HireType = "X" Then
                ofrmResourceHireLoan.Display(HireType, IsHire, Guid.Empty, ResourcesMadeNonAvailableInMemoryList, RecordCardType, m_tblContact.ContactID)
            ElseIf HireType = "P" Then
                ofrmResourceHireLoan.Display(HireType, IsHire, m_tblContact.ContactID, ResourcesMadeNonAvailableInMemoryList, RecordCardType)
            End If
        Else
            ofrmResourceHireLoan.Display(HireType, IsHire, m_tblContact.ContactID, ResourcesMadeNonAvailableInMemoryList, RecordCardType)
        End If
        ' Stored for frmResourceHireLoanClosed, because the status chosen there is decided by the
        ' type of the last form opened.
        m_HireType = HireType

        AddHandler ofrmResourceHireLoan.FormClosed, AddressOf frmResourceHireLoanClosed
    End Sub

    ''' <summary>
    ''' Takes in the hire created by a closed new-hire form. It adds a summary row, marks unreturned
    ''' resources as unavailable in memory, sets the resource status on a resource card, and queues
    ''' the entity and pupil tuitions for UpdateOK. Nothing happens if the form reports no changes.
    ''' </summary>
    Private Sub frmResourceHireLoanClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)

        Dim ofrmResourceHireLoan As frmResourceHireLoan = DirectCast(sender, frmResourceHireLoan)


        If ofrmResourceHireLoan.HasChanges Then
            Dim otblResourceHireLoan As DataObject.Models.tblResourceHireLoan = ofrmResourceHireLoan.tblResourceHireLoan

            Dim otblAssignment As DataObject.Models.tblResourceHireLoanAssignment = Nothing
            If RecordCardType = "R" Then

                ' On a resource card the new hire only gets a row if this resource is among its
                ' assignments. Contact cards add the row unconditionally.
                otblAssignment = otblResourceHireLoan.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments).Where(Function(O) O.ResourceID = m_tblResource.ResourceID).OrderByDescending(Function(O) O.DateProvided).FirstOrDefault
            End If

            If Not otblAssignment Is Nothing OrElse RecordCardType <> "R" Then

                Dim odtoResourceHireLoan As New dtoResourceHireLoan
                CopytblResourceHireLoanToDtoResourceHireLoan(otblResourceHireLoan, odtoResourceHireLoan)
                listResourceHire.Add(odtoResourceHireLoan)
                RefreshGridFilter()

            End If


            ' Each unreturned assignment's resource is added once to the in-memory list. On a
            ' resource card, both branches set the card's own resource to the status for
            ' m_HireType whether or not it was already listed.
            For Each otblAssignment2 In ofrmResourceHireLoan.tblResourceHireLoan.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments).Where(Function(O) O.DateReturned.HasValue = False)
                If Not ResourcesMadeNonAvailableInMemoryList.Contains(otblAssignment2.ResourceID) Then
                    ResourcesMadeNonAvailableInMemoryList.Add(otblAssignment2.ResourceID)
                    If RecordCardType = "R" Then
                        If m_tblResource.ResourceID = otblAssignment2.ResourceID Then
                            Select Case m_HireType
                                Case "P"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToPupil
                                Case "S"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToSchool
                                Case "X"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToSchoolForPupil
                                Case "C"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToCentre
                                Case "G"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToGroup
                                Case "T"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToTeacher
                                Case "O"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToOrganisation
                            End Select
                        End If
                    End If
                Else
                    If RecordCardType = "R" Then
                        If m_tblResource.ResourceID = otblAssignment2.ResourceID Then
                            Select Case m_HireType
                                Case "P"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToPupil
                                Case "S"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToSchool
                                Case "X"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToSchoolForPupil
                                Case "C"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToCentre
                                Case "G"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToGroup
                                Case "T"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToTeacher
                                Case "O"
                                    m_tblResource.ResourceStatus = Models.enumResourceStatus.HiredLoanedToOrganisation
                            End Select
                        End If
                    End If
                End If
            Next
            SetResourceStatusChanged()

            ' The new entity joins the cache so that UpdateOK inserts it.
            tblResourceHireLoanList.Add(ofrmResourceHireLoan.tblResourceHireLoan)
            For Each otblPupil In ofrmResourceHireLoan.m_tblPupilTuitionListToBeUpdated
                tblPupilTuitionList.Add(otblPupil)
            Next
            SetModified()
        End If

    End Sub

    ''' <summary>
    ''' In current-only mode, binds only hires with no end date or an end date after Now. For
    ''' example, a hire that ended yesterday is hidden while one ending tomorrow is shown. The
    ''' filtered list is a snapshot, so later changes to listResourceHire appear only after another
    ''' call here.
    ''' </summary>
    Private Sub RefreshGridFilter()

        If CurrentHiresOnly Then
            bsResourceHireLoan.DataSource = listResourceHire.Where(Function(O) Not O.DateHireAgreementEnds.HasValue OrElse O.DateHireAgreementEnds.Value > Now).ToList
            ' The History button's caption names the view that pressing it will switch to.
            m_ContainerToolBarManager.Tools("HireDetails_History").SharedProps.Caption = "Show Inactive"

        Else
            m_ContainerToolBarManager.Tools("HireDetails_History").SharedProps.Caption = "Show Active"
            bsResourceHireLoan.DataSource = listResourceHire
        End If
        dgResourceHireLoan.DataBind()

        RefreshRibbon()

    End Sub

    ''' <summary>
    ''' Switches a contact card between current and all hires, reloading the summaries before the
    ''' grid is re-filtered.
    ''' </summary>
    Private Sub ToggleHistory()

        If RecordCardType = "R" Then
            'Do nothing - should be unavailable option
        Else
            CurrentHiresOnly = Not CurrentHiresOnly
            GetResourceHireLoanByContact()
            RefreshGridFilter()
        End If

    End Sub

    ''' <summary>
    ''' Listeners are notified on every modification, not only when HasChanges first becomes True.
    ''' </summary>
    Private Sub SetModified()
        HasChanges = True
        RaiseEvent HireLoanChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Returns the cached entity for a hire, or fetches it and adds it to the cache. Any entity
    ''' fetched here will be sent by UpdateOK even if it is only read. SingleOrDefault throws if two
    ''' cached entries share the HireID.
    ''' </summary>
    Private Function CheckResourceHireLoanLoaded(ByVal HireID As Guid) As DataObject.Models.tblResourceHireLoan

        Dim otblResourceHireLoan = tblResourceHireLoanList.SingleOrDefault(Function(O) O.HireID = HireID)

        If otblResourceHireLoan Is Nothing Then
            Using oActor As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
                otblResourceHireLoan = oActor.GetResourceHireLoan(HireID)
            End Using
            tblResourceHireLoanList.Add(otblResourceHireLoan)
        End If

        Return otblResourceHireLoan

    End Function

End Class
