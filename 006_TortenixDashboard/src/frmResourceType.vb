' Provides a record card for one resource type. Populate loads or creates the record. DisplayData
' copies it into the description box and resource-group combo, and lists the resources that belong
' to it. UpdateData copies edits back before ValidateData and UpdateOK pass the record to the
' data-access class. An edit in either control sets Modified, which DisplayData and a successful
' UpdateOK clear.
Imports Tortenix
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid

Public Class frmResourceType
    Inherits frmRecordCardBase

    ''' <summary>
    ''' The record being edited; Populate sets it, and every other method reads or writes it.
    ''' </summary>
    Private tblResourceType As DataObject.Models.tblResourceType
    Private m_dtoResourceList As New List(Of dtoResourceLookup)


    Protected Overrides Sub SetFunctionKey()

        m_FunctionKey = "ResourceType"

    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DefineCommunicationAndExtractMenuItems("{ResourceTypeDsc}", "Resource Types", CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblResourceType"))

        ' The combo is filled here, before Populate, which checks its row count and may select its
        ' first row.
        Call ComboLookup.LookupResourceGroup(Me.cbxResourceGroup)

        AddHandler cbxResourceGroup.ValueChanged, AddressOf FormDataChanged
        AddHandler txtResourceTypeDsc.TextChanged, AddressOf FormDataChanged

        Me.ActiveControl = txtResourceTypeDsc

    End Sub

    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As System.Guid) As System.Guid

        CurDisplayType = DisplayType

        'If we are in Add mode, create a new tblResourceType object
        If ID = System.Guid.Empty Then

            ' An empty ID means add mode, so a fresh record is created instead of loading one.
            tblResourceType = New Tortenix.DataObject.Models.tblResourceType
            Exists = False
            Me.PadlockExtender1.SetEnablePadlock(txtResourceTypeDsc, EnableType.Always)


        Else
            'Editing or viewing - we require the ID passed into the Populate call 

            Try

                ' UpdateOK later treats LKbm.Current as this record's lookup row.
                SyncLookupView(ID)

                Using dao As New ResourceType(ConnectionKey)
                    tblResourceType = dao.GetResourceType(ID)
                End Using

                Exists = True
                Me.PadlockExtender1.SetEnablePadlock(txtResourceTypeDsc, EnableType.SaveCancel)

            Catch ex As Exception

                CoreFunctions.ShowErrorMessage(ex.Message, "Resource Type")
                ' Exit Function returns the default Guid, which is Guid.Empty, and leaves the
                ' previous record in place.
                Exit Function

            End Try

        End If


        ' Without groups the record cannot be given one, so no ID is returned, even after a
        ' successful load.
        If cbxResourceGroup.Rows.Count = 0 Then

            CoreFunctions.ShowErrorMessage("Please define one or more Resource Groups before adding Resource Types", "Resource Type")
            Return Guid.Empty

        End If

        ' If GetResourceType returned Nothing, the form falls back to add mode.
        If tblResourceType Is Nothing Then

            tblResourceType = New Tortenix.DataObject.Models.tblResourceType
            Exists = False

        End If

        RecordCardDTO = tblResourceType

        ' The returned ID is the record's own key, not necessarily the ID passed in.
        ID = tblResourceType.ResourceType
        DisplayData()
        txtResourceTypeDsc.Focus()

        Return ID

    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)

        Modified = True

    End Sub

    Public Overrides Function ValidateData() As String

        Using dao As New ResourceType(ConnectionKey)
            ValidateData = dao.ValidateResourceType(tblResourceType)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try

            ' The lookup list is refreshed only in Edit mode, and deleted records skip it, though
            ' they are still passed to UpdateResourceType.
            If CurDisplayType = formDisplayType.Edit Then
                'Update Look Up List To Reflect changes
                If tblResourceType.ChangeTracker.State = DataObject.Models.ObjectState.Deleted Then

                Else
                    Dim r As DataObject.dtoResourceTypeLookup

                    If Exists Then
                        ' An existing record reuses the current lookup row, while a new one
                        ' appends a row to the view.
                        r = CType(LKbm.Current, dtoResourceTypeLookup)
                    Else
                        r = New DataObject.dtoResourceTypeLookup
                        LKView.Add(r)
                    End If

                    With r
                        .ID = tblResourceType.ResourceType
                        .ResourceTypeDsc = tblResourceType.ResourceTypeDsc
                        .ResourceGroupDsc = cbxResourceGroup.Text
                        ' The category comes from the selected combo row's list object, so a row
                        ' must be active.
                        .ResourceCategoryDsc = cbxResourceGroup.ActiveRow.ListObject.ResourceCategoryDsc
                    End With

                    ' Moving the position away and back, then restoring it, prompts bound controls
                    ' to re-read the edited row.
                    Dim LKpos As Integer = LKbm.Position
                    LKbm.Position += 1
                    LKbm.Position -= 1
                    LKbm.Position = LKpos
                End If
            End If


            Using dao As New ResourceType(ConnectionKey)
                dao.UpdateResourceType(UpdateContext, tblResourceType)
            End Using

            Modified = False

            Return True

        Catch ex As Exception

            ' On failure Modified stays set, so the form still counts as changed.
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False

        End Try

    End Function

    Private Sub DisplayData()


        Dim rs As ComponentModel.BindingList(Of dtoResourceLookup)

        cbxResourceGroup.Value = tblResourceType.ResourceGroup
        txtResourceTypeDsc.Text = tblResourceType.ResourceTypeDsc

        ' A record with no group defaults to the first combo row, which Populate's row-count check
        ' guarantees exists.
        If tblResourceType.ResourceGroup = Nothing Then
            cbxResourceGroup.SelectedRow = cbxResourceGroup.Rows(0)
        End If

        'Populate the grid with all resources of the current type, as long as the resource type
        'has been saved

        If tblResourceType.ChangeTracker.State <> DataObject.Models.ObjectState.Added Then

            Using dao As New Resource(ConnectionKey)
                rs = New ComponentModel.BindingList(Of dtoResourceLookup)(dao.ResourceLookup(False, "ResourceType", tblResourceType.ResourceType))
            End Using

        Else

            rs = Nothing

        End If

        bsResources.DataSource = rs

        ' Cleared last because the control assignments above raise the change events that set
        ' Modified.
        Modified = False

    End Sub

    Public Overrides Sub UpdateData()

        tblResourceType.ResourceTypeDsc = txtResourceTypeDsc.Text
        tblResourceType.ResourceGroup = cbxResourceGroup.Value

    End Sub

    Private Sub frmResourceType_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Private Sub dgResource_DoubleClick(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgResource.DoubleClickRow
        Dim frmR As New frmResource
        ' Opens the resource's own card, using the ID cell of the double-clicked row.
        frmR.Display(CType(e.Row.Cells.Item("ID").Value, Guid))
    End Sub
End Class
