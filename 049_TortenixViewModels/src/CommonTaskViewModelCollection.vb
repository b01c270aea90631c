' Manages a named group of tasks whose data comes from delegates passed to the constructor.
' StartTaskGetList runs a background loop that calls GetList, which awaits ListAction with this
' collection and then either logs the error or raises notifications for the computed TaskList and
' CollectionVisible. TaskList filters CommonTaskViewModelList to visible items sorted by label. An
' item's ItemClicked sets its parent's SelectedItem, and the setter hands the item to
' ProcessAction. The loop ends when StopTaskGetList clears the flag or a later StartTaskGetList
' moves the generation on.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.Extensions
Imports System.Collections.ObjectModel

'This class holds a collection of "common tasks".
Public Class CommonTaskViewModelCollection
    Inherits BaseViewModel
    Implements IHelpPopup

    ''' <summary>
    ''' Polling flag that the loop checks only before each fetch, so StopTaskGetList takes effect
    ''' after the current 30-second wait, not immediately.
    ''' </summary>
    Dim DoGetList As Boolean = False

    ''' <summary>
    ''' Each loop captures this counter's value at start and exits once the value moves on, so only
    ''' the most recently started loop keeps fetching.
    ''' </summary>
    Private LoopGeneration As Integer = 0

#Region "Constructor"
    Public Sub New(ByVal TaskType As String, ByVal TaskTypeDescription As String, ByVal CountAction As Func(Of CommonTaskViewModelCollection, Task(Of ServerReplyContext)), ByVal ListAction As Func(Of CommonTaskViewModelCollection, Task(Of ServerReplyContext)), ByVal ProcessAction As Func(Of CommonTaskViewModel, Task(Of ServerReplyContext)), ByVal HelpText As String)
        Me.TaskType = TaskType
        Me.TaskTypeDescription = TaskTypeDescription
        Me.CountAction = CountAction
        Me.ListAction = ListAction
        Me.ProcessAction = ProcessAction
        Me.HelpText = HelpText

        ' In VB, Nothing compares equal to "", so a missing help text also disables the popup.
        If HelpText = "" Then
            HelpPopupEnabled = False
        Else
            HelpPopupEnabled = True
        End If

        ' Starting with an empty list lets TaskList and CollectionVisible be read before the first
        ' fetch (CollectionVisible is then False).
        CommonTaskViewModelList = New List(Of CommonTaskViewModel)
    End Sub
#End Region

#Region "Public Properties"
    Private m_TaskType As String
    Public Property TaskType As String
        Get
            Return m_TaskType
        End Get
        Set(value As String)
            If ChangePropertyValue(m_TaskType, value) Then RaisePropertyChanged("TaskType")
        End Set
    End Property

    Private m_TaskTypeDescription As String
    Public Property TaskTypeDescription As String
        Get
            Return m_TaskTypeDescription
        End Get
        Set(value As String)
            If ChangePropertyValue(m_TaskTypeDescription, value) Then RaisePropertyChanged("TaskTypeDescription")
        End Set
    End Property

    Public Property CountAction As Func(Of CommonTaskViewModelCollection, Task(Of ServerReplyContext))
    Public Property ListAction As Func(Of CommonTaskViewModelCollection, Task(Of ServerReplyContext))
    Private Property ProcessAction As Func(Of CommonTaskViewModel, Task(Of ServerReplyContext))

    Private m_CommonTaskViewModelList As List(Of CommonTaskViewModel)
    Public Property CommonTaskViewModelList As List(Of CommonTaskViewModel)
        Get
            Return m_CommonTaskViewModelList
        End Get
        Set(value As List(Of CommonTaskViewModel))
            If ChangePropertyValue(m_CommonTaskViewModelList, value) Then RaisePropertyChanged("CommonTaskViewModelList")
        End Set
    End Property
#End Region

#Region "Help"
    Private m_HelpPopupEnabled As Boolean
    ''' <summary>
    ''' Unlike the other properties, the setter assigns directly and raises no change notification.
    ''' </summary>
    Public Property HelpPopupEnabled As Boolean Implements IHelpPopup.HelpPopupEnabled
        Get
            Return m_HelpPopupEnabled
        End Get
        Set(value As Boolean)
            m_HelpPopupEnabled = value
        End Set
    End Property

    Private Property HelpText As String

    ''' <summary>
    ''' ControlName is ignored, so every control gets the same text.
    ''' </summary>
    Public Function GetHelpText(ControlName As String) As String Implements IHelpPopup.GetHelpText
        Return HelpText
    End Function
