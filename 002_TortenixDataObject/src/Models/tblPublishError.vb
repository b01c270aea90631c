' Defines a change-tracked, serializable entity that stores mail addressing fields, an error
' message and a timestamp, and links to one contact and one user. Scalar setters skip unchanged
' values, pass the old value to the ObjectChangeTracker and mark the object Modified. Foreign-key
' setters also drop a linked parent whose key no longer matches. Navigation setters run a fixup
' routine that moves the entity between the parents' tblPublishErrors collections, copies the
' parent key into the foreign key and records the previous parent. Between the OnDeserializing and
' OnDeserialized callbacks a flag suppresses that fixup, and tracking is switched on once the
' object is rebuilt.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject
Imports Newtonsoft.Json



Namespace Models

    ''' <summary>
    ''' IsReference:=True makes the data contract serializer write each object once and refer to it
    ''' afterwards, so the cycle between this entity and a parent that lists it in tblPublishErrors
    ''' can be serialized. KnownType admits the two parent types into the same graph.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblContact))>
    <KnownType(GetType(tblUser))>
    Public Class tblPublishError
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Backing field of the entity key; its setter rejects changes once the object is tracked
        ''' and no longer in the Added state.
        ''' </summary>
        Private _publishErrorID As Guid
        Private _contactID As Guid
        Private _mailTo As String
        Private _mailCC As String
        Private _mailBCC As String
        Private _mailSubject As String
        Private _fromEmail As String
        Private _userID As Guid
        Private _errorMessage As String
        Private _publishDateTime As DateTime

#Region "Key property"

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _publishErrorID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

            Return "Publish Error"

        End Function

        ''' <summary>
        ''' Builds a new list on each call, so a caller may modify it freely. The key PublishErrorID
        ''' and the navigation properties are left out; only the nine scalar columns are listed, in
        ''' declaration order.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim oList As New List(Of String)
            oList.Add("ContactID")
            oList.Add("MailTo")
            oList.Add("MailCC")
            oList.Add("MailBCC")
            oList.Add("MailSubject")
            oList.Add("FromEmail")
            oList.Add("UserID")
            oList.Add("ErrorMessage")
            oList.Add("PublishDateTime")
            Return oList
        End Function

        ''' <summary>
        ''' The match ignores case, so "ContactID" and "contactid" both give tblContact. Any other
        ''' name returns Nothing, and a Nothing argument throws NullReferenceException at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "contactid"
                    Return GetType(tblContact)
                Case "userid"
                    Return GetType(tblUser)
            End Select

            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblPublishErrors"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType
            Return False

        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType
            Return False
        End Function

        ''' <summary>
        ''' Deep-copies by writing the object graph to memory with DataContractSerializer and
        ''' reading it back. The copy brings along every DataMember, including the linked parents
        ''' and the change tracker, and OnDeserializedMethod enables tracking on it.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim dcs As New DataContractSerializer(GetType(tblPublishError))
            Using mem As New System.IO.MemoryStream
                dcs.WriteObject(mem, Me)
                ' The stream has to be rewound after writing; otherwise ReadObject starts at the
                ' end and finds no data.
                mem.Position = 0
                Return DirectCast(dcs.ReadObject(mem), tblPublishError)
            End Using

        End Function

#End Region

#Region "Primitive Properties"

        <DataMember()>
        Public Property PublishErrorID() As Guid


            Get
                Return _publishErrorID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_publishErrorID, value) Then
                    ' Only an untracked object or one still in the Added state may take a new key;
                    ' for example, a key change on a tracked entity in the Modified state throws
                    ' InvalidOperationException before anything is assigned.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'PublishErrorID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If

                    _publishErrorID = value
                    OnPropertyChanged("PublishErrorID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ContactID() As Guid

            Get
                Return _contactID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_contactID, value) Then
                    ' The old value is recorded before the linked contact is checked, so the
                    ' tracker sees the key as it was before this change.
                    ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                    If Not IsDeserializing Then
                        ' A contact whose key differs from the new value is unlinked, which runs
                        ' FixuptblContact and takes this entity out of that contact's
                        ' tblPublishErrors. When FixuptblContact itself sets ContactID to the
                        ' contact's own key, the keys match and the link just made is kept.
                        If tblContact IsNot Nothing AndAlso Not Object.Equals(tblContact.ContactID, value) Then
                            tblContact = Nothing
                        End If
                    End If
                    _contactID = value
                    OnPropertyChanged("ContactID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property MailTo() As String

            Get
                Return _mailTo
            End Get
            Set(value As String)
                If Not Object.Equals(_mailTo, value) Then
                    ChangeTracker.RecordOriginalValue("MailTo", _mailTo)
                    _mailTo = value
                    OnPropertyChanged("MailTo")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property MailCC() As String

            Get
                Return _mailCC
            End Get
            Set(value As String)
                If Not Object.Equals(_mailCC, value) Then
                    ChangeTracker.RecordOriginalValue("MailCC", _mailCC)
                    _mailCC = value
                    OnPropertyChanged("MailCC")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property MailBCC() As String

            Get
                Return _mailBCC
            End Get
            Set(value As String)
                If Not Object.Equals(_mailBCC, value) Then
                    ChangeTracker.RecordOriginalValue("MailBCC", _mailBCC)
                    _mailBCC = value
                    OnPropertyChanged("MailBCC")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property MailSubject() As String

            Get
                Return _mailSubject
            End Get
            Set(value As String)
                If Not Object.Equals(_mailSubject, value) Then
                    ChangeTracker.RecordOriginalValue("MailSubject", _mailSubject)
                    _mailSubject = value
                    OnPropertyChanged("MailSubject")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property FromEmail() As String

            Get
                Return _fromEmail
            End Get
            Set(value As String)
                If Not Object.Equals(_fromEmail, value) Then
                    ChangeTracker.RecordOriginalValue("FromEmail", _fromEmail)
                    _fromEmail = value
                    OnPropertyChanged("FromEmail")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UserID() As Guid

            Get
                Return _userID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_userID, value) Then
                    ChangeTracker.RecordOriginalValue("UserID", _userID)
                    If Not IsDeserializing Then
                        If tblUser IsNot Nothing AndAlso Not Object.Equals(tblUser.UserID, value) Then
                            tblUser = Nothing
                        End If
                    End If
                    _userID = value
                    OnPropertyChanged("UserID")
                End If
            End Set
        End Property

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

        ''' <summary>
        ''' Object.Equals on DateTime compares ticks only, so two values at the same tick but with a
        ''' different DateTimeKind count as equal and record no change.
        ''' </summary>
        <DataMember()>
        Public Property PublishDateTime() As DateTime

            Get
                Return _publishDateTime
            End Get
            Set(value As DateTime)
                If Not Object.Equals(_publishDateTime, value) Then
                    ChangeTracker.RecordOriginalValue("PublishDateTime", _publishDateTime)
                    _publishDateTime = value
                    OnPropertyChanged("PublishDateTime")
                End If
            End Set
        End Property


#End Region

#Region "Navigation Properties"

        ''' <summary>
        ''' ReferenceEquals is used, so assigning a different instance that carries the same
        ''' ContactID still runs the fixup and moves the entity between collections.
        ''' </summary>
        <DataMember()>
        Public Property tblContact As tblContact
            Get
                Return _tblContact
            End Get
            Set(value As tblContact)
                If Not ReferenceEquals(_tblContact, value) Then
                    Dim previousValue = _tblContact
                    _tblContact = value
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property
        Private _tblContact As tblContact

        <DataMember()>
        Public Property tblUser As tblUser
            Get
                Return _tblUser
            End Get
            Set(value As tblUser)
                If Not ReferenceEquals(_tblUser, value) Then
                    Dim previousValue = _tblUser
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
        ''' Any state other than Added or Deleted becomes Modified. A new or deleted entity keeps
        ''' its state, so a later save still inserts or deletes it. The event is raised in every
        ''' case.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Leaves the tracker state alone; a navigation change alters the state only through the
        ''' foreign-key setter that the fixup calls.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Created lazily on first read, so every setter that touches ChangeTracker can rely on a
        ''' non-null tracker. The deleted-state handler is attached at creation.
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
                ' The handler is detached from the old tracker first, so a replaced tracker can no
                ' longer clear this entity's navigation properties.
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
        ''' NonSerialized affects only formatters driven by the Serializable attribute; the data
        ''' contract serializer still carries the tracker through the DataMember property above.
        ''' </summary>
        <NonSerialized()> Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' When the tracker moves to Deleted, both parent links are cleared, and their fixups
        ''' remove this entity from the parents' collections.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Runs before any member is read back, so the setters that follow see IsDeserializing as
        ''' True and leave parent collections and foreign keys alone.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Tracking is switched on only after every member has been restored, so the restored
        ''' values are not recorded as changes.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            Me.tblContact = Nothing
            Me.tblUser = Nothing
        End Sub

