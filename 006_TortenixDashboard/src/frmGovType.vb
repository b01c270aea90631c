' A record card form for viewing and editing one governor type, which holds a single description.
' Populate either creates a blank record or loads an existing one by ID. DisplayData then shows
' the description in the text box, and any edit to that text sets Modified. UpdateData copies the
' text back into the held record, which ValidateData checks and UpdateOK saves. After saving,
' UpdateOK mirrors the record into the lookup list.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports System.Xml.XPath

Imports Tortenix.Data
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports System.ComponentModel

Public Class frmGovType
    Inherits frmRecordCardBase
    Private tblGovType As tblGovType

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "GovType"
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        MyBase.DefineCommunicationAndExtractMenuItems("{GovTypeDsc}", "Governor Types", Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblGovType"))

        'Add any initialization after the InitForm() call.

        'Add event handlers for data changes
        AddHandler txtGovTypeDsc.TextChanged, AddressOf FormDataChanged

        ActiveControl = txtGovTypeDsc

    End Sub

    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As System.Guid) As System.Guid

        txtGovTypeDsc.Focus()
        CurDisplayType = DisplayType

        ' An empty ID means a new record, so its description is fully editable. A loaded record
        ' gets only read access through the padlock.
        If ID = Guid.Empty Then
            tblGovType = New tblGovType
            Exists = False
            PadlockExtender1.SetEnablePadlock(txtGovTypeDsc, CoreV4.EnableType.AllowAll)
        Else
            Try
                Me.SyncLookupView(ID)

                Using objGovType As New GovType(Common.ConnectionKey)
                    tblGovType = objGovType.GetGovType(ID)
                End Using
                Exists = True
                PadlockExtender1.SetEnablePadlock(txtGovTypeDsc, CoreV4.EnableType.AllowRead)
            Catch ex As Exception
                ' Leaving here returns Guid.Empty, the default value of the function's result.
                CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Governor Type")
                Exit Function
            End Try
        End If

        ' A lookup that comes back with Nothing is treated as a new, unsaved record.
        If tblGovType Is Nothing Then
            tblGovType = New tblGovType
            Exists = False
        End If

        ID = tblGovType.GovType
        Me.RecordCardDTO = tblGovType
        DisplayData()

        Populate = ID

    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function UpdateOK() As Boolean
        Dim objDTO As dtoGovTypeLookup
        Try
            ' The deleted state is read before the save, so the lookup refresh below follows the
            ' state the record was submitted with.
            Dim bDeleted As Boolean = (tblGovType.ChangeTracker.State = ObjectState.Deleted)

            Using objGovType As New GovType(Common.ConnectionKey)
                objGovType.UpdateGovType(Me.UpdateContext, tblGovType)
            End Using

            ' The lookup list is only kept in step in Edit mode, and deleted records are left out.
            ' A new record is appended to the list, while an existing one updates the current
            ' item.
            If Me.CurDisplayType = formDisplayType.Edit Then
                If Not bDeleted Then
                    If Exists Then
                        objDTO = LKbm.Current
                    Else
                        objDTO = New dtoGovTypeLookup
                        LKView.Add(objDTO)
                    End If
                    objDTO.ID = tblGovType.GovType
                    objDTO.GovTypeDsc = tblGovType.GovTypeDsc
                    ' Moving forward, back and then to the saved position makes the binding
                    ' manager re-read the changed item, and leaves the selection where it was.
                    Dim LKpos As Integer = LKbm.Position
                    LKbm.Position += 1
                    LKbm.Position -= 1
                    LKbm.Position = LKpos
                End If
            End If

            Modified = False

            Return True
        Catch ex As Exception
            CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function

    Private Sub DisplayData()
        txtGovTypeDsc.Text = tblGovType.GovTypeDsc

        ' Setting Text fires TextChanged, which sets Modified, so the flag is cleared after
        ' loading.
        Modified = False
    End Sub

    Public Overrides Sub UpdateData()
        ' The description is the only field copied from the form.
        tblGovType.GovTypeDsc = txtGovTypeDsc.Text
    End Sub

    Public Overrides Function ValidateData() As String
        Using objGoverType As New GovType(Common.ConnectionKey)
            Return objGoverType.ValidateGovType(tblGovType)
        End Using
    End Function

    Private Sub frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        InitialiseFunction()

    End Sub

End Class
