' Holds one governor record as a self-tracking entity whose key is shared with a contact record
' and which links to an ethnic group and to four child collections. Scalar setters pass the old
' value to the ChangeTracker before overwriting it, and OnPropertyChanged then moves the object to
' Modified. Navigation setters and collection events go through the Fixup methods, which keep both
' ends of each link and the foreign keys in step and log the change with the tracker. During
' deserialization every fixup is skipped; tracking is switched on once the object is fully read.
' The IRecordCard members expose the key, a display caption and the archive flag.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.Models.Interfaces

Namespace Models

<Serializable()>
<DataContract([IsReference]:=True)>
<KnownType(GetType(tblContact))>
<KnownType(GetType(tblEthnicGroup))>
<KnownType(GetType(tblGovAppointment))>
<KnownType(GetType(tblGovDisclosureDoc))>
<KnownType(GetType(tblGovMeetingAttendee))>
<KnownType(GetType(tblGovApplication))>
Public Class tblGovernor
	Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged
#Region "Primitive Properties"

	<DataMember()> _
	Public Property Governor() As System.Guid
		Get
			Return _governor
		End Get
		Set(ByVal value As System.Guid)
			' Object.Equals compares the boxed Guids by value, so assigning the same key again
			' does nothing and raises no event.
			If Not (Object.Equals(_governor, value)) Then
				' The key may change only while tracking is off or the object is still Added; a
				' tracked Modified or Unchanged governor throws here.
				If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
					Throw New InvalidOperationException("The property 'Governor' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
				End If
				' While the serializer is filling members, their order is not fixed, so the
				' contact link is left alone until the graph is complete.
				If Not (IsDeserializing) Then
					' The key doubles as the contact's ContactID, so a loaded contact with a
					' different ID is dropped to keep key and link consistent.
					If (Me.tblContact IsNot Nothing) AndAlso (Not Object.Equals(Me.tblContact.ContactID, value)) Then
						Me.tblContact = Nothing
					End If
				End If
				_governor = value
				OnPropertyChanged("Governor")
			End If
		End Set
	End Property
	Private _governor As System.Guid

	<DataMember()> _
	Public Property NINumber() As String
		Get
			Return _nINumber
		End Get
		Set(ByVal value As String)
			If Not (Object.Equals(_nINumber, value)) Then
				' The tracker is handed the old value before the field is overwritten; the same
				' pattern repeats in every scalar setter below.
				ChangeTracker.RecordOriginalValue("NINumber", _nINumber)
				_nINumber = value
				OnPropertyChanged("NINumber")
			End If
		End Set
	End Property
	Private _nINumber As String

	<DataMember()> _
	Public Property RegisteredDisabled() As Boolean
		Get
			Return _registeredDisabled
		End Get
		Set(ByVal value As Boolean)
			If Not (Object.Equals(_registeredDisabled, value)) Then
				ChangeTracker.RecordOriginalValue("RegisteredDisabled", _registeredDisabled)
				_registeredDisabled = value
				OnPropertyChanged("RegisteredDisabled")
			End If
		End Set
	End Property
	Private _registeredDisabled As Boolean

	<DataMember()> _
	Public Property DisabilityNumber() As String
		Get
			Return _disabilityNumber
		End Get
		Set(ByVal value As String)
			If Not (Object.Equals(_disabilityNumber, value)) Then
				ChangeTracker.RecordOriginalValue("DisabilityNumber", _disabilityNumber)
				_disabilityNumber = value
				OnPropertyChanged("DisabilityNumber")
			End If
		End Set
	End Property
	Private _disabilityNumber As String

	<DataMember()> _
	Public Property Impairment() As Boolean
		Get
			Return _impairment
		End Get
		Set(ByVal value As Boolean)
			If Not (Object.Equals(_impairment, value)) Then
				ChangeTracker.RecordOriginalValue("Impairment", _impairment)
				_impairment = value
				OnPropertyChanged("Impairment")
			End If
		End Set
	End Property
	Private _impairment As Boolean

	<DataMember()> _
	Public Property Disability() As String
		Get
			Return _disability
		End Get
		Set(ByVal value As String)
			If Not (Object.Equals(_disability, value)) Then
				ChangeTracker.RecordOriginalValue("Disability", _disability)
				_disability = value
				OnPropertyChanged("Disability")
			End If
		End Set
	End Property
	Private _disability As String

	<DataMember()> _
	Public Property EthnicGroup() As System.Nullable(Of System.Guid)
		Get
			Return _ethnicGroup
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			' Comparing Nullable values with Object.Equals treats two Nothing values as equal, so
			' clearing an already empty group does nothing.
			If Not (Object.Equals(_ethnicGroup, value)) Then
				ChangeTracker.RecordOriginalValue("EthnicGroup", _ethnicGroup)
				If Not (IsDeserializing) Then
					' A loaded group whose key differs from the new value is unlinked, so the
					' navigation property never disagrees with the foreign key.
					If (Me.tblEthnicGroup IsNot Nothing) AndAlso (Not Object.Equals(Me.tblEthnicGroup.EthnicGroup, value)) Then
						Me.tblEthnicGroup = Nothing
					End If
				End If
				_ethnicGroup = value
				OnPropertyChanged("EthnicGroup")
			End If
		End Set
	End Property
	Private _ethnicGroup As System.Nullable(Of System.Guid)

	<DataMember()> _
	Public Property Gender() As String
		Get
			Return _gender
		End Get
		Set(ByVal value As String)
			If Not (Object.Equals(_gender, value)) Then
				ChangeTracker.RecordOriginalValue("Gender", _gender)
				_gender = value
				OnPropertyChanged("Gender")
			End If
		End Set
	End Property
	Private _gender As String

	<DataMember()> _
	Public Property WorkEmail() As String
		Get
			Return _workEmail
		End Get
		Set(ByVal value As String)
			If Not (Object.Equals(_workEmail, value)) Then
				ChangeTracker.RecordOriginalValue("WorkEmail", _workEmail)
				_workEmail = value
				OnPropertyChanged("WorkEmail")
			End If
		End Set
	End Property
	Private _workEmail As String

	<DataMember()> _
	Public Property Archive() As Boolean
		Get
			Return _archive
		End Get
		Set(ByVal value As Boolean)
			If Not (Object.Equals(_archive, value)) Then
				ChangeTracker.RecordOriginalValue("Archive", _archive)
				_archive = value
				OnPropertyChanged("Archive")
			End If
		End Set
	End Property
	Private _archive As Boolean

	<DataMember()> _
	Public Property Occupation() As String
		Get
			Return _occupation
		End Get
		Set(ByVal value As String)
			If Not (Object.Equals(_occupation, value)) Then
				ChangeTracker.RecordOriginalValue("Occupation", _occupation)
				_occupation = value
				OnPropertyChanged("Occupation")
			End If
		End Set
	End Property
	Private _occupation As String

#End Region
#Region "Navigation Properties"

	<DataMember()> _
	Public Property tblContact() As tblContact
		Get
			Return _tblContact
		End Get
		Set(ByVal value As tblContact)
			' Reference equality is checked first, so when fixup code elsewhere sets this link
			' back to the same object the setter returns at once and the calls do not loop.
			If Not (Object.ReferenceEquals(_tblContact, value)) Then
				' Once tracked and past Added, a governor may only be given a contact whose
				' ContactID already equals Governor. For example, Governor G1 with contact C1 (ID
				' G1) is fine, but contact C2 with ID G2 throws.
				If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added AndAlso value IsNot Nothing) Then
					If Not Object.Equals(Me.Governor, value.ContactID) Then
						Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
					End If
				End If
				Dim previousValue As tblContact = _tblContact
				_tblContact = value
				' The fixup needs the old contact so it can clear that contact's back reference
				' and record it as the original value.
				FixuptblContact(previousValue)
				OnNavigationPropertyChanged("tblContact")
			End If
		End Set
	End Property
	Private _tblContact As tblContact

	<DataMember()> _
	Public Property tblEthnicGroup() As tblEthnicGroup
		Get
			Return _tblEthnicGroup
		End Get
		Set(ByVal value As tblEthnicGroup)
			' No key guard here: the ethnic group is an ordinary optional reference, so it may be
			' swapped in any state.
			If Not (Object.ReferenceEquals(_tblEthnicGroup, value)) Then
				Dim previousValue As tblEthnicGroup = _tblEthnicGroup
				_tblEthnicGroup = value
				FixuptblEthnicGroup(previousValue)
				OnNavigationPropertyChanged("tblEthnicGroup")
			End If
		End Set
	End Property
	Private _tblEthnicGroup As tblEthnicGroup

	<DataMember()> _
	Public Property tblGovAppointments As TrackableCollection(Of tblGovAppointment)
		Get
			' The collection is created lazily with the fixup handler attached, so Add or Remove
			' on it always updates each child's back reference.
			If _tblGovAppointments Is Nothing Then
				_tblGovAppointments = New TrackableCollection(Of tblGovAppointment)()
				AddHandler _tblGovAppointments.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGovAppointments)
			End If
			Return _tblGovAppointments
		End Get
		Set
			If Not ReferenceEquals(_tblGovAppointments, value) Then
				' Replacing the whole collection while tracking is on would bypass the add and
				' remove records, so it is refused. Only an untracked object, such as one being
				' filled, may swap it.
				If ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If _tblGovAppointments IsNot Nothing Then
					' The handler moves from the old collection to the new one; leaving it
					' attached would let edits to a discarded collection still alter this
					' governor.
					RemoveHandler _tblGovAppointments.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGovAppointments)
				End If
				_tblGovAppointments = value
				If _tblGovAppointments IsNot Nothing Then
					AddHandler _tblGovAppointments.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGovAppointments)
				End If
				OnNavigationPropertyChanged("tblGovAppointments")
			End If
		End Set
	End Property
	Private _tblGovAppointments As TrackableCollection(Of tblGovAppointment)

	<DataMember()> _
	Public Property tblGovDisclosureDocs As TrackableCollection(Of tblGovDisclosureDoc)
		Get
			If _tblGovDisclosureDocs Is Nothing Then
				_tblGovDisclosureDocs = New TrackableCollection(Of tblGovDisclosureDoc)()
				AddHandler _tblGovDisclosureDocs.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGovDisclosureDocs)
			End If
			Return _tblGovDisclosureDocs
		End Get
		Set
			If Not ReferenceEquals(_tblGovDisclosureDocs, value) Then
				If ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If _tblGovDisclosureDocs IsNot Nothing Then
					RemoveHandler _tblGovDisclosureDocs.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGovDisclosureDocs)
				End If
				_tblGovDisclosureDocs = value
				If _tblGovDisclosureDocs IsNot Nothing Then
					AddHandler _tblGovDisclosureDocs.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGovDisclosureDocs)
				End If
				OnNavigationPropertyChanged("tblGovDisclosureDocs")
			End If
		End Set
	End Property
	Private _tblGovDisclosureDocs As TrackableCollection(Of tblGovDisclosureDoc)

	<DataMember()> _
	Public Property tblGovMeetingAttendees As TrackableCollection(Of tblGovMeetingAttendee)
		Get
			If _tblGovMeetingAttendees Is Nothing Then
				_tblGovMeetingAttendees = New TrackableCollection(Of tblGovMeetingAttendee)()
				AddHandler _tblGovMeetingAttendees.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGovMeetingAttendees)
			End If
			Return _tblGovMeetingAttendees
		End Get
		Set
			If Not ReferenceEquals(_tblGovMeetingAttendees, value) Then
				If ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If _tblGovMeetingAttendees IsNot Nothing Then
					RemoveHandler _tblGovMeetingAttendees.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGovMeetingAttendees)
				End If
				_tblGovMeetingAttendees = value
				If _tblGovMeetingAttendees IsNot Nothing Then
					AddHandler _tblGovMeetingAttendees.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGovMeetingAttendees)
				End If
				OnNavigationPropertyChanged("tblGovMeetingAttendees")
			End If
		End Set
	End Property
	Private _tblGovMeetingAttendees As TrackableCollection(Of tblGovMeetingAttendee)

	<DataMember()> _
	Public Property tblGovApplications As TrackableCollection(Of tblGovApplication)
		Get
			If _tblGovApplications Is Nothing Then
				_tblGovApplications = New TrackableCollection(Of tblGovApplication)()
				AddHandler _tblGovApplications.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGovApplications)
			End If
			Return _tblGovApplications
		End Get
		Set
			If Not ReferenceEquals(_tblGovApplications, value) Then
				If ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If _tblGovApplications IsNot Nothing Then
					RemoveHandler _tblGovApplications.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGovApplications)
				End If
				_tblGovApplications = value
				If _tblGovApplications IsNot Nothing Then
					AddHandler _tblGovApplications.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGovApplications)
				End If
				OnNavigationPropertyChanged("tblGovApplications")
			End If
		End Set
	End Property
	Private _tblGovApplications As TrackableCollection(Of tblGovApplication)