#End Region

#Region "Associations"

        ''' <summary>
        ''' Keeps both sides of the contact link consistent. The entity leaves the previous
        ''' contact's collection, joins the new one once, and takes the contact's key as ContactID.
        ''' </summary>
        Private Sub FixuptblContact(previousValue As tblContact)
            ' During deserialization the parent may still be half built, and the serializer
            ' restores both sides of the link itself, so nothing is touched here.
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPublishErrors.Contains(Me) Then
                previousValue.tblPublishErrors.Remove(Me)
            End If

            If tblContact IsNot Nothing Then
                If Not tblContact.tblPublishErrors.Contains(Me) Then
                    tblContact.tblPublishErrors.Add(Me)
                End If

                ' Example: linking a contact whose ContactID differs from the current value sends
                ' it through the ContactID setter, which records the old key and marks the entity
                ' Modified.
                ContactID = tblContact.ContactID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the stored original contact is the very instance now linked, the change has
                ' been undone and the entry is dropped; otherwise the previous contact is passed
                ' to RecordOriginalValue.
                If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                ' A newly linked contact that is not yet tracked is started, so changes on that
                ' side are tracked as well.
                If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                    tblContact.StartTracking()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Applies the same steps as FixuptblContact to the user link: tblPublishErrors membership,
        ''' UserID, the original-value entry and the user's tracking.
        ''' </summary>
        Private Sub FixuptblUser(previousValue As tblUser)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPublishErrors.Contains(Me) Then
                previousValue.tblPublishErrors.Remove(Me)
            End If

            If tblUser IsNot Nothing Then
                If Not tblUser.tblPublishErrors.Contains(Me) Then
                    tblUser.tblPublishErrors.Add(Me)
                End If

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


#End Region

    End Class

End Namespace
