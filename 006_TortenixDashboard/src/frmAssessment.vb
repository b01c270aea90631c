Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for assessments: the assessment codes, their values and NQ equivalents.
''' </summary>
Public Class frmAssessment

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Assessment"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{AssessmentCode}", "Assessments", Common.PluginDefinition.GetCommunicationInfo("tblAssessment"))

        'Wire up Modified event handler
        AddHandler txtAssessmentCode.TextChanged, AddressOf FormDataChanged
        AddHandler numAssessmentValue.ValueChanged, AddressOf FormDataChanged
        AddHandler numNQEQUIV.ValueChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtAssessmentCode

    End Sub
#End Region

#Region "Local Variables"
    Dim tblAssessment As tblAssessment
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new assessment; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtAssessmentCode.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank assessment.
            tblAssessment = New tblAssessment
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Assessment(Common.ConnectionKey)
                    tblAssessment = proxy.GetAssessment(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Assessment")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblAssessment Is Nothing Then
            tblAssessment = New tblAssessment
            Me.Exists = False
        End If

        ID = tblAssessment.Assessment

        Me.RecordCardDTO = tblAssessment

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New Assessment(Common.ConnectionKey)
            Return proxy.ValidateAssessment(tblAssessment)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblAssessment.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoAssessmentLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoAssessmentLookup)
                Else
                    tmpLookup = New dtoAssessmentLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblAssessment.Assessment
                tmpLookup.AssessmentCode = tblAssessment.AssessmentCode

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Assessment(Common.ConnectionKey)
                proxy.UpdateAssessment(UpdateContext, tblAssessment)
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
        txtAssessmentCode.Text = tblAssessment.AssessmentCode
        numAssessmentValue.Value = tblAssessment.AssessmentValue
        numNQEQUIV.Value = tblAssessment.NQEQUIV

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Assessment properties.
        tblAssessment.AssessmentCode = txtAssessmentCode.Text
        tblAssessment.AssessmentValue = CShort(numAssessmentValue.Value)
        tblAssessment.NQEQUIV = CShort(numNQEQUIV.Value)
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
