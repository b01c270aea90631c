' Shows the hires and loans for either one resource or one contact in a grid, lets the user add,
' edit and delete them in memory, and saves them all in one batch. BuildRibbon must run before
' either Display overload, because initialisation, filtering and ribbon refreshes all go through
' the toolbar manager that BuildRibbon stores. Display fetches summary DTOs into listResourceHire
' and binds them through RefreshGridFilter. Grid double-clicks and ribbon clicks open
' frmResourceHireLoan, and the full entities it returns are cached in tblResourceHireLoanList and
' copied back into the DTOs. On a resource card those edits also set a new ResourceStatus code,
' and UpdateOK later writes the cached entities through ResourceHireLoan.
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class TortenixSingleResourceHireLoan
    ''' <summary>
    ''' Full hire/loan entities fetched, edited, created or marked deleted in this session, keyed in
    ''' practice by HireID. UpdateOK passes this whole list to the save call, so anything not in it
    ''' is never written.
    ''' </summary>
    Private tblResourceHireLoanList As List(Of tblResourceHireLoan)
    ''' <summary>
    ''' Resource IDs that gained an unreturned assignment during this session but are not saved yet.
    ''' The same list instance is handed to every frmResourceHireLoan opened from here.
    ''' </summary>
    Private ResourcesMadeNonAvailableInMemoryList As List(Of Guid)
    ''' <summary>
    ''' Summary rows behind the grid. RefreshGridFilter binds either this list itself or a filtered
    ''' copy of it, so changes here only show after that method runs.
    ''' </summary>
    Private listResourceHire As List(Of dtoResourceHireLoan)
    Private m_ContainerToolBarManager As UltraToolbarsManager
    Private m_tblResource As tblResource = Nothing
    Private m_tblContact As tblContact = Nothing
    Private m_HasChanges As Boolean = False
    ''' <summary>
    ''' Reset to False in InitialiseControl and checked by GetResourceHireLoanByContact before it
    ''' fetches.
    ''' </summary>
    Private m_CurrentHiresLoaded As Boolean
    Private m_FinishedHiresLoaded As Boolean
    ''' <summary>
    ''' Carries the current user ID and the function key into UpdateResourceHireLoans. It is rebuilt
    ''' on every Display, so it must come after m_FunctionKey has been set.
    ''' </summary>
    Private UpdateContext As UpdateContext
    ''' <summary>
    ''' Hire IDs whose requirement rows have already been fetched into their DTO. This keeps a
    ''' second expand of the same hire from querying again.
    ''' </summary>
    Private LoadedHires As List(Of Guid)
    ''' <summary>
    ''' Hire type code of the last new-hire form opened. frmResourceHireLoanClosed reads it when it
    ''' picks the resource status.
    ''' </summary>
    Private m_HireType As String

    Public Event HireLoanChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ResourceStatusChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raises HireLoanChanged only when the value actually flips, so setting True twice notifies
    ''' once.
    ''' </summary>
    Public Property HasChanges() As Boolean
        Get
            Return m_HasChanges
        End Get
        Set(ByVal value As Boolean)
            If m_HasChanges <> value Then
                m_HasChanges = value
                RaiseEvent HireLoanChanged(Me, New EventArgs)
            End If
        End Set
    End Property

    Private m_CurrentHiresOnly As Boolean
    ''' <summary>
    ''' On a resource card ("R") this always reads False, so the grid shows every hire and loan for
    ''' the resource. The stored flag only matters on contact cards.
    ''' </summary>
    Public Property CurrentHiresOnly() As Boolean
        Get
            If RecordCardType = "R" Then
                Return False
            Else
                Return m_CurrentHiresOnly
            End If

        End Get
        Set(ByVal value As Boolean)
            m_CurrentHiresOnly = value
        End Set
    End Property

    ''' <summary>
    ''' "R" puts the control in resource mode. Any other letter (P, S, C, G, T and D are used in
    ''' SetRibbon) means a contact card and selects which new-hire ribbon groups appear.
    ''' </summary>
    Private RecordCardType As String
    Private m_FunctionKey As String

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Dock = DockStyle.Fill
        ' Add any initialization after the InitializeComponent() call.
        dgResourceHireLoan_AddHandlers()
    End Sub

    ''' <summary>
    ''' Called from both Display overloads after they set RecordCardType and the record. It resets
    ''' every per-record cache, so any unsaved in-memory edits from a previous Display are dropped.
    ''' </summary>
    Private Sub InitialiseControl()
        ' "H" and True are passed straight to the lookup that fills the activity-rate combo.
        ComboLookup.LookupActivityRate(cbxActivityRate, "H", True)
        ComboLookup.LookupResourceType(cbxResourceType, True)
        LoadedHires = New List(Of Guid)
        UpdateContext = New UpdateContext(CoreV4.Common.CurrenttblUser.UserID, m_FunctionKey)
        ' Writes the backing field directly, because on a resource card the property getter would
        ' hide the value.
        Me.m_CurrentHiresOnly = True
        m_CurrentHiresLoaded = False
        m_FinishedHiresLoaded = False
        If RecordCardType = "R" Then
            '***********************************************************
            'Resource
            '***********************************************************
            dgResourceHireLoan.DisplayLayout.ViewStyle = ViewStyle.MultiBand
            ' The multi-band view lets a resource's hire rows expand into requirement and
            ' assignment bands.
            GetResourceHireLoanByResource()
        Else
            '***********************************************************
            'Everything apart from Resource
            '***********************************************************
            dgResourceHireLoan.DisplayLayout.ViewStyle = ViewStyle.SingleBand
            GetResourceHireLoanByContact()
        End If
        ' These calls need m_ContainerToolBarManager, which only BuildRibbon assigns.
        SetRibbon()
        ' The entity cache and the in-memory unavailable list are created after the fetch, so both
        ' start empty for each record.
        tblResourceHireLoanList = New List(Of tblResourceHireLoan)
        ResourcesMadeNonAvailableInMemoryList = New List(Of Guid)
        RefreshGridFilter()
        RefreshRibbon()
    End Sub

    Public Sub Display(ByVal FunctionKey As String, ByVal tblResource As tblResource)
        m_FunctionKey = FunctionKey
        RecordCardType = "R"
        Me.m_tblResource = tblResource
        InitialiseControl()
    End Sub

    Public Sub Display(ByVal FunctionKey As String, ByVal tblContact As tblContact, ByVal RecordCardTypeChar As String)
        m_FunctionKey = FunctionKey
        m_tblContact = tblContact
        RecordCardType = RecordCardTypeChar
        InitialiseControl()
    End Sub

    ''' <summary>
    ''' Returns True at once when nothing has changed. Otherwise it sends every cached entity,
    ''' including newly created ones and ones marked deleted, in one call, and returns True on
    ''' success. On an exception it shows the message and returns False so the caller can keep the
    ''' record open. HasChanges is left as it was in both cases.
    ''' </summary>
    Public Function UpdateOK() As Boolean
        If m_HasChanges = True Then
            Try
                Using dbResourceHireLoan As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
                    dbResourceHireLoan.UpdateResourceHireLoans(UpdateContext, tblResourceHireLoanList)
                End Using
                Return True

            Catch ex As Exception
                CoreV4.CoreFunctions.ShowErrorMessage(String.Format("There was a problem saving resource information: {0}", ex.Message), "Resource Hire Loan")
                Return False
            End Try
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Needs m_tblResource to be set, which the resource Display overload does. The result replaces
    ''' listResourceHire completely.
    ''' </summary>
    Private Sub GetResourceHireLoanByResource()
        Using dbResourceHireLoan As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
            listResourceHire = dbResourceHireLoan.GetResourceHireLoanSummaryByResource(m_tblResource.ResourceID)
        End Using
    End Sub

    ''' <summary>
    ''' Fetches summaries for the contact, passing (True, False) in current-only mode and (False,
    ''' True) otherwise. When neither branch runs, listResourceHire keeps its previous contents.
    ''' </summary>
    Private Sub GetResourceHireLoanByContact()
        If Me.CurrentHiresOnly = True AndAlso m_CurrentHiresLoaded = False Then
            Using dbResourceHireLoan As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
                listResourceHire = dbResourceHireLoan.GetResourceHireLoanSummaryByContact(m_tblContact.ContactID, True, False)
            End Using
        ElseIf Me.CurrentHiresOnly = False AndAlso m_CurrentHiresLoaded = False Then
            Using dbResourceHireLoan As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
                listResourceHire = dbResourceHireLoan.GetResourceHireLoanSummaryByContact(m_tblContact.ContactID, False, True)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Deletes the active hire or loan after an OK/Cancel prompt. The full entity is loaded into
    ''' the cache and marked deleted rather than removed, so UpdateOK still sends the deletion. The
    ''' summary row is dropped from the grid at once. Returns True whether or not anything was
    ''' deleted.
    ''' </summary>
    Private Function RemoveHireLoan() As Boolean
        If dgResourceHireLoan.ActiveRow Is Nothing = False Then
            Dim dialogMessage As String = ""
            ' The prompt wording comes from the DTO's IsHire flag.
            Dim dto As dtoResourceHireLoan = CType(dgResourceHireLoan.ActiveRow.ListObject, dtoResourceHireLoan)
            If dto.IsHire = True Then
                dialogMessage = "Are you sure you want to delete the hire?"
            Else
                dialogMessage = "Are you sure you want to delete the loan?"
            End If
            Dim result As MsgBoxResult = MsgBox(dialogMessage, MsgBoxStyle.OkCancel)
            If result = MsgBoxResult.Ok Then
                ' Going through the cache means an entity already being edited in memory is the
                ' one that gets marked deleted.
                Dim tblResourceHireLoan As tblResourceHireLoan = CheckResourceHireLoanLoaded(dto.HireID)
                If RecordCardType = "R" Then
                    ' The resource counts as out only when one of this hire's assignments for it
                    ' has no DateReturned. Deleting such a hire sets the status back to 0, the
                    ' same value RefreshRibbon requires before it shows the new hire/loan tools.
                    Dim resourceOutOnHire As Boolean = tblResourceHireLoan.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments).Any(Function(O) O.ResourceID = m_tblResource.ResourceID AndAlso Nullable.Equals(O.DateReturned, Nothing) = True)
                    If resourceOutOnHire Then
                        m_tblResource.ResourceStatus = 0
                    End If
                    ' Runs on every deletion on a resource card, even if the status did not
                    ' change, so the host is always told to refresh.
                    SetResourceStatusChanged()
                End If
                listResourceHire.Remove(dto)
                tblResourceHireLoan.MarkAllAsDeleted()
                RefreshGridFilter()
                SetModified()
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Stores the host ribbon's toolbar manager and merges this control's toolbar into the host tab
    ''' under the "HireDetails_" prefix. Every later ribbon lookup here relies on those prefixed
    ''' keys.
    ''' </summary>
    Public Sub BuildRibbon(ByVal RibbonTab As RibbonTab, ByVal RecordCardTypeChar As String)
        Dim s As String = ""
        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        CoreV4.CoreFunctions.MergeRibbon("HireDetails_", RibbonTab, tbResourceHireLoan, 0)

    End Sub

    ''' <summary>
    ''' Shows only the new-hire groups that match the card type. For example, a "S" card shows the
    ''' NewSchoolHire and NewSchoolLoan groups and hides the rest. HireDetails_View is shown on
    ''' every card except a resource card.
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
    ''' Runs on row activation and after every rebind or status change. It keeps the Selected group
    ''' and the new hire/loan tools in step with the grid and the resource status.
    ''' </summary>
    Private Sub RefreshRibbon()
        ' Only a top-band row counts as selected, so activating a requirement or assignment child
        ' row hides the Selected group.
        If dgResourceHireLoan.ActiveRow Is Nothing = False AndAlso dgResourceHireLoan.ActiveRow.Band.Key = "dtoResourceHireLoan" Then
            m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_Selected").Visible = True
        Else
            m_ContainerToolBarManager.Ribbon.Tabs("HireLoan").Groups("HireDetails_Selected").Visible = False
        End If
        ' On contact cards the tools always show. On a resource card they show only while
        ' ResourceStatus is 0. For example, after a pupil hire sets the status to 3 they are
        ' hidden until the resource is returned.
        Dim ResourceAvailable As Boolean = (RecordCardType <> "R" OrElse m_tblResource.ResourceStatus = 0)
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
    ''' Returns True when the key belongs to this control, so the host can pass unmatched keys on to
    ''' other handlers. Each new-hire tool maps to a hire type code and a hire/loan flag; "X" is the
    ''' code used for the SchoolHire/LoanForPupil tools.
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
                EditResourceHireLoan(dgResourceHireLoan.ActiveRow)
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Acts only when a top-band hire row is about to expand from collapsed. It loads that hire's
    ''' requirements the first time, shows the activity rate column only for hires, and collapses
    ''' every other row so one hire is open at a time.
    ''' </summary>
    Private Sub dgResourceHireLoan_BeforeRowExpanded(sender As Object, e As CancelableRowEventArgs)
        If e.Row.Band.Key = "dtoResourceHireLoan" AndAlso e.Row.IsExpanded = False Then
            ' ExpandAll, CollapseAll and the data reload below can raise BeforeRowExpanded again.
            ' Detaching first stops this handler from re-entering itself, and the Finally block
            ' reattaches it even when an error is rethrown.
            dgResourceHireLoan_RemoveHandlers()
            Try
                Dim dto As dtoResourceHireLoan = CType(e.Row.ListObject, dtoResourceHireLoan)
                Me.dgResourceHireLoan.DisplayLayout.Bands("ResourceHireLoanRequirements").Columns("ActivityRateID").Hidden = dto.IsHire = False
                If LoadedHires.Contains(dto.HireID) = False Then
                    ' Fetches only when the DTO has no requirement rows. A DTO already filled by
                    ' CopytblResourceHireLoanToDtoResourceHireLoan skips the database, and its ID
                    ' is not added to LoadedHires.
                    If dto.ResourceHireLoanRequirements Is Nothing = True OrElse dto.ResourceHireLoanRequirements.Count = 0 Then
                        Dim lstResourceHireLoanRequirement As New List(Of dtoResourceHireLoanRequirement)
                        Using dbHireLoan As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
                            lstResourceHireLoanRequirement = dbHireLoan.GetResourceHireLoanRequirementSummary(dto.HireID)
                        End Using
                        dto.ResourceHireLoanRequirements = lstResourceHireLoanRequirement
                        ' Reloading the grid rows makes the new child collection appear under the
                        ' row being expanded.
                        dgResourceHireLoan.Rows.Refresh(RefreshRow.ReloadData, True)
                        LoadedHires.Add(dto.HireID)
                    End If
                End If

                For Each row As UltraGridRow In dgResourceHireLoan.Rows
                    If row Is e.Row = False Then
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
    End Sub

    Private Sub dgResourceHireLoan_AddHandlers()
        AddHandler dgResourceHireLoan.BeforeRowExpanded, AddressOf dgResourceHireLoan_BeforeRowExpanded
    End Sub

    Private Sub dgResourceHireLoan_RemoveHandlers()
        RemoveHandler dgResourceHireLoan.BeforeRowExpanded, AddressOf dgResourceHireLoan_BeforeRowExpanded
    End Sub

    Private Sub dgResourceHireLoan_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResourceHireLoan.AfterRowActivate
        RefreshRibbon()
    End Sub

    ''' <summary>
    ''' Edits a clone of the cached entity in a modal form. The cache is only touched when the form
    ''' reports changes, so cancelling leaves the original entity and the grid untouched. After a
    ''' change, the copy replaces the original in the cache, the grid row is refreshed or removed,
    ''' and on a resource card ResourceStatus is recomputed.
    ''' </summary>
    Private Sub EditResourceHireLoan(ByVal row As UltraGridRow)
        If row Is Nothing = False Then
            If row.Band.Key = "dtoResourceHireLoan" Then
                ' Expanding first runs the expand handler, which loads the requirement rows into
                ' the DTO before it is edited.
                If row.IsExpanded = False Then row.ExpandAll()
                Dim dto As dtoResourceHireLoan = CType(row.ListObject, dtoResourceHireLoan)
                If dto Is Nothing = False Then
                    Dim tblResourceHireLoan As tblResourceHireLoan = CheckResourceHireLoanLoaded(dto.HireID)
                    Dim tblResourceHireLoanCopy As tblResourceHireLoan = CType(tblResourceHireLoan.Clone, tblResourceHireLoan)
                    Using form As New frmResourceHireLoan
                        form.Display(tblResourceHireLoanCopy, ResourcesMadeNonAvailableInMemoryList, RecordCardType)
                        form.ShowDialog()
                        If form.HasChanges = True Then
                            Me.SetModified()
                            ' The original is removed before the copy is added, so each HireID
                            ' appears once in the cache. Without that,
                            ' CheckResourceHireLoanLoaded's SingleOrDefault would throw on the
                            ' duplicate.
                            tblResourceHireLoanList.Remove(tblResourceHireLoan)
                            tblResourceHireLoanList.Add(tblResourceHireLoanCopy)
                            Dim lastProvisionAssignment As tblResourceHireLoanAssignment = Nothing

                            If RecordCardType = "R" Then
                                ' Takes the most recently provided assignment for this resource.
                                ' Only whether one exists is used below.
                                lastProvisionAssignment = (From assignment In tblResourceHireLoanCopy.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments)
                                     Where assignment.ResourceID = Me.m_tblResource.ResourceID
                                     Order By assignment.DateProvided Descending).FirstOrDefault
                            End If
                            ' On a resource card, a hire that no longer has any assignment for
                            ' this resource is dropped from the grid. In every other case the DTO
                            ' is rewritten from the copy and its row reloaded.
                            If lastProvisionAssignment Is Nothing = True AndAlso RecordCardType = "R" Then
                                listResourceHire.Remove(dto)
                                RefreshGridFilter()
                            Else
                                CopytblResourceHireLoanToDtoResourceHireLoan(tblResourceHireLoanCopy, dto)
                                row.Refresh(RefreshRow.ReloadData, True)
                                row.ExpandAll()
                            End If
                            ' Each still-unreturned assignment is recorded as unavailable, without
                            ' duplicates, so later forms in this session see those resources as
                            ' taken.
                            For Each assignment As tblResourceHireLoanAssignment In tblResourceHireLoanCopy.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments.Where(Function(X) Nullable.Equals(X.DateReturned, Nothing))).ToList
                                If ResourcesMadeNonAvailableInMemoryList.Contains(assignment.ResourceID) = False Then
                                    ResourcesMadeNonAvailableInMemoryList.Add(assignment.ResourceID)
                                End If
                                If RecordCardType = "R" Then
                                    If m_tblResource.ResourceID = assignment.ResourceID Then
                                        Dim type As String = tblResourceHireLoanCopy.HireType
                                        ' The hire type sets the resource status: P→3, X→4, S→5,
                                        ' C→6, G→7, T→8, O→9. Any other code leaves the status
                                        ' unchanged.
                                        Select Case type
                                            Case "P"
                                                m_tblResource.ResourceStatus = 3
                                            Case "S"
                                                m_tblResource.ResourceStatus = 5
                                            Case "X"
                                                m_tblResource.ResourceStatus = 4
                                            Case "C"
                                                m_tblResource.ResourceStatus = 6
                                            Case "G"
                                                m_tblResource.ResourceStatus = 7
                                            Case "T"
                                                m_tblResource.ResourceStatus = 8
                                            Case "O"
                                                m_tblResource.ResourceStatus = 9
                                        End Select
                                    End If
                                End If
                            Next
                            If RecordCardType = "R" Then
                                '
                                'Are all hires returned??
                                '
                                Dim ReturnedList As Boolean = tblResourceHireLoan.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments).Any(Function(O) O.ResourceID = m_tblResource.ResourceID AndAlso Nullable.Equals(O.DateReturned, Nothing) = True)
                                Dim ReturnedCopy As Boolean = tblResourceHireLoanCopy.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments).Any(Function(O) O.ResourceID = m_tblResource.ResourceID AndAlso Nullable.Equals(O.DateReturned, Nothing) = True)
                                ' Compares the state before and after the edit. Out before and not
                                ' after (a return date was entered) sets the status to 0. Not out
                                ' before and out after sets it from the hire type. When both
                                ' match, the status from the loop above stands.
                                If ReturnedList = True And ReturnedCopy = False Then
                                    m_tblResource.ResourceStatus = 0
                                ElseIf ReturnedList = False And ReturnedCopy = True Then
                                    Dim type As String = tblResourceHireLoanCopy.HireType
                                    Select Case type
                                        Case "P"
                                            m_tblResource.ResourceStatus = 3
                                        Case "S"
                                            m_tblResource.ResourceStatus = 5
                                        Case "X"
                                            m_tblResource.ResourceStatus = 4
                                        Case "C"
                                            m_tblResource.ResourceStatus = 6
                                        Case "G"
                                            m_tblResource.ResourceStatus = 7
                                        Case "T"
                                            m_tblResource.ResourceStatus = 8
                                        Case "O"
                                            m_tblResource.ResourceStatus = 9
                                    End Select
                                End If
                            End If
                            ' Called after every accepted edit, on any card type, so the ribbon
                            ' and the host always refresh.
                            SetResourceStatusChanged()
                        End If
                    End Using
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the tools first so the ribbon already matches the new status when listeners handle
    ''' ResourceStatusChanged.
    ''' </summary>
    Private Sub SetResourceStatusChanged()
        RefreshRibbon()
        RaiseEvent ResourceStatusChanged(Me, New EventArgs)
    End Sub

    Private Sub dgResourceHireLoan_DoubleClickRow(ByVal sender As Object, ByVal e As DoubleClickRowEventArgs) Handles dgResourceHireLoan.DoubleClickRow
        EditResourceHireLoan(e.Row)
    End Sub

    ''' <summary>
    ''' Overwrites the summary fields and rebuilds the requirement and assignment child lists from
    ''' the entity. Entity names are mapped to DTO names here (for example DateProvided→Provided and
    ''' DateReturned→Returned). The DTO must already have non-null child collections, because they
    ''' are cleared rather than created.
    ''' </summary>
    Private Sub CopytblResourceHireLoanToDtoResourceHireLoan(ByVal tblResourceHireLoan As tblResourceHireLoan, ByVal dtoResourceHireLoan As dtoResourceHireLoan)
        dtoResourceHireLoan.DatePrintHireAgreement = tblResourceHireLoan.DatePrintHireAgreement
        dtoResourceHireLoan.DateSignedHireAgreement = tblResourceHireLoan.DateSignedHireAgreement
        dtoResourceHireLoan.HireNotes = tblResourceHireLoan.HireNotes
        dtoResourceHireLoan.HirerName = tblResourceHireLoan.HirerName
        dtoResourceHireLoan.HireType = tblResourceHireLoan.HireType
        dtoResourceHireLoan.PupilName = tblResourceHireLoan.PupilName
        dtoResourceHireLoan.TeacherName = tblResourceHireLoan.TeacherName
        dtoResourceHireLoan.DateHireAgreementEnds = tblResourceHireLoan.DateHireAgreementEnds
        dtoResourceHireLoan.HireID = tblResourceHireLoan.HireID
        dtoResourceHireLoan.ResourceHireLoanRequirements.Clear()
        For Each tblResourceHireLoanRequirement As tblResourceHireLoanRequirement In tblResourceHireLoan.tblResourceHireLoanRequirements
            Dim dtoResourceHireLoanRequirement As New dtoResourceHireLoanRequirement
            dtoResourceHireLoanRequirement.ActivityRateID = tblResourceHireLoanRequirement.ActivityRate
            dtoResourceHireLoanRequirement.HireID = tblResourceHireLoanRequirement.HireID
            dtoResourceHireLoanRequirement.Quantity = tblResourceHireLoanRequirement.Quantity
            dtoResourceHireLoanRequirement.ResourceType = tblResourceHireLoanRequirement.ResourceType
            dtoResourceHireLoan.ResourceHireLoanRequirements.Add(dtoResourceHireLoanRequirement)
            For Each tblResourceHireLoanRequirementAssignment As tblResourceHireLoanAssignment In tblResourceHireLoanRequirement.tblResourceHireLoanAssignments
                Dim dtoResourceHireLoanAssignment As New dtoResourceHireLoanAssignment
                dtoResourceHireLoanAssignment.Provided = tblResourceHireLoanRequirementAssignment.DateProvided
                dtoResourceHireLoanAssignment.RefID = tblResourceHireLoanRequirementAssignment.RefID
                dtoResourceHireLoanAssignment.ResourceID = tblResourceHireLoanRequirementAssignment.ResourceID
                dtoResourceHireLoanAssignment.ResourceTypeDsc = tblResourceHireLoanRequirementAssignment.ResourceTypeDsc
                dtoResourceHireLoanAssignment.ReturnDue = tblResourceHireLoanRequirementAssignment.DateReturnDue
                dtoResourceHireLoanAssignment.Returned = tblResourceHireLoanRequirementAssignment.DateReturned
                dtoResourceHireLoanAssignment.SerialNo = tblResourceHireLoanRequirementAssignment.SerialNo
                dtoResourceHireLoanRequirement.ResourceHireLoanAssignments.Add(dtoResourceHireLoanAssignment)
            Next
        Next


    End Sub

    ''' <summary>
    ''' Sets up a new-hire form from the card type and stores the hire type for the close handler.
    ''' Nothing here waits on the form; all results are handled in frmResourceHireLoanClosed through
    ''' the FormClosed event.
    ''' </summary>
    Private Sub ShowNewHireLoanForm(ByVal HireType As String, ByVal IsHire As Boolean)
        Dim form As New frmResourceHireLoan
        If RecordCardType = "R" Then
            ' On a resource card the form gets the resource record itself. On contact cards it
            ' gets the contact ID and the card type instead.
            form.Display(HireType, IsHire, Me.m_tblResource, ResourcesMadeNonAvailableInMemoryList)
        Else
            If RecordCardType = "P" Then
                ' On a pupil card, type "X" passes Nothing where other calls pass the contact ID,
                ' and the contact ID goes last. Type "P" uses the ordinary contact call. Any other
                ' type leaves the form without a Display call.
                If HireType = "X" Then
                    form.Display(HireType, IsHire, Nothing, ResourcesMadeNonAvailableInMemoryList, RecordCardType, Me.m_tblContact.ContactID)
                ElseIf HireType = "P" Then
                    form.Display(HireType, IsHire, Me.m_tblContact.ContactID, ResourcesMadeNonAvailableInMemoryList, RecordCardType)
                End If
            Else
                form.Display(HireType, IsHire, Me.m_tblContact.ContactID, ResourcesMadeNonAvailableInMemoryList, RecordCardType)
            End If
        End If
        m_HireType = HireType
        AddHandler form.FormClosed, AddressOf frmResourceHireLoanClosed
    End Sub

    ''' <summary>
    ''' Runs when a new-hire form closes and does nothing unless the form reports changes. Its new
    ''' entity gets a grid row (on a resource card, only when it assigns this resource), its
    ''' unreturned assignments are marked unavailable, and it is added to the cache so UpdateOK
    ''' saves it.
    ''' </summary>
    Private Sub frmResourceHireLoanClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)

        Dim form As frmResourceHireLoan = CType(sender, frmResourceHireLoan)
        If form.HasChanges = True Then
            Dim hire As tblResourceHireLoan = form.tblResourceHireLoan
            Dim lastProvisionAssignment As tblResourceHireLoanAssignment = Nothing

            If RecordCardType = "R" Then
                lastProvisionAssignment = (From assignment As tblResourceHireLoanAssignment In hire.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments)
                 Where assignment.ResourceID = Me.m_tblResource.ResourceID
                 Order By assignment.DateProvided Descending).FirstOrDefault
            End If
            If lastProvisionAssignment Is Nothing = False OrElse RecordCardType <> "R" Then
                Dim dto As New dtoResourceHireLoan
                CopytblResourceHireLoanToDtoResourceHireLoan(hire, dto)
                listResourceHire.Add(dto)
                RefreshGridFilter()
            End If

            ' The status is set only when the resource ID is added to the list here for the first
            ' time. A resource already marked unavailable earlier in the session keeps its current
            ' status.
            For Each assignment As tblResourceHireLoanAssignment In form.tblResourceHireLoan.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments).Where(Function(X) Nullable.Equals(X.DateReturned, Nothing))
                If ResourcesMadeNonAvailableInMemoryList.Contains(assignment.ResourceID) = False Then
                    ResourcesMadeNonAvailableInMemoryList.Add(assignment.ResourceID)
                    If RecordCardType = "R" Then
                        If m_tblResource.ResourceID = assignment.ResourceID Then
                            ' Uses the type stored when the form was opened, not the HireType
                            ' field of the returned entity.
                            Dim type As String = Me.m_HireType
                            Select Case type
                                Case "P"
                                    m_tblResource.ResourceStatus = 3
                                Case "S"
                                    m_tblResource.ResourceStatus = 5
                                Case "X"
                                    m_tblResource.ResourceStatus = 4
                                Case "C"
                                    m_tblResource.ResourceStatus = 6
                                Case "G"
                                    m_tblResource.ResourceStatus = 7
                                Case "T"
                                    m_tblResource.ResourceStatus = 8
                                Case "O"
                                    m_tblResource.ResourceStatus = 9
                            End Select
                        End If
                    End If
                End If
            Next
            ' Runs whenever the form had changes, even if the status stayed the same.
            Me.SetResourceStatusChanged()
            tblResourceHireLoanList.Add(form.tblResourceHireLoan)
            Me.SetModified()
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the grid. In current-only mode it shows hires with no end date or an end date later
    ''' than now. For example, one ending tomorrow is shown and one that ended yesterday is hidden.
    ''' Otherwise it binds the full list. The History caption names the mode the button switches to.
    ''' </summary>
    Private Sub RefreshGridFilter()
        If Me.CurrentHiresOnly = True Then
            Me.bsResourceHireLoan.DataSource = (From _hireloan As dtoResourceHireLoan In listResourceHire
                                Where _hireloan.DateHireAgreementEnds Is Nothing OrElse
                                      _hireloan.DateHireAgreementEnds.Value > Now).ToList
            m_ContainerToolBarManager.Tools("HireDetails_History").SharedProps.Caption = "Show Inactive"

        Else
            m_ContainerToolBarManager.Tools("HireDetails_History").SharedProps.Caption = "Show Active"
            bsResourceHireLoan.DataSource = listResourceHire
        End If
        ' DataBind and RefreshRibbon run after both branches so the ribbon reflects the newly
        ' active row.
        dgResourceHireLoan.DataBind()
        RefreshRibbon()
    End Sub

    ''' <summary>
    ''' Has no effect on a resource card, where CurrentHiresOnly is always False. On contact cards
    ''' it flips the mode and then fetches the matching summaries again, rather than filtering the
    ''' list already held.
    ''' </summary>
    Private Sub ToggleHistory()
        If RecordCardType <> "R" Then
            Me.CurrentHiresOnly = Not Me.CurrentHiresOnly
            GetResourceHireLoanByContact()
            RefreshGridFilter()

        End If
    End Sub

    ''' <summary>
    ''' Raises HireLoanChanged itself as well as through HasChanges, so listeners are told about
    ''' every modification, not only the first.
    ''' </summary>
    Private Sub SetModified()
        Me.HasChanges = True
        RaiseEvent HireLoanChanged(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' Returns the cached entity for the hire or fetches it and adds it to the cache. Later edits
    ''' and deletions therefore act on the same instance that UpdateOK saves. SingleOrDefault throws
    ''' if two cached entries share a HireID.
    ''' </summary>
    Private Function CheckResourceHireLoanLoaded(ByVal HireID As Guid) As tblResourceHireLoan
        Dim tblResourceHireLoan As tblResourceHireLoan = tblResourceHireLoanList.SingleOrDefault(Function(O) O.HireID = HireID)
        If tblResourceHireLoan Is Nothing = True Then
            Using dbResourceHireLoan As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
                tblResourceHireLoan = dbResourceHireLoan.GetResourceHireLoan(HireID)
            End Using
            tblResourceHireLoanList.Add(tblResourceHireLoan)
        End If
        Return tblResourceHireLoan
    End Function

End Class
