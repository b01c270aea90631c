Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for ofsted grades: the Ofsted inspection grades.
''' </summary>
Public Class frmOfstedGrade

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "OfstedGrade"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{OfstedGradeDsc}", "Ofsted Grades", Common.PluginDefinition.GetCommunicationInfo("tblOfstedGrade"))

        'Wire up Modified event handler
        AddHandler txtOfstedGradeDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtOfstedGradeDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblOfstedGrade As tblOfstedGrade
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new ofsted grade; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtOfstedGradeDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank ofsted grade.
            tblOfstedGrade = New tblOfstedGrade
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Governor1(Common.ConnectionKey)
                    tblOfstedGrade = proxy.GetOfstedGrade(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Ofsted Grade")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblOfstedGrade Is Nothing Then
            tblOfstedGrade = New tblOfstedGrade
            Me.Exists = False
        End If

        ID = tblOfstedGrade.OfstedGradeID

        Me.RecordCardDTO = tblOfstedGrade

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New Governor1(Common.ConnectionKey)
            Return proxy.ValidateOfstedGrade(tblOfstedGrade)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblOfstedGrade.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoOfstedGradeLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoOfstedGradeLookup)
                Else
                    tmpLookup = New dtoOfstedGradeLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblOfstedGrade.OfstedGradeID
                tmpLookup.OfstedGradeDsc = tblOfstedGrade.OfstedGradeDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Governor1(Common.ConnectionKey)
                proxy.UpdateOfstedGrade(UpdateContext, tblOfstedGrade)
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
        txtOfstedGradeDsc.Text = tblOfstedGrade.OfstedGradeDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Ofsted Grade properties.
        tblOfstedGrade.OfstedGradeDsc = txtOfstedGradeDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
