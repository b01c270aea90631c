' Windows form that edits one remission record, held in the tblRemission field. Populate loads an
' existing record or creates a new one, exposes it as RecordCardDTO and calls DisplayData to copy
' its values into the controls. UpdateData copies the controls back into the record, ValidateData
' passes the record to a Remission object, and UpdateOK saves it and refreshes the lookup list.
' Change handlers added in the constructor set Modified, and DisplayData and a successful UpdateOK
' clear it. Populate must run before the other methods, because the record is Nothing until then.
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.CoreFunctions

Imports Tortenix.DataObject

Imports System.Drawing
Imports Tortenix.DataObject.Models

Public Class frmRemission
#Region "Class Variables"
    ''' <summary>
    ''' The record being edited. It is Nothing until Populate assigns it, and DisplayData,
    ''' UpdateData and ValidateData all read it without checking.
    ''' </summary>
    Dim tblRemission As tblRemission
#End Region

#Region "Overrides"
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Remission"
    End Sub
#End Region

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DefineCommunicationAndExtractMenuItems("{RemissionDsc}", "Remissions", CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblRemission"))

        'Add any handlers for change events - sets modified to true
        AddHandlers()


        ActiveControl = txtRemissionDsc

        ' The online checkbox is shown only when the portal parameter for this connection asks for
        ' remission info. UpdateData still writes its state back when it is hidden.
        Me.chkAvailableOnline.Visible = ParameterPortal.tblParameterPortal(Common.ConnectionKey).RequestRemissionInfo

    End Sub

    Public Overrides Function Populate(DisplayType As formDisplayType, ID As System.Guid) As System.Guid
        ' populates the form based on the display. When display type is InsertRecord, this is the first
        ' entry into the data entry.

        CurDisplayType = DisplayType

        ' An empty Guid means a new record: a fresh instance is created, Exists is False and the
        ' description stays editable.
        If ID = Guid.Empty Then
            tblRemission = New tblRemission
            Exists = False
            'set txtremission to editable
            Me.PadlockExtender1.SetEnablePadlock(Me.txtRemissionDsc, EnableType.Enabled)
        Else
            Try

                ' For an existing record, the lookup view is moved to this ID before loading, and
                ' the description is locked. If loading fails, the error is shown and the function
                ' returns the default Guid without displaying anything.
                Me.SyncLookupView(ID)

                Using remobj As New Remission(Common.ConnectionKey)
                    tblRemission = remobj.GetRemission(ID)
                End Using

                Exists = True
                'set txtremission to not editable
                Me.PadlockExtender1.SetEnablePadlock(Me.txtRemissionDsc, EnableType.Disabled)

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Remissions")
                Exit Function
            End Try
        End If

        ' A load that gives back Nothing is treated like a new record, so the steps below always
        ' have an instance.
        If tblRemission Is Nothing Then
            tblRemission = New tblRemission
            Exists = False
        End If

        RecordCardDTO = tblRemission

        ' The returned ID is read from the record, not taken from the argument.
        ID = tblRemission.Remission

        DisplayData()

        Return ID

    End Function

    Private Sub FormDataChanged(sender As Object, e As System.EventArgs)
        ' Called when a field changes on the screen. Flag the form as modified
        Me.Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        ' validates data on the screen vs what is currently on the screen.

        Using BOB As New Remission(Common.ConnectionKey)
            ' Validation works on the record's fields, so screen values are included only after
            ' UpdateData has copied them across.
            Return BOB.ValidateRemission(tblRemission)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean
        ' assumes validation has taken place. Clicking of OK button
        ' code to update the tables here.

        Try

            Using remobj As New Remission(Common.ConnectionKey)
                remobj.UpdateRemission(UpdateContext, tblRemission)
            End Using

            ' In select display, the lookup list is kept in step with the save. An existing record
            ' updates the current row, and a new one is added as a new row.
            If CurDisplayType = CoreV4.formDisplayType.frmDisplaySelect Then

                Dim dto As dtoRemissionLookup

                If Me.Exists Then
                    dto = CType(LKbm.Current, dtoRemissionLookup)
                Else
                    dto = New dtoRemissionLookup
                    Me.LKView.Add(dto)
                End If

                'update the properties
                dto.ID = tblRemission.Remission
                dto.RemissionDsc = tblRemission.RemissionDsc

                ' Moving the position away and back makes the binding manager refresh the current
                ' row. On the last row it steps back first, because there is no row after it. For
                ' example, with Count 5 and Position 4, it goes to 3 and then back to 4.
                If LKbm.Position = LKbm.Count - 1 Then
                    LKbm.Position -= 1
                    LKbm.Position += 1
                Else
                    LKbm.Position += 1
                    LKbm.Position -= 1
                End If

            End If

            Modified = False

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function

    Private Sub DisplayData()

        'Display all the details of the class for the screen elements
        txtRemissionDsc.Text = tblRemission.RemissionDsc
        Me.chkLimitToFirst.Checked = tblRemission.LimitRemissionToFirstOfType
        Me.chkAvailableOnline.Checked = tblRemission.AvailableOnLine

        ' Only the codes "P" and "V" are handled; any other code leaves both radio buttons and
        ' value boxes untouched.
        Select Case tblRemission.RemissionType
            Case "P"
                Me.rdoPercentage.Checked = True
                Me.txtConsistentTypePercentage.Value = tblRemission.RemissionValue
            Case "V"
                rdoValue.Checked = True
                Me.txtConsistentTypeValue.Value = tblRemission.RemissionValue
        End Select

        ' A value of 0 means there is no year limit, so the year box is hidden and the checkbox
        ' cleared.
        If tblRemission.LimitRemissionToMaxYear = 0 Then
            Me.chkLimRem.Checked = False
            Me.numLimitYear.Visible = False
        Else
            Me.chkLimRem.Checked = True
            Me.numLimitYear.Value = tblRemission.LimitRemissionToMaxYear
        End If

        ' Setting the controls above fires their change handlers, so Modified is cleared only
        ' after all of them are set.
        Modified = False

    End Sub

    Public Overrides Sub UpdateData()
        'adds the screen data into the class values

        tblRemission.RemissionDsc = txtRemissionDsc.Text
        tblRemission.RemissionCat = "C"


        ' If neither radio button is checked, the stored type and value stay as they were.
        If rdoPercentage.Checked Then
            tblRemission.RemissionType = "P"
            tblRemission.RemissionValue = txtConsistentTypePercentage.Value
        End If

        If rdoValue.Checked Then
            tblRemission.RemissionType = "V"
            tblRemission.RemissionValue = txtConsistentTypeValue.Value
        End If

        tblRemission.LimitRemissionToFirstOfType = chkLimitToFirst.Checked

        tblRemission.LimitRemissionToMaxYear = numLimitYear.Value

        ' When the checkbox is unchecked, 0 is stored, which is the same no-limit marker that
        ' DisplayData reads.
        If Me.chkLimRem.Checked Then
            tblRemission.LimitRemissionToMaxYear = numLimitYear.Value
        Else
            tblRemission.LimitRemissionToMaxYear = 0
        End If

        tblRemission.AvailableOnLine = Me.chkAvailableOnline.Checked

    End Sub
    Private Sub chkLimRem_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkLimRem.CheckedChanged

        If Me.chkLimRem.Checked Then
            Me.numLimitYear.Visible = True
        Else
            Me.numLimitYear.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Each radio button reacts only when it becomes checked, because unchecking the other one also
    ''' raises this event.
    ''' </summary>
    Private Sub rdoValue_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoValue.CheckedChanged
        If rdoValue.Checked Then
            Me.txtConsistentTypePercentage.Visible = False
            Me.txtConsistentTypeValue.Visible = True
        End If
    End Sub

    Private Sub rdoPercentage_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoPercentage.CheckedChanged
        If Me.rdoPercentage.Checked Then
            Me.txtConsistentTypePercentage.Visible = True
            Me.txtConsistentTypeValue.Visible = False
        End If
    End Sub

    Private Sub frmRemission_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' Every editable control is routed to FormDataChanged, so any edit marks the form as modified.
    ''' </summary>
    Private Sub AddHandlers()

        AddHandler txtRemissionDsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtConsistentTypeValue.ValueChanged, AddressOf FormDataChanged
        AddHandler txtConsistentTypePercentage.ValueChanged, AddressOf FormDataChanged

        AddHandler rdoPercentage.CheckedChanged, AddressOf FormDataChanged
        AddHandler rdoValue.CheckedChanged, AddressOf FormDataChanged

        AddHandler chkLimitToFirst.CheckedChanged, AddressOf FormDataChanged
        AddHandler numLimitYear.ValueChanged, AddressOf FormDataChanged

        AddHandler chkAvailableOnline.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkLimRem.CheckedChanged, AddressOf FormDataChanged

        AddHandler numLimitYear.ValueChanged, AddressOf FormDataChanged

    End Sub

End Class
