Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for allocated hours plans: the bands of pupil numbers and the hours each band allocates.
''' </summary>
Public Class frmAllocHours

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "AllocHour"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Fill the lookups.
        ComboLookup.LookupActivityGroup(cbxActivityGroup)

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{AllocHoursPlanDsc}", "Allocated Hours Plans", Common.PluginDefinition.GetCommunicationInfo("tblAllocHour"))

        'Wire up Modified event handler
        AddHandler txtAllocHoursPlanDsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtAmountType.TextChanged, AddressOf FormDataChanged
        AddHandler numBand1Range.ValueChanged, AddressOf FormDataChanged
        AddHandler numBand1Amount.ValueChanged, AddressOf FormDataChanged
        AddHandler numBand2Range.ValueChanged, AddressOf FormDataChanged
        AddHandler numBand2Amount.ValueChanged, AddressOf FormDataChanged
        AddHandler numBand3Range.ValueChanged, AddressOf FormDataChanged
        AddHandler numBand3Amount.ValueChanged, AddressOf FormDataChanged
        AddHandler numBand4Range.ValueChanged, AddressOf FormDataChanged
        AddHandler numBand4Amount.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxActivityGroup.ValueChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtAllocHoursPlanDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblAllocHour As tblAllocHour
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new allocated hours plan; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtAllocHoursPlanDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank allocated hours plan.
            tblAllocHour = New tblAllocHour
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New AllocHours(Common.ConnectionKey)
                    tblAllocHour = proxy.GetAllocHours(ID, True)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Allocated Hours Plan")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblAllocHour Is Nothing Then
            tblAllocHour = New tblAllocHour
            Me.Exists = False
        End If

        ID = tblAllocHour.AllocHoursPlan

        Me.RecordCardDTO = tblAllocHour

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New AllocHours(Common.ConnectionKey)
            Return proxy.VaidateAllocHours(tblAllocHour)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblAllocHour.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoAllocHoursLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoAllocHoursLookup)
                Else
                    tmpLookup = New dtoAllocHoursLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblAllocHour.AllocHoursPlan
                tmpLookup.AllocHoursPlanDsc = tblAllocHour.AllocHoursPlanDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New AllocHours(Common.ConnectionKey)
                proxy.UpdateAllocHours(UpdateContext, tblAllocHour)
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
        txtAllocHoursPlanDsc.Text = tblAllocHour.AllocHoursPlanDsc
        txtAmountType.Text = tblAllocHour.AmountType
        numBand1Range.Value = tblAllocHour.Band1Range
        numBand1Amount.Value = tblAllocHour.Band1Amount
        numBand2Range.Value = tblAllocHour.Band2Range
        numBand2Amount.Value = tblAllocHour.Band2Amount
        numBand3Range.Value = tblAllocHour.Band3Range
        numBand3Amount.Value = tblAllocHour.Band3Amount
        numBand4Range.Value = tblAllocHour.Band4Range
        numBand4Amount.Value = tblAllocHour.Band4Amount
        cbxActivityGroup.Value = tblAllocHour.ActivityGroup

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Allocated Hours Plan properties.
        tblAllocHour.AllocHoursPlanDsc = txtAllocHoursPlanDsc.Text
        tblAllocHour.AmountType = txtAmountType.Text
        tblAllocHour.Band1Range = CInt(numBand1Range.Value)
        tblAllocHour.Band1Amount = CDbl(numBand1Amount.Value)
        tblAllocHour.Band2Range = CInt(numBand2Range.Value)
        tblAllocHour.Band2Amount = CDbl(numBand2Amount.Value)
        tblAllocHour.Band3Range = CInt(numBand3Range.Value)
        tblAllocHour.Band3Amount = CDbl(numBand3Amount.Value)
        tblAllocHour.Band4Range = CInt(numBand4Range.Value)
        tblAllocHour.Band4Amount = CDbl(numBand4Amount.Value)
        If cbxActivityGroup.Value Is Nothing OrElse Not TypeOf cbxActivityGroup.Value Is Guid Then
            tblAllocHour.ActivityGroup = Nothing
        Else
            tblAllocHour.ActivityGroup = DirectCast(cbxActivityGroup.Value, Guid)
        End If
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
