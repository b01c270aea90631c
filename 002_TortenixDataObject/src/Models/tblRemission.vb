' Holds one remission record as a serializable, change-tracked object: nine scalar fields plus
' twenty-two child collections whose items point back to this record. Each scalar setter compares
' the old and new values, records the old value in ChangeTracker and calls OnPropertyChanged,
' which moves the tracker to Modified unless it is Added or Deleted. Each child collection is
' created lazily and wired to a Fixup handler that, on add or remove, sets or clears the child's
' back-reference and, while tracking is on, starts tracking the child and logs the collection
' change. Deserialization raises IsDeserializing so those handlers do nothing until
' OnDeserializedMethod turns tracking on, and Clone reuses that round trip. A tracker change to
' Deleted empties every collection through ClearNavigationProperties.
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' The KnownType entries let DataContractSerializer accept these child types inside the graph it
''' writes, and IsReference:=True writes each object once and refers back to it afterwards, so the
''' loops between this record and its children's back-references serialize without recursing
''' forever.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblDebtorRemission))>
<KnownType(GetType(tblDiaryPupil))>
<KnownType(GetType(tblGroupMemberBillingPeriod))>
<KnownType(GetType(tblGroupWaitingList))>
<KnownType(GetType(tblOnlineTuition))>
<KnownType(GetType(tblPupilApplication))>
<KnownType(GetType(tblPupilBillingPeriod))>
<KnownType(GetType(tblPupilTuition))>
<KnownType(GetType(tblPupilWaitingList))>
<KnownType(GetType(tblRemissionScale))>
<KnownType(GetType(tblResourceApplication))>
<KnownType(GetType(tblResourceHireLoanBillingPeriod))>
<KnownType(GetType(tblSubscriptionApplication))>
<KnownType(GetType(tblSubscriptionMemberBillingPeriod))>
<KnownType(GetType(tblOnlineApplicationLine))>
Public Class tblRemission
	Implements IRecordCard, IObjectWithChangeTracker, System.ComponentModel.INotifyPropertyChanged
	''' <summary>
	''' DataContractSerializer does not call this constructor, so deserialized and cloned objects
	''' keep the values from the stream instead of these defaults. Each assignment runs the property
	''' setter, but the last three values equal the fields' default values (0, False, 0), so
	''' Object.Equals finds no change and those setters record nothing and raise nothing.
	''' </summary>
	Public Sub New()
		' A fresh Guid per instance, so two records built here never share a key; the key setter
		' allows this only while tracking is off or the state is Added.
		Me.Remission = System.Guid.NewGuid
		Me.RemissionDsc = ""
		Me.RemissionType = "P"
		Me.RemissionCat = "C"
		Me.RemissionValue = 0
		Me.LimitRemissionToFirstOfType = False
		Me.LimitRemissionToMaxYear = 0
	End Sub
	''' <summary>
	''' Reads RemissionDsc on every call, so a description change shows up here at once with nothing
	''' cached.
	''' </summary>
	Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
		Get
			Return Me.RemissionDsc
		End Get
	End Property
	''' <summary>
	''' Returns the key through the Remission property; EntityKey below reads the same value
	''' straight from the backing field.
	''' </summary>
	Public ReadOnly Property RecordCardID() As Guid Implements IRecordCard.RecordCardID
		Get
			Return Me.Remission
		End Get
	End Property
	''' <summary>
	''' This literal matches both the key property's name and the value GetRecordKey returns, so
	''' renaming the key property leaves these strings out of step.
	''' </summary>
	Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
		Get
			Return "Remission"
		End Get
	End Property
	''' <summary>
	''' Goes through the Archive setter, so the old value is recorded and the tracker marked
	''' Modified only when the flag actually changes; passing the current value does nothing.
	''' </summary>
	Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
		Me.Archive = Archive
	End Sub
	Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
		Return Me.Archive
	End Function
	''' <summary>
	''' Delegates to MarkAsDeleted; if that moves the tracker to Deleted, HandleObjectStateChanging
	''' fires and empties every child collection.
	''' </summary>
	Public Sub Delete() Implements IRecordCard.Delete
		Me.MarkAsDeleted
	End Sub
	''' <summary>
	''' Reads _remission directly instead of the Remission property, giving the same Guid as
	''' RecordCardID without going through the getter.
	''' </summary>
	Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
		Return Me._remission
	End Function
	Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
		Return "Remission"
	End Function
	''' <summary>
	''' Builds a new list on each call, so callers may change it freely. It names eight scalar
	''' properties, every scalar except the key Remission, each spelled exactly as a property of
	''' this class.
	''' </summary>
	Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties
		Dim RetVal As New List(Of String)
		RetVal.Add("RemissionDsc")
		RetVal.Add("RemissionType")
		RetVal.Add("RemissionCat")
		RetVal.Add("RemissionValue")
		RetVal.Add("LimitRemissionToFirstOfType")
		RetVal.Add("LimitRemissionToMaxYear")
		RetVal.Add("AvailableOnLine")
		RetVal.Add("Archive")
		Return RetVal
	End Function
	''' <summary>
	''' Returns Nothing whatever name is passed, so no foreign key maps to a parent type here; a
	''' Nothing argument throws at ToLower before that.
	''' </summary>
	Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
		Dim Value = ForeignKeyPropertyName.ToLower
		Return Nothing
	End Function
	Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
		Return ""
	End Function
	''' <summary>
	''' Routes a child to the collection for its exact runtime type and returns True, or False when
	''' no Case matches. The Add goes through the collection, so its CollectionChanged handler runs
	''' the matching Fixup method, which sets the child's back-reference and records the addition
	''' while tracking is on.
	''' </summary>
	Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection
		' Compares Type objects, so only the exact class matches: a subclass of a listed type
		' falls to Case Else. A Nothing Entity throws here on GetType.
		Select Case Entity.GetType
			Case GetType(tblDebtorRemission)
				' Entity is typed as the interface, so this Add relies on an implicit narrowing
				' conversion to tblDebtorRemission at run time.
				Me.tblDebtorRemissions.Add(Entity)
				Return True
			Case GetType(tblDiaryPupil)
				Me.tblDiaryPupils.Add(Entity)
				Return True
			' Select Case runs only the first matching Case, so a tblGroupMemberBillingPeriod is
			' added to tblGroupMemberBillingPeriodByRemission here; the same first-match rule
			' picks the collection for each of the six other types that appear twice below.
			Case GetType(tblGroupMemberBillingPeriod)
				Me.tblGroupMemberBillingPeriodByRemission.Add(Entity)
				Return True
			Case GetType(tblGroupMemberBillingPeriod)
				Me.tblGroupMemberBillingPeriodByPayerRemission.Add(Entity)
				Return True
			Case GetType(tblGroupWaitingList)
				Me.tblGroupWaitingLists.Add(Entity)
				Return True
			Case GetType(tblOnlineTuition)
				Me.tblOnlineTuitions.Add(Entity)
				Return True
			' For this type the first Case is the payer collection, so a tblPupilApplication is
			' added to tblPupilApplicationByPayerTuitionRemission.
			Case GetType(tblPupilApplication)
				Me.tblPupilApplicationByPayerTuitionRemission.Add(Entity)
				Return True
			Case GetType(tblPupilApplication)
				Me.tblPupilApplicationByTuitionRemission.Add(Entity)
				Return True
			Case GetType(tblPupilBillingPeriod)
				Me.tblPupilBillingPeriodByRemission.Add(Entity)
				Return True
			Case GetType(tblPupilBillingPeriod)
				Me.tblPupilBillingPeriodByPayerRemission.Add(Entity)
				Return True
			Case GetType(tblPupilTuition)
				Me.tblPupilTuitions.Add(Entity)
				Return True
			Case GetType(tblPupilWaitingList)
				Me.tblPupilWaitingLists.Add(Entity)
				Return True
			Case GetType(tblRemissionScale)
				Me.tblRemissionScales.Add(Entity)
				Return True
			' As with tblPupilApplication, the payer collection comes first here, so a
			' tblResourceApplication lands in tblResourceApplicationByPayerRemission.
			Case GetType(tblResourceApplication)
				Me.tblResourceApplicationByPayerRemission.Add(Entity)
				Return True
			Case GetType(tblResourceApplication)
				Me.tblResourceApplicationByRemission.Add(Entity)
				Return True
			Case GetType(tblResourceHireLoanBillingPeriod)
				Me.tblResourceHireLoanBillingPeriodByRemission.Add(Entity)
				Return True
			Case GetType(tblResourceHireLoanBillingPeriod)
				Me.tblResourceHireLoanBillingPeriodByPayerRemission.Add(Entity)
				Return True
			' Here the first Case is the non-payer collection, so a tblSubscriptionApplication
			' goes to tblSubscriptionApplicationByRemissionID.
			Case GetType(tblSubscriptionApplication)
				Me.tblSubscriptionApplicationByRemissionID.Add(Entity)
				Return True
			Case GetType(tblSubscriptionApplication)
				Me.tblSubscriptionApplicationByPayerRemissionID.Add(Entity)
				Return True
			Case GetType(tblSubscriptionMemberBillingPeriod)
				Me.tblSubscriptionMemberBillingPeriodByRemission.Add(Entity)
				Return True
			Case GetType(tblSubscriptionMemberBillingPeriod)
				Me.tblSubscriptionMemberBillingPeriodByPayerRemission.Add(Entity)
				Return True
			Case GetType(tblOnlineApplicationLine)
				Me.tblOnlineApplicationLines.Add(Entity)
				Return True
			' Any type not listed leaves every collection untouched and reports False, so callers
			' can try several record cards in turn.
			Case Else
				Return False
		End Select
	End Function
	''' <summary>
	''' Detaches a child by exact runtime type and returns True for every listed type, whether or
	''' not the child was present, because the result of each Remove is ignored.
	''' </summary>
	Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection
		Select Case Entity.GetType
			Case GetType(tblDebtorRemission)
				Me.tblDebtorRemissions.Remove(Entity)
				Return True
			Case GetType(tblDiaryPupil)
				Me.tblDiaryPupils.Remove(Entity)
				Return True
			' For each type held in two collections, the first matching Case removes the entity
			' from both, so it is detached whichever collection held it. Each removal runs that
			' collection's Fixup, which clears only the back-reference that still points at this
			' record.
			Case GetType(tblGroupMemberBillingPeriod)
				Me.tblGroupMemberBillingPeriodByRemission.Remove(Entity)
				Me.tblGroupMemberBillingPeriodByPayerRemission.Remove(Entity)
				Return True
			Case GetType(tblGroupMemberBillingPeriod)
				Me.tblGroupMemberBillingPeriodByPayerRemission.Remove(Entity)
				Return True
			Case GetType(tblGroupWaitingList)
				Me.tblGroupWaitingLists.Remove(Entity)
				Return True
			Case GetType(tblOnlineTuition)
				Me.tblOnlineTuitions.Remove(Entity)
				Return True
			Case GetType(tblPupilApplication)
				Me.tblPupilApplicationByPayerTuitionRemission.Remove(Entity)
				Me.tblPupilApplicationByTuitionRemission.Remove(Entity)
				Return True
			Case GetType(tblPupilApplication)
				Me.tblPupilApplicationByTuitionRemission.Remove(Entity)
				Return True
			Case GetType(tblPupilBillingPeriod)
				Me.tblPupilBillingPeriodByRemission.Remove(Entity)
				Me.tblPupilBillingPeriodByPayerRemission.Remove(Entity)
				Return True
			Case GetType(tblPupilBillingPeriod)
				Me.tblPupilBillingPeriodByPayerRemission.Remove(Entity)
				Return True
			Case GetType(tblPupilTuition)
				Me.tblPupilTuitions.Remove(Entity)
				Return True
			Case GetType(tblPupilWaitingList)
				Me.tblPupilWaitingLists.Remove(Entity)
				Return True
			Case GetType(tblRemissionScale)
				Me.tblRemissionScales.Remove(Entity)
				Return True
			Case GetType(tblResourceApplication)
				Me.tblResourceApplicationByPayerRemission.Remove(Entity)
				Me.tblResourceApplicationByRemission.Remove(Entity)
				Return True
			Case GetType(tblResourceApplication)
				Me.tblResourceApplicationByRemission.Remove(Entity)
				Return True
			Case GetType(tblResourceHireLoanBillingPeriod)
				Me.tblResourceHireLoanBillingPeriodByRemission.Remove(Entity)
				Me.tblResourceHireLoanBillingPeriodByPayerRemission.Remove(Entity)
				Return True
			Case GetType(tblResourceHireLoanBillingPeriod)
				Me.tblResourceHireLoanBillingPeriodByPayerRemission.Remove(Entity)
				Return True
			Case GetType(tblSubscriptionApplication)
				Me.tblSubscriptionApplicationByRemissionID.Remove(Entity)
				Me.tblSubscriptionApplicationByPayerRemissionID.Remove(Entity)
				Return True
			Case GetType(tblSubscriptionApplication)
				Me.tblSubscriptionApplicationByPayerRemissionID.Remove(Entity)
				Return True
			Case GetType(tblSubscriptionMemberBillingPeriod)
				Me.tblSubscriptionMemberBillingPeriodByRemission.Remove(Entity)
				Me.tblSubscriptionMemberBillingPeriodByPayerRemission.Remove(Entity)
				Return True
			Case GetType(tblSubscriptionMemberBillingPeriod)
				Me.tblSubscriptionMemberBillingPeriodByPayerRemission.Remove(Entity)
				Return True
			Case GetType(tblOnlineApplicationLine)
				Me.tblOnlineApplicationLines.Remove(Entity)
				Return True
			Case Else
				Return False
		End Select
	End Function
	''' <summary>
	''' Copies this record by writing it to memory and reading it back. The navigation collections
	''' are DataMembers, so children and whatever they serialize are copied too, and IsReference
	''' keeps shared objects shared inside the copy. The copy runs OnDeserializedMethod, so its
	''' ChangeTrackingEnabled is True on return.
	''' </summary>
	Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone
		' A new serializer per call, rooted at tblRemission; the KnownType list on the class
		' supplies the child types.
		Dim serializer As New DataContractSerializer(GetType(tblRemission))
		Using stream As New System.IO.MemoryStream
			serializer.WriteObject(stream, Me)
			' WriteObject leaves the stream at its end; rewinding makes ReadObject start from the
			' first byte written.
			stream.Position = 0
			' The Using block still disposes the stream after ReadObject returns, even though the
			' Return sits inside it.
			Return CType(serializer.ReadObject(stream), tblRemission)
		End Using
	End Function
