' Abstract base for view models that load, edit and save data. Subclasses must supply the toolbar
' definition, toolbar visibility answers, command handling, initial load, the update check and
' view mode. Save, the exit check and the save check default to succeeding without doing any work.
' PropertyModified is the shared path for edits: unless told not to, it sets Modified and then
' raises PropertyValueChanged with the property name. TextChangedCommand is built on first use
' through the Bootstrapper's ICommandFactory and routes every text change into PropertyModified.
Partial Public MustInherit Class UpdateableBaseViewModel
    Inherits BaseViewModel
    Implements IUpdateableBaseViewModel

#Region "Constructors"
    Protected Sub New()
        MyBase.New()
    End Sub

#End Region '#Region "Constructors"

    Public Event PropertyValueChanged As IUpdateableBaseViewModel.PropertyValueChangedEventHandler Implements IUpdateableBaseViewModel.PropertyValueChanged

#Region "IUpdateableBaseViewModel"
    Public MustOverride Function DefineMenuToolBar() As List(Of ToolBarItem) Implements IUpdateableBaseViewModel.DefineMenuToolBar
    Public MustOverride Function ShowToolBarTool(ToolBarItemKey As String) As Boolean? Implements IUpdateableBaseViewModel.ShowToolBarTool
    Public MustOverride Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext) Implements IUpdateableBaseViewModel.ProcessCommandAsync
    Public MustOverride Function InitialiseDataloadAsync() As Task(Of ServerReplyContext) Implements IUpdateableBaseViewModel.InitialiseDataloadAsync
    Public MustOverride Function UpdateRequiredAsync() As Task(Of Boolean) Implements IUpdateableBaseViewModel.UpdateRequiredAsync
    Public MustOverride Sub ViewModeChanged() Implements IUpdateableBaseViewModel.ViewModeChanged
    Public MustOverride Property ViewMode As TortenixCoreEnums.ViewModeEnum Implements IUpdateableBaseViewModel.ViewMode
    ''' <summary>
    ''' Modified is a plain overridable flag with no change notification; PropertyModified is the
    ''' base class's only writer.
    ''' </summary>
    Public Overridable Property Modified As Boolean

    Public Overridable Function SaveDataAsync() As Task(Of ServerReplyContext) Implements IUpdateableBaseViewModel.SaveDataAsync
        ' The default hands back a new ServerReplyContext at once, with nothing sent anywhere.
        Return Task.FromResult(New ServerReplyContext)
    End Function

    Public Overridable Function OKToExitAsync() As Task(Of Boolean) Implements IUpdateableBaseViewModel.OKToExitAsync
        ' By default the view model never blocks leaving.
        Return Task.FromResult(True)
    End Function

    Public Overridable Function OKToSaveAsync() As Task(Of ServerReplyContext) Implements IUpdateableBaseViewModel.OKToSaveAsync
        Return Task.FromResult(New ServerReplyContext)
    End Function
    ''' <summary>
    ''' Passing SetModified as False lets listeners hear of a change without the view model being
    ''' marked as modified. The event is raised in both cases, after Modified is updated.
    ''' </summary>
    Public Overridable Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True) Implements IUpdateableBaseViewModel.PropertyModified
        If SetModified Then
            Modified = True
        End If
        RaiseEvent PropertyValueChanged(Me, New PropertyValueChangedEventArgs(PropertyName))
    End Sub

    Private m_DialogHeader_Visible As Boolean
    Public Property DialogHeader_Visible As Boolean Implements IUpdateableBaseViewModel.DialogHeader_Visible
        Get
            Return m_DialogHeader_Visible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DialogHeader_Visible, value) Then
                RaisePropertyChanged("DialogHeader_Visible")
            End If
        End Set
    End Property

    Private m_DialogName As String
    Public Property DialogName As String Implements IUpdateableBaseViewModel.DialogName
        Get
            Return m_DialogName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_DialogName, value) Then
                RaisePropertyChanged("DialogName")
            End If
        End Set
    End Property

    Private m_IconPath As String
    Public Property IconPath As String Implements IUpdateableBaseViewModel.IconPath
        Get
            Return m_IconPath
        End Get
        Set(value As String)
            If ChangePropertyValue(m_IconPath, value) Then
                RaisePropertyChanged("IconPath")
            End If
        End Set
    End Property

#End Region

#Region "TextBoxCommand"

    Private m_TextChangedCommand As Object
    Public ReadOnly Property TextChangedCommand As Object
        Get
            ' The command is created on first read and cached, so every later read returns the
            ' same instance.
            If m_TextChangedCommand Is Nothing Then
                Dim factory As ICommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))
                m_TextChangedCommand = factory.CreateTextChangedCommandInstance(AddressOf TextChangedCommandExecute, AddressOf TextChangedCommandCanExecute)
            End If
            Return m_TextChangedCommand
        End Get
    End Property

    Public Sub TextChangedCommandExecute(parameter As Object)
        ' The command parameter is used as the property name. The empty string passed as OldValue
        ' fixes P as String. Every text change therefore marks the view model modified and raises
        ' PropertyValueChanged.
        PropertyModified(parameter, "", True)
    End Sub

    Public Function TextChangedCommandCanExecute(parameter As Object) As Boolean
        ' The text command is never disabled.
        Return True
    End Function

#End Region


End Class
