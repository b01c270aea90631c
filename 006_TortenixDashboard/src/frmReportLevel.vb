Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for report levels: the levels pupil reports grade at, their value and colour.
''' </summary>
Public Class frmReportLevel

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ReportLevel"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{LevelDsc}", "Report Levels", Common.PluginDefinition.GetCommunicationInfo("tblReportLevel"))

        'Wire up Modified event handler
        AddHandler txtLevelDsc.TextChanged, AddressOf FormDataChanged
        AddHandler numNumericValue.ValueChanged, AddressOf FormDataChanged
        AddHandler txtColour.TextChanged, AddressOf FormDataChanged
        AddHandler txtColourHex.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtLevelDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblReportLevel As tblReportLevel
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new report level; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtLevelDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank report level.
            tblReportLevel = New tblReportLevel
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New ReportLevel(Common.ConnectionKey)
                    tblReportLevel = proxy.GetReportLevel(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Report Level")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblReportLevel Is Nothing Then
            tblReportLevel = New tblReportLevel
            Me.Exists = False
        End If

        ID = tblReportLevel.ReportLevel

        Me.RecordCardDTO = tblReportLevel

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New ReportLevel(Common.ConnectionKey)
            Return proxy.ValidateReportLevel(tblReportLevel)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblReportLevel.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoReportLevelLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoReportLevelLookup)
                Else
                    tmpLookup = New dtoReportLevelLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblReportLevel.ReportLevel
                tmpLookup.RecordDsc = tblReportLevel.LevelDsc
                tmpLookup.Colour = tblReportLevel.Colour

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New ReportLevel(Common.ConnectionKey)
                proxy.UpdateReportLevel(UpdateContext, tblReportLevel)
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
        txtLevelDsc.Text = tblReportLevel.LevelDsc
        numNumericValue.Value = tblReportLevel.NumericValue
        txtColour.Text = tblReportLevel.Colour
        txtColourHex.Text = tblReportLevel.ColourHex

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Report Level properties.
        tblReportLevel.LevelDsc = txtLevelDsc.Text
        tblReportLevel.NumericValue = CInt(numNumericValue.Value)
        tblReportLevel.Colour = txtColour.Text
        tblReportLevel.ColourHex = txtColourHex.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
