' Presents a dialog for choosing a database connection. On load it fetches the connections from
' mdlShare, sorts them by ConnectionName, selects the first entry and focuses the list. OK sets
' DialogResult to True only when an entry is selected, and Cancel always sets False. The New
' button is hidden when the security options forbid creating connections. Otherwise it opens a
' connection editor and reloads the list after that editor closes.
Imports System.Windows.Controls
Imports System.Windows

Partial Public Class winChangeDatabase
    Inherits Window


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Hidden rather than Collapsed, so the button keeps its space in the layout.
        If Tortenix.CoreV4.TortenixSecurity.SecurityOptions.AllowCreateNewConnection = False Then
            btnNew.Visibility = System.Windows.Visibility.Hidden
        End If

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub winChangeDatabase_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        LoadConnections()
        lbConnections.Focus()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs)
        ' The dialog result reports only whether something was selected. The caller reads the
        ' chosen connection from lbConnections itself.
        If lbConnections.SelectedIndex >= 0 Then
            Me.DialogResult = True
        Else
            Me.DialogResult = False
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As RoutedEventArgs) Handles btnCancel.Click
        Me.DialogResult = False
        Me.Close()
    End Sub

    Private Sub btnNew_Click(sender As Object, e As RoutedEventArgs) Handles btnNew.Click
        Dim win = New winDatabaseConnection
        ' Passes the current list to the editor, then reloads from the source after ShowDialog
        ' returns, so any new connection appears in sorted order.
        win.NewConnection(CType(lbConnections.ItemsSource, List(Of Connector.Connection)))
        win.ShowDialog()
        LoadConnections()
    End Sub

    Private Sub LoadConnections()
        Dim connections As List(Of Connector.Connection) = mdlShare.GetDatabaseConnections()
        connections.Sort(Function(a, b) a.ConnectionName.CompareTo(b.ConnectionName))

        lbConnections.ItemsSource = connections
        ' An empty list leaves SelectedIndex at -1, so OK then returns False.
        If connections.Count <> 0 Then
            lbConnections.SelectedIndex = 0
        End If
    End Sub

End Class
