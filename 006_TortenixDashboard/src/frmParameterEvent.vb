Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' Edits the event parameters (tblParameterEvent), on the pattern of the finance parameters.
''' </summary>
Public Class frmParameterEvent
    Inherits frmSingleBase

    Private m_tblParameterEvent As tblParameterEvent

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ParameterEvent"
    End Sub

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupBillingType(cbxDefaultBillingType)
    End Sub

    Private Sub frmParameterEvent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
        m_tblParameterEvent = ParameterEvent.tblParameterEvent(Common.ConnectionKey)
        DisplayData()
        AddHandlers()
        ' Reset after DisplayData so the freshly loaded values count as unchanged.
        Modified = False
    End Sub

    Private Sub DisplayData()
        With m_tblParameterEvent
            chkUseEventType.Checked = .UseEventType
            chkUseEventLevel.Checked = .UseEventLevel
            chkUseEventCategory.Checked = .UseEventCategory
            chkUseEventPeriod.Checked = .UseEventPeriod
            chkUseEventInterestSource.Checked = .UseEventInterestSource
            chkShowPastEvents.Checked = .ShowPastEvents
            chkAllocatePlacesToAccess.Checked = .AllocatePlacesToAccess
            cbxDefaultBillingType.Value = .DefaultBillingType
        End With
    End Sub

    Private Sub AddHandlers()
        AddHandler chkUseEventType.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkUseEventLevel.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkUseEventCategory.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkUseEventPeriod.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkUseEventInterestSource.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkShowPastEvents.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkAllocatePlacesToAccess.CheckedChanged, AddressOf FormDataChanged
        AddHandler cbxDefaultBillingType.ValueChanged, AddressOf FormDataChanged
    End Sub

    Private Sub FormDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

    Public Overrides Sub UpdateData()
        With m_tblParameterEvent
            .UseEventType = chkUseEventType.Checked
            .UseEventLevel = chkUseEventLevel.Checked
            .UseEventCategory = chkUseEventCategory.Checked
            .UseEventPeriod = chkUseEventPeriod.Checked
            .UseEventInterestSource = chkUseEventInterestSource.Checked
            .ShowPastEvents = chkShowPastEvents.Checked
            .AllocatePlacesToAccess = chkAllocatePlacesToAccess.Checked
            If TypeOf cbxDefaultBillingType.Value Is Guid Then .DefaultBillingType = CType(cbxDefaultBillingType.Value, Guid)
        End With
    End Sub

    Public Overrides Function UpdateOK() As Boolean
        Try
            Using oParameterEvent As New ParameterEvent(Common.ConnectionKey)
                oParameterEvent.UpdateParameterEvent(UpdateContext, m_tblParameterEvent)
            End Using
            ' The cached row is dropped so the next read fetches the saved values.
            ParameterEvent.Refresh(Common.ConnectionKey)
            Common.DashboardConsole.updatemenu()
            Modified = False
            Return True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Public Overrides Function ClearForm() As Boolean
        Try
            ' Reloads the stored record and discards any unsaved edits.
            ParameterEvent.Refresh(Common.ConnectionKey)
            m_tblParameterEvent = ParameterEvent.tblParameterEvent(Common.ConnectionKey)
            DisplayData()
            Modified = False
            Return True
        Catch
            Return False
        End Try
    End Function

End Class
