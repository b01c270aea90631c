' Stores one publishing profile for a contact as a self-tracking entity: how a document key is
' published and whether a text notification is sent. The profile is linked to a contact by a
' nullable ContactID and by the tblContact navigation. Primitive setters record old values with
' the ObjectChangeTracker and mark the object Modified. The navigation setter runs
' FixuptblContact, which moves the profile between contacts' tblContactPublishProfiles collections
' and writes the foreign key, clearing it when the contact is removed. Deserialization callbacks
' pause this fix-up and then turn tracking on for the result, which Clone relies on.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Data.Entity
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports Tortenix.Manager.DataObject

Namespace Models
    ''' <summary>
    ''' IsReference:=True keeps the cycle between a profile, its contact and that contact's profile
    ''' collection serializable with the DataContractSerializer; KnownType admits the contact type
    ''' into the graph.
    ''' </summary>
    <DataContract(IsReference:=True)>
    <Serializable()>
    <KnownType(GetType(tblContact))>
    Public Class tblContactPublishProfile
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        ''' <summary>
        ''' Primary key, read by EntityKey; the constructor never assigns it, so a new profile's key
        ''' is Guid.Empty until a caller sets one.
        ''' </summary>
        Private _contactPublishProfile As Guid
        <DataMember()>
        Public Property ContactPublishProfile As Guid
            Get
                Return _contactPublishProfile
            End Get
            Set(ByVal value As Guid)
                If Object.Equals(_contactPublishProfile, value) Then Return
                ' While tracking is enabled, only an Added profile may get a new key; assigning
                ' the current key returns at the line above without reaching this check.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then Throw New InvalidOperationException("The property '" & "ContactPublishProfile" & "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                _contactPublishProfile = value
                OnPropertyChanged("ContactPublishProfile")
            End Set
        End Property

        ''' <summary>
        ''' Nullable, so a profile can exist without a contact; Nothing and Guid.Empty are different
        ''' values here.
        ''' </summary>
        Private _contactID As Nullable(Of Guid)
        <DataMember()>
        Public Property ContactID As Nullable(Of Guid)
            Get
                Return _contactID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If Object.Equals(_contactID, value) Then Return
                ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                If Not IsDeserializing Then
                    ' A Nothing value does not match a contact's key, so setting ContactID to
                    ' Nothing also drops the loaded contact, unless that contact's own key is
                    ' Nothing too.
                    If tblContact IsNot Nothing AndAlso Not Object.Equals(tblContact.ContactID, value) Then
                        tblContact = Nothing
                    End If
                End If
                ' When the navigation was cleared above, FixuptblContact has already set ContactID
                ' to Nothing through this setter. For example, with contact A loaded and value X:
                ' the old key is recorded, clearing tblContact re-enters here with Nothing, which
                ' is stored, then this line stores X, so X is what remains.
                _contactID = value
                OnPropertyChanged("ContactID")
            End Set
        End Property

        Private _documentKey As String
        <DataMember()>
        Public Property DocumentKey As String
            Get
                Return _documentKey
            End Get
            Set(ByVal value As String)
                If Object.Equals(_documentKey, value) Then Return
                ChangeTracker.RecordOriginalValue("DocumentKey", _documentKey)
                _documentKey = value
                OnPropertyChanged("DocumentKey")
            End Set
        End Property

        Private _publishMethod As Byte
        <DataMember()>
        Public Property PublishMethod As Byte
            Get
                Return _publishMethod
            End Get
            Set(ByVal value As Byte)
                If Object.Equals(_publishMethod, value) Then Return
                ChangeTracker.RecordOriginalValue("PublishMethod", _publishMethod)
                _publishMethod = value
                OnPropertyChanged("PublishMethod")
            End Set
        End Property

        Private _textNotification As Boolean
        <DataMember()>
        Public Property TextNotification As Boolean
            Get
                Return _textNotification
            End Get
            Set(ByVal value As Boolean)
                If Object.Equals(_textNotification, value) Then Return
                ChangeTracker.RecordOriginalValue("TextNotification", _textNotification)
                _textNotification = value
                OnPropertyChanged("TextNotification")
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
                ' Only a different instance starts the fix-up, and the field is updated first so
                ' FixuptblContact reads the new contact through the property.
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
            ' A pending insert or delete keeps its state; other states become Modified.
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
        ''' NonSerialized hides the field from binary serialization, while the DataMember property
        ''' carries the tracker for the DataContractSerializer.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker _
            Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Lazily created, so every read returns a tracker that already reports state
                ' changes to this object.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' Moving the handler between trackers keeps a replaced tracker from clearing this
                ' profile's navigation.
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
            ' Becoming Deleted clears the contact link, so the profile leaves the contact's
            ' collection and its ContactID becomes Nothing.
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
            ' Lets the ContactID setter and FixuptblContact skip link fixing while members arrive
            ' one by one.
            Me.IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = False
            ' Deserialized profiles, including Clone copies, start with tracking enabled.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            tblContact = Nothing
        End Sub
#End Region

#Region "Parent Tracker"

        ''' <summary>
        ''' skipKeys is False in the only call here, from the tblContact setter, so removing the
        ''' contact always clears the foreign key.
        ''' </summary>
        Private Sub FixuptblContact(ByVal previousValue As tblContact, Optional ByVal skipKeys As Boolean = False)
            If Me.IsDeserializing Then Return
            If previousValue IsNot Nothing AndAlso previousValue.tblContactPublishProfiles.Contains(Me) Then
                previousValue.tblContactPublishProfiles.Remove(Me)
            End If

            If tblContact IsNot Nothing Then
                ' Contains stops the profile from being added twice to the same contact.
                If Not tblContact.tblContactPublishProfiles.Contains(Me) Then
                    tblContact.tblContactPublishProfiles.Add(Me)
                End If

                ' The navigation already holds this contact, so the ContactID setter finds
                ' matching keys and leaves it in place.
                ContactID = tblContact.ContactID
            ElseIf Not skipKeys Then
                ' With no contact, the foreign key is set to Nothing rather than Guid.Empty, so
                ' the key and the navigation both say the profile has no contact.
                ContactID = Nothing

            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Returning to the contact stored as the original removes the recorded change;
                ' otherwise the previous contact, possibly Nothing, is recorded.
                If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                ' A newly linked contact that is not being tracked has StartTracking called on it.
                If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                    tblContact.StartTracking()
                End If
            End If
        End Sub

#End Region

#Region "Dynamic Object Overrides"

        ''' <summary>
        ''' ContactID = Guid.Empty changes the field from Nothing to Guid.Empty, and DocumentKey =
        ''' "" changes it from Nothing; PublishMethod = 0 and TextNotification = False equal the
        ''' defaults and return early.
        ''' </summary>
        Public Sub New()
            ContactID = Guid.Empty
            DocumentKey = ""
            PublishMethod = 0
            TextNotification = False

        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me.ContactPublishProfile
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Contact Publish Profile"
        End Function

        ''' <summary>
        ''' A new list each call; the key ContactPublishProfile and the navigation are not included.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim DataboundProperties As New List(Of String)

            DataboundProperties.Add("ContactID")
            DataboundProperties.Add("DocumentKey")
            DataboundProperties.Add("PublishMethod")
            DataboundProperties.Add("TextNotification")

            Return DataboundProperties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Case-insensitive match on the foreign key name; other names give Nothing, and a
            ' Nothing argument throws at ToLower.
            Select Case ForeignKeyPropertyName.ToLower
                Case "contactid"
                    Return GetType(tblContact)
            End Select

            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            ' Matches the tblContact collection name used in FixuptblContact.
            Return "tblContactPublishProfiles"
        End Function

        ''' <summary>
        ''' Returns False for every entity, since the profile holds no child collections; Nothing
        ''' throws at GetType.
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
        ''' Copies the profile by writing it to memory with a DataContractSerializer and reading it
        ''' back; the copy keeps the same key because the constructor is not run, and it carries a
        ''' copied tracker and contact graph.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim dcs As New DataContractSerializer(GetType(tblContactPublishProfile))

            Using ms As New IO.MemoryStream
                dcs.WriteObject(ms, Me)
                ' Rewinds the stream so ReadObject reads from the start of what was written.
                ms.Position = 0
                Return CType(dcs.ReadObject(ms), tblContactPublishProfile)
            End Using
        End Function

#End Region

    End Class

End Namespace
