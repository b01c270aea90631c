' Part of a record-card form that builds the SQL used to load a record, shows progress in the
' status bar, controls which ribbon tools are visible, and opens the card in display or lookup
' mode. DefaultSQLSelect chooses a table, view or join from the type name of RecordCardDTO,
' appends any user-field columns, and caches the result. DefaultSQL and DefaultSQLSingle then add
' WHERE clauses to that cached text. The Display overloads fill the form through
' PopulateWithAuditEntry and close it when that returns Guid.Empty; otherwise they load user data
' and menus. SyncLookupView then keeps the lookup list's current row in step with the record being
' shown.
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports Tortenix.CoreV4
Imports Infragistics.Win.IGControls
Imports System.ComponentModel
Imports Tortenix.DataObject

Partial Public Class frmRecordCardBase
    Inherits Tortenix.CoreV4.frmBase
#Region " Declarations"
    Public WithEvents PadlockExtender1 As Tortenix.CoreV4.PadlockExtender

    ''' <summary>
    ''' These four permission flags start True, and the constructor overwrites them from the current
    ''' user's access rights.
    ''' </summary>
    Private isSMSAllowed As Boolean = True
    Private isEmailAllowed As Boolean = True
    Private isPhoncallAllowed As Boolean = True
    Private isSMSPurchaseAllowed As Boolean = True

    Private LastMenuKey As Integer = 0
    Private m_ContextMenus As New List(Of IGContextMenu)

    Private wrapUserData As New Tortenix.DataObject.wrapUserData

    Private UserFieldCtls As New Dictionary(Of System.Guid, System.Windows.Forms.Control)

#End Region

