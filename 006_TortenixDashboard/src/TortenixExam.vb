Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

''' <summary>
''' The Exams tab of the pupil record card: a grid of the pupil's exam entries (tblExam, read and
''' saved through the Exam client). The host calls BuildRibbon once, Display when the tab is first
''' shown, routes ribbon clicks through RibbonToolClick and saves the entries through UpdateOk.
''' </summary>
Public Class TortenixExam
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer
    Friend WithEvents dgExam As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsExam As System.Windows.Forms.BindingSource
    Friend WithEvents cbxExamBoard As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents tbExam As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Dock = DockStyle.Fill

    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.dgExam = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsExam = New System.Windows.Forms.BindingSource(Me.components)
        Me.cbxExamBoard = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.tbExam = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)

        ' The ribbon that BuildRibbon merges into the host: one group, and the popup menu of the
        ' grid's right-click.
        Dim ribbontab1 As New Infragistics.Win.UltraWinToolbars.RibbonTab("Exams", "Exams")
        Dim ribbongroup1 As New Infragistics.Win.UltraWinToolbars.RibbonGroup("Exams", "Exams")
        Dim buttontool1 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NewExam")
        Dim buttontool2 As New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveExam")
        Dim buttontool3 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NewExam")
        Dim buttontool4 As New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveExam")
        Dim buttontool5 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NewExam")
        Dim buttontool6 As New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveExam")
        Dim popupmenutool1 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuExams")

        buttontool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        buttontool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ribbongroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {buttontool1, buttontool2})
        ribbontab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {ribbongroup1})
        Me.tbExam.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {ribbontab1})

        buttontool3.SharedProps.Caption = "New Exam"
        buttontool3.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.New32
        buttontool3.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.New16
        buttontool4.SharedProps.Caption = "Remove Exam"
        buttontool4.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Delete32
        buttontool4.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Delete16
        popupmenutool1.SharedProps.Caption = "Exams"
        popupmenutool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {buttontool5, buttontool6})
        Me.tbExam.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {buttontool3, buttontool4, popupmenutool1})
        Me.tbExam.Ribbon.Visible = False

        Me.SuspendLayout()
        '
        'dgExam
        '
        Me.dgExam.DataSource = Me.bsExam
        Me.dgExam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgExam.Location = New System.Drawing.Point(0, 0)
        Me.dgExam.Name = "dgExam"
        Me.dgExam.TabIndex = 0
        '
        'cbxExamBoard, cbxTeacher: the editors of the ExamBoard and TeacherID columns
        '
        Me.cbxExamBoard.Name = "cbxExamBoard"
        Me.cbxExamBoard.Visible = False
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Visible = False
        '
        'TortenixExam
        '
        Me.Controls.Add(Me.dgExam)
        Me.Controls.Add(Me.cbxExamBoard)
        Me.Controls.Add(Me.cbxTeacher)
        Me.Name = "TortenixExam"
        Me.Size = New System.Drawing.Size(1020, 441)
        Me.ResumeLayout(False)

    End Sub

#End Region

#Region " Declarations "

    Private m_PupilID As Guid
    Private m_FunctionKey As String
    Private m_dModifiedCallBack As [Delegate]
    Private m_dShowPopupMenu As [Delegate]
    ''' <summary>
    ''' Every exam of the pupil as loaded, including those marked deleted, so UpdateOk sends the
    ''' deletions on; the grid is bound to a copy without them.
    ''' </summary>
    Private m_tblExamList As List(Of tblExam)
    Private m_ContainerToolBarManager As UltraToolbarsManager

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Loads the pupil's exams and shows them. Must run before any right-click, since the popup
    ''' delegate is stored here.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal PupilID As Guid, ByVal dModifiedCallBack As [Delegate], ByVal dShowPopupMenu As [Delegate])
        m_FunctionKey = FunctionKey
        m_PupilID = PupilID
        m_dModifiedCallBack = dModifiedCallBack
        m_dShowPopupMenu = dShowPopupMenu

        ComboLookup.LookupExamBoard(cbxExamBoard)
        ComboLookup.LookupTeacher(cbxTeacher)

        Using ExamManager As New Exam(Common.ConnectionKey)
            m_tblExamList = ExamManager.GetExams(m_PupilID)
        End Using

        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Saves the new, changed and removed exams. Returns False, saving nothing, while an exam has
    ''' no exam board; the host then stops its save there.
    ''' </summary>
    Public Function UpdateOk() As Boolean
        dgExam.UpdateData()
        If m_tblExamList Is Nothing Then Return True

        For Each tblExam As tblExam In m_tblExamList
            If tblExam.ChangeTracker.State <> ObjectState.Deleted AndAlso tblExam.ExamBoard = Guid.Empty Then
                CoreFunctions.ShowErrorMessage("Please select the exam board for each exam", "Exams")
                Return False
            End If
        Next

        Dim Removed As List(Of tblExam) = m_tblExamList.Where(Function(O) O.ChangeTracker.State = ObjectState.Deleted).ToList
        Using ExamManager As New Exam(Common.ConnectionKey)
            ExamManager.UpdateExam(New UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey), m_tblExamList)
        End Using
        ' Once saved, removed exams are gone from the database and leave the list too.
        For Each tblExam As tblExam In Removed
            m_tblExamList.Remove(tblExam)
        Next

        Return True
    End Function

