''' <summary>
''' Represents one entry in a task list, plus a small record describing a task type. TaskViewModel
''' notifies bindings only for Label and Description; ID, Visible, TaskObject and RefreshRequired
''' are plain stores that raise nothing. A click hands the item back to its owning
''' TaskViewModelCollection as SelectedItem, and that setter is what starts processing the task.
''' </summary>
Public Class TaskViewModel
    Inherits BaseViewModel
    Implements ITaskViewModel

    ''' <summary>
    ''' Owning collection; while it is Nothing, ItemClicked does nothing.
    ''' </summary>
    Private _ParentCollection As TaskViewModelCollection
    Public Property ParentCollection() As TaskViewModelCollection
        Get
            Return (_ParentCollection)
        End Get
        Set
            _ParentCollection = Value
        End Set
    End Property

    Private m_Label As String
    Public Property Label() As String
        Get
            Return (m_Label)
        End Get
        Set
            If ChangePropertyValue(m_Label, Value) Then
                RaisePropertyChanged("Label")
            End If
        End Set
    End Property

    Private m_Description As String
    Public Property Description() As String
        Get
            Return (m_Description)
        End Get
        Set
            If ChangePropertyValue(m_Description, Value) Then
                RaisePropertyChanged("Description")
            End If
        End Set
    End Property

    Private _ID As Guid
    Public Property ID() As Guid Implements ITaskViewModel.ID
        Get
            Return (_ID)
        End Get
        Set
            _ID = Value
        End Set
    End Property

    Private _Visible As Boolean
    ''' <summary>
    ''' The parent's TaskList drops items with Visible False; since setting it raises no
    ''' notification, the view updates only after the parent's RefreshList.
    ''' </summary>
    Public Property Visible() As Boolean Implements ITaskViewModel.Visible
        Get
            Return (_Visible)
        End Get
        Set
            _Visible = Value
        End Set
    End Property

    Private _TaskObject As Object
    Public Property TaskObject() As Object Implements ITaskViewModel.TaskObject
        Get
            Return (_TaskObject)
        End Get
        Set
            _TaskObject = Value
        End Set
    End Property

    Private _RefreshRequired As Boolean
    Public Property RefreshRequired() As Boolean Implements ITaskViewModel.RefreshRequired
        Get
            Return (_RefreshRequired)
        End Get
        Set
            _RefreshRequired = Value
        End Set
    End Property

    ''' <summary>
    ''' The parent's SelectedItem setter starts ProcessTaskAsync only when ChangePropertyValue
    ''' reports a change, so clicking the item already selected does not process it again.
    ''' </summary>
    Public Sub ItemClicked()
        If ParentCollection IsNot Nothing Then
            ParentCollection.SelectedItem = Me
        End If
    End Sub
End Class

''' <summary>
''' Plain data holder for a task type: its System.Type, code, description and a task count, with no
''' change notification.
''' </summary>
Public Class XperiosTaskType
    Private _Type As System.Type
    Public Property Type() As System.Type
        Get
            Return (_Type)
        End Get
        Set
            _Type = Value
        End Set
    End Property

    Private _TaskType As String
    Public Property TaskType() As String
        Get
            Return (_TaskType)
        End Get
        Set
            _TaskType = Value
        End Set
    End Property

    Private _TaskTypeDsc As String
    Public Property TaskTypeDsc() As String
        Get
            Return (_TaskTypeDsc)
        End Get
        Set
            _TaskTypeDsc = Value
        End Set
    End Property

    Private _TaskCnt As Integer
    Public Property TaskCnt() As Integer
        Get
            Return (_TaskCnt)
        End Get
        Set
            _TaskCnt = Value
        End Set
    End Property
End Class