#Region " Properties"
    ''' <summary>
    ''' Exposes the form's toolbars manager so that callers can reach its ribbon and tools directly.
    ''' </summary>
    Public ReadOnly Property tbRecordCardBaseToolBarManager() As UltraToolbarsManager
        Get
            Return Me.tbRecordCardBase
        End Get
    End Property
    ''' <summary>
    ''' The dictionary is created on first access. For a tblschool card, the keys PrimaryContact,
    ''' SecondaryContact and ThirdContact must be present before DefaultSQLSelect is first read, or
    ''' the dictionary lookup there throws.
    ''' </summary>
    Public ReadOnly Property SubstituteColumnNames() As Dictionary(Of String, String)
        Get
            If m_SubstituteColumnNames Is Nothing Then m_SubstituteColumnNames = New Dictionary(Of String, String)
            Return m_SubstituteColumnNames
        End Get
    End Property

    ''' <summary>
    ''' The SELECT is built only while m_DefaultSQLSelect is empty and is then cached. Later changes
    ''' to the DTO, the function key or SubstituteColumnNames do not change the text already built.
    ''' </summary>
    Private ReadOnly Property DefaultSQLSelect() As String
        Get
            If m_DefaultSQLSelect = "" Then
                Dim RecordCardTableName As String = Me.RecordCardTableName
                Dim UserFieldSQL As String = ""

                ' Lower-casing the derived table name lets the cases match whatever casing the DTO
                ' class name uses.
                Select Case RecordCardTableName.ToLower
                    ' For these tables, each row is joined to its tblContact row through the
                    ' card's ID column, which must equal ContactID.
                    Case "tblbank", "tblcreditor", "tblemployee", "tblntc", "tblntd", "tbluser"

                        Using ctl As New UserField(ConnectionKey)
                            ' The user-field script is spliced in directly after "*" or after the
                            ' column list, with no separator added. A non-empty script must
                            ' therefore supply its own leading comma.
                            UserFieldSQL = ctl.GetUserFieldScript(RecordCardTableName, m_FunctionKey, Me.RecordCardDTO.RecordCardIDColumnName)
                        End Using

                        If UserFieldSQL = "" Then
                            m_DefaultSQLSelect = String.Format("Select * from {0} inner join tblContact on {0}.{1} = tblContact.ContactID", RecordCardTableName, Me.RecordCardDTO.RecordCardIDColumnName)
                        Else
                            m_DefaultSQLSelect = String.Format("Select *{0} from {1} inner join tblContact on {1}.{2} = tblContact.ContactID", UserFieldSQL, RecordCardTableName, Me.RecordCardDTO.RecordCardIDColumnName)
                        End If

                    ' Debtor cards are read from the vwDebtor view, and the user-field script is
                    ' requested against that view name rather than the table.
                    Case "tbldebtor"

                        Using ctl As New UserField(ConnectionKey)
                            UserFieldSQL = ctl.GetUserFieldScript("vwDebtor", m_FunctionKey, Me.RecordCardDTO.RecordCardIDColumnName)
                        End Using

                        If UserFieldSQL = "" Then
                            m_DefaultSQLSelect = "Select * from vwDebtor"
                        Else
                            m_DefaultSQLSelect = String.Format("Select *{0} from vwDebtor", UserFieldSQL)
                        End If

                    Case "tblschool"

                        Dim SchoolColumns As String
                        Using ctl As New UserField(ConnectionKey)
                            UserFieldSQL = ctl.GetUserFieldScript("vwSchool", m_FunctionKey, Me.RecordCardDTO.RecordCardIDColumnName)
                        End Using

                        ' Each contact column is aliased with a prefix taken from
                        ' SubstituteColumnNames. For example, if "PrimaryContact" maps to
                        ' "Parent", PrimaryContactTitle is returned as ParentTitle and
                        ' PrimaryContactEmail as ParentEmail.
                        SchoolColumns = String.Format("DFENumber,FinancialCode,BillingMethod,PupilCount,ContactName,Email,WebSiteURL,LandLine1,LandLine2,Mobile1,Mobile2,FaxNo,AddressLine1,AddressLine2,Town,County,PostCode,Country,CreatedDate,Archive,AreaDsc,DepartmentDsc,SchoolTypeDsc,FundingDsc,AllocatedHours,PrimaryContactTitle as {0}Title,PrimaryContactFirstName as {0}FirstName,PrimaryContactLastName as {0}LastName,PrimaryContactEmail as {0}Email,PrimaryContactTelNo as {0}TelNo,PrimaryContactMobile as {0}Mobile,SecondaryContactTitle as {1}Title,SecondaryContactFirstName as {1}FirstName,SecondaryContactLastName as {1}LastName,SecondaryContactEmail as {1}Email,SecondaryContactTelNo as {1}TelNo,SecondaryContactMobile as {1}Mobile,ThirdContactTitle as {2}Title,ThirdContactFirstName as {2}FirstName,ThirdContactLastName as {2}LastName,ThirdContactEmail as {2}Email,ThirdContactTelNo as {2}TelNo,ThirdContactMobile as {2}Mobile,SchoolID,Area,Department,Funding,ProvisionType,SchoolType" _
                                            , Me.SubstituteColumnNames("PrimaryContact") _
                                            , Me.SubstituteColumnNames("SecondaryContact") _
                                            , Me.SubstituteColumnNames("ThirdContact"))

                        If UserFieldSQL = "" Then
                            m_DefaultSQLSelect = String.Format("Select {0} from vwSchool", SchoolColumns)
                        Else
                            ' Any user-field columns are appended after the fixed school column
                            ' list.
                            m_DefaultSQLSelect = String.Format("Select {0}{1} from vwSchool", SchoolColumns, UserFieldSQL)
                        End If

                    Case "tblcentre"

                        Using ctl As New UserField(ConnectionKey)
                            UserFieldSQL = ctl.GetUserFieldScript("vwCentre", m_FunctionKey, Me.RecordCardDTO.RecordCardIDColumnName)
                        End Using
                        If UserFieldSQL = "" Then
                            m_DefaultSQLSelect = "Select * from vwCentre"
                        Else
                            m_DefaultSQLSelect = String.Format("Select *{0} from vwCentre", UserFieldSQL)
                        End If
                    Case "tblteacher"

                        Using ctl As New UserField(ConnectionKey)
                            UserFieldSQL = ctl.GetUserFieldScript("vwTeacher", m_FunctionKey, Me.RecordCardDTO.RecordCardIDColumnName)
                        End Using
                        If UserFieldSQL = "" Then
                            m_DefaultSQLSelect = "Select * from vwTeacher"
                        Else
                            m_DefaultSQLSelect = String.Format("Select *{0} from vwTeacher", UserFieldSQL)
                        End If
                    Case "tblgroup"

                        Using ctl As New UserField(ConnectionKey)
                            UserFieldSQL = ctl.GetUserFieldScript("vwGroup", m_FunctionKey, Me.RecordCardDTO.RecordCardIDColumnName)
                        End Using
                        If UserFieldSQL = "" Then
                            m_DefaultSQLSelect = "Select * from vwGroup"
                        Else
                            m_DefaultSQLSelect = String.Format("Select *{0} from vwGroup", UserFieldSQL)
                        End If
                    Case "tblpupil"

                        Using ctl As New UserField(ConnectionKey)
                            UserFieldSQL = ctl.GetUserFieldScript("vwPupil", m_FunctionKey, Me.RecordCardDTO.RecordCardIDColumnName)
                        End Using
                        If UserFieldSQL = "" Then
                            m_DefaultSQLSelect = "Select * from vwPupil"
                        Else
                            m_DefaultSQLSelect = String.Format("Select *{0} from vwPupil", UserFieldSQL)
                        End If
                    Case "tblcontactlist"

                        Using ctl As New UserField(ConnectionKey)
                            UserFieldSQL = ctl.GetUserFieldScript(RecordCardTableName, m_FunctionKey, Me.RecordCardDTO.RecordCardIDColumnName)
                        End Using
                        If UserFieldSQL = "" Then
                            ' A contact list is joined through tblContactListMember to tblContact,
                            ' so the query yields one row per list member.
                            m_DefaultSQLSelect = "Select * from tblContactList inner join tblContactListMember on tblContactList.ContactListID = tblContactListMember.ContactListID inner join tblContact on tblContactListMember.ContactId = tblContact.ContactID"
                        Else
                            m_DefaultSQLSelect = String.Format("Select *{0} from tblContactList inner join tblContactListMember on tblContactList.ContactListID = tblContactListMember.ContactListID inner join tblContact on tblContactListMember.ContactId = tblContact.ContactID", UserFieldSQL)
                        End If
                    Case "tblgovernor"

                        Using ctl As New UserField(ConnectionKey)
                            UserFieldSQL = ctl.GetUserFieldScript("vwGovernor", m_FunctionKey, Me.RecordCardDTO.RecordCardIDColumnName)
                        End Using
                        If UserFieldSQL = "" Then
                            m_DefaultSQLSelect = "Select * from vwGovernor"
                        Else
                            m_DefaultSQLSelect = String.Format("Select *{0} from vwGovernor", UserFieldSQL)
                        End If

                    Case "tblcontact"

                        Using ctl As New UserField(ConnectionKey)
                            UserFieldSQL = ctl.GetUserFieldScript("tblcontact", m_FunctionKey, Me.RecordCardDTO.RecordCardIDColumnName)
                        End Using
                        If UserFieldSQL = "" Then
                            m_DefaultSQLSelect = String.Format("Select * from {0}", RecordCardTableName)
                        Else
                            m_DefaultSQLSelect = String.Format("Select *{0} from {1}", UserFieldSQL, RecordCardTableName)
                        End If

                    ' Any other table is selected whole, by its own name, with no join or view.
                    Case Else
                        If UserFieldSQL = "" Then
                            m_DefaultSQLSelect = String.Format("Select * from {0}", RecordCardTableName)
                        Else
                            m_DefaultSQLSelect = String.Format("Select *{0} from {1}", UserFieldSQL, RecordCardTableName)
                        End If

                End Select
            End If

            Return m_DefaultSQLSelect

        End Get
    End Property

    ''' <summary>
    ''' The table name is the last dot-separated segment of the DTO's runtime type name. For
    ''' example, a type named A.B.tblPupil gives "tblPupil". With no DTO the result is the empty
    ''' string.
    ''' </summary>
    Private ReadOnly Property RecordCardTableName() As String
        Get
            'ensures that a null reference exception is not thrown.
            If Me.RecordCardDTO Is Nothing Then
                Return ""
            End If

            Dim pieces() As String = Me.RecordCardDTO.GetType.ToString.Split(CChar("."))
            Return pieces(pieces.Length - 1)

        End Get
    End Property

    ''' <summary>
    ''' Adds a fixed filter for three function keys; any other key returns DefaultSQLSelect
    ''' unchanged. For example, "PupilPayerIndividual" gives the cached select followed by " where
    ''' vwDebtor.Classification = 3".
    ''' </summary>
    Private ReadOnly Property DefaultSQL() As String
        Get
            Dim DefaultSearchCriteria As String = ""
            Select Case m_FunctionKey
                Case "PupilPayerIndividual"
                    DefaultSearchCriteria = "where vwDebtor.Classification = 3"
                Case "PupilPayerOrganisation"
                    DefaultSearchCriteria = "where vwDebtor.Classification = 4"
                Case "Parent"
                    ' This keeps only rows whose ContactCategory has the bit with value 64 set.
                    DefaultSearchCriteria = "where (ContactCategory & 64)=64"
            End Select

            If DefaultSearchCriteria = "" Then
                Return Me.DefaultSQLSelect
            Else
                Return String.Format("{0} {1}" _
                                , Me.DefaultSQLSelect _
                                , DefaultSearchCriteria _
                                     )
            End If
        End Get
    End Property

    ''' <summary>
    ''' The ID is appended as a quoted GUID string after " where ". This works because none of the
    ''' selects built in DefaultSQLSelect already contains a WHERE clause.
    ''' </summary>
    Private ReadOnly Property DefaultSQLSingle() As String
        Get
            Return String.Format("{0} where {1} = '{2}'", Me.DefaultSQLSelect, Me.RecordCardDTO.RecordCardIDColumnName, Me.RecordCardDTO.RecordCardID.ToString)
        End Get

    End Property
    ''' <summary>
    ''' Every assignment to Modified resets this to False.
    ''' </summary>
    Public Property CancelUpdate As Boolean = False

    ''' <summary>
    ''' Setting Exists immediately rebuilds the menu through SetMenu.
    ''' </summary>
    Public Property Exists() As Boolean
        Get
            Exists = m_Exists
        End Get
        Set(ByVal Value As Boolean)
            m_Exists = Value
            SetMenu()
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts the value only when the loaded function's access rights have the bit with
    ''' value 2 set; otherwise Modified is forced to False. For example, rights of 6 give 6 And 2 =
    ''' 2, so the value is kept, while rights of 5 give 0, so it becomes False. In either case the
    ''' busy indicator is stopped and the menu refreshed.
    ''' </summary>
    Public Property Modified() As Boolean
        Get
            Return m_Modified
        End Get
        Set(ByVal Value As Boolean)
            Me.CancelUpdate = False
            If LoadedFunctionList(MyBase.m_FunctionKey).AccessRights And 2 Then
                m_Modified = Value
            Else
                m_Modified = False
            End If
            StopCircle()
            SetMenu()
        End Set
    End Property

    ''' <summary>
    ''' The getter reads the RecordStatus panel without a disposal check, but the setter skips the
    ''' write once the status bar is disposed.
    ''' </summary>
    Public Property RecordStatus() As String
        Get
            Return Me.StatusBar.Panels.Item("RecordStatus").Text
        End Get
        Set(ByVal Value As String)
            If Not Me.StatusBar.IsDisposed Then
                Me.StatusBar.Panels.Item("RecordStatus").Text = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The progress setters call Application.DoEvents so the status bar repaints during long work
    ''' on the UI thread. This also lets other queued window messages run before the setter returns.
    ''' </summary>
    Public Property ProgressVisible As Boolean
        Get
            Return m_progressVisible
        End Get

        Set(value As Boolean)
            ' The Progress and ProgressText panels are always shown or hidden together, and the
            ' flag is stored even when the bar is already disposed.
            If Not Me.StatusBar.IsDisposed Then
                Me.StatusBar.Panels.Item("Progress").Visible = value
                Me.StatusBar.Panels.Item("ProgressText").Visible = value
                Application.DoEvents()
            End If
            m_progressVisible = value
        End Set
    End Property

    Public Property ProgressText As String
        Get
            Return m_progressText
        End Get

        Set(value As String)
            If Not Me.StatusBar.IsDisposed Then
                Me.StatusBar.Panels.Item("ProgressText").Text = value
                Application.DoEvents()
            End If
            m_progressText = value
        End Set
    End Property

    ''' <summary>
    ''' CInt rounds halves to the nearest even number, so a maximum of 10.5 becomes 10 on the bar.
    ''' The stored value changes only while the status bar is alive.
    ''' </summary>
    Public Property ProgressMaximum As Double
        Get
            Return m_progressMaximum
        End Get

        Set(value As Double)
            If Not Me.StatusBar.IsDisposed Then
                Me.StatusBar.Panels.Item("Progress").ProgressBarInfo.Maximum = CInt(value)
                m_progressMaximum = value
            End If
            Application.DoEvents()
        End Set
    End Property

    ''' <summary>
    ''' The value is rounded the same way, so 2.5 shows as 2. After disposal, neither the bar nor
    ''' m_progressValue changes.
    ''' </summary>
    Public Property ProgressValue As Double
        Get
            Return m_progressValue
        End Get

        Set(value As Double)

            If Not Me.StatusBar.IsDisposed Then
                Me.StatusBar.Panels.Item("Progress").ProgressBarInfo.Value = CInt(value)
                m_progressValue = value
                Application.DoEvents()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the ribbon's caption directly.
    ''' </summary>
    Public Property RibbonText() As String
        Get
            Return tbRecordCardBase.Ribbon.Caption
        End Get
        Set(Value As String)
            tbRecordCardBase.Ribbon.Caption = Value
        End Set
    End Property

#End Region

#Region " Constructors"
    ''' <summary>
    ''' The constructor hides the Print, Communicate and Access tabs and several of their groups, so
    ''' each of these stays hidden unless other code makes it visible again.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.tbRecordCardBase.Ribbon.Tabs.Item("Print").Visible = False
        Me.tbRecordCardBase.Ribbon.Tabs.Item("Communicate").Visible = False
        Me.tbRecordCardBase.Ribbon.Tabs.Item("Communicate").Groups.Item("SMS").Visible = False
        Me.tbRecordCardBase.Ribbon.Tabs.Item("Communicate").Groups.Item("Email").Visible = False
        Me.tbRecordCardBase.Ribbon.Tabs.Item("Communicate").Groups.Item("Write").Visible = False
        Me.tbRecordCardBase.Ribbon.Tabs.Item("Communicate").Groups.Item("Label").Visible = False
        Me.tbRecordCardBase.Ribbon.Tabs.Item("Data").Groups.Item("Extract").Visible = False
        Me.tbRecordCardBase.Ribbon.Tabs.Item("Access").Visible = False
        Me.tbRecordCardBase.Ribbon.Tabs.Item("Access").Groups.Item("Web").Visible = False
        ' Add any initialization after the InitializeComponent() call.
        Me.m_htToolDynamicMenuItems = New Dictionary(Of String, DynamicMenuItem)
        ' The four permissions are read once, when the form is built, and each is converted with
        ' CBool. Rights that change later are not picked up while the form stays open.
        Using ctl As New User(Tortenix.CoreV4.Common.ConnectionKey)
            Me.isSMSAllowed = CBool(ctl.AccessRights("SendTextMessage"))
            Me.isEmailAllowed = CBool(ctl.AccessRights("SendEmail"))
            Me.isPhoncallAllowed = CBool(ctl.AccessRights("PhoneCall"))
            Me.isSMSPurchaseAllowed = CBool(ctl.AccessRights("SMSManagement"))
        End Using
    End Sub


