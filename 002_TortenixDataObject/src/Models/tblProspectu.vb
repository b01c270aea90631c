' Holds one prospectus record as a serializable entity that keeps its own change history. It
' carries a GUID primary key, foreign-key GUIDs, plain fields, navigation references to parent
' entities and a child collection of online tuition lines. Setting a foreign-key property drops a
' navigation reference that no longer matches it. Setting a navigation reference runs a Fixup
' routine, which moves this object between the parents' inverse collections, copies the parent's
' key into the foreign key and records original values in the ObjectChangeTracker. While
' DataContract deserialization is running, IsDeserializing turns that fixup off, and tracking is
' switched on once the object has been read.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports Tortenix.DataObject.Models

Namespace Models
    ''' <summary>
    ''' IsReference:=True makes DataContractSerializer write shared objects once and refer back to
    ''' them, so the cycles between this entity and its parents' collections survive serialization.
    ''' The KnownType list names every related entity type the serializer may meet in the graph.
    ''' </summary>
    <Serializable(), DataContract(IsReference:=True)>
    <Global.System.Runtime.Serialization.KnownTypeAttribute(GetType(Tortenix.DataObject.Models.tblActivity))>
    <Global.System.Runtime.Serialization.KnownTypeAttribute(GetType(Tortenix.DataObject.Models.tblBillingType))>
    <Global.System.Runtime.Serialization.KnownTypeAttribute(GetType(Tortenix.DataObject.Models.tblOnlineTuitionLine))>
    <Global.System.Runtime.Serialization.KnownTypeAttribute(GetType(Tortenix.DataObject.Models.tblProvisionType))>
    <Global.System.Runtime.Serialization.KnownTypeAttribute(GetType(Tortenix.DataObject.Models.tblActivityRate))>
    <Global.System.Runtime.Serialization.KnownTypeAttribute(GetType(Tortenix.DataObject.Models.tblContact))>
    <Global.System.Runtime.Serialization.KnownTypeAttribute(GetType(Tortenix.DataObject.Models.tblTeacher))>
    Public Class tblProspectu
        Implements IObjectWithChangeTracker, Global.System.ComponentModel.INotifyPropertyChanged
        ''' <summary>
        ''' Primary key, returned by EntityKey. The constructor fills it with a new GUID, and the
        ''' Prospectus setter refuses to change it once the object is tracked and not Added.
        ''' </summary>
        Private _prospectus As Guid
        ''' <summary>
        ''' Nullable foreign keys (this one, _teacher and _activityRate2 to 4) may have no value.
        ''' The FixuptblContact, FixuptblTeacher and FixuptblActivityRateByActivityRate2 to 4
        ''' routines set them to Nothing when their navigation reference is cleared.
        ''' </summary>
        Private _contactID As Global.System.Nullable(Of Guid)
        ''' <summary>
        ''' Non-nullable foreign keys such as this one keep their last GUID when the matching
        ''' navigation reference is set to Nothing, because their fixup routines have no branch that
        ''' resets the key.
        ''' </summary>
        Private _activity As Guid
        Private _billingType As Guid
        Private _teacher As Global.System.Nullable(Of Guid)
        Private _activityRate1 As Guid
        Private _activityRate2 As Global.System.Nullable(Of Guid)
        Private _activityRate3 As Global.System.Nullable(Of Guid)
        Private _activityRate4 As Global.System.Nullable(Of Guid)
        Private _availableFrom As Date
        Private _prospectusDsc As String
        Private _notes As String
        Private _provisionType As Guid
        Private _active As Boolean
        ''' <summary>
        ''' Navigation backing fields. Each is paired with a foreign-key field above, and the
        ''' property setters and Fixup routines keep the pair pointing at the same parent.
        ''' </summary>
        Private _tblActivity As tblActivity
        Private _tblBillingType As tblBillingType
        ''' <summary>
        ''' Created on first read of tblOnlineTuitionLines, which also hooks
        ''' FixuptblOnlineTuitionLines to its CollectionChanged event.
        ''' </summary>
        Private _tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)
        Private _tblProvisionType As tblProvisionType
        Private _tblActivityRateByActivityRate1 As tblActivityRate
        Private _tblActivityRateByActivityRate2 As tblActivityRate
        Private _tblActivityRateByActivityRate3 As tblActivityRate
        Private _tblActivityRateByActivityRate4 As tblActivityRate
        Private _tblContact As tblContact
        Private _tblTeacher As tblTeacher

        ''' <summary>
        ''' Returns the primary key GUID that identifies this entity to the change-tracking
        ''' interface.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _prospectus
        End Function

        ''' <summary>
        ''' Returns a fixed string that is the same for every instance, so it names the record kind,
        ''' not a particular row.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Prospectu"
        End Function

        ''' <summary>
        ''' Builds a new list on each call. It names the scalar properties in declaration order,
        ''' leaving out the key Prospectus and every navigation property. Callers can change the
        ''' returned list without affecting later calls.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            GetDataboundProperties = New List(Of String)
            GetDataboundProperties.Add("ContactID")
            GetDataboundProperties.Add("Activity")
            GetDataboundProperties.Add("BillingType")
            GetDataboundProperties.Add("Teacher")
            GetDataboundProperties.Add("ActivityRate1")
            GetDataboundProperties.Add("ActivityRate2")
            GetDataboundProperties.Add("ActivityRate3")
            GetDataboundProperties.Add("ActivityRate4")
            GetDataboundProperties.Add("AvailableFrom")
            GetDataboundProperties.Add("ProspectusDsc")
            GetDataboundProperties.Add("Notes")
            GetDataboundProperties.Add("ProvisionType")
            GetDataboundProperties.Add("Active")
        End Function

        ''' <summary>
        ''' Maps a foreign-key property name to the entity type it points at. The match ignores case
        ''' because the name is lowered first, so "ActivityRate3" and "ACTIVITYRATE3" both give
        ''' tblActivityRate. The four rate keys share one parent type. Names that are not foreign
        ''' keys, including "Prospectus", give Nothing. The argument must not be Nothing, because
        ''' ToLower is called on it.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Global.System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "activity"
                    Return GetType(Tortenix.DataObject.Models.tblActivity)
                Case "billingtype"
                    Return GetType(Tortenix.DataObject.Models.tblBillingType)
                Case "provisiontype"
                    Return GetType(Tortenix.DataObject.Models.tblProvisionType)
                Case "activityrate1"
                    Return GetType(Tortenix.DataObject.Models.tblActivityRate)
                Case "activityrate2"
                    Return GetType(Tortenix.DataObject.Models.tblActivityRate)
                Case "activityrate3"
                    Return GetType(Tortenix.DataObject.Models.tblActivityRate)
                Case "activityrate4"
                    Return GetType(Tortenix.DataObject.Models.tblActivityRate)
                Case "contactid"
                    Return GetType(Tortenix.DataObject.Models.tblContact)
                Case "teacher"
                    Return GetType(Tortenix.DataObject.Models.tblTeacher)
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Plural form used when this entity is referred to as a set.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblProspectus"
        End Function

        ''' <summary>
        ''' Accepts only objects whose runtime type is exactly tblOnlineTuitionLine, since Is
        ''' compares Type objects and a derived type would not match. Adding to the collection
        ''' raises CollectionChanged, so FixuptblOnlineTuitionLines points the line back at this
        ''' prospectus. Any other type leaves the collection as it was and returns False.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean _
            Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim t = Entity.GetType
            If (t Is GetType(tblOnlineTuitionLine)) Then
                Me.tblOnlineTuitionLines.Add(DirectCast(Entity, tblOnlineTuitionLine))
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Returns True for any tblOnlineTuitionLine, even one that was not in the collection,
        ''' because the Boolean from Remove is ignored. A real removal raises CollectionChanged, and
        ''' the fixup then detaches the line from this prospectus.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean _
            Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim t = Entity.GetType
            If (t Is GetType(tblOnlineTuitionLine)) Then
                Me.tblOnlineTuitionLines.Remove(DirectCast(Entity, tblOnlineTuitionLine))
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Copies the entity by serializing it to memory and reading it back. Every DataMember is
        ''' copied, including the ChangeTracker and the reachable related entities. Reading the copy
        ''' runs OnDeserializedMethod, so tracking is enabled on the result.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker _
            Implements IObjectWithChangeTracker.Clone
            Dim dcs = New DataContractSerializer(GetType(tblProspectu))
            Using ms = New MemoryStream
                dcs.WriteObject(ms, Me)
                ' Rewinds the stream after WriteObject; otherwise ReadObject would start at the
                ' end and find no data.
                ms.Position = 0
                Return DirectCast(dcs.ReadObject(ms), tblProspectu)
            End Using
        End Function

        <DataMember()>
        Public Property Prospectus As Guid
            Get
                Return _prospectus
            End Get
            Set(ByVal value As Guid)
                ' Object.Equals compares by value, so setting the same GUID again does nothing and
                ' marks nothing as modified.
                If (Not Object.Equals(_prospectus, value)) Then
                    ' A key may change only when tracking is off or the object is still Added.
                    ' This lets the constructor, which runs before deserialization enables
                    ' tracking, assign a new GUID.
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'Prospectus' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _prospectus = value
                    OnPropertyChanged("Prospectus")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ContactID As Global.System.Nullable(Of Guid)
            Get
                Return _contactID
            End Get
            Set(ByVal value As Global.System.Nullable(Of Guid))
                If (Not Object.Equals(_contactID, value)) Then
                    ' The original value is recorded before the field changes, so the tracker
                    ' keeps the value that was present before this edit.
                    Me.ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                    ' During deserialization the navigation reference and the key arrive in member
                    ' order, and clearing the reference here could drop a parent that has just
                    ' been read.
                    If (Not Me.IsDeserializing) Then
                        ' Worked example: ContactID is A, tblContact has key A, and the property
                        ' is set to B. Setting tblContact to Nothing runs FixuptblContact, which
                        ' removes this object from the old contact's collection and, as skipKeys
                        ' is False, sets ContactID to Nothing. That is a nested call of this
                        ' setter. Control then returns to the outer setter, which stores B, so
                        ' PropertyChanged("ContactID") is raised twice and the final value is B.
                        If (Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value)) Then
                            Me.tblContact = Nothing
                        End If
                    End If
                    _contactID = value
                    OnPropertyChanged("ContactID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Activity As Guid
            Get
                Return _activity
            End Get
            Set(ByVal value As Guid)
                If (Not Object.Equals(_activity, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("Activity", _activity)
                    If (Not Me.IsDeserializing) Then
                        ' Comparison is by key value: if the attached tblActivity already has the
                        ' new GUID, the reference is kept. FixuptblActivity sets no key when the
                        ' reference is cleared, so Activity is not touched again.
                        If (Me.tblActivity IsNot Nothing AndAlso Not Object.Equals(Me.tblActivity.Activity, value)) Then
                            Me.tblActivity = Nothing
                        End If
                    End If
                    _activity = value
                    OnPropertyChanged("Activity")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property BillingType As Guid
            Get
                Return _billingType
            End Get
            Set(ByVal value As Guid)
                If (Not Object.Equals(_billingType, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                    If (Not Me.IsDeserializing) Then
                        ' Same rule as Activity: a parent whose key differs from the new value is
                        ' detached, which removes this object from that parent's tblProspectus
                        ' collection.
                        If (Me.tblBillingType IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingType.BillingType, value)) Then
                            Me.tblBillingType = Nothing
                        End If
                    End If
                    _billingType = value
                    OnPropertyChanged("BillingType")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Teacher As Global.System.Nullable(Of Guid)
            Get
                Return _teacher
            End Get
            Set(ByVal value As Global.System.Nullable(Of Guid))
                If (Not Object.Equals(_teacher, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("Teacher", _teacher)
                    If (Not Me.IsDeserializing) Then
                        ' Compared against TeacherID on the parent, not a property named Teacher.
                        ' Clearing the reference runs FixuptblTeacher, which sets Teacher to
                        ' Nothing before the outer setter stores the new value, as traced for
                        ' ContactID.
                        If (Me.tblTeacher IsNot Nothing AndAlso Not Object.Equals(Me.tblTeacher.TeacherID, value)) Then
                            Me.tblTeacher = Nothing
                        End If
                    End If
                    _teacher = value
                    OnPropertyChanged("Teacher")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ActivityRate1 As Guid
            Get
                Return _activityRate1
            End Get
            Set(ByVal value As Guid)
                If (Not Object.Equals(_activityRate1, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("ActivityRate1", _activityRate1)
                    If (Not Me.IsDeserializing) Then
                        If (Me.tblActivityRateByActivityRate1 IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRateByActivityRate1.ActivityRate, value)) Then
                            Me.tblActivityRateByActivityRate1 = Nothing
                        End If
                    End If
                    _activityRate1 = value
                    OnPropertyChanged("ActivityRate1")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ActivityRate2 As Global.System.Nullable(Of Guid)
            Get
                Return _activityRate2
            End Get
            Set(ByVal value As Global.System.Nullable(Of Guid))
                If (Not Object.Equals(_activityRate2, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("ActivityRate2", _activityRate2)
                    If (Not Me.IsDeserializing) Then
                        ' Unlike ActivityRate1, clearing this reference makes
                        ' FixuptblActivityRateByActivityRate2 set ActivityRate2 to Nothing through
                        ' a nested call, and then the new value is stored.
                        If (Me.tblActivityRateByActivityRate2 IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRateByActivityRate2.ActivityRate, value)) Then
                            Me.tblActivityRateByActivityRate2 = Nothing
                        End If
                    End If
                    _activityRate2 = value
                    OnPropertyChanged("ActivityRate2")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ActivityRate3 As Global.System.Nullable(Of Guid)
            Get
                Return _activityRate3
            End Get
            Set(ByVal value As Global.System.Nullable(Of Guid))
                If (Not Object.Equals(_activityRate3, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("ActivityRate3", _activityRate3)
                    If (Not Me.IsDeserializing) Then
                        ' Same nested clear-then-store sequence as ActivityRate2, using the third
                        ' rate navigation.
                        If (Me.tblActivityRateByActivityRate3 IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRateByActivityRate3.ActivityRate, value)) Then
                            Me.tblActivityRateByActivityRate3 = Nothing
                        End If
                    End If
                    _activityRate3 = value
                    OnPropertyChanged("ActivityRate3")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ActivityRate4 As Global.System.Nullable(Of Guid)
            Get
                Return _activityRate4
            End Get
            Set(ByVal value As Global.System.Nullable(Of Guid))
                If (Not Object.Equals(_activityRate4, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("ActivityRate4", _activityRate4)
                    If (Not Me.IsDeserializing) Then
                        ' Same nested clear-then-store sequence as ActivityRate2, using the fourth
                        ' rate navigation.
                        If (Me.tblActivityRateByActivityRate4 IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRateByActivityRate4.ActivityRate, value)) Then
                            Me.tblActivityRateByActivityRate4 = Nothing
                        End If
                    End If
                    _activityRate4 = value
                    OnPropertyChanged("ActivityRate4")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property AvailableFrom As Date
            Get
                Return _availableFrom
            End Get
            Set(ByVal value As Date)
                ' Plain value with no navigation partner. It only records the original value and
                ' raises the change, which marks the entity Modified unless it is Added or
                ' Deleted.
                If (Not Object.Equals(_availableFrom, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("AvailableFrom", _availableFrom)
                    _availableFrom = value
                    OnPropertyChanged("AvailableFrom")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ProspectusDsc As String
            Get
                Return _prospectusDsc
            End Get
            Set(ByVal value As String)
                ' Object.Equals treats Nothing and "" as different, so changing between them
                ' counts as a change and is tracked.
                If (Not Object.Equals(_prospectusDsc, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("ProspectusDsc", _prospectusDsc)
                    _prospectusDsc = value
                    OnPropertyChanged("ProspectusDsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Notes As String
            Get
                Return _notes
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_notes, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("Notes", _notes)
                    _notes = value
                    OnPropertyChanged("Notes")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ProvisionType As Guid
            Get
                Return _provisionType
            End Get
            Set(ByVal value As Guid)
                If (Not Object.Equals(_provisionType, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("ProvisionType", _provisionType)
                    If (Not Me.IsDeserializing) Then
                        ' Same key-versus-navigation check as Activity. ProvisionType is not
                        ' nullable, so detaching the parent does not reset it.
                        If (Me.tblProvisionType IsNot Nothing AndAlso Not Object.Equals(Me.tblProvisionType.ProvisionType, value)) Then
                            Me.tblProvisionType = Nothing
                        End If
                    End If
                    _provisionType = value
                    OnPropertyChanged("ProvisionType")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Active As Boolean
            Get
                Return _active
            End Get
            Set(ByVal value As Boolean)
                ' Boolean flag with no navigation partner. Setting the same value is a no-op, as
                ' in every other scalar setter.
                If (Not Object.Equals(_active, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("Active", _active)
                    _active = value
                    OnPropertyChanged("Active")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblActivity As tblActivity
            Get
                Return _tblActivity
            End Get
            Set(ByVal value As tblActivity)
                ' Compared by reference, not by key. Assigning another instance that has the same
                ' key still runs the fixup, which moves this object from the old instance's
                ' collection to the new one.
                If (Not Object.ReferenceEquals(_tblActivity, value)) Then
                    Dim previousValue = _tblActivity
                    ' The field is set before the fixup runs because FixuptblActivity reads
                    ' Me.tblActivity as the new parent and gets the old one only through
                    ' previousValue.
                    _tblActivity = value
                    FixuptblActivity(previousValue)
                    ' Navigation changes raise PropertyChanged without marking the entity
                    ' Modified. A key change made by the fixup has already done that through the
                    ' scalar setter.
                    OnNavigationPropertyChanged("tblActivity")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblBillingType As tblBillingType
            Get
                Return _tblBillingType
            End Get
            Set(ByVal value As tblBillingType)
                If (Not Object.ReferenceEquals(_tblBillingType, value)) Then
                    Dim previousValue = _tblBillingType
                    _tblBillingType = value
                    ' Same store-then-fixup order as tblActivity, keeping this object in exactly
                    ' one billing type's tblProspectus collection.
                    FixuptblBillingType(previousValue)
                    OnNavigationPropertyChanged("tblBillingType")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)
            Get
                ' Created on first read, so callers never see Nothing even after the setter has
                ' stored Nothing.
                If (_tblOnlineTuitionLines Is Nothing) Then
                    _tblOnlineTuitionLines = New TrackableCollection(Of tblOnlineTuitionLine)()
                    AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                Return _tblOnlineTuitionLines
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblOnlineTuitionLines, value)) Then
                    ' Replacing the whole collection is allowed only while tracking is off, for
                    ' example before OnDeserializedMethod turns it on. Once tracking is on, items
                    ' must be added or removed one at a time so that each change is recorded.
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New Global.System.InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' The handler moves from the old collection to the new one, so the old
                    ' collection's later changes no longer touch this object.
                    If (_tblOnlineTuitionLines IsNot Nothing) Then
                        RemoveHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                    End If
                    _tblOnlineTuitionLines = value
                    If (_tblOnlineTuitionLines IsNot Nothing) Then
                        AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                    End If
                    OnNavigationPropertyChanged("tblOnlineTuitionLines")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblProvisionType As tblProvisionType
            Get
                Return _tblProvisionType
            End Get
            Set(ByVal value As tblProvisionType)
                If (Not Object.ReferenceEquals(_tblProvisionType, value)) Then
                    Dim previousValue = _tblProvisionType
                    _tblProvisionType = value
                    ' Same store-then-fixup order as tblActivity, for the provision type parent.
                    FixuptblProvisionType(previousValue)
                    OnNavigationPropertyChanged("tblProvisionType")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblActivityRateByActivityRate1 As tblActivityRate
            Get
                Return _tblActivityRateByActivityRate1
            End Get
            Set(ByVal value As tblActivityRate)
                If (Not Object.ReferenceEquals(_tblActivityRateByActivityRate1, value)) Then
                    Dim previousValue = _tblActivityRateByActivityRate1
                    _tblActivityRateByActivityRate1 = value
                    ' The rate references have their own fixup routines because each one uses a
                    ' different inverse collection on tblActivityRate (tblProspectuByActivityRate1
                    ' to 4).
                    FixuptblActivityRateByActivityRate1(previousValue)
                    OnNavigationPropertyChanged("tblActivityRateByActivityRate1")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblActivityRateByActivityRate2 As tblActivityRate
            Get
                Return _tblActivityRateByActivityRate2
            End Get
            Set(ByVal value As tblActivityRate)
                If (Not Object.ReferenceEquals(_tblActivityRateByActivityRate2, value)) Then
                    Dim previousValue = _tblActivityRateByActivityRate2
                    _tblActivityRateByActivityRate2 = value
                    ' Calls the fixup with skipKeys left at False, so setting this to Nothing also
                    ' clears ActivityRate2.
                    FixuptblActivityRateByActivityRate2(previousValue)
                    OnNavigationPropertyChanged("tblActivityRateByActivityRate2")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblActivityRateByActivityRate3 As tblActivityRate
            Get
                Return _tblActivityRateByActivityRate3
            End Get
            Set(ByVal value As tblActivityRate)
                If (Not Object.ReferenceEquals(_tblActivityRateByActivityRate3, value)) Then
                    Dim previousValue = _tblActivityRateByActivityRate3
                    _tblActivityRateByActivityRate3 = value
                    ' Like rate 2: clearing this reference also clears ActivityRate3.
                    FixuptblActivityRateByActivityRate3(previousValue)
                    OnNavigationPropertyChanged("tblActivityRateByActivityRate3")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblActivityRateByActivityRate4 As tblActivityRate
            Get
                Return _tblActivityRateByActivityRate4
            End Get
            Set(ByVal value As tblActivityRate)
                If (Not Object.ReferenceEquals(_tblActivityRateByActivityRate4, value)) Then
                    Dim previousValue = _tblActivityRateByActivityRate4
                    _tblActivityRateByActivityRate4 = value
                    ' Like rate 2: clearing this reference also clears ActivityRate4.
                    FixuptblActivityRateByActivityRate4(previousValue)
                    OnNavigationPropertyChanged("tblActivityRateByActivityRate4")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblContact As tblContact
            Get
                Return _tblContact
            End Get
            Set(ByVal value As tblContact)
                If (Not Object.ReferenceEquals(_tblContact, value)) Then
                    Dim previousValue = _tblContact
                    _tblContact = value
                    ' FixuptblContact runs with skipKeys False, so Nothing here also sets
                    ' ContactID to Nothing.
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblTeacher As tblTeacher
            Get
                Return _tblTeacher
            End Get
            Set(ByVal value As tblTeacher)
                If (Not Object.ReferenceEquals(_tblTeacher, value)) Then
                    Dim previousValue = _tblTeacher
                    _tblTeacher = value
                    ' FixuptblTeacher runs with skipKeys False, so Nothing here also sets Teacher
                    ' to Nothing.
                    FixuptblTeacher(previousValue)
                    OnNavigationPropertyChanged("tblTeacher")
                End If
            End Set
        End Property

#Region "INotifyPropertyChanged"

        ''' <summary>
        ''' Called by every scalar setter. Unchanged or Modified becomes Modified, while Added and
        ''' Deleted keep their state, so a new row is still inserted and a deleted row still
        ''' deleted. The event is raised whether or not tracking is enabled.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If ((Me.ChangeTracker.State <> ObjectState.Added) _
                        AndAlso (Me.ChangeTracker.State <> ObjectState.Deleted)) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises the event only and leaves the tracker state alone, so moving a reference does not
        ''' by itself make the entity Modified.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Private, so listeners subscribe through the INotifyPropertyChanged interface, not
        ''' through the class.
        ''' </summary>
        Private Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Created on first read and hooked to HandleObjectStateChanging. The setter moves that
        ''' handler whenever the tracker is replaced, for example by a deserializer assigning this
        ''' DataMember, so deletion handling follows the current tracker.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If (_changeTracker Is Nothing) Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set
                If (_changeTracker IsNot Nothing) Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If

                _changeTracker = value

                If (_changeTracker IsNot Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' NonSerialized affects only formatter-based serialization. DataContract serialization
        ''' carries the tracker through the ChangeTracker property above.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' When the entity is about to become Deleted, all navigation references are cleared so
        ''' that parents and child lines stop referring to it.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region

#Region "Deserialization Methods"


        ''' <summary>
        ''' True only between OnDeserializingMethod and OnDeserializedMethod. The FK setters and
        ''' every Fixup routine check it so that they do not rewrite links while members are still
        ''' arriving.
        ''' </summary>
        Protected Property IsDeserializing() As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set
                Me._isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Set before any member is read, so every setter that runs during reading skips its
            ' navigation side effects.
            Me.IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = False
            ' Tracking starts only once the whole object has been read, so assigning members
            ' during deserialization records no original values and throws no key-change error.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

#End Region

#Region "ClearNavigationProperties"

        ''' <summary>
        ''' Each assignment goes through its setter and fixup, which detaches this object from each
        ''' parent's inverse collection. The nullable keys (ContactID, Teacher, ActivityRate2 to 4)
        ''' become Nothing, while Activity, BillingType, ProvisionType and ActivityRate1 keep their
        ''' GUIDs.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblActivity = Nothing
            Me.tblBillingType = Nothing
            ' Reading the property creates the collection if it does not exist yet. What the
            ' handler does for the lines depends on the CollectionChanged event that Clear raises.
            Me.tblOnlineTuitionLines.Clear()
            Me.tblProvisionType = Nothing
            Me.tblActivityRateByActivityRate1 = Nothing
            Me.tblActivityRateByActivityRate2 = Nothing
            Me.tblActivityRateByActivityRate3 = Nothing
            Me.tblActivityRateByActivityRate4 = Nothing
            Me.tblContact = Nothing
            Me.tblTeacher = Nothing
        End Sub

#End Region

#Region "Association Fixup"

        ''' <summary>
        ''' Keeps both sides of the activity link in step after tblActivity changes. In order, it
        ''' leaves the old parent's collection, joins the new one, copies the parent's key into
        ''' Activity, then updates the original-value record and tracking.
        ''' </summary>
        Private Sub FixuptblActivity(ByVal previousValue As tblActivity)
            ' Skipped while deserializing, because the serialized graph already holds both sides
            ' of the link.
            If (Me.IsDeserializing) Then
                Return
            End If

            ' The Contains check means an old parent that never listed this object is left alone.
            If (previousValue IsNot Nothing AndAlso previousValue.tblProspectus.Contains(Me)) Then
                previousValue.tblProspectus.Remove(Me)
            End If

            If (Me.tblActivity IsNot Nothing) Then
                ' Guards against adding this prospectus twice to the parent's collection.
                If (Not Me.tblActivity.tblProspectus.Contains(Me)) Then
                    Me.tblActivity.tblProspectus.Add(Me)
                End If


                ' Goes through the Activity setter, so a different key is recorded and marks the
                ' entity Modified. The tblActivity reference is kept because its key now equals
                ' the new value.
                Me.Activity = Me.tblActivity.Activity

            End If

            ' Bookkeeping for the reference itself. If the stored original is the reference just
            ' assigned, the edit has gone back to where it began and the entry is removed.
            ' Example: original X, set to Y records X; setting X again finds
            ' OriginalValues("tblActivity") Is X and deletes the entry.
            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblActivity") _
                            AndAlso (Me.ChangeTracker.OriginalValues("tblActivity") Is Me.tblActivity)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblActivity")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblActivity", previousValue)
                End If

                ' A parent attached while this object is tracked starts tracking too, so its later
                ' edits are recorded.
                If ((Me.tblActivity IsNot Nothing) _
                            AndAlso (Not Me.tblActivity.ChangeTracker.ChangeTrackingEnabled)) Then
                    Me.tblActivity.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblActivity, using the billing type's tblProspectus collection and
        ''' BillingType key.
        ''' </summary>
        Private Sub FixuptblBillingType(ByVal previousValue As tblBillingType)
            If (Me.IsDeserializing) Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblProspectus.Contains(Me)) Then
                previousValue.tblProspectus.Remove(Me)
            End If

            If (Me.tblBillingType IsNot Nothing) Then
                If (Not Me.tblBillingType.tblProspectus.Contains(Me)) Then
                    Me.tblBillingType.tblProspectus.Add(Me)
                End If


                ' Copies the billing type's key through the setter, which records the old key and
                ' raises the change.
                Me.BillingType = Me.tblBillingType.BillingType

            End If

            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblBillingType") _
                            AndAlso (Me.ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblBillingType")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
                End If

                If ((Me.tblBillingType IsNot Nothing) _
                            AndAlso (Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled)) Then
                    Me.tblBillingType.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblActivity for the provision type link.
        ''' </summary>
        Private Sub FixuptblProvisionType(ByVal previousValue As tblProvisionType)
            If (Me.IsDeserializing) Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblProspectus.Contains(Me)) Then
                previousValue.tblProspectus.Remove(Me)
            End If

            If (Me.tblProvisionType IsNot Nothing) Then
                If (Not Me.tblProvisionType.tblProspectus.Contains(Me)) Then
                    Me.tblProvisionType.tblProspectus.Add(Me)
                End If


                Me.ProvisionType = Me.tblProvisionType.ProvisionType

            End If

            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblProvisionType") _
                            AndAlso (Me.ChangeTracker.OriginalValues("tblProvisionType") Is Me.tblProvisionType)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblProvisionType")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblProvisionType", previousValue)
                End If

                If ((Me.tblProvisionType IsNot Nothing) _
                            AndAlso (Not Me.tblProvisionType.ChangeTracker.ChangeTrackingEnabled)) Then
                    Me.tblProvisionType.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Follows FixuptblActivity. Because ActivityRate1 is a required key, setting the reference
        ''' to Nothing leaves ActivityRate1 as it was.
        ''' </summary>
        Private Sub FixuptblActivityRateByActivityRate1(ByVal previousValue As tblActivityRate)
            If (Me.IsDeserializing) Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblProspectuByActivityRate1.Contains(Me)) Then
                previousValue.tblProspectuByActivityRate1.Remove(Me)
            End If

            If (Me.tblActivityRateByActivityRate1 IsNot Nothing) Then
                If (Not Me.tblActivityRateByActivityRate1.tblProspectuByActivityRate1.Contains(Me)) Then
                    Me.tblActivityRateByActivityRate1.tblProspectuByActivityRate1.Add(Me)
                End If


                ' The rate entity's key is read from its ActivityRate property and copied into the
                ' first rate slot.
                Me.ActivityRate1 = Me.tblActivityRateByActivityRate1.ActivityRate

            End If

            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate1") _
                            AndAlso (Me.ChangeTracker.OriginalValues("tblActivityRateByActivityRate1") Is Me.tblActivityRateByActivityRate1)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate1")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate1", previousValue)
                End If

                If ((Me.tblActivityRateByActivityRate1 IsNot Nothing) _
                            AndAlso (Not Me.tblActivityRateByActivityRate1.ChangeTracker.ChangeTrackingEnabled)) Then
                    Me.tblActivityRateByActivityRate1.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' skipKeys lets a caller clear the reference without clearing the ActivityRate2 key. With
        ''' the default False, a Nothing reference also resets the key.
        ''' </summary>
        Private Sub FixuptblActivityRateByActivityRate2(ByVal previousValue As tblActivityRate, Optional ByVal skipKeys As Boolean = False)
            If (Me.IsDeserializing) Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblProspectuByActivityRate2.Contains(Me)) Then
                previousValue.tblProspectuByActivityRate2.Remove(Me)
            End If

            If (Me.tblActivityRateByActivityRate2 IsNot Nothing) Then
                If (Not Me.tblActivityRateByActivityRate2.tblProspectuByActivityRate2.Contains(Me)) Then
                    Me.tblActivityRateByActivityRate2.tblProspectuByActivityRate2.Add(Me)
                End If

                ' Copies the parent key into the optional second rate slot through its setter.
                Me.ActivityRate2 = Me.tblActivityRateByActivityRate2.ActivityRate

            ElseIf Not skipKeys Then
                ' Reached only when the reference is Nothing and skipKeys is False. The key loses
                ' its value, keeping the nullable key and the reference consistent.
                Me.ActivityRate2 = Nothing
            End If

            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate2") _
                            AndAlso (Me.ChangeTracker.OriginalValues("tblActivityRateByActivityRate2") Is Me.tblActivityRateByActivityRate2)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate2")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate2", previousValue)
                End If

                If ((Me.tblActivityRateByActivityRate2 IsNot Nothing) _
                            AndAlso (Not Me.tblActivityRateByActivityRate2.ChangeTracker.ChangeTrackingEnabled)) Then
                    Me.tblActivityRateByActivityRate2.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same structure as the rate 2 fixup, using tblProspectuByActivityRate3 and ActivityRate3.
        ''' </summary>
        Private Sub FixuptblActivityRateByActivityRate3(ByVal previousValue As tblActivityRate, Optional ByVal skipKeys As Boolean = False)
            If (Me.IsDeserializing) Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblProspectuByActivityRate3.Contains(Me)) Then
                previousValue.tblProspectuByActivityRate3.Remove(Me)
            End If

            If (Me.tblActivityRateByActivityRate3 IsNot Nothing) Then
                If (Not Me.tblActivityRateByActivityRate3.tblProspectuByActivityRate3.Contains(Me)) Then
                    Me.tblActivityRateByActivityRate3.tblProspectuByActivityRate3.Add(Me)
                End If

                Me.ActivityRate3 = Me.tblActivityRateByActivityRate3.ActivityRate

            ElseIf Not skipKeys Then
                Me.ActivityRate3 = Nothing
            End If

            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate3") _
                            AndAlso (Me.ChangeTracker.OriginalValues("tblActivityRateByActivityRate3") Is Me.tblActivityRateByActivityRate3)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate3")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate3", previousValue)
                End If

                If ((Me.tblActivityRateByActivityRate3 IsNot Nothing) _
                            AndAlso (Not Me.tblActivityRateByActivityRate3.ChangeTracker.ChangeTrackingEnabled)) Then
                    Me.tblActivityRateByActivityRate3.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same structure as the rate 2 fixup, using tblProspectuByActivityRate4 and ActivityRate4.
        ''' </summary>
        Private Sub FixuptblActivityRateByActivityRate4(ByVal previousValue As tblActivityRate, Optional ByVal skipKeys As Boolean = False)
            If (Me.IsDeserializing) Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblProspectuByActivityRate4.Contains(Me)) Then
                previousValue.tblProspectuByActivityRate4.Remove(Me)
            End If

            If (Me.tblActivityRateByActivityRate4 IsNot Nothing) Then
                If (Not Me.tblActivityRateByActivityRate4.tblProspectuByActivityRate4.Contains(Me)) Then
                    Me.tblActivityRateByActivityRate4.tblProspectuByActivityRate4.Add(Me)
                End If

                Me.ActivityRate4 = Me.tblActivityRateByActivityRate4.ActivityRate

            ElseIf Not skipKeys Then
                Me.ActivityRate4 = Nothing
            End If

            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate4") _
                            AndAlso (Me.ChangeTracker.OriginalValues("tblActivityRateByActivityRate4") Is Me.tblActivityRateByActivityRate4)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate4")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate4", previousValue)
                End If

                If ((Me.tblActivityRateByActivityRate4 IsNot Nothing) _
                            AndAlso (Not Me.tblActivityRateByActivityRate4.ChangeTracker.ChangeTrackingEnabled)) Then
                    Me.tblActivityRateByActivityRate4.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblContact(ByVal previousValue As tblContact, Optional ByVal skipKeys As Boolean = False)
            If (Me.IsDeserializing) Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblProspectus.Contains(Me)) Then
                previousValue.tblProspectus.Remove(Me)
            End If

            If (Me.tblContact IsNot Nothing) Then
                If (Not Me.tblContact.tblProspectus.Contains(Me)) Then
                    Me.tblContact.tblProspectus.Add(Me)
                End If

                ' Copies the contact's ContactID into the foreign key. The ContactID setter then
                ' sees the attached contact's key equal to the value and keeps the reference.
                Me.ContactID = Me.tblContact.ContactID

            ElseIf Not skipKeys Then
                Me.ContactID = Nothing
            End If

            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblContact") _
                            AndAlso (Me.ChangeTracker.OriginalValues("tblContact") Is Me.tblContact)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If

                If ((Me.tblContact IsNot Nothing) _
                            AndAlso (Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled)) Then
                    Me.tblContact.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same structure for the teacher link. The key comes from the parent's TeacherID property.
        ''' </summary>
        Private Sub FixuptblTeacher(ByVal previousValue As tblTeacher, Optional ByVal skipKeys As Boolean = False)
            If (Me.IsDeserializing) Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblProspectus.Contains(Me)) Then
                previousValue.tblProspectus.Remove(Me)
            End If

            If (Me.tblTeacher IsNot Nothing) Then
                If (Not Me.tblTeacher.tblProspectus.Contains(Me)) Then
                    Me.tblTeacher.tblProspectus.Add(Me)
                End If

                ' The teacher's key is read from TeacherID, the same property the Teacher setter
                ' compares against.
                Me.Teacher = Me.tblTeacher.TeacherID

            ElseIf Not skipKeys Then
                Me.Teacher = Nothing
            End If

            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblTeacher") _
                            AndAlso (Me.ChangeTracker.OriginalValues("tblTeacher") Is Me.tblTeacher)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblTeacher")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
                End If

                If ((Me.tblTeacher IsNot Nothing) _
                            AndAlso (Not Me.tblTeacher.ChangeTracker.ChangeTrackingEnabled)) Then
                    Me.tblTeacher.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs on each CollectionChanged of tblOnlineTuitionLines and keeps each line's
        ''' tblProspectu back-reference and the tracker's collection records in step. An event with
        ''' neither NewItems nor OldItems changes nothing here.
        ''' </summary>
        Private Sub FixuptblOnlineTuitionLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (Me.IsDeserializing) Then
                Return
            End If

            If (e.NewItems IsNot Nothing) Then
                For Each item As tblOnlineTuitionLine In e.NewItems
                    ' Each added line is pointed at this prospectus, even if it previously
                    ' referred to another one.
                    item.tblProspectu = Me

                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        ' A line added to a tracked prospectus starts tracking before its addition
                        ' is recorded, so its own edits are recorded too.
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If

                        ' Recorded under the collection's property name, so the tracker can tell
                        ' which child lines were added.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineTuitionLines", item)
                    End If
                Next
            End If

            If (e.OldItems IsNot Nothing) Then
                For Each item As tblOnlineTuitionLine In e.OldItems
                    ' The back-reference is cleared only if it still points here. A line already
                    ' moved to another prospectus keeps its new parent.
                    If (Object.ReferenceEquals(item.tblProspectu, Me)) Then
                        item.tblProspectu = Nothing
                    End If

                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        ' Removal is recorded only while tracking is on, matching the addition
                        ' logic above.
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitionLines", item)
                    End If
                Next
            End If
        End Sub


#End Region

        ''' <summary>
        ''' Every assignment goes through its setter, so the ChangeTracker is created here and the
        ''' Prospectus key is allowed because tracking is not yet on. Nothing on a Guid property
        ''' stores Guid.Empty, which is already the field's default, so those lines and the
        ''' nullable-key lines change nothing. Notes and ProspectusDsc become "" rather than
        ''' Nothing, and AvailableFrom takes the current local time.
        ''' </summary>
        Public Sub New()

            Prospectus = Guid.NewGuid
            Activity = Nothing
            ActivityRate1 = Nothing
            ActivityRate2 = Nothing
            ActivityRate3 = Nothing
            ActivityRate4 = Nothing
            AvailableFrom = Now
            Notes = ""
            ProspectusDsc = ""
            BillingType = Nothing
            ProvisionType = Nothing
            Teacher = Nothing
            ContactID = Nothing
            Active = True
        End Sub

    End Class


End Namespace
