Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for task results: the outcomes of a lesson and whether the teacher is paid, the customer charged or a make-up due.
''' </summary>
Public Class frmTaskResults

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "TaskResult"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{TaskResultDsc}", "Task Results", Common.PluginDefinition.GetCommunicationInfo("tblTaskResult"))

        'Wire up Modified event handler
        AddHandler txtTaskResultDsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtColour.TextChanged, AddressOf FormDataChanged
        AddHandler txtColourHex.TextChanged, AddressOf FormDataChanged
        AddHandler chkPayTeacher.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkChargeCustomer.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkMakeupRequired.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkAvailableOnline.CheckedChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtTaskResultDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblTaskResult As tblTaskResult
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new task result; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtTaskResultDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank task result.
            tblTaskResult = New tblTaskResult
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New TaskResult(Common.ConnectionKey)
                    tblTaskResult = proxy.GetTaskResult(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Task Result")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblTaskResult Is Nothing Then
            tblTaskResult = New tblTaskResult
            Me.Exists = False
        End If

        ID = tblTaskResult.TaskResult

        Me.RecordCardDTO = tblTaskResult

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New TaskResult(Common.ConnectionKey)
            Return proxy.ValidateTaskResult(tblTaskResult)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblTaskResult.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoTaskResultLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoTaskResultLookup)
                Else
                    tmpLookup = New dtoTaskResultLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblTaskResult.TaskResult
                tmpLookup.TaskResultDsc = tblTaskResult.TaskResultDsc
                tmpLookup.Colour = tblTaskResult.Colour
                tmpLookup.ColourHex = tblTaskResult.ColourHex

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New TaskResult(Common.ConnectionKey)
                proxy.UpdateTaskResult(UpdateContext, tblTaskResult)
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
        txtTaskResultDsc.Text = tblTaskResult.TaskResultDsc
        txtColour.Text = tblTaskResult.Colour
        txtColourHex.Text = tblTaskResult.ColourHex
        chkPayTeacher.Checked = tblTaskResult.PayTeacher
        chkChargeCustomer.Checked = tblTaskResult.ChargeCustomer
        chkMakeupRequired.Checked = tblTaskResult.MakeupRequired
        chkAvailableOnline.Checked = tblTaskResult.AvailableOnline

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Task Result properties.
        tblTaskResult.TaskResultDsc = txtTaskResultDsc.Text
        tblTaskResult.Colour = txtColour.Text
        tblTaskResult.ColourHex = txtColourHex.Text
        tblTaskResult.PayTeacher = chkPayTeacher.Checked
        tblTaskResult.ChargeCustomer = chkChargeCustomer.Checked
        tblTaskResult.MakeupRequired = chkMakeupRequired.Checked
        tblTaskResult.AvailableOnline = chkAvailableOnline.Checked
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