#End Region

#Region " APIs"
    ''' <summary>
    ''' Any exception from the tool lookup, such as an unknown key, is turned into an error message
    ''' box instead of being raised to the caller.
    ''' </summary>
    Public Sub SetToolVisibility(ByVal ToolName As String, ByVal Visible As Boolean)
        Try
            Me.tbRecordCardBase.Tools.Item(ToolName).SharedProps.Visible = Visible
        Catch ex As System.Exception
            ShowErrorMessage("SetToolVisibility - Tool " & ToolName & " is not a member of this form", "SetToolVisibility")
        End Try
    End Sub
    Public Sub SetToolCaption(ByVal ToolName As String, ByVal Caption As String)
        Try
            Me.tbRecordCardBase.Tools.Item(ToolName).SharedProps.Caption = Caption
        Catch ex As System.Exception
            ShowErrorMessage("SetToolVisibility - Tool " & ToolName & " is not a member of this form", "SetToolVCaption")
        End Try
    End Sub

    ''' <summary>
    ''' As with the tool setters, a failure to show the popup is reported as a message rather than
    ''' thrown.
    ''' </summary>
    Public Sub ShowPopupMenu(ByVal key As String)
        Try
            Me.tbRecordCardBase.ShowPopup(key)
        Catch ex As System.Exception
            ShowErrorMessage("ShowPopupMenu - PopupMenu " & key & " is not a member of this form", "ShowPopupMenu")
        End Try
    End Sub
    ''' <summary>
    ''' Sets m_SuspendSetMenu so that callers can make several changes before the menu is refreshed.
    ''' Pair each call with ResumeMenu.
    ''' </summary>
    Public Sub SuspendMenu()
        m_SuspendSetMenu = True
    End Sub
    ''' <summary>
    ''' Clears the flag and then calls SetMenu once, so the menu reflects everything changed while
    ''' it was suspended.
    ''' </summary>
    Public Sub ResumeMenu()
        m_SuspendSetMenu = False
        SetMenu()
    End Sub
    ''' <summary>
    ''' When PopulateWithAuditEntry returns Guid.Empty the form closes. Otherwise it is shown before
    ''' user data and menus load, which is the reverse of the lookup overload's order.
    ''' </summary>
    Public Overloads Sub Display(ByVal ID As System.Guid)

        If PopulateWithAuditEntry(formDisplayType.Display, ID) = System.Guid.Empty Then
            Me.Close()
        Else
            Me.Show()
            GetUserData()
            UpdateMenus()
        End If
    End Sub

    ''' <summary>
    ''' DisplayType and LookupList are ignored, so this behaves exactly like Display(ID).
    ''' </summary>
    Public Overloads Sub Display(ByVal DisplayType As formDisplayType, ByVal ID As System.Guid, ByVal LookupList As String)
        Display(ID)
    End Sub

    ''' <summary>
    ''' A Nothing lookup list downgrades the call to plain Display mode. In Lookup mode the list and
    ''' its binding manager are stored first, so that SyncLookupView can move through them later.
    ''' </summary>
    Public Overloads Sub Display(ByVal DisplayType As Tortenix.CoreV4.formDisplayType, ByVal ID As Guid, ByVal LookupList As Object)
        If LookupList Is Nothing Then DisplayType = CoreV4.formDisplayType.Display
        If DisplayType = CoreV4.formDisplayType.Lookup Then
            Me.LKView = LookupList
            Me.LKbm = Me.BindingContext(Me.LKView)
        End If


        If PopulateWithAuditEntry(DisplayType, ID) = System.Guid.Empty Then
            Me.Close()
        Else
            GetUserData()
            UpdateMenus()
            Me.Show()
        End If
    End Sub

    ''' <summary>
    ''' The calling frmCall instance is stored and its CloseCallForm event is wired to this form
    ''' only when population succeeds.
    ''' </summary>
    Public Overloads Sub Display(ByVal ID As System.Guid, frmCallInstance As Tortenix.CoreV4.frmCall)

        If PopulateWithAuditEntry(formDisplayType.Display, ID) = System.Guid.Empty Then
            Me.Close()
        Else
            ' Keep a reference to the frmCall instance that opened us
            ' so we can hand it any new ID values that we might create in Alter mode
            Me.m_frmCallInstance = frmCallInstance
            ' The handler is added on every call of this overload.
            AddHandler frmCallInstance.CloseCallForm, AddressOf CloseCallForm

            ' For Guid.Empty the form is shown without loading user data or refreshing the menus.
            If ID <> System.Guid.Empty Then
                GetUserData()
                UpdateMenus()
            End If
            Me.Show()
        End If

    End Sub

    ''' <summary>
    ''' Moves the lookup binding manager to the row whose id equals ID. It returns early when there
    ''' is no lookup, the list is empty, or that row is already current.
    ''' </summary>
    Public Sub SyncLookupView(ID As Guid)
        If Me.LKbm Is Nothing Then Exit Sub
        If Me.LKbm.Count = 0 Then Exit Sub
        Dim CurrentID As Guid = CType(Me.LKbm.Current.ID, Guid)

        If CurrentID = ID Then Exit Sub

        Dim position As Integer
        ' This is a linear scan, and Exit For leaves position at the first row whose id matches.
        For position = 0 To Me.LKView.Count - 1
            If CType(Me.LKView(position).id, Guid) = ID Then Exit For
        Next
        Me.LKbm.Position = position

    End Sub

#End Region

End Class
