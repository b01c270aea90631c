' Defines a serializable SMS log record that tracks its own changes and keeps its links to a
' contact, a user and a set of replies consistent in both directions. Each tracked property setter
' records the old value in ChangeTracker and raises PropertyChanged, which also marks the object
' Modified. Setting a navigation property runs a Fixup routine that updates the other side's
' collection, copies the foreign key and records the original reference. All fixups are skipped
' while IsDeserializing is True, and tracking is switched on once deserialization ends. Moving the
' tracker to the Deleted state clears every relation through ClearNavigationProperties.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.IO

Namespace Models
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(Tortenix.DataObject.Models.tblSMSReply))>
    <KnownType(GetType(Tortenix.DataObject.Models.tblContact))>
    <KnownType(GetType(Tortenix.DataObject.Models.tblUser))>
    Public Class tblSMSLog
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        #Region "Member Variables"

        ''' <summary>
        ''' SentBy and SentTo are stored only here and never pass through ChangeTracker, so editing
        ''' them neither records an original value nor changes the object state.
        ''' </summary>
        Private _SentBy As String
        Private _SentTo As String
        Private _messageID As Guid
        Private _sentDateTime As Date
        Private _telNo As String
        Private _message As String
        Private _contactID As Nullable(Of Guid)
        Private _userID As Guid
        Private _serverMessageId As Long
        Private _deliveryStatus As String
        Private _deliveryNotificationDate As Nullable(Of Date)
        Private _sentStatus As Boolean
        Private _sendErrorMessage As String
        ''' <summary>
        ''' Created lazily by the tblSMSReplies getter, which also wires FixuptblSMSReplies to its
        ''' CollectionChanged event, so code should use the property rather than this field.
        ''' </summary>
        Private _tblSMSReplies As TrackableCollection(Of Tortenix.DataObject.Models.tblSMSReply)
        Private _tblContact As Tortenix.DataObject.Models.tblContact
        Private _tblUser As Tortenix.DataObject.Models.tblUser

