' Models one logged contact activity (a note, call, email, text or letter) as a change-tracked
' entity that links to a contact, an optional recipient contact, a user and a collection of
' attachments. Each scalar setter records the old value in the ObjectChangeTracker and then raises
' PropertyChanged through OnPropertyChanged, which also moves the tracker to Modified. Navigation
' setters and the attachment collection's CollectionChanged handler run the fixup methods, which
' keep both sides of each relationship and the matching key properties in step. The serialization
' callbacks raise an IsDeserializing flag that turns fixups off until the object is loaded, and
' then they switch change tracking on.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models
    ''' <summary>
    ''' IsReference:=True lets DataContractSerializer write shared or circular references once, such
    ''' as a contact that lists this activity while the activity points back to it. Without it,
    ''' Clone and other serialization of the linked graph would loop.
    ''' </summary>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblContactActivityAttachment))>
    <KnownType(GetType(tblContact))>
    <KnownType(GetType(tblUser))>
    <Serializable()>
    Public Class tblContactActivity
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' ContactActivityType is stored as a Byte, so callers convert through this enum, for
        ''' example PhoneCallReceived becomes 3. Several names share one value, so turning a shared
        ''' code back into a name can give any of its aliases.
        ''' </summary>
        Public Enum ContactActivityTypeEnum
            DebtorsLetter = 0
            Note = 1
            PhoneCall = 2
            PhoneCallReceived = 3
            EmailSent = 4
            EmailReceived = 5
            TextSent = 6
            TextReceived = 7
            LetterSent = 8
            LetterReceived = 9
            EnableLiveTeacherAccessEmail = 10
            EnableLiveParentAccessEmail = 11
            ' The names the dashboard's activity screens use, as aliases.
            DebtorLetter = DebtorsLetter
            Email = EmailSent
            OutgoingEmail = EmailSent
            IncomingEmail = EmailReceived
            Telephone = PhoneCall
            OutgoingCall = PhoneCall
            TelephoneReceived = PhoneCallReceived
            IncomingCall = PhoneCallReceived
            SMS = TextSent
            OutgoingText = TextSent
            SMSReceived = TextReceived
            IncomingText = TextReceived
            Letter = LetterSent
            OutgoingLetter = LetterSent
            IncomingLetter = LetterReceived
            ' Kinds the dashboard shows but that nothing in the program records; their stored codes
            ' are not known, so they take codes of their own.
            OutboundBulkEmail = 20
            InboundBulkEmail = 21
            Subject = 22
        End Enum

        ''' <summary>
        ''' A new activity gets a fresh ContactActivityID, while ContactID and UserID start as
        ''' Guid.Empty and Recipient starts as no value. Every assignment goes through its setter,
        ''' but only those that differ from the field default take effect. The string properties go
        ''' from Nothing to "" and so record an original value and raise PropertyChanged. Attachment
        ''' False, ContactActivityType 0, SMSMessageID 0, the empty Guids and the null Recipient
        ''' equal their defaults, so they change nothing.
        ''' </summary>
        Sub New()
            Me.Annotation = ""
            Me.Attachment = False
            Me.ContactActivityID = System.Guid.NewGuid()
            ' 0 is the DebtorsLetter code, so an activity whose type is never set reads as a
            ' debtors letter.
            Me.ContactActivityType = 0
            Me.ContactID = New System.Guid()
            ' Local time, not UTC.
            Me.DateStamp = System.DateTime.Now
            Me.Notes = ""
            Me.UserID = New System.Guid()
            Me.Subject = ""
            Me.Recipient = New Guid?()
            Me.Email = ""
            Me.CCMail = ""
            Me.BCCMail = ""
            Me.SMSNo = ""
            Me.RecipientName = ""
            Me.ContactName = ""
            Me.DeliveryStatus = ""
            Me.ErrorMessage = ""
            Me.SMSMessageID = 0
            Me.HTML = ""
        End Sub

        ''' <summary>
        ''' Holds the stored name that UserName returns when no user contact is loaded. UserName
        ''' carries no DataMember attribute, so DataContractSerializer, and therefore Clone, does
        ''' not keep this value.
        ''' </summary>
        Private m_UserName As String = ""

        ''' <summary>
        ''' When the related user and that user's contact are both loaded, the name is built from
        ''' them, for example "Ann" and "Lee" give "Ann Lee". The set value is returned only when
        ''' one of them is missing, so setting it has no visible effect while the user contact is
        ''' loaded.
        ''' </summary>
        Public Property UserName As String
            Get
                If tblUser IsNot Nothing AndAlso tblUser.tblContact IsNot Nothing Then
                    Return tblUser.tblContact.FirstName + " " + tblUser.tblContact.LastName
                End If
                Return m_UserName
            End Get
            Set(value As String)
                m_UserName = value
            End Set
        End Property

#Region "Primitive Properties"
        ''' <summary>
        ''' Unlike the tracked properties below, this and ContactName are plain auto-properties:
        ''' setting them records no original value, raises no PropertyChanged and does not change
        ''' the tracker state, and they are left out of GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property RecipientName As String

        <DataMember()>
        Public Property ContactName As String

        ''' <summary>
        ''' Returns the backing field directly, so it always agrees with ContactActivityID.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _contactActivityID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

            Return "Contact Activity"

        End Function


        ''' <summary>
        ''' Builds a new list on each call with the twenty tracked scalar properties. The navigation
        ''' properties, UserName, RecipientName and ContactName are not included.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim props As New List(Of String)
            props.Add("UserID")
            props.Add("DateStamp")
            props.Add("ScheduledTime")
            props.Add("Completed")
            props.Add("Subject")
            props.Add("Notes")
            props.Add("ContactID")
            props.Add("Annotation")
            props.Add("ContactActivityType")
            props.Add("Attachment")
            props.Add("Recipient")
            props.Add("Email")
            props.Add("CCMail")
            props.Add("BCCMail")
            props.Add("SMSNo")
            props.Add("DeliveryStatus")
            props.Add("ErrorMessage")
            props.Add("SMSMessageID")
            props.Add("HTML")
            props.Add("Updated")

            Return props
        End Function

        ''' <summary>
        ''' The match ignores case, so "ContactID", "contactid" and "CONTACTID" all give tblContact.
        ''' Both ContactID and Recipient point at tblContact, UserID points at tblUser, and any
        ''' other name gives Nothing. A Nothing argument throws on ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "contactid"
                    Return GetType(tblContact)
                Case "recipient"
                    Return GetType(tblContact)
                Case "userid"
                    Return GetType(tblUser)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            ' This is the name of the collection on tblContact that FixuptblContactByContactID
            ' keeps in step, that is, the contact's activities joined through ContactID rather
            ' than through Recipient.
            Return "tblContactActivityByContactID"
        End Function

        ''' <summary>
        ''' Only an object whose runtime type is exactly tblContactActivityAttachment is accepted,
        ''' because Is compares Type objects, so a derived type returns False. Adding raises
        ''' CollectionChanged, and FixuptblContactActivityAttachments then sets the attachment's
        ''' back-reference and records the addition. A Nothing entity throws on GetType.
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim t As Type = Entity.GetType
            If t Is GetType(tblContactActivityAttachment) Then
                Me.tblContactActivityAttachments.Add(Entity)
            Else
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Returns True for any attachment, even one that was not in the collection, because the
        ''' result of Remove is ignored. An actual removal goes through
        ''' FixuptblContactActivityAttachments, which clears the back-reference and records the
        ''' removal.
        ''' </summary>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim t As Type = Entity.GetType
                If t Is GetType(tblContactActivityAttachment) Then
                    Me.tblContactActivityAttachments.Remove(Entity)
                Else
                    Return False
                End If
            Return True
        End Function

        ''' <summary>
        ''' Deep-copies the object by writing it to a memory stream and reading it back. The
        ''' navigation properties and the ChangeTracker are data members, so the related contacts,
        ''' user, attachments and tracking state are copied along with it, and the copy keeps the
        ''' same ContactActivityID. DataContractSerializer does not run Sub New, so fields come only
        ''' from the stream. OnDeserializedMethod then turns change tracking on for the copy.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblContactActivity))
            Using ms As New MemoryStream()
                serializer.WriteObject(ms, Me)
                ' Rewind the stream so ReadObject starts at the beginning of what was just
                ' written.
                ms.Position = 0
                Return DirectCast(serializer.ReadObject(ms), tblContactActivity)
            End Using
        End Function

        <DataMember()>
        Public Property ContactActivityID() As System.Guid
            Get
                Return _contactActivityID
            End Get
            Set(value As System.Guid)
                ' Changing the key is allowed only when tracking is off or the object is still in
                ' the Added state, for example before it is first saved. Unlike the other setters,
                ' no original value is recorded.
                If Not Object.Equals(_contactActivityID, value) Then
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'ContactActivityID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If

                    _contactActivityID = value

                    OnPropertyChanged("ContactActivityID")
                End If
            End Set
        End Property
        Private _contactActivityID As System.Guid

        <DataMember()>
        Public Property UserID() As System.Guid
            Get
                Return _userID
            End Get
            Set(value As System.Guid)
                If Not Object.Equals(_userID, value) Then
                    ChangeTracker.RecordOriginalValue("UserID", _userID)
                    ' During deserialization the user and UserID can arrive in either order, so
                    ' the loaded user is not checked against the key until loading ends.
                    If Not IsDeserializing Then
                        ' A loaded user whose UserID differs from the new key is dropped. Setting
                        ' tblUser to Nothing runs FixuptblUser, which takes this activity out of
                        ' the old user's tblContactActivities but leaves UserID alone because no
                        ' user is set.
                        If Me.tblUser IsNot Nothing AndAlso Not Object.Equals(Me.tblUser.UserID, value) Then
                            Me.tblUser = Nothing
                        End If
                    End If
                    _userID = value
                    OnPropertyChanged("UserID")
                End If
            End Set
        End Property
        Private _userID As System.Guid

        <DataMember()>
        Public Property DateStamp() As System.DateTime
            Get
                Return _dateStamp
            End Get
            Set(value As System.DateTime)
                If Not Object.Equals(_dateStamp, value) Then
                    ChangeTracker.RecordOriginalValue("DateStamp", _dateStamp)
                    _dateStamp = value
                    OnPropertyChanged("DateStamp")
                End If
            End Set
        End Property
        Private _dateStamp As System.DateTime

        <DataMember()>
        Public Property ScheduledTime() As System.Nullable(Of System.DateTime)
            Get
                Return _scheduledTime
            End Get
            Set(value As System.Nullable(Of System.DateTime))
                If Not Object.Equals(_scheduledTime, value) Then
                    ChangeTracker.RecordOriginalValue("ScheduledTime", _scheduledTime)
                    _scheduledTime = value
                    OnPropertyChanged("ScheduledTime")
                End If
            End Set
        End Property
        Private _scheduledTime As System.Nullable(Of System.DateTime)

        <DataMember()>
        Public Property Completed() As System.Nullable(Of System.DateTime)
            Get
                Return _completed
            End Get
            Set(value As System.Nullable(Of System.DateTime))
                If Not Object.Equals(_completed, value) Then
                    ChangeTracker.RecordOriginalValue("Completed", _completed)
                    _completed = value
                    OnPropertyChanged("Completed")
                End If
            End Set
        End Property
        Private _completed As System.Nullable(Of System.DateTime)

        <DataMember()>
        Public Property Subject() As String
            Get
                Return _subject
            End Get
            Set(value As String)
                If Not Object.Equals(_subject, value) Then
                    ChangeTracker.RecordOriginalValue("Subject", _subject)
                    _subject = value
                    OnPropertyChanged("Subject")
                End If
            End Set
        End Property
        Private _subject As String

        <DataMember()>
        Public Property Notes() As String
            Get
                Return _notes
            End Get
            Set(value As String)
                If Not Object.Equals(_notes, value) Then
                    ChangeTracker.RecordOriginalValue("Notes", _notes)
                    _notes = value
                    OnPropertyChanged("Notes")
                End If
            End Set
        End Property
        Private _notes As String

        <DataMember()>
        Public Property ContactID() As System.Guid
            Get
                Return _contactID
            End Get
            Set(value As System.Guid)
                ' The same key-versus-navigation check as UserID. Clearing tblContactByContactID
                ' does not reset ContactID, so the new value assigned next is the one that stays.
                If Not Object.Equals(_contactID, value) Then
                    ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                    If Not IsDeserializing Then
                        If Me.tblContactByContactID IsNot Nothing AndAlso Not Object.Equals(Me.tblContactByContactID.ContactID, value) Then
                            Me.tblContactByContactID = Nothing
                        End If
                    End If
                    _contactID = value
                    OnPropertyChanged("ContactID")
                End If
            End Set
        End Property
        Private _contactID As System.Guid

        <DataMember()>
        Public Property Annotation() As String
            Get
                Return _annotation
            End Get
            Set(value As String)
                If Not Object.Equals(_annotation, value) Then
                    ChangeTracker.RecordOriginalValue("Annotation", _annotation)
                    _annotation = value
                    OnPropertyChanged("Annotation")
                End If
            End Set
        End Property
        Private _annotation As String

        ''' <summary>
        ''' Holds a ContactActivityTypeEnum code. Every code the enum defines, up to 22, fits in a
        ''' Byte.
        ''' </summary>
        <DataMember()>
        Public Property ContactActivityType() As System.Byte
            Get
                Return _contactActivityType
            End Get
            Set(value As System.Byte)
                If Not Object.Equals(_contactActivityType, value) Then
                    ChangeTracker.RecordOriginalValue("ContactActivityType", _contactActivityType)
                    _contactActivityType = value
                    OnPropertyChanged("ContactActivityType")
                End If
            End Set
        End Property
        Private _contactActivityType As System.Byte

        <DataMember()>
        Public Property Attachment() As System.Boolean
            Get
                Return _attachment
            End Get
            Set(value As System.Boolean)
                If Not Object.Equals(_attachment, value) Then
                    ChangeTracker.RecordOriginalValue("Attachment", _attachment)
                    _attachment = value
                    OnPropertyChanged("Attachment")
                End If
            End Set
        End Property
        Private _attachment As System.Boolean

        <DataMember()>
        Public Property Recipient() As System.Nullable(Of System.Guid)
            Get
                Return _recipient
            End Get
            Set(value As System.Nullable(Of System.Guid))
                ' Comparing Nothing with a value works here: Object.Equals treats a null Nullable
                ' as Nothing.
                If Not Object.Equals(_recipient, value) Then
                    ChangeTracker.RecordOriginalValue("Recipient", _recipient)
                    If Not IsDeserializing Then
                        ' A Guid value boxed out of the Nullable compares equal to the contact's
                        ' ContactID, while a null value never does, so assigning no value always
                        ' drops a loaded recipient.
                        If Me.tblContactByRecipient IsNot Nothing AndAlso Not Object.Equals(Me.tblContactByRecipient.ContactID, value) Then
                            ' Clearing the recipient runs FixuptblContactByRecipient, which sets
                            ' Recipient to no value from inside this setter. That inner call
                            ' records and raises its own change, and then this setter assigns
                            ' value over it, so value is what remains.
                            Me.tblContactByRecipient = Nothing
                        End If
                    End If
                    _recipient = value
                    OnPropertyChanged("Recipient")
                End If
            End Set
        End Property
        Private _recipient As System.Nullable(Of System.Guid)

        <DataMember()>
        Public Property Email() As String
            Get
                Return _email
            End Get
            Set(value As String)
                If Not Object.Equals(_email, value) Then
                    ChangeTracker.RecordOriginalValue("Email", _email)
                    _email = value
                    OnPropertyChanged("Email")
                End If
            End Set
        End Property
        Private _email As String

        <DataMember()>
        Public Property CCMail() As String
            Get
                Return _cCMail
            End Get
            Set(value As String)
                If Not Object.Equals(_cCMail, value) Then
                    ChangeTracker.RecordOriginalValue("CCMail", _cCMail)
                    _cCMail = value
                    OnPropertyChanged("CCMail")
                End If
            End Set
        End Property
        Private _cCMail As String

        <DataMember()>
        Public Property BCCMail() As String
            Get
                Return _bCCMail
            End Get
            Set(value As String)
                If Not Object.Equals(_bCCMail, value) Then
                    ChangeTracker.RecordOriginalValue("BCCMail", _bCCMail)
                    _bCCMail = value
                    OnPropertyChanged("BCCMail")
                End If
            End Set
        End Property
        Private _bCCMail As String

        <DataMember()>
        Public Property SMSNo() As String
            Get
                Return _sMSNo
            End Get
            Set(value As String)
                If Not Object.Equals(_sMSNo, value) Then
                    ChangeTracker.RecordOriginalValue("SMSNo", _sMSNo)
                    _sMSNo = value
                    OnPropertyChanged("SMSNo")
                End If
            End Set
        End Property
        Private _sMSNo As String

        <DataMember()>
        Public Property DeliveryStatus() As String
            Get
                Return _deliveryStatus
            End Get
            Set(value As String)
                If Not Object.Equals(_deliveryStatus, value) Then
                    ChangeTracker.RecordOriginalValue("DeliveryStatus", _deliveryStatus)
                    _deliveryStatus = value
                    OnPropertyChanged("DeliveryStatus")
                End If
            End Set
        End Property
        Private _deliveryStatus As String

        <DataMember()>
        Public Property ErrorMessage() As String
            Get
                Return _errorMessage
            End Get
            Set(value As String)
                If Not Object.Equals(_errorMessage, value) Then
                    ChangeTracker.RecordOriginalValue("ErrorMessage", _errorMessage)
                    _errorMessage = value
                    OnPropertyChanged("ErrorMessage")
                End If
            End Set
        End Property
        Private _errorMessage As String

        <DataMember()>
        Public Property SMSMessageID() As System.Int32
            Get
                Return _sMSMessageID
            End Get
            Set(value As System.Int32)
                If Not Object.Equals(_sMSMessageID, value) Then
                    ChangeTracker.RecordOriginalValue("SMSMessageID", _sMSMessageID)
                    _sMSMessageID = value
                    OnPropertyChanged("SMSMessageID")
                End If
            End Set
        End Property
        Private _sMSMessageID As System.Int32

        <DataMember()>
        Public Property HTML() As String
            Get
                Return _hTML
            End Get
            Set(value As String)
                If Not Object.Equals(_hTML, value) Then
                    ChangeTracker.RecordOriginalValue("HTML", _hTML)
                    _hTML = value
                    OnPropertyChanged("HTML")
                End If
            End Set
        End Property
        Private _hTML As String

        <DataMember()>
        Public Property Updated() As System.Nullable(Of System.DateTime)
            Get
                Return _updated
            End Get
            Set(value As System.Nullable(Of System.DateTime))
                If Not Object.Equals(_updated, value) Then
                    ChangeTracker.RecordOriginalValue("Updated", _updated)
                    _updated = value
                    OnPropertyChanged("Updated")
                End If
            End Set
        End Property
        Private _updated As System.Nullable(Of System.DateTime)

#End Region
#Region "Navigation Properties"

        ''' <summary>
        ''' Created lazily with the fixup handler attached, so a caller never sees Nothing, and
        ''' items added before any save still get their back-reference set.
        ''' </summary>
        <DataMember()>
        Public Property tblContactActivityAttachments() As TrackableCollection(Of tblContactActivityAttachment)
            Get
                If _tblContactActivityAttachments Is Nothing Then
                    _tblContactActivityAttachments = New TrackableCollection(Of tblContactActivityAttachment)
                    AddHandler _tblContactActivityAttachments.CollectionChanged, AddressOf FixuptblContactActivityAttachments
                End If
                Return _tblContactActivityAttachments
            End Get
            Set(value As TrackableCollection(Of tblContactActivityAttachment))
                ' A whole new collection can be assigned only while tracking is off, such as
                ' during deserialization. The handler is moved from the old collection to the new
                ' one so that only the current collection drives fixups.
                If Not Object.ReferenceEquals(_tblContactActivityAttachments, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblContactActivityAttachments IsNot Nothing Then
                        RemoveHandler _tblContactActivityAttachments.CollectionChanged, AddressOf FixuptblContactActivityAttachments
                    End If
                    _tblContactActivityAttachments = value
                    If _tblContactActivityAttachments IsNot Nothing Then
                        AddHandler _tblContactActivityAttachments.CollectionChanged, AddressOf FixuptblContactActivityAttachments
                    End If
                    OnNavigationPropertyChanged("tblContactActivityAttachments")
                End If
            End Set
        End Property
        Private _tblContactActivityAttachments As TrackableCollection(Of tblContactActivityAttachment)

        <DataMember()>
        Public Property tblContactByContactID() As tblContact
            Get
                Return _tblContactByContactID
            End Get
            Set(value As tblContact)
                ' The field is set before the fixup runs, because FixuptblContactByContactID reads
                ' the new parent through the property and gets the old one from previousValue.
                If Not Object.ReferenceEquals(_tblContactByContactID, value) Then
                    Dim previousValue As tblContact = _tblContactByContactID
                    _tblContactByContactID = value
                    FixuptblContactByContactID(previousValue)
                    OnNavigationPropertyChanged("tblContactByContactID")
                End If
            End Set
        End Property
        Private _tblContactByContactID As tblContact

        <DataMember()>
        Public Property tblContactByRecipient() As tblContact
            Get
                Return _tblContactByRecipient
            End Get
            Set(value As tblContact)
                If Not Object.ReferenceEquals(_tblContactByRecipient, value) Then
                    Dim previousValue As tblContact = _tblContactByRecipient
                    _tblContactByRecipient = value
                    FixuptblContactByRecipient(previousValue)
                    OnNavigationPropertyChanged("tblContactByRecipient")
                End If
            End Set
        End Property
        Private _tblContactByRecipient As tblContact

        <DataMember()>
        Public Property tblUser() As tblUser
            Get
                Return _tblUser
            End Get
            Set(value As tblUser)
                If Not Object.ReferenceEquals(_tblUser, value) Then
                    Dim previousValue As tblUser = _tblUser
                    _tblUser = value
                    FixuptblUser(previousValue)
                    OnNavigationPropertyChanged("tblUser")
                End If
            End Set
        End Property
        Private _tblUser As tblUser

#End Region
#Region "ChangeTracking"

        ''' <summary>
        ''' Added and Deleted states are kept, so a new object stays an insert and a deleted one
        ''' stays a delete. Any other state, such as Unchanged, becomes Modified.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes raise PropertyChanged but leave the state as it is. The state changes
        ''' only when a fixup sets a key property such as ContactID, whose setter goes through
        ''' OnPropertyChanged.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Created lazily so it is never Nothing. The setter, which DataContractSerializer uses
        ''' when it restores the tracker, moves the state-changing handler to the new tracker so
        ''' that deletion still clears the relationships.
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
            Set(value As ObjectChangeTracker)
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
        ''' NonSerialized affects only the Serializable path. The DataContract path serializes the
        ''' tracker through the ChangeTracker property.
        ''' </summary>
        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Moving to Deleted detaches this activity from its parents and attachments before the
            ' state change completes.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' DataContractSerializer calls this before it fills any member, so every setter and fixup
        ''' sees IsDeserializing as True while the graph is only partly built.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' The flag is lowered before tracking is enabled, so edits made after loading run
            ' fixups and are recorded.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each navigation set to Nothing runs its fixup, which takes this activity out of the
        ''' parent's collection and records the old parent. Clearing the recipient also sets
        ''' Recipient to no value, while ContactID and UserID keep their values.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblContactActivityAttachments.Clear()
            Me.tblContactByContactID = Nothing
            Me.tblContactByRecipient = Nothing
            Me.tblUser = Nothing
        End Sub

