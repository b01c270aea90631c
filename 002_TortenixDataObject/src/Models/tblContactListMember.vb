' Represents one membership row linking a contact list to a contact as a self-tracking entity,
' with name, address and phone fields kept next to the two foreign keys. The key and foreign-key
' setters hand the old value to the ObjectChangeTracker and go through OnPropertyChanged, which
' sets the tracker state to Modified. The two navigation setters pass the old reference to a Fixup
' method. That method moves this member between the parents' tblContactListMembers collections and
' copies the parent's ID into the foreign key. While a serializer fills the object,
' IsDeserializing makes the setters skip that fixup, and OnDeserializedMethod switches tracking on
' afterwards; a state change to Deleted detaches both parents.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblContactList))> _
<KnownType(GetType(tblContact))> _
Public Class tblContactListMember
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' The new key goes through the ContactListMemberID setter, so it is subject to the same
    ''' tracked-key check as any later key change.
    ''' </summary>
    Public Sub New()
        ContactListMemberID = Guid.NewGuid()
        ContactListID = Guid.Empty
        ContactID = Guid.Empty
    End Sub

	#Region "Primitive Properties"

    ''' <summary>
    ''' These name, address and phone fields are auto-properties: changing them records no original
    ''' value and raises no PropertyChanged, so they never move the tracker state to Modified.
    ''' </summary>
    <DataMember()> _
	Public Property FirstName As String

    <DataMember()> _
	Public Property LastName As String

    <DataMember()> _
	Public Property AddressLine1 As String

    <DataMember()> _
	Public Property AddressLine2 As String

    <DataMember()> _
	Public Property Town As String

    <DataMember()> _
	Public Property County As String

    <DataMember()> _
	Public Property Postcode As String

    <DataMember()> _
	Public Property LandLine1 As String

	#End Region

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _contactListMemberID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Contact List Member"
    End Function

    ''' <summary>
    ''' Only the two foreign keys are listed; none of the name and address fields appear here.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

        Dim lstItems As New List(Of String)
        lstItems.Add("ContactListID")
        lstItems.Add("ContactID")


        Return lstItems

    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        ' The name is lower-cased, so matching ignores case: "ContactID" and "contactid" both give
        ' tblContact, and any other name falls through to Nothing. A Nothing argument throws
        ' NullReferenceException at ToLower.
        Select Case ForeignKeyPropertyName.ToLower

            Case "contactlistid"
                Return GetType(tblContactList)
            Case "contactid"
                Return GetType(tblContact)
        End Select

        Return Nothing

    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblContactListMembers"
    End Function

    ''' <summary>
    ''' The empty Select Case matches no type, so every entity yields False; Entity must not be
    ''' Nothing because GetType is called on it first.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Dim EntityType As Type
        EntityType = Entity.GetType

        Select Case EntityType

        End Select

        Return False

    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Dim EntityType As Type
        EntityType = Entity.GetType

        Select Case EntityType

        End Select

        Return False

    End Function

    ''' <summary>
    ''' Copies the object by writing it with DataContractSerializer and reading it back from the
    ''' start of the same stream. Both navigation properties and ChangeTracker are data members, so
    ''' they are written with it, and OnDeserializedMethod enables tracking on the copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim Serializer As New DataContractSerializer(GetType(tblContactListMember))
        Using memStream As New System.IO.MemoryStream()
            Serializer.WriteObject(memStream, Me)
            memStream.Position = 0
            Return CType(Serializer.ReadObject(memStream), tblContactListMember)
        End Using
    End Function

	#Region "Key and Foreign Key Properties"

    <DataMember()> _
	Public Property ContactListMemberID() As Guid
		Get
			Return _contactListMemberID
		End Get
		Set(ByVal value As Guid)
			' Once the entity is tracked, a key change is rejected unless the state is still
			' Added; an unchanged value never reaches this check.
			If (Not Object.Equals(_contactListMemberID, value)) Then
				If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
					Throw New InvalidOperationException("The property 'ContactListMemberID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
				End If

				Me._contactListMemberID = value
				OnPropertyChanged("ContactListMemberID")
			End If
		End Set
	End Property
	Private _contactListMemberID As Guid

    <DataMember()> _
	Public Property ContactListID() As Guid
		Get
			Return _contactListID
		End Get
		Set(ByVal value As Guid)
			If (Not Object.Equals(_contactListID, value)) Then
				' The old foreign key is handed to the tracker before the field is overwritten.
				ChangeTracker.RecordOriginalValue("ContactListID", Me._contactListID)
				If Not IsDeserializing Then
					' Keeps the reference and the key consistent. If the member points at list A
					' and ContactListID is set to B's ID, tblContactList is set to Nothing, and
					' its fixup removes this member from A's collection before B's ID is stored.
					' This is skipped during deserialization so that no fixup runs while the graph
					' is being rebuilt.
					If Me.tblContactList IsNot Nothing AndAlso Not Object.Equals(Me.tblContactList.ContactListID, value) Then
						Me.tblContactList = Nothing
					End If
				End If
				Me._contactListID = value
				OnPropertyChanged("ContactListID")
			End If
		End Set
	End Property
	Private _contactListID As Guid

    <DataMember()> _
	Public Property ContactID() As Guid
		Get
			Return _contactID
		End Get
		Set(ByVal value As Guid)
			If (Not Object.Equals(_contactID, value)) Then
				ChangeTracker.RecordOriginalValue("ContactID", Me._contactID)
				If Not IsDeserializing Then
					' Same rule as ContactListID: a contact whose ContactID differs from the new
					' value is detached.
					If Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value) Then
						Me.tblContact = Nothing
					End If
				End If
				Me._contactID = value
				OnPropertyChanged("ContactID")
			End If
		End Set
	End Property
	Private _contactID As Guid

	#End Region

	#Region "Navigation Properties"

    <DataMember()> _
	Public Property tblContactList() As tblContactList
		Get
			Return _tblContactList
		End Get
		Set(ByVal value As tblContactList)
			If (Not ReferenceEquals(_tblContactList, value)) Then
				Dim previousValue As tblContactList = _tblContactList
				' The field is assigned before the fixup runs. The fixup then sets ContactListID
				' from the new list, and because the stored reference already carries that ID, the
				' key setter does not clear it again.
				_tblContactList = value
				FixuptblContactList(previousValue)
				' This raises PropertyChanged only and does not set Modified; the foreign-key
				' setter called by the fixup does that when the key actually changes.
				OnNavigationPropertyChanged("tblContactList")
			End If
		End Set
	End Property
	Private _tblContactList As tblContactList

    <DataMember()> _
	Public Property tblContact() As tblContact
		Get
			Return _tblContact
		End Get
		Set(ByVal value As tblContact)
			If (Not ReferenceEquals(_tblContact, value)) Then
				Dim previousValue As tblContact = _tblContact
				_tblContact = value
				FixuptblContact(previousValue)
				OnNavigationPropertyChanged("tblContact")
			End If
		End Set
	End Property
	Private _tblContact As tblContact

	#End Region

	#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        ' Added and Deleted are kept as they are; any other state becomes Modified on a changed
        ' property.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private, so handlers can be attached only through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	#End Region
			
	#Region "Change Tracking"

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker _
        Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first read and subscribed at once, so even an entity that
            ' was never given a tracker reacts to state changes.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler is moved from the old tracker to the new one, so only the tracker
            ' currently assigned can trigger ClearNavigationProperties.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' On deletion both parents are set to Nothing, which through the fixups removes this
        ' member from their collections.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = Value
        End Set
    End Property
    Private _isDeserializing As Boolean

	
	''' <summary>
    ''' This method is called when the object is deserializing.
    ''' </summary>
    ''' <param name="context"></param>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' This runs before the serializer assigns data members, so the setters skip reference
        ' checks and fixups while the graph is rebuilt.
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' This method is called after the object is done deserializing.  It is used
    ''' to reattach any entities in the object graph to the ChangeTracker.
    ''' </summary>
    ''' <param name="context"></param>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Tracking is switched on only after the flag is cleared.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
		Me.tblContactList = Nothing
        Me.tblContact = Nothing
    End Sub

	#End Region
			
	#Region "Associations"

    Private Sub FixuptblContactList(previousValue As tblContactList)

        If IsDeserializing Then
            Return
        End If

		' The Contains checks make removing and adding no-ops when the collection is already in
		' the right shape, so the member is never added twice.
		If (previousValue IsNot Nothing AndAlso previousValue.tblContactListMembers.Contains(Me)) Then
			previousValue.tblContactListMembers.Remove(Me)
		End If

		If (Me.tblContactList IsNot Nothing) Then
			If (Not Me.tblContactList.tblContactListMembers.Contains(Me)) Then
				Me.tblContactList.tblContactListMembers.Add(Me)
			End If
			' Copies the parent's key into the foreign key; when tblContactList becomes Nothing,
			' ContactListID keeps its last value.
			ContactListID = Me.tblContactList.ContactListID
		End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the reference stored as the original is the one set again now, the entry is
            ' removed because there is no net change. For example, moving from list A to B hands A
            ' to RecordOriginalValue; setting A back then finds A stored and drops the entry.
            ' Otherwise the previous reference is recorded.
            If ChangeTracker.OriginalValues.ContainsKey("tblContactList") AndAlso (ChangeTracker.OriginalValues("tblContactList") Is Me.tblContactList) Then
                ChangeTracker.OriginalValues.Remove("tblContactList")
            Else
                ChangeTracker.RecordOriginalValue("tblContactList", previousValue)
            End If
            ' A newly attached parent that is not yet tracked is started, so its edits are caught
            ' along with this member's.
            If Me.tblContactList IsNot Nothing AndAlso Not Me.tblContactList.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblContactList.StartTracking()
            End If
        End If

    End Sub

    Private Sub FixuptblContact(previousValue As tblContact)

        If IsDeserializing Then
            Return
        End If

		' Mirrors FixuptblContactList for the contact side: it detaches from the old contact,
		' attaches to the new one, copies ContactID and keeps the "tblContact" original-value
		' entry.
		If (previousValue IsNot Nothing AndAlso previousValue.tblContactListMembers.Contains(Me)) Then
			previousValue.tblContactListMembers.Remove(Me)
		End If

		If (Me.tblContact IsNot Nothing) Then
			If (Not Me.tblContact.tblContactListMembers.Contains(Me)) Then
				Me.tblContact.tblContactListMembers.Add(Me)
			End If
			ContactID = Me.tblContact.ContactID
		End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso (ChangeTracker.OriginalValues("tblContact") Is Me.tblContact) Then
                ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            If Me.tblContact IsNot Nothing AndAlso Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblContact.StartTracking()
            End If
        End If

    End Sub

	#End Region

End Class
End Namespace
