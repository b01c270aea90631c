Imports Zendevio.Models.Enums
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject.Models

Partial Public Class TortenixSchedulePupils
    Inherits System.Windows.Forms.UserControl

    Private m_dgTuitionHandlersEnabled As Boolean = False

    Protected Friend Event Modified As ModifiedEventHandler

    Private m_CombosInitialised As Boolean = False
    Private m_isModified As Boolean = False
    Private m_tblPupilProvisionList As New List(Of tblPupilProvision)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        m_ActivityPlanPupilsInMemory = New List(Of Guid)
        Dock = DockStyle.Fill
    End Sub

    Public Sub Initialise(fromDate As DateTime, toDate As DateTime, ByRef tblActivityPlanList As List(Of tblActivityPlan), ByRef tblPupilTuitionList As List(Of tblPupilTuition), tblDiaryVenueList As List(Of tblDiaryVenue), ActivityPlanProvisionsInMemory As List(Of Guid), tblParameterEducation As tblParameterEducation,
                              ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager, dShowPopupMenu As [Delegate])
        m_dShowPopupMenu = dShowPopupMenu

        m_tblParameterEducation = tblParameterEducation
        m_ActivityPlanProvisionsInMemory = ActivityPlanProvisionsInMemory
        m_ContainerToolBarManager = ContainerToolBarManager
        m_tblActivityPlanList = tblActivityPlanList
        m_tblPupilTuitionList = tblPupilTuitionList
        m_tblDiaryVenueList = tblDiaryVenueList

        ' The binding source holds this one list instance for the control's lifetime, so refreshes
        ' must clear and refill it in place rather than assign a new list.
        bsPupilTuition.DataSource = m_tblPupilProvisionList

        Me.dgTuition_AddHandlers()

        ' This must run after m_tblPupilTuitionList is assigned, or the Clear in SetDateRange
        ' fails on Nothing. The list is the caller's own instance, so the caller's tuition list is
        ' emptied here too.
        SetDateRange(fromDate, toDate)

        ' list of assessment results to choose from on the tuition grid
        Using oAssessment As New Assessment(Tortenix.CoreV4.Common.ConnectionKey)
            ' The lookup is loaded once per Initialise, and the Using block disposes the proxy
            ' afterwards.
            m_listAssessment = oAssessment.AssessmentLookup(False)
        End Using
    End Sub

    Public Sub Close()
        ' This removes the handlers added in Initialise, so it should be called once for each
        ' Initialise.
        dgTuition_RemoveHandlers()
    End Sub

    Private Sub GetPupilProvisionsForSelectedProvision()
        ' Clearing and refilling in place keeps bsPupilTuition bound to the same list; with no
        ' selected provision the grid is left empty.
        m_tblPupilProvisionList.Clear()
        If SelectedProvision IsNot Nothing Then
            ' Get all the pupil provisions for the selected provision...
            Dim tbl = (From O In GetPupilProvisionList()
                       Where O.Provision = SelectedProvision.Provision).ToList

            For Each oProvision In tbl
                m_tblPupilProvisionList.Add(oProvision)
            Next
        End If
    End Sub

    Property isModified As Boolean
        Set(value As Boolean)
            m_isModified = value
        End Set
        Get
            Return m_isModified
        End Get
    End Property


    ' You must set this value before displaying the control...
    ' e.g a TT will, when selecting the parent provision show all the 
    ' pupils for all bums on seats...
    ' A BaB will only contain all the pupils "in the class"
    Property SelectedProvision As tblProvision
        Get
            Return m_SelectedProvision
        End Get
        Set(value As tblProvision)
            m_SelectedProvision = value
            If m_SelectedProvision IsNot Nothing Then
                ' =========================================================
                ' This makes more sense to come from the cbo on homepage or
                ' tab settings page...
                ' =========================================================
                If m_SelectedProvision.tblActivityPlan.ChargeBasis = "T" Then
                    Me.ShowPupilBIlling = False
                End If

                ' Go ahead and set the filter rows ...
                dgTuition_refreshFilter()

                ' ================================
                ' activate first row in the list...
                ' ================================
                If dgTuition.ActiveRow Is Nothing AndAlso dgTuition.Rows.GetFilteredInNonGroupByRows.Length > 0 Then
                    dgTuition.Rows.GetFilteredInNonGroupByRows(0).Activate()
                End If
            End If
        End Set
    End Property


    Property ShowPupilBIlling As Boolean
        Get
            Return Me.m_ShowPupilBilling
        End Get
        Set(value As Boolean)
            Me.m_ShowPupilBilling = value
            ' The grid display is refreshed on every set, even when the value is unchanged.
            Call dgTuition_RefreshDisplayMode()
        End Set
    End Property


    ' If then included the column with our school as details
    Property IsSchoolBilled As Boolean
        Get
            Return Me.m_IsSchoolBilled
        End Get
        Set(value As Boolean)
            ' Unlike ShowPupilBIlling, setting this does not refresh the grid.
            Me.m_IsSchoolBilled = value
        End Set
    End Property

    ''' <summary>
    ''' Initialise must have run first, since m_tblPupilTuitionList is only set there.
    ''' </summary>
    Public Sub SetDateRange(fromDate As DateTime, toDate As DateTime)
        m_FromDate = fromDate
        m_ToDate = toDate
        ' Both caches are dropped together so nothing loaded for the previous date range survives
        ' into the new one.
        m_ActivityPlanPupilsInMemory.Clear()
        m_tblPupilTuitionList.Clear()
    End Sub
End Class
