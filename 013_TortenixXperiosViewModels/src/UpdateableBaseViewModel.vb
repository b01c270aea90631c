' Abstract base for editable view models, adding dialog header, dialog name and icon properties, a
' drag-over flag, and a text-changed command created on first use. Subclasses must supply the
' toolbar, command, data-load, update-check and view-mode logic. Save, exit and save-check default
' to success. Edits flow from the text-changed command into PropertyModified, which sets Modified
' and raises PropertyValueChanged with the property's name.
Imports Tortenix.Xperios.Core


''' <summary>
''' In addition to the base view model this class maintains all required properties/fields used by an updateable type view model
''' </summary>
Public MustInherit Class UpdateableBaseViewModel
    Inherits BaseViewModel
    Implements IUpdateableBaseViewModel

    ''' <summary>
    ''' Raised only from RaisePropertyValueChanged, which PropertyModified calls. The event args
    ''' carry just the property name, not the old or new value.
    ''' </summary>
    Public Event PropertyValueChanged As IUpdateableBaseViewModel.PropertyValueChangedEventHandler Implements IUpdateableBaseViewModel.PropertyValueChanged

    Protected Sub New()
        MyBase.New
    End Sub

    Public MustOVerride Function DefineMenuToolBar() As List(Of ToolBarItem) Implements IUpdateableBaseViewModel.DefineMenuToolBar
    Public MustOverride Function ShowToolBarTool(ByVal ToolBarItemKey As String) As Nullable(Of Boolean) Implements IUpdateableBaseViewModel.ShowToolBarTool
    Public MustOverride Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext) Implements IUpdateableBaseViewModel.ProcessCommandAsync
    Public MustOverride Function InitialiseDataloadAsync() As Task(Of ServerReplyContext) Implements IUpdateableBaseViewModel.InitialiseDataloadAsync
    Public MustOverride Function UpdateRequiredAsync() As Task(Of Boolean) Implements IUpdateableBaseViewModel.UpdateRequiredAsync
    Public MustOverride Sub ViewModeChanged() Implements IUpdateableBaseViewModel.ViewModeChanged
    Public MustOverride Property ViewMode As TortenixCoreEnums.ViewModeEnum Implements IUpdateableBaseViewModel.ViewMode

    Private _IsDragMouseOver As Boolean
    ''' <summary>
    ''' Unlike the dialog properties below, setting this raises no property-changed notification.
    ''' </summary>
    Public Overridable Property IsDragMouseOver As Boolean Implements IUpdateableBaseViewModel.IsDragMouseOver
        Get
            Return _IsDragMouseOver
        End Get
        Set(value As Boolean)
            _IsDragMouseOver = value
        End Set
    End Property

    Dim m_DialogHeader_Visible As Boolean
    Public Property DialogHeader_Visible As Boolean Implements IUpdateableBaseViewModel.DialogHeader_Visible
        Get
            Return m_DialogHeader_Visible
        End Get
        Set(ByVal value As Boolean)
            ' RaisePropertyChanged runs only when ChangePropertyValue returns True. The same
            ' pattern guards DialogName and IconPath.
            If ChangePropertyValue(m_DialogHeader_Visible, value, "") Then
                RaisePropertyChanged("DialogHeader_Visible")
            End If
        End Set
    End Property

    Dim m_DialogName As String
    Public Property DialogName As String Implements IUpdateableBaseViewModel.DialogName
        Get
            Return m_DialogName
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_DialogName, value, "") Then
                RaisePropertyChanged("DialogName")
            End If
        End Set
    End Property

    Dim m_IconPath As String
    Public Property IconPath As String Implements IUpdateableBaseViewModel.IconPath
        Get
            Return m_IconPath
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_IconPath, value, "") Then
                RaisePropertyChanged("IconPath")
            End If
        End Set
    End Property

    Public Overridable Function SaveDataAsync() As Task(Of ServerReplyContext) Implements IUpdateableBaseViewModel.SaveDataAsync
        ' The default save does no work and returns a newly constructed ServerReplyContext.
        Return Task.FromResult(New ServerReplyContext)
    End Function
    Public Overridable Function OKToExitAsync() As Task(Of Boolean) Implements IUpdateableBaseViewModel.OKToExitAsync
        ' By default, leaving the view is always allowed.
        Return Task.FromResult(True)
    End Function
    Public Overridable Function OKToSaveAsync() As Task(Of ServerReplyContext) Implements IUpdateableBaseViewModel.OKToSaveAsync
        Return Task.FromResult(New ServerReplyContext)
    End Function
    ''' <summary>
    ''' OldValue is not used here. For example, PropertyModified("DialogName", "") sets Modified to
    ''' True and raises PropertyValueChanged with "DialogName". With SetModified False, it only
    ''' raises the event.
    ''' </summary>
    Public Overridable Sub PropertyModified(Of P)(ByVal PropertyName As String, ByVal OldValue As P, Optional ByVal SetModified As Boolean = True) Implements IUpdateableBaseViewModel.PropertyModified
        If SetModified Then Modified = True
        RaisePropertyValueChanged(PropertyName)
    End Sub
    ''' <summary>
    ''' Empty hook that overriding classes may fill; nothing in this class calls it.
    ''' </summary>
    Public Overridable Sub AfterViewModeChanged() Implements IUpdateableBaseViewModel.AfterViewModeChanged
    End Sub
    Public Sub RaisePropertyValueChanged(PropertyName As String)
        RaiseEvent PropertyValueChanged(Me, New PropertyValueChangedEventArgs(PropertyName))
    End Sub

#Region "Text changed"

    Private m_TextChangedCommand As Object
    Public ReadOnly Property TextChangedCommand As Object
        Get
            ' The command is built once, on first read, through the ICommandFactory resolved from
            ' Bootstrapper. Later reads return the same instance.
            If m_TextChangedCommand Is Nothing Then
                Dim fact = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), Core.ICommandFactory)
                m_TextChangedCommand = fact.CreateTextChangedCommandInstance(AddressOf TextChangedCommandExecute, AddressOf TextChangedCommandCanExecute)
            End If
            Return m_TextChangedCommand
        End Get
    End Property
    Public Sub TextChangedCommandExecute(ByVal parameter As Object)
        ' The command parameter is taken as the name of the changed property, and the empty string
        ' fills the unused OldValue.
        PropertyModified(CType(parameter, String), "")
    End Sub
    Public Function TextChangedCommandCanExecute(ByVal parameter As Object) As Boolean
        ' The text-changed command can always execute.
        Return True
    End Function

#End Region

End Class
