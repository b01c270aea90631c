' Record card form for editing one activity classification, whose only editable value is its
' description. Populate either creates a blank entity or loads one by ID through a short-lived
' ActivityClassification manager, then hands it to the base class and shows it. UpdateData copies
' the text box back into that same entity, and ValidateData and UpdateOK pass it to the manager to
' check and save. The entity field is the state every method shares, so Populate must run before
' the others. When an edited record has changed, UpdateOK also patches the lookup list on the
' owning form.
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4
Imports Tortenix.Core
Imports Tortenix.Dashboard.Utilities
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models


Public Class frmActivityClassification
    Inherits frmRecordCardBase

    ''' <summary>
    ''' Entity shared by all methods here; it is Nothing until Populate assigns it.
    ''' </summary>
    Dim tblActivityClassification As Tortenix.DataObject.Models.tblActivityClassification

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ActivityClassification"
    End Sub


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        DefineCommunicationAndExtractMenuItems("{ActivityClassificationDsc}", "Activity Classifications", CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblActivityClassification"))
        ' Add any initialization after the InitializeComponent() call.
        AddHandler Me.txtActivityClassificationDsc.TextChanged, AddressOf FormDataChanged

        Me.ActiveControl = Me.txtActivityClassificationDsc
    End Sub



    ''' <summary>
    ''' The return value is the record's key, or Guid.Empty when loading fails, because Exit
    ''' Function leaves the unset return value at its default.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As CoreV4.formDisplayType, ByVal ID As System.Guid) As System.Guid
        Dim lID As Guid

        Me.txtActivityClassificationDsc.Focus()
        CurDisplayType = DisplayType

        'New Record
        If ID = Guid.Empty Then
            tblActivityClassification = New Tortenix.DataObject.Models.tblActivityClassification
            Me.Exists = False
            ' A new record's description stays editable, while an existing one opens read-only
            ' behind the padlock.
            Me.PadlockExtender1.SetEnablePadlock(txtActivityClassificationDsc, EnableType.Enabled)
        Else
            'Existing Record
            Try
                SyncLookupView(ID)
                ' Each call opens its own manager, and Using disposes it once the call ends.
                Using ObjMngr As New ActivityClassification(ConnectionKey)
                    tblActivityClassification = ObjMngr.GetActivityClassification(ID)
                End Using

                Me.PadlockExtender1.SetEnablePadlock(Me.txtActivityClassificationDsc, EnableType.ReadOnly)
                Me.Exists = True
            Catch ex As Exception
                CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Activity Classification")
                Exit Function
            End Try
        End If


        'Safety Check to ensure record exists
        If tblActivityClassification Is Nothing Then
            tblActivityClassification = New Tortenix.DataObject.Models.tblActivityClassification
            Me.Exists = False
        End If

        lID = tblActivityClassification.ActivityClassification
        Me.RecordCardDTO = tblActivityClassification

        DisplayData()
        Populate = lID

    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        Using phwActivityClassifications As New ActivityClassification(ConnectionKey)
            Return phwActivityClassifications.ValidateActivityClassification(tblActivityClassification)
        End Using
    End Function


    Public Overrides Function UpdateOK() As Boolean

        'Populates Lookups on Superceding Form
        Dim dto As dtoActivityClassificationLookup
        Try
            ' The lookup is touched only in Edit mode and only when the entity's change tracker
            ' reports a change. An existing record updates the current lookup item in place, while
            ' a new one appends an item.
            If CurDisplayType = formDisplayType.Edit AndAlso Not tblActivityClassification.ChangeTracker.State = ObjectState.Unchanged Then
                If Exists = True Then
                    dto = CType(LKbm.Current, dtoActivityClassificationLookup)
                Else
                    dto = New dtoActivityClassificationLookup
                    LKView.Add(dto)
                End If

                dto.ID = tblActivityClassification.ActivityClassification
                dto.ActivityClassificationDsc = tblActivityClassification.ActivityClassificationDsc

                'Hack - Next and previous to force super form to recognise that a record has been added and removed
                If LKbm.Position < LKbm.Count - 1 Then
                    LKbm.Position += 1
                    LKbm.Position -= 1
                Else
                    LKbm.Position -= 1
                    LKbm.Position += 1
                End If
            End If
            ' The lookup is refreshed before saving, so it already shows the new values if the
            ' save then throws.
            Using phwActivityClassification As New ActivityClassification(ConnectionKey)
                phwActivityClassification.UpdateActivityClassification(UpdateContext, tblActivityClassification)
            End Using
            Modified = False
            UpdateOK = True
        Catch ex As Exception
            CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            UpdateOK = False
        End Try
    End Function

    Private Sub DisplayData()
        Me.txtActivityClassificationDsc.Text = tblActivityClassification.ActivityClassificationDsc
        ' Assigning Text raises TextChanged, which sets Modified, so the flag is cleared only
        ' after the value is shown.
        Me.Modified = False
    End Sub

    Public Overrides Sub UpdateData()
        tblActivityClassification.ActivityClassificationDsc = Me.txtActivityClassificationDsc.Text
    End Sub

    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub
End Class
