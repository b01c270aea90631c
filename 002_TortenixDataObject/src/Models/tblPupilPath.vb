' A change-tracking entity for one pupil path record, carrying scalar fields, a collection of
' tblDiaryPupil children and references to a leave reason, a hire loan and a pupil. Setting a
' reference runs a Fixup method that moves this entity between the parents' tblPupilPaths
' collections and copies the parent's key into the foreign key field. Setting a foreign key to a
' value the loaded reference does not match drops that reference instead. Every fixup reads the
' shared ChangeTracker, which is created on first access. While deserializing, the IsDeserializing
' flag suppresses this cross-entity work until OnDeserializedMethod clears it and enables
' tracking.
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace Models
<KnownType(GetType(tblDiaryPupil))>
<KnownType(GetType(tblLeaveReason))>
<KnownType(GetType(tblResourceHireLoan))>
<KnownType(GetType(tblPupil))>
<Serializable>
<DataContract(IsReference:=True)>
Public Class tblPupilPath
	Implements IObjectWithChangeTracker
	Implements INotifyPropertyChanged

#Region "Primitive Properties"

#Region "Structural Manager Reporting"

    ''' <summary>
    ''' Returns the backing field of PupilPathID, the same value whose setter refuses changes on
    ''' tracked entities outside the Added state.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _pupilPathID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Pupil Path"
    End Function

    ''' <summary>
    ''' A new list is built on each call, so callers may change it freely; the key PupilPathID is
    ''' not among the names.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

        Dim m_databound As New List(Of String)
        m_databound.Add("PupilID")
        m_databound.Add("StartDate")
        m_databound.Add("FinishDate")
        m_databound.Add("Notes")
        m_databound.Add("LeaveReason")
        m_databound.Add("HireID")

        Return m_databound

    End Function

    ''' <summary>
    ''' The name is lowered before matching, so "HireID" and "hireid" both give tblResourceHireLoan;
    ''' StartDate, FinishDate and Notes fall to Case Else and give Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        Select Case ForeignKeyPropertyName.ToLower
            Case "leavereason"
                Return GetType(Models.tblLeaveReason)
            Case "hireid"
                Return GetType(Models.tblResourceHireLoan)
            Case "pupilid"
                Return GetType(Models.tblPupil)
            Case Else
                Return Nothing
        End Select

    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblPupilPaths"
    End Function

    ''' <summary>
    ''' Is compares Type objects exactly, so only an instance whose runtime type is tblDiaryPupil is
    ''' added. Adding goes through the collection, whose CollectionChanged handler sets the item's
    ''' tblPupilPath back reference.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entType As Type = Entity.GetType
        If entType Is GetType(tblDiaryPupil) Then
            Me.tblDiaryPupils.Add(CType(Entity, tblDiaryPupil))
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' True only means the type matched; it does not say the item was in the collection.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entType As Type = Entity.GetType
        If entType Is GetType(tblDiaryPupil) Then
            Me.tblDiaryPupils.Remove(CType(Entity, tblDiaryPupil))
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Deep copies by a DataContract round trip in memory. Navigation properties and ChangeTracker
    ''' are data members, so related entities and the tracker are copied with it, and the copy's
    ''' OnDeserializedMethod switches tracking on.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        Dim serializer As New DataContractSerializer(GetType(tblPupilPath))
        Using memoryStream As New System.IO.MemoryStream()
            serializer.WriteObject(memoryStream, Me)
            ' WriteObject leaves the stream at its end; without rewinding, ReadObject would find
            ' nothing to read.
            memoryStream.Position = 0
            Return CType(serializer.ReadObject(memoryStream), tblPupilPath)
        End Using

    End Function

#End Region

    <DataMember()>
    Public Property PupilPathID As Guid
		Get
			Return _pupilPathID
		End Get
		Set
			' The key is not recorded as an original value; it may change only while tracking is
			' off or the entity is Added, so an Unchanged or Modified tracked entity throws.
			If Not [Object].Equals(_pupilPathID, value) Then
				If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
					Throw New InvalidOperationException("The property 'PupilPathID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
				End If
				_pupilPathID = value
				OnPropertyChanged("PupilPathID")
			End If
		End Set
	End Property
	Private _pupilPathID As Guid
	<DataMember()>
	Public Property PupilID As Guid
		Get
			Return _pupilID
		End Get
		Set
			If Not [Object].Equals(_pupilID, value) Then
				' The old value is recorded before the field is overwritten, so the tracker keeps
				' the value the entity held before this change.
				ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
				If Not IsDeserializing Then
					' Setting tblPupil to Nothing runs FixuptblPupil, which removes this entity
					' from the pupil's collection but, having no Else branch, leaves PupilID
					' alone.
					If Me.tblPupil IsNot Nothing AndAlso Not [Object].Equals(Me.tblPupil.PupilID, value) Then
						Me.tblPupil = Nothing
					End If
				End If
				_pupilID = value
				OnPropertyChanged("PupilID")
			End If
		End Set
	End Property
	Private _pupilID As Guid
	<DataMember()>
	Public Property StartDate As Date
		Get
			Return _startDate
		End Get
		Set
			If Not [Object].Equals(_startDate, value) Then
				ChangeTracker.RecordOriginalValue("StartDate", _startDate)
				_startDate = value
				OnPropertyChanged("StartDate")
			End If
		End Set
	End Property
	Private _startDate As Date
	<DataMember()>
	Public Property FinishDate As Date?
		Get
			Return _finishDate
		End Get
		Set
			If Not [Object].Equals(_finishDate, value) Then
				ChangeTracker.RecordOriginalValue("FinishDate", _finishDate)
				_finishDate = value
				OnPropertyChanged("FinishDate")
			End If
		End Set
	End Property
	Private _finishDate As Date?
	<DataMember()>
	Public Property Notes As String
		Get
			Return _notes
		End Get
		Set
			If Not [Object].Equals(_notes, value) Then
				ChangeTracker.RecordOriginalValue("Notes", _notes)
				_notes = value
				OnPropertyChanged("Notes")
			End If
		End Set
	End Property
	Private _notes As String
	<DataMember()>
	Public Property LeaveReason As Guid?
		Get
			Return _leaveReason
		End Get
		Set
			If Not [Object].Equals(_leaveReason, value) Then
				ChangeTracker.RecordOriginalValue("LeaveReason", _leaveReason)
				If Not IsDeserializing Then
					If Me.tblLeaveReason IsNot Nothing AndAlso Not [Object].Equals(Me.tblLeaveReason.LeaveReason, value) Then
						Me.tblLeaveReason = Nothing
					End If
				End If
				_leaveReason = value
				OnPropertyChanged("LeaveReason")
			End If
		End Set
	End Property
	Private _leaveReason As Guid?
	<DataMember()>
	Public Property HireID As Guid?
		Get
			Return _hireID
		End Get
		Set
			If Not [Object].Equals(_hireID, value) Then
				ChangeTracker.RecordOriginalValue("HireID", _hireID)
				' Same nested sequence as LeaveReason: FixuptblResourceHireLoan briefly sets
				' HireID to Nothing before the requested value is written.
				If Not IsDeserializing Then
					If Me.tblResourceHireLoan IsNot Nothing AndAlso Not [Object].Equals(Me.tblResourceHireLoan.HireID, value) Then
						Me.tblResourceHireLoan = Nothing
					End If
				End If
				_hireID = value
				OnPropertyChanged("HireID")
			End If
		End Set
	End Property
	Private _hireID As Guid?

#End Region
#Region "Navigation Properties"

	<DataMember()>
	Public Property tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)
		Get
			' Lazy creation means ClearNavigationProperties and AddEntityToCollection never meet a
			' Nothing collection, and the fixup handler is attached exactly when the collection is
			' made.
			If _tblDiaryPupils Is Nothing Then
				_tblDiaryPupils = New TrackableCollection(Of tblDiaryPupil)()
				AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
			End If
			Return _tblDiaryPupils
		End Get
		Set
			' Replacing the collection is refused while tracking is on. Otherwise the handler
			' moves from the old collection to the new one, so fixups follow whichever collection
			' is current.
			If Not ReferenceEquals(_tblDiaryPupils, value) Then
				If ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If

				If _tblDiaryPupils IsNot Nothing Then
					RemoveHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
				End If
				_tblDiaryPupils = value
				If _tblDiaryPupils IsNot Nothing Then
					AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
				End If
				OnNavigationPropertyChanged("tblDiaryPupils")
			End If
		End Set
	End Property
	Private _tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)
	<DataMember()>
	Public Property tblLeaveReason As tblLeaveReason
		Get
			Return _tblLeaveReason
		End Get
		Set
			If Not ReferenceEquals(_tblLeaveReason, value) Then
				' The new value is stored before the fixup runs, so FixuptblLeaveReason reads
				' Me.tblLeaveReason as the new parent and receives the old one as previousValue.
				Dim previousValue As tblLeaveReason = Me._tblLeaveReason
				_tblLeaveReason = value
				FixuptblLeaveReason(previousValue)
				OnNavigationPropertyChanged("tblLeaveReason")
			End If
		End Set
	End Property
	Private _tblLeaveReason As tblLeaveReason
	<DataMember()>
	Public Property tblResourceHireLoan As tblResourceHireLoan
		Get
			Return _tblResourceHireLoan
		End Get
		Set
			If Not ReferenceEquals(_tblResourceHireLoan, value) Then
				Dim previousValue As tblResourceHireLoan = Me._tblResourceHireLoan
				_tblResourceHireLoan = value
				FixuptblResourceHireLoan(previousValue)
				OnNavigationPropertyChanged("tblResourceHireLoan")
			End If
		End Set
	End Property
	Private _tblResourceHireLoan As tblResourceHireLoan
	<DataMember()>
	Public Property tblPupil As tblPupil
		Get
			Return _tblPupil
		End Get
		Set
			If Not ReferenceEquals(_tblPupil, value) Then
				Dim previousValue As tblPupil = Me._tblPupil
				_tblPupil = value
				FixuptblPupil(previousValue)
				OnNavigationPropertyChanged("tblPupil")
			End If
		End Set
	End Property
	Private _tblPupil As tblPupil

#End Region
#Region "ChangeTracking"

	Protected Overridable Sub OnPropertyChanged(propertyName As [String])
		' Added and Deleted are kept as they are; Unchanged or Modified become Modified.
		' Navigation changes use OnNavigationPropertyChanged instead and leave the state
		' untouched.
		If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
			ChangeTracker.State = ObjectState.Modified
		End If
		RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
	End Sub

	Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
		RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
	End Sub
	Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	<DataMember()>
	Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
		Get
			' The ObjectStateChanging handler is attached to whichever tracker is current, whether
			' it was created here or assigned through the setter.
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
			_changeTracker = value
			If _changeTracker IsNot Nothing Then
				AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
			End If
		End Set
	End Property
	<NonSerialized>
	Private _changeTracker As ObjectChangeTracker

	Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
		' On the move to Deleted, every relation is detached: the child collection is cleared and
		' each reference is set to Nothing, which runs the matching fixup.
		If e.NewState = ObjectState.Deleted Then
			ClearNavigationProperties()
		End If
	End Sub
#End Region
#Region "Association Fixup"

	Protected Property IsDeserializing() As Boolean
		Get
			Return _isDeserializing
		End Get
		Private Set(value As Boolean)
			_isDeserializing = value
		End Set
	End Property
	Private _isDeserializing As Boolean
	<OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' Set before any member is read, so setters and fixups skip their cross-entity work on a
        ' partly built object.
        IsDeserializing = True
    End Sub

	<OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Tracking is switched on only after all members are in place.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

	Protected Overridable Sub ClearNavigationProperties()
		tblDiaryPupils.Clear()
		Me.tblLeaveReason = Nothing
		Me.tblResourceHireLoan = Nothing
		Me.tblPupil = Nothing
	End Sub

	''' <summary>
	''' With skipKeys True, clearing the reference would keep LeaveReason; every call in this class
	''' passes the default False.
	''' </summary>
	Private Sub FixuptblLeaveReason(previousValue As tblLeaveReason, Optional skipKeys As Boolean = False)
		If IsDeserializing Then
			Return
		End If

		' The Contains checks keep both sides from adding or removing twice when the parent's own
		' collection fixup calls back into this setter.
		If previousValue IsNot Nothing AndAlso previousValue.tblPupilPaths.Contains(Me) Then
			previousValue.tblPupilPaths.Remove(Me)
		End If

		If Me.tblLeaveReason IsNot Nothing Then
			If Not Me.tblLeaveReason.tblPupilPaths.Contains(Me) Then
				Me.tblLeaveReason.tblPupilPaths.Add(Me)
			End If

			' The foreign key follows the reference, so LeaveReason always equals the attached
			' parent's key.
			LeaveReason = Me.tblLeaveReason.LeaveReason
		Else If Not skipKeys Then
			LeaveReason = Nothing
		End If

		If ChangeTracker.ChangeTrackingEnabled Then
			' If the reference goes back to its recorded original, the entry is dropped. For
			' example, A to B records A; B back to A finds A equal to the current value and
			' removes it, so the round trip leaves no change recorded.
			If ChangeTracker.OriginalValues.ContainsKey("tblLeaveReason") AndAlso ChangeTracker.OriginalValues("tblLeaveReason") Is Me.tblLeaveReason Then
				ChangeTracker.OriginalValues.Remove("tblLeaveReason")
			Else
				ChangeTracker.RecordOriginalValue("tblLeaveReason", previousValue)
			End If
			' Tracking spreads to a newly attached parent that was not yet tracked.
			If Me.tblLeaveReason IsNot Nothing AndAlso Not Me.tblLeaveReason.ChangeTracker.ChangeTrackingEnabled Then
				Me.tblLeaveReason.StartTracking()
			End If
		End If
	End Sub

	Private Sub FixuptblResourceHireLoan(previousValue As tblResourceHireLoan, Optional skipKeys As Boolean = False)
		If IsDeserializing Then
			Return
		End If

		If previousValue IsNot Nothing AndAlso previousValue.tblPupilPaths.Contains(Me) Then
			previousValue.tblPupilPaths.Remove(Me)
		End If

		If Me.tblResourceHireLoan IsNot Nothing Then
			If Not Me.tblResourceHireLoan.tblPupilPaths.Contains(Me) Then
				Me.tblResourceHireLoan.tblPupilPaths.Add(Me)
			End If

			' Copies the hire loan's key, in the same way LeaveReason follows tblLeaveReason.
			HireID = Me.tblResourceHireLoan.HireID
		Else If Not skipKeys Then
			HireID = Nothing
		End If

		If ChangeTracker.ChangeTrackingEnabled Then
			If ChangeTracker.OriginalValues.ContainsKey("tblResourceHireLoan") AndAlso ChangeTracker.OriginalValues("tblResourceHireLoan") Is Me.tblResourceHireLoan Then
				ChangeTracker.OriginalValues.Remove("tblResourceHireLoan")
			Else
				ChangeTracker.RecordOriginalValue("tblResourceHireLoan", previousValue)
			End If
			If Me.tblResourceHireLoan IsNot Nothing AndAlso Not Me.tblResourceHireLoan.ChangeTracker.ChangeTrackingEnabled Then
				Me.tblResourceHireLoan.StartTracking()
			End If
		End If
	End Sub

	''' <summary>
	''' PupilID is a non-nullable Guid, so clearing the pupil reference keeps the last PupilID and
	''' there is no skipKeys option.
	''' </summary>
	Private Sub FixuptblPupil(previousValue As tblPupil)
		If IsDeserializing Then
			Return
		End If

		If previousValue IsNot Nothing AndAlso previousValue.tblPupilPaths.Contains(Me) Then
			previousValue.tblPupilPaths.Remove(Me)
		End If

		If Me.tblPupil IsNot Nothing Then
			If Not Me.tblPupil.tblPupilPaths.Contains(Me) Then
				Me.tblPupil.tblPupilPaths.Add(Me)
			End If

			PupilID = Me.tblPupil.PupilID
		End If

		If ChangeTracker.ChangeTrackingEnabled Then
			If ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso ChangeTracker.OriginalValues("tblPupil") Is Me.tblPupil Then
				ChangeTracker.OriginalValues.Remove("tblPupil")
			Else
				ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
			End If
			If Me.tblPupil IsNot Nothing AndAlso Not Me.tblPupil.ChangeTracker.ChangeTrackingEnabled Then
				Me.tblPupil.StartTracking()
			End If
		End If
	End Sub

	Private Sub FixuptblDiaryPupils(sender As Object, e As NotifyCollectionChangedEventArgs)
		If IsDeserializing Then
			Return
		End If

		If e.NewItems IsNot Nothing Then
			For Each item As tblDiaryPupil In e.NewItems
				' Each added diary entry points back here; when tracking is on, its own tracking
				' is started and the addition is recorded under the tblDiaryPupils name.
				item.tblPupilPath = Me
				If ChangeTracker.ChangeTrackingEnabled Then
					If Not item.ChangeTracker.ChangeTrackingEnabled Then
						item.StartTracking()
					End If
					ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryPupils", item)
				End If
			Next
		End If

		If e.OldItems IsNot Nothing Then
			For Each item As tblDiaryPupil In e.OldItems
				' A removed item is detached only if it still points here, so an item already
				' moved to another path keeps its new parent.
				If ReferenceEquals(item.tblPupilPath, Me) Then
					item.tblPupilPath = Nothing
				End If
				If ChangeTracker.ChangeTrackingEnabled Then
					ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryPupils", item)
				End If
			Next
		End If

	End Sub

#End Region

End Class
End Namespace
