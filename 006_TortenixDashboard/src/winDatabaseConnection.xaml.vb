' Collects the details of a data connection on one of three tab pages: an existing SQL Server
' database, an existing cloud account, or a new cloud registration. Each page is checked on the UI
' thread, and the slow work runs on a BackgroundWorker. Each worker gets its inputs as a String
' array in an index order fixed by btnOK_Click. A worker reports failure by putting an Exception
' in e.Result instead of throwing, and on success adds or updates an entry in the shared
' Connections list and saves it. The matching completion handler restores the OK button and
' progress display and closes the window with DialogResult True on success. NewConnection or
' UpdateConnection must run before OK is pressed, because every worker reads Connections.
Imports Tortenix.Connector
Imports Tortenix.CoreV4
Imports Tortenix.Manager
Imports Tortenix.Manager.DataProxy
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Tortenix.DataObject

Public Class winDatabaseConnection

    ''' <summary>
    ''' Decides whether the SQL worker appends a new entry (Nothing) or overwrites the SQL fields of
    ''' this object in place. btnExistingSQL_Click also reads it to decide whether the description
    ''' and ID fields are locked.
    ''' </summary>
    Private CurConnection As Connection = Nothing
    ''' <summary>
    ''' Holds the caller's List object itself, so entries the workers add here are visible to the
    ''' caller through the same list after the window closes.
    ''' </summary>
    Private Connections As List(Of Connection)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblConnecting.Visibility = Windows.Visibility.Collapsed
        pbConnecting.Visibility = Windows.Visibility.Collapsed
        ' The existing-SQL button stays visible only when the executing assembly's path contains
        ' "\bin". The test is case-sensitive, so "\BIN" does not count.
        If System.Reflection.Assembly.GetExecutingAssembly.Location.IndexOf("\bin") < 0 Then
            btnExistingSQL.Visibility = Windows.Visibility.Collapsed
        End If
        spDatabaseOption.Visibility = Windows.Visibility.Collapsed
        lblDatabaseOption.Visibility = Windows.Visibility.Collapsed
        ' Turns on the DragEnter and Drop handlers at the end of the class.
        Me.AllowDrop = True
    End Sub

    ''' <summary>
    ''' Clearing CurConnection makes the SQL worker append a new entry instead of editing an
    ''' existing one.
    ''' </summary>
    Public Sub NewConnection(Connections As List(Of Connection))
        Me.Connections = Connections
        CurConnection = Nothing
    End Sub
    
    ''' <summary>
    ''' Only an SQLConnected connection pre-fills the SQL tab. For any other type the method just
    ''' stores the list and the connection and leaves the display unchanged.
    ''' </summary>
    Public Sub UpdateConnection(Connections As List(Of Connection), curConnection As Connection)
        Me.Connections = Connections
        Me.CurConnection = curConnection

        Select Case curConnection.ConnectionType
            Case Connection.ConnectionTypeEnum.SQLConnected
                txtSQLDescription.Text = curConnection.ConnectionName
                ' The customer number comes from the shared current connection in
                ' ConnectorSharedData, not from the curConnection parameter.
                txtSQLConnectionID.Text = Tortenix.Connector.ConnectorSharedData.curConnection.TortenixCustomerNo
                txtSQLConnectionPassword.Password = curConnection.TortenixPassword
                txtSQLDescription.IsEnabled = False
                txtSQLConnectionID.IsEnabled = False
                tcDisplay.SelectedIndex = 1
                txtSQLServer.Text = ".\SQLTortenix"
                txtSQLDatabase.Text = "Tortenix"
                txtSQLLogin.Text = "Tortenix"
        End Select
    End Sub

    ''' <summary>
    ''' Tab 0 is the chooser page, and OK does nothing there. On tabs 1 and 2, ValidateConnectionID
    ''' has already shown its error when it returns 0, so a typed "0" is refused the same way as
    ''' text.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As Windows.RoutedEventArgs)

        Select Case tcDisplay.SelectedIndex
            Case 0
            Case 1  'SQL
                Dim ConnectionID As Integer = ValidateConnectionID(txtSQLConnectionID.Text)
                If Not ConnectionID = 0 Then
                    btnOK.IsEnabled = False
                    lblConnecting.Visibility = Windows.Visibility.Visible
                    pbConnecting.Visibility = Windows.Visibility.Visible

                    ' A new worker is created on each click. OK is disabled first, so a second
                    ' worker cannot start while one is running.
                    Dim bwSQLConnect As New BackgroundWorker
                    AddHandler bwSQLConnect.DoWork, AddressOf bwSQLConnect_DoWork
                    AddHandler bwSQLConnect.RunWorkerCompleted, AddressOf bwSQLConnect_RunWorkerCompleted

                    'Contains
                    '0 - SQL Server
                    '1 - SQL Database
                    '2 - SQL Login
                    '3 - SQL Password
                    '4 - SQL Description
                    '5 - Customer Number
                    '6 - Database Password
                    Dim Arguments() As String = {txtSQLServer.Text, txtSQLDatabase.Text, txtSQLLogin.Text, txtSQLPassword.Password, txtSQLDescription.Text, ConnectionID, txtSQLConnectionPassword.Password}
                    bwSQLConnect.RunWorkerAsync(Arguments)
                End If
            Case 2  'Cloud
                Dim ConnectionID As Integer = ValidateConnectionID(txtCloudConnectionID.Text)
                If Not ConnectionID = 0 Then
                    btnOK.IsEnabled = False
                    lblConnecting.Visibility = Windows.Visibility.Visible
                    pbConnecting.Visibility = Windows.Visibility.Visible

                    Dim bwCloudConnect As New BackgroundWorker
                    AddHandler bwCloudConnect.DoWork, AddressOf bwCloudConnect_DoWork
                    AddHandler bwCloudConnect.RunWorkerCompleted, AddressOf bwCloudConnect_RunWorkerCompleted

                    '0 - Customer Number
                    '1 - Database Password
                    Dim Arguments() As String = {CStr(ConnectionID), txtCloudConnectionPassword.Password}
                    bwCloudConnect.RunWorkerAsync(Arguments)
                End If

            Case 3 'New cloud

                ' Matching is checked before emptiness, so two empty passwords pass this test and
                ' are then caught by the next one. Each failed check leaves OK enabled.
                If Not txtNewPassword.Password = txtConfirmPassword.Password Then
                    CoreFunctions.ShowInformation("Please enter the same Password", "Check Password")
                    Exit Sub
                End If

                If txtNewPassword.Password = "" Then
                    CoreFunctions.ShowInformation("Please enter a Password", "Check Password")
                    Exit Sub
                End If

                If txtBusinessName.Text = "" Then
                    CoreFunctions.ShowInformation("Please enter a Business Name", "Check Business Name")
                    Exit Sub
                End If

                Dim pattern As String = "^[a-zA-Z][\w\.-]*[a-zA-Z0-9]@[a-zA-Z0-9][\w\.-]*[a-zA-Z0-9]\.[a-zA-Z][a-zA-Z\.]*[a-zA-Z]$"

                Dim M As Match = Regex.Match(txtEmailAddress.Text, pattern)
                If Not M.Success Then
                    CoreFunctions.ShowInformation("Please enter a valid email address", "Check Email Address")
                    Exit Sub
                End If

                ' This branch disables OK, because registration can take minutes.
                btnOK.IsEnabled = False
                lblConnecting.Visibility = Windows.Visibility.Visible
                pbConnecting.Visibility = Windows.Visibility.Visible
                txtCloudRegisterPleaseWait.Visibility = Windows.Visibility.Visible

                Dim bwCloudRegister As New BackgroundWorker
                AddHandler bwCloudRegister.DoWork, AddressOf bwCloudRegister_DoWork
                AddHandler bwCloudRegister.RunWorkerCompleted, AddressOf bwCloudRegister_RunWorkerCompleted

                '0 - Business Name
                '1 - Email Address
                '2 - Password
                '3 - PromotionCode
                '4 - Is cloud enabled
                Dim Arguments() As String = {txtBusinessName.Text, txtEmailAddress.Text, txtNewPassword.Password, txtPromotionCode.Text, rdoCloudEnabled.IsChecked.ToString}
                bwCloudRegister.RunWorkerAsync(Arguments)

        End Select

        e.Handled = True

    End Sub

    ''' <summary>
    ''' On a detail tab, Cancel only returns to the chooser. Only on the chooser does it close the
    ''' window with DialogResult False.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As Windows.RoutedEventArgs)
        Select Case tcDisplay.SelectedIndex
            Case 0
                Me.DialogResult = False
                Me.Close()
            Case 1 ' SQL
                tcDisplay.SelectedIndex = 0
            Case 2 ' Cloud
                tcDisplay.SelectedIndex = 0
            Case 3 ' NewCloud
                tcDisplay.SelectedIndex = 0
        End Select

        e.Handled = True

    End Sub


    ''' <summary>
    ''' OK is hidden on the chooser page. Focus is set at once and set again about 100 ms later
    ''' through WaitToFocus, so the field still gets focus once the newly selected tab's content is
    ''' in place.
    ''' </summary>
    Private Sub tcDisplay_SelectionChanged(sender As Object, e As Windows.Controls.SelectionChangedEventArgs)

        Select Case tcDisplay.SelectedIndex
            Case 0
                btnOK.Visibility = Windows.Visibility.Collapsed
            Case 1
                btnOK.Visibility = Windows.Visibility.Visible
                txtSQLDescription.Focus()
            Case 2
                btnOK.Visibility = Windows.Visibility.Visible
                txtCloudConnectionID.Focus()
            Case 3
                btnOK.Visibility = Windows.Visibility.Visible
                txtBusinessName.Focus()
        End Select

        e.Handled = True

        System.Threading.ThreadPool.QueueUserWorkItem(Sub() WaitToFocus())


    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so the sleep does not block the UI. SetTheFocus is marshalled
    ''' back through the window's dispatcher, because controls may only be touched on their own
    ''' thread.
    ''' </summary>
    Private Sub WaitToFocus()
        System.Threading.Thread.Sleep(100)

        txtBusinessName.Dispatcher.Invoke(Windows.Threading.DispatcherPriority.Normal, New Threading.ThreadStart(AddressOf SetTheFocus))
    End Sub

    ''' <summary>
    ''' SelectedIndex is read again when this runs, so if the tab changed during the delay, the
    ''' field of the tab now showing gets focus.
    ''' </summary>
    Private Sub SetTheFocus()
        Select Case tcDisplay.SelectedIndex
            Case 0
            Case 1
                txtSQLDescription.Focus()
            Case 2
                txtCloudConnectionID.Focus()
            Case 3
                txtBusinessName.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' With no current connection, the user types the description and ID. When an existing
    ''' connection is being edited, the description is fixed to its name and both fields are locked.
    ''' </summary>
    Private Sub btnExistingSQL_Click(sender As Object, e As Windows.RoutedEventArgs)
        If CurConnection Is Nothing Then
            txtSQLDescription.IsEnabled = True
            txtSQLConnectionID.IsEnabled = True
        Else
            txtSQLDescription.Text = CurConnection.ConnectionName
            txtSQLDescription.IsEnabled = False
            txtSQLConnectionID.IsEnabled = False
        End If

        tcDisplay.SelectedIndex = 1
        e.Handled = True

    End Sub

    Private Sub btnExistingCloud_Click(sender As Object, e As Windows.RoutedEventArgs)
        tcDisplay.SelectedIndex = 2
        e.Handled = True
    End Sub

    Private Sub btnNewCloud_Click(sender As Object, e As Windows.RoutedEventArgs)
        tcDisplay.SelectedIndex = 3
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Registers a customer from arguments 0–4, then loads it with the new password to set the
    ''' shared CurrentCustomer. It then registers and populates its database through that customer's
    ''' ConnectionKey. Each failed step puts an Exception in e.Result and returns before any
    ''' Connection is built or saved.
    ''' </summary>
    Private Sub bwCloudRegister_DoWork(sender As Object, e As DoWorkEventArgs)

        Dim RadioButtonIsChecked As Boolean = e.Argument(4)

        Dim CustomerNo As Integer
        Try
            ' Build the new  Customer Record
            Dim err As String = ""

            Using mgrTortenixCustomer As New TortenixCustomer

                ' RegisterCloudCustomer returns 0 on failure and puts the reason in err, which
                ' becomes part of the error message below.
                CustomerNo = mgrTortenixCustomer.RegisterCloudCustomer(e.Argument(0), e.Argument(1), Tortenix.CoreV4.Common.Product.ProductID, e.Argument(2), RadioButtonIsChecked, e.Argument(3), err)

            End Using

            If CustomerNo <> 0 Then

                ' Get brand new Customer - to get the right Guid
                Dim CoreCustomer As New Customer
                Tortenix.CoreV4.Common.CurrentCustomer = CoreCustomer.LoadCustomer(CustomerNo, e.Argument(2))

                Dim connectionContext As New ConnectionContext(Tortenix.CoreV4.Common.CurrentCustomer.ConnectionKey)

                Dim IsRegisteredDevelopmentDatabase As Boolean = False
                ' A ReleaseLevel of "T" registers the database as a development database. Any
                ' other value registers a normal one.
                If Tortenix.Connector.ConnectorSharedData.ReleaseLevel = "T" Then IsRegisteredDevelopmentDatabase = True

                Using upd As New DatabaseUpdate(connectionContext)

                    If upd.RegisterDatabase(IsRegisteredDevelopmentDatabase).Successful Then

                        Dim UpdateContext As New UpdateContext(Nothing, "")
                        If Not upd.PopulateDatabase(UpdateContext).Successful Then
                            e.Result = New Exception("Connection Registration - Failed on Populating the database with preset Values")
                            Exit Sub
                        End If
                    Else
                        e.Result = New Exception("Connection Registration - Failed on Registering the database")
                        Exit Sub
                    End If

                End Using

            Else
                e.Result = New Exception("Connection Registration - " & err)
                Exit Sub
            End If


        Catch ex As Exception
            e.Result = New Exception("Connection Registration - " & ex.Message, ex)
            Exit Sub
        End Try

        ' Reached only after registration and population both succeed. The connection ID is the
        ' new customer number as text.
        Dim ConnectionID As String = Tortenix.CoreV4.Common.CurrentCustomer.CustomerNo

        Dim CloudConnection As Connection
        ' A cloud-enabled registration uses the five-argument constructor. Otherwise the
        ' eight-argument form gets False and empty SQL fields, and the ID is assigned afterwards.
        ' The completion handler chooses its path by the resulting ConnectionType.
        If RadioButtonIsChecked Then
            CloudConnection = New Connection(Tortenix.CoreV4.Common.CurrentCustomer.CustomerName, Tortenix.CoreV4.Common.CurrentCustomer.CustomerNo, e.Argument(2), ConnectionID, "")
        Else
            CloudConnection = New Connection(Tortenix.CoreV4.Common.CurrentCustomer.CustomerName, Tortenix.CoreV4.Common.CurrentCustomer.CustomerNo, e.Argument(2), "", "", False, "", "")
            CloudConnection.ConnectionID = ConnectionID
        End If
        
        e.Result = CloudConnection

        ' The list is extended and saved on the worker thread, before the completion handler runs.
        Connections.Add(CloudConnection)
        SaveDatabaseConnections(Connections)

    End Sub

    ''' <summary>
    ''' e.Error carries exceptions thrown outside the worker's Try, such as while building the
    ''' connection, and e.Result carries reported failures. If() prefers the thrown one. The local
    ''' is always True, so a Yes answer calls UpdateConnection, which fills the SQL tab for an
    ''' SQLConnected connection and leaves the window open. No keeps the connection and closes with
    ''' DialogResult False.
    ''' </summary>
    Private Sub bwCloudRegister_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        Dim IsRadioButtonIsCheckedEnabled As Boolean = True
        lblConnecting.Visibility = Windows.Visibility.Collapsed
        pbConnecting.Visibility = Windows.Visibility.Collapsed
        btnOK.IsEnabled = True
        txtCloudRegisterPleaseWait.Visibility = Windows.Visibility.Collapsed
        If e.Error IsNot Nothing OrElse TypeOf e.Result Is Exception Then
            CoreFunctions.ShowErrorMessage(String.Format("Please contact Tortenix Support (support@vendor.example) - Database creation failed with error:{0}", If(e.Error, DirectCast(e.Result, Exception)).Message), "Cloud Registration")
        Else
            Dim NewConnection As Connection = CType(e.Result, Connection)

            If NewConnection.ConnectionType = Connection.ConnectionTypeEnum.CloudConnected Then
                CoreFunctions.ShowInformation("Registration Successful - Your Connection ID is " & NewConnection.ConnectionID, "Registration")
                Me.DialogResult = True
                Me.Close()
            Else
                Dim Result As Boolean = CoreFunctions.Question("Registration Successful - Your Connection ID is " & NewConnection.ConnectionID & " - Would you like to connect to an Existing SQL Database", "Registration")

                Select Case Result
                    Case IsRadioButtonIsCheckedEnabled
                        Me.UpdateConnection(Me.Connections, NewConnection)
                    Case Else
                        Me.CurConnection = NewConnection
                        Me.DialogResult = False
                        Me.Close()
                End Select

            End If

        End If
    End Sub

    ''' <summary>
    ''' First refuses a customer number that already belongs to a cloud connection in the list. It
    ''' then tries to load the customer with the number and password. A record with a non-empty
    ''' ConnectionKey counts as success and becomes the shared CurrentCustomer.
    ''' </summary>
    Private Sub bwCloudConnect_DoWork(sender As Object, e As DoWorkEventArgs)
        For Each Connection In Connections
            If Connection.ConnectionType = Connection.ConnectionTypeEnum.CloudConnected Then
                If Connection.ConnectionID = e.Argument(0) Then
                    e.Result = New Exception("This Database already exists in your list of available connections")
                    Exit Sub
                End If
            End If
        Next

        '0 - Customer Number
        '1 - Database Password

        Try
            ' See if we get connection with this customer number and password - that's good enough!
            Dim err As String = ""

            Dim CoreCustomer As New Customer()
            'We cannot mee the CurrentCustomer variable until we are connected to a database

            Dim CurrentCustomer = CoreCustomer.LoadCustomer(e.Argument(0), e.Argument(1))
            Dim CloudConnection As Connection

            If CurrentCustomer IsNot Nothing Then
                ' A record whose ConnectionKey is Guid.Empty is treated as a customer that does
                ' not exist, and nothing is added.
                If CurrentCustomer.ConnectionKey <> Guid.Empty Then
                    Tortenix.CoreV4.Common.CurrentCustomer = CurrentCustomer
                    CloudConnection = New Connection(Tortenix.CoreV4.Common.CurrentCustomer.CustomerName, Tortenix.CoreV4.Common.CurrentCustomer.CustomerNo, e.Argument(1), e.Argument(0), "")
                    Connections.Add(CloudConnection)
                    SaveDatabaseConnections(Connections)

                    ' An empty string, not an Exception, is what the completion handler reads as
                    ' success.
                    e.Result = ""

                    Exit Sub
                Else
                    e.Result = New Exception("Connection Failed - Customer record does not exist")
                    Exit Sub
                End If
            Else
                e.Result = New Exception("Connection Failed - " & err)
                Exit Sub
            End If

        Catch ex As Exception
            e.Result = New Exception("Connection Failed - " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only e.Result is examined. Any Exception there is shown, and anything else closes the window
    ''' with DialogResult True.
    ''' </summary>
    Private Sub bwCloudConnect_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        btnOK.IsEnabled = True
        lblConnecting.Visibility = Windows.Visibility.Collapsed
        pbConnecting.Visibility = Windows.Visibility.Collapsed
        If TypeOf e.Result Is Exception Then
            CoreFunctions.ShowErrorMessage(DirectCast(e.Result, Exception).Message, "Test Cloud Connection")
        Else
            CoreFunctions.ShowInformation("Connection Successful", "Test Cloud Connection")
            Me.DialogResult = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The duplicate check compares server and database names case-insensitively across every
    ''' connection, whatever its type. So ".\sqltortenix"/"tortenix" matches an entry with
    ''' ".\SQLTortenix"/"Tortenix".
    ''' </summary>
    Private Sub bwSQLConnect_DoWork(sender As Object, e As DoWorkEventArgs)
        For Each Connection In Connections
            If Connection.SQLServerName.ToLower = e.Argument(0).ToLower Then
                If Connection.SQLDatabaseName.ToLower = e.Argument(1).ToLower Then
                    e.Result = New Exception("This Database already exists in your list of available connections")
                    Exit Sub
                End If
            End If
        Next

        Try
            ' The connection string is built from arguments 0–3 with a 60-second timeout. Opening
            ' and closing once tests the credentials. Any failure, such as an unreachable server
            ' or a bad login, ends the work here, and nothing is saved.
            Dim connectionString As String = "Initial Catalog=" & e.Argument(1) & ";Connect Timeout=60;Data Source=" & e.Argument(0) & ";user id=" & e.Argument(2) & ";password=" & e.Argument(3)

            Dim conection As New SqlClient.SqlConnection(connectionString)
            conection.Open()
            conection.Close()
        Catch ex As Exception
            e.Result = New Exception("Connection Failed - " & ex.Message, ex)
            Exit Sub
        End Try


        Dim SQLDescription As String = e.Argument(4)

        ' For example, database "Sales" on ".\SQLTortenix" becomes "Sales on SQL Server
        ' .\SQLTortenix".
        If SQLDescription = "" Then SQLDescription = e.Argument(1) & " on SQL Server " & e.Argument(0)

        'Add SQL Connection
        '0 - SQL Server
        '1 - SQL Database
        '2 - SQL Login
        '3 - SQL Password
        '4 - SQL Description
        '5 - Customer Number
        '6 - Database Password

        If CurConnection Is Nothing Then
            ' Arguments 5 and 6 supply the customer number and database password for the new
            ' entry.
            Dim SQLConnection As New Connection(SQLDescription, e.Argument(5), e.Argument(6), e.Argument(0), e.Argument(1), False, e.Argument(2), e.Argument(3))
            Connections.Add(SQLConnection)
        Else
            ' For an existing connection, only the four SQL fields change. Its description and
            ' customer number stay as they were, so arguments 4–6 are not used on this path.
            With CurConnection
                .SQLDatabaseName = e.Argument(1)
                .SQLServerName = e.Argument(0)
                .SQLLogin = e.Argument(2)
                .SQLPassword = e.Argument(3)
            End With
        End If

        ' The list is saved on both paths. e.Result is left empty on success, so the completion
        ' message shows just "Connection Successful".
        SaveDatabaseConnections(Connections)

    End Sub

    ''' <summary>
    ''' e.Error covers exceptions thrown outside the worker's Try, such as during saving, and
    ''' e.Result covers the reported failures. Either one keeps the window open.
    ''' </summary>
    Private Sub bwSQLConnect_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        btnOK.IsEnabled = True
        lblConnecting.Visibility = Windows.Visibility.Collapsed
        pbConnecting.Visibility = Windows.Visibility.Collapsed
        If e.Error IsNot Nothing OrElse TypeOf e.Result Is Exception Then
            CoreFunctions.ShowErrorMessage(If(e.Error, DirectCast(e.Result, Exception)).Message, "Test SQL Connection")
        Else
            CoreFunctions.ShowInformation("Connection Successful" & CStr(e.Result), "Test SQL Connection")
            Me.DialogResult = True
            Me.Close()
        End If

    End Sub

    'Return 0 if the connection ID is not numeric - otherwise return the working value
    Private Function ValidateConnectionID(ConnectionID As String) As Integer
        ' IsNumeric accepts decimals, and CType rounds them, so "12.7" gives 13. A value beyond
        ' the Integer range, such as "99999999999", is reported as not in the correct
        ' format.
        If IsNumeric(ConnectionID) AndAlso CDbl(ConnectionID) >= Integer.MinValue AndAlso CDbl(ConnectionID) <= Integer.MaxValue Then
            Return CType(ConnectionID, Integer)
        Else
            ' Shows the message and returns 0 together, so callers only test for 0 and show
            ' nothing more.
            CoreFunctions.ShowErrorMessage("The connection ID is not in the correct format", "Validate Connection ID")
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Only text data shows the copy cursor. Anything else is refused before Drop runs.
    ''' </summary>
    Private Sub winDatabaseConnection_DragEnter(sender As Object, e As Windows.DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(Windows.DataFormats.Text) Then
            e.Effects = Windows.DragDropEffects.Copy
        Else
            e.Effects = Windows.DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Dropped text is split on '|', and fewer than three parts is ignored. Part 0 names the
    ''' database, part 1 is the connection ID and part 2 its password, and further parts are unused.
    ''' "Shop|42|pw", for example, puts "42" and "pw" on both the SQL and cloud tabs, and "Shop
    ''' (local)" as the description when the SQL tab is showing.
    ''' </summary>
    Private Sub winDatabaseConnection_Drop(sender As Object, e As Windows.DragEventArgs) Handles Me.Drop

        Dim Params() As String = e.Data.GetData(Windows.DataFormats.Text).ToString.Split("|"c)
        If Params.Length < 3 Then Exit Sub

        If tcDisplay.SelectedIndex = 1 Then
            txtSQLDescription.Text = String.Format("{0} (local)", Params(0))
        End If
        ' The server, database, login and SQL password are overwritten with fixed values whichever
        ' tab is showing. The description changes only on the SQL tab.
        txtSQLServer.Text = "sqlserver01.example"
        txtSQLDatabase.Text = "Tortenix-" & Params(0)
        txtSQLLogin.Text = "EnsembleV4"
        txtSQLPassword.Password = "xxxxxx"
        txtSQLConnectionID.Text = Params(1)
        txtSQLConnectionPassword.Password = Params(2)

        txtCloudConnectionID.Text = Params(1)
        txtCloudConnectionPassword.Password = Params(2)

        If tcDisplay.SelectedIndex = 1 Then
            ' On the SQL tab, when the CoreFunctions machine check returns True, the server and
            ' login change to other fixed values, and the database name may be replaced as
            ' follows.
            If CoreFunctions.IsRunningOnTortenixMachine() Then
                txtSQLServer.Text = "fileserver01.example"
                ' The database is renamed only when Params(1) is an integer. "42" becomes
                ' "Tortenix_0042".
                Dim DatabaseNo As Integer
                If Integer.TryParse(Params(1), DatabaseNo) Then txtSQLDatabase.Text = String.Format("Tortenix_{0:0000}", DatabaseNo)
                txtSQLLogin.Text = "tortenix"
            End If
        End If
    End Sub

End Class
