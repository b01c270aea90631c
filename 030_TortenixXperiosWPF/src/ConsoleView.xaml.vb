' Hosts the main console window: it sizes itself to the monitor, runs a guarded shutdown sequence,
' and gives keyboard-modified clicks special actions. Closing is done in two passes. OnClosing
' cancels the first request and starts ContinueClosingAsync, which checks the open record card,
' then the other application windows, then the database, before calling
' Application.Current.Shutdown. Each abort resets isClosingHandled so the user can try again. On
' Loaded the window subscribes to its view model so that ShowLookup changes animate the LookupList
' panel; the collapse step stores the width that the expand step later restores.
Imports System.ComponentModel
Imports System.Windows.Media.Animation
Imports Tortenix.Xperios.ViewModels
Imports System.Windows
Imports Microsoft.Web.WebView2.Core
Imports System.Printing
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Data
Imports System.Windows.Media

Partial Public Class ConsoleView
    Inherits WindowBase
    Implements IConsoleView

    ''' <summary>
    ''' Relies on an implicit conversion of DataContext, so it returns Nothing when DataContext is
    ''' Nothing and throws if DataContext is some other type.
    ''' </summary>
    Private ReadOnly Property ConsoleViewModel As ConsoleViewModel
        Get
            Return DataContext
        End Get
    End Property

    Sub New()
        ' Gives the window the current culture's XmlLanguage so that formatted bindings (dates,
        ' numbers) follow the user's locale instead of WPF's default en-US.
        Language = Windows.Markup.XmlLanguage.GetLanguage(System.Globalization.CultureInfo.CurrentCulture.IetfLanguageTag)

        InitializeComponent()

        ' Records the installed WebView2 runtime version on the shared XperiosViewModel.
        XperiosViewModel.WebView2Version = CoreWebView2Environment.GetAvailableBrowserVersionString()

        ' Lets view-model code close this window from any thread; Dispatcher.Invoke marshals the
        ' Close onto the UI thread, which then goes through OnClosing like any other close, and
        ' failures are swallowed so the caller is not affected.
        XperiosViewModel.CloseAction = Sub()
                                    Try
                                        Application.Current.Dispatcher.Invoke(Sub()
                                                                                        Me.Close()
                                                                                    End Sub)
                                    Catch ex As Exception

                                    End Try
                                End Sub

    End Sub

    ' If this is the first time throgh then isClosingHandled will be false
    Private isClosingHandled As Boolean = False
    ''' <summary>
    ''' The flag is False on the first request, so that request is cancelled and handed to the async
    ''' sequence; while the flag stays True, later close requests pass straight through.
    ''' </summary>
    Protected Overrides Sub OnClosing(e As CancelEventArgs)
        ' If this is the first time that the window closing event is called then close the window
        If isClosingHandled = False Then
            'close the window asyncronsly
            isClosingHandled = True
            ' Async work cannot be awaited inside Closing, so this close is cancelled and the
            ' event returns before the checks run.
            e.Cancel = True
            ' Not awaited: OnClosing returns at once, and the outcome is driven by
            ' isClosingHandled and Shutdown rather than by this event's Cancel value.
            ContinueClosingAsync(e)
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Steps run in a fixed order: record card, other windows, database, shutdown. Any refusal logs
    ''' "Close Request Aborted" and resets isClosingHandled to False, so the next close request
    ''' starts the whole sequence again.
    ''' </summary>
    Private Async Sub ContinueClosingAsync(e As CancelEventArgs)
        Try
            Bootstrapper.LogFileWriter.WriteLine($"{Now.ToString} - Close Requested")
            ' With no view model or no display container, the record card check is skipped
            ' entirely.
            If CType(DataContext, ConsoleViewModel)?.DisplayContainerViewModel IsNot Nothing Then
                CType(DataContext, ConsoleViewModel).DisplayContainerViewModel.FlyinPanelShow = False

                ' Only a record card child is asked; a False result from UpdateRequiredAsync is
                ' taken as a refusal to close.
                If TypeOf CType(DataContext, ConsoleViewModel).DisplayContainerViewModel.ChildViewModel Is IRecordCardBaseViewModel Then
                    If Await CType(CType(DataContext, ConsoleViewModel).DisplayContainerViewModel.ChildViewModel, IRecordCardBaseViewModel).UpdateRequiredAsync = False Then
                        e.Cancel = True
                        Bootstrapper.LogFileWriter.WriteLine($"{Now.ToString} - Close Request Aborted")
                        isClosingHandled = False
                        Exit Sub
                    End If
                Else
                End If
            Else
                e.Cancel = False
            End If


            ' Find all other open windows created by this assembly/library
            Dim AllOpenSoftwareWindows As List(Of Window) = Application.Current.Windows().Cast(Of Window)().Where(Function(w)
                                                                                                                       ' Matches windows whose type namespace begins with
                                                                                                                       ' "Tortenix.Xperios"; the null check covers types in
                                                                                                                       ' the global namespace. ToList takes a snapshot, so
                                                                                                                       ' closing windows inside the loop does not change
                                                                                                                       ' the collection being iterated.
                                                                                                                       Return Not String.IsNullOrEmpty(w.GetType().Namespace) AndAlso w.GetType().Namespace.StartsWith("Tortenix.Xperios")
                                                                                                                   End Function).ToList()

            ' If we are about to close the window then warn other opened windows, they may store unsaved data 
            ' and may want to abort closing the software
            If ConsoleViewModel IsNot Nothing AndAlso ConsoleViewModel.OKToCloseSoftware = False Then
                ' Skipped when OKToCloseSoftware is True or there is no view model, in which case
                ' the other windows are neither asked nor closed here.
                For Each openedWindow In AllOpenSoftwareWindows
                    ' Don't close the main console window here, we will close that at the end
                    If openedWindow.Name = "ConsoleView" Then
                        Continue For
                    End If

                    Dim childDataContext As Object = openedWindow.DataContext
                    ' Only windows whose DataContext is a DisplayContainerViewModel holding an
                    ' IUpdateableViewModel child are asked; every other window is closed without a
                    ' question.
                    If TypeOf childDataContext Is DisplayContainerViewModel Then
                        Dim childViewModel As DisplayContainerViewModel = CType(childDataContext, DisplayContainerViewModel)
                        If TypeOf childViewModel.ChildViewModel Is IUpdateableViewModel Then
                            If Await CType(childViewModel.ChildViewModel, IUpdateableViewModel).UpdateRequiredAsync = False Then
                                e.Cancel = True
                                ' Abort close process, could not close other open windows
                                Bootstrapper.LogFileWriter.WriteLine($"{Now.ToString} - Close Request Aborted")
                                isClosingHandled = False
                                Exit Sub
                            End If
                        End If
                    End If

                    ' Windows closed earlier in this loop stay closed even if a later window
                    ' refuses and aborts the sequence.
                    openedWindow.Close()
                Next
            End If

            ' At this point all the other software windows are closed lets close the database manager
            If Await XperiosViewModel.DatabaseManagerViewModel.CloseDatabaseAsync() = False Then
                ' Abort close process, could not close the database manager
                e.Cancel = True
                Bootstrapper.LogFileWriter.WriteLine($"{Now.ToString} - Close Request Aborted")
                isClosingHandled = False
                Exit Sub
            Else
                ' Shutdown is requested before the log writer is closed, so the "Complete" line is
                ' written first.
                Bootstrapper.LogFileWriter.WriteLine($"{Now.ToString} - Shutdown")
                Application.Current.Shutdown()

                Bootstrapper.LogFileWriter.WriteLine($"{Now.ToString} - Complete")
                Bootstrapper.LogFileWriter.Close()
            End If

        Catch ex As Exception
            ' Any exception leaves the application running and re-arms the close sequence; the log
            ' write has its own Try because the writer may already be closed.
            isClosingHandled = False
            Try
                Bootstrapper.LogFileWriter.WriteLine($"{Now.ToString} - Close Request Aborted: {ex}")
            Catch
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Previewing at window level sees every click before the controls do. The handler first hides
    ''' the help popup. LeftAlt+LeftCtrl reports diagnostics for the clicked element, and LeftAlt
    ''' alone copies a clicked TextBlock's text. The right-hand Alt and Ctrl keys are not checked.
    ''' </summary>
    Private Sub UserControlBaseView_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles Me.PreviewMouseDown
        Try
            If XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel?.LKViewModelCollection IsNot Nothing Then
                XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection.ShowHelpPopup = False
            End If

            ' Check if Alt+Ctrl are pressed together
            If Keyboard.IsKeyDown(System.Windows.Input.Key.LeftAlt) Then
                If Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Then
                    ' Perform action when Alt+Ctrl are pressed
                    ' Alt and Ctrl are pressed
                    Dim clickAreaItem As Object = e.OriginalSource

                    ' TextBoxView is an internal WPF type, so it is matched by name and replaced
                    ' with its owning TextBox, whose DataContext and bindings are the useful ones.
                    If e.OriginalSource.GetType().ToString() = "System.Windows.Controls.TextBoxView" Then
                        clickAreaItem = WPFHelper.FindParent(Of TextBox)(e.OriginalSource)
                    End If

                    If clickAreaItem IsNot Nothing Then

                        ' Store the values of the Record Socard ID to the Copy Paste Buffer, it this is the RecordCard being clciekd
                        Dim recordCardID As String = ""
                        ' clickAreaItem is typed Object, so DataContext and ID are late-bound; if
                        ' a member is missing at run time, the outer Try swallows the exception.
                        If clickAreaItem.DataContext IsNot Nothing Then
                            ' The record card ID is copied to the clipboard for any user, before
                            ' the administrator check.
                            If GetType(IRecordCardBaseViewModel).IsAssignableFrom(clickAreaItem.DataContext.GetType()) Then
                                recordCardID = clickAreaItem.DataContext.ID.ToString()
                                System.Windows.Clipboard.SetText(recordCardID)
                            End If
                        End If

                        ' If we are an administrator then pop up a message box with details about the
                        ' Control that has been clicked on
                        If XperiosViewModel.ZendevioContactViewModel.ZendevioRole_Administrator Then
                            ' The dialog title carries the executing assembly's version.
                            Dim sheetTitle As String = $"Tortenix Code Diagnostics {System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()}"
                            Dim bindingDetails As String = ""

                            ' Get all dependency properties of the clicked item
                            Dim dependencyPropertiesList As New List(Of DependencyProperty)()
                            ' Enumerates all properties of the element. FromProperty returns
                            ' Nothing for plain CLR properties, so only dependency properties are
                            ' kept, and each bound one adds a line such as "Text =
                            ' <Customer.Name>".
                            For Each prop As PropertyDescriptor In TypeDescriptor.GetProperties(clickAreaItem, {New PropertyFilterAttribute(PropertyFilterOptions.All)})
                                Dim dpd As DependencyPropertyDescriptor = DependencyPropertyDescriptor.FromProperty(prop)
                                If dpd IsNot Nothing Then
                                    dependencyPropertiesList.Add(dpd.DependencyProperty)

                                    ' Get the binding expression for the dependency property
                                    Dim binding As BindingExpression = BindingOperations.GetBindingExpression(clickAreaItem, dpd.DependencyProperty)
                                    If binding IsNot Nothing Then
                                        ' A binding without a path shows as "<>".
                                        bindingDetails &= $"{dpd.DependencyProperty.Name} = <{binding.ParentBinding.Path?.Path}>" & vbCrLf
                                    End If
                                End If
                            Next

                            Dim clickAreaItemDataContextString As String = ""
                            If clickAreaItem.DataContext IsNot Nothing Then
                                clickAreaItemDataContextString = clickAreaItem.DataContext.ToString()
                            End If

                            If recordCardID <> "" Then
                                clickAreaItemDataContextString = clickAreaItemDataContextString & vbCrLf & "Record Card ID      : " & recordCardID
                            End If

                            ' Find the Parent Control and view model of the item clicked on
                            Dim parentControl As UserControl

                            ' Searches upward for the nearest UserControl; without one there is no
                            ' view model to report, so the handler stops.
                            parentControl = WPFHelper.FindParent(Of UserControl)(clickAreaItem)
                            If parentControl Is Nothing Then
                                MessageBox.Show("Cannot Find Parent Name")
                                Exit Sub
                            End If

                            ' Climbs through nested UserControls until one has a DataContext. For
                            ' example, an unbound control A whose logical Parent is control B with
                            ' a view model reports B. The climb stops when Parent is not a
                            ' UserControl.
                            Do While parentControl.DataContext Is Nothing AndAlso parentControl.Parent IsNot Nothing AndAlso TypeOf parentControl.Parent Is UserControl
                                parentControl = parentControl.Parent
                            Loop

                            If parentControl.DataContext IsNot Nothing Then
                                MessageBox.Show($"Parent Is : {parentControl.GetType().FullName}{vbCrLf}Parent ViewModel : {parentControl.DataContext.GetType().FullName}{vbCrLf}Click Area ViewModel: {clickAreaItemDataContextString}{vbCrLf}{vbCrLf}{bindingDetails}", sheetTitle)
                            Else
                                MessageBox.Show($"Parent is : {parentControl.GetType().FullName}{vbCrLf}Parent ViewModel : Is not set")
                            End If

                        End If
                    End If
                Else
                    ' Alt without Ctrl: the exact type match means subclasses of TextBlock do not
                    ' trigger the copy.
                    If e.OriginalSource.GetType().ToString() = "System.Windows.Controls.TextBlock" Then
                        Dim textBox As TextBlock = e.OriginalSource
                        If textBox IsNot Nothing AndAlso textBox.Text IsNot Nothing Then
                            Try
                                ' Copy the text to clipboard

                                Clipboard.SetText(textBox.Text)
                                Dim tbControl As New TextBlock
                                tbControl.Text = "Copied"

                                ' Shows a small "Copied" popup anchored to the clicked TextBlock.
                                Dim popupnotice As New ucPopup
                                popupnotice.PlacementTarget = textBox
                                popupnotice.IsOpen = True
                                popupnotice.Child = tbControl

                            Catch ex As Exception
                            End Try
                        End If

                    End If
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' UseShellExecute makes the OS open the URI with its default handler (usually the browser); on
    ''' .NET Core the default is False, and starting a URL without it fails.
    ''' </summary>
    Private Sub Hyperlink_RequestNavigate(sender As Object, e As System.Windows.Navigation.RequestNavigateEventArgs)
        Dim psi As New ProcessStartInfo(e.Uri.ToString()) With {
            .UseShellExecute = True
        }
        Process.Start(psi)
    End Sub

    ''' <summary>
    ''' Fits the window to the monitor's work area in DIPs. A work area of 1366x768 gives Left 0,
    ''' Width 1366, Top 0, Height 718, and the window is maximized. A work area of 1920x1040 with a
    ''' 1200x800 window centres it at r.Left+360 and r.Top+120.
    ''' </summary>
    Private Sub UserControl_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Me.WindowStartupLocation = WindowStartupLocation.Manual

        SetMaxHeight()
        Dim r As Rect = MonitorHelper.GetMonitorWorkAreaDips(Me)

        ' Prefer full work area
        If r.Width < 1400 Then
            Me.Left = 0
            Me.Width = r.Width
            Me.WindowState = WindowState.Maximized ' optional for small screens
        Else
            Me.Left = r.Left + (r.Width - Me.Width) / 2
        End If

        If r.Height < 900 Then
            Me.Top = 0
            Me.Height = r.Height - 50
            Me.WindowState = WindowState.Maximized ' optional
        Else
            Me.Top = r.Top + (r.Height - Me.Height) / 2
        End If

        ' Subscribes to whatever DataContext is present at load time.
        Dim notifyPropertyChanged As INotifyPropertyChanged = TryCast(Me.DataContext, INotifyPropertyChanged)
        If notifyPropertyChanged IsNot Nothing Then
            AddHandler notifyPropertyChanged.PropertyChanged, AddressOf ViewModel_PropertyChanged
        End If

    End Sub

    Private Sub ViewModel_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)

        ' Only ShowLookup changes are acted on; all other property changes are ignored.
        If e.PropertyName = "ShowLookup" Then
            Dim viewModel = TryCast(Me.DataContext, ConsoleViewModel)
            If viewModel IsNot Nothing Then
                If viewModel.ShowLookup Then
                    ExpandLookupListPanel()
                Else
                    CollapseLookupListPanel()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Width captured at collapse and used as the expand target; before any collapse it is 0.
    ''' </summary>
    Private previousLookupListPanelWidth As Double

    Private Sub CollapseLookupListPanel()
        ' Save the current width and explicitly set it to prevent layout instability
        Dim lookupListPanel = Me.FindChildByName(Of Grid)(CentrePanel, "LookupList")
        ' Pins the current ActualWidth as a local value, because an animation without From cannot
        ' start from an Auto (NaN) width.
        previousLookupListPanelWidth = lookupListPanel.ActualWidth
        lookupListPanel.Width = previousLookupListPanelWidth

        ' Now animate to collapsed width
        Dim animation As New DoubleAnimation With {
            .To = 50,
            .Duration = TimeSpan.FromSeconds(0.3),
            .EasingFunction = New QuadraticEase With {.EasingMode = EasingMode.EaseInOut}
        }
        ' The default HoldEnd fill keeps the panel at 50 until the expand animation replaces it.
        lookupListPanel.BeginAnimation(Grid.WidthProperty, animation)
    End Sub

    Private Sub ExpandLookupListPanel()
        Dim lookupListPanel = Me.FindChildByName(Of Grid)(CentrePanel, "LookupList")
        If lookupListPanel Is Nothing Then Return
        Dim animation As New DoubleAnimation With {
            .To = previousLookupListPanelWidth,
            .Duration = TimeSpan.FromSeconds(0.3),
            .EasingFunction = New QuadraticEase With {.EasingMode = EasingMode.EaseInOut},
            .FillBehavior = FillBehavior.Stop
        }

        ' FillBehavior.Stop drops the animated value when the animation ends, and ClearValue
        ' removes the width pinned at collapse. For example, a 320 panel goes to 50, animates back
        ' to 320, then returns to automatic sizing.
        AddHandler animation.Completed, Sub(sender, e)
                                            lookupListPanel.ClearValue(Grid.WidthProperty) ' Let natural width resume
                                        End Sub

        lookupListPanel.BeginAnimation(Grid.WidthProperty, animation)
    End Sub

    ''' <summary>
    ''' Depth-first, pre-order search of the visual tree that returns the first element of type T
    ''' with the given Name. Elements that are not yet in the visual tree are not found.
    ''' </summary>
    Private Function FindChildByName(Of T As FrameworkElement)(parent As DependencyObject, name As String) As T
        If parent Is Nothing Then Return Nothing

        For i = 0 To VisualTreeHelper.GetChildrenCount(parent) - 1
            Dim child = VisualTreeHelper.GetChild(parent, i)
            If TypeOf child Is T Then
                Dim element = CType(child, T)
                If element.Name = name Then
                    Return element
                End If
            End If

            ' Recursively search children
            Dim result = FindChildByName(Of T)(child, name)
            If result IsNot Nothing Then Return result
        Next

        Return Nothing
    End Function

    Private Sub SetMaxHeight()
        Dim r As Rect = MonitorHelper.GetMonitorWorkAreaDips(Me)
        ' Allows 15 DIPs beyond the work area height for the border; it is rerun on every state
        ' change so the limit follows the current monitor.
        Me.MaxHeight = r.Height + 15    ' Allow for window border
    End Sub

    Private Sub ConsoleView_StateChanged(sender As Object, e As EventArgs) Handles Me.StateChanged
        SetMaxHeight()
    End Sub
End Class
