' Stores one document file attached to a contact as a self-tracking entity. Each primitive setter
' ignores assignments that change nothing, passes the old value to its ObjectChangeTracker, then
' marks the object Modified and raises PropertyChanged. The tblContact navigation and the
' ContactID foreign key are kept in step both ways: setting the navigation runs FixuptblContact,
' which moves this object between contacts' tblContactDocuments collections and copies the
' contact's key, and setting a ContactID the loaded contact does not have drops that contact.
' Deserialization callbacks hold off this fix-up until the graph is read, then turn tracking on,
' and Clone depends on that path.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Data.Entity
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports Tortenix.Manager.DataObject

Namespace Models
    ''' <summary>
    ''' IsReference:=True lets the DataContractSerializer write a shared object once and point back
    ''' to it, which the cycle between this document, its tblContact and that contact's
    ''' tblContactDocuments needs; KnownType admits the contact type into the graph.
    ''' </summary>
    <DataContract(IsReference:=True)>
    <Serializable()>
    <KnownType(GetType(tblContact))>
    Public Class tblContactDocument
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        Private _contactDocumentID As Guid
        <DataMember()>
        Public Property ContactDocumentID As Guid
            Get
                Return _contactDocumentID
            End Get
            Set(ByVal value As Guid)
                ' Assigning the current value returns here, so it neither throws, marks the object
                ' Modified nor raises PropertyChanged.
                If Object.Equals(_contactDocumentID, value) Then Return
                ' While tracking is enabled, only an Added object may get a new key, so a tracked
                ' row keeps the identity EntityKey reports.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then Throw New InvalidOperationException("The property '" & "ContactDocumentID" & "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                _contactDocumentID = value
                OnPropertyChanged("ContactDocumentID")
            End Set
        End Property

        Private _contactID As Guid
        <DataMember()>
        Public Property ContactID As Guid
            Get
                Return _contactID
            End Get
            Set(ByVal value As Guid)
                If Object.Equals(_contactID, value) Then Return
                ' The old key is recorded first, so it is captured even when the lines below clear
                ' the navigation.
                ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                If Not IsDeserializing Then
                    ' A loaded contact whose own ContactID differs no longer matches, so it is
                    ' cleared, which through FixuptblContact removes this document from that
                    ' contact's collection; while deserializing, the check is skipped so a
                    ' half-read graph is left alone.
                    If tblContact IsNot Nothing AndAlso Not Object.Equals(tblContact.ContactID, value) Then
                        tblContact = Nothing
                    End If
                End If
                ' Set after the navigation is cleared; FixuptblContact leaves ContactID alone when
                ' the new contact is Nothing, so the value passed in is what remains.
                _contactID = value
                OnPropertyChanged("ContactID")
            End Set
        End Property

        Private _dateStamp As Date
        <DataMember()>
        Public Property DateStamp As Date
            Get
                Return _dateStamp
            End Get
            Set(ByVal value As Date)
                If Object.Equals(_dateStamp, value) Then Return
                ChangeTracker.RecordOriginalValue("DateStamp", _dateStamp)
                _dateStamp = value
                OnPropertyChanged("DateStamp")
            End Set
        End Property

        Private _notes As String
        <DataMember()>
        Public Property Notes As String
            Get
                Return _notes
            End Get
            Set(ByVal value As String)
                If Object.Equals(_notes, value) Then Return
                ChangeTracker.RecordOriginalValue("Notes", _notes)
                _notes = value
                OnPropertyChanged("Notes")
            End Set
        End Property

        Private _contactDocument As Byte()
        <DataMember()>
        Public Property ContactDocument As Byte()
            Get
                Return _contactDocument
            End Get
            Set(ByVal value As Byte())
                ' Arrays are compared by reference: a new array with the same bytes counts as a
                ' change, while bytes edited inside the current array raise nothing and leave the
                ' state as it is.
                If _contactDocument Is value Then Return
                ChangeTracker.RecordOriginalValue("ContactDocument", _contactDocument)
                _contactDocument = value
                OnPropertyChanged("ContactDocument")
            End Set
        End Property

        Private _contactDocumentName As String
        <DataMember()>
        Public Property ContactDocumentName As String
            Get
                Return _contactDocumentName
            End Get
            Set(ByVal value As String)
                If Object.Equals(_contactDocumentName, value) Then Return
                ChangeTracker.RecordOriginalValue("ContactDocumentName", _contactDocumentName)
                _contactDocumentName = value
                OnPropertyChanged("ContactDocumentName")
            End Set
        End Property

        Private _contactDocumentType As Byte
        <DataMember()>
        Public Property ContactDocumentType As Byte
            Get
                Return _contactDocumentType
            End Get
            Set(ByVal value As Byte)
                If Object.Equals(_contactDocumentType, value) Then Return
                ChangeTracker.RecordOriginalValue("ContactDocumentType", _contactDocumentType)
                _contactDocumentType = value
                OnPropertyChanged("ContactDocumentType")
            End Set
        End Property

        Private _requiredSecurityLevel As Byte
        <DataMember()>
        Public Property RequiredSecurityLevel As Byte
            Get
                Return _requiredSecurityLevel
            End Get
            Set(ByVal value As Byte)
                If Object.Equals(_requiredSecurityLevel, value) Then Return
                ChangeTracker.RecordOriginalValue("RequiredSecurityLevel", _requiredSecurityLevel)
                _requiredSecurityLevel = value
                OnPropertyChanged("RequiredSecurityLevel")
            End Set
        End Property

#End Region

#Region "Navigation Properties"

        Private _tblContact As tblContact
        <DataMember()>
        Public Property tblContact As tblContact
            Get
                Return _tblContact
            End Get
            Set(ByVal value As tblContact)
                ' Only a different instance starts the fix-up; the field is set before
                ' FixuptblContact runs because the fix-up reads the new contact through the
                ' property and gets the old one only as previousValue.
                If Not Object.ReferenceEquals(_tblContact, value) Then
                    Dim previousValue As tblContact = _tblContact
                    _tblContact = value
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property

#End Region

#Region "Change Tracking"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Added and Deleted are kept so a pending insert or delete does not become an update;
            ' any other state, such as Unchanged, becomes Modified.
            If (Me.ChangeTracker.State <> ObjectState.Added) AndAlso (Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler _
            Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' NonSerialized keeps the field out of binary serialization, while the DataMember property
        ''' below carries the tracker for the DataContractSerializer.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker _
            Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first read, so ChangeTracker is never Nothing when read, and the
                ' state-change handler is attached to every tracker the object holds.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The handler moves from the old tracker to the new one, so a replaced tracker can
                ' no longer clear this object's navigation; assigning Nothing makes the next read
                ' create a fresh tracker.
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
            ' Marking the object Deleted clears its contact link, which takes it out of that
            ' contact's tblContactDocuments.
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

        Private _isDeserializing As Boolean
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Raised before any member is read, so the ContactID setter and FixuptblContact skip
            ' link fixing while the graph is partly built.
            Me.IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = False
            ' Every deserialized copy, including Clone results, comes back with tracking on, so
            ' afterwards its key can change only in the Added state.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            tblContact = Nothing
        End Sub
