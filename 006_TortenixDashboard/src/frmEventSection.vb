Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for event sections: the sections of an event and the narratives printed for them.
''' </summary>
Public Class frmEventSection

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EventSection"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{EventSectionDsc}", "Event Sections", Common.PluginDefinition.GetCommunicationInfo("tblEventSection"))

        'Wire up Modified event handler
        AddHandler txtEventSectionDsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtEventSectionNarrative1.TextChanged, AddressOf FormDataChanged
        AddHandler txtEventSectionNarrative2.TextChanged, AddressOf FormDataChanged
        AddHandler txtEventSectionNarrative3.TextChanged, AddressOf FormDataChanged
        AddHandler txtEventSectionNarrative4.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtEventSectionDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblEventSection As tblEventSection
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new event section; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtEventSectionDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank event section.
            tblEventSection = New tblEventSection
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Events(Common.ConnectionKey)
                    tblEventSection = proxy.GetEventSection(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Event Section")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblEventSection Is Nothing Then
            tblEventSection = New tblEventSection
            Me.Exists = False
        End If

        ID = tblEventSection.EventSection

        Me.RecordCardDTO = tblEventSection

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        If tblEventSection.EventSectionDsc = "" Then
            Return "Please enter the Event Section description"
        End If
        Return ""

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblEventSection.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoEventSectionLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoEventSectionLookup)
                Else
                    tmpLookup = New dtoEventSectionLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblEventSection.EventSection
                tmpLookup.EventSectionDsc = tblEventSection.EventSectionDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Events(Common.ConnectionKey)
                proxy.UpdateEventSection(UpdateContext, tblEventSection)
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
        txtEventSectionDsc.Text = tblEventSection.EventSectionDsc
        txtEventSectionNarrative1.Text = tblEventSection.EventSectionNarrative1
        txtEventSectionNarrative2.Text = tblEventSection.EventSectionNarrative2
        txtEventSectionNarrative3.Text = tblEventSection.EventSectionNarrative3
        txtEventSectionNarrative4.Text = tblEventSection.EventSectionNarrative4

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Event Section properties.
        tblEventSection.EventSectionDsc = txtEventSectionDsc.Text
        tblEventSection.EventSectionNarrative1 = txtEventSectionNarrative1.Text
        tblEventSection.EventSectionNarrative2 = txtEventSectionNarrative2.Text
        tblEventSection.EventSectionNarrative3 = txtEventSectionNarrative3.Text
        tblEventSection.EventSectionNarrative4 = txtEventSectionNarrative4.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
