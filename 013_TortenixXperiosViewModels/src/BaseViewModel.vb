Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Base class from which all view models inherit, implements common functionality
''' </summary>
''' <remarks>This class implements INotifyPropertyChanged to allow notification of property value changing</remarks>
<Bindable(True)>
Public Class BaseViewModel
    Implements INotifyPropertyChanged, IBaseViewModel

    Public Sub New()
        ' Each instance gets its own identifier at construction. The setter is public, so the
        ' value can still be replaced afterwards.
        ViewModelID = Guid.NewGuid()
    End Sub

    Public Property ViewModelID As Guid Implements IBaseViewModel.ViewModelID
    ''' <summary>
    ''' This is a plain auto property, so changing it never raises PropertyChanged and bound
    ''' screens are not told.
    ''' </summary>
    Public Property ExecutingCommand As Boolean

    Public Property ViewModelUseDsc As String
        Get
            Return m_ViewModelUseDsc
        End Get
        Set(value As String)
            ' An empty property name keeps ChangePropertyValue from raising, so the setter
            ' below raises the single notice itself. Passing "ViewModelUseDsc" here as well
            ' would notify bound screens twice.
            If ChangePropertyValue(Of String)(m_ViewModelUseDsc, value, "") Then
                RaisePropertyChanged("ViewModelUseDsc")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stores a new value for a property and raises the property changed notice when a property name is given
    ''' </summary>
    ''' <returns>True if the stored value was changed</returns>
    Public Overridable Function ChangePropertyValue(Of t)(ByRef LocalStore As t, ByVal Value As t, Optional ByVal PropertyName As String = "") As Boolean
        ' A store holding Nothing always counts as changed. Setting Nothing over Nothing
        ' therefore still assigns, raises any named notice and returns True. The backing field
        ' of ViewModelUseDsc starts as Nothing, so its first assignment always notifies.
        ' Otherwise Object.Equals decides, so a type's own Equals override controls whether a
        ' change is seen.
        If LocalStore Is Nothing OrElse Not Object.Equals(LocalStore, Value) Then
            LocalStore = Value
            ' An empty name stores the value without notifying, leaving the notice to the
            ' caller. The return value tells the caller whether to raise it.
            If PropertyName <> "" Then
                RaisePropertyChanged(PropertyName)
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Interface method to allow the sub-class to potentially drive property changed notices to the View
    ''' </summary>
    ''' <param name="PropertyName">Need to fire Property Change in View for this property name</param>
    ''' <remarks>This is calling the same event that the base class uses, the intention is that all property changes are notified in the same way</remarks>
    Public Sub RaisePropertyChanged(ByVal PropertyName As String) Implements IBaseViewModel.RaisePropertyChanged
        ' With no handlers attached, RaiseEvent does nothing. The property name is passed
        ' through unchecked, so a misspelt name raises a notice that no binding matches.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub

    ''' <summary>
    '''Retrieves the displayed value of a mapped property and returns this in the correct type.
    ''' </summary>
    ''' <typeparam name="T">Correct type of property object</typeparam>
    ''' <param name="PropertyName">Property which should be retrieved</param>
    ''' <returns></returns>
    ''' <remarks>Ignores underlying mapping, gets value regardless of mapping which permits any bindable mapped property to be returned with a value (depending on the bound data), such a function should be used with caution and for normal cases GetMappedValue should be used)</remarks>
    Public Function GetValue(Of T)(ByVal PropertyName As String) As T Implements IBaseViewModel.GetValue
        Try
            Dim info As PropertyInfo() = Me.GetType().GetProperties()
            For Each inf As PropertyInfo In info
                ' The first public property whose name matches wins. An indexed property found
                ' here throws on a call with no index arguments, and that is wrapped below.
                If inf.Name = PropertyName Then
                    ' A value that cannot be converted to T throws inside the Try. The caller
                    ' then gets the wrapped exception, not a bare cast error.
                    Return CType(inf.GetValue(Me, Nothing), T)
                End If
            Next
        Catch ex As Exception
            ' The original error is kept as the inner exception. Me.ToString names the
            ' concrete view model type unless a subclass overrides ToString.
            Throw New Exception(String.Format("Can not get value for property {0} on data object type {1}", PropertyName, Me.ToString), ex)
        End Try
        ' An unknown property name is not an error. It yields the default of T, for example 0
        ' for Integer and Nothing for String, so a missing property cannot be told apart from
        ' one holding the default.
        Return Nothing
    End Function

    ''' <summary>
    ''' Retrieves the displayed value of a mapped property and returns this in the correct type.
    ''' </summary>
    ''' <param name="PropertyName">Property which should be retrieved</param>
    ''' <returns></returns>
    ''' <remarks>Ignores underlying mapping, gets value regardless of mapping which permits any bindable mapped property to be returned with a value (depending on the bound data), such a function should be used with caution and for normal cases GetMappedValue should be used)</remarks>
    Public Function GetValue(ByVal PropertyName As String) As Object Implements IBaseViewModel.GetValue
        Try
            Dim info As PropertyInfo() = Me.GetType().GetProperties()
            For Each inf As PropertyInfo In info
                If inf.Name = PropertyName Then
                    Return inf.GetValue(Me, Nothing)
                End If
            Next
            ' An unknown name returns Nothing here too, which is the same result as a property
            ' whose value is Nothing.
            Return Nothing
        Catch ex As Exception
            Throw New Exception(String.Format("Can not get value for property {0} on data object type {1}", PropertyName, Me.ToString), ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the user defined tooltip for a property, the sub class needs to fill in the logic as to the particular tooltip from the property name
    ''' </summary>
    ''' <param name="PropertyName">Property for which the user defined tooltip is required</param>
    ''' <returns>Uset defined tooltip</returns>
    ''' <remarks>Sub classes must redefine this method if they want to make use of tooltip replication from the data object into the gui components.  As the property names here is potentially translated to the page item names which will be different there is the need for this more complex User Defined Tooltip on the view model</remarks>
    Public Overridable Function UserDefinedToolTip(PropertyName As String) As String
        ' An empty string means no user defined tooltip. Subclasses return text only for the
        ' properties they handle.
        Return ""
    End Function

    ''' <summary>
    ''' Sub class can override this to handle inter view model communication
    ''' </summary>
    ''' <param name="ViewModelMessage">Id of message to send</param>
    ''' <param name="ViewModel">ViewModel from which message received</param>
    ''' <remarks>The sub class will define whether a message is relevant and if so how to process, it also needs to continue to process the message as needed so the sub class should implement its own version of BubbleUpMessage that calls MyBase.BubbleUpMessage</remarks>
    Protected Overridable Sub BubbleUpMessage(ViewModelMessage As Integer, ViewModel As IBaseViewModel)
    End Sub

    ''' <summary>
    ''' Allow classes to send a message to carry on up the visual tree
    ''' </summary>
    Private Sub IBaseViewModel_BubbleUpMessage(ViewModelMessage As Integer, ViewModel As IBaseViewModel) Implements IBaseViewModel.BubbleUpMessage
        ' This forwards to the overridable method, so interface callers reach the subclass
        ' handling even though the base does nothing.
        BubbleUpMessage(ViewModelMessage, ViewModel)
    End Sub

    ''' <summary>
    ''' Can be overridden by the sub class to initialise the view model after instantiation
    ''' </summary>
    Public Overridable Sub InitialiseViewModel() Implements IBaseViewModel.InitialiseViewModel

    End Sub

    ''' <summary>
    ''' Can be overridden by the sub class to handle and state saving required when view model container is closing (as opposed to the record being saved)
    ''' </summary>
    Public Overridable Sub ContainerClosing() Implements IBaseViewModel.ContainerClosing

    End Sub

    ''' <summary>
    ''' Create sub view, create using view models which are everywhere bound and keep DI
    ''' </summary>
    ''' <param name="ViewName">Name of view to create</param>
    ''' <param name="DataContext">View Model to be bound as DC</param>
    ''' <returns>Component - for dialog this should be a sub type of window</returns>
    Public Shared Function CreateView(ByVal ViewName As String, ByVal DataContext As Object) As Object
        ' The view loader is resolved again on every call, so whatever the bootstrapper
        ' currently registers is used.
        Return CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetView(ViewName, DataContext)
    End Function

    ''' <summary>
    ''' Displays an error dialog to the user
    ''' </summary>
    ''' <param name="Title">Title to be used for the message window.</param>
    ''' <param name="msg">Message to be displayed on the message window.</param>
    ''' <remarks>This can call through to MWC or be replaced by unit test message handlers</remarks>
    Public Shared Sub DisplayErrorMessage(ByVal Title As String, msg As String, Optional SetOwner As Boolean = True)
        Bootstrapper.PlatformHelper.DisplayErrorMessage(Title, msg, SetOwner)
    End Sub

    ''' <summary>
    ''' Display an error message to the user
    ''' </summary>
    ''' <param name="Title">Title for message</param>
    ''' <param name="ErrorContext">Error context, representing the message to display</param>
    ''' <param name="LogErrorAction">Optional parameter specifying the action to take if the context needs to be logged</param>
    ''' <remarks>Log error action will be invoked if the passed error is fatal (as implicitly it is not going to be caught and logged elsewhere) and will be ignored if not fatal as presumed the either the internal error has already been logged or the error should not be logged, guidance will be that this is only specified for top level calls which are probably commands.
    ''' In most cases only the message is shown, it is only for fatal errors that the title is shown which has an exception string.
    ''' The message is shown preferentially to the ExceptionString if both are provided to ease testing (a mixture of friendly user messages (which constitute the exception string - sort of) and the actual exception descriptions in the exception string are handled a bit better.
    ''' </remarks>
    Public Shared Sub DisplayErrorMessage(ByVal Title As String, ErrorContext As Global.Tortenix.Xperios.Core.IErrorContext, Optional SetOwner As Boolean = True, Optional LogErrorAction As Action(Of Global.Tortenix.Xperios.Core.IErrorContext) = Nothing)
        ' The full context goes to the platform when there is exception text or the error is
        ' fatal. Otherwise only the friendly message is shown.
        If ErrorContext.ExceptionString <> "" OrElse ErrorContext.IsFatal Then
            Bootstrapper.PlatformHelper.DisplayErrorMessage(Title, ErrorContext, SetOwner)
            If ErrorContext.IsFatal Then
                ' Logging happens only for fatal errors, and only after the dialog has been
                ' shown. Non-fatal contexts are never passed to LogErrorAction, even when one
                ' is supplied.
                If LogErrorAction IsNot Nothing Then LogErrorAction(ErrorContext)
            End If
        Else
            Bootstrapper.PlatformHelper.DisplayErrorMessage(Title, ErrorContext.Message, SetOwner)
        End If
    End Sub

    Public Shared Sub DisplayErrorMessage(ByVal Title As String, ex As Exception, Optional SetOwner As Boolean = True)
        Bootstrapper.PlatformHelper.DisplayErrorMessage(Title, ex, SetOwner)
    End Sub

    Public Shared Sub DisplayMessage(ByVal Title As String, ByVal Message As String)
        Bootstrapper.PlatformHelper.DisplayMessage(Title, Message)
    End Sub

    Public Shared Function Question(ByVal Title As String, ByVal Prompt As String) As Boolean
        Return Bootstrapper.PlatformHelper.Question(Title, Prompt)
    End Function

    Public Shared Function QuestionAsync(ByVal Title As String, ByVal Prompt As String) As Task(Of Boolean)
        Return Bootstrapper.PlatformHelper.QuestionAsync(Title, Prompt)
    End Function

    ''' <summary>
    ''' Display a question
    ''' </summary>
    ''' <param name="Title">Title for dialog</param>
    ''' <param name="Prompt">Prompt - question to be displayed</param>
    ''' <param name="IncludeCancel">Add a cancel button as well as yes / no.  No if False</param>
    ''' <returns>Integer value as follows: Cancel = 0, Yes = 1, No = -1
    '''    The above were previously enumerated, however, was unsure how to
    ''' retrieve the value as an enum.  Returning the enum would appear to ditch the difference between this and the question with three params passed boolean value.
    '''</returns>
    Public Shared Function Question(ByVal Title As String, ByVal Prompt As String, ByVal IncludeCancel As Boolean) As Integer
        Return Bootstrapper.PlatformHelper.Question(Title, Prompt, IncludeCancel)
    End Function

    Public Shared Function QuestionAsync(ByVal Title As String, ByVal Prompt As String, ByVal IncludeCancel As Boolean) As Task(Of Integer)
        Return Bootstrapper.PlatformHelper.QuestionAsync(Title, Prompt, IncludeCancel)
    End Function

    Public Shared Sub ExportGridToExcel(ByVal DataContext As IExcelViewModel)
        ' The export manager is resolved per call, in the same way as the view loader.
        CType(Bootstrapper.Resolve(GetType(IExcelManager)), IExcelManager).ExportGridToExcel(DataContext)
    End Sub

    Public Shared Sub ClipboardSave(Data As Object)
        Bootstrapper.PlatformHelper.ClipboardSave(Data)
    End Sub

    Public Shared Function ClipboardGet() As ClipboardContent
        Return Bootstrapper.PlatformHelper.ClipboardGet()
    End Function

    ReadOnly Property InShowIDs As Boolean
        Get
            ' This is read from the bootstrapper on each access and is not cached, so a change
            ' of mode shows on the next read. Nothing here raises a change notice for it.
            Return Bootstrapper.InShowIDsMode
        End Get
    End Property

    ReadOnly Property InNoAdminMode As Boolean
        Get
            ' Like InShowIDs, this is read live on each access and raises no change notice.
            Return Bootstrapper.InNoAdminMode
        End Get
    End Property

    Private m_ViewModelUseDsc As String

    ''' <summary>
    ''' Raised whenever a property on the underlying view model changes
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks>Any time any property is changed by the underlying object event is raised </remarks>
    Public Event PropertyChanged(ByVal obj As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
End Class