#End Region

#Region "Parent Tracker"

        Private Sub FixuptblContact(ByVal previousValue As tblContact)
            ' While deserializing, nothing is moved between collections here; the stream supplies
            ' them.
            If Me.IsDeserializing Then Return
            If previousValue IsNot Nothing AndAlso previousValue.tblContactDocuments.Contains(Me) Then
                previousValue.tblContactDocuments.Remove(Me)
            End If

            If tblContact IsNot Nothing Then
                ' Contains keeps this document from being listed twice in the same contact's
                ' collection.
                If Not tblContact.tblContactDocuments.Contains(Me) Then
                    tblContact.tblContactDocuments.Add(Me)
                End If

                ' The navigation already points at this contact, so the ContactID setter sees
                ' matching keys and does not clear it again.
                ContactID = tblContact.ContactID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Going back to the contact already stored as the original cancels the recorded
                ' change: moving from contact A to B records A, and moving from B back to A finds
                ' A stored and removes the entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                ' A newly linked contact whose tracker is off has StartTracking called on it, so
                ' both ends of the link are tracked.
                If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                    tblContact.StartTracking()
                End If
            End If
        End Sub

#End Region

#Region "Dynamic Object Overrides"

        ''' <summary>
        ''' Every assignment goes through its setter. ContactDocumentType = 0, ContactID =
        ''' Guid.Empty and ContactDocument = Nothing equal the field defaults and return at once,
        ''' while ContactDocumentName = "" changes the field because Object.Equals treats Nothing
        ''' and an empty string as different.
        ''' </summary>
        Public Sub New()
            ContactDocumentID = Guid.NewGuid
            ContactDocumentName = ""
            ContactDocumentType = 0

            ContactID = Guid.Empty
            DateStamp = Date.Now
            ContactDocument = Nothing

        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me.ContactDocumentID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Contact Document"
        End Function

        ''' <summary>
        ''' A new list on each call; the key, the ContactDocument bytes and the navigation are left
        ''' out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim DataboundProperties As New List(Of String)

            DataboundProperties.Add("ContactID")
            DataboundProperties.Add("DateStamp")
            DataboundProperties.Add("Notes")
            DataboundProperties.Add("ContactDocumentName")
            DataboundProperties.Add("ContactDocumentType")
            DataboundProperties.Add("RequiredSecurityLevel")

            Return DataboundProperties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' ToLower makes the match case-insensitive, so "ContactID" gives tblContact; any other
            ' name gives Nothing, and a Nothing argument throws at ToLower.
            Select Case ForeignKeyPropertyName.ToLower
                Case "contactid"
                    Return GetType(tblContact)
            End Select

            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            ' The same name as the tblContact collection that FixuptblContact adds to and removes
            ' from.
            Return "tblContactDocuments"
        End Function

        ''' <summary>
        ''' Returns False for every entity because this class holds no child collection; a Nothing
        ''' argument throws at GetType.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityType As Type = Entity.GetType

            Return False
        End Function

        ''' <summary>
        ''' Returns False for every entity, as above.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType As Type = Entity.GetType

            Return False
        End Function

        ''' <summary>
        ''' Deep copy by a DataContractSerializer round trip in memory: the data members, the
        ''' ChangeTracker and the reachable tblContact graph are written and read back, so the copy
        ''' shares no objects with this one. The serializer does not run the constructor, so the
        ''' copy keeps the same ContactDocumentID, and OnDeserializedMethod turns its tracking on.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim dcs As New DataContractSerializer(GetType(tblContactDocument))

            Using ms As New IO.MemoryStream
                dcs.WriteObject(ms, Me)
                ' Rewinds the stream so ReadObject starts at the data just written.
                ms.Position = 0
                Return CType(dcs.ReadObject(ms), tblContactDocument)
            End Using
        End Function

#End Region

    End Class

End Namespace