#End Region
#Region "Association Fixup"

        ''' <summary>
        ''' Keeps the link both ways. The activity leaves the old contact's
        ''' tblContactActivityByContactID, joins the new contact's list and copies its key into
        ''' ContactID. Setting it to Nothing leaves ContactID as it was.
        ''' </summary>
        Private Sub FixuptblContactByContactID(previousValue As tblContact)
            If IsDeserializing Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblContactActivityByContactID.Contains(Me)) Then
                previousValue.tblContactActivityByContactID.Remove(Me)
            End If

            If (Me.tblContactByContactID IsNot Nothing) Then
                ' The Contains check stops the activity being added twice when the contact's own
                ' collection handling sets this reference back.
                If (Not Me.tblContactByContactID.tblContactActivityByContactID.Contains(Me)) Then
                    Me.tblContactByContactID.tblContactActivityByContactID.Add(Me)
                End If

                Me.ContactID = Me.tblContactByContactID.ContactID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the original value held for this navigation is the contact just assigned, the
                ' change has been undone, so the entry is removed. For example, going from A to B
                ' records A, and going back from B to A finds A and removes the entry. Otherwise
                ' the previous contact is recorded as the original.
                If ChangeTracker.OriginalValues.ContainsKey("tblContactByContactID") AndAlso (ChangeTracker.OriginalValues("tblContactByContactID") Is Me.tblContactByContactID) Then
                    ChangeTracker.OriginalValues.Remove("tblContactByContactID")
                Else
                    ChangeTracker.RecordOriginalValue("tblContactByContactID", previousValue)
                End If
                ' A parent linked to a tracked activity is itself put under tracking, so its later
                ' changes are recorded as well.
                If (Me.tblContactByContactID IsNot Nothing AndAlso Not Me.tblContactByContactID.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblContactByContactID.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Works like FixuptblContactByContactID but for the recipient link, and because Recipient
        ''' can hold no value, clearing the navigation also clears the key unless skipKeys is True.
        ''' Nothing in this class passes skipKeys.
        ''' </summary>
        Private Sub FixuptblContactByRecipient(previousValue As tblContact, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblContactActivityByRecipient.Contains(Me)) Then
                previousValue.tblContactActivityByRecipient.Remove(Me)
            End If

            If (Me.tblContactByRecipient IsNot Nothing) Then
                If (Not Me.tblContactByRecipient.tblContactActivityByRecipient.Contains(Me)) Then
                    Me.tblContactByRecipient.tblContactActivityByRecipient.Add(Me)
                End If

                Me.Recipient = Me.tblContactByRecipient.ContactID
            ElseIf (Not skipKeys) Then
                Me.Recipient = New Guid?()
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblContactByRecipient") AndAlso (ChangeTracker.OriginalValues("tblContactByRecipient") Is Me.tblContactByRecipient) Then
                    ChangeTracker.OriginalValues.Remove("tblContactByRecipient")
                Else
                    ChangeTracker.RecordOriginalValue("tblContactByRecipient", previousValue)
                End If
                If (Me.tblContactByRecipient IsNot Nothing AndAlso Not Me.tblContactByRecipient.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblContactByRecipient.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' The same pattern for the user: the activity moves from the old user's
        ''' tblContactActivities to the new user's list, and UserID is copied from the new user.
        ''' Clearing the user keeps UserID.
        ''' </summary>
        Private Sub FixuptblUser(previousValue As tblUser)
            If IsDeserializing Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblContactActivities.Contains(Me)) Then
                previousValue.tblContactActivities.Remove(Me)
            End If

            If (Me.tblUser IsNot Nothing) Then
                If (Not Me.tblUser.tblContactActivities.Contains(Me)) Then
                    Me.tblUser.tblContactActivities.Add(Me)
                End If

                Me.UserID = Me.tblUser.UserID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblUser") AndAlso (ChangeTracker.OriginalValues("tblUser") Is Me.tblUser) Then
                    ChangeTracker.OriginalValues.Remove("tblUser")
                Else
                    ChangeTracker.RecordOriginalValue("tblUser", previousValue)
                End If
                If (Me.tblUser IsNot Nothing AndAlso Not Me.tblUser.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblUser.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs on every CollectionChanged of the attachment collection, including removals made by
        ''' Clear in ClearNavigationProperties, and does nothing while deserializing.
        ''' </summary>
        Private Sub FixuptblContactActivityAttachments(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If (e.NewItems IsNot Nothing) Then
                For Each item As tblContactActivityAttachment In e.NewItems
                    ' The back-reference is set even when tracking is off, so attachments added to
                    ' an untracked activity still point at it.
                    item.tblContactActivity = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' The addition is recorded only after the attachment's own tracking has
                        ' started, so both sides keep a record of the link.
                        ChangeTracker.RecordAdditionToCollectionProperties("tblContactActivityAttachments", item)
                    End If
                Next
            End If

            If (e.OldItems IsNot Nothing) Then
                For Each item As tblContactActivityAttachment In e.OldItems
                    ' The back-reference is cleared only if it still points here. An attachment
                    ' that has already been moved to another activity keeps its new parent.
                    If ReferenceEquals(item.tblContactActivity, Me) Then
                        item.tblContactActivity = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblContactActivityAttachments", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
