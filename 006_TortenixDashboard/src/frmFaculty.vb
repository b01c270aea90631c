' Edits one faculty record, which holds only a description, on a record card form. Populate
' fetches the entity through a Faculty data object or starts a blank one. DisplayData shows it and
' refreshes the menu, and UpdateData copies the text box back. UpdateOK then updates the lookup
' list and saves. Text edits set Modified through FormDataChanged, and the flag is cleared after
' display and after a successful save.
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class frmFaculty
    Inherits frmRecordCardBase
    Private tblFaculty As DataObject.Models.tblFaculty

#Region "FormSetUp"
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Faculty"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        DefineCommunicationAndExtractMenuItems("{FacultyDsc}", "Faculties",
                                               CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblFaculty"))

        AddHandler txtFacultyDsc.TextChanged, AddressOf FormDataChanged

        ActiveControl = txtFacultyDsc

    End Sub

    Public Overrides Function Populate(DisplayType As CoreV4.formDisplayType, ID As Guid) As Guid
        CurDisplayType = DisplayType

        'Initialising a new faculty
        If ID = Guid.Empty Then
            tblFaculty = New DataObject.Models.tblFaculty

            Exists = False
            ' A new record gets padlock type Never and a loaded one gets Modify. The choice
            ' follows whether an ID was passed in.
            Padlockextender1.SetEnablePadlock(txtFacultyDsc, CoreV4.EnableType.Never)
        Else
            Try
                SyncLookupView(ID)
                Using db As New Faculty(CoreV4.Common.ConnectionKey)
                    tblFaculty = db.GetFaculty(ID)

                End Using
                Exists = True

                Padlockextender1.SetEnablePadlock(txtFacultyDsc, CoreV4.EnableType.Modify)
            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Faculty")
                ' On a load error DisplayData is never reached, so the controls keep their earlier
                ' contents, and the caller receives Guid.Empty.
                Return Nothing
            End Try
        End If

        If tblFaculty Is Nothing Then
            tblFaculty = New DataObject.Models.tblFaculty
            Exists = False
        End If

        ' ID is replaced with the entity's own key, and that key is what the caller gets back.
        ID = tblFaculty.Faculty
        RecordCardDTO = tblFaculty

        DisplayData()

        Return ID
    End Function

    Private Sub FormDataChanged(sender As Object, e As EventArgs)
        Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        Using chk As New Faculty(Tortenix.CoreV4.Common.ConnectionKey)
            Return chk.ValidateFaculty(tblFaculty)
        End Using
    End Function

    Public Overrides Function UpdateOK() As Boolean
        Try
            ' The lookup list is touched only on a card opened over the console's list and never for
            ' a record marked deleted. Existing rows are edited in place and new ones are appended.
            If CurDisplayType = CoreV4.formDisplayType.Properties AndAlso tblFaculty.ChangeTracker.State <> ObjectState.Deleted Then
                Dim dtoRow As dtoFacultyLookup

                'Does the record exist in the current DataTable?
                If Exists = True Then
                    ' This takes LKbm's current row as this record's row, so the binding manager
                    ' must already be positioned on it when the card saves.
                    dtoRow = LKbm.Current
                Else
                    dtoRow = New dtoFacultyLookup
                    LKView.Add(dtoRow)
                End If
                dtoRow.ID = tblFaculty.Faculty
                dtoRow.FacultyDsc = tblFaculty.FacultyDsc

                'Update the BindingManagers
                Dim LKpos As Integer = LKbm.Position
                ' Moving forward and back and then restoring LKpos keeps the same row current
                ' while bound views re-read the changed fields.
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            'Update the database
            Using da As New Faculty(Tortenix.CoreV4.Common.ConnectionKey)
                da.UpdateFaculty(UpdateContext, tblFaculty)
            End Using

            ' Reached only if UpdateFaculty does not throw. A failed save returns False with
            ' Modified still set.
            Modified = False

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Private Sub DisplayData()
        txtFacultyDsc.Text = tblFaculty.FacultyDsc

        ' Setting the text fires TextChanged and sets Modified, so the flag is reset before
        ' SetMenu runs.
        Modified = False
        SetMenu()
    End Sub

    Public Overrides Sub UpdateData()
        ' Only the description is copied back. Nothing else on the entity is changed by this form.
        tblFaculty.FacultyDsc = txtFacultyDsc.Text
    End Sub

    Private Sub frmFaculty_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub
#End Region

End Class
