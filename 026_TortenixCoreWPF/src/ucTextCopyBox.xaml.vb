' Shows the text held in CopyText with a small toolbar of Copy and Mail buttons, and opens clicked
' hyperlinks in the system's default handler. On every load the control rebuilds ToolBarItems,
' giving each item a key, an icon path and a visibility callback, then sets each item's
' visibility. One lazily created command, MenuBarButtonCommand, receives the pressed button's key
' and acts on it: Copy puts CopyText on the clipboard. Changes to CopyText are also announced
' through INotifyPropertyChanged.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Navigation

Public Class ucTextCopyBox
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    

#Region "Properties"


    ''' <summary>
    ''' Defaults to Nothing; each change, whether from a binding or from the CopyText setter, runs
    ''' OnTextChanged.
    ''' </summary>
    Public Shared ReadOnly CopyTextProperty As DependencyProperty = DependencyProperty.Register("CopyText", _
                                                                GetType(String), _
                                                                GetType(ucTextCopyBox), _
                                                                New FrameworkPropertyMetadata(Nothing, AddressOf OnTextChanged))

    Public Property CopyText As String
        Get
            Return CStr(GetValue(CopyTextProperty))
        End Get
        Set(value As String)
            Me.SetValue(CopyTextProperty, value)
        End Set
    End Property

    Private Shared Sub OnTextChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)

        Dim ctrl As ucTextCopyBox
        ' Implicit narrowing cast; the callback is registered only for ucTextCopyBox, so d is
        ' always this control type.
        ctrl = d

        ' The property already holds the new value here, so reading CopyText gives the same text
        ' as e.NewValue.
        ctrl.OnTextChanged(e.OldValue, ctrl.CopyText)

    End Sub

    Protected Overridable Sub OnTextChanged(oldText As String, newText As String)
        ' Lets listeners that use INotifyPropertyChanged rather than dependency-property bindings
        ' see the new text; the old and new values are not passed on.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CopyText"))
    End Sub

    Public ReadOnly Property ToolBarItems() As ObservableCollection(Of ToolBarItem) = New ObservableCollection(Of ToolBarItem)

#End Region

