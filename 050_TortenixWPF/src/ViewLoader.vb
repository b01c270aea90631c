Imports System.Reflection
Imports Tortenix.Core.WPF

''' <summary>
''' V5's IViewLoader, which Startup.vb binds: builds this assembly's views by type name
''' ("Tortenix.WPF." + key + "View") and 026's core views ("Tortenix.Core.WPF." + name), and hosts
''' them in 026's containers or a winRecordCardDisplay window. Work that touches UI runs on the UI
''' thread. Written after 030's ViewLoader, which serves the current program's views.
''' </summary>
Public Class ViewLoader
    Implements IViewLoader

    Private Shared ReadOnly CoreAssembly As Assembly = GetType(DialogContainerView).Assembly

    Private Shared Function CreateView(Assembly As Assembly, TypeName As String) As Object
        Return Activator.CreateInstance(Assembly.GetType(TypeName, True))
    End Function

    Public Function GetMenuItemRecordCardView(MenuKey As String) As Object Implements IViewLoader.GetMenuItemRecordCardView
        If Not Application.Current.Dispatcher.CheckAccess() Then
            Return Application.Current.Dispatcher.Invoke(Function() GetMenuItemRecordCardView(MenuKey))
        End If
        Try
            Dim container As New RecordCardContainerView
            container.SetContent(CType(CreateView(Assembly.GetExecutingAssembly(), "Tortenix.WPF." & MenuKey & "View"), UserControl))
            Return container
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetMenuItemDialogView(MenuKey As String) As Object Implements IViewLoader.GetMenuItemDialogView
        If Not Application.Current.Dispatcher.CheckAccess() Then
            Return Application.Current.Dispatcher.Invoke(Function() GetMenuItemDialogView(MenuKey))
        End If
        Try
            Dim container As New DialogContainerView
            container.SetContent(CType(CreateView(Assembly.GetExecutingAssembly(), "Tortenix.WPF." & MenuKey & "View"), UserControl))
            Return container
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetMenuItemListView(MenuKey As String) As Object Implements IViewLoader.GetMenuItemListView
        Return GetMenuItemDialogView(MenuKey)
    End Function

    Public Function GetMenuItemDialogListView(MenuKey As String) As Object Implements IViewLoader.GetMenuItemDialogListView
        Return GetMenuItemDialogView(MenuKey)
    End Function

    Public Function GetMenuItemReportView(MenuKey As String) As Object Implements IViewLoader.GetMenuItemReportView
        If Not Application.Current.Dispatcher.CheckAccess() Then
            Return Application.Current.Dispatcher.Invoke(Function() GetMenuItemReportView(MenuKey))
        End If
        Try
            Dim container As New ReportContainerView
            container.SetContent(CType(CreateView(Assembly.GetExecutingAssembly(), "Tortenix.WPF." & MenuKey & "View"), UserControl))
            Return container
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The LK prefix comes before the key; the view is returned on its own, with no container.
    ''' </summary>
    Public Function GetMenuItemLKView(MenuKey As String) As Object Implements IViewLoader.GetMenuItemLKView
        If Not Application.Current.Dispatcher.CheckAccess() Then
            Return Application.Current.Dispatcher.Invoke(Function() GetMenuItemLKView(MenuKey))
        End If
        Try
            Return CreateView(Assembly.GetExecutingAssembly(), "Tortenix.WPF.LK" & MenuKey & "View")
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetView(ViewName As String, Datacontext As Object) As Object Implements IViewLoader.GetView
        Return LoadView(Assembly.GetExecutingAssembly(), "Tortenix.WPF." & ViewName, Datacontext, False)
    End Function

    Public Function GetCoreView(ViewName As String, Datacontext As Object) As Object Implements IViewLoader.GetCoreView
        Return LoadView(CoreAssembly, "Tortenix.Core.WPF." & ViewName, Datacontext, False)
    End Function

    Public Function GetDialogView(ViewName As String, Datacontext As Object) As Object Implements IViewLoader.GetDialogView
        Return LoadView(Assembly.GetExecutingAssembly(), "Tortenix.WPF." & ViewName, Datacontext, True)
    End Function

    Public Function GetCoreDialogView(ViewName As String, Datacontext As Object) As Object Implements IViewLoader.GetCoreDialogView
        Return LoadView(CoreAssembly, "Tortenix.Core.WPF." & ViewName, Datacontext, True)
    End Function

    ''' <summary>
    ''' An unknown name gives Nothing. In a dialog the view sits in a DialogContainerView that
    ''' carries the data context.
    ''' </summary>
    Private Function LoadView(Source As Assembly, TypeName As String, Datacontext As Object, InDialog As Boolean) As Object
        If Not Application.Current.Dispatcher.CheckAccess() Then
            Return Application.Current.Dispatcher.Invoke(Function() LoadView(Source, TypeName, Datacontext, InDialog))
        End If
        Try
            Dim view As FrameworkElement = CType(CreateView(Source, TypeName), FrameworkElement)
            If Not InDialog Then
                view.DataContext = Datacontext
                Return view
            End If
            Dim dialog As New DialogContainerView With {.Margin = New Thickness(10, 0, 0, 0)}
            dialog.SetContent(CType(view, UserControl))
            dialog.DataContext = Datacontext
            Return dialog
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' WindowName is the class name inside Tortenix.WPF, with no View suffix (e.g.
    ''' winStudyMemberEdit). An unknown name shows nothing. Params is not read.
    ''' </summary>
    Public Sub LoadWindow(WindowName As String, Datacontext As Object, ShowDialog As Boolean, ParamArray Params() As Object) Implements IViewLoader.LoadWindow
        Try
            Dim window As Window = CType(CreateView(Assembly.GetExecutingAssembly(), "Tortenix.WPF." & WindowName), Window)
            window.DataContext = Datacontext
            If ShowDialog Then
                window.ShowDialog()
            Else
                window.Show()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows a record card container (an IContainerViewModel holding its panels) in its own
    ''' window; winRecordCardDisplay asks the container before it closes.
    ''' </summary>
    Public Sub DisplayRecordCardWindow(CommandKey As String, RecordCardContainerViewModel As Object) Implements IViewLoader.DisplayRecordCardWindow
        If Not Application.Current.Dispatcher.CheckAccess() Then
            Application.Current.Dispatcher.Invoke(Sub() DisplayRecordCardWindow(CommandKey, RecordCardContainerViewModel))
            Return
        End If
        Dim window As New winRecordCardDisplay With {.DataContext = RecordCardContainerViewModel, .Width = 1200, .Height = 800}
        window.Show()
    End Sub

    Public Sub DisplaySingleContainerWindow(ContainerView As Object, DataContext As Object) Implements IViewLoader.DisplaySingleContainerWindow
        If Not Application.Current.Dispatcher.CheckAccess() Then
            Application.Current.Dispatcher.Invoke(Sub() DisplaySingleContainerWindow(ContainerView, DataContext))
            Return
        End If
        Dim window As New Window With {.Content = ContainerView, .DataContext = DataContext, .Width = 1024, .Height = 800}
        DataContext.CloseAction = New Action(Sub() window.Close())
        window.Show()
    End Sub

    Public Sub PopoutWindow(ContainerViewModel As IContainerViewModel) Implements IViewLoader.PopoutWindow
        If Application.Current Is Nothing Then Return
        If Not Application.Current.Dispatcher.CheckAccess() Then
            Application.Current.Dispatcher.Invoke(Sub() PopoutWindow(ContainerViewModel))
            Return
        End If
        ContainerViewModel.IsPopout = True
        Dim window As New winRecordCardDisplay With {.DataContext = ContainerViewModel, .Width = 1200, .Height = 800}
        window.Show()
    End Sub

    ''' <summary>
    ''' Hands the message to every open record card window but the sender's container, where the
    ''' card's view model is the message's object.
    ''' </summary>
    Public Sub MessageRecordCardWindows(WindowMessage As WindowMessage) Implements IViewLoader.MessageRecordCardWindows
        If Application.Current Is Nothing Then Return
        If Not Application.Current.Dispatcher.CheckAccess() Then
            Application.Current.Dispatcher.Invoke(Sub() MessageRecordCardWindows(WindowMessage))
            Return
        End If
        For Each w As Window In Application.Current.Windows
            Dim container = TryCast(w.DataContext, IContainerViewModel)
            If container Is Nothing OrElse container.ContainerID = WindowMessage.ContainerID Then Continue For
            Dim card = container.RecordCardViewModel
            If card IsNot Nothing AndAlso card.ViewModelID = WindowMessage.MessageObjectID Then
                Task.Run(Function() card.ProcessWindowMessageAsync(WindowMessage))
            End If
        Next
    End Sub

    Public Sub BringWindowIntoView(AttachedViewModelID As Guid) Implements IViewLoader.BringWindowIntoView
        If Application.Current Is Nothing OrElse Not Application.Current.Dispatcher.CheckAccess() Then Return
        For Each w As Window In Application.Current.Windows
            Dim container = TryCast(w.DataContext, IContainerViewModel)
            If container IsNot Nothing AndAlso container.ChildViewModel IsNot Nothing AndAlso container.ChildViewModel.ViewModelID = AttachedViewModelID Then
                If w.WindowState = WindowState.Minimized Then w.WindowState = WindowState.Normal
                w.Activate()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns each chosen file with its MIME type.
    ''' </summary>
    Public Function GetFilesDialog(Filter As String, StartDirectory As String) As Dictionary(Of String, String) Implements IViewLoader.GetFilesDialog
        Dim results As New Dictionary(Of String, String)
        Dim dialog As New Microsoft.Win32.OpenFileDialog With {
            .Filter = If(Filter = "", "all files (*.*)|*.*", Filter),
            .InitialDirectory = StartDirectory,
            .FilterIndex = 1,
            .Multiselect = True}
        If dialog.ShowDialog() = True Then
            For Each f In dialog.FileNames
                results.Add(f, MimeTypeMap.GetFileNameMimeType(f))
            Next
        End If
        Return results
    End Function

    Public Function SaveFileDialog(Filter As String, StartDirectory As String, Optional Filename As String = "") As String Implements IViewLoader.SaveFileDialog
        Dim dialog As New Microsoft.Win32.SaveFileDialog With {
            .Filter = Filter,
            .InitialDirectory = StartDirectory,
            .FilterIndex = 1,
            .FileName = Filename}
        If dialog.ShowDialog() = True Then Return dialog.FileName
        Return ""
    End Function

    ''' <summary>
    ''' Scrolls the first element under UserControl whose text holds SearchFormText into view.
    ''' </summary>
    Public Sub SearchForm(UserControl As Object, SearchFormText As String) Implements IViewLoader.SearchForm
        Try
            If Not Application.Current.Dispatcher.CheckAccess() Then
                Application.Current.Dispatcher.Invoke(Sub() SearchForm(UserControl, SearchFormText))
                Return
            End If
            Dim target = FindElementContainingText(CType(UserControl, DependencyObject), SearchFormText)
            If target IsNot Nothing Then target.BringIntoView()
        Catch ex As Exception
        End Try
    End Sub

    Private Function FindElementContainingText(root As DependencyObject, search As String) As FrameworkElement
        For i As Integer = 0 To VisualTreeHelper.GetChildrenCount(root) - 1
            Dim child = VisualTreeHelper.GetChild(root, i)
            Dim fe = TryCast(child, FrameworkElement)
            If fe Is Nothing Then Continue For
            Dim text As String = Nothing
            If TypeOf fe Is TextBlock Then
                text = DirectCast(fe, TextBlock).Text
            ElseIf TypeOf fe Is Label Then
                text = Convert.ToString(DirectCast(fe, Label).Content)
            ElseIf TypeOf fe Is TextBox AndAlso fe.Name <> "txtSearchFormText" Then
                text = DirectCast(fe, TextBox).Text
            End If
            If Not String.IsNullOrEmpty(text) AndAlso text.IndexOf(search, StringComparison.OrdinalIgnoreCase) >= 0 Then Return fe
            If fe.IsVisible Then
                Dim found = FindElementContainingText(child, search)
                If found IsNot Nothing Then Return found
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the prepared mail in winMail, which the mail's CloseAction closes.
    ''' </summary>
    Public Sub SendMail(MailViewModel As Object) Implements IViewLoader.SendMail
        If Not Application.Current.Dispatcher.CheckAccess() Then
            Application.Current.Dispatcher.Invoke(Sub() SendMail(MailViewModel))
            Return
        End If
        Dim window As New winMail With {.DataContext = MailViewModel}
        MailViewModel.CloseAction = New Action(Sub() window.Close())
        window.Show()
    End Sub

    ''' <summary>
    ''' V5 has one mail window, which a communication opens as a mail does.
    ''' </summary>
    Public Sub ProcessCommunication(CommunicationsViewModel As ICommunicationsViewModel) Implements IViewLoader.ProcessCommunication
        SendMail(CommunicationsViewModel)
    End Sub

End Class