#Region "Scalar Properties"
	''' <summary>
	''' The key property. Unlike the other scalar setters, it records no original value and instead
	''' refuses changes once tracking is on.
	''' </summary>
	<DataMember()>
	Public Property Remission() As System.Guid
		Get
			Return Me._remission
		End Get
		Set(value As Guid)
			' Object.Equals compares the boxed Guids by value, so setting the same key again is a
			' no-op and cannot throw.
			If Not Object.Equals(Me._remission, value) Then
				' A key change is allowed only when tracking is off or the object is Added; for
				' example a tracked record in state Modified or Unchanged throws here and keeps
				' its old key.
				If ((Me.ChangeTracker.ChangeTrackingEnabled _
							AndAlso (Me.ChangeTracker.State <> ObjectState.Added))) Then
					Throw New InvalidOperationException("The property 'Remission' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
				End If
				' No original value is recorded for the key, so the tracker holds no earlier Guid
				' to restore.
				Me._remission = value
				Me.OnPropertyChanged("Remission")
			End If
		End Set
	End Property
	Private _remission As System.Guid

	<DataMember()>
	Public Property RemissionDsc() As String
		Get
			Return Me._remissionDsc
		End Get
		Set(value As String)
			' Object.Equals compares string contents, so an equal string from elsewhere changes
			' nothing; the comparison is case-sensitive, so a change of case alone counts as a
			' change and is recorded.
			If Not Object.Equals(Me._remissionDsc, value) Then
				' The old value is recorded before the field is overwritten; swapping these two
				' lines would store the new value as the original.
				Me.ChangeTracker.RecordOriginalValue("RemissionDsc", Me._remissionDsc)
				Me._remissionDsc = value
				Me.OnPropertyChanged("RemissionDsc")
			End If
		End Set
	End Property
	Private _remissionDsc As String

	<DataMember()>
	Public Property RemissionType() As String
		Get
			Return Me._remissionType
		End Get
		Set(value As String)
			' No check limits the value to the constructor's default letter; any string, Nothing
			' included, is accepted and tracked.
			If Not Object.Equals(Me._remissionType, value) Then
				Me.ChangeTracker.RecordOriginalValue("RemissionType", Me._remissionType)
				Me._remissionType = value
				Me.OnPropertyChanged("RemissionType")
			End If
		End Set
	End Property
	Private _remissionType As String

	<DataMember()>
	Public Property RemissionCat() As String
		Get
			Return Me._remissionCat
		End Get
		Set(value As String)
			If Not Object.Equals(Me._remissionCat, value) Then
				' The tracker keys the original value by this literal, which matches the property
				' name and its entry in GetDataboundProperties.
				Me.ChangeTracker.RecordOriginalValue("RemissionCat", Me._remissionCat)
				Me._remissionCat = value
				Me.OnPropertyChanged("RemissionCat")
			End If
		End Set
	End Property
	Private _remissionCat As String

	<DataMember()>
	Public Property RemissionValue() As Decimal
		Get
			Return Me._remissionValue
		End Get
		Set(value As Decimal)
			' Object.Equals on boxed Decimals compares numeric value, ignoring scale: with 1.5
			' stored, assigning 1.50 counts as no change, so nothing is recorded and the field
			' keeps 1.5.
			If Not Object.Equals(Me._remissionValue, value) Then
				Me.ChangeTracker.RecordOriginalValue("RemissionValue", Me._remissionValue)
				Me._remissionValue = value
				Me.OnPropertyChanged("RemissionValue")
			End If
		End Set
	End Property
	Private _remissionValue As Decimal

	<DataMember()>
	Public Property LimitRemissionToFirstOfType() As Boolean
		Get
			Return Me._limitRemissionToFirstOfType
		End Get
		Set(value As Boolean)
			' Boxed Boolean comparison; only a real flip from False to True or back records the
			' old value and marks the record Modified.
			If Not Object.Equals(Me._limitRemissionToFirstOfType, value) Then
				Me.ChangeTracker.RecordOriginalValue("LimitRemissionToFirstOfType", Me._limitRemissionToFirstOfType)
				Me._limitRemissionToFirstOfType = value
				Me.OnPropertyChanged("LimitRemissionToFirstOfType")
			End If
		End Set
	End Property
	Private _limitRemissionToFirstOfType As Boolean

	<DataMember()>
	Public Property LimitRemissionToMaxYear() As System.Byte
		Get
			Return Me._limitRemissionToMaxYear
		End Get
		Set(value As Byte)
			' The parameter is a Byte, so both sides of Object.Equals are boxed Bytes and compare
			' by value; a caller converting a larger number fails at its own conversion, before
			' this setter runs.
			If Not Object.Equals(Me._limitRemissionToMaxYear, value) Then
				Me.ChangeTracker.RecordOriginalValue("LimitRemissionToMaxYear", Me._limitRemissionToMaxYear)
				Me._limitRemissionToMaxYear = value
				Me.OnPropertyChanged("LimitRemissionToMaxYear")
			End If
		End Set
	End Property
	Private _limitRemissionToMaxYear As System.Byte

	''' <summary>
	''' Not set by the constructor, so a new record starts with the field default False.
	''' </summary>
	<DataMember()>
	Public Property AvailableOnLine() As Boolean
		Get
			Return Me._availableOnLine
		End Get
		Set(value As Boolean)
			If Not Object.Equals(Me._availableOnLine, value) Then
				Me.ChangeTracker.RecordOriginalValue("AvailableOnLine", Me._availableOnLine)
				Me._availableOnLine = value
				Me.OnPropertyChanged("AvailableOnLine")
			End If
		End Set
	End Property
	Private _availableOnLine As Boolean

	''' <summary>
	''' Also read and written through GetArchive and SetArchive, so the IRecordCard path and direct
	''' assignment track changes the same way.
	''' </summary>
	<DataMember()>
	Public Property Archive() As Boolean
		Get
			Return Me._archive
		End Get
		Set(value As Boolean)
			If Not Object.Equals(Me._archive, value) Then
				Me.ChangeTracker.RecordOriginalValue("Archive", Me._archive)
				Me._archive = value
				Me.OnPropertyChanged("Archive")
			End If
		End Set
	End Property
	Private _archive As Boolean

#End Region
#Region "Navigation Properties"
	''' <summary>
	''' Getter of the first navigation collection: the first read creates an empty collection and
	''' hooks FixuptblDebtorRemissions, so reads never return Nothing.
	''' </summary>
	<DataMember()>
	Public Property tblDebtorRemissions() As TrackableCollection(Of tblDebtorRemission)
		Get
			If Me._tblDebtorRemissions Is Nothing Then
				Me._tblDebtorRemissions = New TrackableCollection(Of tblDebtorRemission)()
				AddHandler Me._tblDebtorRemissions.CollectionChanged, AddressOf FixuptblDebtorRemissions
			End If
			Return Me._tblDebtorRemissions
		End Get
		Set(value As TrackableCollection(Of tblDebtorRemission))
			' Setter: the same reference is ignored, and a different one is refused while tracking
			' is on. Otherwise the Fixup handler moves from the old collection to the new one.
			' Assignment raises no CollectionChanged, so children already in the new collection
			' get no back-reference or tracking entries from Fixup. Assigning Nothing is allowed,
			' and the next read then builds a fresh empty collection.
			If Not Object.ReferenceEquals(Me._tblDebtorRemissions, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblDebtorRemissions IsNot Nothing Then
					RemoveHandler Me._tblDebtorRemissions.CollectionChanged, AddressOf FixuptblDebtorRemissions
				End If
				Me._tblDebtorRemissions = value
				If Me._tblDebtorRemissions IsNot Nothing Then
					AddHandler Me._tblDebtorRemissions.CollectionChanged, AddressOf FixuptblDebtorRemissions
				End If
				' Raises PropertyChanged without touching the tracker state, so swapping a
				' collection does not mark the record Modified.
				Me.OnNavigationPropertyChanged("tblDebtorRemissions")
			End If
		End Set
	End Property
	Private _tblDebtorRemissions As TrackableCollection(Of tblDebtorRemission)

	''' <summary>
	''' Same lazy create-and-hook pattern; FixuptblDiaryPupils sets each child's tblRemission
	''' back-reference.
	''' </summary>
	<DataMember()>
	Public Property tblDiaryPupils() As TrackableCollection(Of tblDiaryPupil)
		Get
			If Me._tblDiaryPupils Is Nothing Then
				Me._tblDiaryPupils = New TrackableCollection(Of tblDiaryPupil)()
				AddHandler Me._tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
			End If
			Return Me._tblDiaryPupils
		End Get
		Set(value As TrackableCollection(Of tblDiaryPupil))
			If Not Object.ReferenceEquals(Me._tblDiaryPupils, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblDiaryPupils IsNot Nothing Then
					RemoveHandler Me._tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
				End If
				Me._tblDiaryPupils = value
				If Me._tblDiaryPupils IsNot Nothing Then
					AddHandler Me._tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
				End If
				Me.OnNavigationPropertyChanged("tblDiaryPupils")
			End If
		End Set
	End Property
	Private _tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)

	''' <summary>
	''' One of two collections holding tblGroupMemberBillingPeriod; its Fixup sets
	''' tblRemissionByRemission on each child, separate from the payer link below.
	''' </summary>
	<DataMember()>
	Public Property tblGroupMemberBillingPeriodByRemission() As TrackableCollection(Of tblGroupMemberBillingPeriod)
		Get
			If Me._tblGroupMemberBillingPeriodByRemission Is Nothing Then
				Me._tblGroupMemberBillingPeriodByRemission = New TrackableCollection(Of tblGroupMemberBillingPeriod)()
				AddHandler Me._tblGroupMemberBillingPeriodByRemission.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriodByRemission
			End If
			Return Me._tblGroupMemberBillingPeriodByRemission
		End Get
		Set(value As TrackableCollection(Of tblGroupMemberBillingPeriod))
			If Not Object.ReferenceEquals(Me._tblGroupMemberBillingPeriodByRemission, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblGroupMemberBillingPeriodByRemission IsNot Nothing Then
					RemoveHandler Me._tblGroupMemberBillingPeriodByRemission.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriodByRemission
				End If
				Me._tblGroupMemberBillingPeriodByRemission = value
				If Me._tblGroupMemberBillingPeriodByRemission IsNot Nothing Then
					AddHandler Me._tblGroupMemberBillingPeriodByRemission.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriodByRemission
				End If
				Me.OnNavigationPropertyChanged("tblGroupMemberBillingPeriodByRemission")
			End If
		End Set
	End Property
	Private _tblGroupMemberBillingPeriodByRemission As TrackableCollection(Of tblGroupMemberBillingPeriod)

	''' <summary>
	''' Companion of the previous collection; FixuptblGroupMemberBillingPeriodByPayerRemission sets
	''' tblRemissionByPayerRemission, so one billing period can reference one record here and the
	''' same or another record through the other link.
	''' </summary>
	<DataMember()>
	Public Property tblGroupMemberBillingPeriodByPayerRemission() As TrackableCollection(Of tblGroupMemberBillingPeriod)
		Get
			If Me._tblGroupMemberBillingPeriodByPayerRemission Is Nothing Then
				Me._tblGroupMemberBillingPeriodByPayerRemission = New TrackableCollection(Of tblGroupMemberBillingPeriod)()
				AddHandler Me._tblGroupMemberBillingPeriodByPayerRemission.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriodByPayerRemission
			End If
			Return Me._tblGroupMemberBillingPeriodByPayerRemission
		End Get
		Set(value As TrackableCollection(Of tblGroupMemberBillingPeriod))
			If Not Object.ReferenceEquals(Me._tblGroupMemberBillingPeriodByPayerRemission, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblGroupMemberBillingPeriodByPayerRemission IsNot Nothing Then
					RemoveHandler Me._tblGroupMemberBillingPeriodByPayerRemission.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriodByPayerRemission
				End If
				Me._tblGroupMemberBillingPeriodByPayerRemission = value
				If Me._tblGroupMemberBillingPeriodByPayerRemission IsNot Nothing Then
					AddHandler Me._tblGroupMemberBillingPeriodByPayerRemission.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriodByPayerRemission
				End If
				Me.OnNavigationPropertyChanged("tblGroupMemberBillingPeriodByPayerRemission")
			End If
		End Set
	End Property
	Private _tblGroupMemberBillingPeriodByPayerRemission As TrackableCollection(Of tblGroupMemberBillingPeriod)

	''' <summary>
	''' Children added here get their tblRemission back-reference from FixuptblGroupWaitingLists.
	''' </summary>
	<DataMember()>
	Public Property tblGroupWaitingLists() As TrackableCollection(Of tblGroupWaitingList)
		Get
			If Me._tblGroupWaitingLists Is Nothing Then
				Me._tblGroupWaitingLists = New TrackableCollection(Of tblGroupWaitingList)()
				AddHandler Me._tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
			End If
			Return Me._tblGroupWaitingLists
		End Get
		Set(value As TrackableCollection(Of tblGroupWaitingList))
			If Not Object.ReferenceEquals(Me._tblGroupWaitingLists, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblGroupWaitingLists IsNot Nothing Then
					RemoveHandler Me._tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
				End If
				Me._tblGroupWaitingLists = value
				If Me._tblGroupWaitingLists IsNot Nothing Then
					AddHandler Me._tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
				End If
				Me.OnNavigationPropertyChanged("tblGroupWaitingLists")
			End If
		End Set
	End Property
	Private _tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)

	''' <summary>
	''' Lazily built and hooked to FixuptblOnlineTuitions, which links each child through
	''' tblRemission.
	''' </summary>
	<DataMember()>
	Public Property tblOnlineTuitions() As TrackableCollection(Of tblOnlineTuition)
		Get
			If Me._tblOnlineTuitions Is Nothing Then
				Me._tblOnlineTuitions = New TrackableCollection(Of tblOnlineTuition)()
				AddHandler Me._tblOnlineTuitions.CollectionChanged, AddressOf FixuptblOnlineTuitions
			End If
			Return Me._tblOnlineTuitions
		End Get
		Set(value As TrackableCollection(Of tblOnlineTuition))
			If Not Object.ReferenceEquals(Me._tblOnlineTuitions, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblOnlineTuitions IsNot Nothing Then
					RemoveHandler Me._tblOnlineTuitions.CollectionChanged, AddressOf FixuptblOnlineTuitions
				End If
				Me._tblOnlineTuitions = value
				If Me._tblOnlineTuitions IsNot Nothing Then
					AddHandler Me._tblOnlineTuitions.CollectionChanged, AddressOf FixuptblOnlineTuitions
				End If
				Me.OnNavigationPropertyChanged("tblOnlineTuitions")
			End If
		End Set
	End Property
	Private _tblOnlineTuitions As TrackableCollection(Of tblOnlineTuition)

	''' <summary>
	''' First of the two tblPupilApplication collections; its Fixup writes
	''' tblRemissionByPayerTuitionRemission on each child.
	''' </summary>
	<DataMember()>
	Public Property tblPupilApplicationByPayerTuitionRemission() As TrackableCollection(Of tblPupilApplication)
		Get
			If Me._tblPupilApplicationByPayerTuitionRemission Is Nothing Then
				Me._tblPupilApplicationByPayerTuitionRemission = New TrackableCollection(Of tblPupilApplication)()
				AddHandler Me._tblPupilApplicationByPayerTuitionRemission.CollectionChanged, AddressOf FixuptblPupilApplicationByPayerTuitionRemission
			End If
			Return Me._tblPupilApplicationByPayerTuitionRemission
		End Get
		Set(value As TrackableCollection(Of tblPupilApplication))
			If Not Object.ReferenceEquals(Me._tblPupilApplicationByPayerTuitionRemission, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblPupilApplicationByPayerTuitionRemission IsNot Nothing Then
					RemoveHandler Me._tblPupilApplicationByPayerTuitionRemission.CollectionChanged, AddressOf FixuptblPupilApplicationByPayerTuitionRemission
				End If
				Me._tblPupilApplicationByPayerTuitionRemission = value
				If Me._tblPupilApplicationByPayerTuitionRemission IsNot Nothing Then
					AddHandler Me._tblPupilApplicationByPayerTuitionRemission.CollectionChanged, AddressOf FixuptblPupilApplicationByPayerTuitionRemission
				End If
				Me.OnNavigationPropertyChanged("tblPupilApplicationByPayerTuitionRemission")
			End If
		End Set
	End Property
	Private _tblPupilApplicationByPayerTuitionRemission As TrackableCollection(Of tblPupilApplication)

	''' <summary>
	''' Second tblPupilApplication collection; its Fixup writes tblRemissionByTuitionRemission, a
	''' separate link from the payer one above.
	''' </summary>
	<DataMember()>
	Public Property tblPupilApplicationByTuitionRemission() As TrackableCollection(Of tblPupilApplication)
		Get
			If Me._tblPupilApplicationByTuitionRemission Is Nothing Then
				Me._tblPupilApplicationByTuitionRemission = New TrackableCollection(Of tblPupilApplication)()
				AddHandler Me._tblPupilApplicationByTuitionRemission.CollectionChanged, AddressOf FixuptblPupilApplicationByTuitionRemission
			End If
			Return Me._tblPupilApplicationByTuitionRemission
		End Get
		Set(value As TrackableCollection(Of tblPupilApplication))
			If Not Object.ReferenceEquals(Me._tblPupilApplicationByTuitionRemission, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblPupilApplicationByTuitionRemission IsNot Nothing Then
					RemoveHandler Me._tblPupilApplicationByTuitionRemission.CollectionChanged, AddressOf FixuptblPupilApplicationByTuitionRemission
				End If
				Me._tblPupilApplicationByTuitionRemission = value
				If Me._tblPupilApplicationByTuitionRemission IsNot Nothing Then
					AddHandler Me._tblPupilApplicationByTuitionRemission.CollectionChanged, AddressOf FixuptblPupilApplicationByTuitionRemission
				End If
				Me.OnNavigationPropertyChanged("tblPupilApplicationByTuitionRemission")
			End If
		End Set
	End Property
	Private _tblPupilApplicationByTuitionRemission As TrackableCollection(Of tblPupilApplication)

	''' <summary>
	''' First tblPupilBillingPeriod collection; each child's tblRemissionByRemission is set by its
	''' Fixup.
	''' </summary>
	<DataMember()>
	Public Property tblPupilBillingPeriodByRemission() As TrackableCollection(Of tblPupilBillingPeriod)
		Get
			If Me._tblPupilBillingPeriodByRemission Is Nothing Then
				Me._tblPupilBillingPeriodByRemission = New TrackableCollection(Of tblPupilBillingPeriod)()
				AddHandler Me._tblPupilBillingPeriodByRemission.CollectionChanged, AddressOf FixuptblPupilBillingPeriodByRemission
			End If
			Return Me._tblPupilBillingPeriodByRemission
		End Get
		Set(value As TrackableCollection(Of tblPupilBillingPeriod))
			If Not Object.ReferenceEquals(Me._tblPupilBillingPeriodByRemission, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblPupilBillingPeriodByRemission IsNot Nothing Then
					RemoveHandler Me._tblPupilBillingPeriodByRemission.CollectionChanged, AddressOf FixuptblPupilBillingPeriodByRemission
				End If
				Me._tblPupilBillingPeriodByRemission = value
				If Me._tblPupilBillingPeriodByRemission IsNot Nothing Then
					AddHandler Me._tblPupilBillingPeriodByRemission.CollectionChanged, AddressOf FixuptblPupilBillingPeriodByRemission
				End If
				Me.OnNavigationPropertyChanged("tblPupilBillingPeriodByRemission")
			End If
		End Set
	End Property
	Private _tblPupilBillingPeriodByRemission As TrackableCollection(Of tblPupilBillingPeriod)

	''' <summary>
	''' Second tblPupilBillingPeriod collection; each child's tblRemissionByPayerRemission is set by
	''' its Fixup.
	''' </summary>
	<DataMember()>
	Public Property tblPupilBillingPeriodByPayerRemission() As TrackableCollection(Of tblPupilBillingPeriod)
		Get
			If Me._tblPupilBillingPeriodByPayerRemission Is Nothing Then
				Me._tblPupilBillingPeriodByPayerRemission = New TrackableCollection(Of tblPupilBillingPeriod)()
				AddHandler Me._tblPupilBillingPeriodByPayerRemission.CollectionChanged, AddressOf FixuptblPupilBillingPeriodByPayerRemission
			End If
			Return Me._tblPupilBillingPeriodByPayerRemission
		End Get
		Set(value As TrackableCollection(Of tblPupilBillingPeriod))
			If Not Object.ReferenceEquals(Me._tblPupilBillingPeriodByPayerRemission, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblPupilBillingPeriodByPayerRemission IsNot Nothing Then
					RemoveHandler Me._tblPupilBillingPeriodByPayerRemission.CollectionChanged, AddressOf FixuptblPupilBillingPeriodByPayerRemission
				End If
				Me._tblPupilBillingPeriodByPayerRemission = value
				If Me._tblPupilBillingPeriodByPayerRemission IsNot Nothing Then
					AddHandler Me._tblPupilBillingPeriodByPayerRemission.CollectionChanged, AddressOf FixuptblPupilBillingPeriodByPayerRemission
				End If
				Me.OnNavigationPropertyChanged("tblPupilBillingPeriodByPayerRemission")
			End If
		End Set
	End Property
	Private _tblPupilBillingPeriodByPayerRemission As TrackableCollection(Of tblPupilBillingPeriod)

	''' <summary>
	''' Hooked to FixuptblPupilTuitions, which links children through tblRemission.
	''' </summary>
	<DataMember()>
	Public Property tblPupilTuitions() As TrackableCollection(Of tblPupilTuition)
		Get
			If Me._tblPupilTuitions Is Nothing Then
				Me._tblPupilTuitions = New TrackableCollection(Of tblPupilTuition)()
				AddHandler Me._tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
			End If
			Return Me._tblPupilTuitions
		End Get
		Set(value As TrackableCollection(Of tblPupilTuition))
			If Not Object.ReferenceEquals(Me._tblPupilTuitions, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblPupilTuitions IsNot Nothing Then
					RemoveHandler Me._tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
				End If
				Me._tblPupilTuitions = value
				If Me._tblPupilTuitions IsNot Nothing Then
					AddHandler Me._tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
				End If
				Me.OnNavigationPropertyChanged("tblPupilTuitions")
			End If
		End Set
	End Property
	Private _tblPupilTuitions As TrackableCollection(Of tblPupilTuition)

	''' <summary>
	''' Hooked to FixuptblPupilWaitingLists, which links children through tblRemission.
	''' </summary>
	<DataMember()>
	Public Property tblPupilWaitingLists() As TrackableCollection(Of tblPupilWaitingList)
		Get
			If Me._tblPupilWaitingLists Is Nothing Then
				Me._tblPupilWaitingLists = New TrackableCollection(Of tblPupilWaitingList)()
				AddHandler Me._tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
			End If
			Return Me._tblPupilWaitingLists
		End Get
		Set(value As TrackableCollection(Of tblPupilWaitingList))
			If Not Object.ReferenceEquals(Me._tblPupilWaitingLists, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblPupilWaitingLists IsNot Nothing Then
					RemoveHandler Me._tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
				End If
				Me._tblPupilWaitingLists = value
				If Me._tblPupilWaitingLists IsNot Nothing Then
					AddHandler Me._tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
				End If
				Me.OnNavigationPropertyChanged("tblPupilWaitingLists")
			End If
		End Set
	End Property
	Private _tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)

	''' <summary>
	''' The only collection whose items also listen to this record's tracker: each tblRemissionScale
	''' subscribes HandleCascadeDelete to ChangeTracker.ObjectStateChanging, both here and in
	''' FixuptblRemissionScales.
	''' </summary>
	<DataMember()>
	Public Property tblRemissionScales() As TrackableCollection(Of tblRemissionScale)
		Get
			If Me._tblRemissionScales Is Nothing Then
				Me._tblRemissionScales = New TrackableCollection(Of tblRemissionScale)()
				AddHandler Me._tblRemissionScales.CollectionChanged, AddressOf FixuptblRemissionScales
			End If
			Return Me._tblRemissionScales
		End Get
		Set(value As TrackableCollection(Of tblRemissionScale))
			If Not Object.ReferenceEquals(Me._tblRemissionScales, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblRemissionScales IsNot Nothing Then
					RemoveHandler Me._tblRemissionScales.CollectionChanged, AddressOf FixuptblRemissionScales
					' Unsubscribes every scale in the outgoing collection before the swap, so
					' scales no longer held here stop receiving this record's state changes.
					For Each item In Me._tblRemissionScales
						RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
					Next
				End If
				Me._tblRemissionScales = value
				If Me._tblRemissionScales IsNot Nothing Then
					AddHandler Me._tblRemissionScales.CollectionChanged, AddressOf FixuptblRemissionScales
					' Subscribes every scale in the incoming collection here, because assignment
					' raises no CollectionChanged and FixuptblRemissionScales would not subscribe
					' them.
					For Each item In Me._tblRemissionScales
						AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
					Next
				End If
				Me.OnNavigationPropertyChanged("tblRemissionScales")
			End If
		End Set
	End Property
	Private _tblRemissionScales As TrackableCollection(Of tblRemissionScale)

	''' <summary>
	''' First tblResourceApplication collection; its Fixup sets tblRemissionByPayerRemission on each
	''' child.
	''' </summary>
	<DataMember()>
	Public Property tblResourceApplicationByPayerRemission() As TrackableCollection(Of tblResourceApplication)
		Get
			If Me._tblResourceApplicationByPayerRemission Is Nothing Then
				Me._tblResourceApplicationByPayerRemission = New TrackableCollection(Of tblResourceApplication)()
				AddHandler Me._tblResourceApplicationByPayerRemission.CollectionChanged, AddressOf FixuptblResourceApplicationByPayerRemission
			End If
			Return Me._tblResourceApplicationByPayerRemission
		End Get
		Set(value As TrackableCollection(Of tblResourceApplication))
			If Not Object.ReferenceEquals(Me._tblResourceApplicationByPayerRemission, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblResourceApplicationByPayerRemission IsNot Nothing Then
					RemoveHandler Me._tblResourceApplicationByPayerRemission.CollectionChanged, AddressOf FixuptblResourceApplicationByPayerRemission
				End If
				Me._tblResourceApplicationByPayerRemission = value
				If Me._tblResourceApplicationByPayerRemission IsNot Nothing Then
					AddHandler Me._tblResourceApplicationByPayerRemission.CollectionChanged, AddressOf FixuptblResourceApplicationByPayerRemission
				End If
				Me.OnNavigationPropertyChanged("tblResourceApplicationByPayerRemission")
			End If
		End Set
	End Property
	Private _tblResourceApplicationByPayerRemission As TrackableCollection(Of tblResourceApplication)

	''' <summary>
	''' Second tblResourceApplication collection; its Fixup sets tblRemissionByRemission on each
	''' child.
	''' </summary>
	<DataMember()>
	Public Property tblResourceApplicationByRemission() As TrackableCollection(Of tblResourceApplication)
		Get
			If Me._tblResourceApplicationByRemission Is Nothing Then
				Me._tblResourceApplicationByRemission = New TrackableCollection(Of tblResourceApplication)()
				AddHandler Me._tblResourceApplicationByRemission.CollectionChanged, AddressOf FixuptblResourceApplicationByRemission
			End If
			Return Me._tblResourceApplicationByRemission
		End Get
		Set(value As TrackableCollection(Of tblResourceApplication))
			If Not Object.ReferenceEquals(Me._tblResourceApplicationByRemission, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblResourceApplicationByRemission IsNot Nothing Then
					RemoveHandler Me._tblResourceApplicationByRemission.CollectionChanged, AddressOf FixuptblResourceApplicationByRemission
				End If
				Me._tblResourceApplicationByRemission = value
				If Me._tblResourceApplicationByRemission IsNot Nothing Then
					AddHandler Me._tblResourceApplicationByRemission.CollectionChanged, AddressOf FixuptblResourceApplicationByRemission
				End If
				Me.OnNavigationPropertyChanged("tblResourceApplicationByRemission")
			End If
		End Set
	End Property
	Private _tblResourceApplicationByRemission As TrackableCollection(Of tblResourceApplication)

	''' <summary>
	''' First tblResourceHireLoanBillingPeriod collection; its Fixup writes tblRemissionByRemission.
	''' </summary>
	<DataMember()>
	Public Property tblResourceHireLoanBillingPeriodByRemission() As TrackableCollection(Of tblResourceHireLoanBillingPeriod)
		Get
			If Me._tblResourceHireLoanBillingPeriodByRemission Is Nothing Then
				Me._tblResourceHireLoanBillingPeriodByRemission = New TrackableCollection(Of tblResourceHireLoanBillingPeriod)()
				AddHandler Me._tblResourceHireLoanBillingPeriodByRemission.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriodByRemission
			End If
			Return Me._tblResourceHireLoanBillingPeriodByRemission
		End Get
		Set(value As TrackableCollection(Of tblResourceHireLoanBillingPeriod))
			If Not Object.ReferenceEquals(Me._tblResourceHireLoanBillingPeriodByRemission, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblResourceHireLoanBillingPeriodByRemission IsNot Nothing Then
					RemoveHandler Me._tblResourceHireLoanBillingPeriodByRemission.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriodByRemission
				End If
				Me._tblResourceHireLoanBillingPeriodByRemission = value
				If Me._tblResourceHireLoanBillingPeriodByRemission IsNot Nothing Then
					AddHandler Me._tblResourceHireLoanBillingPeriodByRemission.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriodByRemission
				End If
				Me.OnNavigationPropertyChanged("tblResourceHireLoanBillingPeriodByRemission")
			End If
		End Set
	End Property
	Private _tblResourceHireLoanBillingPeriodByRemission As TrackableCollection(Of tblResourceHireLoanBillingPeriod)

	''' <summary>
	''' Second tblResourceHireLoanBillingPeriod collection; its Fixup writes
	''' tblRemissionByPayerRemission.
	''' </summary>
	<DataMember()>
	Public Property tblResourceHireLoanBillingPeriodByPayerRemission() As TrackableCollection(Of tblResourceHireLoanBillingPeriod)
		Get
			If Me._tblResourceHireLoanBillingPeriodByPayerRemission Is Nothing Then
				Me._tblResourceHireLoanBillingPeriodByPayerRemission = New TrackableCollection(Of tblResourceHireLoanBillingPeriod)()
				AddHandler Me._tblResourceHireLoanBillingPeriodByPayerRemission.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriodByPayerRemission
			End If
			Return Me._tblResourceHireLoanBillingPeriodByPayerRemission
		End Get
		Set(value As TrackableCollection(Of tblResourceHireLoanBillingPeriod))
			If Not Object.ReferenceEquals(Me._tblResourceHireLoanBillingPeriodByPayerRemission, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblResourceHireLoanBillingPeriodByPayerRemission IsNot Nothing Then
					RemoveHandler Me._tblResourceHireLoanBillingPeriodByPayerRemission.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriodByPayerRemission
				End If
				Me._tblResourceHireLoanBillingPeriodByPayerRemission = value
				If Me._tblResourceHireLoanBillingPeriodByPayerRemission IsNot Nothing Then
					AddHandler Me._tblResourceHireLoanBillingPeriodByPayerRemission.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriodByPayerRemission
				End If
				Me.OnNavigationPropertyChanged("tblResourceHireLoanBillingPeriodByPayerRemission")
			End If
		End Set
	End Property
	Private _tblResourceHireLoanBillingPeriodByPayerRemission As TrackableCollection(Of tblResourceHireLoanBillingPeriod)

	''' <summary>
	''' First tblSubscriptionApplication collection; the child link set by its Fixup is
	''' tblRemissionByRemissionID.
	''' </summary>
	<DataMember()>
	Public Property tblSubscriptionApplicationByRemissionID() As TrackableCollection(Of tblSubscriptionApplication)
		Get
			If Me._tblSubscriptionApplicationByRemissionID Is Nothing Then
				Me._tblSubscriptionApplicationByRemissionID = New TrackableCollection(Of tblSubscriptionApplication)()
				AddHandler Me._tblSubscriptionApplicationByRemissionID.CollectionChanged, AddressOf FixuptblSubscriptionApplicationByRemissionID
			End If
			Return Me._tblSubscriptionApplicationByRemissionID
		End Get
		Set(value As TrackableCollection(Of tblSubscriptionApplication))
			If Not Object.ReferenceEquals(Me._tblSubscriptionApplicationByRemissionID, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblSubscriptionApplicationByRemissionID IsNot Nothing Then
					RemoveHandler Me._tblSubscriptionApplicationByRemissionID.CollectionChanged, AddressOf FixuptblSubscriptionApplicationByRemissionID
				End If
				Me._tblSubscriptionApplicationByRemissionID = value
				If Me._tblSubscriptionApplicationByRemissionID IsNot Nothing Then
					AddHandler Me._tblSubscriptionApplicationByRemissionID.CollectionChanged, AddressOf FixuptblSubscriptionApplicationByRemissionID
				End If
				Me.OnNavigationPropertyChanged("tblSubscriptionApplicationByRemissionID")
			End If
		End Set
	End Property
	Private _tblSubscriptionApplicationByRemissionID As TrackableCollection(Of tblSubscriptionApplication)

	''' <summary>
	''' Second tblSubscriptionApplication collection; the child link set by its Fixup is
	''' tblRemissionByPayerRemissionID.
	''' </summary>
	<DataMember()>
	Public Property tblSubscriptionApplicationByPayerRemissionID() As TrackableCollection(Of tblSubscriptionApplication)
		Get
			If Me._tblSubscriptionApplicationByPayerRemissionID Is Nothing Then
				Me._tblSubscriptionApplicationByPayerRemissionID = New TrackableCollection(Of tblSubscriptionApplication)()
				AddHandler Me._tblSubscriptionApplicationByPayerRemissionID.CollectionChanged, AddressOf FixuptblSubscriptionApplicationByPayerRemissionID
			End If
			Return Me._tblSubscriptionApplicationByPayerRemissionID
		End Get
		Set(value As TrackableCollection(Of tblSubscriptionApplication))
			If Not Object.ReferenceEquals(Me._tblSubscriptionApplicationByPayerRemissionID, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblSubscriptionApplicationByPayerRemissionID IsNot Nothing Then
					RemoveHandler Me._tblSubscriptionApplicationByPayerRemissionID.CollectionChanged, AddressOf FixuptblSubscriptionApplicationByPayerRemissionID
				End If
				Me._tblSubscriptionApplicationByPayerRemissionID = value
				If Me._tblSubscriptionApplicationByPayerRemissionID IsNot Nothing Then
					AddHandler Me._tblSubscriptionApplicationByPayerRemissionID.CollectionChanged, AddressOf FixuptblSubscriptionApplicationByPayerRemissionID
				End If
				Me.OnNavigationPropertyChanged("tblSubscriptionApplicationByPayerRemissionID")
			End If
		End Set
	End Property
	Private _tblSubscriptionApplicationByPayerRemissionID As TrackableCollection(Of tblSubscriptionApplication)

	''' <summary>
	''' First tblSubscriptionMemberBillingPeriod collection; its Fixup sets tblRemissionByRemission.
	''' </summary>
	<DataMember()>
	Public Property tblSubscriptionMemberBillingPeriodByRemission() As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
		Get
			If Me._tblSubscriptionMemberBillingPeriodByRemission Is Nothing Then
				Me._tblSubscriptionMemberBillingPeriodByRemission = New TrackableCollection(Of tblSubscriptionMemberBillingPeriod)()
				AddHandler Me._tblSubscriptionMemberBillingPeriodByRemission.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriodByRemission
			End If
			Return Me._tblSubscriptionMemberBillingPeriodByRemission
		End Get
		Set(value As TrackableCollection(Of tblSubscriptionMemberBillingPeriod))
			If Not Object.ReferenceEquals(Me._tblSubscriptionMemberBillingPeriodByRemission, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblSubscriptionMemberBillingPeriodByRemission IsNot Nothing Then
					RemoveHandler Me._tblSubscriptionMemberBillingPeriodByRemission.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriodByRemission
				End If
				Me._tblSubscriptionMemberBillingPeriodByRemission = value
				If Me._tblSubscriptionMemberBillingPeriodByRemission IsNot Nothing Then
					AddHandler Me._tblSubscriptionMemberBillingPeriodByRemission.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriodByRemission
				End If
				Me.OnNavigationPropertyChanged("tblSubscriptionMemberBillingPeriodByRemission")
			End If
		End Set
	End Property
	Private _tblSubscriptionMemberBillingPeriodByRemission As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)

	''' <summary>
	''' Second tblSubscriptionMemberBillingPeriod collection; its Fixup sets
	''' tblRemissionByPayerRemission.
	''' </summary>
	<DataMember()>
	Public Property tblSubscriptionMemberBillingPeriodByPayerRemission() As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
		Get
			If Me._tblSubscriptionMemberBillingPeriodByPayerRemission Is Nothing Then
				Me._tblSubscriptionMemberBillingPeriodByPayerRemission = New TrackableCollection(Of tblSubscriptionMemberBillingPeriod)()
				AddHandler Me._tblSubscriptionMemberBillingPeriodByPayerRemission.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriodByPayerRemission
			End If
			Return Me._tblSubscriptionMemberBillingPeriodByPayerRemission
		End Get
		Set(value As TrackableCollection(Of tblSubscriptionMemberBillingPeriod))
			If Not Object.ReferenceEquals(Me._tblSubscriptionMemberBillingPeriodByPayerRemission, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblSubscriptionMemberBillingPeriodByPayerRemission IsNot Nothing Then
					RemoveHandler Me._tblSubscriptionMemberBillingPeriodByPayerRemission.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriodByPayerRemission
				End If
				Me._tblSubscriptionMemberBillingPeriodByPayerRemission = value
				If Me._tblSubscriptionMemberBillingPeriodByPayerRemission IsNot Nothing Then
					AddHandler Me._tblSubscriptionMemberBillingPeriodByPayerRemission.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriodByPayerRemission
				End If
				Me.OnNavigationPropertyChanged("tblSubscriptionMemberBillingPeriodByPayerRemission")
			End If
		End Set
	End Property
	Private _tblSubscriptionMemberBillingPeriodByPayerRemission As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)

	''' <summary>
	''' Last navigation collection, hooked to FixuptblOnlineApplicationLines, which links children
	''' through tblRemission.
	''' </summary>
	<DataMember()>
	Public Property tblOnlineApplicationLines() As TrackableCollection(Of tblOnlineApplicationLine)
		Get
			If Me._tblOnlineApplicationLines Is Nothing Then
				Me._tblOnlineApplicationLines = New TrackableCollection(Of tblOnlineApplicationLine)()
				AddHandler Me._tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
			End If
			Return Me._tblOnlineApplicationLines
		End Get
		Set(value As TrackableCollection(Of tblOnlineApplicationLine))
			If Not Object.ReferenceEquals(Me._tblOnlineApplicationLines, value) Then
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				If Me._tblOnlineApplicationLines IsNot Nothing Then
					RemoveHandler Me._tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
				End If
				Me._tblOnlineApplicationLines = value
				If Me._tblOnlineApplicationLines IsNot Nothing Then
					AddHandler Me._tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
				End If
				Me.OnNavigationPropertyChanged("tblOnlineApplicationLines")
			End If
		End Set
	End Property
	Private _tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)

#End Region
#Region "Change Tracking"
	''' <summary>
	''' Runs after every scalar change, whether or not tracking is enabled. Unchanged becomes
	''' Modified, and Modified stays Modified; Added stays Added and Deleted stays Deleted, so
	''' editing a new or deleted record does not turn it into a plain update.
	''' </summary>
	Protected Overridable Sub OnPropertyChanged(propertyName As String)
		If ((Me.ChangeTracker.State <> ObjectState.Added) _
					AndAlso (Me.ChangeTracker.State <> ObjectState.Deleted)) Then
			Me.ChangeTracker.State = ObjectState.Modified
		End If
		RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
	End Sub
	''' <summary>
	''' Only notifies listeners; collection swaps leave the tracker state as it is.
	''' </summary>
	Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
		RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
	End Sub
	''' <summary>
	''' Declared Private, so listeners can subscribe only through an INotifyPropertyChanged
	''' reference to this object.
	''' </summary>
	Private Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	''' <summary>
	''' NonSerialized affects only formatter-based serialization; DataContractSerializer ignores
	''' this field and reads and writes the tracker through the ChangeTracker DataMember property.
	''' </summary>
	<NonSerialized()> _
	Private _changeTracker As ObjectChangeTracker

	''' <summary>
	''' The first read creates a tracker and subscribes HandleObjectStateChanging, so reads never
	''' return Nothing. The setter moves that subscription from the old tracker to the new one;
	''' assigning Nothing is allowed, and the next read creates a fresh tracker.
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
		Set
			If _changeTracker IsNot Nothing Then
				RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
			End If
			_changeTracker = Value
			If _changeTracker IsNot Nothing Then
				AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
			End If
		End Set
	End Property
	''' <summary>
	''' Reacts only to a change to Deleted; every other state passes through untouched.
	''' </summary>
	Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
		If (e.NewState = ObjectState.Deleted) Then
			' Emptying the collections runs each Fixup's removal path, which clears children's
			' back-references to this record and logs the removals while tracking is on.
			Me.ClearNavigationProperties
		End If
	End Sub
#End Region
#Region "Deserialization Fixup"
	''' <summary>
	''' Backing field for IsDeserializing; the property exposes it read-only to subclasses and
	''' writable only inside this class.
	''' </summary>
	Private _isDeserializing As Boolean
	Protected Property IsDeserializing As Boolean
		Get
			Return _isDeserializing
		End Get
		Private Set(value As Boolean)
			_isDeserializing = Value
		End Set
	End Property

	''' <summary>
	''' Called by the serializer before any member is read; the flag makes every Fixup handler
	''' return at once while the serializer fills the collections.
	''' </summary>
	<OnDeserializing> _
	Public Sub OnDeserializingMethod(context As StreamingContext)
		Me.IsDeserializing = True
	End Sub
	''' <summary>
	''' Called after all members are read: Fixup handlers work again and tracking is switched on
	''' whatever the stream held, so later edits to the copy are recorded. Back-references were not
	''' set by Fixup during this pass.
	''' </summary>
	<OnDeserialized> _
	Public Sub OnDeserializedMethod(context As StreamingContext)
		Me.IsDeserializing = False
		Me.ChangeTracker.ChangeTrackingEnabled = True
	End Sub
	''' <summary>
	''' Calls Clear on all twenty-two collections in turn; each Clear raises that collection's
	''' CollectionChanged, so its Fixup handler gets the chance to detach the removed children.
	''' Subclasses may override this to clear more.
	''' </summary>
	Protected Overridable Sub ClearNavigationProperties()
		Me.tblDebtorRemissions.Clear
		Me.tblDiaryPupils.Clear
		Me.tblGroupMemberBillingPeriodByRemission.Clear
		Me.tblGroupMemberBillingPeriodByPayerRemission.Clear
		Me.tblGroupWaitingLists.Clear
		Me.tblOnlineTuitions.Clear
		Me.tblPupilApplicationByPayerTuitionRemission.Clear
		Me.tblPupilApplicationByTuitionRemission.Clear
		Me.tblPupilBillingPeriodByRemission.Clear
		Me.tblPupilBillingPeriodByPayerRemission.Clear
		Me.tblPupilTuitions.Clear
		Me.tblPupilWaitingLists.Clear
		' Any scale reported as removed here also has its HandleCascadeDelete unsubscribed by
		' FixuptblRemissionScales.
		Me.tblRemissionScales.Clear
		Me.tblResourceApplicationByPayerRemission.Clear
		Me.tblResourceApplicationByRemission.Clear
		Me.tblResourceHireLoanBillingPeriodByRemission.Clear
		Me.tblResourceHireLoanBillingPeriodByPayerRemission.Clear
		Me.tblSubscriptionApplicationByRemissionID.Clear
		Me.tblSubscriptionApplicationByPayerRemissionID.Clear
		Me.tblSubscriptionMemberBillingPeriodByRemission.Clear
		Me.tblSubscriptionMemberBillingPeriodByPayerRemission.Clear
		Me.tblOnlineApplicationLines.Clear
	End Sub
	''' <summary>
	''' Keeps both ends of the link in step for tblDebtorRemissions. New items point at this record;
	''' old items lose the link only if it still points here. With tracking on, additions and
	''' removals are logged under the collection's name, and an untracked child starts tracking. A
	''' Replace event carries both lists, and new items are handled before old ones.
	''' </summary>
	Private Sub FixuptblDebtorRemissions(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		' Returns while the serializer is filling the collection, so loading neither rewrites
		' back-references nor logs additions.
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblDebtorRemission In e.NewItems
				' The back-reference is set whether or not tracking is on, so the two ends of the
				' link agree even on an untracked record.
				item.tblRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					' Adding to a tracked record pulls an untracked child into tracking, so its
					' later edits are recorded too.
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					' Logged under the literal collection name, which matches the property name
					' exactly.
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorRemissions", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblDebtorRemission In e.OldItems
				' A child already moved to another record before this event is handled keeps its
				' new back-reference; only links still pointing here are cleared.
				If Object.ReferenceEquals(item.tblRemission, Me) Then
					item.tblRemission = Nothing
				End If
				' Removals are logged only while tracking is on; with tracking off, only the
				' back-reference is cleared.
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorRemissions", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Same add and remove handling for tblDiaryPupils, using the child's tblRemission link.
	''' </summary>
	Private Sub FixuptblDiaryPupils(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblDiaryPupil In e.NewItems
				item.tblRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryPupils", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblDiaryPupil In e.OldItems
				If Object.ReferenceEquals(item.tblRemission, Me) Then
					item.tblRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryPupils", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Uses tblRemissionByRemission, so the payer link on the same billing period is left alone by
	''' this handler.
	''' </summary>
	Private Sub FixuptblGroupMemberBillingPeriodByRemission(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblGroupMemberBillingPeriod In e.NewItems
				' Overwrites any earlier value of this link, so adding the child here moves its
				' non-payer link to this record.
				item.tblRemissionByRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMemberBillingPeriodByRemission", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblGroupMemberBillingPeriod In e.OldItems
				' Clears only the non-payer link and only when it still points here; the payer
				' link is handled by the next method.
				If Object.ReferenceEquals(item.tblRemissionByRemission, Me) Then
					item.tblRemissionByRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMemberBillingPeriodByRemission", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Mirrors the previous handler for the payer link, tblRemissionByPayerRemission, and logs
	''' under the payer collection's name.
	''' </summary>
	Private Sub FixuptblGroupMemberBillingPeriodByPayerRemission(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblGroupMemberBillingPeriod In e.NewItems
				item.tblRemissionByPayerRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMemberBillingPeriodByPayerRemission", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblGroupMemberBillingPeriod In e.OldItems
				If Object.ReferenceEquals(item.tblRemissionByPayerRemission, Me) Then
					item.tblRemissionByPayerRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMemberBillingPeriodByPayerRemission", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Handles tblGroupWaitingLists through the child's tblRemission link, with the same
	''' deserialization guard and tracking rules.
	''' </summary>
	Private Sub FixuptblGroupWaitingLists(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblGroupWaitingList In e.NewItems
				item.tblRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblGroupWaitingLists", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblGroupWaitingList In e.OldItems
				If Object.ReferenceEquals(item.tblRemission, Me) Then
					item.tblRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupWaitingLists", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Handles tblOnlineTuitions through tblRemission; removed children are detached only if they
	''' still point here.
	''' </summary>
	Private Sub FixuptblOnlineTuitions(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblOnlineTuition In e.NewItems
				item.tblRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineTuitions", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblOnlineTuition In e.OldItems
				If Object.ReferenceEquals(item.tblRemission, Me) Then
					item.tblRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitions", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Works on the payer link tblRemissionByPayerTuitionRemission of tblPupilApplication; the
	''' other link on the same application is left as is.
	''' </summary>
	Private Sub FixuptblPupilApplicationByPayerTuitionRemission(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblPupilApplication In e.NewItems
				item.tblRemissionByPayerTuitionRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplicationByPayerTuitionRemission", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblPupilApplication In e.OldItems
				If Object.ReferenceEquals(item.tblRemissionByPayerTuitionRemission, Me) Then
					item.tblRemissionByPayerTuitionRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplicationByPayerTuitionRemission", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Works on tblRemissionByTuitionRemission, so the payer link handled by the previous method is
	''' left unchanged.
	''' </summary>
	Private Sub FixuptblPupilApplicationByTuitionRemission(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblPupilApplication In e.NewItems
				item.tblRemissionByTuitionRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplicationByTuitionRemission", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblPupilApplication In e.OldItems
				If Object.ReferenceEquals(item.tblRemissionByTuitionRemission, Me) Then
					item.tblRemissionByTuitionRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplicationByTuitionRemission", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Sets or clears tblRemissionByRemission on tblPupilBillingPeriod children, logging under
	''' tblPupilBillingPeriodByRemission.
	''' </summary>
	Private Sub FixuptblPupilBillingPeriodByRemission(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblPupilBillingPeriod In e.NewItems
				item.tblRemissionByRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilBillingPeriodByRemission", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblPupilBillingPeriod In e.OldItems
				If Object.ReferenceEquals(item.tblRemissionByRemission, Me) Then
					item.tblRemissionByRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilBillingPeriodByRemission", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Sets or clears tblRemissionByPayerRemission on tblPupilBillingPeriod children, logging under
	''' the payer collection's name.
	''' </summary>
	Private Sub FixuptblPupilBillingPeriodByPayerRemission(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblPupilBillingPeriod In e.NewItems
				item.tblRemissionByPayerRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilBillingPeriodByPayerRemission", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblPupilBillingPeriod In e.OldItems
				If Object.ReferenceEquals(item.tblRemissionByPayerRemission, Me) Then
					item.tblRemissionByPayerRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilBillingPeriodByPayerRemission", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Handles tblPupilTuitions through tblRemission with the shared add and remove rules.
	''' </summary>
	Private Sub FixuptblPupilTuitions(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblPupilTuition In e.NewItems
				item.tblRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitions", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblPupilTuition In e.OldItems
				If Object.ReferenceEquals(item.tblRemission, Me) Then
					item.tblRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitions", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Handles tblPupilWaitingLists through tblRemission with the shared add and remove rules.
	''' </summary>
	Private Sub FixuptblPupilWaitingLists(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblPupilWaitingList In e.NewItems
				item.tblRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilWaitingLists", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblPupilWaitingList In e.OldItems
				If Object.ReferenceEquals(item.tblRemission, Me) Then
					item.tblRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Beyond the shared link and tracking steps, each added scale subscribes to this record's
	''' state changes and each removed one unsubscribes, so only scales currently held here receive
	''' them.
	''' </summary>
	Private Sub FixuptblRemissionScales(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblRemissionScale In e.NewItems
				item.tblRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblRemissionScales", item)
				End If
				' Subscribed whether or not tracking is on, unlike the logging above it, so a
				' scale listens as soon as it joins the collection.
				AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblRemissionScale In e.OldItems
				If Object.ReferenceEquals(item.tblRemission, Me) Then
					item.tblRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblRemissionScales", item)
				End If
				' Unsubscribed even when the back-reference pointed elsewhere, so a removed scale
				' stops listening in every case.
				RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
			Next
		End If
	End Sub
	''' <summary>
	''' Sets or clears tblRemissionByPayerRemission on tblResourceApplication children.
	''' </summary>
	Private Sub FixuptblResourceApplicationByPayerRemission(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblResourceApplication In e.NewItems
				item.tblRemissionByPayerRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblResourceApplicationByPayerRemission", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblResourceApplication In e.OldItems
				If Object.ReferenceEquals(item.tblRemissionByPayerRemission, Me) Then
					item.tblRemissionByPayerRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplicationByPayerRemission", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Sets or clears tblRemissionByRemission on tblResourceApplication children, leaving the payer
	''' link to the previous handler.
	''' </summary>
	Private Sub FixuptblResourceApplicationByRemission(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblResourceApplication In e.NewItems
				item.tblRemissionByRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblResourceApplicationByRemission", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblResourceApplication In e.OldItems
				If Object.ReferenceEquals(item.tblRemissionByRemission, Me) Then
					item.tblRemissionByRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplicationByRemission", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Sets or clears tblRemissionByRemission on tblResourceHireLoanBillingPeriod children.
	''' </summary>
	Private Sub FixuptblResourceHireLoanBillingPeriodByRemission(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblResourceHireLoanBillingPeriod In e.NewItems
				item.tblRemissionByRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoanBillingPeriodByRemission", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblResourceHireLoanBillingPeriod In e.OldItems
				If Object.ReferenceEquals(item.tblRemissionByRemission, Me) Then
					item.tblRemissionByRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoanBillingPeriodByRemission", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Sets or clears tblRemissionByPayerRemission on tblResourceHireLoanBillingPeriod children.
	''' </summary>
	Private Sub FixuptblResourceHireLoanBillingPeriodByPayerRemission(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblResourceHireLoanBillingPeriod In e.NewItems
				item.tblRemissionByPayerRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoanBillingPeriodByPayerRemission", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblResourceHireLoanBillingPeriod In e.OldItems
				If Object.ReferenceEquals(item.tblRemissionByPayerRemission, Me) Then
					item.tblRemissionByPayerRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoanBillingPeriodByPayerRemission", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Sets or clears tblRemissionByRemissionID on tblSubscriptionApplication children, logging
	''' under tblSubscriptionApplicationByRemissionID.
	''' </summary>
	Private Sub FixuptblSubscriptionApplicationByRemissionID(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblSubscriptionApplication In e.NewItems
				item.tblRemissionByRemissionID = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplicationByRemissionID", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblSubscriptionApplication In e.OldItems
				If Object.ReferenceEquals(item.tblRemissionByRemissionID, Me) Then
					item.tblRemissionByRemissionID = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplicationByRemissionID", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Sets or clears tblRemissionByPayerRemissionID on tblSubscriptionApplication children,
	''' logging under the payer collection's name.
	''' </summary>
	Private Sub FixuptblSubscriptionApplicationByPayerRemissionID(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblSubscriptionApplication In e.NewItems
				item.tblRemissionByPayerRemissionID = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplicationByPayerRemissionID", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblSubscriptionApplication In e.OldItems
				If Object.ReferenceEquals(item.tblRemissionByPayerRemissionID, Me) Then
					item.tblRemissionByPayerRemissionID = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplicationByPayerRemissionID", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Sets or clears tblRemissionByRemission on tblSubscriptionMemberBillingPeriod children.
	''' </summary>
	Private Sub FixuptblSubscriptionMemberBillingPeriodByRemission(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblSubscriptionMemberBillingPeriod In e.NewItems
				item.tblRemissionByRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionMemberBillingPeriodByRemission", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblSubscriptionMemberBillingPeriod In e.OldItems
				If Object.ReferenceEquals(item.tblRemissionByRemission, Me) Then
					item.tblRemissionByRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionMemberBillingPeriodByRemission", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Sets or clears tblRemissionByPayerRemission on tblSubscriptionMemberBillingPeriod children.
	''' </summary>
	Private Sub FixuptblSubscriptionMemberBillingPeriodByPayerRemission(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblSubscriptionMemberBillingPeriod In e.NewItems
				item.tblRemissionByPayerRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionMemberBillingPeriodByPayerRemission", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblSubscriptionMemberBillingPeriod In e.OldItems
				If Object.ReferenceEquals(item.tblRemissionByPayerRemission, Me) Then
					item.tblRemissionByPayerRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionMemberBillingPeriodByPayerRemission", item)
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Last Fixup handler, for tblOnlineApplicationLines through tblRemission; like the others, it
	''' does nothing while IsDeserializing is set.
	''' </summary>
	Private Sub FixuptblOnlineApplicationLines(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		If Me.IsDeserializing Then
			Exit Sub
		End If
		If (e.NewItems IsNot Nothing) Then
			For Each item As tblOnlineApplicationLine In e.NewItems
				item.tblRemission = Me
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					Me.ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationLines", item)
				End If
			Next
		End If
		If (e.OldItems IsNot Nothing) Then
			For Each item As tblOnlineApplicationLine In e.OldItems
				If Object.ReferenceEquals(item.tblRemission, Me) Then
					item.tblRemission = Nothing
				End If
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLines", item)
				End If
			Next
		End If
	End Sub
#End Region
End Class
End Namespace