#Region "Menu Setups"

    Private Sub ucTextCopyBox_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' Loaded can fire again when the control re-enters the visual tree, so clearing first
        ' keeps exactly two items instead of adding duplicates.
        ToolBarItems.Clear()

        ' ButtonPath holds path geometry for the icon; the visibility callback defers to
        ' ShowToolBarTool with this item's key.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Copy", .ToolBarToolTip = "Copy",
                                               .ButtonPath = "M15.844,11.559021L15.844,15.695984C15.844,15.695984,15.764998,18.413025,12.761999,18.177002L9.253997,18.194031 9.253997,29.643982C9.253997,29.908997,9.4619972,30.117004,9.7219984,30.117004L22.904995,30.117004C23.163998,30.117004,23.371998,29.90802,23.371998,29.643982L23.374996,29.643982 23.374996,12.026978C23.374996,11.768982,23.166996,11.559021,22.906994,11.559021z M10.267996,2.28302L10.267996,7.3029785C10.267996,7.3029785,10.176001,10.598999,6.5360023,10.315002L2.2779993,10.333008 2.2779993,24.223022C2.2779995,24.536987,2.5360028,24.79303,2.8560022,24.79303L7.368003,24.79303 7.368003,17.700012 13.235998,11.47998 13.251997,11.47998 14.971998,9.6740112 19.405996,9.6740112 19.405996,2.8499756C19.405996,2.5369873,19.151999,2.28302,18.835997,2.28302z M9.2209999,0L18.837996,0C20.415999,0,21.695997,1.2789917,21.695997,2.8530273L21.695997,9.677002 22.902996,9.677002 22.905995,9.6749878C24.202999,9.6749878,25.258999,10.728027,25.258999,12.028015L25.258999,29.643982C25.258999,30.945984,24.202999,32,22.905995,32L9.7229978,32C8.4230033,32,7.3690025,30.944031,7.3690025,29.643982L7.3690025,27.078003 2.8570017,27.078003C1.2770001,27.078003,-1.3611906E-07,25.798035,1.4210855E-14,24.221985L1.4210855E-14,9.7319946 7.1129981,2.1940308 7.140998,2.1940308z",
                                               .ToolBarItemVisibleAction = Function() New System.Nullable(Of Boolean)(ShowToolBarTool("Copy"))})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Mail", .ToolBarToolTip = "Mail",
                                               .ButtonPath = "M2,5.6294732L2,22 30.002,22 30.000366,5.6684031 15.998981,16.078965z M2,1.9999999L2,3.1330802 16.000934,13.584946 30.000118,3.1765466 29.999999,1.9999999z M2,0L29.999999,0C31.103,0,31.999999,0.89699984,31.999999,1.9999999L31.999999,22C31.999999,23.102999,31.103,24,29.999999,24L2,24C0.89700001,24,0,23.102999,0,22L0,1.9999999C0,0.89699984,0.89700001,0,2,0z",
                                               .ToolBarItemVisibleAction = Function() New System.Nullable(Of Boolean)(ShowToolBarTool("Mail"))})

        ' Runs only after both items exist, so SetVisibility is called on each of them.
        RefreshToobar()

    End Sub

    Private Sub RefreshToobar()

        For Each ToolBarItem As ToolBarItem In ToolBarItems

            ToolBarItem.SetVisibility()

        Next

    End Sub

    Private Function ShowToolBarTool(ToolBarItemKey As String) As Boolean

        ' Unknown keys fall through Case Else and leave this False: "Print" returns False, while
        ' "Copy" or "Mail" returns True.
        Dim ShowTool As Boolean = False

        Select Case ToolBarItemKey
            Case "Copy", "Mail"

                ShowTool = True

            Case Else

        End Select

        Return ShowTool

    End Function

#End Region

#Region " MenuBar Button Setup"

    Public ReadOnly Property MenuBarButtonCommand As Object
        Get
            ' Built on the first read and cached, so every later read returns the same command
            ' instance.
            If m_MenuBarButtonCommand Is Nothing Then

                Dim CommandFactory As ICommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))
                m_MenuBarButtonCommand = CommandFactory.CreateCommandInstance(AddressOf MenuBarButtonCommandExecute, AddressOf MenuBarButtonCommandCanExecute)

            End If

            Return m_MenuBarButtonCommand

        End Get
    End Property
    Private m_MenuBarButtonCommand As Object

    Public Property CoreViewModel As Object

    Private Function MenuBarButtonCommandCanExecute(Param As Object) As Boolean

        ' Always True, so this check never disables the buttons bound to the command.
        Return True

    End Function

    Private Sub MenuBarButtonCommandExecute(Param As Object)

        ' Param carries the pressed button's key; a key other than Copy or Mail matches no Case
        ' and does nothing.
        Dim ToolBarItemKey As String = CStr(Param)

        Select Case ToolBarItemKey
            Case "Copy"

                ' Clipboard.SetText rejects Nothing with ArgumentNullException, so Nothing is
                ' not copied.
                If Me.CopyText IsNot Nothing Then Clipboard.SetText(Me.CopyText)

            Case "Mail"

                Dim Platform As New PlatformHelper
                Platform.WPF_DisplayMessage("Send Mail", "Option not yet implemented")

        End Select


    End Sub


#End Region


#Region "hyper link"

    Private Sub URLLink_RequestNavigate(sender As Object, e As RequestNavigateEventArgs)
        ' UseShellExecute lets the operating system open the URI with its default handler, because
        ' a URL is not a file that can be started directly.
        Process.Start(New ProcessStartInfo(e.Uri.AbsoluteUri) With {.UseShellExecute = True})
        ' Marking the event handled stops the hyperlink's own navigation from also running.
        e.Handled = True
    End Sub

#End Region

End Class
