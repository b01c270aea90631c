Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for courses: the courses pupils attend.
''' </summary>
Public Class frmCourse

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Course"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{CourseDsc}", "Courses", Common.PluginDefinition.GetCommunicationInfo("tblCourse"))

        'Wire up Modified event handler
        AddHandler txtCourseDsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtCourseShortDsc.TextChanged, AddressOf FormDataChanged
        AddHandler chkAutoDiariseDefault.CheckedChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtCourseDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblCourse As tblCourse
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new course; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtCourseDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank course.
            tblCourse = New tblCourse
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Course(Common.ConnectionKey)
                    tblCourse = proxy.GetCourse(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Course")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblCourse Is Nothing Then
            tblCourse = New tblCourse
            Me.Exists = False
        End If

        ID = tblCourse.CourseId

        Me.RecordCardDTO = tblCourse

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New Course(Common.ConnectionKey)
            Return proxy.ValidateCourse(tblCourse)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblCourse.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoCourseLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoCourseLookup)
                Else
                    tmpLookup = New dtoCourseLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblCourse.CourseId
                tmpLookup.CourseDsc = tblCourse.CourseDsc
                tmpLookup.AutoDiariseDefault = tblCourse.AutoDiariseDefault

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Course(Common.ConnectionKey)
                proxy.UpdateCourse(UpdateContext, tblCourse)
            End Using

            Modified = False

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Modified is cleared after filling because setting the controls raises their change
    ''' events, which set it.
    ''' </summary>
    Private Sub DisplayData()

        'Fill control values.
        txtCourseDsc.Text = tblCourse.CourseDsc
        txtCourseShortDsc.Text = tblCourse.CourseShortDsc
        chkAutoDiariseDefault.Checked = tblCourse.AutoDiariseDefault

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Course properties.
        tblCourse.CourseDsc = txtCourseDsc.Text
        tblCourse.CourseShortDsc = txtCourseShortDsc.Text
        tblCourse.AutoDiariseDefault = chkAutoDiariseDefault.Checked
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
