' Represents one resource hire or loan record as a self-tracking entity. Its scalar and
' foreign-key properties record their prior values in an ObjectChangeTracker and mark the object
' Modified. Its navigation properties and child collections are kept consistent in both directions
' by the Fixup methods. Setting a parent reference adds this loan to that parent's
' tblResourceHireLoans collection and copies the parent's key into the matching foreign key, and
' setting a foreign key to a different value drops a loaded parent that no longer matches.
' Deserialization brackets these rules with IsDeserializing, so the graph is rebuilt without
' fixups and tracking is switched on at the end, which is also how Clone produces a tracked copy.
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Linq
Imports System.Runtime.Serialization

Namespace Models
	''' <summary>
	''' DataContractSerializer must know every related type reachable through the navigation
	''' properties, so each one is declared here. IsReference keeps shared objects as single
	''' instances, which lets the cycles formed by this loan, its parents' collections and its
	''' children's back-references be written and read.
	''' </summary>
	<Serializable()>
	<DataContract(IsReference:=True)>
	<KnownType(GetType(tblBillingType))>
	<KnownType(GetType(tblGroupMember))>
	<KnownType(GetType(tblPupilPath))>
	<KnownType(GetType(tblPupilTuition))>
	<KnownType(GetType(tblResourceApplication))>
	<KnownType(GetType(tblResourceHireLoanRequirement))>
	<KnownType(GetType(tblContact))>
	<KnownType(GetType(tblTeacher))>
	<KnownType(GetType(tblPupil))>
	<KnownType(GetType(tblDebtor))>
	Public Class tblResourceHireLoan
		Implements IObjectWithChangeTracker, INotifyPropertyChanged
		#Region "Additional Property Bindings"
		''' <summary>
		''' These display names are plain auto-properties. They are serialized, but setting them
		''' raises no PropertyChanged and records no original value, and they are absent from
		''' GetDataboundProperties, so changing them never marks the record Modified.
		''' </summary>
		<DataMember()>
		Public Property PupilName() As String
		<DataMember()>
		Public Property HirerName() As String
		<DataMember()>
		Public Property TeacherName() As String
		<DataMember()>
		Public Property DebtorName() As String

		#End Region
		''' <summary>
		''' Read straight from the backing field, so this is the Guid assigned in the constructor
		''' unless HireID was later changed while untracked or Added.
		''' </summary>
		Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
			Return _hireID
		End Function

		''' <summary>
		''' A fixed label rather than a per-record value; every instance returns the same string.
		''' </summary>
		Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
			Return "Resource Hire Loan"
		End Function

		''' <summary>
		''' Names the twelve scalar and foreign-key properties as strings that must match the
		''' property names exactly. HireID, the display names and the navigation properties are left
		''' out. A new list is built on each call, so a caller may change it freely.
		''' </summary>
		Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
			Dim PropertyList As New List(Of String)
			PropertyList.Add("DateOfAgreement")
			PropertyList.Add("DatePrintHireAgreement")
			PropertyList.Add("DateSignedHireAgreement")
			PropertyList.Add("DateHireAgreementEnds")
			PropertyList.Add("HireType")
			PropertyList.Add("HireNotes")
			PropertyList.Add("IsHire")
			PropertyList.Add("BillingType")
			PropertyList.Add("ContactID")
			PropertyList.Add("PupilID")
			PropertyList.Add("TeacherID")
			PropertyList.Add("Debtor")

			Return PropertyList
		End Function


		''' <summary>
		''' Maps a foreign-key property name to the entity type it refers to. Matching ignores case
		''' because the name is lowered first, so "PupilID" and "pupilid" both give tblPupil. Any
		''' other name, including scalar ones such as "HireType", gives Nothing. The argument must
		''' not be Nothing, since ToLower is called on it.
		''' </summary>
		Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
			Select Case ForeignKeyPropertyName.ToLower
				Case "billingtype"
					Return GetType(Tortenix.DataObject.Models.tblBillingType)
				Case "contactid"
					Return GetType(Tortenix.DataObject.Models.tblContact)
				Case "teacherid"
					Return GetType(Tortenix.DataObject.Models.tblTeacher)
				Case "pupilid"
					Return GetType(Tortenix.DataObject.Models.tblPupil)
				Case "debtor"
					Return GetType(Tortenix.DataObject.Models.tblDebtor)
				Case Else
					Return Nothing
			End Select
		End Function
		Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
			Return "tblResourceHireLoans"
		End Function

		''' <summary>
		''' Dispatches on the exact runtime type, so a subclass of a child type does not match and
		''' falls to Case Else. Each Add goes through the lazily created collection getter, whose
		''' CollectionChanged handler then sets the child's back-reference and records the addition
		''' when tracking is on. Returns False without touching any collection when the type is not
		''' one of the five child types.
		''' </summary>
		Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
			Dim Found As Boolean = True
			Select Case Entity.GetType
				Case GetType(tblGroupMember)
					tblGroupMembers.Add(DirectCast(Entity, tblGroupMember))
				Case GetType(tblPupilPath)
					tblPupilPaths.Add(DirectCast(Entity, tblPupilPath))
				Case GetType(tblPupilTuition)
					tblPupilTuitions.Add(DirectCast(Entity, tblPupilTuition))
				Case GetType(tblResourceApplication)
					tblResourceApplications.Add(DirectCast(Entity, tblResourceApplication))
				Case GetType(tblResourceHireLoanRequirement)
					tblResourceHireLoanRequirements.Add(DirectCast(Entity, tblResourceHireLoanRequirement))
				Case Else
					Found = False
			End Select

			Return Found
		End Function

		''' <summary>
		''' Mirrors AddEntityToCollection: True only means the type was recognised, not that the
		''' entity was in the collection, because the result of Remove is ignored.
		''' </summary>
		Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
			Dim Found As Boolean = True
			Select Case Entity.GetType
				Case GetType(tblGroupMember)
					tblGroupMembers.Remove(DirectCast(Entity, tblGroupMember))
				Case GetType(tblPupilPath)
					tblPupilPaths.Remove(DirectCast(Entity, tblPupilPath))
				Case GetType(tblPupilTuition)
					tblPupilTuitions.Remove(DirectCast(Entity, tblPupilTuition))
				Case GetType(tblResourceApplication)
					tblResourceApplications.Remove(DirectCast(Entity, tblResourceApplication))
				Case GetType(tblResourceHireLoanRequirement)
					tblResourceHireLoanRequirements.Remove(DirectCast(Entity, tblResourceHireLoanRequirement))
				Case Else
					Found = False
			End Select

			Return Found
		End Function

		''' <summary>
		''' Copies the object by writing it to a memory stream with DataContractSerializer and
		''' reading it back. Every DataMember is copied this way, including the change tracker and
		''' the parents and children reachable through navigation properties. Reading back runs
		''' OnDeserializedMethod, so the copy's tracking comes back enabled whatever the source's
		''' setting was.
		''' </summary>
		Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
			Dim Contents = New DataContractSerializer(GetType(tblResourceHireLoan))
			Using Ms As New System.IO.MemoryStream()
				Contents.WriteObject(Ms, Me)
				' The stream must be rewound after writing; otherwise ReadObject would start at
				' the end and find no data.
				Ms.Position = 0
				Return DirectCast(Contents.ReadObject(Ms), tblResourceHireLoan)
			End Using
		End Function

		''' <summary>
		''' Each assignment goes through its property setter, so only values that differ from the
		''' field defaults take effect. DateOfAgreement (today instead of the minimum Date) and the
		''' two empty strings (instead of Nothing) record an original value and raise
		''' PropertyChanged. IsHire = False, the Nothing keys and the Nothing dates equal their
		''' defaults and do nothing. The HireID setter runs first and creates the change tracker
		''' through its lazy getter.
		''' </summary>
		Public Sub New()
			HireID = Guid.NewGuid
			' Now.Date drops the time part, so the agreement date defaults to midnight of the
			' current local day.
			DateOfAgreement = Now.Date
			HireType = ""
			HireNotes = ""
			IsHire = False

			BillingType = Nothing
			' ContactID is a non-nullable Guid, so Nothing here means Guid.Empty, which is already
			' the field's value.
			ContactID = Nothing
			PupilID = Nothing
			TeacherID = Nothing
			Debtor = Nothing
			DatePrintHireAgreement = Nothing
			DateSignedHireAgreement = Nothing
			DateHireAgreementEnds = Nothing
		End Sub

		''' <summary>
		''' True when no end date is set; the same as Not DateHireAgreementEnds.HasValue.
		''' </summary>
		Public ReadOnly Property IsDateHireAgreementEndsNull() As Boolean
			Get
				If Me.DateHireAgreementEnds.HasValue Then
					Return False
				Else
					Return True
				End If
			End Get
		End Property

		Private _hireID As Guid
		<DataMember()>
		Public Property HireID() As Guid
			Get
				Return _hireID
			End Get
			Set(value As Guid)
				' Reassigning the same Guid skips the check entirely, so it never throws. A
				' different Guid is rejected whenever tracking is enabled and the state is
				' anything other than Added.
				If Not Object.Equals(_hireID, value) Then
					If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
						Throw New InvalidOperationException("The property 'HireID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
					End If
					_hireID = value
					OnPropertyChanged("HireID")
				End If
			End Set
		End Property
		Private _dateOfAgreement As Date
		<DataMember()>
		Public Property DateOfAgreement() As Date
			Get
				Return _dateOfAgreement
			End Get
			Set(value As Date)
				' Object.Equals compares the boxed values, so assigning the same date is a no-op:
				' no original value is recorded and the state stays as it is. Only a real change
				' records the prior value under the property's name before overwriting it, and
				' then marks the object Modified through OnPropertyChanged.
				If Not Object.Equals(_dateOfAgreement, value) Then
					ChangeTracker.RecordOriginalValue("DateOfAgreement", _dateOfAgreement)
					_dateOfAgreement = value
					OnPropertyChanged("DateOfAgreement")
				End If
			End Set
		End Property
		Private _datePrintHireAgreement As Date?
		<DataMember()>
		Public Property DatePrintHireAgreement() As Date?
			Get
				Return _datePrintHireAgreement
			End Get
			Set(value As Date?)
				' For Date? values Object.Equals treats two empty values as equal and an empty
				' value as different from any date, so clearing an already unset date does
				' nothing.
				If Not Object.Equals(_datePrintHireAgreement, value) Then
					ChangeTracker.RecordOriginalValue("DatePrintHireAgreement", _datePrintHireAgreement)
					_datePrintHireAgreement = value
					OnPropertyChanged("DatePrintHireAgreement")
				End If
			End Set
		End Property
		Private _dateSignedHireAgreement As Date?
		<DataMember()>
		Public Property DateSignedHireAgreement() As Date?
			Get
				Return _dateSignedHireAgreement
			End Get
			Set(value As Date?)
				If Not Object.Equals(_dateSignedHireAgreement, value) Then
					ChangeTracker.RecordOriginalValue("DateSignedHireAgreement", _dateSignedHireAgreement)
					_dateSignedHireAgreement = value
					OnPropertyChanged("DateSignedHireAgreement")
				End If
			End Set
		End Property
		Private _dateHireAgreementEnds As Date?
		<DataMember()>
		Public Property DateHireAgreementEnds() As Date?
			Get
				Return _dateHireAgreementEnds
			End Get
			Set(value As Date?)
				If Not Object.Equals(_dateHireAgreementEnds, value) Then
					ChangeTracker.RecordOriginalValue("DateHireAgreementEnds", _dateHireAgreementEnds)
					_dateHireAgreementEnds = value
					OnPropertyChanged("DateHireAgreementEnds")
				End If
			End Set
		End Property
		Private _hireType As String
		<DataMember()>
		Public Property HireType() As String
			Get
				Return _hireType
			End Get
			Set(value As String)
				' String comparison here is ordinal and case-sensitive, and Nothing differs from
				' an empty string, so changing "" to Nothing counts as a change and is recorded.
				If Not Object.Equals(_hireType, value) Then
					ChangeTracker.RecordOriginalValue("HireType", _hireType)
					_hireType = value
					OnPropertyChanged("HireType")
				End If
			End Set
		End Property
		Private _hireNotes As String
		<DataMember()>
		Public Property HireNotes() As String
			Get
				Return _hireNotes
			End Get
			Set(value As String)
				If Not Object.Equals(_hireNotes, value) Then
					ChangeTracker.RecordOriginalValue("HireNotes", _hireNotes)
					_hireNotes = value
					OnPropertyChanged("HireNotes")
				End If
			End Set
		End Property
		Private _isHire As Boolean
		<DataMember()>
		Public Property IsHire() As Boolean
			Get
				Return _isHire
			End Get
			Set(value As Boolean)
				If Not Object.Equals(_isHire, value) Then
					ChangeTracker.RecordOriginalValue("IsHire", _isHire)
					_isHire = value
					OnPropertyChanged("IsHire")
				End If
			End Set
		End Property
		Private _billingType As Guid?
		<DataMember()>
		Public Property BillingType() As Guid?
			Get
				Return _billingType
			End Get
			Set(value As Guid?)
				If Not Object.Equals(_billingType, value) Then
					ChangeTracker.RecordOriginalValue("BillingType", _billingType)
					' A loaded tblBillingType whose key differs from the new value is detached.
					' Setting it to Nothing runs FixuptblBillingType, which removes this loan from
					' the old billing type's collection and, with skipKeys False, re-enters this
					' setter with Nothing. That nested call writes Nothing and raises
					' PropertyChanged, then the outer call overwrites the field with value and
					' raises it again. The check is skipped while deserializing, so an incoming
					' key and reference do not clear each other.
					If Not IsDeserializing AndAlso tblBillingType IsNot Nothing AndAlso Not Object.Equals(tblBillingType.BillingType, value) Then
						tblBillingType = Nothing
					End If
					' The field is written only after the navigation check, so the outer value
					' wins over whatever the nested fixup call wrote.
					_billingType = value
					OnPropertyChanged("BillingType")
				End If
			End Set
		End Property
		Private _contactID As Guid
		<DataMember()>
		Public Property ContactID() As Guid
			Get
				Return _contactID
			End Get
			Set(value As Guid)
				If Not Object.Equals(_contactID, value) Then
					ChangeTracker.RecordOriginalValue("ContactID", _contactID)
					' Unlike the nullable keys, clearing tblContact here does not write back into
					' ContactID, because FixuptblContact has no branch for a missing contact; this
					' setter therefore runs once.
					If Not IsDeserializing AndAlso tblContact IsNot Nothing AndAlso Not Object.Equals(tblContact.ContactID, value) Then
						tblContact = Nothing
					End If
					_contactID = value
					OnPropertyChanged("ContactID")
				End If
			End Set
		End Property
		Private _pupilID As Guid?
		<DataMember()>
		Public Property PupilID() As Guid?
			Get
				Return _pupilID
			End Get
			Set(value As Guid?)
				If Not Object.Equals(_pupilID, value) Then
					ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
					' Same detach rule as BillingType, compared against tblPupil.PupilID. A loan
					' loaded with pupil X whose PupilID is then set to Y loses its tblPupil
					' reference and is taken out of X's tblResourceHireLoans.
					If Not IsDeserializing AndAlso tblPupil IsNot Nothing AndAlso Not Object.Equals(tblPupil.PupilID, value) Then
						tblPupil = Nothing
					End If
					_pupilID = value
					OnPropertyChanged("PupilID")
				End If
			End Set
		End Property
		Private _teacherID As Guid?
		<DataMember()>
		Public Property TeacherID() As Guid?
			Get
				Return _teacherID
			End Get
			Set(value As Guid?)
				If Not Object.Equals(_teacherID, value) Then
					ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
					If Not IsDeserializing AndAlso tblTeacher IsNot Nothing AndAlso Not Object.Equals(tblTeacher.TeacherID, value) Then
						tblTeacher = Nothing
					End If
					_teacherID = value
					OnPropertyChanged("TeacherID")
				End If
			End Set
		End Property
		Private _debtor As Guid?
		<DataMember()>
		Public Property Debtor() As Guid?
			Get
				Return _debtor
			End Get
			Set(value As Guid?)
				If Not Object.Equals(_debtor, value) Then
					ChangeTracker.RecordOriginalValue("Debtor", _debtor)
					If Not IsDeserializing AndAlso tblDebtor IsNot Nothing AndAlso Not Object.Equals(tblDebtor.Debtor, value) Then
						tblDebtor = Nothing
					End If
					_debtor = value
					OnPropertyChanged("Debtor")
				End If
			End Set
		End Property
		Private _tblBillingType As tblBillingType
		<DataMember()>
		Public Property tblBillingType() As tblBillingType
			Get
				Return _tblBillingType
			End Get
			Set
				' Compares references, not values, so assigning a different instance that stands
				' for the same billing type still runs the fixup. The field is written before
				' FixuptblBillingType because the fixup reads the new parent through the property
				' and receives only the old one as an argument.
				If Not Object.ReferenceEquals(_tblBillingType, value) Then
					Dim previousValue As tblBillingType = _tblBillingType
					_tblBillingType = value
					FixuptblBillingType(previousValue)
					OnNavigationPropertyChanged("tblBillingType")
				End If
			End Set
		End Property
		Private _tblGroupMembers As TrackableCollection(Of tblGroupMember)
		<DataMember()>
		Public Property tblGroupMembers() As TrackableCollection(Of tblGroupMember)
			Get
				' Created on first read with its fixup handler attached, so callers never see
				' Nothing and additions made before any set still update back-references.
				If _tblGroupMembers Is Nothing Then
					_tblGroupMembers = New TrackableCollection(Of tblGroupMember)()
					AddHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
				End If
				Return _tblGroupMembers
			End Get
			Set
				' Replacing the whole collection is refused while tracking is on. When it is
				' allowed, the handler moves from the old collection to the new one, so only the
				' current collection drives fixups. Items already in the new collection raise no
				' CollectionChanged and so are not run through the fixup.
				If Not Object.ReferenceEquals(_tblGroupMembers, value) Then
					If ChangeTracker.ChangeTrackingEnabled Then
						Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
					End If

					If _tblGroupMembers IsNot Nothing Then
						RemoveHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
					End If
					_tblGroupMembers = value
					If _tblGroupMembers IsNot Nothing Then
						AddHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
					End If
					OnNavigationPropertyChanged("tblGroupMembers")
				End If
			End Set
		End Property
		Private _tblPupilPaths As TrackableCollection(Of tblPupilPath)
		<DataMember()>
		Public Property tblPupilPaths() As TrackableCollection(Of tblPupilPath)
			Get
				If _tblPupilPaths Is Nothing Then
					_tblPupilPaths = New TrackableCollection(Of tblPupilPath)()
					AddHandler _tblPupilPaths.CollectionChanged, AddressOf FixuptblPupilPaths
				End If
				Return _tblPupilPaths
			End Get
			Set
				If Not Object.ReferenceEquals(_tblPupilPaths, value) Then
					If ChangeTracker.ChangeTrackingEnabled Then
						Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
					End If

					If _tblPupilPaths IsNot Nothing Then
						RemoveHandler _tblPupilPaths.CollectionChanged, AddressOf FixuptblPupilPaths
					End If
					_tblPupilPaths = value
					If _tblPupilPaths IsNot Nothing Then
						AddHandler _tblPupilPaths.CollectionChanged, AddressOf FixuptblPupilPaths
					End If
					OnNavigationPropertyChanged("tblPupilPaths")
				End If
			End Set
		End Property
		Private _tblPupilTuitions As TrackableCollection(Of tblPupilTuition)
		<DataMember()>
		Public Property tblPupilTuitions() As TrackableCollection(Of tblPupilTuition)
			Get
				If _tblPupilTuitions Is Nothing Then
					_tblPupilTuitions = New TrackableCollection(Of tblPupilTuition)()
					AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
				End If
				Return _tblPupilTuitions
			End Get
			Set
				If Not Object.ReferenceEquals(_tblPupilTuitions, value) Then
					If ChangeTracker.ChangeTrackingEnabled Then
						Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
					End If

					If _tblPupilTuitions IsNot Nothing Then
						RemoveHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
					End If
					_tblPupilTuitions = value
					If _tblPupilTuitions IsNot Nothing Then
						AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
					End If
					OnNavigationPropertyChanged("tblPupilTuitions")
				End If
			End Set
		End Property
		Private _tblResourceApplications As TrackableCollection(Of tblResourceApplication)
		<DataMember()>
		Public Property tblResourceApplications() As TrackableCollection(Of tblResourceApplication)
			Get
				If _tblResourceApplications Is Nothing Then
					_tblResourceApplications = New TrackableCollection(Of tblResourceApplication)()
					AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
				End If
				Return _tblResourceApplications
			End Get
			Set
				If Not Object.ReferenceEquals(_tblResourceApplications, value) Then
					If ChangeTracker.ChangeTrackingEnabled Then
						Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
					End If

					If _tblResourceApplications IsNot Nothing Then
						RemoveHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
					End If
					_tblResourceApplications = value
					If _tblResourceApplications IsNot Nothing Then
						AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
					End If
					OnNavigationPropertyChanged("tblResourceApplications")
				End If
			End Set
		End Property
		Private _tblResourceHireLoanRequirements As TrackableCollection(Of tblResourceHireLoanRequirement)
		<DataMember()>
		Public Property tblResourceHireLoanRequirements() As TrackableCollection(Of tblResourceHireLoanRequirement)
			Get
				If _tblResourceHireLoanRequirements Is Nothing Then
					_tblResourceHireLoanRequirements = New TrackableCollection(Of tblResourceHireLoanRequirement)()
					AddHandler _tblResourceHireLoanRequirements.CollectionChanged, AddressOf FixuptblResourceHireLoanRequirements
				End If
				Return _tblResourceHireLoanRequirements
			End Get
			Set
				If Not Object.ReferenceEquals(_tblResourceHireLoanRequirements, value) Then
					If ChangeTracker.ChangeTrackingEnabled Then
						Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
					End If

					If _tblResourceHireLoanRequirements IsNot Nothing Then
						RemoveHandler _tblResourceHireLoanRequirements.CollectionChanged, AddressOf FixuptblResourceHireLoanRequirements
					End If
					_tblResourceHireLoanRequirements = value
					If _tblResourceHireLoanRequirements IsNot Nothing Then
						AddHandler _tblResourceHireLoanRequirements.CollectionChanged, AddressOf FixuptblResourceHireLoanRequirements
					End If
					OnNavigationPropertyChanged("tblResourceHireLoanRequirements")
				End If
			End Set
		End Property
		Private _tblContact As tblContact
		<DataMember()>
		Public Property tblContact() As tblContact
			Get
				Return _tblContact
			End Get
			Set
				' Same reference-change pattern as tblBillingType; the fixup keeps ContactID and
				' the contact's tblResourceHireLoans in step.
				If Not Object.ReferenceEquals(_tblContact, value) Then
					Dim previousValue As tblContact = _tblContact
					_tblContact = value
					FixuptblContact(previousValue)
					OnNavigationPropertyChanged("tblContact")
				End If
			End Set
		End Property
		Private _tblTeacher As tblTeacher
		<DataMember()>
		Public Property tblTeacher() As tblTeacher
			Get
				Return _tblTeacher
			End Get
			Set
				If Not Object.ReferenceEquals(_tblTeacher, value) Then
					Dim previousValue As tblTeacher = _tblTeacher
					_tblTeacher = value
					FixuptblTeacher(previousValue)
					OnNavigationPropertyChanged("tblTeacher")
				End If
			End Set
		End Property
		Private _tblPupil As tblPupil
		<DataMember()>
		Public Property tblPupil() As tblPupil
			Get
				Return _tblPupil
			End Get
			Set
				If Not Object.ReferenceEquals(_tblPupil, value) Then
					Dim previousValue As tblPupil = _tblPupil
					_tblPupil = value
					FixuptblPupil(previousValue)
					OnNavigationPropertyChanged("tblPupil")
				End If
			End Set
		End Property
		Private _tblDebtor As tblDebtor
		<DataMember()>
		Public Property tblDebtor() As tblDebtor
			Get
				Return _tblDebtor
			End Get
			Set
				If Not Object.ReferenceEquals(_tblDebtor, value) Then
					Dim previousValue As tblDebtor = _tblDebtor
					_tblDebtor = value
					FixuptblDebtor(previousValue)
					OnNavigationPropertyChanged("tblDebtor")
				End If
			End Set
		End Property
		''' <summary>
		''' Any state other than Added or Deleted becomes Modified. Added and Deleted are left
		''' alone, so a scalar edit cannot turn them into Modified.
		''' </summary>
		Protected Overridable Sub OnPropertyChanged(propertyName As String)
			If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
				ChangeTracker.State = ObjectState.Modified
			End If
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End Sub

		''' <summary>
		''' Navigation changes only notify; they leave ChangeTracker.State untouched, and any state
		''' change comes from the foreign key the fixup writes.
		''' </summary>
		Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End Sub

		''' <summary>
		''' Declared Private, so handlers can be attached only through the INotifyPropertyChanged
		''' interface.
		''' </summary>
		Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
		''' <summary>
		''' Created lazily so the constructor and deserialization always find a tracker. Both getter
		''' and setter keep HandleObjectStateChanging attached to the current tracker only, so a
		''' replaced tracker no longer triggers clearing on delete.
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
				_changeTracker = value
				If _changeTracker IsNot Nothing Then
					AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
				End If
			End Set
		End Property
		''' <summary>
		''' Excluded from the formatter-based serialization that the Serializable attribute enables;
		''' DataContractSerializer goes through the DataMember on the ChangeTracker property
		''' instead.
		''' </summary>
		<NonSerialized()>
		Private _changeTracker As ObjectChangeTracker

		''' <summary>
		''' As the state moves to Deleted, every parent and child link is cleared, which takes this
		''' loan out of its parents' tblResourceHireLoans collections.
		''' </summary>
		Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
			If e.NewState = ObjectState.Deleted Then
				ClearNavigationProperties()
			End If
		End Sub

		''' <summary>
		''' True only between the OnDeserializing and OnDeserialized callbacks. While it is set,
		''' every fixup and every foreign-key detach check returns early, because related objects
		''' may arrive only partly filled and must not be linked or cleared yet.
		''' </summary>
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
			IsDeserializing = True
		End Sub

		<OnDeserialized()>
		Public Sub OnDeserializedMethod(context As StreamingContext)
			IsDeserializing = False
			' Deserialized objects, including Clone results, always come back with tracking
			' enabled.
			Me.ChangeTracker.ChangeTrackingEnabled = True
		End Sub

		''' <summary>
		''' Parents are cleared through their setters, so each fixup also removes this loan from
		''' that parent's collection and nulls the nullable foreign keys, while ContactID keeps its
		''' value. Collections are emptied with Clear rather than replaced, which their setters
		''' would refuse while tracking is on.
		''' </summary>
		Protected Overridable Sub ClearNavigationProperties()
			tblBillingType = Nothing
			tblGroupMembers.Clear()
			tblPupilPaths.Clear()
			tblPupilTuitions.Clear()
			tblResourceApplications.Clear()
			tblResourceHireLoanRequirements.Clear()
			tblContact = Nothing
			tblTeacher = Nothing
			tblPupil = Nothing
			tblDebtor = Nothing
		End Sub

		''' <summary>
		''' Keeps both ends of the billing-type link in agreement and records the change. With
		''' skipKeys True, BillingType is left untouched when the new parent is Nothing.
		''' </summary>
		Private Sub FixuptblBillingType(previousValue As tblBillingType, Optional skipKeys As Boolean = False)
			If IsDeserializing Then
				Return
			End If

			' The Contains check avoids removing this loan twice when the old parent has already
			' dropped it.
			If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoans.Contains(Me) Then
				previousValue.tblResourceHireLoans.Remove(Me)
			End If

			If tblBillingType IsNot Nothing Then
				' The Contains check prevents a duplicate entry when the parent's own collection
				' handling has already added this loan.
				If Not tblBillingType.tblResourceHireLoans.Contains(Me) Then
					tblBillingType.tblResourceHireLoans.Add(Me)
				End If
				BillingType = tblBillingType.BillingType
			ElseIf Not skipKeys Then
				BillingType = Nothing
			End If

			' If the recorded original equals the current parent, the change has been undone and
			' the entry is removed; otherwise the previous parent is recorded. For example,
			' changing billing type A to B records A, and changing back to A finds A recorded and
			' removes it.
			If ChangeTracker.ChangeTrackingEnabled Then
				If ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso ChangeTracker.OriginalValues("tblBillingType") Is tblBillingType Then
					ChangeTracker.OriginalValues.Remove("tblBillingType")
				Else
					ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
				End If
				' A newly attached parent whose tracker is disabled gets StartTracking, so while
				' this loan is tracked it never points to an untracked parent.
				If tblBillingType IsNot Nothing AndAlso Not tblBillingType.ChangeTracker.ChangeTrackingEnabled Then
					tblBillingType.StartTracking()
				End If
			End If
		End Sub

		''' <summary>
		''' Same steps as FixuptblBillingType except for the key. There is no skipKeys parameter and
		''' no Else branch, so setting tblContact to Nothing leaves ContactID at the old contact's
		''' Guid.
		''' </summary>
		Private Sub FixuptblContact(previousValue As tblContact)
			If IsDeserializing Then
				Return
			End If

			If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoans.Contains(Me) Then
				previousValue.tblResourceHireLoans.Remove(Me)
			End If

			If tblContact IsNot Nothing Then
				If Not tblContact.tblResourceHireLoans.Contains(Me) Then
					tblContact.tblResourceHireLoans.Add(Me)
				End If
				ContactID = tblContact.ContactID
			End If

			If ChangeTracker.ChangeTrackingEnabled Then
				If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
					ChangeTracker.OriginalValues.Remove("tblContact")
				Else
					ChangeTracker.RecordOriginalValue("tblContact", previousValue)
				End If
				If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
					tblContact.StartTracking()
				End If
			End If
		End Sub

		''' <summary>
		''' Same steps as FixuptblBillingType, applied to the teacher link and TeacherID.
		''' </summary>
		Private Sub FixuptblTeacher(previousValue As tblTeacher, Optional skipKeys As Boolean = False)
			If IsDeserializing Then
				Return
			End If

			If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoans.Contains(Me) Then
				previousValue.tblResourceHireLoans.Remove(Me)
			End If

			If tblTeacher IsNot Nothing Then
				If Not tblTeacher.tblResourceHireLoans.Contains(Me) Then
					tblTeacher.tblResourceHireLoans.Add(Me)
				End If
				TeacherID = tblTeacher.TeacherID
			ElseIf Not skipKeys Then
				TeacherID = Nothing
			End If

			If ChangeTracker.ChangeTrackingEnabled Then
				If ChangeTracker.OriginalValues.ContainsKey("tblTeacher") AndAlso ChangeTracker.OriginalValues("tblTeacher") Is tblTeacher Then
					ChangeTracker.OriginalValues.Remove("tblTeacher")
				Else
					ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
				End If
				If tblTeacher IsNot Nothing AndAlso Not tblTeacher.ChangeTracker.ChangeTrackingEnabled Then
					tblTeacher.StartTracking()
				End If
			End If
		End Sub

		''' <summary>
		''' Same steps as FixuptblBillingType, applied to the pupil link and PupilID.
		''' </summary>
		Private Sub FixuptblPupil(previousValue As tblPupil, Optional skipKeys As Boolean = False)
			If IsDeserializing Then
				Return
			End If

			If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoans.Contains(Me) Then
				previousValue.tblResourceHireLoans.Remove(Me)
			End If

			If tblPupil IsNot Nothing Then
				If Not tblPupil.tblResourceHireLoans.Contains(Me) Then
					tblPupil.tblResourceHireLoans.Add(Me)
				End If
				PupilID = tblPupil.PupilID
			ElseIf Not skipKeys Then
				PupilID = Nothing
			End If

			If ChangeTracker.ChangeTrackingEnabled Then
				If ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso ChangeTracker.OriginalValues("tblPupil") Is tblPupil Then
					ChangeTracker.OriginalValues.Remove("tblPupil")
				Else
					ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
				End If
				If tblPupil IsNot Nothing AndAlso Not tblPupil.ChangeTracker.ChangeTrackingEnabled Then
					tblPupil.StartTracking()
				End If
			End If
		End Sub

		''' <summary>
		''' Same steps as FixuptblBillingType, applied to the debtor link and the Debtor key.
		''' </summary>
		Private Sub FixuptblDebtor(previousValue As tblDebtor, Optional skipKeys As Boolean = False)
			If IsDeserializing Then
				Return
			End If

			If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoans.Contains(Me) Then
				previousValue.tblResourceHireLoans.Remove(Me)
			End If

			If tblDebtor IsNot Nothing Then
				If Not tblDebtor.tblResourceHireLoans.Contains(Me) Then
					tblDebtor.tblResourceHireLoans.Add(Me)
				End If
				Debtor = tblDebtor.Debtor
			ElseIf Not skipKeys Then
				Debtor = Nothing
			End If

			If ChangeTracker.ChangeTrackingEnabled Then
				If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is tblDebtor Then
					ChangeTracker.OriginalValues.Remove("tblDebtor")
				Else
					ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
				End If
				If tblDebtor IsNot Nothing AndAlso Not tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
					tblDebtor.StartTracking()
				End If
			End If
		End Sub

		''' <summary>
		''' Runs on every change to tblGroupMembers. Each added member is pointed back at this loan,
		''' so the member's own reference matches the collection. With tracking on, an untracked
		''' member gets StartTracking and the addition is recorded under the collection's name.
		''' </summary>
		Private Sub FixuptblGroupMembers(sender As Object, e As NotifyCollectionChangedEventArgs)
			If IsDeserializing Then
				Return
			End If

			If e.NewItems IsNot Nothing Then
				For Each item As tblGroupMember In e.NewItems
					item.tblResourceHireLoan = Me
					If ChangeTracker.ChangeTrackingEnabled Then
						If Not item.ChangeTracker.ChangeTrackingEnabled Then
							item.StartTracking()
						End If
						ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMembers", item)
					End If
				Next
			End If

			If e.OldItems IsNot Nothing Then
				For Each item As tblGroupMember In e.OldItems

					' A removed member's back-reference is cleared only if it still points here;
					' if the member has already been moved to another loan, that newer link is
					' kept.
					If Object.ReferenceEquals(item.tblResourceHireLoan, Me) Then
						item.tblResourceHireLoan = Nothing
					End If
					If ChangeTracker.ChangeTrackingEnabled Then
						ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMembers", item)
					End If
				Next
			End If
		End Sub

		''' <summary>
		''' Same handling as FixuptblGroupMembers, for the tblPupilPaths collection.
		''' </summary>
		Private Sub FixuptblPupilPaths(sender As Object, e As NotifyCollectionChangedEventArgs)
			If IsDeserializing Then
				Return
			End If

			If e.NewItems IsNot Nothing Then
				For Each item As tblPupilPath In e.NewItems
					item.tblResourceHireLoan = Me
					If ChangeTracker.ChangeTrackingEnabled Then
						If Not item.ChangeTracker.ChangeTrackingEnabled Then
							item.StartTracking()
						End If
						ChangeTracker.RecordAdditionToCollectionProperties("tblPupilPaths", item)
					End If
				Next
			End If

			If e.OldItems IsNot Nothing Then
				For Each item As tblPupilPath In e.OldItems

					If Object.ReferenceEquals(item.tblResourceHireLoan, Me) Then
						item.tblResourceHireLoan = Nothing
					End If
					If ChangeTracker.ChangeTrackingEnabled Then
						ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilPaths", item)
					End If
				Next
			End If
		End Sub

		''' <summary>
		''' Same handling as FixuptblGroupMembers, for the tblPupilTuitions collection.
		''' </summary>
		Private Sub FixuptblPupilTuitions(sender As Object, e As NotifyCollectionChangedEventArgs)
			If IsDeserializing Then
				Return
			End If

			If e.NewItems IsNot Nothing Then
				For Each item As tblPupilTuition In e.NewItems
					item.tblResourceHireLoan = Me
					If ChangeTracker.ChangeTrackingEnabled Then
						If Not item.ChangeTracker.ChangeTrackingEnabled Then
							item.StartTracking()
						End If
						ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitions", item)
					End If
				Next
			End If

			If e.OldItems IsNot Nothing Then
				For Each item As tblPupilTuition In e.OldItems

					If Object.ReferenceEquals(item.tblResourceHireLoan, Me) Then
						item.tblResourceHireLoan = Nothing
					End If
					If ChangeTracker.ChangeTrackingEnabled Then
						ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitions", item)
					End If
				Next
			End If
		End Sub

		''' <summary>
		''' Same handling as FixuptblGroupMembers, for the tblResourceApplications collection.
		''' </summary>
		Private Sub FixuptblResourceApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
			If IsDeserializing Then
				Return
			End If

			If e.NewItems IsNot Nothing Then
				For Each item As tblResourceApplication In e.NewItems
					item.tblResourceHireLoan = Me
					If ChangeTracker.ChangeTrackingEnabled Then
						If Not item.ChangeTracker.ChangeTrackingEnabled Then
							item.StartTracking()
						End If
						ChangeTracker.RecordAdditionToCollectionProperties("tblResourceApplications", item)
					End If
				Next
			End If

			If e.OldItems IsNot Nothing Then
				For Each item As tblResourceApplication In e.OldItems

					If Object.ReferenceEquals(item.tblResourceHireLoan, Me) Then
						item.tblResourceHireLoan = Nothing
					End If
					If ChangeTracker.ChangeTrackingEnabled Then
						ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplications", item)
					End If
				Next
			End If
		End Sub

		''' <summary>
		''' Same handling as FixuptblGroupMembers, for the tblResourceHireLoanRequirements
		''' collection.
		''' </summary>
		Private Sub FixuptblResourceHireLoanRequirements(sender As Object, e As NotifyCollectionChangedEventArgs)
			If IsDeserializing Then
				Return
			End If

			If e.NewItems IsNot Nothing Then
				For Each item As tblResourceHireLoanRequirement In e.NewItems
					item.tblResourceHireLoan = Me
					If ChangeTracker.ChangeTrackingEnabled Then
						If Not item.ChangeTracker.ChangeTrackingEnabled Then
							item.StartTracking()
						End If
						ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoanRequirements", item)
					End If
				Next
			End If

			If e.OldItems IsNot Nothing Then
				For Each item As tblResourceHireLoanRequirement In e.OldItems

					' Clearing only a back-reference that still points here keeps a requirement
					' that was moved to another loan attached to that loan.
					If Object.ReferenceEquals(item.tblResourceHireLoan, Me) Then
						item.tblResourceHireLoan = Nothing
					End If
					If ChangeTracker.ChangeTrackingEnabled Then
						ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoanRequirements", item)
					End If
				Next
			End If
		End Sub

	End Class

End Namespace
