Imports Tortenix.Xperios.ViewModels
Imports System.Threading.Tasks
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Media
Imports System.Windows.Media.Animation

''' <summary>
''' Builds WPF views by type name through reflection on this assembly, and hosts them in containers,
''' popouts or fly-in panels. Every public member that touches UI runs its work on the UI thread.
''' </summary>
Public Class ViewLoader
    Implements IViewLoader

    ''' <summary>
    ''' Gets the record card view.
    ''' </summary>
    ''' <param name="MenuClass">The menu class.</param>
    ''' <returns>The corresponding view.</returns>
    Public Function GetMenuItemRecordCardView(MenuClass As String) As Object Implements IViewLoader.GetMenuItemRecordCardView

        ' WPF controls must be created on the UI thread. From any other thread, the call is
        ' repeated through Dispatcher.Invoke, which blocks until the view exists.
        If Application.Current.Dispatcher.CheckAccess() Then
            Try

                ' Dynamically load assembly and create an instance of the specified type.
                Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()

                Dim dpview As New RecordCardContainerView
                ' The type name is built as "Tortenix.Xperios.WPF." + MenuClass + "View", so
                ' "Contact" becomes "Tortenix.Xperios.WPF.ContactView". An unknown name makes
                ' GetType return Nothing and CreateInstance throw. A type that is not a
                ' UserControl fails the cast. In both cases the method returns Nothing.
                Dim obj As UserControl = Activator.CreateInstance(assembly.GetType("Tortenix.Xperios.WPF." + MenuClass + "View"))
                dpview.SetContent(obj)
                Return dpview
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return Application.Current.Dispatcher.Invoke(Function() GetMenuItemRecordCardView(MenuClass))
        End If

    End Function

    ''' <summary>
    ''' Gets the dialog view.
    ''' </summary>
    ''' <param name="MenuClass">The menu class.</param>
    ''' <returns>The corresponding view.</returns>
    Public Function GetMenuItemDialogView(MenuClass As String) As Object Implements IViewLoader.GetMenuItemDialogView
        If Application.Current.Dispatcher.CheckAccess() Then
            Try

                ' Dynamically load assembly and create an instance of the specified type.
                Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()


                Dim dpview As New DialogContainerView
                Dim obj As UserControl = Activator.CreateInstance(assembly.GetType("Tortenix.Xperios.WPF." + MenuClass + "View"))
                dpview.SetContent(obj)
                Return dpview
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return Application.Current.Dispatcher.Invoke(Function() GetMenuItemDialogView(MenuClass))
        End If
    End Function

    ''' <summary>
    ''' Gets the list view.
    ''' </summary>
    ''' <param name="MenuClass">The menu class.</param>
    ''' <returns>The corresponding view.</returns>
    Public Function GetMenuItemListView(MenuClass As String) As Object Implements IViewLoader.GetMenuItemListView
        If Application.Current.Dispatcher.CheckAccess() Then
            Try
                ' Dynamically load assembly and create an instance of the specified type.
                Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()


                Dim dpview As New DialogContainerView
                ' Here the instance is not cast to UserControl, so any type with a parameterless
                ' constructor is passed to the container.
                Dim obj = Activator.CreateInstance(assembly.GetType("Tortenix.Xperios.WPF." + MenuClass + "View"))
                dpview.SetContent(obj)
                Return dpview
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return Application.Current.Dispatcher.Invoke(Function() GetMenuItemListView(MenuClass))
        End If
    End Function

    ''' <summary>
    ''' Gets the dialog list view.
    ''' </summary>
    ''' <param name="MenuClass">The menu class.</param>
    ''' <returns>The view.</returns>
    Public Function GetMenuItemDialogListView(MenuClass As String) As Object Implements IViewLoader.GetMenuItemDialogListView
        If Application.Current.Dispatcher.CheckAccess() Then
            Try
                ' Dynamically load assembly and create an instance of the specified type.
                Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()


                Dim dpview As New DialogContainerView
                Dim obj = Activator.CreateInstance(assembly.GetType("Tortenix.Xperios.WPF." + MenuClass + "View"))
                dpview.SetContent(obj)
                Return dpview
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return Application.Current.Dispatcher.Invoke(Function() GetMenuItemDialogListView(MenuClass))
        End If
    End Function

    ''' <summary>
    ''' Gets the report view.
    ''' </summary>
    ''' <param name="MenuClass">The menu class.</param>
    ''' <returns>The corresponding view.</returns>
    Public Function GetMenuItemReportView(MenuClass As String) As Object Implements IViewLoader.GetMenuItemReportView
        If Application.Current.Dispatcher.CheckAccess() Then
            Try
                ' Dynamically load assembly and create an instance of the specified type.
                Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()

                Dim obj = Activator.CreateInstance(assembly.GetType("Tortenix.Xperios.WPF." + MenuClass + "View"))


                Dim dpview As New ReportContainerView
                dpview.SetContent(obj)
                Return dpview
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return Application.Current.Dispatcher.Invoke(Function() GetMenuItemReportView(MenuClass))
        End If
    End Function

    ''' <summary>
    ''' Gets the LK view.
    ''' </summary>
    ''' <param name="MenuClass">The menu class.</param>
    ''' <returns>The corresponding view.</returns>
    Public Function GetMenuItemLKView(MenuClass As String) As Object Implements IViewLoader.GetMenuItemLKView
        If Application.Current.Dispatcher.CheckAccess() Then
            Try
                ' Dynamically load assembly and create an instance of the specified type.
                Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()
                ' The prefix LK comes before MenuClass. The view is returned on its own, with no
                ' container.
                Return Activator.CreateInstance(assembly.GetType("Tortenix.Xperios.WPF.LK" + MenuClass + "View"))
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return Application.Current.Dispatcher.Invoke(Function() GetMenuItemLKView(MenuClass))
        End If
    End Function

    ''' <summary>
    ''' Displays pertinent Menu Item Data in a popoutwindow.
    ''' </summary>
    ''' <param name="ItemClass">The menuitem class.</param>
    ''' <param name="RecordCardViewModel">In the property CloseAction, the function is provided to close the window.</param>
    Public Sub DisplayRecordCardWindow(ItemClass As String, RecordCardViewModel As Object) Implements IViewLoader.DisplayRecordCardWindow
        Dim ContainerView = GetMenuItemRecordCardView(ItemClass)
        Dim WindowView As New PopoutWindow
        RecordCardViewModel.ParentContainerViewModel = New DisplayContainerViewModel
        Dim display As New DisplayContainerViewModel
        display.SetMainPanel(ContainerView, RecordCardViewModel, ItemClass)
        ' RecordCardViewModel is late bound. If it lacks ParentContainerViewModel or CloseAction,
        ' the call fails only at run time.
        RecordCardViewModel.CloseAction = New Action(Sub() WindowView.Close())
        WindowView.DataContext = display
        WindowView.Width = 1200
        WindowView.Height = 800
        WindowView.Show()
    End Sub

    ''' <summary>
    ''' Displays pertinent Data in a popoutwindow.
    ''' </summary>
    ''' <param name="ContainerView">The container view displayed.</param>
    ''' <param name="DataContext">The viewmodel showed in the container.</param>
    Public Sub DisplaySingleContainerWindow(ContainerView As Object, DataContext As Object) Implements IViewLoader.DisplaySingleContainerWindow
        Dim WindowView As New PopoutWindow
        Dim display As New DisplayContainerViewModel
        display.SetMainPanel(ContainerView, DataContext, "")
        DataContext.CloseAction = New Action(Sub() WindowView.Close())
        WindowView.Width = 1024
        WindowView.Height = 800
        WindowView.DataContext = display
        WindowView.Show()
    End Sub


    ''' <summary>
    ''' Shows DisplayContainerViewModel in a new popout window on the UI thread. When
    ''' Application.Current is Nothing, nothing happens.
    ''' </summary>
    Public Sub PopoutWindow(DisplayContainerViewModel As IContainerViewModel) Implements IViewLoader.PopoutWindow
        If Application.Current IsNot Nothing Then
            If Application.Current.Dispatcher.CheckAccess Then

                ' The popout is sized from the main window. When the main window is maximized, 120
                ' is taken off the width and 140 off the height. The width is then capped at 1200,
                ' and the height is never capped. For example, a 1920 x 1080 main window gives
                ' 1800 x 940, which becomes 1200 x 940.
                Dim mainWindow = Application.Current.MainWindow
                Dim width As Double = mainWindow.Width
                Dim height As Double = mainWindow.Height


                If mainWindow.WindowState = WindowState.Maximized Then
                    width = mainWindow.Width - 120 ' Subtract left navigation menu width
                    height = mainWindow.Height - 140 ' Subtract toolbar height and top menu height
                End If

                If width > 1200 Then width = 1200
                ' The popout opens 20 pixels right of and below the main window's top-left corner.
                Dim window = New PopoutWindow With {.Width = width, .Height = height, .DataContext = DisplayContainerViewModel,
                    .WindowStartupLocation = WindowStartupLocation.Manual, .Left = mainWindow.Left + 20, .Top = mainWindow.Top + 20}
                window.Show()
                ' CloseAction is set after Show, and ChildViewModel must not be Nothing.
                ' CloseWindow moves to the UI thread, so CloseAction may be called from any
                ' thread.
                DisplayContainerViewModel.ChildViewModel.CloseAction = Sub() CloseWindow(window)

            Else
                Application.Current.Dispatcher.Invoke(Sub() PopoutWindow(DisplayContainerViewModel))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes the view.
    ''' </summary>
    ''' <param name="DisplayWindow">The view.</param>
    Public Shared Sub CloseWindow(DisplayWindow As Window)

        If Application.Current.Dispatcher.CheckAccess() Then
            DisplayWindow.Close()
        Else
            Application.Current.Dispatcher.Invoke(Sub() CloseWindow(DisplayWindow))
        End If
    End Sub

    ''' <summary>
    ''' Loads a Window based upon its Name and provides it with the given Datacontext.
    ''' </summary>
    ''' <param name="WindowName">The desired window.</param>
    ''' <param name="Datacontext">The viewmodel.</param>
    ''' <param name="ShowDialog">Whether this is a dialog view.</param>
    ''' <param name="Params">Unused parameters.</param>
    Public Sub LoadWindow(WindowName As String, Datacontext As Object, ShowDialog As Boolean, ParamArray Params() As Object) Implements IViewLoader.LoadWindow
        Try
            Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()

            ' WindowName is the full class name inside Tortenix.Xperios.WPF, and no "View" suffix
            ' is added. An unknown name, or a type that is not a Window, shows nothing and raises
            ' no error to the caller.
            Dim window As Window = Activator.CreateInstance(assembly.GetType("Tortenix.Xperios.WPF." + WindowName))
            window.DataContext = Datacontext
            If ShowDialog = True Then
                ' ShowDialog blocks until the window closes. Exceptions raised while it is open
                ' are also caught by the empty handler below. Params is never read.
                window.ShowDialog()
            Else
                window.Show()

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sends the message to the targeted record card windows.
    ''' </summary>
    ''' <param name="WindowMessage">The message.</param>
    Sub MessageRecordCardWindows(WindowMessage As WindowMessage) Implements IViewLoader.MessageRecordCardWindows
        If Application.Current IsNot Nothing Then
            If Application.Current.Dispatcher.CheckAccess Then
                For Each o In Application.Current.Windows

                    If o.DataContext IsNot Nothing AndAlso GetType(IBaseViewModel).IsAssignableFrom(o.DataContext.GetType) Then
                        Dim BaseViewModel = CType(o.DataContext, IBaseViewModel)


                        ' A window gets the message only when all of these hold: its DataContext
                        ' is an IConsoleViewModel, it has a DisplayContainerViewModel whose
                        ' ContainerID differs from the message's ContainerID (so the sending
                        ' container is skipped), and its child is an IRecordCardBaseViewModel.
                        If GetType(IConsoleViewModel).IsAssignableFrom(BaseViewModel.GetType) AndAlso CType(BaseViewModel, IConsoleViewModel).DisplayContainerViewModel IsNot Nothing _
                            AndAlso CType(BaseViewModel, IConsoleViewModel).DisplayContainerViewModel.ContainerID <> WindowMessage.ContainerID AndAlso
                            CType(BaseViewModel, IConsoleViewModel).DisplayContainerViewModel.ChildViewModel IsNot Nothing AndAlso
                            GetType(IRecordCardBaseViewModel).IsAssignableFrom(CType(BaseViewModel, IConsoleViewModel).DisplayContainerViewModel.ChildViewModel.GetType) Then

                            ' Only the record card whose ViewModelID equals MessageObjectID
                            ' processes the message. Every open window that matches gets its own
                            ' call.
                            If CType(BaseViewModel, IConsoleViewModel).DisplayContainerViewModel.ChildViewModel.ViewModelID = WindowMessage.MessageObjectID = True Then


                                ' Task.Run starts the handler on the thread pool and does not wait
                                ' for it, so the loop keeps going. Any UI work inside
                                ' ProcessWindowMessageAsync must return to the dispatcher by
                                ' itself. Exceptions thrown by the handler never reach this
                                ' method.
                                Task.Run(Async Function()
                                             Await CType(CType(BaseViewModel, IConsoleViewModel).DisplayContainerViewModel.ChildViewModel, IRecordCardBaseViewModel).ProcessWindowMessageAsync(WindowMessage)
                                         End Function)
                            End If


                        End If

                    End If

                Next
            Else
                Application.Current.Dispatcher.Invoke(Sub() MessageRecordCardWindows(WindowMessage))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Brings the view into focus based upon the Viewmodel id provided.
    ''' </summary>
    ''' <param name="ViewModelID">The viewmodel id.</param>
    Public Sub BringWindowIntoView(ViewModelID As Guid) Implements IViewLoader.BringWindowIntoView
        ' Unlike the other members, this does nothing when called off the UI thread, because it is
        ' not re-run on the dispatcher.
        If Application.Current IsNot Nothing AndAlso Application.Current.Dispatcher.CheckAccess Then
            For Each o In Application.Current.Windows

                If CType(o, Window).DataContext IsNot Nothing Then
                    Dim BaseViewModel = TryCast(CType(o, Window).DataContext, IBaseViewModel)

                    If BaseViewModel IsNot Nothing AndAlso GetType(IContainerViewModel).IsAssignableFrom(BaseViewModel.GetType) AndAlso CType(BaseViewModel, IContainerViewModel).ChildViewModel IsNot Nothing AndAlso CType(BaseViewModel, IContainerViewModel).ChildViewModel.ViewModelID = ViewModelID Then
                        ' A minimized window is first restored to normal so it can be seen when
                        ' activated. Every matching window is activated, and the last one ends up
                        ' in front.
                        If CType(o, Window).WindowState = WindowState.Minimized Then CType(o, Window).WindowState = WindowState.Normal
                        CType(o, Window).Activate()
                    End If
                End If

            Next
        End If
    End Sub


    ''' <summary>
    ''' Gets the view based upon its name and provides it with the given DataContext.
    ''' </summary>
    ''' <param name="ViewName">The name of the view.</param>
    ''' <param name="Datacontext">The viewmodel.</param>
    ''' <returns>The view.</returns>
    Public Function GetView(ViewName As String, Datacontext As Object) As Object Implements IViewLoader.GetView
        If Application.Current.Dispatcher.CheckAccess() Then
            Try

                ' Dynamically load assembly and create an instance of the specified type.
                Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()

                Dim obj = Activator.CreateInstance(assembly.GetType("Tortenix.Xperios.WPF." + ViewName))
                ' DataContext is late bound and is set only when an instance was created.
                If obj IsNot Nothing Then obj.DataContext = Datacontext
                Return obj
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return Application.Current.Dispatcher.Invoke(Function() GetView(ViewName, Datacontext))
        End If
    End Function

    ''' <summary>
    ''' Gets the dialog view based upon its name and provides it with the given DataContext.
    ''' </summary>
    ''' <param name="ViewName">The name of the view.</param>
    ''' <param name="Datacontext">The datacontext.</param>
    ''' <returns>The view.</returns>
    Public Function GetDialogView(ViewName As String, Datacontext As Object) As Object Implements IViewLoader.GetDialogView
        If Application.Current.Dispatcher.CheckAccess() Then
            Try

                ' Dynamically load assembly and create an instance of the specified type.
                Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()

                Dim dialog As New DialogContainerView With {
                    .Margin = New Thickness(10, 0, 0, 0.0)
                }


                Dim obj As UserControl = Activator.CreateInstance(assembly.GetType("Tortenix.Xperios.WPF." + ViewName))
                dialog.SetContent(obj)
                dialog.DataContext = Datacontext
                Return dialog
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return Application.Current.Dispatcher.Invoke(Function() GetDialogView(ViewName, Datacontext))
        End If
    End Function

    ''' <summary>
    ''' Gets a core view based upon its name and provides it with the given DataContext.
    ''' </summary>
    ''' <param name="ViewName">The name of the view.</param>
    ''' <param name="Datacontext">The datacontext.</param>
    ''' <returns>The view.</returns>
    Public Function GetCoreView(ViewName As String, Datacontext As Object) As Object Implements IViewLoader.GetCoreView
        If Application.Current.Dispatcher.CheckAccess() Then
            Try

                ' These core views are resolved through WPFHelper.GetViewInstance, not by
                ' reflection on this assembly, and the name gets no suffix.
                Dim obj = WPFHelper.GetViewInstance(ViewName)
                If obj IsNot Nothing Then obj.DataContext = Datacontext
                Return obj
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return Application.Current.Dispatcher.Invoke(Function() GetCoreView(ViewName, Datacontext))
        End If
    End Function

    ''' <summary>
    ''' Gets the core dialog view based upon the given name and provides it with the given DataContext.
    ''' </summary>
    ''' <param name="ViewName">The name of the view.</param>
    ''' <param name="Datacontext">The datacontext.</param>
    ''' <returns>The view.</returns>
    Public Function GetCoreDialogView(ViewName As String, Datacontext As Object) As Object Implements IViewLoader.GetCoreDialogView
        If Application.Current.Dispatcher.CheckAccess() Then
            Try

                ' Dynamically load assembly and create an instance of the specified type.
                Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()

                Dim obj = WPFHelper.GetViewInstance(ViewName)
                Dim dialog As New DialogContainerView
                dialog.SetContent(obj)
                dialog.DataContext = Datacontext
                Return dialog
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return Application.Current.Dispatcher.Invoke(Function() GetCoreDialogView(ViewName, Datacontext))
        End If
    End Function

    ''' <summary>
    ''' Gets the file names for specified file types.
    ''' </summary>
    ''' <param name="Filter">The specified filers for the file types.</param>
    ''' <param name="StartDirectory">The start directory.</param>
    ''' <returns>Files selected with their Contenttypes.</returns>
    Public Function GetFilesDialog(Filter As String, StartDirectory As String) As Dictionary(Of String, String) Implements IViewLoader.GetFilesDialog
        Dim results As New Dictionary(Of String, String)
        ' When Filter is "X", a single-select picker for .txt files is shown. Any other value
        ' gives a multi-select picker, and an empty filter means all files. Filter strings use the
        ' "Description|pattern" form, for example "PDF (*.pdf)|*.pdf".
        If Filter = "X" Then
            Dim dialog As New Microsoft.Win32.OpenFileDialog With {
            .Filter = "Txt files (*.txt)|*.txt",
            .InitialDirectory = StartDirectory,
            .FilterIndex = 1
            }

            Dim ooo = dialog.ShowDialog()


            ' ShowDialog returns a nullable Boolean, and only True counts as confirmed. On cancel,
            ' the dictionary comes back empty. Keys are full paths and values are MIME types.
            If ooo = True Then
                For Each f In dialog.FileNames
                    Dim ct = Tortenix.Xperios.Core.MimeTypeMap.GetFileNameMimeType(f)
                    results.Add(f, ct)
                Next
            End If
            Return results
        Else
            Dim dialog As New Microsoft.Win32.OpenFileDialog With {
               .Filter = If(Filter = "", "all files (*.*)|*.*", Filter),
               .InitialDirectory = StartDirectory,
               .FilterIndex = 1
               }
            dialog.Multiselect = True


            Dim ooo = dialog.ShowDialog()


            If ooo = True Then
                For Each f In dialog.FileNames
                    Dim ct = Tortenix.Xperios.Core.MimeTypeMap.GetFileNameMimeType(f)
                    results.Add(f, ct)
                Next
            End If
            Return results
        End If
    End Function


    ''' <summary>
    ''' Asks the user for a file name to save to.
    ''' </summary>
    ''' <param name="Filter">The specified filers for the file types.</param>
    ''' <param name="StartDirectory">The start directory.</param>
    ''' <param name="Filename">The suggested file name.</param>
    ''' <returns>The chosen file name, or an empty string if cancelled.</returns>
    Public Function SaveFileDialog(Filter As String, StartDirectory As String, Optional Filename As String = "") As String Implements IViewLoader.SaveFileDialog
        Dim dialog As New Microsoft.Win32.SaveFileDialog With {
               .Filter = Filter,
               .InitialDirectory = StartDirectory,
               .FilterIndex = 1,
               .FileName = Filename
               }

        Dim ooo = dialog.ShowDialog()

        If ooo = True Then
            ' A save dialog yields a single name, so FileNames(0) is the chosen path.
            Return dialog.FileNames(0)
        End If

        Return ""

    End Function
    ''' <summary>
    ''' Processes the communication in a popout dialog where necessary.
    ''' </summary>
    ''' <param name="CommunicationsViewModel">The communication.</param>
    ''' <summary>
    ''' The current program's mail goes through its communications view.
    ''' </summary>
    Public Sub SendMail(MailViewModel As Object) Implements IViewLoader.SendMail
        ProcessCommunication(CType(MailViewModel, ICommunicationsViewModel))
    End Sub

    Public Sub ProcessCommunication(CommunicationsViewModel As ICommunicationsViewModel) Implements IViewLoader.ProcessCommunication

        If Application.Current IsNot Nothing Then
            If Application.Current.Dispatcher.CheckAccess Then
                Dim dpview As New DialogContainerView
                Dim ui As System.Windows.Controls.UserControl

                ' The interface is cast to the concrete CommunicationsViewModel, so any other
                ' implementation throws InvalidCastException here. A mode that matches none of the
                ' four branches still shows the fly-in, with an empty container.
                If CType(CommunicationsViewModel, CommunicationsViewModel).CommunicationMode = Tortenix.Xperios.ViewModels.CommunicationsViewModel.CommunicationModeEnum.Email Then
                    ui = New ucEmail With {
                        .DataContext = CommunicationsViewModel,
                        .VerticalAlignment = VerticalAlignment.Stretch,
                        .HorizontalAlignment = HorizontalAlignment.Stretch
                    }
                    dpview.SetContent(ui)

                    ' In email mode, HTMLBody is replaced with the current user's signature, and
                    ' any body set earlier is overwritten.
                    CType(CommunicationsViewModel, CommunicationsViewModel).HTMLBody = XperiosViewModel.CurrentUserModel.EmailSignature

                ElseIf CType(CommunicationsViewModel, CommunicationsViewModel).CommunicationMode = Tortenix.Xperios.ViewModels.CommunicationsViewModel.CommunicationModeEnum.SMS Then
                    ui = New ucSMS With {
                        .DataContext = CommunicationsViewModel,
                        .VerticalAlignment = VerticalAlignment.Top,
                        .HorizontalAlignment = HorizontalAlignment.Stretch
                    }
                    dpview.SetContent(ui)
                ElseIf CType(CommunicationsViewModel, CommunicationsViewModel).CommunicationMode = Tortenix.Xperios.ViewModels.CommunicationsViewModel.CommunicationModeEnum.SecureMessage Then
                    ui = New ucSecureMessage With {
                        .DataContext = CommunicationsViewModel,
                        .VerticalAlignment = VerticalAlignment.Top,
                        .HorizontalAlignment = HorizontalAlignment.Stretch
                    }
                    dpview.SetContent(ui)
                ElseIf CType(CommunicationsViewModel, CommunicationsViewModel).CommunicationMode = Tortenix.Xperios.ViewModels.CommunicationsViewModel.CommunicationModeEnum.JournalEntry Then
                    ui = New ucJournalEntry With {
                        .DataContext = CommunicationsViewModel,
                        .VerticalAlignment = VerticalAlignment.Stretch,
                        .HorizontalAlignment = HorizontalAlignment.Stretch
                    }
                    dpview.SetContent(ui)
                End If

                dpview.SetDataContext(CommunicationsViewModel)

                Dim Content = New DisplayPanelViewModel With {
                    .View = dpview,
                    .ViewModel = CommunicationsViewModel
                }

                ' Here CloseAction hides the fly-in panel instead of closing a window.
                ' DisplayContainerViewModel must already be set, or this line and the two after it
                ' throw.
                CommunicationsViewModel.CloseAction = Sub() CommunicationsViewModel.DisplayContainerViewModel.FlyinPanelShow = False
                ' The panel content is assigned before FlyinPanelShow is set, so the new content
                ' is in place when the panel appears.
                CommunicationsViewModel.DisplayContainerViewModel.FlyinPanel = Content
                CommunicationsViewModel.DisplayContainerViewModel.FlyinPanelShow = True
                CommunicationsViewModel.RefreshToolBar()

            Else
                Application.Current.Dispatcher.Invoke(Sub() ProcessCommunication(CommunicationsViewModel))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the first element under UserControl whose text contains SearchFormText, scrolls to it
    ''' and flashes it if it is a TextBlock. Any exception is swallowed, so a failed search shows
    ''' nothing.
    ''' </summary>
    Public Sub SearchForm(UserControl As Object, SearchFormText As String) Implements IViewLoader.SearchForm
        Try

            If Application.Current.Dispatcher.CheckAccess() Then
                Dim target = FindElementContainingText(UserControl, SearchFormText)
                If target IsNot Nothing Then
                    ' Bringing the element into view first lets any enclosing scroll regions
                    ' reveal it before the offset scroll is applied.
                    target?.BringIntoView()

                    ' The match is placed so it sits 60 pixels below the top edge of its
                    ' ScrollViewer instead of touching it.
                    ScrollElementWithOffset(target, 60)
                End If
            Else
                Application.Current.Dispatcher.Invoke(Sub() SearchForm(UserControl, SearchFormText))
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Locates a UI element containing the search text.
    ''' </summary>
    ''' <param name="root">The root element.</param>
    ''' <param name="search">The search text.</param>
    ''' <returns>The element if found; otherwise, Nothing.</returns>
    Private Function FindElementContainingText(root As DependencyObject, search As String) As FrameworkElement
        ' The element named txtSearchFormText is excluded, so that box is never reported as a
        ' match. The sequence is lazy, and the walk stops at the first match. Matching is ordinal
        ' and ignores case. An empty search text matches the first element with any text. A null
        ' search text throws, and SearchForm swallows that.
        For Each fe In (From x As FrameworkElement In FindTextElements(root) Where x.Name <> "txtSearchFormText")
            Dim elementText As String = Nothing

            ' Check if the element is a TextBlock.
            If TypeOf fe Is TextBlock Then
                elementText = GetFullTextFromTextBlock(DirectCast(fe, TextBlock))
            ElseIf TypeOf fe Is Label Then
                elementText = Convert.ToString(DirectCast(fe, Label).Content)
            ElseIf TypeOf fe Is TextBox Then
                elementText = DirectCast(fe, TextBox).Text
            End If

            If Not String.IsNullOrEmpty(elementText) AndAlso elementText.IndexOf(search, StringComparison.OrdinalIgnoreCase) >= 0 Then
                BlinkElement(fe)

                Return fe
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Extracts the full text from a TextBlock.
    ''' </summary>
    ''' <param name="tb">The TextBlock.</param>
    ''' <returns>The full text.</returns>
    Private Function GetFullTextFromTextBlock(tb As TextBlock) As String
        Dim builder As New Text.StringBuilder()


        ' Both Text and the inline runs are appended, so the search sees text set either way.
        If Not String.IsNullOrEmpty(tb.Text) Then builder.Append(tb.Text)

        For Each inline As Inline In tb.Inlines
            AppendInlineText(inline, builder)
        Next
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Recursively appends text from an inline element to the builder.
    ''' </summary>
    ''' <param name="inline">The inline element.</param>
    ''' <param name="builder">The text builder.</param>
    Private Sub AppendInlineText(inline As Inline, builder As Text.StringBuilder)
        Dim r As Run
        If TypeOf inline Is Run Then
            r = DirectCast(inline, Run)
            builder.Append(r.Text)
        ElseIf TypeOf inline Is Span Then
            Dim span As Span = TryCast(inline, Span)
            For Each child As Inline In span.Inlines
                AppendInlineText(child, builder)
            Next

        ElseIf TypeOf inline Is LineBreak Then
            ' A LineBreak adds a newline, so text on either side does not join up. For example,
            ' "Post", a LineBreak and "code" give "Post\r\ncode", which does not match "Postcode".
            ' Inline types other than Run, Span and LineBreak add nothing.
            builder.AppendLine()
        End If
    End Sub

    ''' <summary>
    ''' Scrolls so that the given element appears near the top, leaving a pixel offset.
    ''' </summary>
    ''' <param name="fe">The FrameworkElement.</param>
    ''' <param name="offset">The pixel offset.</param>
    Private Sub ScrollElementWithOffset(fe As FrameworkElement, offset As Double)
        Dim sv As ScrollViewer = FindParent(Of ScrollViewer)(fe)
        If sv Is Nothing Then
            fe.BringIntoView()
            Return
        End If
        ' The position is taken relative to the ScrollViewer, and the offset is subtracted and
        ' then clamped at zero. For example, a Y of 300 with an offset of 60 scrolls to 240, and a
        ' Y of 40 scrolls to 0.
        Dim p As Point = fe.TranslatePoint(New Point(0, 0), sv)
        Dim targetOffset As Double = p.Y - offset
        If targetOffset < 0 Then targetOffset = 0
        sv.ScrollToVerticalOffset(targetOffset)
    End Sub

    ''' <summary>
    ''' Walks up the visual tree to find a parent of the specified type.
    ''' </summary>
    ''' <typeparam name="T">The type of parent to find.</typeparam>
    ''' <param name="child">The child element.</param>
    ''' <returns>The parent element if found; otherwise Nothing.</returns>
    Private Function FindParent(Of T As DependencyObject)(child As DependencyObject) As T
        ' The search starts at the parent, so the child itself is never returned. Only the visual
        ' tree is walked.
        Dim parent As DependencyObject = VisualTreeHelper.GetParent(child)
        Do While parent IsNot Nothing
            If TypeOf parent Is T Then Return DirectCast(parent, T)
            parent = VisualTreeHelper.GetParent(parent)
        Loop
        Return Nothing
    End Function

    ''' <summary>
    ''' Recursively finds all FrameworkElements in the visual tree that display text.
    ''' </summary>
    Private Iterator Function FindTextElements(parent As DependencyObject) As IEnumerable(Of FrameworkElement)
        Dim count As Integer = VisualTreeHelper.GetChildrenCount(parent)
        For i As Integer = 0 To count - 1
            Dim child As DependencyObject = VisualTreeHelper.GetChild(parent, i)
            Dim fe As FrameworkElement = TryCast(child, FrameworkElement)
            If fe Is Nothing Then Continue For

            If TypeOf fe Is TextBlock Then
                Dim tb = DirectCast(fe, TextBlock)
                Yield tb
                ' Also yield the TextBlock for each of its inline runs that contains text.
                For Each inline In tb.Inlines
                    Dim r = TryCast(inline, Run)
                    If r IsNot Nothing AndAlso Not String.IsNullOrEmpty(r.Text) Then
                        Yield tb
                    End If
                Next
            ElseIf TypeOf fe Is Label OrElse TypeOf fe Is TextBox Then
                Yield fe
            End If

            ' Also, recursively yield any text-displaying elements in visible elements.

            If fe.IsVisible Then
                For Each childFE In FindTextElements(child)
                    Yield childFE
                Next
            End If

        Next
    End Function

    ''' <summary>
    ''' Blinks (fades in and out) the given element for five seconds if it is a TextBlock.
    ''' </summary>
    ''' <param name="fe">The element.</param>
    Private Async Sub BlinkElement(fe As FrameworkElement)

        Dim tb = TryCast(fe, TextBlock)
        If tb IsNot Nothing Then
            ' Start a repeating fade animation on the TextBlock.
            Dim fade As New DoubleAnimation() With {
            .From = 1.0,
            .To = 0.2,
            .Duration = TimeSpan.FromMilliseconds(400),
            .AutoReverse = True,
            .RepeatBehavior = System.Windows.Media.Animation.RepeatBehavior.Forever
        }
            tb.BeginAnimation(UIElement.OpacityProperty, fade)

            ' Let the animation run for 5 seconds, then stop it.
            Await Task.Delay(5000)
            ' Passing Nothing removes the animation. Opacity is then set back to 1 so the text
            ' stays fully shown.
            tb.BeginAnimation(UIElement.OpacityProperty, Nothing)
            tb.Opacity = 1.0
        End If
    End Sub

End Class
