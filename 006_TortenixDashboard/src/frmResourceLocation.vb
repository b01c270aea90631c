' Record card form for viewing and editing one resource location's description, built on
' frmRecordCardBase. Populate loads a record by ID, or makes a blank one, and keeps it in
' tblResourceLocation and RecordCardDTO. DisplayData then copies its description into the text
' box. Typing sets Modified, and UpdateData copies the text back into the record. ValidateData and
' UpdateOK pass that record to the ResourceLocation data layer, and UpdateOK also keeps the
' matching lookup list row in step.
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Tortenix.Manager.DataProxy

Public Class frmResourceLocation
    Inherits frmRecordCardBase

    Private tblResourceLocation As Tortenix.DataObject.Models.tblResourceLocation
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call DefineCommunicationAndExtractMenuItems("{ResourceLocationDsc}", "Resource Locations", Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblResourceLocation"))

        'Set change handlers
        AddHandler txtResourceLocationDsc.TextChanged, AddressOf FormDataChanged

        Me.ActiveControl = txtResourceLocationDsc
    End Sub

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ResourceLocation"
    End Sub

    Public Overrides Function Populate(DisplayType As formDisplayType, ID As Guid) As Guid
        CurDisplayType = DisplayType

        ' For a Guid, Nothing is the empty Guid, so an empty ID means a new, unsaved record.
        If ID = Nothing Then
            tblResourceLocation = New tblResourceLocation()
            Exists = False

            'set the padlock state
            PadlockExtender1.SetEnablePadlock(txtResourceLocationDsc, EnableType.P_Always_Lock)
        Else
            'grab the record from the database
            Try
                'sync the list values
                SyncLookupView(ID)

                'get the resource location
                Using da As New ResourceLocation(ConnectionKey)
                    tblResourceLocation = da.GetResourceLocation(ID)
                End Using

                Exists = True

                'set the padlock state
                PadlockExtender1.SetEnablePadlock(txtResourceLocationDsc, EnableType.P_Always_Unlock)
            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Resource Location")
                ' On a load failure this returns the empty Guid and skips DisplayData, so the form
                ' shows no record.
                Return Nothing
            End Try
        End If

        'Didnt find the resource location
        If tblResourceLocation Is Nothing Then
            tblResourceLocation = New tblResourceLocation()
            Exists = False
        End If

        'set the DTO
        RecordCardDTO = tblResourceLocation
        ' The returned ID comes from the record itself, so it may differ from the ID that was
        ' passed in.
        ID = tblResourceLocation.ResourceLocation

        'Display the data
        DisplayData()

        Return ID
    End Function

    Private Sub FormDataChanged(sender As Object, e As EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function ValidateData() As String

        'create the data layer
        Using Da As New ResourceLocation(ConnectionKey)
            'validate the record
            Return Da.ValidateResourceLocation(tblResourceLocation)

        End Using
    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try

            'update the records Value lookup table
            If CurDisplayType = formDisplayType.Display_Edit AndAlso tblResourceLocation.ChangeTracker.State <> ObjectState.Unchanged Then

                Dim Lookup As dtoResourceLocationLookup
                ' An existing record updates the current lookup row, while a new one appends a
                ' fresh row to the view.
                If Exists Then
                    Lookup = LKbm.Current
                Else
                    Lookup = New dtoResourceLocationLookup
                    LKView.Add(Lookup)
                End If

                Lookup.ID = tblResourceLocation.ResourceLocation
                Lookup.ResourceLocationDsc = tblResourceLocation.ResourceLocationDsc

                ' The position is moved and then set back to its saved value, so the current
                ' lookup row is the same afterwards.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            'save the data
            Using da As New ResourceLocation(ConnectionKey)
                da.UpdateResourceLocation(UpdateContext, tblResourceLocation)
            End Using

            Modified = False
            Return True

        Catch ex As Exception
            ' Any failure in the lookup update or the save returns False and leaves Modified as it
            ' was.
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function

    Private Sub DisplayData()

        txtResourceLocationDsc.Text = tblResourceLocation.ResourceLocationDsc

        ' Setting Text fires TextChanged, which sets Modified, so the flag is cleared after
        ' loading.
        Modified = False
    End Sub

    Public Overrides Sub UpdateData()
        ' ValidateData and UpdateOK read tblResourceLocation, so they see the typed text only
        ' after this has copied it in.
        tblResourceLocation.ResourceLocationDsc = txtResourceLocationDsc.Text
    End Sub

    Private Sub frmResourceLocation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

End Class
