' Edits one genre record on a record card form built on frmRecordCardBase. It follows the same
' cycle as the other record cards: Populate loads or creates a tblGenre through the Genre data
' class and shows its single description, and edits set Modified. UpdateData writes the box back,
' and UpdateOK saves through Genre.UpdateGenre. In Edit mode, UpdateOK first mirrors the ID and
' description into the lookup list. ValidateData makes no check of its own.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Public Class frmGenre
    Inherits frmRecordCardBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Genre"
    End Sub

    ''' <summary>
    ''' The genre being edited. Populate assigns it, and every later method reads it.
    ''' </summary>
    Private tblGenre As Tortenix.DataObject.Models.tblGenre

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DefineCommunicationAndExtractMenuItems("{GenreDsc}", "Genres", Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblGenre"))

        ' Only the description box exists, so it is the only control that marks the form modified.
        AddHandler txtGenreDsc.TextChanged, AddressOf FormDataChanged

        Me.ActiveControl = txtGenreDsc

    End Sub

    Public Overrides Function Populate(DisplayType As CoreV4.formDisplayType, ID As Guid) As Guid
        ' Focus is requested before anything loads, and the constructor has already made this box
        ' the active control.
        Me.txtGenreDsc.Focus()
        CurDisplayType = DisplayType

        ' A new record keeps the description unlocked, while a stored one gets it padlocked.
        If ID = Guid.Empty Then
            'New
            tblGenre = New Tortenix.DataObject.Models.tblGenre
            Me.Exists = False
            Me.PadlockExtender1.SetEnablePadlock(Me.txtGenreDsc, CoreV4.EnableType.Enable)
        Else
            Try
                Me.SyncLookupView(ID)
                'Get the Genre DTO 
                Using tblData As New Genre(CoreV4.Common.ConnectionKey)
                    tblGenre = tblData.GetGenre(ID)
                End Using

                'Set the Read Only property
                Me.Exists = True
                Me.PadlockExtender1.SetEnablePadlock(Me.txtGenreDsc, CoreV4.EnableType.Disable)
            Catch ex As Exception
                Call CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "EthnicGroup")
                ' If loading fails, Nothing returns as Guid.Empty and the boxes are left unfilled.
                Return Nothing
            End Try
        End If

        ' A missing record becomes a fresh blank genre, treated as not existing.
        If tblGenre Is Nothing Then
            tblGenre = New Tortenix.DataObject.Models.tblGenre
            Me.Exists = False
        End If

        MyBase.RecordCardDTO = tblGenre
        ' The caller receives the record's own Genre value rather than the ID it passed in.
        ID = tblGenre.Genre
        DisplayData()

        Return ID

    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        Return ""
    End Function

    Public Overrides Function UpdateOK() As Boolean
        'Update the DTO and save
        Try
            ' Skipped outside Edit mode or for a deleted record. Otherwise the current row is
            ' reused for an existing genre, or a new row is added for a new one.
            If CurDisplayType = CoreV4.formDisplayType.Edit AndAlso Not tblGenre.ChangeTracker.State = DataObject.Models.ObjectState.Deleted Then
                Dim ActiveLKRow As DataObject.dtoGenreLookup
                If Exists Then
                    ActiveLKRow = LKbm.Current
                Else
                    ActiveLKRow = New Tortenix.DataObject.dtoGenreLookup
                    LKView.Add(ActiveLKRow)
                End If
                ActiveLKRow.ID = tblGenre.Genre
                ' Genre lookup rows hold the text in RecordDsc, unlike funding rows.
                ActiveLKRow.RecordDsc = tblGenre.GenreDsc
                ' Stepping forward and back refreshes the edited row. On the last row the forward
                ' step stays put and the back step leaves it, so the position is put back after.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position = LKbm.Position + 1
                LKbm.Position = LKbm.Position - 1
                LKbm.Position = LKpos
            End If

            Using tblData As New Genre(CoreV4.Common.ConnectionKey)
                tblData.UpdateGenre(UpdateContext, tblGenre)
            End Using

            ' Reached only when UpdateGenre throws nothing. A failure returns False with Modified
            ' still set.
            Me.Modified = False
            UpdateOK = True

        Catch ex As Exception
            Call CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Private Sub DisplayData()
        Me.txtGenreDsc.Text = tblGenre.GenreDsc
        ' Filling the box raised TextChanged, so the flag is cleared afterwards.
        Me.Modified = False
    End Sub


    Public Overrides Sub UpdateData()
        'Update Template
        tblGenre.GenreDsc = Me.txtGenreDsc.Text
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub
End Class
