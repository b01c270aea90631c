' Record card for editing one school type's description. Populate either starts a new
' tblSchoolType or loads one by ID, sets the description padlock, hands the record to the base
' class and shows it. Before saving, UpdateData copies the text box into the record and
' ValidateData asks the SchoolType data class for errors. UpdateOK then mirrors the change into
' the lookup grid's binding and persists it.
Imports CoreFunctions = Tortenix.CoreV4.CoreFunctions

Imports System.Data.Common

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars

Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Tortenix.IDataAccess.DataProxy


Public Class frmSchoolType

    ''' <summary>
    ''' The record currently shown; Populate replaces it and every other method reads or writes it.
    ''' </summary>
    Private tblSchoolType As tblSchoolType

    'Used to popluate the correct function key.  
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "SchoolType"
    End Sub

    Public Sub New()
        InitializeComponent()

        'Used to define the extract plugin functionality
        'Must be done before InitialiseFunction()
        DefineCommunicationAndExtractMenuItems("{SchoolTypeDsc}", "School Types", CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblSchoolType"))


        'Set any events for controls on the form
        AddHandler txtSchoolTypeDsc.TextChanged, AddressOf FormDataChanged
        Me.ActiveControl = txtSchoolTypeDsc
    End Sub



    ''' <summary>
    ''' An empty ID means a new record with the padlock set to prohibited; otherwise the record is
    ''' fetched and the padlock set to read-only. A load failure shows the error and returns
    ''' Guid.Empty without displaying anything.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As CoreV4.formDisplayType, ByVal ID As System.Guid) As System.Guid

        txtSchoolTypeDsc.Focus()

        CurDisplayType = DisplayType
        If ID = Guid.Empty Then
            'WE are trying to create a new item
            tblSchoolType = New tblSchoolType()
            Exists = False
            PadlockExtender1.SetEnablePadlock(txtSchoolTypeDsc, CoreV4.EnableType.Prohibited)
        Else
            Try
                SyncLookupView(ID)
                Using msg As New SchoolType(CoreV4.Common.ConnectionKey)
                    tblSchoolType = msg.GetSchoolType(ID)
                End Using

                Exists = True
                PadlockExtender1.SetEnablePadlock(txtSchoolTypeDsc, CoreV4.EnableType.ReadOnly)
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "School Type")
                Return Guid.Empty
            End Try
        End If

        ' If the fetch returned nothing, a blank record is used and Exists is cleared, though the
        ' padlock keeps the read-only setting from the branch above.
        If tblSchoolType Is Nothing Then
            tblSchoolType = New tblSchoolType()

            Exists = False
        End If

        Me.RecordCardDTO = tblSchoolType
        ID = tblSchoolType.SchoolType
        DisplayData()
        Return ID

    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub

    Public Overrides Function ValidateData() As String

        Using ein As New SchoolType(CoreV4.Common.ConnectionKey)
            Return (ein.ValidateSchoolType(tblSchoolType))
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try

            ' The lookup grid is updated only in Update mode and not for a record marked deleted;
            ' the save below runs in every case.
            If CurDisplayType = CoreV4.formDisplayType.Update AndAlso Not tblSchoolType.ChangeTracker.State = DataObject.Models.ObjectState.Deleted Then
                'Plug back into the DataGrid for Displaying
                Dim lkdto As dtoSchoolTypeLookup
                If Exists Then
                    lkdto = LKbm.Current
                Else
                    lkdto = New dtoSchoolTypeLookup
                    LKView.Add(lkdto)
                End If
                lkdto.ID = tblSchoolType.SchoolType
                lkdto.SchoolTypeDsc = tblSchoolType.SchoolTypeDsc

                ' The position moves forward, back and then to the saved value, so it ends where
                ' it started.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1 : LKbm.Position -= 1 : LKbm.Position = LKpos
            End If

            Using ein As New SchoolType(CoreV4.Common.ConnectionKey)
                ein.UpdateSchoolType(Me.UpdateContext, tblSchoolType)
            End Using

            ' Modified is cleared only after the save returns; an exception leaves it set and
            ' returns False.
            Modified = False
            Return True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function


    Private Sub DisplayData()

        txtSchoolTypeDsc.Text = tblSchoolType.SchoolTypeDsc
        ' Assigning the text fires TextChanged, which sets Modified through FormDataChanged, so
        ' the flag is reset here.
        Modified = False
    End Sub

    ''' <summary>
    ''' ValidateData and UpdateOK read tblSchoolType, not the text box, so they see an edit only
    ''' after this has copied it.
    ''' </summary>
    Public Overrides Sub UpdateData()
        tblSchoolType.SchoolTypeDsc = txtSchoolTypeDsc.Text
    End Sub


    Private Sub frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.InitialiseFunction()
    End Sub


End Class