#End Region

#Region "Public Interface"
    ''' <summary>
    ''' TaskList and CollectionVisible have no setters, so bindings only re-read them when these
    ''' notifications are raised, for example after the list's contents change.
    ''' </summary>
    Public Sub RefreshList()
        RaisePropertyChanged("TaskList")
        RaisePropertyChanged("CollectionVisible")
    End Sub

    Public Sub StopTaskGetList()
        DoGetList = False
    End Sub

#End Region

#Region "Public Properties"
    Private m_TaskCount As Integer
    Public Property TaskCount As Integer
        Get
            Return m_TaskCount
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_TaskCount, value) Then RaisePropertyChanged("TaskCount")
        End Set
    End Property


    Private m_LKFilter As String
    Public Property LKFilter As String
        Get
            Return m_LKFilter
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_LKFilter, value) Then RaisePropertyChanged("LKFilter")
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new list; with visible "B", visible "A" and hidden "C", it yields A then
    ''' B.
    ''' </summary>
    Public ReadOnly Property TaskList As IEnumerable(Of CommonTaskViewModel)
        Get
            Return CommonTaskViewModelList.Where(Function(x) x.Visible = True).OrderBy(Function(x) x.Label).ToList
        End Get
    End Property

    Public ReadOnly Property CollectionVisible As Boolean
        Get
            ' Reads TaskList again, so the filtering and sorting run again on every call.
            If TaskList.Count = 0 Then Return False Else Return True
        End Get
    End Property

    Private m_SelectedItem As CommonTaskViewModel
    Public Property SelectedItem As CommonTaskViewModel
        Get
            Return m_SelectedItem
        End Get
        Set(value As CommonTaskViewModel)
            ' ProcessAction runs only on a real change to a non-Nothing item; reselecting the
            ' current item does nothing. The returned task is not awaited, so the setter returns
            ' before processing ends.
            If ChangePropertyValue(m_SelectedItem, value) Then
                RaisePropertyChanged("SelectedItem")
                If SelectedItem IsNot Nothing Then ProcessAction.Invoke(SelectedItem)
            End If
        End Set
    End Property

#End Region

#Region "Refresh"
    ''' <summary>
    ''' Each call sets the flag and starts a new background loop; any earlier loop ends after its
    ''' current wait. The loop fetches first and then waits 30 seconds.
    ''' </summary>
    Public Sub StartTaskGetList()
        DoGetList = True
        Dim gen As Integer = Threading.Interlocked.Increment(LoopGeneration)
        Task.Run(Async Function()
                     ' Volatile.Read makes the loop see increments made by other threads. The
                     ' first fetch starts at once, before any delay.
                     Do While (DoGetList AndAlso gen = Threading.Volatile.Read(LoopGeneration))
                         Await GetList()
                         Await Task.Delay(30000)
                     Loop
                 End Function)
    End Sub

    ''' <summary>
    ''' Can also be called directly for a one-off refresh outside the loop.
    ''' </summary>
    Public Async Function GetList() As Task
        Dim r = Await ListAction.Invoke(Me)
        If r.Success = False Then
            EnsembleViewModel.LogError(r.ErrorContext)
        Else
            RefreshList()
        End If
    End Function
#End Region


End Class

Public Class CommonTaskViewModel
    Inherits BaseViewModel
    ''' <summary>
    ''' Must be set for ItemClicked to have any effect.
    ''' </summary>
    Public Property ParentCollection As CommonTaskViewModelCollection
    Private m_Label As String
    Public Property Label As String
        Get
            Return m_Label
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Label, value) Then RaisePropertyChanged("Label")
        End Set
    End Property

    Private m_Description As String
    Public Property Description As String
        Get
            Return m_Description
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Description, value) Then RaisePropertyChanged("Description")
        End Set
    End Property

    Public Property ID As Guid
    ''' <summary>
    ''' Only items with this set to True appear in TaskList.
    ''' </summary>
    Public Property Visible As Boolean
    Public Property TaskObject As Object
    Public Property RefreshRequired As Boolean

    Public Sub ItemClicked()
        ' Goes through the SelectedItem setter so that ProcessAction fires.
        If ParentCollection IsNot Nothing Then ParentCollection.SelectedItem = Me
    End Sub
End Class