#End Region

#Region " Ribbon Functions "

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        ' The keys checked in RibbonToolClick and the popup name carry this prefix.
        CoreFunctions.MergeRibbon("Exam_", RibbonTab, tbExam, 0)
    End Sub

    ''' <summary>
    ''' Returns True once an exam key is handled, even with no active row, and False for any other
    ''' key.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "Exam_NewExam"
                If m_tblExamList Is Nothing Then Return True
                dgExam.UpdateData()
                Dim tblExam As New tblExam
                tblExam.PupilID = m_PupilID
                tblExam.DateOfExam = Today
                m_tblExamList.Add(tblExam)
                RefreshGrid()
                ActivateRow(tblExam)
                SetModified()
                Return True

            Case "Exam_RemoveExam"
                If dgExam.ActiveRow IsNot Nothing AndAlso TypeOf dgExam.ActiveRow.ListObject Is tblExam Then
                    Dim tblExam As tblExam = CType(dgExam.ActiveRow.ListObject, tblExam)
                    If CoreFunctions.Question("Remove this exam from the pupil?", "Remove Exam") Then
                        ' An exam never saved is simply dropped; a saved one is marked, so
                        ' UpdateOk deletes it.
                        If tblExam.ChangeTracker.State = ObjectState.Added Then
                            m_tblExamList.Remove(tblExam)
                        Else
                            tblExam.MarkAsDeleted()
                        End If
                        RefreshGrid()
                        SetModified()
                    End If
                End If
                Return True
        End Select
        Return False
    End Function

#End Region

#Region " Grid "

    ''' <summary>
    ''' Rebinds the grid to the exams not marked deleted, in the order loaded.
    ''' </summary>
    Private Sub RefreshGrid()
        Dim Shown As New List(Of tblExam)
        For Each tblExam As tblExam In m_tblExamList
            If tblExam.ChangeTracker.State <> ObjectState.Deleted Then Shown.Add(tblExam)
        Next
        bsExam.DataSource = Shown
        dgExam.DataSource = bsExam
        dgExam.DataBind()
        FormatGrid()
    End Sub

    ''' <summary>
    ''' Shows only the exam's own fields, in this order; keys, the letter counter and the related
    ''' records stay hidden.
    ''' </summary>
    Private Sub FormatGrid()
        If dgExam.DisplayLayout.Bands.Count = 0 Then Exit Sub
        Dim band As UltraGridBand = dgExam.DisplayLayout.Bands(0)
        For Each col As UltraGridColumn In band.Columns
            col.Hidden = True
        Next

        Dim Shown As String(,) = {{"ExamBoard", "Exam Board"}, {"ExamCode", "Exam"}, {"Grade", "Grade"},
                                  {"DateOfExam", "Date"}, {"TimeOfExam", "Time"}, {"Length", "Length"},
                                  {"TeacherID", "Teacher"}, {"ExamFee", "Exam Fee"}, {"AccompanistFee", "Accompanist Fee"},
                                  {"VenueFee", "Venue Fee"}, {"RetakeNo", "Retake No"}, {"Accepted", "Accepted"},
                                  {"LevelAchieved", "Level Achieved"}, {"Notes", "Notes"}}
        For i As Integer = 0 To Shown.GetUpperBound(0)
            If band.Columns.Exists(Shown(i, 0)) Then
                With band.Columns(Shown(i, 0))
                    .Hidden = False
                    .Header.Caption = Shown(i, 1)
                    .Header.VisiblePosition = i
                End With
            End If
        Next
        If band.Columns.Exists("ExamBoard") Then band.Columns("ExamBoard").EditorComponent = cbxExamBoard
        If band.Columns.Exists("TeacherID") Then band.Columns("TeacherID").EditorComponent = cbxTeacher
        If band.Columns.Exists("TimeOfExam") Then band.Columns("TimeOfExam").Format = "HH:mm"
    End Sub

    Private Sub ActivateRow(ByVal tblExam As tblExam)
        For Each row As UltraGridRow In dgExam.Rows
            If row.ListObject Is tblExam Then
                dgExam.ActiveRow = row
                Exit For
            End If
        Next
    End Sub

    Private Sub SetModified()
        If m_dModifiedCallBack IsNot Nothing Then m_dModifiedCallBack.DynamicInvoke()
    End Sub

    Private Sub dgExam_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgExam.AfterCellUpdate
        SetModified()
    End Sub

    Private Sub dgExam_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgExam.MouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim element As Infragistics.Win.UIElement = Me.dgExam.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))
            If element IsNot Nothing Then
                ' Activating the clicked row first lets the menu act on that row.
                Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow = element.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow))
                If aRow IsNot Nothing Then aRow.Activate()
            End If
            If m_dShowPopupMenu IsNot Nothing Then m_dShowPopupMenu.DynamicInvoke(New Object() {"Exam_PopupMenuExams"})
        End If
    End Sub

#End Region

End Class