#End Region

	''' <summary>
	''' A new governor gets a fresh key and empty strings for the text fields. Assigning False to
	''' RegisteredDisabled and Impairment matches the field defaults, so those setters return
	''' without doing anything.
	''' </summary>
	Public Sub New()
		' This runs through the key setter, which reads ChangeTracker and so creates the tracker
		' at this point.
		Governor = Guid.NewGuid()
		NINumber = ""
		RegisteredDisabled = False
		DisabilityNumber = ""
		Impairment = False
		Disability = ""
	End Sub

	''' <summary>
	''' Returns "" when no contact is loaded. Otherwise it joins Title, FirstName and LastName with
	''' single spaces; VB's &amp; treats Nothing as empty, so Title "Mr", no first name and "Smith"
	''' gives "Mr  Smith".
	''' </summary>
	Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
		Get
			If Me.tblContact Is Nothing Then
				Return ""
			Else
				Return Me.tblContact.Title & " " & Me.tblContact.FirstName & " " & Me.tblContact.LastName
			End If
		End Get
	End Property

	Public ReadOnly Property RecordCardID() As Guid Implements IRecordCard.RecordCardID
		Get
			Return Governor
		End Get
	End Property

	Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
		Get
			Return "Governor"
		End Get
	End Property

	Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
		Return Archive
	End Function

	Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
		Me.Archive = Archive
	End Sub

	''' <summary>
	''' Marks this governor deleted and, depending on the result of the category test on its
	''' contact, the contact as well. tblContact must be loaded because its category is read first.
	''' </summary>
	Public Sub Delete() Implements IRecordCard.Delete
		If (Me.tblContact.ContactCategory Xor 65536) > 0 Then
			Me.MarkAsDeleted()
		Else
			Me.tblContact.MarkAsDeleted()
			Me.MarkAsDeleted()
		End If
	End Sub

	Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
		Return _governor
	End Function

	Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
		Return "Governor"
	End Function

	''' <summary>
	''' Lists the scalar fields meant for binding; the Governor key and all navigation properties
	''' are left out.
	''' </summary>
	Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
		Dim Properties As New List(Of String)
		Properties.Add("NINumber")
		Properties.Add("RegisteredDisabled")
		Properties.Add("DisabilityNumber")
		Properties.Add("Impairment")
		Properties.Add("Disability")
		Properties.Add("EthnicGroup")
		Properties.Add("Gender")
		Properties.Add("WorkEmail")
		Properties.Add("Archive")
		Properties.Add("Occupation")
		Return Properties
	End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type _
        Implements IObjectWithChangeTracker.GetParentEntityType
        Dim ReturnObjectType As Type

        ' The match ignores case, so "EthnicGroup" and "ethnicgroup" both resolve. Governor maps
        ' to tblContact because the key is shared with the contact; any other name yields Nothing.
        Select Case ForeignKeyPropertyName.ToLower
            Case "governor"
                ReturnObjectType = GetType(Models.tblContact)
            Case "ethnicgroup"
                ReturnObjectType = GetType(Models.tblEthnicGroup)
            Case Else
                ReturnObjectType = Nothing
        End Select

        Return ReturnObjectType
    End Function

    Public Function PluralEntityName() As String _
            Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblGovernor"
    End Function

	Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
		' Uses exact runtime-type comparison, so only these four child types are accepted.
		' Anything else, including a subclass, returns False and leaves the collections unchanged.
		Dim EntityType As System.Type = Entity.GetType

		If EntityType Is GetType(tblGovAppointment) Then
			' Adding through the property raises CollectionChanged, so FixuptblGovAppointments
			' sets the child's parent and records the addition.
			Me.tblGovAppointments.Add(DirectCast(Entity, tblGovAppointment))
			Return True
		ElseIf EntityType Is GetType(tblGovDisclosureDoc) Then
			Me.tblGovDisclosureDocs.Add(DirectCast(Entity, tblGovDisclosureDoc))
			Return True
		ElseIf EntityType Is GetType(tblGovMeetingAttendee) Then
			Me.tblGovMeetingAttendees.Add(DirectCast(Entity, tblGovMeetingAttendee))
			Return True
		ElseIf EntityType Is GetType(tblGovApplication) Then
			Me.tblGovApplications.Add(DirectCast(Entity, tblGovApplication))
			Return True
		End If

		Return False
	End Function

	Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
		Dim EntityType As System.Type = Entity.GetType
		If EntityType Is GetType(tblGovAppointment) Then
			' Removal triggers the same fixup handler, which clears the child's back reference if
			' it pointed here and records the removal.
			Me.tblGovAppointments.Remove(DirectCast(Entity, tblGovAppointment))
			Return True
		ElseIf EntityType Is GetType(tblGovDisclosureDoc) Then
			Me.tblGovDisclosureDocs.Remove(DirectCast(Entity, tblGovDisclosureDoc))
			Return True
		ElseIf EntityType Is GetType(tblGovMeetingAttendee) Then
			Me.tblGovMeetingAttendees.Remove(DirectCast(Entity, tblGovMeetingAttendee))
			Return True
		ElseIf EntityType Is GetType(tblGovApplication) Then
			Me.tblGovApplications.Remove(DirectCast(Entity, tblGovApplication))
			Return True
		End If

		Return False
	End Function

	''' <summary>
	''' Copies the object by writing it to a memory stream with DataContractSerializer and reading
	''' it back. Because the class is marked IsReference, shared references within the reachable
	''' graph stay shared in the copy. The copy passes through OnDeserializedMethod, so its tracking
	''' is enabled.
	''' </summary>
	Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
		Dim serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(Models.tblGovernor))
		Using memstream As New System.IO.MemoryStream
			'-- Write out to stream.
			serializer.WriteObject(memstream, Me)

			'-- Reset stream.
			memstream.Position = 0

			Return CType(serializer.ReadObject(memstream), Models.tblGovernor)
		End Using
	End Function

