' Implements the record card for one exam board, which holds a single name field. Populate fetches
' the board by ID through the ExamBoard service client, or starts a blank one, and DisplayData
' shows the name. UpdateData writes the text box back to the record. UpdateOK mirrors the change
' into the shared lookup list before saving through the service. Every method works on the
' tblExamBoard field, which Populate sets first.
Imports System.ComponentModel
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject.Models

Public Class frmExamBoard
    Inherits Tortenix.Dashboard.frmRecordCardBase

    Private tblExamBoard As tblExamBoard

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ExamBoard"
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DefineCommunicationAndExtractMenuItems("{ExamBoardName}", "Exam Boards", CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblExamBoard"))
        ' Only the name box marks the card as modified.
        AddHandler txtExamBoardName.TextChanged, AddressOf FormDataChanged

        Me.ActiveControl = txtExamBoardName
    End Sub

    ''' <summary>
    ''' Returns the key of the loaded or new board. On a load error it returns Guid.Empty after
    ''' showing the message.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As Tortenix.CoreV4.formDisplayType, ByVal ID As Guid) As Guid
        Me.CurDisplayType = DisplayType
        If ID = Guid.Empty Then
            tblExamBoard = New tblExamBoard
            Me.Exists = False

            ' A new board gets an editable name box. A loaded one is locked.
            Me.PadlockExtender1.SetEnablePadlock(Me.txtExamBoardName, Tortenix.CoreV4.EnableType.Open)
        Else
            Try
                SyncLookupView(ID)
                Using lClient As New ExamBoard(Common.ConnectionKey)
                    tblExamBoard = lClient.GetExamBoard(ID)
                End Using
                Me.Exists = True

                Me.PadlockExtender1.SetEnablePadlock(Me.txtExamBoardName, Tortenix.CoreV4.EnableType.Locked)

            Catch ex As Exception
                Tortenix.CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Exam Board")
                Exit Function
            End Try
        End If
        ' If the service returns no board, the card switches to a blank, not-yet-existing record,
        ' so later saves add rather than edit a lookup row.
        If tblExamBoard Is Nothing Then
            tblExamBoard = New tblExamBoard
            Me.Exists = False
        End If
        ID = tblExamBoard.ExamBoard
        Me.RecordCardDTO = tblExamBoard

        DisplayData()

        Return ID
    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' Makes no service call and returns the same value for every board.
    ''' </summary>
    Public Overrides Function ValidateData() As String
        Return ""
    End Function

    Public Overrides Function UpdateOK() As Boolean
        Try
            If Me.CurDisplayType = formDisplayType.Update Then
                ' The lookup is refreshed only in Update mode and only for a changed record. The
                ' service save below always runs.
                If tblExamBoard.ChangeTracker.State <> DataObject.Models.ObjectState.Unchanged Then
                    Dim lType As dtoExamBoardLookup
                    If Me.Exists Then
                        lType = LKbm.Current
                    Else
                        lType = New dtoExamBoardLookup
                        LKView.Add(lType)
                    End If

                    lType.ID = tblExamBoard.ExamBoard
                    ' The lookup row stores the board name under ExamBoardName.
                    lType.ExamBoardName = tblExamBoard.ExamBoardName

                    ' Stepping the position up and down, then restoring it, leaves the lookup on
                    ' its original row.
                    Dim LKpos As Integer = LKbm.Position
                    LKbm.Position += 1
                    LKbm.Position -= 1
                    LKbm.Position = LKpos
                End If
            End If

            Using lClient As New ExamBoard(Common.ConnectionKey)
                lClient.UpdateExamBoard(Me.UpdateContext, tblExamBoard)
            End Using

            Me.Modified = False
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Private Sub DisplayData()

        txtExamBoardName.Text = tblExamBoard.ExamBoardName

        ' Cleared after the text is set, because setting the name raises TextChanged, which would
        ' otherwise mark the card modified.
        Me.Modified = False
    End Sub

    Public Overrides Sub UpdateData()
        tblExamBoard.ExamBoardName = txtExamBoardName.Text
    End Sub

    Private Sub frmExamBoard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.InitialiseFunction()
    End Sub
End Class
