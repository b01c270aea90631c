' Base for bindable view models, built on change notification: setters pass through
' ChangePropertyValue, which stores a value and reports whether it changed, and
' RaisePropertyChanged then tells bound views. It also reads and writes properties by name through
' reflection, and tidies toolbar separators. It provides overridable hooks for tooltips, form
' size, message bubbling, initialising and container closing, all empty by default. Each instance
' gets a new Guid as its ViewModelID when it is created.
Imports System.ComponentModel
<Bindable(True)>
Partial Public Class BaseViewModel
    Implements INotifyPropertyChanged
    Implements IBaseViewModel
    Public Property ToolBarRefeshed As Boolean
    Public Property ViewModelID As Guid = Guid.NewGuid Implements IBaseViewModel.ViewModelID
    Public Property ExecutingCommand As Boolean

    Private m_ViewModelUseDsc As String
    Public Property ViewModelUseDsc As String
        Get
            Return m_ViewModelUseDsc
        End Get
        Set(value As String)
            ' An empty name stops ChangePropertyValue from raising the event itself, so the setter
            ' raises it exactly once, and only when a change is reported.
            If ChangePropertyValue(m_ViewModelUseDsc, value, "") Then RaisePropertyChanged("ViewModelUseDsc")
        End Set
    End Property

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Public Overridable Function ChangePropertyValue(Of t)(ByRef LocalStore As t, Value As t, Optional PropertyName As String = "") As Boolean
        ' The flag is cleared on every call, even when the value turns out to be unchanged.
        ToolBarRefeshed = False
        Dim newvalue = Value
        ' A stored Nothing always counts as a change, so Nothing over Nothing returns True;
        ' otherwise Object.Equals compares by value, so storing 5 over 5 returns False.
        If LocalStore Is Nothing OrElse Not Object.Equals(LocalStore, newvalue) Then
            LocalStore = newvalue
            If PropertyName <> "" Then RaisePropertyChanged(PropertyName)
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' When no name is passed, CallerMemberName fills in the caller's member name, so a call from a
    ''' property setter sends that property's name.
    ''' </summary>
    Public Sub RaisePropertyChanged(<System.Runtime.CompilerServices.CallerMemberName> Optional PropertyName As String = "") Implements IBaseViewModel.RaisePropertyChanged
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub

    ''' <summary>
    ''' The abbreviation that V5's record cards and lookups show for a description.
    ''' </summary>
    Public Shared Function GetAbbreviation(Description As String) As String
        Return Global.Tortenix.Xperios.Core.CoreFunctions.GetAbbreviation(Description)
    End Function

    Public Function GetValue(Of T)(PropertyName As String) As T Implements IBaseViewModel.GetValue
        Try
            ' This is a linear, case-sensitive scan of the public properties. An unknown name
            ' falls through to Nothing, which is the default of T, so 0 for Integer. Errors from a
            ' getter or from the CType conversion are wrapped with the property name and the type.
            For Each Prop In Me.GetType().GetProperties()
                If Prop.Name = PropertyName Then
                    Return CType(Prop.GetValue(Me, Nothing), T)
                End If
            Next
        Catch ex As Exception
            Throw New Exception(String.Format("Can not get value for property {0} on data object type {1}", PropertyName, Me.ToString), ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' This works like the generic overload, but returns the raw value without any conversion.
    ''' </summary>
    Public Function GetValue(PropertyName As String) As Object Implements IBaseViewModel.GetValue
        Try
            For Each Prop In Me.GetType().GetProperties()
                If Prop.Name = PropertyName Then
                    Return Prop.GetValue(Me, Nothing)
                End If
            Next
        Catch ex As Exception
            Throw New Exception(String.Format("Can not get value for property {0} on data object type {1}", PropertyName, Me.ToString), ex)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Sets the property of that name, GetValue's counterpart: a name with no writable property
    ''' sets nothing.
    ''' </summary>
    Public Sub SetValue(PropertyName As String, Value As Object)
        Dim Prop = Me.GetType().GetProperty(PropertyName)
        ' Errors thrown by the setter are not caught here; they reach the caller wrapped by
        ' reflection.
        If Prop IsNot Nothing AndAlso Prop.CanWrite Then Prop.SetValue(Me, Value, Nothing)
    End Sub
    Public Overridable Function UserDefinedToolTip(PropertyName As String) As String
        Return ""
    End Function

    ''' <summary>
    ''' A form's width and height as a view model asks for them; 0 leaves the form's own size.
    ''' </summary>
    Public Overridable Function UserGetFormWidth() As Integer
        Return 0
    End Function
    Public Overridable Function UserGetFormHeight() As Integer
        Return 0
    End Function

    ''' <summary>
    ''' True in the designer, before a bootstrapper has started.
    ''' </summary>
    Public ReadOnly Property IsDesignMode As Boolean
        Get
            Return Bootstrapper.IsDesignMode
        End Get
    End Property

    Protected Overridable Sub BubbleUpMessage(ViewModelMessage As Integer, ViewModel As IBaseViewModel)

    End Sub

    ''' <summary>
    ''' The interface call is forwarded to the protected overridable so that subclasses can handle
    ''' bubbled messages.
    ''' </summary>
    Private Sub IBaseViewModel_BubbleUpMessage(ViewModelMessage As Integer, ViewModel As IBaseViewModel) Implements IBaseViewModel.BubbleUpMessage
        BubbleUpMessage(ViewModelMessage, ViewModel)
    End Sub
    Public Overridable Sub InitialiseViewModel() Implements IBaseViewModel.InitialiseViewModel

    End Sub
    ''' <summary>
    ''' A separator is shown only if a visible non-separator item follows it before the next
    ''' separator or the end of the list. For [A shown, Sep1, B hidden, Sep2, C shown], Sep1 is
    ''' hidden and Sep2 is shown. Items before the first separator affect nothing.
    ''' </summary>
    Public Overridable Sub HideToolBarSeparators(ToolBarItems As IEnumerable(Of ToolBarItem))
        Dim LastSeparator As ToolBarItem = Nothing
        Dim ShowSeparator As Boolean = False
        For Each item In ToolBarItems
            If item.ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator Then
                If LastSeparator IsNot Nothing Then
                    LastSeparator.ToolBarItemVisible = ShowSeparator
                End If
                LastSeparator = item
                ShowSeparator = False
            Else
                ' A separator's own visibility never counts toward showing another separator.
                If item.ToolBarItemVisible Then ShowSeparator = True
            End If
        Next
        ' The final separator has no later separator to settle it, so it is set here; a trailing
        ' separator with nothing visible after it is hidden.
        If LastSeparator IsNot Nothing Then LastSeparator.ToolBarItemVisible = ShowSeparator
    End Sub

    Public Overridable Sub ContainerClosing() Implements IBaseViewModel.ContainerClosing

    End Sub
End Class