#Region "ChangeTracking Methods"

	Protected Overridable Sub OnPropertyChanged(propertyName As String)
		' An Added object stays Added and a Deleted object stays Deleted. Any other state becomes
		' Modified on the first scalar change.
		If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
			ChangeTracker.State = ObjectState.Modified
		End If
		RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
	End Sub

	''' <summary>
	''' Navigation changes only notify listeners; whether they count as a change is settled by the
	''' fixup methods through the tracker's original values and collection records.
	''' </summary>
	Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
		RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
	End Sub

	''' <summary>
	''' Declared Private, so listeners subscribe through the INotifyPropertyChanged interface.
	''' </summary>
	Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	<DataMember()> _
	Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
		Get
			' The tracker is created on first access and the state-change handler is attached, so
			' a Deleted transition always reaches HandleObjectStateChanging.
			If _changeTracker Is Nothing Then
				_changeTracker = New ObjectChangeTracker()
				AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
			End If
			Return _changeTracker
		End Get
		Set(value As ObjectChangeTracker)
			' When a tracker is replaced, the handler moves with it so that only the current
			' tracker can trigger the navigation clean-up.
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
	''' This attribute only matters to formatters that honour Serializable. DataContractSerializer
	''' carries the tracker through the ChangeTracker property's DataMember.
	''' </summary>
	<NonSerialized()> _
	Private _changeTracker As ObjectChangeTracker

	Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
		' On the move to Deleted, every link is cut so related objects drop their references to
		' this one. Through the fixups, those removals are also recorded.
		If e.NewState = ObjectState.Deleted Then
			ClearNavigationProperties()
		End If
	End Sub

	''' <summary>
	''' Follows another object's ObjectStateChanging event; when that object turns Deleted, this
	''' governor is marked deleted as well.
	''' </summary>
	Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
		If e.NewState = ObjectState.Deleted Then
			Me.MarkAsDeleted()
		End If
	End Sub

