' Edits one register key record on a record-card form. Populate loads the record by ID, or starts
' a blank one, into the shared tblRegisterKey field, and DisplayData copies it into the controls.
' UpdateData copies the controls back into that object, and UpdateOK saves it through RegisterKey.
' In Edit mode UpdateOK also mirrors the changed values into the lookup list. Any edit to a bound
' control sets Modified.
Imports Infragistics.Shared
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class frmRegisterKey
    Inherits Dashboard.frmRecordCardBase

    ''' <summary>
    ''' Holds the record being edited. Populate replaces it, and DisplayData, UpdateData and
    ''' UpdateOK all read or write this same instance.
    ''' </summary>
    Dim tblRegisterKey As DataObject.Models.tblRegisterKey

#Region " Dialogue Built / Destroy "
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "RegisterKey"
    End Sub

    Public Sub New()
        InitializeComponent()

        Me.DefineCommunicationAndExtractMenuItems("{RegisterKeyDsc}", "Register Keys", CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblRegisterKey"))

        'Add control handler 'client changed' routine
        AddHandler txtRegisterKeyDsc.TextChanged, AddressOf Me.FormDataChanged
        AddHandler txtRegisterKeyCodes.TextChanged, AddressOf Me.FormDataChanged
        AddHandler chkbxPresent.CheckedChanged, AddressOf Me.FormDataChanged
        AddHandler cbxColor.ValueChanged, AddressOf Me.FormDataChanged
        AddHandler chkChargeable.CheckedChanged, AddressOf Me.FormDataChanged

        ' The colour drop-down lists web colour names. UpdateData later stores the chosen name as
        ' Colour and derives ColourHex from it.
        Dim WebColourList As WebColorsCollection
        WebColourList = New WebColorsCollection()
        cbxColor.DataSource = WebColourList
        cbxColor.DisplayLayout.Bands(0).ColHeadersVisible = False
        cbxColor.DropDownWidth = cbxColor.Width
        cbxColor.DisplayLayout.Grid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn


        ActiveControl = txtRegisterKeyDsc

    End Sub
#End Region

#Region " Base Class Overrides"
    Public Overrides Function Populate(ByVal DisplayType As Tortenix.CoreV4.formDisplayType, ByVal ID As Guid) As Guid

        txtRegisterKeyDsc.Focus()

        'Set the display type
        Me.CurDisplayType = DisplayType

        'Check if adding a record
        If ID = Nothing Then

            ' ID = Nothing is a comparison against Guid.Empty, so an empty Guid opens a new,
            ' unsaved record with Exists False and the description made mandatory.
            tblRegisterKey = New tblRegisterKey()
            Exists = False

            'Set padlock
            PadlockExtender1.SetEnablePadlock(txtRegisterKeyDsc, Tortenix.CoreV4.EnableType.Must_Enter)

        Else  'retrieving for edit, update or view

            'Get register key
            Try

                Me.SyncLookupView(ID)

                Using rk = New RegisterKey(ConnectionKey)
                    tblRegisterKey = rk.GetRegisterKey(ID)
                End Using
                Exists = True

                'Set padlock
                PadlockExtender1.SetEnablePadlock(txtRegisterKeyDsc, Tortenix.CoreV4.EnableType.Protected)

            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "RegisterKey")
                ' Returning Nothing yields Guid.Empty. The controls are not refreshed, so they
                ' keep whatever they showed before.
                Return Nothing
            End Try

        End If

        'Add empty or extracted record
        If tblRegisterKey Is Nothing Then
            ' If GetRegisterKey returns Nothing, the form falls back to a blank record and treats
            ' it like an add.
            tblRegisterKey = New tblRegisterKey()
            Exists = False
        End If

        Me.RecordCardDTO = tblRegisterKey
        ' The returned ID comes from the loaded or new object's key, not from the caller's
        ' argument.
        ID = tblRegisterKey.RegisterKey

        Me.DisplayData()

        ' The all-F key is treated as the master record. Its description, Present and Chargeable
        ' are locked, while the key codes and colour stay editable.
        If ID = Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF") Then
            'master
            txtRegisterKeyDsc.Enabled = False
            chkbxPresent.Enabled = False
            chkChargeable.Enabled = False

        Else
            txtRegisterKeyDsc.Enabled = True
            chkbxPresent.Enabled = True
            chkChargeable.Enabled = True
        End If

        'Return ID
        Return ID

    End Function

    Private Sub FormDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Mark the form contents as changed
        Modified = True
    End Sub

    Public Overrides Function ValidateData() As String

        'No Validation
        Return ""

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try

            ' The lookup list is only updated in Edit mode and only when the change tracker
            ' reports a change. The database save below runs in every case.
            If CurDisplayType = Tortenix.CoreV4.formDisplayType.Edit AndAlso Not (tblRegisterKey.ChangeTracker.State = ObjectState.Unchanged) Then

                'Get the associated data object/DTO and update using the update context. This ensures
                'that updates made elsewhere are not overwritten.
                Dim NewItem As dtoRegisterKeyLookup

                ' An existing record updates the lookup item at the current position. A new one is
                ' appended to LKView instead.
                If Exists = True Then
                    NewItem = LKbm.Current
                Else
                    NewItem = New dtoRegisterKeyLookup()
                    LKView.Add(NewItem)
                End If

                NewItem.ID = tblRegisterKey.RegisterKey
                NewItem.RegisterKeyDsc = tblRegisterKey.RegisterKeyDsc
                NewItem.RegisterKeyChar = tblRegisterKey.RegisterKeyChar
                NewItem.Present = tblRegisterKey.Present
                NewItem.Colour = tblRegisterKey.Colour

                ' Position is stepped forward and back, then set to the saved LKpos, so it always
                ' ends on the item it started from.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position = LKbm.Position + 1
                LKbm.Position = LKbm.Position - 1
                LKbm.Position = LKpos
            End If

            ' On failure the error is shown and False is returned. Modified stays True because the
            ' reset below is skipped.
            Using rk As New RegisterKey(ConnectionKey)
                rk.UpdateRegisterKey(UpdateContext, tblRegisterKey)
            End Using

            Modified = False
            Return True

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Modified is cleared last because setting the controls fires the change handlers, which would
    ''' otherwise mark the freshly loaded record as edited.
    ''' </summary>
    Private Sub DisplayData()


        'Connect the forms GUI controllers to the data object
        With tblRegisterKey
            Me.txtRegisterKeyDsc.Text = .RegisterKeyDsc
            Me.txtRegisterKeyCodes.Text = .RegisterKeyChar
            Me.chkbxPresent.Checked = .Present
            Me.cbxColor.Value = .Colour
            Me.chkChargeable.Checked = .Chargeable
        End With


        'Mark the form to indicated that there are no unsaved changes
        Me.Modified = False


    End Sub

    Public Overrides Sub UpdateData()
        'Copy data from form data controls to the current sub-form data object

        'Copy all data here
        With tblRegisterKey
            .RegisterKeyDsc = txtRegisterKeyDsc.Text
            .RegisterKeyChar = txtRegisterKeyCodes.Text
            .Present = chkbxPresent.Checked
            ' The colour is read from the combo's Text here, while DisplayData writes the combo's
            ' Value.
            .Colour = cbxColor.Text
            .Chargeable = chkChargeable.Checked
            ' Color.FromName gives zero RGB for a name it doesn't know, so such a name produces
            ' "#000000".
            .ColourHex = ColorToHexString(System.Drawing.Color.FromName(cbxColor.Text))
        End With

    End Sub
#End Region

#Region " Control Events "
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.InitialiseFunction()
    End Sub

    ''' <summary>
    ''' Builds "#RRGGBB" with uppercase hex digits. Hex does not pad, so a one-digit component gets
    ''' a leading zero. For example, Red gives R=255→"FF" and G=B=0→"00", which makes "#FF0000".
    ''' </summary>
    Private Function ColorToHexString(c As Color) As String
        Dim s1 As String = Hex(c.R)
        Dim s2 As String = Hex(c.G)
        Dim s3 As String = Hex(c.B)
        If s1.Length = 1 Then
            s1 = "0" & s1
        End If
        If s2.Length = 1 Then
            s2 = "0" & s2
        End If
        If s3.Length = 1 Then
            s3 = "0" & s3
        End If

        Dim hexValue As String = "#" & s1 & s2 & s3
        Return hexValue
    End Function
#End Region

End Class
