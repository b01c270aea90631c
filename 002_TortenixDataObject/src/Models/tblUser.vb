' Models a user record that carries its own change state and is moved around by DataContract
' serialization. It holds scalar login and preference fields, a one-to-one link to a tblContact
' whose ContactID must equal UserID, and eight child collections. Each scalar setter passes the
' old value to ChangeTracker and then calls OnPropertyChanged, which flips the state to Modified.
' Navigation setters and collection CollectionChanged events run the Fixup methods, which keep
' each child's tblUser back-reference and the tracker's records in step. While deserializing,
' IsDeserializing suppresses those fixups; once the object is complete, tracking is switched on. A
' move to Deleted clears every link and lets the handlers attached from tblCurrentUsers and
' tblUserRights items delete those items too.
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Runtime.Serialization
Namespace Models
    ''' <summary>
    ''' IsReference:=True makes the serializer write each instance once and refer back to it after
    ''' that. This matters because every child points back to this user through tblUser, which forms
    ''' cycles. The KnownType list lets the serializer accept the related entity types reached
    ''' through the navigation properties.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblContact))>
    <KnownType(GetType(tblContactActivity))>
    <KnownType(GetType(tblCurrentUser))>
    <KnownType(GetType(tblDLCreditSubmission))>
    <KnownType(GetType(tblFunctionLog))>
    <KnownType(GetType(tblOpportunity))>
    <KnownType(GetType(tblSMSLog))>
    <KnownType(GetType(tblUserRight))>
    <KnownType(GetType(tblPublishError))>
    Public Class tblUser
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' This is a plain auto-property, so assigning it records nothing in ChangeTracker and
        ''' raises no PropertyChanged. It is also absent from GetDataboundProperties, although it is
        ''' still serialized because it is a DataMember.
        ''' </summary>
        <DataMember>
        Public Property PlainTextPassword As String

        ''' <summary>
        ''' Sets defaults for a new user. Every assignment here goes through the tracked setters, so
        ''' each one also calls OnPropertyChanged and touches ChangeTracker, which the getter
        ''' creates on first use.
        ''' </summary>
        Public Sub New()
            ' The change-tracking guard in the UserID setter only throws when tracking is enabled,
            ' and a freshly built tracker is not enabled in this code. That lets the key be
            ' assigned here.
            Me.UserID = Guid.NewGuid
            Me.DomainLoginID = ""
            Me.LoginPassword = ""
            Me.AllowLiveAccess = False
            ' New users get back-office access by default, and live access is off.
            Me.AllowBackOfficeAccess = True
            Me.EmailSignature = ""

            Me.AllowLiveAccess = False
            Me.ShowTipOfTheDay = True
            Me.ShowTaskPane = True
            ' A width of zero and a last tip of zero are the starting values. They have no meaning
            ' here beyond being the initial state.
            Me.ShowTasksWidth = 0
            Me.LastDisplayedTip = 0
            Me.DisplaySettings = ""
            Me.WidgetsColumn1 = ""
            Me.WidgetsColumn2 = ""

            Me.SecurityLevel = 0
            Me.Theme = ""

            Me.ShowStartUpHelp = True
            Me.ShowSoftwareUpdateMessage = True
            Me.CheckSpellingOnNotes = True
            ' A fixed date literal is stored rather than leaving the Nullable empty. Code that
            ' checks HasValue will therefore see a value on every newly constructed user.
            Me.LastSMSReplyDate = #1/1/1900#

            ' Assigning the contact runs FixuptblContact. That method sets the contact's tblUser
            ' to this user and copies the contact's ContactID into UserID, which replaces the Guid
            ' from the top of the constructor when the two differ. The next line then writes
            ' UserID back into ContactID, so both keys end up equal.
            Me.tblContact = New tblContact
            Me.tblContact.ContactID = Me.UserID
            ' IsLockedOut is a Byte rather than a Boolean, so zero stands for the unlocked
            ' starting state.
            Me.IsLockedOut = 0
            ' For Nullable(Of Date), assigning Nothing leaves the property without a value, so
            ' HasValue is False.
            Me.LastLoginDateWeb = Nothing
            Me.LastLoginDateMobile = Nothing
            Me.FailedPasswordAttemptCount = 0
            Me.PasswordChangeRequired = False
            Me.LoginAttempt = 0
            ' Reads and writes go through Me.tblContact, which the constructor has just set, so
            ' the contact is not Nothing here.
            Me.tblContact.ContactCategory = 1
        End Sub

        ''' <summary>
        ''' Builds the display text as FirstName, a space and LastName. VB's &amp; operator treats
        ''' Nothing as an empty string, so a missing first name gives text that starts with a space.
        ''' The fixed text "User" is returned only when no contact is attached.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                If Me.tblContact IsNot Nothing Then
                    Return Me.tblContact.FirstName & " " & Me.tblContact.LastName
                Else
                    Return "User"
                End If
            End Get
        End Property

        ''' <summary>
        ''' The record-card identity is the same Guid as UserID, so it matches the linked contact's
        ''' ContactID whenever the fixup has run.
        ''' </summary>
        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.UserID
            End Get
        End Property

        ''' <summary>
        ''' This column name must match the UserID property name, because callers that build lookups
        ''' from it rely on that text.
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "UserID"
            End Get
        End Property

        ''' <summary>
        ''' Archive is a tracked property, so SetArchive goes through its setter. That setter
        ''' records the old value and marks the object Modified. GetArchive only reads the field.
        ''' </summary>
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function

        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        ''' <summary>
        ''' Delete does not remove anything directly. It calls MarkAsDeleted, which leads to
        ''' HandleObjectStateChanging once the tracker announces the Deleted state.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub

        ''' <summary>
        ''' Returns DomainLoginID when it holds any text, and otherwise the contact's Email. In VB,
        ''' Nothing compares equal to "", so a DomainLoginID of Nothing also falls back to Email. In
        ''' that fallback tblContact must be set, because reading Email from Nothing would throw
        ''' NullReferenceException.
        ''' </summary>
        Public ReadOnly Property ActualLoginID As String
            Get
                If Me.DomainLoginID <> "" Then
                    Return Me.DomainLoginID
                Else
                    Return Me.tblContact.Email
                End If
            End Get
        End Property

        ''' <summary>
        ''' Reads the backing field directly, so it returns the current key without any of the
        ''' UserID setter's checks.
        ''' </summary>
        Public Overloads Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _userID
        End Function

        ''' <summary>
        ''' Both values returned are fixed text, the same for every instance, so callers can use
        ''' them to identify the entity kind rather than the row.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "User"
        End Function

        ''' <summary>
        ''' Builds a new list on each call, so callers may change the result freely. It names 26
        ''' scalar properties and leaves out the key UserID, PlainTextPassword and every navigation
        ''' property. A new tracked scalar has to be added here by hand to appear in the list.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim Properties As New List(Of String)
            Properties.Add("DomainLoginID")
            Properties.Add("LoginPassword")
            Properties.Add("EmailSignature")
            Properties.Add("AllowLiveAccess")
            Properties.Add("AllowBackOfficeAccess")
            Properties.Add("SecurityLevel")
            Properties.Add("ShowTipOfTheDay")
            Properties.Add("ShowTaskPane")
            Properties.Add("ShowTasksWidth")
            Properties.Add("LastDisplayedTip")
            Properties.Add("DisplaySettings")
            Properties.Add("WidgetsColumn1")
            Properties.Add("WidgetsColumn2")
            Properties.Add("ShowStartUpHelp")
            Properties.Add("ShowSoftwareUpdateMessage")
            Properties.Add("CheckSpellingOnNotes")
            Properties.Add("LastSMSReplyDate")
            Properties.Add("Theme")
            Properties.Add("LastLoginDateWeb")
            Properties.Add("LastLoginDateMobile")
            Properties.Add("FailedPasswordAttemptCount")
            Properties.Add("PasswordChangeRequired")
            Properties.Add("IsLockedOut")
            Properties.Add("LoginAttempt")
            Properties.Add("Archive")
            Properties.Add("TelephoneNumber")

            Return Properties
        End Function

        ''' <summary>
        ''' The name is lowercased before matching, so "UserID", "userid" and "USERID" all map to
        ''' tblContact. Any other name returns Nothing. A Nothing argument throws at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim FKPN As String = ForeignKeyPropertyName.ToLower
            Select Case FKPN
                Case "userid"
                    Return GetType(tblContact)
            End Select
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the table-style name, not a pluralised form of the class name.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblUser"
        End Function

        ''' <summary>
        ''' Matching uses exact type equality, so an instance of a subclass of any listed type falls
        ''' through to False. Each Add raises CollectionChanged, which runs the matching Fixup
        ''' method, so the child's tblUser is set to this user as part of the add. A Nothing Entity
        ''' throws at GetType.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim et As Type = Entity.GetType
            ' The Entity parameter is typed as the interface and passed to a strongly typed
            ' collection. Because the type was already checked, the conversion succeeds at run
            ' time.
            If et = GetType(tblContactActivity) Then
                Me.tblContactActivities.Add(Entity)
                Return True
            ElseIf et = GetType(tblCurrentUser) Then
                Me.tblCurrentUsers.Add(Entity)
                Return True
            ElseIf et = GetType(tblDLCreditSubmission) Then
                Me.tblDLCreditSubmissions.Add(Entity)
                Return True
            ElseIf et = GetType(tblFunctionLog) Then
                Me.tblFunctionLogs.Add(Entity)
                Return True
            ElseIf et = GetType(tblOpportunity) Then
                Me.tblOpportunities.Add(Entity)
                Return True
            ElseIf et = GetType(tblSMSLog) Then
                Me.tblSMSLogs.Add(Entity)
                Return True
            ElseIf et = GetType(tblUserRight) Then
                Me.tblUserRights.Add(Entity)
                Return True
            ElseIf et = GetType(tblPublishError) Then
                Me.tblPublishErrors.Add(Entity)
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns True whenever the type matches, even if the entity was not in the collection,
        ''' because the result of Remove is ignored. A removal that does happen raises
        ''' CollectionChanged, and the fixup then clears the child's tblUser if it still points
        ''' here.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim et As Type = Entity.GetType
            If et = GetType(tblContactActivity) Then
                Me.tblContactActivities.Remove(Entity)
                Return True
            ElseIf et = GetType(tblCurrentUser) Then
                Me.tblCurrentUsers.Remove(Entity)
                Return True
            ElseIf et = GetType(tblDLCreditSubmission) Then
                Me.tblDLCreditSubmissions.Remove(Entity)
                Return True
            ElseIf et = GetType(tblFunctionLog) Then
                Me.tblFunctionLogs.Remove(Entity)
                Return True
            ElseIf et = GetType(tblOpportunity) Then
                Me.tblOpportunities.Remove(Entity)
                Return True
            ElseIf et = GetType(tblSMSLog) Then
                Me.tblSMSLogs.Remove(Entity)
                Return True
            ElseIf et = GetType(tblUserRight) Then
                Me.tblUserRights.Remove(Entity)
                Return True
            ElseIf et = GetType(tblPublishError) Then
                Me.tblPublishErrors.Remove(Entity)
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing the object graph to memory and reading it back. Everything
        ''' reachable through DataMember navigation properties is copied as well, and IsReference
        ''' keeps shared instances shared within the copy. The constructor does not run for the
        ''' copy, so its defaults are not reapplied. OnDeserializedMethod does run, which leaves the
        ''' clone with change tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim s As New DataContractSerializer(GetType(tblUser))
            Using ms As New System.IO.MemoryStream()
                s.WriteObject(ms, Me)
                ' The stream has to be rewound after writing. Otherwise ReadObject would start at
                ' the end and find no data.
                ms.Position = 0
                Return DirectCast(s.ReadObject(ms), tblUser)
            End Using
        End Function

#Region "Primitive Properties"

        ''' <summary>
        ''' This is the key property. It can change only while tracking is off or the object is in
        ''' the Added state. Unlike the other scalars, it does not pass an original value to the
        ''' tracker.
        ''' </summary>
        <DataMember()> _
        Public Property UserID() As System.Guid
            Get
                Return _userID
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_userID, value) Then
                    ' A key change on a tracked object that already exists would break the link to
                    ' its stored row, so that case throws instead of being recorded.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'UserID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    ' While deserializing, the contact may not be linked yet, so the
                    ' key-consistency check is skipped.
                    If Not IsDeserializing Then
                        If Me.tblContact IsNot Nothing Then
                            ' If the attached contact's ContactID no longer matches the new key,
                            ' the contact is detached. This keeps the invariant that a linked
                            ' contact always shares UserID.
                            If Not Object.Equals(tblContact.ContactID, value) Then
                                Me.tblContact = Nothing
                            End If
                        End If
                    End If
                    _userID = value
                    OnPropertyChanged("UserID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' This field also backs EntityKey.
        ''' </summary>
        Private _userID As System.Guid

        ''' <summary>
        ''' Every scalar setter below follows the same sequence. It compares with Object.Equals,
        ''' passes the old value to ChangeTracker under the property name, stores the new value, and
        ''' then calls OnPropertyChanged. The old value is handed over before the field is
        ''' overwritten, so the tracker receives the value as it was. Assigning an equal value does
        ''' nothing and leaves the state unchanged.
        ''' </summary>
        <DataMember()> _
        Public Property DomainLoginID() As String
            Get
                Return _domainLoginID
            End Get
            Set(ByVal value As String)
                ' For strings, Object.Equals compares text. Nothing and "" are different, so
                ' changing one to the other counts as a modification.
                If Not Object.Equals(_domainLoginID, value) Then
                    ChangeTracker.RecordOriginalValue("DomainLoginID", _domainLoginID)
                    _domainLoginID = value
                    OnPropertyChanged("DomainLoginID")
                End If
            End Set
        End Property
        Private _domainLoginID As String

        ''' <summary>
        ''' The tracked login credential field. It is included in GetDataboundProperties, unlike
        ''' PlainTextPassword.
        ''' </summary>
        <DataMember()> _
        Public Property LoginPassword() As String
            Get
                Return _loginPassword
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_loginPassword, value) Then
                    ChangeTracker.RecordOriginalValue("LoginPassword", _loginPassword)
                    _loginPassword = value
                    OnPropertyChanged("LoginPassword")
                End If
            End Set
        End Property
        Private _loginPassword As String

        <DataMember()> _
        Public Property EmailSignature() As String
            Get
                Return _emailSignature
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_emailSignature, value) Then
                    ChangeTracker.RecordOriginalValue("EmailSignature", _emailSignature)
                    _emailSignature = value
                    OnPropertyChanged("EmailSignature")
                End If
            End Set
        End Property
        Private _emailSignature As String

        ''' <summary>
        ''' Booleans are boxed for Object.Equals, which compares their values. Setting True over
        ''' True is therefore a no-op.
        ''' </summary>
        <DataMember()> _
        Public Property AllowLiveAccess() As Boolean
            Get
                Return _allowLiveAccess
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_allowLiveAccess, value) Then
                    ChangeTracker.RecordOriginalValue("AllowLiveAccess", _allowLiveAccess)
                    _allowLiveAccess = value
                    OnPropertyChanged("AllowLiveAccess")
                End If
            End Set
        End Property
        Private _allowLiveAccess As Boolean

        <DataMember()> _
        Public Property AllowBackOfficeAccess() As Boolean
            Get
                Return _allowBackOfficeAccess
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_allowBackOfficeAccess, value) Then
                    ChangeTracker.RecordOriginalValue("AllowBackOfficeAccess", _allowBackOfficeAccess)
                    _allowBackOfficeAccess = value
                    OnPropertyChanged("AllowBackOfficeAccess")
                End If
            End Set
        End Property
        Private _allowBackOfficeAccess As Boolean

        ''' <summary>
        ''' A Byte holds 0 to 255. A caller converting a larger number into this property gets an
        ''' OverflowException before the setter runs.
        ''' </summary>
        <DataMember()> _
        Public Property SecurityLevel() As Byte
            Get
                Return _securityLevel
            End Get
            Set(ByVal value As Byte)
                If Not Object.Equals(_securityLevel, value) Then
                    ChangeTracker.RecordOriginalValue("SecurityLevel", _securityLevel)
                    _securityLevel = value
                    OnPropertyChanged("SecurityLevel")
                End If
            End Set
        End Property
        Private _securityLevel As Byte

        <DataMember()> _
        Public Property ShowTipOfTheDay() As Boolean
            Get
                Return _showTipOfTheDay
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_showTipOfTheDay, value) Then
                    ChangeTracker.RecordOriginalValue("ShowTipOfTheDay", _showTipOfTheDay)
                    _showTipOfTheDay = value
                    OnPropertyChanged("ShowTipOfTheDay")
                End If
            End Set
        End Property
        Private _showTipOfTheDay As Boolean

        <DataMember()> _
        Public Property ShowTaskPane() As Boolean
            Get
                Return _showTaskPane
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_showTaskPane, value) Then
                    ChangeTracker.RecordOriginalValue("ShowTaskPane", _showTaskPane)
                    _showTaskPane = value
                    OnPropertyChanged("ShowTaskPane")
                End If
            End Set
        End Property
        Private _showTaskPane As Boolean

        ''' <summary>
        ''' The width is stored as an integer, with zero as the constructor default.
        ''' </summary>
        <DataMember()> _
        Public Property ShowTasksWidth() As Integer
            Get
                Return _showTasksWidth
            End Get
            Set(ByVal value As Integer)
                If Not Object.Equals(_showTasksWidth, value) Then
                    ChangeTracker.RecordOriginalValue("ShowTasksWidth", _showTasksWidth)
                    _showTasksWidth = value
                    OnPropertyChanged("ShowTasksWidth")
                End If
            End Set
        End Property
        Private _showTasksWidth As Integer

        <DataMember()> _
        Public Property LastDisplayedTip() As Integer
            Get
                Return _lastDisplayedTip
            End Get
            Set(ByVal value As Integer)
                If Not Object.Equals(_lastDisplayedTip, value) Then
                    ChangeTracker.RecordOriginalValue("LastDisplayedTip", _lastDisplayedTip)
                    _lastDisplayedTip = value
                    OnPropertyChanged("LastDisplayedTip")
                End If
            End Set
        End Property
        Private _lastDisplayedTip As Integer

        ''' <summary>
        ''' DisplaySettings, WidgetsColumn1 and WidgetsColumn2 are stored as opaque strings. Nothing
        ''' in this class parses them.
        ''' </summary>
        <DataMember()> _
        Public Property DisplaySettings() As String
            Get
                Return _displaySettings
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_displaySettings, value) Then
                    ChangeTracker.RecordOriginalValue("DisplaySettings", _displaySettings)
                    _displaySettings = value
                    OnPropertyChanged("DisplaySettings")
                End If
            End Set
        End Property
        Private _displaySettings As String

        <DataMember()> _
        Public Property WidgetsColumn1() As String
            Get
                Return _widgetsColumn1
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_widgetsColumn1, value) Then
                    ChangeTracker.RecordOriginalValue("WidgetsColumn1", _widgetsColumn1)
                    _widgetsColumn1 = value
                    OnPropertyChanged("WidgetsColumn1")
                End If
            End Set
        End Property
        Private _widgetsColumn1 As String

        <DataMember()> _
        Public Property WidgetsColumn2() As String
            Get
                Return _widgetsColumn2
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_widgetsColumn2, value) Then
                    ChangeTracker.RecordOriginalValue("WidgetsColumn2", _widgetsColumn2)
                    _widgetsColumn2 = value
                    OnPropertyChanged("WidgetsColumn2")
                End If
            End Set
        End Property
        Private _widgetsColumn2 As String

        <DataMember()> _
        Public Property ShowStartUpHelp() As Boolean
            Get
                Return _showStartUpHelp
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_showStartUpHelp, value) Then
                    ChangeTracker.RecordOriginalValue("ShowStartUpHelp", _showStartUpHelp)
                    _showStartUpHelp = value
                    OnPropertyChanged("ShowStartUpHelp")
                End If
            End Set
        End Property
        Private _showStartUpHelp As Boolean

        <DataMember()> _
        Public Property ShowSoftwareUpdateMessage() As Boolean
            Get
                Return _showSoftwareUpdateMessage
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_showSoftwareUpdateMessage, value) Then
                    ChangeTracker.RecordOriginalValue("ShowSoftwareUpdateMessage", _showSoftwareUpdateMessage)
                    _showSoftwareUpdateMessage = value
                    OnPropertyChanged("ShowSoftwareUpdateMessage")
                End If
            End Set
        End Property
        Private _showSoftwareUpdateMessage As Boolean

        <DataMember()> _
        Public Property CheckSpellingOnNotes() As Boolean
            Get
                Return _checkSpellingOnNotes
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_checkSpellingOnNotes, value) Then
                    ChangeTracker.RecordOriginalValue("CheckSpellingOnNotes", _checkSpellingOnNotes)
                    _checkSpellingOnNotes = value
                    OnPropertyChanged("CheckSpellingOnNotes")
                End If
            End Set
        End Property
        Private _checkSpellingOnNotes As Boolean

        ''' <summary>
        ''' For Nullable(Of Date), Object.Equals treats two empty values as equal and compares dates
        ''' when both are set. Going from no value to a date, or the reverse, counts as a change.
        ''' </summary>
        <DataMember()> _
        Public Property LastSMSReplyDate() As Nullable(Of Date)
            Get
                Return _lastSMSReplyDate
            End Get
            Set(ByVal value As Nullable(Of Date))
                If Not Object.Equals(_lastSMSReplyDate, value) Then
                    ChangeTracker.RecordOriginalValue("LastSMSReplyDate", _lastSMSReplyDate)
                    _lastSMSReplyDate = value
                    OnPropertyChanged("LastSMSReplyDate")
                End If
            End Set
        End Property
        Private _lastSMSReplyDate As Nullable(Of Date)

        <DataMember()> _
        Public Property Theme() As String
            Get
                Return _theme
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_theme, value) Then
                    ChangeTracker.RecordOriginalValue("Theme", _theme)
                    _theme = value
                    OnPropertyChanged("Theme")
                End If
            End Set
        End Property
        Private _theme As String

        ''' <summary>
        ''' Starts out with no value from the constructor. Once a value is set, clearing it back to
        ''' Nothing is a tracked change like any other.
        ''' </summary>
        <DataMember()> _
        Public Property LastLoginDateWeb() As Nullable(Of Date)
            Get
                Return _lastLoginDateWeb
            End Get
            Set(ByVal value As Nullable(Of Date))
                If Not Object.Equals(_lastLoginDateWeb, value) Then
                    ChangeTracker.RecordOriginalValue("LastLoginDateWeb", _lastLoginDateWeb)
                    _lastLoginDateWeb = value
                    OnPropertyChanged("LastLoginDateWeb")
                End If
            End Set
        End Property
        Private _lastLoginDateWeb As Nullable(Of Date)

        <DataMember()> _
        Public Property LastLoginDateMobile() As Nullable(Of Date)
            Get
                Return _lastLoginDateMobile
            End Get
            Set(ByVal value As Nullable(Of Date))
                If Not Object.Equals(_lastLoginDateMobile, value) Then
                    ChangeTracker.RecordOriginalValue("LastLoginDateMobile", _lastLoginDateMobile)
                    _lastLoginDateMobile = value
                    OnPropertyChanged("LastLoginDateMobile")
                End If
            End Set
        End Property
        Private _lastLoginDateMobile As Nullable(Of Date)

        ''' <summary>
        ''' Held as a Byte, so the count is limited to 0 through 255. Whatever code increments it
        ''' must keep the result within that range.
        ''' </summary>
        <DataMember()> _
        Public Property FailedPasswordAttemptCount() As Byte
            Get
                Return _failedPasswordAttemptCount
            End Get
            Set(ByVal value As Byte)
                If Not Object.Equals(_failedPasswordAttemptCount, value) Then
                    ChangeTracker.RecordOriginalValue("FailedPasswordAttemptCount", _failedPasswordAttemptCount)
                    _failedPasswordAttemptCount = value
                    OnPropertyChanged("FailedPasswordAttemptCount")
                End If
            End Set
        End Property
        Private _failedPasswordAttemptCount As Byte

        <DataMember()> _
        Public Property PasswordChangeRequired() As Boolean
            Get
                Return _passwordChangeRequired
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_passwordChangeRequired, value) Then
                    ChangeTracker.RecordOriginalValue("PasswordChangeRequired", _passwordChangeRequired)
                    _passwordChangeRequired = value
                    OnPropertyChanged("PasswordChangeRequired")
                End If
            End Set
        End Property
        Private _passwordChangeRequired As Boolean

        ''' <summary>
        ''' This is a Byte rather than a Boolean. Any nonzero value is simply stored, and nothing
        ''' here restricts it to 0 or 1.
        ''' </summary>
        <DataMember()> _
        Public Property IsLockedOut() As Byte
            Get
                Return _isLockedOut
            End Get
            Set(ByVal value As Byte)
                If Not Object.Equals(_isLockedOut, value) Then
                    ChangeTracker.RecordOriginalValue("IsLockedOut", _isLockedOut)
                    _isLockedOut = value
                    OnPropertyChanged("IsLockedOut")
                End If
            End Set
        End Property
        Private _isLockedOut As Byte

        <DataMember()> _
        Public Property LoginAttempt() As Byte
            Get
                Return _loginAttempt
            End Get
            Set(ByVal value As Byte)
                If Not Object.Equals(_loginAttempt, value) Then
                    ChangeTracker.RecordOriginalValue("LoginAttempt", _loginAttempt)
                    _loginAttempt = value
                    OnPropertyChanged("LoginAttempt")
                End If
            End Set
        End Property
        Private _loginAttempt As Byte

        ''' <summary>
        ''' Backs GetArchive and SetArchive on the record-card interface. An archive change is
        ''' tracked and marks the user Modified.
        ''' </summary>
        <DataMember()> _
        Public Property Archive() As Boolean
            Get
                Return _archive
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean

        ''' <summary>
        ''' TelephoneNumber is the only tracked scalar the constructor leaves unset, so it starts as
        ''' Nothing.
        ''' </summary>
        <DataMember()> _
        Public Property TelephoneNumber() As String
            Get
                Return _telephoneNumber
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_telephoneNumber, value) Then
                    ChangeTracker.RecordOriginalValue("TelephoneNumber", _telephoneNumber)
                    _telephoneNumber = value
                    OnPropertyChanged("TelephoneNumber")
                End If
            End Set
        End Property
        Private _telephoneNumber As String

#End Region

#Region "Navigation Properties"

        ''' <summary>
        ''' Identity is compared by reference, so assigning the same contact instance again does
        ''' nothing. A tracked user that is not in the Added state may only take a contact whose
        ''' ContactID already equals UserID. Setting Nothing is always allowed. The field is
        ''' assigned before FixuptblContact runs, because the fixup reads Me.tblContact to find the
        ''' new partner.
        ''' </summary>
        <DataMember()> _
        Public Property tblContact() As tblContact
            Get
                Return _tblContact
            End Get
            Set(ByVal value As tblContact)
                If Not Object.ReferenceEquals(_tblContact, value) Then
                    ' The old contact is kept so the fixup can unlink it and pass it to the
                    ' tracker as the original value.
                    Dim previousValue As tblContact = _tblContact
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added AndAlso value IsNot Nothing Then
                        If Not Object.Equals(Me.UserID, value.ContactID) Then
                            Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
                        End If
                    End If
                    _tblContact = value
                    FixuptblContact(previousValue)
                    ' Navigation changes raise PropertyChanged but do not mark the user Modified.
                    ' The tracker instead gets the original value through FixuptblContact.
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property
        Private _tblContact As tblContact

        ''' <summary>
        ''' The getter creates the collection on first read and attaches FixuptblContactActivities,
        ''' so callers never see Nothing. A collection can only be swapped while tracking is off.
        ''' Swapping moves the CollectionChanged handler from the old collection to the new one, but
        ''' it raises no CollectionChanged for the items already inside, so their tblUser is not set
        ''' by this setter.
        ''' </summary>
        <DataMember()> _
        Public Property tblContactActivities() As TrackableCollection(Of tblContactActivity)
            Get
                If _tblContactActivities Is Nothing Then
                    _tblContactActivities = New TrackableCollection(Of tblContactActivity)
                    AddHandler _tblContactActivities.CollectionChanged, AddressOf FixuptblContactActivities
                End If
                Return _tblContactActivities
            End Get
            Set(ByVal value As TrackableCollection(Of tblContactActivity))
                If Not Object.ReferenceEquals(_tblContactActivities, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblContactActivities IsNot Nothing Then
                        ' Detaching from the old collection stops later edits to it from running
                        ' fixups against this user.
                        RemoveHandler _tblContactActivities.CollectionChanged, AddressOf FixuptblContactActivities
                    End If
                    _tblContactActivities = value
                    If _tblContactActivities IsNot Nothing Then
                        AddHandler _tblContactActivities.CollectionChanged, AddressOf FixuptblContactActivities
                    End If
                    OnNavigationPropertyChanged("tblContactActivities")
                End If
            End Set
        End Property
        Private _tblContactActivities As TrackableCollection(Of tblContactActivity)

        ''' <summary>
        ''' Same lazy-create and swap rules as tblContactActivities. In addition, each
        ''' tblCurrentUser item's HandleCascadeDelete is attached to this user's ObjectStateChanging
        ''' event, so marking the user deleted also reaches those items.
        ''' </summary>
        <DataMember()> _
        Public Property tblCurrentUsers() As TrackableCollection(Of tblCurrentUser)
            Get
                If _tblCurrentUsers Is Nothing Then
                    _tblCurrentUsers = New TrackableCollection(Of tblCurrentUser)
                    AddHandler _tblCurrentUsers.CollectionChanged, AddressOf FixuptblCurrentUsers
                End If
                Return _tblCurrentUsers
            End Get
            Set(ByVal value As TrackableCollection(Of tblCurrentUser))
                If Not Object.ReferenceEquals(_tblCurrentUsers, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblCurrentUsers IsNot Nothing Then
                        RemoveHandler _tblCurrentUsers.CollectionChanged, AddressOf FixuptblCurrentUsers
                        ' Unhooks every item in the outgoing collection, so deleting this user no
                        ' longer cascades to rows that are no longer its children.
                        For Each item In _tblCurrentUsers
                            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                        Next
                    End If
                    _tblCurrentUsers = value
                    If _tblCurrentUsers IsNot Nothing Then
                        AddHandler _tblCurrentUsers.CollectionChanged, AddressOf FixuptblCurrentUsers
                        ' The items of a newly assigned collection are hooked here because no
                        ' CollectionChanged runs for them. Without this step, the fixup's own
                        ' wiring would never cover them.
                        For Each item In _tblCurrentUsers
                            AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                        Next
                    End If
                    OnNavigationPropertyChanged("tblCurrentUsers")
                End If
            End Set
        End Property
        Private _tblCurrentUsers As TrackableCollection(Of tblCurrentUser)

        ''' <summary>
        ''' Same lazy-create and swap rules as tblContactActivities. Items in this collection get no
        ''' cascade-delete hookup.
        ''' </summary>
        <DataMember()> _
        Public Property tblDLCreditSubmissions() As TrackableCollection(Of tblDLCreditSubmission)
            Get
                If _tblDLCreditSubmissions Is Nothing Then
                    _tblDLCreditSubmissions = New TrackableCollection(Of tblDLCreditSubmission)
                    AddHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                End If
                Return _tblDLCreditSubmissions
            End Get
            Set(ByVal value As TrackableCollection(Of tblDLCreditSubmission))
                If Not Object.ReferenceEquals(_tblDLCreditSubmissions, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblDLCreditSubmissions IsNot Nothing Then
                        RemoveHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                    End If
                    _tblDLCreditSubmissions = value
                    If _tblDLCreditSubmissions IsNot Nothing Then
                        AddHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                    End If
                    OnNavigationPropertyChanged("tblDLCreditSubmissions")
                End If
            End Set
        End Property
        Private _tblDLCreditSubmissions As TrackableCollection(Of tblDLCreditSubmission)

        ''' <summary>
        ''' Same lazy-create and swap rules as tblContactActivities, with no cascade-delete wiring.
        ''' </summary>
        <DataMember()> _
        Public Property tblFunctionLogs() As TrackableCollection(Of tblFunctionLog)
            Get
                If _tblFunctionLogs Is Nothing Then
                    _tblFunctionLogs = New TrackableCollection(Of tblFunctionLog)
                    AddHandler _tblFunctionLogs.CollectionChanged, AddressOf FixuptblFunctionLogs
                End If
                Return _tblFunctionLogs
            End Get
            Set(ByVal value As TrackableCollection(Of tblFunctionLog))
                If Not Object.ReferenceEquals(_tblFunctionLogs, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblFunctionLogs IsNot Nothing Then
                        RemoveHandler _tblFunctionLogs.CollectionChanged, AddressOf FixuptblFunctionLogs
                    End If
                    _tblFunctionLogs = value
                    If _tblFunctionLogs IsNot Nothing Then
                        AddHandler _tblFunctionLogs.CollectionChanged, AddressOf FixuptblFunctionLogs
                    End If
                    OnNavigationPropertyChanged("tblFunctionLogs")
                End If
            End Set
        End Property
        Private _tblFunctionLogs As TrackableCollection(Of tblFunctionLog)

        ''' <summary>
        ''' Same lazy-create and swap rules as tblContactActivities, with no cascade-delete wiring.
        ''' </summary>
        <DataMember()> _
        Public Property tblOpportunities() As TrackableCollection(Of tblOpportunity)
            Get
                If _tblOpportunities Is Nothing Then
                    _tblOpportunities = New TrackableCollection(Of tblOpportunity)
                    AddHandler _tblOpportunities.CollectionChanged, AddressOf FixuptblOpportunities
                End If
                Return _tblOpportunities
            End Get
            Set(ByVal value As TrackableCollection(Of tblOpportunity))
                If Not Object.ReferenceEquals(_tblOpportunities, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblOpportunities IsNot Nothing Then
                        RemoveHandler _tblOpportunities.CollectionChanged, AddressOf FixuptblOpportunities
                    End If
                    _tblOpportunities = value
                    If _tblOpportunities IsNot Nothing Then
                        AddHandler _tblOpportunities.CollectionChanged, AddressOf FixuptblOpportunities
                    End If
                    OnNavigationPropertyChanged("tblOpportunities")
                End If
            End Set
        End Property
        Private _tblOpportunities As TrackableCollection(Of tblOpportunity)

        ''' <summary>
        ''' Same lazy-create and swap rules as tblContactActivities, with no cascade-delete wiring.
        ''' </summary>
        <DataMember()> _
        Public Property tblSMSLogs() As TrackableCollection(Of tblSMSLog)
            Get
                If _tblSMSLogs Is Nothing Then
                    _tblSMSLogs = New TrackableCollection(Of tblSMSLog)
                    AddHandler _tblSMSLogs.CollectionChanged, AddressOf FixuptblSMSLogs
                End If
                Return _tblSMSLogs
            End Get
            Set(ByVal value As TrackableCollection(Of tblSMSLog))
                If Not Object.ReferenceEquals(_tblSMSLogs, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblSMSLogs IsNot Nothing Then
                        RemoveHandler _tblSMSLogs.CollectionChanged, AddressOf FixuptblSMSLogs
                    End If
                    _tblSMSLogs = value
                    If _tblSMSLogs IsNot Nothing Then
                        AddHandler _tblSMSLogs.CollectionChanged, AddressOf FixuptblSMSLogs
                    End If
                    OnNavigationPropertyChanged("tblSMSLogs")
                End If
            End Set
        End Property
        Private _tblSMSLogs As TrackableCollection(Of tblSMSLog)

        ''' <summary>
        ''' Like tblCurrentUsers, this collection wires each tblUserRight's HandleCascadeDelete to
        ''' this user's tracker when a collection is assigned, and unwires the items of the
        ''' collection being replaced.
        ''' </summary>
        <DataMember()> _
        Public Property tblUserRights() As TrackableCollection(Of tblUserRight)
            Get
                If _tblUserRights Is Nothing Then
                    _tblUserRights = New TrackableCollection(Of tblUserRight)
                    AddHandler _tblUserRights.CollectionChanged, AddressOf FixuptblUserRights
                End If
                Return _tblUserRights
            End Get
            Set(ByVal value As TrackableCollection(Of tblUserRight))
                If Not Object.ReferenceEquals(_tblUserRights, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblUserRights IsNot Nothing Then
                        RemoveHandler _tblUserRights.CollectionChanged, AddressOf FixuptblUserRights
                        For Each item In _tblUserRights
                            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                        Next
                    End If
                    _tblUserRights = value
                    If _tblUserRights IsNot Nothing Then
                        AddHandler _tblUserRights.CollectionChanged, AddressOf FixuptblUserRights
                        For Each item In _tblUserRights
                            AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                        Next
                    End If
                    OnNavigationPropertyChanged("tblUserRights")
                End If
            End Set
        End Property
        Private _tblUserRights As TrackableCollection(Of tblUserRight)

        ''' <summary>
        ''' Same lazy-create and swap rules as tblContactActivities, with no cascade-delete wiring.
        ''' </summary>
        <DataMember()> _
        Public Property tblPublishErrors() As TrackableCollection(Of tblPublishError)
            Get
                If _tblPublishErrors Is Nothing Then
                    _tblPublishErrors = New TrackableCollection(Of tblPublishError)
                    AddHandler _tblPublishErrors.CollectionChanged, AddressOf FixuptblPublishErrors
                End If
                Return _tblPublishErrors
            End Get
            Set(ByVal value As TrackableCollection(Of tblPublishError))
                If Not Object.ReferenceEquals(_tblPublishErrors, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblPublishErrors IsNot Nothing Then
                        RemoveHandler _tblPublishErrors.CollectionChanged, AddressOf FixuptblPublishErrors
                    End If
                    _tblPublishErrors = value
                    If _tblPublishErrors IsNot Nothing Then
                        AddHandler _tblPublishErrors.CollectionChanged, AddressOf FixuptblPublishErrors
                    End If
                    OnNavigationPropertyChanged("tblPublishErrors")
                End If
            End Set
        End Property
        Private _tblPublishErrors As TrackableCollection(Of tblPublishError)

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' An Unchanged or Modified object becomes Modified. Added and Deleted are kept, so a new
        ''' object stays an insert and a deleted one stays a delete. The event is raised after the
        ''' state update, so listeners already see the new state.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises the notification without touching the state, because relationship changes are
        ''' recorded separately by the Fixup methods.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is declared Private, so other code can only subscribe through an
        ''' INotifyPropertyChanged reference.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The tracker is created on first read, which means it is never Nothing. Every replacement
        ''' moves the HandleObjectStateChanging subscription from the old tracker to the new one, so
        ''' the delete handling follows whichever tracker is current. Cascade handlers attached to
        ''' an earlier tracker are not moved.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' NonSerialized only affects field-based serializers. DataContractSerializer still carries
        ''' the tracker through the DataMember property above.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' A move to Deleted detaches the contact and empties every child collection. The resulting
        ''' fixups then null the children's back-references and record the removals.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Friend scope lets other entities in the same assembly attach this handler to their
        ''' tracker's ObjectStateChanging event. The user is then marked deleted when the object it
        ''' hangs on is deleted.
        ''' </summary>
        Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                Me.MarkAsDeleted()
            End If
        End Sub

        ''' <summary>
        ''' While True, every Fixup method and the UserID contact check are skipped. The serializer
        ''' fills properties one at a time, so partial links would otherwise trigger fixups against
        ''' half-built objects.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ' This method is called when the object is deserializing.  Setting the flag is useful to know whether or not your code should execute.
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Runs before any member is read from the stream, so the flag is already set when the
            ' serializer assigns the first property.
            Me.IsDeserializing = True
        End Sub

        ' This method is called after the object is done being de-serialized.  This is useful in order to 'reconnect' any information that had to 
        ' be temporarily removed during serialization in order to avoid circular reference issues.
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' Clears the flag before enabling tracking. Changes made after deserialization then
            ' run fixups and are recorded, and every deserialized or cloned user comes out
            ' tracked.
            Me.IsDeserializing = False
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub


        ''' <summary>
        ''' Reading each collection property creates it if needed, so Clear never runs on Nothing.
        ''' Setting tblContact to Nothing runs FixuptblContact, which unlinks the old contact and
        ''' records it as the original value.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblContact = Nothing
            Me.tblContactActivities.Clear()
            Me.tblCurrentUsers.Clear()
            Me.tblDLCreditSubmissions.Clear()
            Me.tblFunctionLogs.Clear()
            Me.tblOpportunities.Clear()
            Me.tblSMSLogs.Clear()
            Me.tblUserRights.Clear()
            Me.tblPublishErrors.Clear()
        End Sub

#End Region

#Region "Association Fixup"

        ''' <summary>
        ''' Keeps both ends of the one-to-one link consistent after tblContact changes. It unlinks
        ''' the old contact, links the new one, copies its ContactID into UserID, and then updates
        ''' the tracker.
        ''' </summary>
        Private Sub FixuptblContact(previousValue As tblContact)
            If Me.IsDeserializing Then
                Return
            End If

            ' The old contact is cleared only if it still points to this user. A contact already
            ' moved to another user keeps that link.
            If previousValue IsNot Nothing AndAlso Object.ReferenceEquals(previousValue.tblUser, Me) Then
                previousValue.tblUser = Nothing
            End If

            If Me.tblContact IsNot Nothing Then
                Me.tblContact.tblUser = Me
                ' This assignment goes through the UserID setter. Because ContactID now equals the
                ' value being set, that setter keeps the contact. On a tracked user not in the
                ' Added state, the tblContact setter has already made sure the keys match, so no
                ' key change is attempted.
                Me.UserID = Me.tblContact.ContactID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If an entry under "tblContact" already holds the contact now assigned, the link
                ' has returned to its original value, so the entry is removed. Example: original
                ' A, set to B, then back to A; on the second change the stored A matches and is
                ' dropped. In every other case, previousValue is passed to RecordOriginalValue.
                If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso (ChangeTracker.OriginalValues("tblContact") Is Me.tblContact) Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                ' A new contact joining a tracked user starts its own tracking, so edits to it are
                ' recorded from this point on.
                If Me.tblContact IsNot Nothing AndAlso Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblContact.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs whenever tblContactActivities raises CollectionChanged. Added items get their
        ''' back-reference set to this user. When the user is tracked, each added item starts
        ''' tracking if needed and the addition is recorded. Removed items lose their back-reference
        ''' and the removal is recorded.
        ''' </summary>
        Private Sub FixuptblContactActivities(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each Item As tblContactActivity In e.NewItems
                    ' Sets the child's side of the relationship so both ends agree. This happens
                    ' whether or not tracking is on.
                    Item.tblUser = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                            Item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblContactActivities", Item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each Item As tblContactActivity In e.OldItems
                    ' Only a back-reference that still names this user is cleared. An item that
                    ' has already been moved to another user keeps its new parent.
                    If Object.ReferenceEquals(Item.tblUser, Me) Then
                        Item.tblUser = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblContactActivities", Item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same add and remove handling as the activities fixup. It also attaches each new item's
        ''' HandleCascadeDelete to this user's ObjectStateChanging event, and detaches it for
        ''' removed items, so only current members are deleted along with the user.
        ''' </summary>
        Private Sub FixuptblCurrentUsers(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each Item As tblCurrentUser In e.NewItems
                    Item.tblUser = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                            Item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblCurrentUsers", Item)
                    End If
                    ' The cascade hookup happens even while tracking is off, so it applies to
                    ' items added before tracking starts.
                    AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf Item.HandleCascadeDelete
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each Item As tblCurrentUser In e.OldItems
                    If Object.ReferenceEquals(Item.tblUser, Me) Then
                        Item.tblUser = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblCurrentUsers", Item)
                    End If
                    ' The handler is detached even when the back-reference was left alone, so a
                    ' removed item is never deleted along with this user.
                    RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf Item.HandleCascadeDelete
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same add and remove handling as the activities fixup, recorded under
        ''' "tblDLCreditSubmissions". There is no cascade-delete wiring.
        ''' </summary>
        Private Sub FixuptblDLCreditSubmissions(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each Item As tblDLCreditSubmission In e.NewItems
                    Item.tblUser = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                            Item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditSubmissions", Item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each Item As tblDLCreditSubmission In e.OldItems
                    If Object.ReferenceEquals(Item.tblUser, Me) Then
                        Item.tblUser = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditSubmissions", Item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same add and remove handling as the activities fixup, recorded under "tblFunctionLogs".
        ''' There is no cascade-delete wiring.
        ''' </summary>
        Private Sub FixuptblFunctionLogs(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each Item As tblFunctionLog In e.NewItems
                    Item.tblUser = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                            Item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblFunctionLogs", Item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each Item As tblFunctionLog In e.OldItems
                    If Object.ReferenceEquals(Item.tblUser, Me) Then
                        Item.tblUser = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblFunctionLogs", Item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same add and remove handling as the activities fixup, recorded under "tblOpportunities".
        ''' There is no cascade-delete wiring.
        ''' </summary>
        Private Sub FixuptblOpportunities(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each Item As tblOpportunity In e.NewItems
                    Item.tblUser = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                            Item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblOpportunities", Item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each Item As tblOpportunity In e.OldItems
                    If Object.ReferenceEquals(Item.tblUser, Me) Then
                        Item.tblUser = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblOpportunities", Item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same add and remove handling as the activities fixup, recorded under "tblSMSLogs". There
        ''' is no cascade-delete wiring.
        ''' </summary>
        Private Sub FixuptblSMSLogs(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each Item As tblSMSLog In e.NewItems
                    Item.tblUser = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                            Item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblSMSLogs", Item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each Item As tblSMSLog In e.OldItems
                    If Object.ReferenceEquals(Item.tblUser, Me) Then
                        Item.tblUser = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblSMSLogs", Item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same add and remove handling as the current-users fixup, including attaching each item's
        ''' HandleCascadeDelete. Deleting the user therefore also marks its rights deleted.
        ''' </summary>
        Private Sub FixuptblUserRights(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each Item As tblUserRight In e.NewItems
                    Item.tblUser = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                            Item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblUserRights", Item)
                    End If
                    ' This hookup runs for every added right, tracked or not, matching the wiring
                    ' done when a whole collection is assigned.
                    AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf Item.HandleCascadeDelete
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each Item As tblUserRight In e.OldItems
                    If Object.ReferenceEquals(Item.tblUser, Me) Then
                        Item.tblUser = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblUserRights", Item)
                    End If
                    ' Detaching on removal means a right moved elsewhere is not deleted when this
                    ' user is deleted later.
                    RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf Item.HandleCascadeDelete
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same add and remove handling as the activities fixup, recorded under "tblPublishErrors".
        ''' There is no cascade-delete wiring.
        ''' </summary>
        Private Sub FixuptblPublishErrors(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each Item As tblPublishError In e.NewItems
                    Item.tblUser = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                            Item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblPublishErrors", Item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each Item As tblPublishError In e.OldItems
                    ' As in the other fixups, the back-reference is cleared only if it still
                    ' points here, so moving an error to another user keeps that new link.
                    If Object.ReferenceEquals(Item.tblUser, Me) Then
                        Item.tblUser = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPublishErrors", Item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class
End Namespace
