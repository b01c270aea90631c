' Dialog view model that switches off the standard menu actions and builds its toolbar from the
' base toolbar plus communication tools. Commands go to the base class first. Anything it leaves
' unprocessed is either a record save handled here or is passed on to communication command
' handling.
Imports Tortenix.Xperios.Core

Public Class BusManConnectionRequestsViewModel
    Inherits DialogViewModel

    Public Sub New()

    End Sub

#Region " Constructors "
#End Region

#Region "Enums, Members, Constants and Properties"

#End Region

#Region "Initialise"
    Public Overrides Sub InitialiseViewModel()
        ' Set before MyBase.InitialiseViewModel, so the value is already in place while base
        ' initialisation runs.
        UseStandardMenuActions = False
MyBase.InitialiseViewModel()
    End Sub

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
MyBase.DefineMenuToolBar()
Me.DefineCommunicationTools()
' The base call's return value is ignored; the ToolBarItems property is returned after both calls
' have run.
Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As System.Nullable(Of Boolean)
        ' Every toolbar key is reported as visible.
        Return True
    End Function

Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As System.Nullable(Of Boolean)
        Return False
End Function
#End Region

#Region "Dataload"
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.InitialiseDataloadAsync()
    End Function
#End Region

#Region "Process Requests"
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Dim _commandReply = Await MyBase.ProcessCommandAsync(Param)

        If _commandReply.CommandProcessed Then Return _commandReply

        Select Case CStr(Param)
            Case "SaveRecord"

                Dim _dataSaved = Await SaveDataAsync()

                ' Modified is cleared only on a successful save, yet the command counts as
                ' processed even when saving fails.
                If _dataSaved.Success Then Me.Modified = False

                Return New CommandReplyContext(True)

            Case Else

                '------------------------------------------------------
                'Allow base class to handle custom toolbar requests.
                If _commandReply.CommandProcessed Then
                    Return _commandReply
                Else
                    ' Unsaved, unprocessed commands go to communication handling, and its reply is
                    ' returned either way.
                    _commandReply = Await ProcessCommunicationCommandAsync(CStr(Param))
                    If _commandReply.CommandProcessed Then Return _commandReply
                End If
                '------------------------------------------------------

        End Select

        Return _commandReply

    End Function
#End Region

#Region "Field & Relation Updates"
#End Region

#Region " Methods and Routines for the ViewModel "
#End Region

End Class
