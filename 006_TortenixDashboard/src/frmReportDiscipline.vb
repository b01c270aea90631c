Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for report disciplines: the disciplines pupil reports are written for.
''' </summary>
Public Class frmReportDiscipline

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ReportDiscipline"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{DisciplineDsc}", "Report Disciplines", Common.PluginDefinition.GetCommunicationInfo("tblReportDiscipline"))

        'Wire up Modified event handler
        AddHandler txtDisciplineDsc.TextChanged, AddressOf FormDataChanged
        AddHandler chkIsReportable.CheckedChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtDisciplineDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblReportDiscipline As tblReportDiscipline
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new report discipline; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtDisciplineDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank report discipline.
            tblReportDiscipline = New tblReportDiscipline
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New ReportDiscipline(Common.ConnectionKey)
                    tblReportDiscipline = proxy.GetDiscipline(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Report Discipline")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblReportDiscipline Is Nothing Then
            tblReportDiscipline = New tblReportDiscipline
            Me.Exists = False
        End If

        ID = tblReportDiscipline.ReportDiscipline

        Me.RecordCardDTO = tblReportDiscipline

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New ReportDiscipline(Common.ConnectionKey)
            Return proxy.ValidateDiscipline(tblReportDiscipline)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblReportDiscipline.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoReportDisciplineLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoReportDisciplineLookup)
                Else
                    tmpLookup = New dtoReportDisciplineLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblReportDiscipline.ReportDiscipline
                tmpLookup.DisciplineDsc = tblReportDiscipline.DisciplineDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New ReportDiscipline(Common.ConnectionKey)
                proxy.UpdateDiscipline(UpdateContext, tblReportDiscipline)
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
        txtDisciplineDsc.Text = tblReportDiscipline.DisciplineDsc
        chkIsReportable.Checked = tblReportDiscipline.IsReportable

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Report Discipline properties.
        tblReportDiscipline.DisciplineDsc = txtDisciplineDsc.Text
        tblReportDiscipline.IsReportable = chkIsReportable.Checked
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