#End Region
#Region "Serialization Methods"

	Protected Property IsDeserializing As Boolean
		Get
			Return _isDeserializing
		End Get
		Private Set(value As Boolean)
			_isDeserializing = value
		End Set
	End Property
	Private _isDeserializing As Boolean

	<OnDeserializing()> _
	Public Sub OnDeserializingMethod(context As StreamingContext)
		' While this flag is set, the key setter, the EthnicGroup setter and every Fixup method
		' skip their link maintenance, so the graph is rebuilt exactly as serialized.
		IsDeserializing = True
	End Sub

	<OnDeserialized()> _
	Public Sub OnDeserializedMethod(context As StreamingContext)
		IsDeserializing = False
		' Objects read from a serializer start out tracked, whereas objects built with New keep
		' whatever the fresh tracker's default is.
		ChangeTracker.ChangeTrackingEnabled = True
	End Sub

#End Region
#Region "Private Methods"

	Protected Overridable Sub ClearNavigationProperties()
		' Each assignment and Clear goes through the property and its handler, so back references
		' and removal records are updated for every linked object.
		Me.tblContact = Nothing
		Me.tblEthnicGroup = Nothing
		Me.tblGovAppointments.Clear()
		Me.tblGovDisclosureDocs.Clear()
		Me.tblGovMeetingAttendees.Clear()
		Me.tblGovApplications.Clear()
	End Sub

	Private Sub FixuptblContact(previousValue As tblContact)
		If (Me.IsDeserializing) Then
			Return
		End If

		' The old contact's back reference is cleared only if it still points here, so a contact
		' already moved to another governor is left untouched.
		If (previousValue IsNot Nothing AndAlso Object.ReferenceEquals(previousValue.tblGovernor, Me)) Then
			previousValue.tblGovernor = Nothing
		End If

		If (Me.tblContact IsNot Nothing) Then
			Me.tblContact.tblGovernor = Me
			' Copying the contact's ID into Governor enforces the shared key. The contact setter's
			' guard has already ensured that, for a tracked governor past Added, this value is
			' unchanged.
			Me.Governor = Me.tblContact.ContactID
		End If
		If ChangeTracker.ChangeTrackingEnabled Then
			' If the link returns to the value first recorded, the entry is dropped and the link
			' no longer counts as changed. For example, with original C1, setting C2 records C1,
			' and setting C1 again removes the entry.
			If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso (ChangeTracker.OriginalValues("tblContact") Is Me.tblContact) Then
				ChangeTracker.OriginalValues.Remove("tblContact")
			Else
				ChangeTracker.RecordOriginalValue("tblContact", previousValue)
			End If
			' A newly linked contact that is not yet tracked starts tracking, so changes made
			' through this governor are recorded on both sides.
			If (Me.tblContact IsNot Nothing AndAlso Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled) Then
				Me.tblContact.StartTracking()
			End If
		End If
	End Sub

	Private Sub FixuptblEthnicGroup(previousValue As tblEthnicGroup, Optional skipKeys As Boolean = False)
		If (Me.IsDeserializing) Then
			Return
		End If

		' Contains is checked before Remove and before Add so the group's collection never holds
		' this governor twice. It also limits the extra collection events raised on the other
		' side.
		If (previousValue IsNot Nothing AndAlso previousValue.tblGovernors.Contains(Me)) Then
			previousValue.tblGovernors.Remove(Me)
		End If

		If (Me.tblEthnicGroup IsNot Nothing) Then
			If (Not Me.tblEthnicGroup.tblGovernors.Contains(Me)) Then
				Me.tblEthnicGroup.tblGovernors.Add(Me)
			End If

			' Setting the key to the group's own key matches, so the EthnicGroup setter's mismatch
			' check does not unlink the group again.
			Me.EthnicGroup = Me.tblEthnicGroup.EthnicGroup
		ElseIf (Not skipKeys) Then

			' Clearing the reference also clears the foreign key, unless the caller passes
			' skipKeys to keep the stored key.
			Me.EthnicGroup = Nothing
		End If
		If ChangeTracker.ChangeTrackingEnabled Then
			' Works the same way as the contact fixup: a return to the recorded original removes
			' the entry instead of recording a new one.
			If ChangeTracker.OriginalValues.ContainsKey("tblEthnicGroup") AndAlso (ChangeTracker.OriginalValues("tblEthnicGroup") Is Me.tblEthnicGroup) Then
				ChangeTracker.OriginalValues.Remove("tblEthnicGroup")
			Else
				ChangeTracker.RecordOriginalValue("tblEthnicGroup", previousValue)
			End If
			If (Me.tblEthnicGroup IsNot Nothing AndAlso Not Me.tblEthnicGroup.ChangeTracker.ChangeTrackingEnabled) Then
				Me.tblEthnicGroup.StartTracking()
			End If
		End If
	End Sub

	Private Sub FixuptblGovAppointments(sender As Object, e As NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Return
		End If
		If e.NewItems IsNot Nothing Then
			' Each added child is pointed at this governor. When this governor is tracked, an
			' untracked child starts tracking, and the addition is logged under the collection's
			' name.
			For Each newItem As tblGovAppointment In e.NewItems
				newItem.tblGovernor = Me
				If ChangeTracker.ChangeTrackingEnabled Then
					If newItem.ChangeTracker.ChangeTrackingEnabled = False Then
						newItem.StartTracking()
					End If
					ChangeTracker.RecordAdditionToCollectionProperties("tblGovAppointments", newItem)
				End If
			Next
		End If
		If e.OldItems IsNot Nothing Then
			For Each oldItem As tblGovAppointment In e.OldItems
				' A removed child loses its parent only if the parent is still this governor, so a
				' child moved directly to another governor keeps its new parent.
				If Object.ReferenceEquals(oldItem.tblGovernor, Me) Then
					oldItem.tblGovernor = Nothing
				End If
				If ChangeTracker.ChangeTrackingEnabled Then
					ChangeTracker.RecordRemovalFromCollectionProperties("tblGovAppointments", oldItem)
				End If
			Next
		End If
	End Sub

	Private Sub FixuptblGovDisclosureDocs(sender As Object, e As NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Return
		End If
		If e.NewItems IsNot Nothing Then
			' Follows the same add pattern as appointments: set the parent, start the child's
			' tracking if needed, and log the addition when this governor is tracked.
			For Each newItem As tblGovDisclosureDoc In e.NewItems
				newItem.tblGovernor = Me
				If ChangeTracker.ChangeTrackingEnabled Then
					If newItem.ChangeTracker.ChangeTrackingEnabled = False Then
						newItem.StartTracking()
					End If
					ChangeTracker.RecordAdditionToCollectionProperties("tblGovDisclosureDocs", newItem)
				End If
			Next
		End If
		If e.OldItems IsNot Nothing Then
			For Each oldItem As tblGovDisclosureDoc In e.OldItems
				' Removal only clears a back reference that still points here, and it is logged
				' only while tracking is on.
				If Object.ReferenceEquals(oldItem.tblGovernor, Me) Then
					oldItem.tblGovernor = Nothing
				End If
				If ChangeTracker.ChangeTrackingEnabled Then
					ChangeTracker.RecordRemovalFromCollectionProperties("tblGovDisclosureDocs", oldItem)
				End If
			Next
		End If
	End Sub

	Private Sub FixuptblGovMeetingAttendees(sender As Object, e As NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Return
		End If
		If e.NewItems IsNot Nothing Then
			' Newly added attendees are bound to this governor and, under tracking, are tracked
			' themselves and logged as additions.
			For Each newItem As tblGovMeetingAttendee In e.NewItems
				newItem.tblGovernor = Me
				If ChangeTracker.ChangeTrackingEnabled Then
					If newItem.ChangeTracker.ChangeTrackingEnabled = False Then
						newItem.StartTracking()
					End If
					ChangeTracker.RecordAdditionToCollectionProperties("tblGovMeetingAttendees", newItem)
				End If
			Next
		End If
		If e.OldItems IsNot Nothing Then
			For Each oldItem As tblGovMeetingAttendee In e.OldItems
				' Checking by reference keeps an attendee already reassigned elsewhere from being
				' detached by this removal.
				If Object.ReferenceEquals(oldItem.tblGovernor, Me) Then
					oldItem.tblGovernor = Nothing
				End If
				If ChangeTracker.ChangeTrackingEnabled Then
					ChangeTracker.RecordRemovalFromCollectionProperties("tblGovMeetingAttendees", oldItem)
				End If
			Next
		End If
	End Sub

	Private Sub FixuptblGovApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Return
		End If
		If e.NewItems IsNot Nothing Then
			' Newly added applications are bound to this governor; while tracking is on, each is
			' started if needed and logged as an addition.
			For Each newItem As tblGovApplication In e.NewItems
				newItem.tblGovernor = Me
				If ChangeTracker.ChangeTrackingEnabled Then
					If newItem.ChangeTracker.ChangeTrackingEnabled = False Then
						newItem.StartTracking()
					End If
					ChangeTracker.RecordAdditionToCollectionProperties("tblGovApplications", newItem)
				End If
			Next
		End If
		If e.OldItems IsNot Nothing Then
			For Each oldItem As tblGovApplication In e.OldItems
				' An application whose parent was already changed elsewhere is left alone; only
				' links still pointing here are cleared before the removal is logged.
				If Object.ReferenceEquals(oldItem.tblGovernor, Me) Then
					oldItem.tblGovernor = Nothing
				End If
				If ChangeTracker.ChangeTrackingEnabled Then
					ChangeTracker.RecordRemovalFromCollectionProperties("tblGovApplications", oldItem)
				End If
			Next
		End If
	End Sub

#End Region
End Class
End Namespace
