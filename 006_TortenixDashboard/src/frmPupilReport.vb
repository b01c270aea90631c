' Shows one pupil's report on a form, with reference names, comment text and a grid of level
' results. The constructor loads the lookup lists once for each form instance. After that, Display
' takes the report, pupil ID and provision ID, looks up contact names, fills the labels and binds
' the level list to the grid. Binding raises InitializeRow for each row, which reads the technique
' list the constructor loaded. So Display must only run after construction has finished.
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject.Models

Public Class frmPupilReport
#Region "Declarations"
    Dim ContainerToolBarManager As UltraToolbarsManager
    Dim m_ProvisionPeriod As Guid
    Dim m_ManagerID As Guid
    Dim m_PupilProvisionID As Guid
    Dim m_PupilID As Guid
    Dim m_dtoPupilReport As dtoPupilReport
    Dim m_TeacherReport As dtoTeacherReport
    Dim m_tblPupilContact As tblContact
    Dim m_dtoTeacherLookupList As List(Of dtoTeacherLookup)
    ''' <summary>
    ''' InitializeRow searches this list to turn each grid row's technique ID into its description
    ''' text.
    ''' </summary>
    Dim m_dtoReportTechniqueLookupList As List(Of dtoReportTechniqueLookup)
    Dim m_dtoReportDisciplineLookupList As List(Of dtoReportDisciplineLookup)
    Dim m_dtoReportCommentCategoryLookupList As List(Of dtoReportCommentCategoryLookup)
    Dim m_dtoReportCommentLookupList As List(Of dtoReportCommentLookup)

    WithEvents cmComments As ContextMenu
#End Region

#Region "Constructors/Destructors"
    ''' <summary>
    ''' Each lookup opens its own API object inside a Using block, so every connection is disposed
    ''' before the next one opens.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        Using API As New Teacher(Tortenix.CoreV4.Common.ConnectionKey)
            m_dtoTeacherLookupList = API.TeacherLookup(True)
        End Using

        Using API As New ReportTechnique(Tortenix.CoreV4.Common.ConnectionKey)
            m_dtoReportTechniqueLookupList = API.ReportTechniqueLookup(True)
        End Using

        Using API As New ReportDiscipline(Tortenix.CoreV4.Common.ConnectionKey)
            m_dtoReportDisciplineLookupList = API.DisciplineLookup(True)
        End Using

        cmComments = New ContextMenu
        Using API As New ReportCommentCategory(Tortenix.CoreV4.Common.ConnectionKey)
            m_dtoReportCommentCategoryLookupList = API.ReportCommentCategoryLookup(False)
        End Using

        Using API As New ReportComment(Tortenix.CoreV4.Common.ConnectionKey)
            m_dtoReportCommentLookupList = API.ReportCommentLookup(False)
        End Using

    End Sub

#End Region

#Region "Methods (Public)"
    ''' <summary>
    ''' The report and provision ID are stored first, so later steps here and the grid row handler
    ''' can read them from the fields.
    ''' </summary>
    Public Sub Display(ByVal PupilReport As dtoPupilReport, PupilID As Guid, PupilProvisionID As Guid)
        m_dtoPupilReport = PupilReport
        m_PupilProvisionID = PupilProvisionID

        ' The level combo is filled before any data is bound, so its items already exist when the
        ' form shows.
        ComboLookup.LookupReportLevel(cbxLevel)

        m_PupilID = PupilID
        Using API As New Contact(Tortenix.CoreV4.Common.ConnectionKey)
            m_tblPupilContact = API.GetContact(m_PupilID)
        End Using

        Me.Text = "Report"

        '' Bind Pupil Details
        lblPupilNameData.Text = m_tblPupilContact.FirstName & " " & m_tblPupilContact.LastName

        '' Bind Teacher Details

        Using API As New Contact(Tortenix.CoreV4.Common.ConnectionKey)
            ' A single Contact API object serves both optional lookups. When AuthorisedBy or
            ' Teacher has no value, its label is set blank and no contact call is made.
            If m_dtoPupilReport.AuthorisedBy.HasValue Then
                Dim AuthorisedByDetails As Tortenix.DataObject.Models.tblContact
                AuthorisedByDetails = API.GetContact(m_dtoPupilReport.AuthorisedBy.Value)
                lblAuthorisedByData.Text = AuthorisedByDetails.FirstName & " " & AuthorisedByDetails.LastName
            Else
                lblAuthorisedByData.Text = ""
            End If

            If m_dtoPupilReport.Teacher.HasValue Then
                Dim TeacherDetails As Tortenix.DataObject.Models.tblContact
                TeacherDetails = API.GetContact(m_dtoPupilReport.Teacher.Value)
                lblTeacherNameData.Text = TeacherDetails.FirstName & " " & TeacherDetails.LastName
            Else
                lblTeacherNameData.Text = ""
            End If

        End Using
        lblSubjectDscData.Text = m_dtoPupilReport.SubjectDsc
        lblActivityPlanDscData.Text = m_dtoPupilReport.ActivityPlanDsc
        lblTeacherCommentData.Text = m_dtoPupilReport.TeacherComment
        lblManagerCommentData.Text = m_dtoPupilReport.ManagerComment

        Dim PupilProvisionLevelList As List(Of Tortenix.DataObject.Models.tblReportPupilProvisionLevel)

        '' Get Pupil Report Result
        Using API As New Pupil(Tortenix.CoreV4.Common.ConnectionKey)
            ' The level rows are fetched by provision ID, not by report or pupil, so the grid
            ' lists every level stored for that provision.
            PupilProvisionLevelList = API.GetReportPupilProvisionLevelList(m_PupilProvisionID)
        End Using

        ' Setting the binding source before giving it to the grid means the grid sees the full
        ' list at once. Each row then raises InitializeRow.
        bsReportPupilProvisionLevel.DataSource = PupilProvisionLevelList
        dgPupilProvisionLevel.DataSource = bsReportPupilProvisionLevel

    End Sub

#End Region

#Region "Methods (Private)"
    ''' <summary>
    ''' Every tool key falls through to Case Else, so this always returns False and reports each
    ''' click as not handled here.
    ''' </summary>
    Public Overrides Function ToolBarClick(e As ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case Else
                ' Not handled, try base class *****************************************************
        End Select
        Return False
    End Function

#End Region
    Private Sub dgPupilProvisionLevel_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgPupilProvisionLevel.InitializeRow
        Dim oPupilReportLevel As Tortenix.DataObject.Models.tblReportPupilProvisionLevel = e.Row.ListObject

        ' Single finds the lookup entry whose ID equals the row's technique. For example, a row
        ' whose technique matches exactly one entry shows that entry's TechniqueDsc. Zero matches
        ' or several matches make Single throw.
        e.Row.Cells("Technique").Value = m_dtoReportTechniqueLookupList.Single(Function(O) O.ID = oPupilReportLevel.tblReportDisciplineTechnique.ReportTechnique).TechniqueDsc

    End Sub

End Class