#End Region

        ''' <summary>
        ''' Each assignment goes through its property setter, so the tracker is created here and
        ''' each change is checked against it. UserID = Nothing stores Guid.Empty because Guid is a
        ''' value type, while ContactID = Nothing leaves the nullable empty.
        ''' </summary>
        Public Sub New()
            MessageID = System.Guid.NewGuid
            SentDateTime = Date.MinValue
            TelNo = ""
            Message = ""
            ContactID = Nothing
            UserID = Nothing
        End Sub

    ''' <summary>
    ''' A plain property without change notification, unlike the tracked properties further down.
    ''' </summary>
    <DataMember()>
    Public Property SentBy() As String
        Get
            Return _SentBy
        End Get
        Set(ByVal value As String)
            _SentBy = value
        End Set
    End Property

    <DataMember()>
    Public Property SentTo() As String
        Get
            Return _SentTo
        End Get
        Set(ByVal value As String)
            _SentTo = value
        End Set
    End Property

        ''' <summary>
        ''' The key is MessageID, which the constructor fills with a new Guid, so two fresh
        ''' instances never share a key.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._messageID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "SMS Log"
        End Function

        ''' <summary>
        ''' Lists only the tracked scalar columns. MessageID, SentBy, SentTo and the navigation
        ''' properties are left out, so callers that walk this list never see them.
        ''' </summary>
        Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim list As New System.Collections.Generic.List(Of String)

            list.Add("SentDateTime")
            list.Add("TelNo")
            list.Add("Message")
            list.Add("ContactID")
            list.Add("UserID")
            list.Add("ServerMessageId")
            list.Add("DeliveryStatus")
            list.Add("DeliveryNotificationDate")
            list.Add("SentStatus")
            list.Add("SendErrorMessage")

            Return list

        End Function

        ''' <summary>
        ''' Matching is case-insensitive because the name is lowered first, so "ContactID" and
        ''' "contactid" both map to tblContact. A Nothing argument fails on ToLower before any case
        ''' is tried.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType

            Select Case ForeignKeyPropertyName.ToLower
                Case "contactid"
                    Return GetType(Tortenix.DataObject.Models.tblContact)
                Case "userid"
                    Return GetType(Tortenix.DataObject.Models.tblUser)
                Case Else
                    Return Nothing
            End Select

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblSMSLogs"
        End Function

        ''' <summary>
        ''' Select Case compares the runtime Type for equality, so only an exact tblSMSReply is
        ''' accepted; any other type, including a subclass, returns False and the collection is left
        ''' unchanged.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Select Case Entity.GetType
                Case GetType(Tortenix.DataObject.Models.tblSMSReply)
                    ' Adding raises CollectionChanged, so FixuptblSMSReplies sets the reply's
                    ' back-reference and records the addition.
                    Me.tblSMSReplies.Add(CType(Entity, Tortenix.DataObject.Models.tblSMSReply))
                    Return True
                Case Else
                    Return False
            End Select

        End Function

        ''' <summary>
        ''' Returns True for any tblSMSReply, whether or not it was actually in the collection.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Select Case Entity.GetType
                Case GetType(Tortenix.DataObject.Models.tblSMSReply)
                    Me.tblSMSReplies.Remove(CType(Entity, Tortenix.DataObject.Models.tblSMSReply))
                    Return True
                Case Else
                Return False
            End Select

        End Function

        ''' <summary>
        ''' Copies the whole object graph reachable through the DataMember properties, including the
        ''' replies, contact and user, because the contract uses IsReference and lists those types
        ''' as KnownType.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim dcs As New DataContractSerializer(GetType(tblSMSLog))

            Using ms As New MemoryStream()
                dcs.WriteObject(ms, Me)
                ' Rewinds the stream to the start; reading from the end position, where
                ' WriteObject left it, would find no data.
                ms.Position = 0
                ' ReadObject triggers OnDeserializedMethod, so the returned copy always has change
                ' tracking enabled.
                Return CType(dcs.ReadObject(ms), tblSMSLog)
            End Using

        End Function

        #Region "Primitive Properties"

        <DataMember()>
        Public Property MessageID() As Guid
            Get
                Return _messageID
            End Get
            Set(ByVal value As Guid)
                ' MessageID is the entity key, so once tracking is on it may change only while the
                ' state is Added; for example, renumbering a freshly added log works, but
                ' renumbering a loaded one throws.
                If Not Object.Equals(_messageID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'MessageID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _messageID = value
                    OnPropertyChanged("MessageID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property SentDateTime() As Date

            Get
                Return _sentDateTime
            End Get
            Set(ByVal value As Date)
                ' Object.Equals compares the boxed values, so assigning the same value records
                ' nothing and raises no event.
                If Not Object.Equals(_sentDateTime, value) Then
                    ChangeTracker.RecordOriginalValue("SentDateTime", _sentDateTime)
                    _sentDateTime = value
                    OnPropertyChanged("SentDateTime")
                End If
            End Set

        End Property

        <DataMember()>
        Public Property TelNo() As String
            Get
                Return _telNo
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_telNo, value) Then
                    ChangeTracker.RecordOriginalValue("TelNo", _telNo)
                    _telNo = value
                    OnPropertyChanged("TelNo")
                End If
            End Set

        End Property

        <DataMember()>
        Public Property Message() As String
            Get
                Return _message
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_message, value) Then
                    ChangeTracker.RecordOriginalValue("Message", _message)
                    _message = value
                    OnPropertyChanged("Message")
                End If
            End Set

        End Property

        <DataMember()>
        Public Property ContactID() As Nullable(Of Guid)
            Get
                Return _contactID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                ' Nullable values compare by content here, so Nothing to Nothing is no change.
                If Not Object.Equals(_contactID, value) Then
                    ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                    ' Drops a loaded contact whose key disagrees with the new value. Trace: with
                    ' tblContact keyed A, setting ContactID to B clears tblContact, whose fixup
                    ' removes this log from that contact's tblSMSLogs and sets ContactID to
                    ' Nothing through a nested call; this setter then stores B, so B is the final
                    ' value.
                    If Not IsDeserializing Then
                        If Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value) Then
                            Me.tblContact = Nothing
                        End If
                    End If
                    _contactID = value
                    OnPropertyChanged("ContactID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UserID() As Guid
            Get
                Return _userID
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_userID, value) Then
                    ChangeTracker.RecordOriginalValue("UserID", _userID)
                    ' As with ContactID, a user with a different key is detached. FixuptblUser
                    ' does not reset the key when tblUser becomes Nothing, so the nested call
                    ' leaves UserID untouched and this setter then stores the new value.
                    If Not IsDeserializing Then
                        If Me.tblUser IsNot Nothing AndAlso Not Object.Equals(Me.tblUser.UserID, value) Then
                            Me.tblUser = Nothing
                        End If
                    End If
                    _userID = value
                    OnPropertyChanged("UserID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ServerMessageId() As Long

            Get
                Return _serverMessageId
            End Get
            Set(ByVal value As Long)
                If Not Object.Equals(_serverMessageId, value) Then
                    ChangeTracker.RecordOriginalValue("ServerMessageId", _serverMessageId)
                    _serverMessageId = value
                    OnPropertyChanged("ServerMessageId")
                End If
            End Set

        End Property

        <DataMember()>
        Public Property DeliveryStatus() As String

            Get
                Return _deliveryStatus
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_deliveryStatus, value) Then
                    ChangeTracker.RecordOriginalValue("DeliveryStatus", _deliveryStatus)
                    _deliveryStatus = value
                    OnPropertyChanged("DeliveryStatus")
                End If
            End Set

        End Property

        <DataMember()>
        Public Property DeliveryNotificationDate() As Nullable(Of Date)

            Get
                Return _deliveryNotificationDate
            End Get
            Set(ByVal value As Nullable(Of Date))
                If Not Object.Equals(_deliveryNotificationDate, value) Then
                    ChangeTracker.RecordOriginalValue("DeliveryNotificationDate", _deliveryNotificationDate)
                    _deliveryNotificationDate = value
                    OnPropertyChanged("DeliveryNotificationDate")
                End If
            End Set

        End Property

        <DataMember()>
        Public Property SentStatus() As Boolean

            Get
                Return _sentStatus
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_sentStatus, value) Then
                    ChangeTracker.RecordOriginalValue("SentStatus", _sentStatus)
                    _sentStatus = value
                    OnPropertyChanged("SentStatus")
                End If
            End Set

        End Property

        <DataMember()>
        Public Property SendErrorMessage() As String

            Get
                Return _sendErrorMessage
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_sendErrorMessage, value) Then
                    ChangeTracker.RecordOriginalValue("SendErrorMessage", _sendErrorMessage)
                    _sendErrorMessage = value
                    OnPropertyChanged("SendErrorMessage")
                End If
            End Set

        End Property

#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblSMSReplies() As TrackableCollection(Of Tortenix.DataObject.Models.tblSMSReply)
            Get
                ' Lazy creation means the collection is never Nothing when read, and the fixup
                ' handler is attached exactly once for it.
                If _tblSMSReplies Is Nothing Then
                    _tblSMSReplies = New TrackableCollection(Of Tortenix.DataObject.Models.tblSMSReply)
                    AddHandler _tblSMSReplies.CollectionChanged, AddressOf FixuptblSMSReplies
                End If
                Return _tblSMSReplies
            End Get
            Set(ByVal value As TrackableCollection(Of Tortenix.DataObject.Models.tblSMSReply))
                If Not Object.ReferenceEquals(_tblSMSReplies, value) Then
                    ' Swapping the whole collection is allowed only while tracking is off, because
                    ' adds and removals made through the old collection could not be recorded
                    ' against the new one.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler is moved from the old collection to the new one so that only the
                    ' current collection's changes run FixuptblSMSReplies.
                    If _tblSMSReplies IsNot Nothing Then
                        RemoveHandler _tblSMSReplies.CollectionChanged, AddressOf FixuptblSMSReplies
                    End If
                    _tblSMSReplies = value
                    If _tblSMSReplies IsNot Nothing Then
                        AddHandler _tblSMSReplies.CollectionChanged, AddressOf FixuptblSMSReplies
                    End If
                    OnNavigationPropertyChanged("tblSMSReplies")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblContact() As Tortenix.DataObject.Models.tblContact
            Get
                Return _tblContact
            End Get
            Set(ByVal value As Tortenix.DataObject.Models.tblContact)
                ' The previous reference is kept so the fixup can remove this log from the old
                ' contact's tblSMSLogs and record it as the original value.
                If Not Object.ReferenceEquals(_tblContact, value) Then
                    Dim previousValue As Tortenix.DataObject.Models.tblContact = _tblContact
                    _tblContact = value
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblUser() As Tortenix.DataObject.Models.tblUser
            Get
                Return _tblUser
            End Get
            Set(ByVal value As Tortenix.DataObject.Models.tblUser)
                If Not Object.ReferenceEquals(_tblUser, value) Then
                    Dim previousValue As Tortenix.DataObject.Models.tblUser = _tblUser
                    _tblUser = value
                    FixuptblUser(previousValue)
                    OnNavigationPropertyChanged("tblUser")
                End If
            End Set
        End Property

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Any state other than Added or Deleted becomes Modified, so a new record stays Added and
        ''' a deleted one stays Deleted after an edit.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises the event without touching the state; a relation change is recorded by the fixup
        ''' routines instead.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        #Region "IChangeTrackable"

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Serialization goes through this property, so the tracker and its recorded changes travel
        ''' with the object even though the backing field is marked NonSerialized.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first use and wired to HandleObjectStateChanging, so every path that
                ' reads the tracker gets one that clears the relations on delete.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The handler is detached from the old tracker first so a replaced tracker can no
                ' longer clear this object's relations.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            ' When an object is marked for deletion, clear out all the related objects.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between OnDeserializingMethod and OnDeserializedMethod, while the serializer
        ''' is filling members from the stream.
        ''' </summary>
        Private _isDeserializing As Boolean
        Protected Property IsDeserializing As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property

        ''' <summary>
        ''' Runs before any member is read, so property setters called by the serializer skip
        ''' navigation fixups and the key-versus-reference checks.
        ''' </summary>
        <System.Runtime.Serialization.OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As System.Runtime.Serialization.StreamingContext)
            Me.IsDeserializing = True
        End Sub

        <System.Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Tracking is enabled only after every member is in place, so values loaded from the
            ' stream are not recorded as changes.
            Me.IsDeserializing = False
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each assignment goes through the navigation setters and collection events, so the reply
        ''' back-references are reset and this log is removed from the contact's and user's
        ''' tblSMSLogs.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblSMSReplies.Clear()
            Me.tblContact = Nothing
            Me.tblUser = Nothing
        End Sub

        #End Region
        #End Region

