' Gathers toolbar refresh requests and runs the refresh action once, shortly after the outermost
' open scope closes. A request only sets a pending flag. BeginScope returns a disposable Scope
' that raises a nesting depth; disposing it lowers the depth and, at zero with a request pending,
' schedules the action after a 250 ms delay. Each schedule replaces a shared token, so only the
' most recent schedule fires. CallList records the calling Tortenix method of each entry point and
' is emptied once the action runs.
Imports System.Diagnostics
Imports System.Reflection
Imports System.Text.RegularExpressions

Public Class ToolbarRefreshCoordinator
    Private ReadOnly _lock As New Object()
    ''' <summary>
    ''' Count of open scopes; a refresh is scheduled only when it drops back to zero.
    ''' </summary>
    Private _depth As Integer = 0
    Private _pendingRefresh As Boolean = False
    Private ReadOnly _refreshAction As Action
    Private ReadOnly _debounceTaskLock As New Object()
    Private _debounceTask As Task = Task.CompletedTask
    Private _latestRefreshToken As Object

    Property CallList As List(Of String)
    Private _ID As Guid
    ReadOnly Property ID As Guid
        Get
            Return _ID
        End Get
    End Property

    Public Sub New(refreshAction As Action)
        _refreshAction = refreshAction
        CallList = New List(Of String)
        _ID = Guid.NewGuid
    End Sub

    ''' <summary>
    ''' Outside any scope the flag just waits until some later scope closes.
    ''' </summary>
    Public Sub RequestToolbarRefresh()
        SyncLock _lock
            _pendingRefresh = True
        End SyncLock
    End Sub

    Public Sub RefreshToolbarOnce()
        SyncLock _lock
            CallList.Add(GetRealCaller)
        End SyncLock
        RefreshToolbarInline()
    End Sub

    ''' <summary>
    ''' Wraps the request in its own scope, so with no other scope open the refresh is scheduled
    ''' when this one ends; inside an outer scope it waits for that one.
    ''' </summary>
    Public Sub RefreshToolbarInline()
        SyncLock _lock
            CallList.Add(GetRealCaller)
        End SyncLock
        Using BeginScope()
            RequestToolbarRefresh()
        End Using
    End Sub

    Public Function BeginScope() As IDisposable
        SyncLock _lock
            CallList.Add(GetRealCaller)
        End SyncLock
        Return New Scope(Me)
    End Function

    Private Class Scope
        Implements IDisposable
        Private ReadOnly _owner As ToolbarRefreshCoordinator

        Public Sub New(owner As ToolbarRefreshCoordinator)
            _owner = owner
            SyncLock _owner._lock
                _owner._depth += 1
            End SyncLock
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _owner.EndScope()
        End Sub
    End Class

    Private Sub EndScope()
        Dim doRefresh = False

        SyncLock _lock
            _depth -= 1
            If _depth = 0 AndAlso _pendingRefresh Then
                _pendingRefresh = False
                doRefresh = True
            End If
        End SyncLock

        If doRefresh Then
            Dim refreshToken As New Object()
            ' Scopes closing at 0 ms and 100 ms create tokens T1 and T2; at 250 ms the first task
            ' sees T2 and skips, and at 350 ms the second runs the action once.
            _latestRefreshToken = refreshToken

            SyncLock _debounceTaskLock
                _debounceTask = Task.Run(
                    Async Function()
                        Await Task.Delay(250)

                        If ReferenceEquals(_latestRefreshToken, refreshToken) Then
                            _refreshAction.Invoke()
                            SyncLock _lock
                                CallList.Clear()
                            End SyncLock
                        End If
                    End Function)
            End SyncLock
        End If
    End Sub
    ''' <summary>
    ''' Returns "Type.Method" for the first frame in a Tortenix type other than this class, or
    ''' "No real caller found".
    ''' </summary>
    Shared Function GetRealCaller() As String
        Dim st As New StackTrace()

        ' Frame 0 is this function, so the search starts at its caller.
        For i = 1 To st.FrameCount - 1 'skip self
            Dim method = st.GetFrame(i).GetMethod()
            Dim declaringType = method.DeclaringType

            If declaringType IsNot Nothing Then
                Dim typeName = declaringType.FullName
                Dim methodName = method.Name

                If typeName.StartsWith("Tortenix") AndAlso Not typeName.Contains("ToolbarRefreshCoordinator") Then
                    If methodName = "MoveNext" Then
                        ' Handle async state machine
                        Dim match = Regex.Match(declaringType.Name, "VB\$StateMachine_\d+_(\w+)")
                        If match.Success Then
                            Dim asyncFuncName = match.Groups(1).Value
                            Dim parentType = declaringType.DeclaringType
                            Return $"{If(parentType IsNot Nothing, parentType.FullName, "UnknownClass")}.{asyncFuncName}"
                        End If
                        Continue For
                    End If
                    Return $"{declaringType.FullName}.{methodName}"
                End If
            End If
        Next

        Return "No real caller found"
    End Function

End Class
