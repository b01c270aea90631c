Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class frmParentRelationshipType

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        'set up events so that we know when the form data has changed

        AddHandler txtRelationshipTypeDsc.TextChanged, AddressOf FormDataChanged
        ' The handlers are attached after InitializeComponent, so the designer's initial values do
        ' not mark the form modified.
        AddHandler chkAvailableOnline.CheckedChanged, AddressOf FormDataChanged
        ActiveControl = txtRelationshipTypeDsc

    End Sub

#End Region

#Region "Variables"
    Dim tblRelationshipType As Tortenix.DataObject.Models.tblRelationshipType

#End Region

#Region "Form overrides"

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "RelationshipType"
    End Sub

    Public Overrides Function Populate(ByVal DisplayType As CoreV4.formDisplayType, ByVal ID As System.Guid) As System.Guid

        txtRelationshipTypeDsc.Focus()

        'Sets up form state depending on calling state
        CurDisplayType = DisplayType

        'Initialise tables
        If ID = Guid.Empty Then
            tblRelationshipType = New Tortenix.DataObject.Models.tblRelationshipType
            Exists = False
            PadlockExtender1.SetEnablePadlock(txtRelationshipTypeDsc, EnableType.Enab_Add)
        Else

            Try
                SyncLookupView(ID)

                Using pt As New RelationshipType(Common.ConnectionKey)
                    tblRelationshipType = pt.GetRelationshipType(ID)
                End Using
                Exists = True


                PadlockExtender1.SetEnablePadlock(txtRelationshipTypeDsc, EnableType.Enab_Edit)

            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "RelationshipType")
                ' Leaving here returns Guid.Empty, and neither the DTO nor the display is set up.
                Exit Function
            End Try

        End If


        'Fills the dto in the case where a new record is being added.
        If tblRelationshipType Is Nothing Then
            ' A load that finds no row falls back to a blank new record.
            tblRelationshipType = New Tortenix.DataObject.Models.tblRelationshipType
            Exists = False
        End If

        'sets up the ID if ID = Guid.Empty
        ID = tblRelationshipType.RelationshipType

        'sets up recordcard dto.

        RecordCardDTO = tblRelationshipType

        DisplayData()

        ' For a new record this is the key held by the freshly created model, not the Guid.Empty
        ' passed in.
        Return ID

    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'sets Modified to true if any data on the form is changed.

        Modified = True

    End Sub

    Public Overrides Function UpdateOK() As Boolean

        Try
            Dim dtoRelationshipTypeLookup As dtoRelationshipTypeLookup
            If CurDisplayType = formDisplayType.Edit Then
                ' The lookup is only touched when the model has tracked changes, but the save
                ' below always runs.
                If tblRelationshipType.ChangeTracker.State <> DataObject.Models.ObjectState.Unchanged Then

                    If Exists Then
                        'Update the current information in the lookup.
                        dtoRelationshipTypeLookup = CType(LKbm.Current, dtoRelationshipTypeLookup)
                    Else
                        'Add new information to the lookup.
                        dtoRelationshipTypeLookup = New dtoRelationshipTypeLookup
                        LKView.Add(dtoRelationshipTypeLookup)
                    End If

                    'Required for lookup to be synced correctly.
                    dtoRelationshipTypeLookup.ID = tblRelationshipType.RelationshipType
                    dtoRelationshipTypeLookup.RecordDsc = tblRelationshipType.RelationshipTypeDsc
                    dtoRelationshipTypeLookup.AvailableOnline = tblRelationshipType.AvailableOnline

                    ' Stepping the position off and back makes the lookup re-read the current row,
                    ' so the edited values show in the list.
                    Dim LKpos As Integer = LKbm.Position
                    LKbm.Position += 1
                    LKbm.Position -= 1
                    LKbm.Position = LKpos

                End If
            End If

            'Call class method to update the RelationshipType.

            Using pt As New RelationshipType(Common.ConnectionKey)
                pt.UpdateRelationshipType(UpdateContext, tblRelationshipType)
            End Using

            ' Clear the Modified flag
            Modified = False

            UpdateOK = True

        Catch ex As Exception
            ' Any save error is reported here. Modified stays True, so the entry is not treated
            ' as saved.
            CoreFunctions.ShowErrorMessage(ex.Message, "RelationshipType")
            UpdateOK = False
        End Try

    End Function

    Private Sub DisplayData()

        'Performs the data to form mapping
        txtRelationshipTypeDsc.Text = tblRelationshipType.RelationshipTypeDsc
        chkAvailableOnline.Checked = tblRelationshipType.AvailableOnline


        ' Filling the controls fires the change handlers, so Modified is cleared only after every
        ' field is set.
        Modified = False

    End Sub

    Public Overrides Sub UpdateData()

        ' ValidateData and UpdateOK read only the model, so form values reach them through this
        ' copy.
        tblRelationshipType.RelationshipTypeDsc = txtRelationshipTypeDsc.Text
        tblRelationshipType.AvailableOnline = chkAvailableOnline.Checked

    End Sub

    Public Overrides Function ValidateData() As String

        Using pt As New RelationshipType(Common.ConnectionKey)
            ValidateData = pt.ValidateRelationshipType(tblRelationshipType)
        End Using

    End Function

#End Region

    Private Sub frm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        'Load options and initialise form
        InitialiseFunction()

    End Sub

End Class