#Region "Association Fixup"

        ''' <summary>
        ''' When skipKeys is True, clearing the contact leaves ContactID as it is; every call in
        ''' this class passes the default False, so ContactID is cleared with the reference.
        ''' </summary>
        Private Sub FixuptblContact(ByVal previousValue As Tortenix.DataObject.Models.tblContact, Optional ByVal skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            ' Removing from the old contact first keeps a log from appearing in two contacts'
            ' tblSMSLogs after a reassignment.
            If previousValue IsNot Nothing AndAlso previousValue.tblSMSLogs.Contains(Me) Then
                previousValue.tblSMSLogs.Remove(Me)
            End If

            If tblContact IsNot Nothing Then
                ' The Contains check stops a duplicate entry when the contact's own fixup has
                ' already added this log.
                If Not tblContact.tblSMSLogs.Contains(Me) Then
                    tblContact.tblSMSLogs.Add(Me)
                End If
                ' The foreign key follows the reference, so after assigning a contact ContactID
                ' equals that contact's ContactID.
                ContactID = CType(tblContact.ContactID, Guid?)
            ElseIf Not skipKeys Then
                ContactID = CType(Nothing, Guid?)
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Reverting to the originally recorded contact cancels the entry: for example,
                ' changing X to Y records X, and changing Y back to X finds X stored and removes
                ' it, so no relation change remains.
                If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                ' A newly linked contact starts tracking so its own later edits are recorded
                ' alongside this log's.
                If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                    tblContact.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblContact, except UserID is copied only when a user is assigned and
        ''' is left unchanged when tblUser becomes Nothing.
        ''' </summary>
        Private Sub FixuptblUser(ByVal previousValue As Tortenix.DataObject.Models.tblUser)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblSMSLogs.Contains(Me) Then
                previousValue.tblSMSLogs.Remove(Me)
            End If

            If tblUser IsNot Nothing Then
                If Not tblUser.tblSMSLogs.Contains(Me) Then
                    tblUser.tblSMSLogs.Add(Me)
                End If
                ' Assigning a user overwrites UserID with that user's key, which runs the UserID
                ' setter's change recording.
                UserID = tblUser.UserID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblUser") AndAlso ChangeTracker.OriginalValues("tblUser") Is tblUser Then
                    ChangeTracker.OriginalValues.Remove("tblUser")
                Else
                    ChangeTracker.RecordOriginalValue("tblUser", previousValue)
                End If
                If tblUser IsNot Nothing AndAlso Not tblUser.ChangeTracker.ChangeTrackingEnabled Then
                    tblUser.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Handles the replies collection's change events, keeping each reply's tblSMSLog pointing
        ''' at this log and recording the change while tracking is on.
        ''' </summary>
        Private Sub FixuptblSMSReplies(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblSMSReply In e.NewItems
                    ' Setting the back-reference makes a reply added here point at this log even
                    ' if it pointed at another one before.
                    item.tblSMSLog = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Additions are recorded only while tracking is on, so replies loaded
                        ' before tracking starts count as unchanged.
                        ChangeTracker.RecordAdditionToCollectionProperties("tblSMSReplies", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblSMSReply In e.OldItems
                    ' A removed reply loses its back-reference only if it still points here; a
                    ' reply already moved to another log keeps its new parent.
                    If Object.ReferenceEquals(item.tblSMSLog, Me) Then
                        item.tblSMSLog = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblSMSReplies", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class
End Namespace
