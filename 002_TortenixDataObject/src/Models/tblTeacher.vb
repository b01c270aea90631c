' Models a teacher row as a self-tracking entity that can cross a DataContract boundary and still
' report what changed. Scalar setters record an original value and let OnPropertyChanged move the
' tracker to Modified. Reference setters store the new object, then a Fixup method updates the
' other side's collection, copies its key into the matching foreign key and records the old
' reference. Each collection property sends CollectionChanged to a Fixup handler that sets or
' clears every item's back reference and records additions and removals. While deserializing, a
' flag suspends all fixups; tracking starts once reading ends, and entering Deleted clears every
' navigation property.
Imports System.Data.Entity
Imports System.Runtime.Serialization
Imports System.ComponentModel


#If Not SILVERLIGHT Then

Namespace Models

''' <summary>
''' These KnownType entries declare every related type reached through the navigation properties to
''' DataContractSerializer. IsReference keeps object identity, so the two-way links serialize
''' without endless recursion. The class is compiled only when SILVERLIGHT is not defined.
''' </summary>
<KnownType(GetType(tblArea))> 
<KnownType(GetType(tblContact))> 
<KnownType(GetType(tblDepartment))> 
<KnownType(GetType(tblEventScheduleTeacher))> 
<KnownType(GetType(tblExam))> 
<KnownType(GetType(tblFaculty))> 
<KnownType(GetType(tblGroup))> 
<KnownType(GetType(tblOnlineTuitionLine))> 
<KnownType(GetType(tblProspectu))> 
<KnownType(GetType(tblPupilApplication))> 
<KnownType(GetType(tblPupilProvision))> 
<KnownType(GetType(tblResourceHireLoan))> 
<KnownType(GetType(tblTeacher))> 
<KnownType(GetType(tblTeacherContract))> 
<KnownType(GetType(tblTeacherActivity))> 
<KnownType(GetType(tblTeacherContractLineDetail))> 
<KnownType(GetType(tblTeacherFTE))> 
<KnownType(GetType(tblTeacherPayment))> 
<KnownType(GetType(tblTeacherPayScale))> 
<KnownType(GetType(tblTeacherQualification))> 
<KnownType(GetType(tblGroupWaitingList))> 
<KnownType(GetType(tblPupilWaitingList))> 
<KnownType(GetType(tblTeacherPayClaim))> 
<DataContract(IsReference:=True)>
<Serializable()>
Public Class tblTeacher
    Implements IRecordCard
    Implements INotifyPropertyChanged
    Implements IObjectWithChangeTracker

    ''' <summary>
    ''' Builds a teacher together with its own new contact; the contact lines below make the two
    ''' keys equal.
    ''' </summary>
    Public Sub New()
        ' TeacherID starts as Guid.Empty, so this first setter call always finds a change and
        ' stores the new Guid. tblContact is still Nothing, so the setter's contact check drops
        ' nothing. Its read of ChangeTracker creates the tracker and attaches
        ' HandleObjectStateChanging before any other field is set. FixuptblContact later copies
        ' the new contact's ContactID over this value, so the Guid drawn here stays the key only
        ' if that contact already carries it.
        TeacherID = Guid.NewGuid()
        ' Gender is the first field set through an ordinary scalar setter. Its field starts as
        ' Nothing, so this records Nothing as the original value and raises PropertyChanged
        ' through OnPropertyChanged, applying the tracker's state rule during construction as for
        ' any later edit. The value is passed through unchanged, and nothing in this class reads
        ' it.
        Gender = "C"
        ' Nothing for a Nullable or Guid field equals the field's default, so these setters find
        ' no change and record nothing; Area, Faculty and Department start as Guid.Empty.
        DateStarted = Nothing
        DateFinished = Nothing
        Area = Nothing
        ' String fields start as Nothing, so each "" here is a real change that records an
        ' original value and raises PropertyChanged during construction.
        NINumber = ""
        PayReference = ""
        ' False is the Boolean default, so QualifiedTeacher is left untouched and no event fires,
        ' the same outcome as the Nothing assignments before it. Among the scalar assignments in
        ' this constructor, only TeacherID, Gender and the string fields moving from Nothing to an
        ' empty string actually change state.
        QualifiedTeacher = False
        DfEENo = ""
        Faculty = Nothing
        TravelBase = ""
        Department = Nothing
        ' TeacherContract and, a few lines down, LineManager already hold Nothing, so neither
        ' setter enters its body. Their reference checks, and the fixups that re-enter those
        ' setters, are never reached from the constructor, and tblTeacherContract and tblTeacher2
        ' stay Nothing on a new teacher.
        TeacherContract = Nothing
        StdPayCode = ""
        BackPayCode = ""
        SickPayCode = ""
        ExpensesCode = ""
        LineManager = Nothing
        BankAccountNo = ""
        BankAccountSortCode = ""
        BankAccountName = ""
        ' ContractBasis is a Short starting at 0, so this line records nothing and raises nothing.
        ' A nonzero literal here would become a recorded change with a PropertyChanged during
        ' construction, like the string lines around it.
        ContractBasis = 0
        BioText = ""
        ' Assigning the contact runs FixuptblContact, which points the contact's tblTeacher back
        ' at this teacher and copies the contact's ContactID into TeacherID through the key
        ' setter. The next line writes TeacherID back into ContactID, so after these lines both
        ' keys hold the same Guid, as the identifying relationship requires.
        Me.tblContact = New tblContact()
        Me.tblContact.ContactID = TeacherID
        ' The category is written on the contact object, so it produces no original value or
        ' PropertyChanged on this teacher. The value is passed through unchanged, and nothing in
        ' this class reads it back.
        Me.tblContact.ContactCategory = 32
    End Sub

    ''' <summary>
    ''' tblContact is Nothing after the teacher is deleted or after a key change drops it; this
    ''' is then "". A Nothing name part reads as empty, so "Ann" and Nothing give "Ann ".
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            If Me.tblContact Is Nothing Then Return ""
            Return Me.tblContact.FirstName & " " & Me.tblContact.LastName
        End Get
    End Property

    ''' <summary>
    ''' Reads through the TeacherID property, so it returns the same Guid as EntityKey, which reads
    ''' the backing field. Whenever a contact has just been assigned through tblContact,
    ''' FixuptblContact has copied its ContactID into TeacherID, so the record card and its contact
    ''' are found under one key.
    ''' </summary>
    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return TeacherID
        End Get
    End Property

    ''' <summary>
    ''' The returned text is the key property's name written as a literal, and nothing ties it to
    ''' the TeacherID property at compile time. Renaming that property leaves this string unchanged
    ''' unless it is edited here too. The same holds for the names in GetDataboundProperties and the
    ''' case labels in GetParentEntityType.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "TeacherID"
        End Get
    End Property

    ''' <summary>
    ''' Returns the live Archive value, so a flag set through SetArchive but not yet saved is
    ''' already reported as archived. A Clone reports the value the source held when it was copied.
    ''' </summary>
    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    ''' <summary>
    ''' Goes through the Archive setter, so an actual change is tracked like any other field edit.
    ''' </summary>
    Public Sub SetArchive(ByVal Archive As Boolean) Implements IRecordCard.SetArchive
        ' Me. is required because the parameter shadows the property. Written as Archive =
        ' Archive, the line would assign the parameter to itself and leave the field, the tracker
        ' and PropertyChanged untouched.
        Me.Archive = Archive
    End Sub

    ''' <summary>
    ''' Navigation properties are cleared by HandleObjectStateChanging once the tracker reports the
    ''' Deleted state.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        ' Delete and HandleCascadeDelete both end in MarkAsDeleted, so a direct delete through
        ' IRecordCard and one cascaded from another entity reach the tracker the same way. Nothing
        ' here checks the current state first, so calling Delete twice makes two calls to
        ' MarkAsDeleted.
        Me.MarkAsDeleted()
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        ' Reads the field directly instead of the property getter. The value is identical, and the
        ' read touches neither the tracker nor the contact, so it returns a plain Guid with no
        ' side effects.
        Return _teacherID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        ' Fixed text for the whole entity type, identical on every teacher. Two teachers always
        ' return the same record key; rows are told apart by EntityKey, not by this value.
        Return "Teacher"
    End Function

    ''' <summary>
    ''' Names must match the property names exactly. TeacherID and the navigation properties are
    ''' left out, and foreign keys appear under their scalar names. A new scalar property is not
    ''' listed until it is added here.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        ' A new list is built on each call, so a caller may add to or remove from the result
        ' without changing what the next call returns. The order of the Add calls is the order
        ' callers see, so reordering lines here changes any output that follows the list.
        Dim properties As New List(Of String)
        properties.Add("Gender")
        properties.Add("DateStarted")
        properties.Add("DateFinished")
        properties.Add("NINumber")
        properties.Add("PayReference")
        properties.Add("ContractBasis")
        properties.Add("QualifiedTeacher")
        properties.Add("DfEENo")
        properties.Add("TravelBase")
        properties.Add("StdPayCode")
        properties.Add("BackPayCode")
        properties.Add("SickPayCode")
        properties.Add("ExpensesCode")
        ' From Area on, five entries are foreign-key scalars: Area, Faculty, Department,
        ' TeacherContract and LineManager. GetParentEntityType maps each of these to its parent
        ' type, while the plain data fields listed above it map to Nothing there.
        properties.Add("Area")
        properties.Add("Faculty")
        properties.Add("Department")
        properties.Add("TeacherContract")
        properties.Add("LineManager")
        properties.Add("BankAccountNo")
        properties.Add("BankAccountSortCode")
        properties.Add("BankAccountName")
        properties.Add("BioText")
        ' Archive is listed last. It is the same field that GetArchive reads and SetArchive
        ' writes, so a bound archive control and the IRecordCard calls see one value.
        properties.Add("Archive")
        Return properties
    End Function

    ''' <summary>
    ''' The name is lowercased first, so the match ignores case. TeacherID maps to tblContact
    ''' because the teacher's key is also its contact's key, and LineManager maps back to
    ''' tblTeacher. Any other name gives Nothing, and a Nothing name throws on ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Example: "LineManager" becomes "linemanager" and returns tblTeacher, the self reference
        ' behind tblTeacher2. "TEACHERCONTRACT" becomes "teachercontract" and returns
        ' tblTeacherContract. The case labels must stay in lower case, since an upper-case label
        ' could never match a lowered key.
        Dim key As String = ForeignKeyPropertyName.ToLower()
        Select Case key
            Case "area"
                Return GetType(tblArea)
            Case "teacherid"
                Return GetType(tblContact)
            Case "department"
                Return GetType(tblDepartment)
            Case "faculty"
                Return GetType(tblFaculty)
            Case "linemanager"
                Return GetType(tblTeacher)
            Case "teachercontract"
                Return GetType(tblTeacherContract)
            ' Non-key names such as Gender, and every collection property name, end here. A
            ' Nothing result tells the caller that the name is not a foreign key of this entity,
            ' and no error is raised.
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        ' Fixed text, not a name derived from the type at run time, so a class rename leaves this
        ' value as it is. It is the class name with an s added, with no handling for irregular
        ' plurals.
        Return "tblTeachers"
    End Function

    ''' <summary>
    ''' The type test is exact, so a subclass of a listed type is not matched and the call returns
    ''' False without adding. Adding raises CollectionChanged, so the matching fixup sets the item's
    ''' back reference and, under tracking, records the addition.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        ' GetType returns the runtime type of the object passed, so the branch depends on the
        ' actual entity and not on the interface variable. A Nothing Entity throws here before any
        ' collection is touched, so no partial change is left behind.
        Dim entityType As Type = Entity.GetType()
        If entityType = GetType(tblEventScheduleTeacher) Then
            ' The DirectCast cannot fail after the exact type test above. Add goes through the
            ' collection property's getter, which creates the collection and attaches its fixup if
            ' needed, so the event always reaches FixuptblEventScheduleTeachers. Each later branch
            ' follows the same pattern: compare, cast, add and return True.
            tblEventScheduleTeachers.Add(DirectCast(Entity, tblEventScheduleTeacher))
            Return True
        ElseIf entityType = GetType(tblExam) Then
            tblExams.Add(DirectCast(Entity, tblExam))
            Return True
        ElseIf entityType = GetType(tblGroup) Then
            tblGroups.Add(DirectCast(Entity, tblGroup))
            Return True
        ElseIf entityType = GetType(tblOnlineTuitionLine) Then
            tblOnlineTuitionLines.Add(DirectCast(Entity, tblOnlineTuitionLine))
            Return True
        ElseIf entityType = GetType(tblProspectu) Then
            tblProspectus.Add(DirectCast(Entity, tblProspectu))
            Return True
        ElseIf entityType = GetType(tblPupilApplication) Then
            tblPupilApplications.Add(DirectCast(Entity, tblPupilApplication))
            Return True
        ElseIf entityType = GetType(tblPupilProvision) Then
            tblPupilProvisions.Add(DirectCast(Entity, tblPupilProvision))
            Return True
        ElseIf entityType = GetType(tblResourceHireLoan) Then
            tblResourceHireLoans.Add(DirectCast(Entity, tblResourceHireLoan))
            Return True
        ElseIf entityType = GetType(tblTeacher) Then
            ' A teacher added here joins tblTeacher1 and gets this teacher as its line manager.
            tblTeacher1.Add(DirectCast(Entity, tblTeacher))
            Return True
        ElseIf entityType = GetType(tblTeacherActivity) Then
            tblTeacherActivities.Add(DirectCast(Entity, tblTeacherActivity))
            Return True
        ElseIf entityType = GetType(tblTeacherContractLineDetail) Then
            tblTeacherContractLineDetails.Add(DirectCast(Entity, tblTeacherContractLineDetail))
            Return True
        ElseIf entityType = GetType(tblTeacherFTE) Then
            tblTeacherFTEs.Add(DirectCast(Entity, tblTeacherFTE))
            Return True
        ElseIf entityType = GetType(tblTeacherPayment) Then
            tblTeacherPayments.Add(DirectCast(Entity, tblTeacherPayment))
            Return True
        ElseIf entityType = GetType(tblTeacherPayScale) Then
            tblTeacherPayScales.Add(DirectCast(Entity, tblTeacherPayScale))
            Return True
        ElseIf entityType = GetType(tblTeacherQualification) Then
            tblTeacherQualifications.Add(DirectCast(Entity, tblTeacherQualification))
            Return True
        ElseIf entityType = GetType(tblGroupWaitingList) Then
            tblGroupWaitingLists.Add(DirectCast(Entity, tblGroupWaitingList))
            Return True
        ElseIf entityType = GetType(tblPupilWaitingList) Then
            tblPupilWaitingLists.Add(DirectCast(Entity, tblPupilWaitingList))
            Return True
        ElseIf entityType = GetType(tblTeacherPayClaim) Then
            tblTeacherPayClaims.Add(DirectCast(Entity, tblTeacherPayClaim))
            Return True
        Else
            ' tblArea, tblContact, tblDepartment, tblFaculty and tblTeacherContract are known
            ' types but single references on this class. Entities of those types land here with
            ' False and nothing changes; linking them goes through their reference properties
            ' instead.
            Return False
        End If
    End Function

    ''' <summary>
    ''' True means only that the type is handled here, not that the item was in the collection; a
    ''' removal runs the same fixup as a direct Remove.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        ' Dispatches on exactly the same types, in the same order, as AddEntityToCollection. A
        ' type added to one method's chain needs the matching branch in the other for additions
        ' and removals to stay symmetric. A Nothing Entity throws here as well.
        Dim entityType As Type = Entity.GetType()
        If entityType = GetType(tblEventScheduleTeacher) Then
            ' The Boolean that Remove itself returns is discarded. A caller that needs to know
            ' whether the entity was present has to check the collection with Contains first.
            tblEventScheduleTeachers.Remove(DirectCast(Entity, tblEventScheduleTeacher))
            Return True
        ElseIf entityType = GetType(tblExam) Then
            tblExams.Remove(DirectCast(Entity, tblExam))
            Return True
        ElseIf entityType = GetType(tblGroup) Then
            tblGroups.Remove(DirectCast(Entity, tblGroup))
            Return True
        ElseIf entityType = GetType(tblOnlineTuitionLine) Then
            tblOnlineTuitionLines.Remove(DirectCast(Entity, tblOnlineTuitionLine))
            Return True
        ElseIf entityType = GetType(tblProspectu) Then
            tblProspectus.Remove(DirectCast(Entity, tblProspectu))
            Return True
        ElseIf entityType = GetType(tblPupilApplication) Then
            tblPupilApplications.Remove(DirectCast(Entity, tblPupilApplication))
            Return True
        ElseIf entityType = GetType(tblPupilProvision) Then
            tblPupilProvisions.Remove(DirectCast(Entity, tblPupilProvision))
            Return True
        ElseIf entityType = GetType(tblResourceHireLoan) Then
            tblResourceHireLoans.Remove(DirectCast(Entity, tblResourceHireLoan))
            Return True
        ElseIf entityType = GetType(tblTeacher) Then
            ' Example: removing a managed teacher runs FixuptblTeacher1, which clears that
            ' teacher's tblTeacher2 because it still points here. Its FixuptblTeacher2 then sets
            ' its LineManager to Nothing, so both the link and the key go in one call.
            tblTeacher1.Remove(DirectCast(Entity, tblTeacher))
            Return True
        ElseIf entityType = GetType(tblTeacherActivity) Then
            tblTeacherActivities.Remove(DirectCast(Entity, tblTeacherActivity))
            Return True
        ElseIf entityType = GetType(tblTeacherContractLineDetail) Then
            tblTeacherContractLineDetails.Remove(DirectCast(Entity, tblTeacherContractLineDetail))
            Return True
        ElseIf entityType = GetType(tblTeacherFTE) Then
            tblTeacherFTEs.Remove(DirectCast(Entity, tblTeacherFTE))
            Return True
        ElseIf entityType = GetType(tblTeacherPayment) Then
            tblTeacherPayments.Remove(DirectCast(Entity, tblTeacherPayment))
            Return True
        ElseIf entityType = GetType(tblTeacherPayScale) Then
            tblTeacherPayScales.Remove(DirectCast(Entity, tblTeacherPayScale))
            Return True
        ElseIf entityType = GetType(tblTeacherQualification) Then
            tblTeacherQualifications.Remove(DirectCast(Entity, tblTeacherQualification))
            Return True
        ElseIf entityType = GetType(tblGroupWaitingList) Then
            tblGroupWaitingLists.Remove(DirectCast(Entity, tblGroupWaitingList))
            Return True
        ElseIf entityType = GetType(tblPupilWaitingList) Then
            tblPupilWaitingLists.Remove(DirectCast(Entity, tblPupilWaitingList))
            Return True
        ElseIf entityType = GetType(tblTeacherPayClaim) Then
            tblTeacherPayClaims.Remove(DirectCast(Entity, tblTeacherPayClaim))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Deep copy by a DataContract round trip. Every navigation property is a DataMember, so the
    ''' whole reachable graph is copied. The class is IsReference, so references back to this
    ''' teacher resolve to the copy rather than a second copy. ChangeTracker is a DataMember too, so
    ''' the tracker travels with the copy, and the copy comes back with tracking on.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' A new serializer is created on each call. Its root type matches the DirectCast below, so
        ' ReadObject yields a tblTeacher even though related entities of other types are written
        ' inside the same stream.
        Dim serializer As New DataContractSerializer(GetType(tblTeacher))
        Using stream As New System.IO.MemoryStream()
            ' Writing leaves this teacher's flags and tracking untouched. Only the read below runs
            ' OnDeserializingMethod and OnDeserializedMethod, and it runs them on the new objects,
            ' so the source keeps its state and pending records.
            serializer.WriteObject(stream, Me)
            ' Rewind first; ReadObject reads from the current position.
            stream.Position = 0
            ' The returned graph shares no objects with this one, so edits on the copy reach
            ' neither this teacher nor its related entities. The Using block disposes the stream
            ' once ReadObject has finished and the result is in hand.
            Return DirectCast(serializer.ReadObject(stream), tblTeacher)
        End Using
    End Function

#Region "Primitive Properties"
    ''' <summary>
    ''' A DataMember, so the key travels with Clone and any DataContract transfer. The setter still
    ''' runs during that read, but IsDeserializing stops its contact check from dropping a contact
    ''' already read, whatever order the members arrive in.
    ''' </summary>
    <DataMember()> _
Public Property TeacherID As Guid
        Get
            Return _teacherID
        End Get
        Set(ByVal value As Guid)
            ' Object.Equals on two boxed Guids compares values, so reassigning the current key is
            ' a no-op and cannot reach the guard below, even on a tracked Unchanged teacher. This
            ' is what lets FixuptblContact assign an equal ContactID without throwing.
            If Not Object.Equals(_teacherID, value) Then
                ' TeacherID is the entity key. Once tracking is on, it may change only in the
                ' Added state. The check runs before anything is touched, so a rejected change
                ' leaves both the old key and the contact link in place. No original value is ever
                ' recorded for the key.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'TeacherID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                ' A loaded contact whose ContactID differs from the new key is dropped, so the
                ' teacher never holds a contact under another key; clearing it runs
                ' FixuptblContact, which releases the contact's back reference. While
                ' deserializing the check is skipped, so setting members one by one cannot drop a
                ' contact already read.
                If Not IsDeserializing AndAlso Not tblContact Is Nothing AndAlso tblContact.ContactID <> value Then
                    tblContact = Nothing
                End If
                _teacherID = value
                ' Because of the guard above, a tracked teacher reaches this line only in Added,
                ' and OnPropertyChanged leaves that state as it is. For an untracked teacher, the
                ' same state rule applies to whatever state it holds at that moment.
                OnPropertyChanged("TeacherID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Written only by the TeacherID setter and read by EntityKey. The constructor and the
    ''' serializer both go through the setter, so the key guard and the contact check cover every
    ''' write in this class.
    ''' </summary>
    Private _teacherID As Guid
    <DataMember()> _
Public Property Gender As String
        Get
            Return _gender
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_gender, value) Then
                ' Every scalar setter below follows this pattern: compare with Object.Equals,
                ' record the old value before overwriting it, then raise the change. Nothing and
                ' "" are not equal, so replacing Nothing with "" counts as a change.
                ChangeTracker.RecordOriginalValue("Gender", _gender)
                _gender = value
                OnPropertyChanged("Gender")
            End If
        End Set
    End Property
    Private _gender As String
    <DataMember()> _
Public Property DateStarted As Nullable(Of Date)
        Get
            Return _dateStarted
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Object.Equals(_dateStarted, value) Then
                ' Nullable dates compare as boxed values: Nothing equals Nothing, and two Dates
                ' compare by value. Moving from Nothing to any Date counts as a change that
                ' records Nothing as the original. A difference in time of day alone also counts,
                ' since Date equality includes the time.
                ChangeTracker.RecordOriginalValue("DateStarted", _dateStarted)
                _dateStarted = value
                OnPropertyChanged("DateStarted")
            End If
        End Set
    End Property
    Private _dateStarted As Nullable(Of Date)
    <DataMember()> _
Public Property DateFinished As Nullable(Of Date)
        Get
            Return _dateFinished
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Object.Equals(_dateFinished, value) Then
                ChangeTracker.RecordOriginalValue("DateFinished", _dateFinished)
                _dateFinished = value
                OnPropertyChanged("DateFinished")
            End If
        End Set
    End Property
    Private _dateFinished As Nullable(Of Date)
    <DataMember()> _
Public Property NINumber As String
        Get
            Return _nINumber
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_nINumber, value) Then
                ChangeTracker.RecordOriginalValue("NINumber", _nINumber)
                _nINumber = value
                OnPropertyChanged("NINumber")
            End If
        End Set
    End Property
    Private _nINumber As String
    <DataMember()> _
Public Property PayReference As String
        Get
            Return _payReference
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_payReference, value) Then
                ChangeTracker.RecordOriginalValue("PayReference", _payReference)
                _payReference = value
                OnPropertyChanged("PayReference")
            End If
        End Set
    End Property
    Private _payReference As String
    <DataMember()> _
Public Property ContractBasis As Short
        Get
            Return _contractBasis
        End Get
        Set(ByVal value As Short)
            If Not Object.Equals(_contractBasis, value) Then
                ' Example: ContractBasis 0 to 0 does nothing; 0 to 1 records 0 as the original and
                ' raises the change; 1 to 2 then calls RecordOriginalValue again with 1. Boxed
                ' Shorts compare by value, so only a different number reaches the tracker.
                ChangeTracker.RecordOriginalValue("ContractBasis", _contractBasis)
                _contractBasis = value
                OnPropertyChanged("ContractBasis")
            End If
        End Set
    End Property
    Private _contractBasis As Short
    <DataMember()> _
Public Property QualifiedTeacher As Boolean
        Get
            Return _qualifiedTeacher
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_qualifiedTeacher, value) Then
                ' Toggling False to True and back calls RecordOriginalValue twice and raises
                ' PropertyChanged twice. Unlike the reference fixups, this setter never removes a
                ' recorded value itself, so the round trip still leaves an Unchanged teacher in
                ' Modified.
                ChangeTracker.RecordOriginalValue("QualifiedTeacher", _qualifiedTeacher)
                _qualifiedTeacher = value
                OnPropertyChanged("QualifiedTeacher")
            End If
        End Set
    End Property
    Private _qualifiedTeacher As Boolean
    <DataMember()> _
Public Property DfEENo As String
        Get
            Return _dfEENo
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_dfEENo, value) Then
                ChangeTracker.RecordOriginalValue("DfEENo", _dfEENo)
                _dfEENo = value
                OnPropertyChanged("DfEENo")
            End If
        End Set
    End Property
    Private _dfEENo As String
    <DataMember()> _
Public Property TravelBase As String
        Get
            Return _travelBase
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_travelBase, value) Then
                ChangeTracker.RecordOriginalValue("TravelBase", _travelBase)
                _travelBase = value
                OnPropertyChanged("TravelBase")
            End If
        End Set
    End Property
    Private _travelBase As String
    <DataMember()> _
Public Property StdPayCode As String
        Get
            Return _stdPayCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_stdPayCode, value) Then
                ChangeTracker.RecordOriginalValue("StdPayCode", _stdPayCode)
                _stdPayCode = value
                OnPropertyChanged("StdPayCode")
            End If
        End Set
    End Property
    Private _stdPayCode As String
    <DataMember()> _
Public Property BackPayCode As String
        Get
            Return _backPayCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_backPayCode, value) Then
                ChangeTracker.RecordOriginalValue("BackPayCode", _backPayCode)
                _backPayCode = value
                OnPropertyChanged("BackPayCode")
            End If
        End Set
    End Property
    Private _backPayCode As String
    <DataMember()> _
Public Property SickPayCode As String
        Get
            Return _sickPayCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_sickPayCode, value) Then
                ChangeTracker.RecordOriginalValue("SickPayCode", _sickPayCode)
                _sickPayCode = value
                OnPropertyChanged("SickPayCode")
            End If
        End Set
    End Property
    Private _sickPayCode As String
    <DataMember()> _
Public Property ExpensesCode As String
        Get
            Return _expensesCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_expensesCode, value) Then
                ChangeTracker.RecordOriginalValue("ExpensesCode", _expensesCode)
                _expensesCode = value
                OnPropertyChanged("ExpensesCode")
            End If
        End Set
    End Property
    Private _expensesCode As String
    <DataMember()> _
Public Property Area As Guid
        Get
            Return _area
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_area, value) Then
                ChangeTracker.RecordOriginalValue("Area", _area)
                ' An area loaded under a different key is dropped so reference and key never
                ' disagree. The drop runs FixuptblArea, which removes this teacher from the old
                ' area's tblTeachers. Faculty and Department work the same way.
                If Not IsDeserializing AndAlso Not tblArea Is Nothing AndAlso tblArea.Area <> value Then
                    tblArea = Nothing
                End If
                ' The field is written after the drop, so Area still holds the old key while
                ' FixuptblArea runs. That fixup copies a key only when tblArea is set, so clearing
                ' the reference does not re-enter this setter. The TeacherContract and LineManager
                ' fixups differ: they write Nothing back into their keys.
                _area = value
                OnPropertyChanged("Area")
            End If
        End Set
    End Property
    Private _area As Guid
    <DataMember()> _
Public Property Faculty As Guid
        Get
            Return _faculty
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_faculty, value) Then
                ChangeTracker.RecordOriginalValue("Faculty", _faculty)
                ' Example: Faculty F1 with tblFaculty F1 loaded. Setting F2 records F1, then
                ' clears tblFaculty so F1's tblTeachers drops this teacher, then stores F2. No
                ' faculty reference is loaded until one with key F2 is assigned.
                If Not IsDeserializing AndAlso Not tblFaculty Is Nothing AndAlso tblFaculty.Faculty <> value Then
                    tblFaculty = Nothing
                End If
                _faculty = value
                OnPropertyChanged("Faculty")
            End If
        End Set
    End Property
    Private _faculty As Guid
    <DataMember()> _
Public Property Department As Guid
        Get
            Return _department
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_department, value) Then
                ChangeTracker.RecordOriginalValue("Department", _department)
                ' Department is a plain Guid, so <> suffices. The nullable keys below use
                ' Object.Equals because either side there may be Nothing, and a lifted <> with
                ' Nothing gives Nothing rather than True.
                If Not IsDeserializing AndAlso Not tblDepartment Is Nothing AndAlso tblDepartment.Department <> value Then
                    tblDepartment = Nothing
                End If
                _department = value
                OnPropertyChanged("Department")
            End If
        End Set
    End Property
    Private _department As Guid
    <DataMember()> _
Public Property TeacherContract As Nullable(Of Guid)
        Get
            Return _teacherContract
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Object.Equals(_teacherContract, value) Then
                ChangeTracker.RecordOriginalValue("TeacherContract", _teacherContract)
                ' Clearing tblTeacherContract runs FixuptblTeacherContract, which re-enters this
                ' setter with Nothing before the outer call stores value. Example: with key A and
                ' contract A loaded, setting B first records A here. The nested call records A
                ' again and stores Nothing. The outer call then stores B. PropertyChanged fires
                ' twice, and tblTeacherContract ends as Nothing.
                If Not IsDeserializing AndAlso Not tblTeacherContract Is Nothing AndAlso Not Object.Equals(tblTeacherContract.TeacherContract, value) Then
                    tblTeacherContract = Nothing
                End If
                _teacherContract = value
                OnPropertyChanged("TeacherContract")
            End If
        End Set
    End Property
    Private _teacherContract As Nullable(Of Guid)
    <DataMember()> _
Public Property LineManager As Nullable(Of Guid)
        Get
            Return _lineManager
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Object.Equals(_lineManager, value) Then
                ChangeTracker.RecordOriginalValue("LineManager", _lineManager)
                ' Object.Equals boxes both sides, so a Nullable holding a Guid equals that same
                ' Guid. A Nothing value never equals a loaded manager's TeacherID, so outside
                ' deserialization setting LineManager to Nothing always drops tblTeacher2. As with
                ' TeacherContract, the drop re-enters this setter through FixuptblTeacher2 with
                ' Nothing before value is stored.
                If Not IsDeserializing AndAlso Not tblTeacher2 Is Nothing AndAlso Not Object.Equals(tblTeacher2.TeacherID, value) Then
                    tblTeacher2 = Nothing
                End If
                ' The nested call's Nothing is overwritten here, so LineManager ends with the
                ' requested key. tblTeacher2 stays Nothing until a manager with that key is
                ' assigned, and PropertyChanged for LineManager is raised twice on such a change.
                _lineManager = value
                OnPropertyChanged("LineManager")
            End If
        End Set
    End Property
    Private _lineManager As Nullable(Of Guid)
    <DataMember()> _
Public Property BankAccountNo As String
        Get
            Return _bankAccountNo
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_bankAccountNo, value) Then
                ChangeTracker.RecordOriginalValue("BankAccountNo", _bankAccountNo)
                _bankAccountNo = value
                OnPropertyChanged("BankAccountNo")
            End If
        End Set
    End Property
    Private _bankAccountNo As String
    <DataMember()> _
Public Property BankAccountSortCode As String
        Get
            Return _bankAccountSortCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_bankAccountSortCode, value) Then
                ChangeTracker.RecordOriginalValue("BankAccountSortCode", _bankAccountSortCode)
                _bankAccountSortCode = value
                OnPropertyChanged("BankAccountSortCode")
            End If
        End Set
    End Property
    Private _bankAccountSortCode As String
    <DataMember()> _
Public Property BankAccountName As String
        Get
            Return _bankAccountName
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_bankAccountName, value) Then
                ' Object.Equals on strings is ordinal and case-sensitive, so changing only the
                ' letter case in BankAccountName, or in any other string field, counts as a change
                ' and is recorded. Added or removed trailing spaces count the same way.
                ChangeTracker.RecordOriginalValue("BankAccountName", _bankAccountName)
                _bankAccountName = value
                OnPropertyChanged("BankAccountName")
            End If
        End Set
    End Property
    Private _bankAccountName As String
    <DataMember()> _
Public Property BioText As String
        Get
            Return _bioText
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_bioText, value) Then
                ChangeTracker.RecordOriginalValue("BioText", _bioText)
                _bioText = value
                OnPropertyChanged("BioText")
            End If
        End Set
    End Property
    Private _bioText As String
    <DataMember()> _
Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

#End Region
#Region "Navigation Properties"

    ''' <summary>
    ''' The previous value is captured before the new one is stored so the fixup can detach this
    ''' teacher from it.
    ''' </summary>
    <DataMember()> _
Public Property tblArea As tblArea
        Get
            Return _tblArea
        End Get
        Set(ByVal value As tblArea)
            ' ReferenceEquals decides, not the key. A different area object with the same key
            ' still runs the fixup and moves this teacher from one object's tblTeachers to the
            ' other's; the same object assigned again does nothing.
            If Not Object.ReferenceEquals(_tblArea, value) Then
                Dim previousValue As tblArea = _tblArea
                _tblArea = value
                ' The fixup runs after the field is written because it reads tblArea as the new
                ' side and knows the old side only through previousValue. If these two lines were
                ' swapped, the new area would never list this teacher.
                FixuptblArea(previousValue)
                ' Raised last, so a PropertyChanged handler already sees both areas' collections
                ' and the Area key updated.
                OnNavigationPropertyChanged("tblArea")
            End If
        End Set
    End Property
    Private _tblArea As tblArea
    <DataMember()> _
Public Property tblContact As tblContact
        Get
            Return _tblContact
        End Get
        Set(ByVal value As tblContact)
            If Not Object.ReferenceEquals(_tblContact, value) Then
                ' Identifying relationship: on a tracked teacher that is not Added, a replacement
                ' contact must already carry ContactID equal to TeacherID. Nothing passes this
                ' check in any state, which is how ClearNavigationProperties detaches the contact
                ' on delete.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added AndAlso value IsNot Nothing Then
                    ' Example: a tracked Unchanged teacher with key K. A contact whose ContactID
                    ' is K passes; one with any other key throws before the field or either back
                    ' reference changes, so a rejected assignment leaves the old link whole.
                    If TeacherID <> value.ContactID Then
                        Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
                    End If
                End If
                Dim previousValue As tblContact = _tblContact
                _tblContact = value
                ' For an Added or untracked teacher, this fixup copies the new contact's ContactID
                ' into TeacherID, so assigning a contact with another key rekeys the teacher. For
                ' other tracked teachers, the keys already match.
                FixuptblContact(previousValue)
                OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property
    Private _tblContact As tblContact
    <DataMember()> _
Public Property tblDepartment As tblDepartment
        Get
            Return _tblDepartment
        End Get
        Set(ByVal value As tblDepartment)
            If Not Object.ReferenceEquals(_tblDepartment, value) Then
                Dim previousValue As tblDepartment = _tblDepartment
                _tblDepartment = value
                FixuptblDepartment(previousValue)
                OnNavigationPropertyChanged("tblDepartment")
            End If
        End Set
    End Property
    Private _tblDepartment As tblDepartment
    <DataMember()> _
Public Property tblEventScheduleTeachers As TrackableCollection(Of tblEventScheduleTeacher)
        Get
            ' Created on first read with its fixup handler attached, so the getter never returns
            ' Nothing; ClearNavigationProperties and AddEntityToCollection rely on this.
            If _tblEventScheduleTeachers Is Nothing Then
                _tblEventScheduleTeachers = New TrackableCollection(Of tblEventScheduleTeacher)
                ' Attaching the handler at creation means every Add through this getter reaches
                ' the fixup. A collection arriving through the setter gets the same handler there,
                ' so no collection held by this property is left without it.
                AddHandler _tblEventScheduleTeachers.CollectionChanged, AddressOf FixuptblEventScheduleTeachers
            End If
            Return _tblEventScheduleTeachers
        End Get
        Set(ByVal value As TrackableCollection(Of tblEventScheduleTeacher))
            If Not Object.ReferenceEquals(_tblEventScheduleTeachers, value) Then
                ' A collection can be replaced only while tracking is off, as during
                ' deserialization. The handler moves from the old collection to the new one. Items
                ' already in the assigned collection raise no CollectionChanged, so they get no
                ' back reference and no tracking record. Assigning Nothing is allowed; the next
                ' read then creates an empty collection. The same rules hold for every collection
                ' property below.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblEventScheduleTeachers IsNot Nothing Then
                    RemoveHandler _tblEventScheduleTeachers.CollectionChanged, AddressOf FixuptblEventScheduleTeachers
                End If
                _tblEventScheduleTeachers = value
                If _tblEventScheduleTeachers IsNot Nothing Then
                    AddHandler _tblEventScheduleTeachers.CollectionChanged, AddressOf FixuptblEventScheduleTeachers
                End If
                OnNavigationPropertyChanged("tblEventScheduleTeachers")
            End If
        End Set
    End Property
    Private _tblEventScheduleTeachers As TrackableCollection(Of tblEventScheduleTeacher)
    <DataMember()> _
Public Property tblExams As TrackableCollection(Of tblExam)
        Get
            If _tblExams Is Nothing Then
                _tblExams = New TrackableCollection(Of tblExam)
                AddHandler _tblExams.CollectionChanged, AddressOf FixuptblExams
            End If
            Return _tblExams
        End Get
        Set(ByVal value As TrackableCollection(Of tblExam))
            If Not Object.ReferenceEquals(_tblExams, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblExams IsNot Nothing Then
                    RemoveHandler _tblExams.CollectionChanged, AddressOf FixuptblExams
                End If
                _tblExams = value
                If _tblExams IsNot Nothing Then
                    AddHandler _tblExams.CollectionChanged, AddressOf FixuptblExams
                End If
                ' PropertyChanged names the collection property only when the collection object
                ' itself is replaced. Adding or removing items raises the collection's own
                ' CollectionChanged instead, so a binding must listen to both to follow every
                ' change.
                OnNavigationPropertyChanged("tblExams")
            End If
        End Set
    End Property
    Private _tblExams As TrackableCollection(Of tblExam)
    <DataMember()> _
Public Property tblFaculty As tblFaculty
        Get
            Return _tblFaculty
        End Get
        Set(ByVal value As tblFaculty)
            If Not Object.ReferenceEquals(_tblFaculty, value) Then
                Dim previousValue As tblFaculty = _tblFaculty
                _tblFaculty = value
                FixuptblFaculty(previousValue)
                OnNavigationPropertyChanged("tblFaculty")
            End If
        End Set
    End Property
    Private _tblFaculty As tblFaculty
    <DataMember()> _
Public Property tblGroups As TrackableCollection(Of tblGroup)
        Get
            If _tblGroups Is Nothing Then
                _tblGroups = New TrackableCollection(Of tblGroup)
                AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
            End If
            Return _tblGroups
        End Get
        Set(ByVal value As TrackableCollection(Of tblGroup))
            If Not Object.ReferenceEquals(_tblGroups, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroups IsNot Nothing Then
                    RemoveHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                End If
                _tblGroups = value
                If _tblGroups IsNot Nothing Then
                    AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                End If
                OnNavigationPropertyChanged("tblGroups")
            End If
        End Set
    End Property
    Private _tblGroups As TrackableCollection(Of tblGroup)
    <DataMember()> _
Public Property tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)
        Get
            If _tblOnlineTuitionLines Is Nothing Then
                _tblOnlineTuitionLines = New TrackableCollection(Of tblOnlineTuitionLine)
                AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
            End If
            Return _tblOnlineTuitionLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblOnlineTuitionLine))
            If Not Object.ReferenceEquals(_tblOnlineTuitionLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblOnlineTuitionLines IsNot Nothing Then
                    RemoveHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                _tblOnlineTuitionLines = value
                If _tblOnlineTuitionLines IsNot Nothing Then
                    AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                OnNavigationPropertyChanged("tblOnlineTuitionLines")
            End If
        End Set
    End Property
    Private _tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)
    <DataMember()> _
Public Property tblProspectus As TrackableCollection(Of tblProspectu)
        Get
            If _tblProspectus Is Nothing Then
                _tblProspectus = New TrackableCollection(Of tblProspectu)
                ' The property is tblProspectus while the item type is tblProspectu.
                ' FixuptblProspectus records changes under the property name, and
                ' AddEntityToCollection dispatches on the type name.
                AddHandler _tblProspectus.CollectionChanged, AddressOf FixuptblProspectus
            End If
            Return _tblProspectus
        End Get
        Set(ByVal value As TrackableCollection(Of tblProspectu))
            If Not Object.ReferenceEquals(_tblProspectus, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblProspectus IsNot Nothing Then
                    RemoveHandler _tblProspectus.CollectionChanged, AddressOf FixuptblProspectus
                End If
                _tblProspectus = value
                If _tblProspectus IsNot Nothing Then
                    AddHandler _tblProspectus.CollectionChanged, AddressOf FixuptblProspectus
                End If
                OnNavigationPropertyChanged("tblProspectus")
            End If
        End Set
    End Property
    Private _tblProspectus As TrackableCollection(Of tblProspectu)
    <DataMember()> _
Public Property tblPupilApplications As TrackableCollection(Of tblPupilApplication)
        Get
            If _tblPupilApplications Is Nothing Then
                _tblPupilApplications = New TrackableCollection(Of tblPupilApplication)
                AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
            End If
            Return _tblPupilApplications
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilApplication))
            If Not Object.ReferenceEquals(_tblPupilApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilApplications IsNot Nothing Then
                    RemoveHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                End If
                _tblPupilApplications = value
                If _tblPupilApplications IsNot Nothing Then
                    AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                End If
                OnNavigationPropertyChanged("tblPupilApplications")
            End If
        End Set
    End Property
    Private _tblPupilApplications As TrackableCollection(Of tblPupilApplication)
    <DataMember()> _
Public Property tblPupilProvisions As TrackableCollection(Of tblPupilProvision)
        Get
            If _tblPupilProvisions Is Nothing Then
                _tblPupilProvisions = New TrackableCollection(Of tblPupilProvision)
                AddHandler _tblPupilProvisions.CollectionChanged, AddressOf FixuptblPupilProvisions
            End If
            Return _tblPupilProvisions
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilProvision))
            If Not Object.ReferenceEquals(_tblPupilProvisions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilProvisions IsNot Nothing Then
                    RemoveHandler _tblPupilProvisions.CollectionChanged, AddressOf FixuptblPupilProvisions
                End If
                _tblPupilProvisions = value
                If _tblPupilProvisions IsNot Nothing Then
                    AddHandler _tblPupilProvisions.CollectionChanged, AddressOf FixuptblPupilProvisions
                End If
                OnNavigationPropertyChanged("tblPupilProvisions")
            End If
        End Set
    End Property
    Private _tblPupilProvisions As TrackableCollection(Of tblPupilProvision)
    <DataMember()> _
Public Property tblResourceHireLoans As TrackableCollection(Of tblResourceHireLoan)
        Get
            If _tblResourceHireLoans Is Nothing Then
                _tblResourceHireLoans = New TrackableCollection(Of tblResourceHireLoan)
                AddHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
            End If
            Return _tblResourceHireLoans
        End Get
        Set(ByVal value As TrackableCollection(Of tblResourceHireLoan))
            If Not Object.ReferenceEquals(_tblResourceHireLoans, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblResourceHireLoans IsNot Nothing Then
                    RemoveHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
                End If
                _tblResourceHireLoans = value
                If _tblResourceHireLoans IsNot Nothing Then
                    AddHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
                End If
                OnNavigationPropertyChanged("tblResourceHireLoans")
            End If
        End Set
    End Property
    Private _tblResourceHireLoans As TrackableCollection(Of tblResourceHireLoan)
    ''' <summary>
    ''' Teachers whose tblTeacher2 points at this teacher; FixuptblTeacher1 keeps both sides in
    ''' step.
    ''' </summary>
    <DataMember()> _
Public Property tblTeacher1 As TrackableCollection(Of tblTeacher)
        Get
            If _tblTeacher1 Is Nothing Then
                _tblTeacher1 = New TrackableCollection(Of tblTeacher)
                ' Each teacher creates its own tblTeacher1 on first read. Walking a chain of
                ' managers down through this property therefore builds a collection at every level
                ' visited, each with FixuptblTeacher1 bound to its own teacher.
                AddHandler _tblTeacher1.CollectionChanged, AddressOf FixuptblTeacher1
            End If
            Return _tblTeacher1
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacher))
            If Not Object.ReferenceEquals(_tblTeacher1, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblTeacher1 IsNot Nothing Then
                    RemoveHandler _tblTeacher1.CollectionChanged, AddressOf FixuptblTeacher1
                End If
                _tblTeacher1 = value
                If _tblTeacher1 IsNot Nothing Then
                    AddHandler _tblTeacher1.CollectionChanged, AddressOf FixuptblTeacher1
                End If
                OnNavigationPropertyChanged("tblTeacher1")
            End If
        End Set
    End Property
    Private _tblTeacher1 As TrackableCollection(Of tblTeacher)
    ''' <summary>
    ''' The teacher named by LineManager; FixuptblTeacher2 copies its TeacherID into LineManager and
    ''' lists this teacher in its tblTeacher1.
    ''' </summary>
    <DataMember()> _
Public Property tblTeacher2 As tblTeacher
        Get
            Return _tblTeacher2
        End Get
        Set(ByVal value As tblTeacher)
            If Not Object.ReferenceEquals(_tblTeacher2, value) Then
                ' previousValue lets FixuptblTeacher2 remove this teacher from the old manager's
                ' tblTeacher1 after the field already names the new one. Without it, the old
                ' manager would keep listing this teacher.
                Dim previousValue As tblTeacher = _tblTeacher2
                _tblTeacher2 = value
                FixuptblTeacher2(previousValue)
                OnNavigationPropertyChanged("tblTeacher2")
            End If
        End Set
    End Property
    Private _tblTeacher2 As tblTeacher
    <DataMember()> _
Public Property tblTeacherContract As tblTeacherContract
        Get
            Return _tblTeacherContract
        End Get
        Set(ByVal value As tblTeacherContract)
            If Not Object.ReferenceEquals(_tblTeacherContract, value) Then
                ' Unlike tblContact, there is no key guard, so a tracked teacher in any state may
                ' switch contracts. The fixup then writes the contract's key into TeacherContract,
                ' or Nothing when the reference is cleared.
                Dim previousValue As tblTeacherContract = _tblTeacherContract
                _tblTeacherContract = value
                FixuptblTeacherContract(previousValue)
                OnNavigationPropertyChanged("tblTeacherContract")
            End If
        End Set
    End Property
    Private _tblTeacherContract As tblTeacherContract
    <DataMember()> _
Public Property tblTeacherActivities As TrackableCollection(Of tblTeacherActivity)
        Get
            If _tblTeacherActivities Is Nothing Then
                _tblTeacherActivities = New TrackableCollection(Of tblTeacherActivity)
                AddHandler _tblTeacherActivities.CollectionChanged, AddressOf FixuptblTeacherActivities
            End If
            Return _tblTeacherActivities
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacherActivity))
            If Not Object.ReferenceEquals(_tblTeacherActivities, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblTeacherActivities IsNot Nothing Then
                    RemoveHandler _tblTeacherActivities.CollectionChanged, AddressOf FixuptblTeacherActivities
                End If
                _tblTeacherActivities = value
                If _tblTeacherActivities IsNot Nothing Then
                    AddHandler _tblTeacherActivities.CollectionChanged, AddressOf FixuptblTeacherActivities
                End If
                OnNavigationPropertyChanged("tblTeacherActivities")
            End If
        End Set
    End Property
    Private _tblTeacherActivities As TrackableCollection(Of tblTeacherActivity)
    <DataMember()> _
Public Property tblTeacherContractLineDetails As TrackableCollection(Of tblTeacherContractLineDetail)
        Get
            If _tblTeacherContractLineDetails Is Nothing Then
                _tblTeacherContractLineDetails = New TrackableCollection(Of tblTeacherContractLineDetail)
                AddHandler _tblTeacherContractLineDetails.CollectionChanged, AddressOf FixuptblTeacherContractLineDetails
            End If
            Return _tblTeacherContractLineDetails
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacherContractLineDetail))
            If Not Object.ReferenceEquals(_tblTeacherContractLineDetails, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblTeacherContractLineDetails IsNot Nothing Then
                    RemoveHandler _tblTeacherContractLineDetails.CollectionChanged, AddressOf FixuptblTeacherContractLineDetails
                End If
                _tblTeacherContractLineDetails = value
                If _tblTeacherContractLineDetails IsNot Nothing Then
                    AddHandler _tblTeacherContractLineDetails.CollectionChanged, AddressOf FixuptblTeacherContractLineDetails
                End If
                OnNavigationPropertyChanged("tblTeacherContractLineDetails")
            End If
        End Set
    End Property
    Private _tblTeacherContractLineDetails As TrackableCollection(Of tblTeacherContractLineDetail)
    <DataMember()> _
Public Property tblTeacherFTEs As TrackableCollection(Of tblTeacherFTE)
        Get
            If _tblTeacherFTEs Is Nothing Then
                _tblTeacherFTEs = New TrackableCollection(Of tblTeacherFTE)
                AddHandler _tblTeacherFTEs.CollectionChanged, AddressOf FixuptblTeacherFTEs
            End If
            Return _tblTeacherFTEs
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacherFTE))
            If Not Object.ReferenceEquals(_tblTeacherFTEs, value) Then
                ' The guard runs before the handler moves, so a rejected assignment leaves the old
                ' collection and its handler in place. Every collection setter here uses the same
                ' order.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblTeacherFTEs IsNot Nothing Then
                    RemoveHandler _tblTeacherFTEs.CollectionChanged, AddressOf FixuptblTeacherFTEs
                End If
                _tblTeacherFTEs = value
                If _tblTeacherFTEs IsNot Nothing Then
                    AddHandler _tblTeacherFTEs.CollectionChanged, AddressOf FixuptblTeacherFTEs
                End If
                OnNavigationPropertyChanged("tblTeacherFTEs")
            End If
        End Set
    End Property
    Private _tblTeacherFTEs As TrackableCollection(Of tblTeacherFTE)
    <DataMember()> _
Public Property tblTeacherPayments As TrackableCollection(Of tblTeacherPayment)
        Get
            If _tblTeacherPayments Is Nothing Then
                _tblTeacherPayments = New TrackableCollection(Of tblTeacherPayment)
                ' Reading tblTeacherPayments on a deleted teacher still returns a collection,
                ' emptied by ClearNavigationProperties and never Nothing, so callers need no
                ' Nothing check.
                AddHandler _tblTeacherPayments.CollectionChanged, AddressOf FixuptblTeacherPayments
            End If
            Return _tblTeacherPayments
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacherPayment))
            If Not Object.ReferenceEquals(_tblTeacherPayments, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblTeacherPayments IsNot Nothing Then
                    RemoveHandler _tblTeacherPayments.CollectionChanged, AddressOf FixuptblTeacherPayments
                End If
                _tblTeacherPayments = value
                If _tblTeacherPayments IsNot Nothing Then
                    AddHandler _tblTeacherPayments.CollectionChanged, AddressOf FixuptblTeacherPayments
                End If
                OnNavigationPropertyChanged("tblTeacherPayments")
            End If
        End Set
    End Property
    Private _tblTeacherPayments As TrackableCollection(Of tblTeacherPayment)
    <DataMember()> _
Public Property tblTeacherPayScales As TrackableCollection(Of tblTeacherPayScale)
        Get
            If _tblTeacherPayScales Is Nothing Then
                _tblTeacherPayScales = New TrackableCollection(Of tblTeacherPayScale)
                AddHandler _tblTeacherPayScales.CollectionChanged, AddressOf FixuptblTeacherPayScales
            End If
            Return _tblTeacherPayScales
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacherPayScale))
            If Not Object.ReferenceEquals(_tblTeacherPayScales, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblTeacherPayScales IsNot Nothing Then
                    RemoveHandler _tblTeacherPayScales.CollectionChanged, AddressOf FixuptblTeacherPayScales
                End If
                _tblTeacherPayScales = value
                If _tblTeacherPayScales IsNot Nothing Then
                    AddHandler _tblTeacherPayScales.CollectionChanged, AddressOf FixuptblTeacherPayScales
                End If
                OnNavigationPropertyChanged("tblTeacherPayScales")
            End If
        End Set
    End Property
    Private _tblTeacherPayScales As TrackableCollection(Of tblTeacherPayScale)
    <DataMember()> _
Public Property tblTeacherQualifications As TrackableCollection(Of tblTeacherQualification)
        Get
            If _tblTeacherQualifications Is Nothing Then
                _tblTeacherQualifications = New TrackableCollection(Of tblTeacherQualification)
                AddHandler _tblTeacherQualifications.CollectionChanged, AddressOf FixuptblTeacherQualifications
            End If
            Return _tblTeacherQualifications
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacherQualification))
            If Not Object.ReferenceEquals(_tblTeacherQualifications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblTeacherQualifications IsNot Nothing Then
                    RemoveHandler _tblTeacherQualifications.CollectionChanged, AddressOf FixuptblTeacherQualifications
                End If
                _tblTeacherQualifications = value
                If _tblTeacherQualifications IsNot Nothing Then
                    AddHandler _tblTeacherQualifications.CollectionChanged, AddressOf FixuptblTeacherQualifications
                End If
                OnNavigationPropertyChanged("tblTeacherQualifications")
            End If
        End Set
    End Property
    Private _tblTeacherQualifications As TrackableCollection(Of tblTeacherQualification)
    <DataMember()> _
Public Property tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)
        Get
            If _tblGroupWaitingLists Is Nothing Then
                _tblGroupWaitingLists = New TrackableCollection(Of tblGroupWaitingList)
                AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
            End If
            Return _tblGroupWaitingLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblGroupWaitingList))
            If Not Object.ReferenceEquals(_tblGroupWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroupWaitingLists IsNot Nothing Then
                    RemoveHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                End If
                _tblGroupWaitingLists = value
                If _tblGroupWaitingLists IsNot Nothing Then
                    AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                End If
                OnNavigationPropertyChanged("tblGroupWaitingLists")
            End If
        End Set
    End Property
    Private _tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)
    <DataMember()> _
Public Property tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)
        Get
            If _tblPupilWaitingLists Is Nothing Then
                _tblPupilWaitingLists = New TrackableCollection(Of tblPupilWaitingList)
                AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
            End If
            Return _tblPupilWaitingLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilWaitingList))
            If Not Object.ReferenceEquals(_tblPupilWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilWaitingLists IsNot Nothing Then
                    RemoveHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                _tblPupilWaitingLists = value
                If _tblPupilWaitingLists IsNot Nothing Then
                    AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                OnNavigationPropertyChanged("tblPupilWaitingLists")
            End If
        End Set
    End Property
    Private _tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)
    <DataMember()> _
Public Property tblTeacherPayClaims As TrackableCollection(Of tblTeacherPayClaim)
        Get
            If _tblTeacherPayClaims Is Nothing Then
                _tblTeacherPayClaims = New TrackableCollection(Of tblTeacherPayClaim)
                ' The last collection property. Its getter and setter attach
                ' FixuptblTeacherPayClaims, the handler that ClearNavigationProperties and
                ' AddEntityToCollection reach through Clear and Add.
                AddHandler _tblTeacherPayClaims.CollectionChanged, AddressOf FixuptblTeacherPayClaims
            End If
            Return _tblTeacherPayClaims
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacherPayClaim))
            If Not Object.ReferenceEquals(_tblTeacherPayClaims, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblTeacherPayClaims IsNot Nothing Then
                    RemoveHandler _tblTeacherPayClaims.CollectionChanged, AddressOf FixuptblTeacherPayClaims
                End If
                _tblTeacherPayClaims = value
                If _tblTeacherPayClaims IsNot Nothing Then
                    AddHandler _tblTeacherPayClaims.CollectionChanged, AddressOf FixuptblTeacherPayClaims
                End If
                OnNavigationPropertyChanged("tblTeacherPayClaims")
            End If
        End Set
    End Property
    Private _tblTeacherPayClaims As TrackableCollection(Of tblTeacherPayClaim)

#End Region
#Region "Change Tracking"

    ''' <summary>
    ''' An Added entity stays Added and a Deleted one is not brought back; any other state becomes
    ''' Modified. PropertyChanged is raised in every state.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' ChangeTracker is read up to three times here, and its getter creates a tracker when none
        ' exists. A teacher without one therefore gets it on its first change, starting from that
        ' tracker's initial state.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        ' Raised after the state is updated, so a handler that reads ChangeTracker.State already
        ' sees Modified.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes raise PropertyChanged without marking the teacher Modified; a Modified
    ''' state comes from the key setter the fixup calls when the key changes.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private and exposed only through the INotifyPropertyChanged implementation, so
    ''' subscribers attach through the interface. Both raise methods above reach them.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Created on first read with HandleObjectStateChanging attached. Replacing the tracker moves
    ''' that handler, so whichever tracker is in place, entering Deleted still clears the navigation
    ''' properties.
    ''' </summary>
    <DataMember()> _
Public Property ChangeTracker() As Models.ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                ' Lazy creation gives even the constructor's first setter a tracker to record
                ' into, with HandleObjectStateChanging already attached.
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As Models.ObjectChangeTracker)
            ' The old tracker loses the handler, so its later state changes no longer clear this
            ' teacher's navigation properties.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            ' Nothing may be assigned here; the next read of ChangeTracker then creates a fresh
            ' tracker and attaches the handler again.
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized keeps the tracker out of binary serialization only; after such a round trip
    ''' the getter creates a fresh one.
    ''' </summary>
    <NonSerialized()> _
Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Entering Deleted clears every navigation property, and the fixups take this teacher out of
    ''' its area, department, faculty, contract and manager. Clearing tblTeacher2 and
    ''' tblTeacherContract also sets LineManager and TeacherContract to Nothing, while Area, Faculty
    ''' and Department keep their keys.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Only the move into Deleted clears anything; other transitions, such as into Modified,
        ' pass through untouched. The handler runs on ObjectStateChanging, so the links are
        ' cleared as part of the state change itself.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Handler for another entity's ObjectStateChanging: when that entity enters Deleted, this
    ''' teacher is marked deleted too.
    ''' </summary>
    Friend Sub HandleCascadeDelete(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' This class never subscribes the method itself. Another entity's code has to add it to
        ' that entity's ObjectStateChanging event for the cascade to happen, and since it is
        ' Friend, only code in the same assembly can do so.
        If e.NewState = ObjectState.Deleted Then
            Me.MarkAsDeleted()
        End If
    End Sub

    ''' <summary>
    ''' Readable by derived classes; set only by the two serialization callbacks below.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    ''' <summary>
    ''' Not a DataMember, and DataContractSerializer creates objects without running a constructor.
    ''' Each instance it creates therefore starts with False until OnDeserializingMethod sets the
    ''' flag.
    ''' </summary>
    Private _isDeserializing As Boolean
    ''' <summary>
    ''' Raised before any member is read. While the flag is set, every fixup and the key setters'
    ''' link checks are skipped, so setting members one at a time neither rewires the other side nor
    ''' drops a reference already read.
    ''' </summary>
    <OnDeserializing()> _
Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' The serializer bypasses New, so this callback is the first code of this class to run on
        ' an instance being read. The constructor's defaults and new contact never appear on a
        ' deserialized teacher.
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Tracking is switched on after reading, so every deserialized teacher, a Clone included, is
    ''' tracked from then on, and assigning any of its collection properties throws.
    ''' </summary>
    <OnDeserialized()> _
Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' The flag is cleared before tracking is enabled. From here on, setters and fixups behave
        ' as on a live teacher and link changes are recorded.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' References are set to Nothing through their setters so each fixup runs; collections are
    ''' emptied with Clear and keep the same instances and handlers.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        ' Each line here runs only its own property's fixup, and no fixup reads another navigation
        ' property, so the order of these lines does not change the result.
        Me.tblArea = Nothing
        Me.tblContact = Nothing
        Me.tblDepartment = Nothing
        ' Clear goes through the getter, so a collection never read before is created empty here
        ' and cleared at once.
        Me.tblEventScheduleTeachers.Clear()
        Me.tblExams.Clear()
        Me.tblFaculty = Nothing
        Me.tblGroups.Clear()
        Me.tblOnlineTuitionLines.Clear()
        Me.tblProspectus.Clear()
        Me.tblPupilApplications.Clear()
        Me.tblPupilProvisions.Clear()
        Me.tblResourceHireLoans.Clear()
        Me.tblTeacher1.Clear()
        Me.tblTeacher2 = Nothing
        Me.tblTeacherContract = Nothing
        Me.tblTeacherActivities.Clear()
        Me.tblTeacherContractLineDetails.Clear()
        Me.tblTeacherFTEs.Clear()
        Me.tblTeacherPayments.Clear()
        Me.tblTeacherPayScales.Clear()
        Me.tblTeacherQualifications.Clear()
        Me.tblGroupWaitingLists.Clear()
        Me.tblPupilWaitingLists.Clear()
        ' Collections are emptied in place rather than replaced, because their setters throw
        ' whenever tracking is on.
        Me.tblTeacherPayClaims.Clear()
    End Sub

#End Region
#Region "Fixup "

    Private Sub FixuptblArea(ByVal previousValue As tblArea)
        ' While reading, both sides are left exactly as the serialized data sets them: no
        ' collection updates, no key copies and no records.
        If IsDeserializing Then
            Return
        End If
        ' The Contains checks keep the area's tblTeachers free of duplicates. If the area's own
        ' collection handler assigns tblArea back, the ReferenceEquals check in the setter returns
        ' at once for the same reference, which ends the round trip.
        If Not previousValue Is Nothing AndAlso previousValue.tblTeachers.Contains(Me) Then
            previousValue.tblTeachers.Remove(Me)
        End If
        If Not tblArea Is Nothing Then
            If Not tblArea.tblTeachers.Contains(Me) Then
                tblArea.tblTeachers.Add(Me)
            End If
            ' The Area setter finds tblArea already holding this key and keeps the reference.
            ' Setting tblArea to Nothing leaves Area as it was.
            Area = tblArea.Area
        End If
        ' Recording comes after the key copy. When the key changed, the Area setter has already
        ' recorded the old key before the reference is recorded here.
        If ChangeTracker.ChangeTrackingEnabled Then
            ' Setting the reference back to the value recorded as original deletes that record
            ' instead of adding one, so A to B and back to A leaves no pending change for tblArea;
            ' any other move records the previous value.
            If ChangeTracker.OriginalValues.ContainsKey("tblArea") AndAlso ChangeTracker.OriginalValues("tblArea") Is tblArea Then
                ' Removing this entry leaves no pending reference change for tblArea. The Area key
                ' record made by its setter is separate and is not removed here.
                ChangeTracker.OriginalValues.Remove("tblArea")
            Else
                ChangeTracker.RecordOriginalValue("tblArea", previousValue)
            End If
            ' A newly attached area starts tracking under a tracked teacher, so its later changes
            ' are recorded as well.
            If Not tblArea Is Nothing AndAlso Not tblArea.ChangeTracker.ChangeTrackingEnabled Then
                tblArea.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblContact(ByVal previousValue As tblContact)
        If IsDeserializing Then
            Return
        End If
        ' One-to-one link: the old contact loses its back reference only if it still points at
        ' this teacher, so a contact already given to another teacher keeps that link.
        If previousValue IsNot Nothing AndAlso Object.ReferenceEquals(previousValue.tblTeacher, Me) Then
            previousValue.tblTeacher = Nothing
        End If
        If tblContact IsNot Nothing Then
            ' The new contact is pointed here whatever it pointed at before, and TeacherID takes
            ' its key. For a tracked teacher that is not Added, the setter has already required
            ' the keys to match, so this assignment is a no-op and cannot reach the key guard's
            ' exception.
            tblContact.tblTeacher = Me
            TeacherID = tblContact.ContactID
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' The test uses Is, reference identity, so a different contact object with the same
            ' ContactID is still treated as a changed reference and recorded.
            If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            If Not tblContact Is Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                tblContact.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblDepartment(ByVal previousValue As tblDepartment)
        If IsDeserializing Then
            Return
        End If
        ' Contains before Remove skips the call entirely when the department's tblTeachers no
        ' longer holds this teacher.
        If Not previousValue Is Nothing AndAlso previousValue.tblTeachers.Contains(Me) Then
            previousValue.tblTeachers.Remove(Me)
        End If
        If Not tblDepartment Is Nothing Then
            If Not tblDepartment.tblTeachers.Contains(Me) Then
                tblDepartment.tblTeachers.Add(Me)
            End If
            ' Department is a plain Guid, so unlike FixuptblTeacherContract there is no branch
            ' writing Nothing when the reference is cleared; the old key stays.
            Department = tblDepartment.Department
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is tblDepartment Then
                ChangeTracker.OriginalValues.Remove("tblDepartment")
            Else
                ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
            End If
            If Not tblDepartment Is Nothing AndAlso Not tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                tblDepartment.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblFaculty(ByVal previousValue As tblFaculty)
        If IsDeserializing Then
            Return
        End If
        If Not previousValue Is Nothing AndAlso previousValue.tblTeachers.Contains(Me) Then
            previousValue.tblTeachers.Remove(Me)
        End If
        If Not tblFaculty Is Nothing Then
            If Not tblFaculty.tblTeachers.Contains(Me) Then
                tblFaculty.tblTeachers.Add(Me)
            End If
            ' Copying through the setter records the old Faculty key when it differs, so a tracked
            ' teacher shows both the key and the reference as changed.
            Faculty = tblFaculty.Faculty
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblFaculty") AndAlso ChangeTracker.OriginalValues("tblFaculty") Is tblFaculty Then
                ChangeTracker.OriginalValues.Remove("tblFaculty")
            Else
                ChangeTracker.RecordOriginalValue("tblFaculty", previousValue)
            End If
            If Not tblFaculty Is Nothing AndAlso Not tblFaculty.ChangeTracker.ChangeTrackingEnabled Then
                tblFaculty.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' skipKeys is Optional and every call in this class omits it, so clearing the manager always
    ''' writes Nothing into LineManager below.
    ''' </summary>
    Private Sub FixuptblTeacher2(ByVal previousValue As tblTeacher, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblTeacher1.Contains(Me) Then
            ' Removing raises the old manager's FixuptblTeacher1. It finds this teacher's
            ' tblTeacher2 no longer pointing back, leaves it alone, and records only the removal
            ' when that manager tracks.
            previousValue.tblTeacher1.Remove(Me)
        End If
        If tblTeacher2 IsNot Nothing Then
            If Not tblTeacher2.tblTeacher1.Contains(Me) Then
                ' Adding raises the new manager's FixuptblTeacher1, which sets this teacher's
                ' tblTeacher2 to the same manager. The setter sees the same reference and returns,
                ' which ends the round trip.
                tblTeacher2.tblTeacher1.Add(Me)
            End If
            ' LineManager takes the manager's TeacherID through its setter, which keeps
            ' tblTeacher2 because the keys now match.
            LineManager = tblTeacher2.TeacherID
        ElseIf Not skipKeys Then
            ' LineManager's setter finds no loaded manager now, so it records the old key and
            ' stores Nothing without re-entering this fixup.
            LineManager = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblTeacher2") AndAlso ChangeTracker.OriginalValues("tblTeacher2") Is tblTeacher2 Then
                ChangeTracker.OriginalValues.Remove("tblTeacher2")
            Else
                ' previousValue may be Nothing, as when a first manager is assigned. It is still
                ' passed, so the tracker receives Nothing as the original manager.
                ChangeTracker.RecordOriginalValue("tblTeacher2", previousValue)
            End If
            If tblTeacher2 IsNot Nothing AndAlso Not tblTeacher2.ChangeTracker.ChangeTrackingEnabled Then
                tblTeacher2.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The contract counterpart of FixuptblTeacher2. It works on the contract's tblTeachers and
    ''' writes the contract's key into the nullable TeacherContract.
    ''' </summary>
    Private Sub FixuptblTeacherContract(ByVal previousValue As tblTeacherContract, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblTeachers.Contains(Me) Then
            previousValue.tblTeachers.Remove(Me)
        End If
        If tblTeacherContract IsNot Nothing Then
            If Not tblTeacherContract.tblTeachers.Contains(Me) Then
                tblTeacherContract.tblTeachers.Add(Me)
            End If
            ' Example: a contract with key K. The TeacherContract setter receives K, finds
            ' tblTeacherContract.TeacherContract equal to K, and keeps the reference.
            TeacherContract = tblTeacherContract.TeacherContract
        ElseIf Not skipKeys Then
            TeacherContract = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblTeacherContract") AndAlso ChangeTracker.OriginalValues("tblTeacherContract") Is tblTeacherContract Then
                ChangeTracker.OriginalValues.Remove("tblTeacherContract")
            Else
                ChangeTracker.RecordOriginalValue("tblTeacherContract", previousValue)
            End If
            If tblTeacherContract IsNot Nothing AndAlso Not tblTeacherContract.ChangeTracker.ChangeTrackingEnabled Then
                tblTeacherContract.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblEventScheduleTeachers(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        ' Each added item is pointed at this teacher whatever it pointed at before. Under
        ' tracking, the item starts tracking and the addition is recorded. New items are handled
        ' before old ones, so an event that carries both has both sides processed.
        If e.NewItems IsNot Nothing Then
            For Each item As tblEventScheduleTeacher In e.NewItems
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ' The string must be this collection property's exact name; each collection
                    ' fixup passes its own.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblEventScheduleTeachers", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblEventScheduleTeacher In e.OldItems
                ' A removed item's back reference is cleared only if it still points here, so an
                ' item already moved to another teacher keeps its new owner; the removal is
                ' recorded either way.
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Recorded under the property name whether or not the back reference was
                    ' cleared above, so this teacher's list of removals is complete.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblEventScheduleTeachers", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Follows FixuptblEventScheduleTeachers step for step with tblExam items; only the item type
    ''' and the property name passed to the tracker differ.
    ''' </summary>
    Private Sub FixuptblExams(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        ' e.NewItems is Nothing for a pure removal, and For Each over Nothing throws, so this
        ' check is required, as is the matching one on e.OldItems.
        If e.NewItems IsNot Nothing Then
            For Each item As tblExam In e.NewItems
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblExams", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblExam In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblExams", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblGroups(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblGroup In e.NewItems
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ' AddEntityToCollection and RemoveEntityFromCollection reach this handler
                    ' through Add and Remove. Their calls are recorded here under tblGroups like
                    ' any direct edit.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroups", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblGroup In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroups", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblOnlineTuitionLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblOnlineTuitionLine In e.NewItems
                ' Example: a line listed under teacher A is added to B, so its tblTeacher becomes
                ' B. When A later removes it, A leaves tblTeacher as B and records only the
                ' removal.
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineTuitionLines", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblOnlineTuitionLine In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitionLines", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblProspectus(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblProspectu In e.NewItems
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' An item that is already tracking is not restarted; one that is not yet
                    ' tracking is started before its addition is recorded.
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblProspectus", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblProspectu In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblProspectus", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblPupilApplications(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilApplication In e.NewItems
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ' Nothing is recorded when this teacher does not track, but the back reference
                    ' set above is still kept.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplications", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilApplication In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblPupilProvisions(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilProvision In e.NewItems
                ' The back reference is written before the tracking checks, so links stay in step
                ' whether tracking is on or off.
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilProvisions", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilProvision In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilProvisions", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblResourceHireLoans(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceHireLoan In e.NewItems
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoans", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceHireLoan In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    ' The removal below is recorded even when the item now belongs to another
                    ' teacher, since the record concerns this collection's contents.
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoans", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Self reference: items in tblTeacher1 are teachers whose tblTeacher2, and so LineManager, is
    ''' this teacher. Adding a teacher here overwrites its previous manager.
    ''' </summary>
    Private Sub FixuptblTeacher1(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacher In e.NewItems
                ' Setting item.tblTeacher2 runs the item's FixuptblTeacher2. That fixup removes
                ' the item from its old manager's tblTeacher1 and writes this teacher's TeacherID
                ' into the item's LineManager.
                item.tblTeacher2 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacher1", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacher In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher2, Me) Then
                    ' The item's FixuptblTeacher2 then sets its LineManager to Nothing, so the
                    ' managed teacher loses both the reference and the key.
                    item.tblTeacher2 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacher1", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblTeacherActivities(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherActivity In e.NewItems
                ' Nothing here prevents duplicates: adding the same activity twice calls
                ' RecordAdditionToCollectionProperties twice and sets the back reference twice.
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherActivities", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherActivity In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherActivities", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblTeacherContractLineDetails(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherContractLineDetail In e.NewItems
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherContractLineDetails", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherContractLineDetail In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                ' Removal records do not depend on the item's own tracking state, so an untracked
                ' line detail removed from a tracked teacher is still recorded.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherContractLineDetails", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblTeacherFTEs(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherFTE In e.NewItems
                ' Items are handled in the order the event lists them, so in a multi-item add each
                ' FTE is linked and recorded in that order.
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherFTEs", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherFTE In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherFTEs", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblTeacherPayments(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherPayment In e.NewItems
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherPayments", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherPayment In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherPayments", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblTeacherPayScales(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherPayScale In e.NewItems
                ' StartTracking runs on the pay scale before its addition is recorded, so the
                ' record names an item that is itself tracking.
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherPayScales", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherPayScale In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherPayScales", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblTeacherQualifications(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherQualification In e.NewItems
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherQualifications", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherQualification In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherQualifications", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblGroupWaitingLists(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            ' While reading, waiting-list items arrive one by one. Returning here keeps their back
            ' references as serialized and records nothing.
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblGroupWaitingList In e.NewItems
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupWaitingLists", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblGroupWaitingList In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupWaitingLists", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblPupilWaitingLists(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.NewItems
                ' A waiting-list entry added here is taken from any teacher it pointed to before,
                ' since its tblTeacher is overwritten without a check.
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblTeacherPayClaims(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherPayClaim In e.NewItems
                ' Like every other collection fixup here, this one sets the item's tblTeacher.
                ' Only FixuptblTeacher1 sets a different property, tblTeacher2.
                item.tblTeacher = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherPayClaims", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherPayClaim In e.OldItems
                If Object.ReferenceEquals(item.tblTeacher, Me) Then
                    item.tblTeacher = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' The last collection fixup. Each collection property above has one such
                    ' handler, attached in its getter when created and moved in its setter when
                    ' replaced.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherPayClaims", item)
                End If
            Next
        End If
    End Sub

#End Region
End Class
End Namespace


#End If
