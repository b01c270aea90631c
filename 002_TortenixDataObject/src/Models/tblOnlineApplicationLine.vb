' Defines a self-tracking record for one line of an online application, holding pupil, parent,
' consent and booking details, foreign keys, and references to its related parent and child
' entities. Each scalar setter compares the old and new values, records the old value with the
' ObjectChangeTracker and raises PropertyChanged, which also moves the tracker to Modified unless
' the state is Added or Deleted. Navigation setters and the CollectionChanged handlers on the
' child collections call Fixup methods that keep both ends of each relationship and the matching
' key property in step. The IsDeserializing flag, set by the serialization callbacks, suspends
' that fixup while the object graph is being read. A move to the Deleted state clears every
' navigation link, and Clone copies the entity by a DataContractSerializer round trip.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports System.IO


Namespace Models
''' <summary>
''' DataContract with IsReference:=True makes DataContractSerializer write each object once and
''' refer back to it afterwards. The graph needs this because a line points to parents whose
''' collections point back to the line, and DataContractSerializer cannot serialize such a cycle
''' without reference preservation. Each KnownType names a related entity type that can appear in
''' the serialized graph through the navigation properties and child collections, so the serializer
''' accepts those types when it meets them.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblActivity))>
<KnownType(GetType(tblActivityRate))>
<KnownType(GetType(tblAssessment))>
<KnownType(GetType(tblBillingType))>
<KnownType(GetType(tblContact))>
<KnownType(GetType(tblEventDelegate))>
<KnownType(GetType(tblEventInterestSource))>
<KnownType(GetType(tblEventSchedule))>
<KnownType(GetType(tblGroupWaitingList))>
<KnownType(GetType(tblLiveProspectusActivity))>
<KnownType(GetType(tblOnlineApplication))>
<KnownType(GetType(tblOnlineApplicationAddOn))>
<KnownType(GetType(tblRelationshipType))>
<KnownType(GetType(tblRemission))>
<KnownType(GetType(tblSchool))>
<KnownType(GetType(tblSubject))>
<KnownType(GetType(tblPupilWaitingList))>
Public Class tblOnlineApplicationLine
    Implements IObjectWithChangeTracker, INotifyPropertyChanged
    ''' <summary>
    ''' Gives each new line a fresh key and starting values by going through the public setters, so
    ''' every assignment passes the same equality test as a later edit. Assignments such as Activity
    ''' = Nothing, Cost = 0.0, StartDate = Nothing, PupilFunding = Nothing or FSM = False equal the
    ''' field defaults, so they return at that test without touching the tracker. The string
    ''' assignments replace a Nothing field with an empty string and do run the full setter.
    ''' DataContractSerializer does not run this constructor, so deserialized copies keep their
    ''' serialized key.
    ''' </summary>
    Public Sub New()
        ' Guid.NewGuid never equals the Guid.Empty default, so this always runs the key setter's
        ' guard. That guard reads Me.ChangeTracker, which creates the tracker on first use. The
        ' assignment succeeds only while tracking is off or the state is Added.
        OnlineApplicationLineID = System.Guid.NewGuid()
        Activity = Nothing
        ActivityRate = Nothing
        StartDate = Nothing
        Notes = ""
        Cost = 0.0
        RemissionAmt = 0.0
        PupilAdult = False
        PupilFunding = Nothing
        PupilEthnicGroup = Nothing
        PupilEmergencyContactNo = ""
        PupilGender = ""
        PupilFirstName = ""
        PupilLastName = ""
        PupilDOB = Nothing
        PupilAddressLine1 = ""
        PupilAddressLine2 = ""
        PupilTown = ""
        PupilCounty = ""
        PupilPostCode = ""
        Parent1Title = ""
        Parent1FirstName = ""
        Parent1LastName = ""
        Parent1Email = ""
        Parent1Landline1 = ""
        Parent1Mobile1 = ""
        Parent1AddressLine1 = ""
        Parent1AddressLine2 = ""
        Parent1Town = ""
        Parent1County = ""
        Parent1PostCode = ""
        Parent2Title = ""
        Parent2FirstName = ""
        Parent2LastName = ""
        Parent2Email = ""
        Parent2Landline1 = ""
        Parent2Mobile1 = ""
        Parent2AddressLine1 = ""
        Parent2AddressLine2 = ""
        Parent2Town = ""
        Parent2County = ""
        Parent2PostCode = ""
        ConsentDate1 = Nothing
        ConsentDate2 = Nothing
        ConsentDate3 = Nothing
        ConsentDate4 = Nothing
        FSM = False
        LAC = False
        SEN = ""
        PupilMiddleName = ""
        hasSEN = False
        Disability = False
        HireRequired = False
        GroupNotes = ""
        EventScheduleID = Nothing
        PupilMedicalNotes = ""
        EventInterestSourceID = Nothing
        OtherEventInterestSource = ""
    End Sub
    ''' <summary>
    ''' An auto-implemented property, unlike the other scalars, and it is not listed in
    ''' GetDataboundProperties. A change here records no original value, raises no PropertyChanged
    ''' and leaves the tracker state as it is. The constructor does not set it, so a new line starts
    ''' with Guid.Empty.
    ''' </summary>
    <DataMember()>
    Public Property EventDelegateID As Guid

    ''' <summary>
    ''' Returns the backing field rather than the property, so reading the key has no side effects.
    ''' The value is the Guid the constructor generated or the one the serializer restored.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _onlineApplicationLineID
    End Function

    ''' <summary>
    ''' Returns one fixed label for the entity type. The same text comes back for every instance, so
    ''' it cannot tell one line from another.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Online Application Line"
    End Function

    ''' <summary>
    ''' Builds a new list on each call that names the change-tracked scalar properties, in the order
    ''' they are declared, from OnlineApplicationID to PupilSchool. The list leaves out the key
    ''' OnlineApplicationLineID, the untracked EventDelegateID, ChangeTracker, and all navigation
    ''' references and child collections. Each entry is the property name spelled exactly as
    ''' declared, including the lower-case start of hasSEN. When a scalar property is added, renamed
    ''' or removed, change its entry here so the list still matches the class.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Props As New List(Of String)
        Props.Add("OnlineApplicationID")
        Props.Add("Parent1RelationshipType")
        Props.Add("Parent2RelationshipType")
        Props.Add("Activity")
        Props.Add("ActivityRate")
        Props.Add("StartDate")
        Props.Add("Notes")
        Props.Add("ProspectusActivity")
        Props.Add("Cost")
        Props.Add("RemissionAmt")
        Props.Add("VenueContactID")
        Props.Add("Remission")
        Props.Add("Subject")
        Props.Add("BillingType")
        Props.Add("PupilID")
        Props.Add("PupilIsDebtor")
        Props.Add("PupilTitle")
        Props.Add("PupilFirstName")
        Props.Add("PupilLastName")
        Props.Add("PupilDOB")
        Props.Add("PupilAddressLine1")
        Props.Add("PupilAddressLine2")
        Props.Add("PupilTown")
        Props.Add("PupilCounty")
        Props.Add("PupilPostCode")
        Props.Add("PupilEthnicGroup")
        Props.Add("PupilFunding")
        Props.Add("PupilAdult")
        Props.Add("PupilGender")
        Props.Add("PupilEmergencyContactNo")
        Props.Add("PupilEmail")
        Props.Add("PupilMobile")
        Props.Add("PupilLandline")
        Props.Add("Parent1Title")
        Props.Add("Parent1FirstName")
        Props.Add("Parent1LastName")
        Props.Add("Parent1AddressLine1")
        Props.Add("Parent1AddressLine2")
        Props.Add("Parent1Town")
        Props.Add("Parent1County")
        Props.Add("Parent1PostCode")
        Props.Add("Parent1Landline1")
        Props.Add("Parent1Mobile1")
        Props.Add("Parent1Email")
        Props.Add("DebtorIsParent1")
        Props.Add("Parent2Title")
        Props.Add("Parent2FirstName")
        Props.Add("Parent2LastName")
        Props.Add("Parent2AddressLine1")
        Props.Add("Parent2AddressLine2")
        Props.Add("Parent2Town")
        Props.Add("Parent2County")
        Props.Add("Parent2PostCode")
        Props.Add("Parent2Landline1")
        Props.Add("Parent2Mobile1")
        Props.Add("Parent2Email")
        Props.Add("ConsentDate1")
        Props.Add("ConsentDate2")
        Props.Add("ConsentDate3")
        Props.Add("ConsentDate4")
        Props.Add("FSM")
        Props.Add("LAC")
        Props.Add("SEN")
        Props.Add("PupilMiddleName")
        Props.Add("hasSEN")
        Props.Add("Disability")
        Props.Add("HireRequired")
        Props.Add("GroupNotes")
        Props.Add("EventScheduleID")
        Props.Add("PupilMedicalNotes")
        Props.Add("EventInterestSourceID")
        Props.Add("OtherEventInterestSource")
        Props.Add("Assessment")
        Props.Add("PupilSchool")
        Return Props
    End Function

    ''' <summary>
    ''' Maps a foreign-key property name to the entity type it refers to. The name is lower-cased
    ''' before comparison, so "VenueContactID" and "venuecontactid" both give tblContact. Names that
    ''' are not foreign keys here fall to Case Else and return Nothing. That includes Guid-valued
    ''' scalars that have no navigation, such as PupilID, PupilFunding and PupilEthnicGroup. A
    ''' Nothing argument fails at ToLower with a NullReferenceException.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "activity"
                Return GetType(tblActivity)
            Case "activityrate"
                Return GetType(tblActivityRate)
            Case "assessment"
                Return GetType(tblAssessment)
            Case "billingtype"
                Return GetType(tblBillingType)
            ' The property name and the parent type differ here: VenueContactID refers to
            ' tblContact, and FixuptblContact fills it from ContactID.
            Case "venuecontactid"
                Return GetType(tblContact)
            Case "eventinterestsourceid"
                Return GetType(tblEventInterestSource)
            Case "eventscheduleid"
                Return GetType(tblEventSchedule)
            Case "prospectusactivity"
                Return GetType(tblLiveProspectusActivity)
            Case "onlineapplicationid"
                Return GetType(tblOnlineApplication)
            ' Both parent relationship keys resolve to tblRelationshipType. They differ only in
            ' which navigation property and which inverse collection on that type they use.
            Case "parent1relationshiptype"
                Return GetType(tblRelationshipType)
            Case "parent2relationshiptype"
                Return GetType(tblRelationshipType)
            Case "remission"
                Return GetType(tblRemission)
            Case "pupilschool"
                Return GetType(tblSchool)
            Case "subject"
                Return GetType(tblSubject)
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Returns a fixed string made from the class name with an "s" appended. Renaming the class
    ''' does not update it.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblOnlineApplicationLines"
    End Function

    ''' <summary>
    ''' Adds a child entity to the matching child collection, chosen by the entity's exact runtime
    ''' type, so a subclass of one of these types would fall to Case Else. Each collection getter
    ''' creates its collection on first use. Adding raises CollectionChanged, and the Fixup handler
    ''' then points the child back at this line and, while tracking is on, records the addition. Any
    ''' other type returns False and changes nothing, including parent types such as tblActivity. A
    ''' Nothing entity fails at GetType.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType()
            Case GetType(tblEventDelegate)
                Me.tblEventDelegates.Add(CType(Entity, tblEventDelegate))
                Return True
            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Add(CType(Entity, tblGroupWaitingList))
                Return True
            Case GetType(tblOnlineApplicationAddOn)
                Me.tblOnlineApplicationAddOns.Add(CType(Entity, tblOnlineApplicationAddOn))
                Return True
            Case GetType(tblPupilWaitingList)
                Me.tblPupilWaitingLists.Add(CType(Entity, tblPupilWaitingList))
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Mirrors AddEntityToCollection, but the result of Remove is discarded. The Boolean therefore
    ''' says only that the type was recognised: True comes back even when the entity was not in the
    ''' collection. An actual removal raises CollectionChanged, and the Fixup handler clears the
    ''' child's back-reference if it still points to this line.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType()
            Case GetType(tblEventDelegate)
                Me.tblEventDelegates.Remove(CType(Entity, tblEventDelegate))
                Return True
            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Remove(CType(Entity, tblGroupWaitingList))
                Return True
            Case GetType(tblOnlineApplicationAddOn)
                Me.tblOnlineApplicationAddOns.Remove(CType(Entity, tblOnlineApplicationAddOn))
                Return True
            Case GetType(tblPupilWaitingList)
                Me.tblPupilWaitingLists.Remove(CType(Entity, tblPupilWaitingList))
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Copies the entity by writing it to a memory stream with DataContractSerializer and reading
    ''' it back. Every DataMember is copied, including ChangeTracker, the navigation references and
    ''' the child collections, so related entities reached through them are copied too rather than
    ''' shared with the original. The constructor does not run on the copy, so it keeps the same
    ''' OnlineApplicationLineID. The OnDeserializing and OnDeserialized callbacks do run on it, so
    ''' fixup is suspended while it is read and change tracking is switched on afterwards.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim SerializableType = GetType(tblOnlineApplicationLine)
        ' The serializer is built for this exact type. Related types reached through the graph are
        ' resolved through the KnownType list on the class.
        Dim Serializer As New DataContractSerializer(SerializableType)
        Using TempStream As New MemoryStream()
            Serializer.WriteObject(TempStream, Me)
            ' Rewinds the stream after writing. Without this, ReadObject would start at the end of
            ' the written data and find no object to read.
            TempStream.Position = 0
            Return DirectCast(Serializer.ReadObject(TempStream), tblOnlineApplicationLine)
        End Using


    End Function
    ''' <summary>
    ''' The primary key. Its setter records no original value, unlike the other change-tracked
    ''' scalars. With tracking enabled it may change only while the state is Added. For example,
    ''' changing the key of a tracked line in the Modified state throws InvalidOperationException
    ''' before the field is touched.
    ''' </summary>
    <DataMember()>
    Public Property OnlineApplicationLineID() As Guid
        Get
            Return _onlineApplicationLineID
        End Get
        Set(ByVal value As Guid)
            ' Object.Equals on two boxed Guids compares their values, so assigning the current key
            ' again does nothing, even with tracking on.
            If Not (Object.Equals(_onlineApplicationLineID, value)) Then
                If Me.ChangeTracker.ChangeTrackingEnabled _
                   AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'OnlineApplicationLineID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _onlineApplicationLineID = value
                ' Goes through OnPropertyChanged, so changing the key of an entity that is not
                ' Added or Deleted still marks it Modified.
                OnPropertyChanged("OnlineApplicationLineID")
            End If
        End Set
    End Property
    Private _onlineApplicationLineID As Guid
    ''' <summary>
    ''' Foreign key to the parent tblOnlineApplication. The old value is recorded before anything
    ''' changes. Outside deserialization, a loaded tblOnlineApplication whose OnlineApplicationID no
    ''' longer matches is dropped, so the key and the reference do not disagree after this setter.
    ''' Dropping it runs FixuptblOnlineApplication, which removes this line from the old parent's
    ''' collection. That fixup has no branch for a cleared reference, so this non-nullable key is
    ''' not reset in the middle of the change.
    ''' </summary>
    <DataMember()>
    Public Property OnlineApplicationID() As Guid
        Get
            Return _onlineApplicationID
        End Get
        Set(ByVal value As Guid)
            If Not (Object.Equals(_onlineApplicationID, value)) Then
                Me.ChangeTracker.RecordOriginalValue("OnlineApplicationID", _onlineApplicationID)
                ' While deserializing, the serializer restores the key and the navigation
                ' reference separately. This setter then takes the serialized value as it is and
                ' leaves the reference alone.
                If Not Me.IsDeserializing Then
                    If Me.tblOnlineApplication IsNot Nothing AndAlso Not Object.Equals(Me.tblOnlineApplication.OnlineApplicationID, value) Then
                        Me.tblOnlineApplication = Nothing
                    End If
                End If
                _onlineApplicationID = value
                OnPropertyChanged("OnlineApplicationID")
            End If
        End Set
    End Property
    Private _onlineApplicationID As Guid
    ''' <summary>
    ''' A nullable key checked against
    ''' tblRelationshipTypeByParent1RelationshipType.RelationshipType. If they differ, the reference
    ''' is cleared and its fixup resets this key to Nothing from inside this setter. The outer call
    ''' then stores value, so the result is value with the reference cleared.
    ''' </summary>
    <DataMember()>
    Public Property Parent1RelationshipType() As Nullable(Of Guid)
        Get
            Return _parent1RelationshipType
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not (Object.Equals(_parent1RelationshipType, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent1RelationshipType", _parent1RelationshipType)
                If Not Me.IsDeserializing Then
                    If Me.tblRelationshipTypeByParent1RelationshipType IsNot Nothing AndAlso Not Object.Equals(Me.tblRelationshipTypeByParent1RelationshipType.RelationshipType, value) Then
                        Me.tblRelationshipTypeByParent1RelationshipType = Nothing
                    End If
                End If
                _parent1RelationshipType = value
                OnPropertyChanged("Parent1RelationshipType")
            End If
        End Set
    End Property
    Private _parent1RelationshipType As Nullable(Of Guid)
    ''' <summary>
    ''' The same handling as Parent1RelationshipType, but against the second reference and its own
    ''' inverse collection on tblRelationshipType. The two keys may hold the same Guid.
    ''' </summary>
    <DataMember()>
    Public Property Parent2RelationshipType() As Nullable(Of Guid)
        Get
            Return _parent2RelationshipType
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not (Object.Equals(_parent2RelationshipType, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent2RelationshipType", _parent2RelationshipType)
                If Not Me.IsDeserializing Then
                    If Me.tblRelationshipTypeByParent2RelationshipType IsNot Nothing AndAlso Not Object.Equals(Me.tblRelationshipTypeByParent2RelationshipType.RelationshipType, value) Then
                        Me.tblRelationshipTypeByParent2RelationshipType = Nothing
                    End If
                End If
                _parent2RelationshipType = value
                OnPropertyChanged("Parent2RelationshipType")
            End If
        End Set
    End Property
    Private _parent2RelationshipType As Nullable(Of Guid)
    ''' <summary>
    ''' A nullable key kept in step with tblActivity. Example: with tblActivity loaded and Activity
    ''' = A, setting Activity to B records A. tblActivity no longer matches B, so it is set to
    ''' Nothing, and FixuptblActivity then assigns Activity = Nothing. That re-enters this setter
    ''' while the field still holds A, records A again and raises PropertyChanged. Control then
    ''' returns here, the field becomes B and PropertyChanged is raised a second time.
    ''' </summary>
    <DataMember()>
    Public Property Activity() As Nullable(Of Guid)
        Get
            Return _activity
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not (Object.Equals(_activity, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Activity", _activity)
                If Not Me.IsDeserializing Then
                    If Me.tblActivity IsNot Nothing AndAlso Not Object.Equals(Me.tblActivity.Activity, value) Then
                        Me.tblActivity = Nothing
                    End If
                End If
                _activity = value
                OnPropertyChanged("Activity")
            End If
        End Set
    End Property
    Private _activity As Nullable(Of Guid)
    ''' <summary>
    ''' Same pattern as Activity, checked against tblActivityRate.ActivityRate. Setting a different
    ''' Guid clears the loaded tblActivityRate, removes this line from that rate's collection, and
    ''' leaves the new key stored.
    ''' </summary>
    <DataMember()>
    Public Property ActivityRate() As Nullable(Of Guid)
        Get
            Return _activityRate
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not (Object.Equals(_activityRate, value)) Then
                Me.ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                If Not Me.IsDeserializing Then
                    If Me.tblActivityRate IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRate.ActivityRate, value) Then
                        Me.tblActivityRate = Nothing
                    End If
                End If
                _activityRate = value
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    Private _activityRate As Nullable(Of Guid)
    ''' <summary>
    ''' A non-nullable Date, so it cannot represent "no date". The constructor's Nothing leaves it
    ''' at the default value of Date, and that assignment is a no-op because the field already holds
    ''' that value.
    ''' </summary>
    <DataMember()>
    Public Property StartDate() As Date
        Get
            Return _startDate
        End Get
        Set(ByVal value As Date)
            If Not (Object.Equals(_startDate, value)) Then
                Me.ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                _startDate = value
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _startDate As Date
    ''' <summary>
    ''' Object.Equals on strings compares text ordinally, so assigning the same text again does
    ''' nothing. Nothing and an empty string count as different, so clearing an empty note to
    ''' Nothing is recorded as a change.
    ''' </summary>
    <DataMember()>
    Public Property Notes() As String
        Get
            Return _notes
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_notes, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Notes", _notes)
                _notes = value
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    Private _notes As String
    ''' <summary>
    ''' This key is compared with the parent's ProspectusActivityID, a differently named key.
    ''' FixuptblLiveProspectusActivity copies that same property back into this key.
    ''' </summary>
    <DataMember()>
    Public Property ProspectusActivity() As Nullable(Of Guid)
        Get
            Return _prospectusActivity
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not (Object.Equals(_prospectusActivity, value)) Then
                Me.ChangeTracker.RecordOriginalValue("ProspectusActivity", _prospectusActivity)
                If Not Me.IsDeserializing Then
                    If Me.tblLiveProspectusActivity IsNot Nothing AndAlso Not Object.Equals(Me.tblLiveProspectusActivity.ProspectusActivityID, value) Then
                        Me.tblLiveProspectusActivity = Nothing
                    End If
                End If
                _prospectusActivity = value
                OnPropertyChanged("ProspectusActivity")
            End If
        End Set
    End Property
    Private _prospectusActivity As Nullable(Of Guid)
    ''' <summary>
    ''' Object.Equals on boxed Decimals compares values, not scale. Changing 10.0 to 10.00 therefore
    ''' counts as no change and leaves the tracker untouched.
    ''' </summary>
    <DataMember()>
    Public Property Cost() As Decimal
        Get
            Return _cost
        End Get
        Set(ByVal value As Decimal)
            If Not (Object.Equals(_cost, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Cost", _cost)
                _cost = value
                OnPropertyChanged("Cost")
            End If
        End Set
    End Property
    Private _cost As Decimal
    ''' <summary>
    ''' A plain tracked Decimal. Nothing in this class ties it to Cost or to the Remission key, so
    ''' any relation between them is up to the callers.
    ''' </summary>
    <DataMember()>
    Public Property RemissionAmt() As Decimal
        Get
            Return _remissionAmt
        End Get
        Set(ByVal value As Decimal)
            If Not (Object.Equals(_remissionAmt, value)) Then
                Me.ChangeTracker.RecordOriginalValue("RemissionAmt", _remissionAmt)
                _remissionAmt = value
                OnPropertyChanged("RemissionAmt")
            End If
        End Set
    End Property
    Private _remissionAmt As Decimal
    ''' <summary>
    ''' A non-nullable Guid key to tblContact, compared with the contact's ContactID.
    ''' FixuptblContact has no branch for a cleared reference, so setting tblContact to Nothing,
    ''' including in ClearNavigationProperties, keeps this key's current value.
    ''' </summary>
    <DataMember()>
    Public Property VenueContactID() As Guid
        Get
            Return _venueContactID
        End Get
        Set(ByVal value As Guid)
            If Not (Object.Equals(_venueContactID, value)) Then
                Me.ChangeTracker.RecordOriginalValue("VenueContactID", _venueContactID)
                If Not Me.IsDeserializing Then
                    If Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value) Then
                        Me.tblContact = Nothing
                    End If
                End If
                _venueContactID = value
                OnPropertyChanged("VenueContactID")
            End If
        End Set
    End Property
    Private _venueContactID As Guid
    ''' <summary>
    ''' A nullable key kept in step with tblRemission.Remission, with the same re-entrant clearing
    ''' as Activity when a different Guid is assigned while a remission is loaded.
    ''' </summary>
    <DataMember()>
    Public Property Remission() As Nullable(Of Guid)
        Get
            Return _remission
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not (Object.Equals(_remission, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Remission", _remission)
                If Not Me.IsDeserializing Then
                    If Me.tblRemission IsNot Nothing AndAlso Not Object.Equals(Me.tblRemission.Remission, value) Then
                        Me.tblRemission = Nothing
                    End If
                End If
                _remission = value
                OnPropertyChanged("Remission")
            End If
        End Set
    End Property
    Private _remission As Nullable(Of Guid)
    ''' <summary>
    ''' A nullable key kept in step with tblSubject.Subject. A mismatching new Guid clears
    ''' tblSubject, and the new value is what remains stored.
    ''' </summary>
    <DataMember()>
    Public Property Subject() As Nullable(Of Guid)
        Get
            Return _subject
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not (Object.Equals(_subject, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Subject", _subject)
                If Not Me.IsDeserializing Then
                    If Me.tblSubject IsNot Nothing AndAlso Not Object.Equals(Me.tblSubject.Subject, value) Then
                        Me.tblSubject = Nothing
                    End If
                End If
                _subject = value
                OnPropertyChanged("Subject")
            End If
        End Set
    End Property
    Private _subject As Nullable(Of Guid)
    ''' <summary>
    ''' A non-nullable key to tblBillingType. As with VenueContactID, clearing the reference does
    ''' not reset it, so after a delete it keeps its value.
    ''' </summary>
    <DataMember()>
    Public Property BillingType() As Guid
        Get
            Return _billingType
        End Get
        Set(ByVal value As Guid)
            If Not (Object.Equals(_billingType, value)) Then
                Me.ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                If Not Me.IsDeserializing Then
                    If Me.tblBillingType IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingType.BillingType, value) Then
                        Me.tblBillingType = Nothing
                    End If
                End If
                _billingType = value
                OnPropertyChanged("BillingType")
            End If
        End Set
    End Property
    Private _billingType As Guid
    ''' <summary>
    ''' A Guid key with no navigation reference in this class and no entry in GetParentEntityType.
    ''' The setter only tracks and notifies; nothing checks it against another entity.
    ''' </summary>
    <DataMember()>
    Public Property PupilID() As Nullable(Of Guid)
        Get
            Return _pupilID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not (Object.Equals(_pupilID, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilID", _pupilID)

                _pupilID = value
                OnPropertyChanged("PupilID")
            End If
        End Set
    End Property
    Private _pupilID As Nullable(Of Guid)
    ''' <summary>
    ''' An independent flag. Nothing here stops it and DebtorIsParent1 from both being True or both
    ''' being False.
    ''' </summary>
    <DataMember()>
    Public Property PupilIsDebtor() As Boolean
        Get
            Return _pupilIsDebtor
        End Get
        Set(ByVal value As Boolean)
            If Not (Object.Equals(_pupilIsDebtor, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilIsDebtor", _pupilIsDebtor)

                _pupilIsDebtor = value
                OnPropertyChanged("PupilIsDebtor")
            End If
        End Set
    End Property
    Private _pupilIsDebtor As Boolean
    ''' <summary>
    ''' String setters from here on share one shape: an ordinal equality test, recording the old
    ''' value, storing, then OnPropertyChanged. PupilTitle, PupilEmail, PupilMobile and
    ''' PupilLandline are not set by the constructor, so they start as Nothing rather than an empty
    ''' string.
    ''' </summary>
    <DataMember()>
    Public Property PupilTitle() As String
        Get
            Return _pupilTitle
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilTitle, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilTitle", _pupilTitle)
                _pupilTitle = value
                OnPropertyChanged("PupilTitle")
            End If
        End Set
    End Property
    Private _pupilTitle As String
    <DataMember()>
    Public Property PupilFirstName() As String
        Get
            Return _pupilFirstName
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilFirstName, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilFirstName", _pupilFirstName)
                _pupilFirstName = value
                OnPropertyChanged("PupilFirstName")
            End If
        End Set
    End Property
    Private _pupilFirstName As String
    <DataMember()>
    Public Property PupilLastName() As String
        Get
            Return _pupilLastName
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilLastName, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilLastName", _pupilLastName)
                _pupilLastName = value
                OnPropertyChanged("PupilLastName")
            End If
        End Set
    End Property
    Private _pupilLastName As String
    ''' <summary>
    ''' Non-nullable like StartDate. A date of birth that was never entered cannot be told apart
    ''' from one set to the default Date value.
    ''' </summary>
    <DataMember()>
    Public Property PupilDOB() As Date
        Get
            Return _pupilDOB
        End Get
        Set(ByVal value As Date)
            If Not (Object.Equals(_pupilDOB, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilDOB", _pupilDOB)
                _pupilDOB = value
                OnPropertyChanged("PupilDOB")
            End If
        End Set
    End Property
    Private _pupilDOB As Date
    <DataMember()>
    Public Property PupilAddressLine1() As String
        Get
            Return _pupilAddressLine1
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilAddressLine1, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilAddressLine1", _pupilAddressLine1)
                _pupilAddressLine1 = value
                OnPropertyChanged("PupilAddressLine1")
            End If
        End Set
    End Property
    Private _pupilAddressLine1 As String
    <DataMember()>
    Public Property PupilAddressLine2() As String
        Get
            Return _pupilAddressLine2
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilAddressLine2, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilAddressLine2", _pupilAddressLine2)
                _pupilAddressLine2 = value
                OnPropertyChanged("PupilAddressLine2")
            End If
        End Set
    End Property
    Private _pupilAddressLine2 As String
    <DataMember()>
    Public Property PupilTown() As String
        Get
            Return _pupilTown
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilTown, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilTown", _pupilTown)
                _pupilTown = value
                OnPropertyChanged("PupilTown")
            End If
        End Set
    End Property
    Private _pupilTown As String
    <DataMember()>
    Public Property PupilCounty() As String
        Get
            Return _pupilCounty
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilCounty, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilCounty", _pupilCounty)
                _pupilCounty = value
                OnPropertyChanged("PupilCounty")
            End If
        End Set
    End Property
    Private _pupilCounty As String
    <DataMember()>
    Public Property PupilPostCode() As String
        Get
            Return _pupilPostCode
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilPostCode, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilPostCode", _pupilPostCode)
                _pupilPostCode = value
                OnPropertyChanged("PupilPostCode")
            End If
        End Set
    End Property
    Private _pupilPostCode As String
    ''' <summary>
    ''' A nullable Guid with no navigation reference. GetParentEntityType returns Nothing for it, so
    ''' it is tracked as a plain value.
    ''' </summary>
    <DataMember()>
    Public Property PupilEthnicGroup() As Nullable(Of Guid)
        Get
            Return _pupilEthnicGroup
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not (Object.Equals(_pupilEthnicGroup, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilEthnicGroup", _pupilEthnicGroup)
                _pupilEthnicGroup = value
                OnPropertyChanged("PupilEthnicGroup")
            End If
        End Set
    End Property
    Private _pupilEthnicGroup As Nullable(Of Guid)
    ''' <summary>
    ''' A non-nullable Guid with no navigation reference. The constructor's Nothing leaves it at
    ''' Guid.Empty, which is the field default, so that assignment does nothing.
    ''' </summary>
    <DataMember()>
    Public Property PupilFunding() As Guid
        Get
            Return _pupilFunding
        End Get
        Set(ByVal value As Guid)
            If Not (Object.Equals(_pupilFunding, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilFunding", _pupilFunding)
                _pupilFunding = value
                OnPropertyChanged("PupilFunding")
            End If
        End Set
    End Property
    Private _pupilFunding As Guid
    ''' <summary>
    ''' Tracked like the other Booleans. No code in this class derives it from PupilDOB or checks it
    ''' against that date.
    ''' </summary>
    <DataMember()>
    Public Property PupilAdult() As Boolean
        Get
            Return _pupilAdult
        End Get
        Set(ByVal value As Boolean)
            If Not (Object.Equals(_pupilAdult, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilAdult", _pupilAdult)
                _pupilAdult = value
                OnPropertyChanged("PupilAdult")
            End If
        End Set
    End Property
    Private _pupilAdult As Boolean
    <DataMember()>
    Public Property PupilGender() As String
        Get
            Return _pupilGender
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilGender, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilGender", _pupilGender)
                _pupilGender = value
                OnPropertyChanged("PupilGender")
            End If
        End Set
    End Property
    Private _pupilGender As String
    <DataMember()>
    Public Property PupilEmergencyContactNo() As String
        Get
            Return _pupilEmergencyContactNo
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilEmergencyContactNo, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilEmergencyContactNo", _pupilEmergencyContactNo)
                _pupilEmergencyContactNo = value
                OnPropertyChanged("PupilEmergencyContactNo")
            End If
        End Set
    End Property
    Private _pupilEmergencyContactNo As String
    <DataMember()>
    Public Property PupilEmail() As String
        Get
            Return _pupilEmail
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilEmail, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilEmail", _pupilEmail)
                _pupilEmail = value
                OnPropertyChanged("PupilEmail")
            End If
        End Set
    End Property
    Private _pupilEmail As String
    <DataMember()>
    Public Property PupilMobile() As String
        Get
            Return _pupilMobile
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilMobile, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilMobile", _pupilMobile)
                _pupilMobile = value
                OnPropertyChanged("PupilMobile")
            End If
        End Set
    End Property
    Private _pupilMobile As String
    <DataMember()>
    Public Property PupilLandline() As String
        Get
            Return _pupilLandline
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilLandline, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilLandline", _pupilLandline)
                _pupilLandline = value
                OnPropertyChanged("PupilLandline")
            End If
        End Set
    End Property
    Private _pupilLandline As String
    <DataMember()>
    Public Property Parent1Title() As String
        Get
            Return _parent1Title
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent1Title, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent1Title", _parent1Title)
                _parent1Title = value
                OnPropertyChanged("Parent1Title")
            End If
        End Set
    End Property
    Private _parent1Title As String
    <DataMember()>
    Public Property Parent1FirstName() As String
        Get
            Return _parent1FirstName
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent1FirstName, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent1FirstName", _parent1FirstName)
                _parent1FirstName = value
                OnPropertyChanged("Parent1FirstName")
            End If
        End Set
    End Property
    Private _parent1FirstName As String
    <DataMember()>
    Public Property Parent1LastName() As String
        Get
            Return _parent1LastName
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent1LastName, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent1LastName", _parent1LastName)
                _parent1LastName = value
                OnPropertyChanged("Parent1LastName")
            End If
        End Set
    End Property
    Private _parent1LastName As String
    <DataMember()>
    Public Property Parent1AddressLine1() As String
        Get
            Return _parent1AddressLine1
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent1AddressLine1, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent1AddressLine1", _parent1AddressLine1)
                _parent1AddressLine1 = value
                OnPropertyChanged("Parent1AddressLine1")
            End If
        End Set
    End Property
    Private _parent1AddressLine1 As String
    <DataMember()>
    Public Property Parent1AddressLine2() As String
        Get
            Return _parent1AddressLine2
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent1AddressLine2, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent1AddressLine2", _parent1AddressLine2)
                _parent1AddressLine2 = value
                OnPropertyChanged("Parent1AddressLine2")
            End If
        End Set
    End Property
    Private _parent1AddressLine2 As String
    <DataMember()>
    Public Property Parent1Town() As String
        Get
            Return _parent1Town
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent1Town, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent1Town", _parent1Town)
                _parent1Town = value
                OnPropertyChanged("Parent1Town")
            End If
        End Set
    End Property
    Private _parent1Town As String
    <DataMember()>
    Public Property Parent1County() As String
        Get
            Return _parent1County
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent1County, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent1County", _parent1County)
                _parent1County = value
                OnPropertyChanged("Parent1County")
            End If
        End Set
    End Property
    Private _parent1County As String
    <DataMember()>
    Public Property Parent1PostCode() As String
        Get
            Return _parent1PostCode
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent1PostCode, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent1PostCode", _parent1PostCode)
                _parent1PostCode = value
                OnPropertyChanged("Parent1PostCode")
            End If
        End Set
    End Property
    Private _parent1PostCode As String
    <DataMember()>
    Public Property Parent1Landline1() As String
        Get
            Return _parent1Landline1
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent1Landline1, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent1Landline1", _parent1Landline1)
                _parent1Landline1 = value
                OnPropertyChanged("Parent1Landline1")
            End If
        End Set
    End Property
    Private _parent1Landline1 As String
    <DataMember()>
    Public Property Parent1Mobile1() As String
        Get
            Return _parent1Mobile1
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent1Mobile1, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent1Mobile1", _parent1Mobile1)
                _parent1Mobile1 = value
                OnPropertyChanged("Parent1Mobile1")
            End If
        End Set
    End Property
    Private _parent1Mobile1 As String
    <DataMember()>
    Public Property Parent1Email() As String
        Get
            Return _parent1Email
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent1Email, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent1Email", _parent1Email)
                _parent1Email = value
                OnPropertyChanged("Parent1Email")
            End If
        End Set
    End Property
    Private _parent1Email As String
    ''' <summary>
    ''' Independent of PupilIsDebtor, as noted there. Parent2 has no matching flag in this class.
    ''' </summary>
    <DataMember()>
    Public Property DebtorIsParent1() As Boolean
        Get
            Return _debtorIsParent1
        End Get
        Set(ByVal value As Boolean)
            If Not (Object.Equals(_debtorIsParent1, value)) Then
                Me.ChangeTracker.RecordOriginalValue("DebtorIsParent1", _debtorIsParent1)
                _debtorIsParent1 = value
                OnPropertyChanged("DebtorIsParent1")
            End If
        End Set
    End Property
    Private _debtorIsParent1 As Boolean
    <DataMember()>
    Public Property Parent2Title() As String
        Get
            Return _parent2Title
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent2Title, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent2Title", _parent2Title)
                _parent2Title = value
                OnPropertyChanged("Parent2Title")
            End If
        End Set
    End Property
    Private _parent2Title As String
    <DataMember()>
    Public Property Parent2FirstName() As String
        Get
            Return _parent2FirstName
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent2FirstName, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent2FirstName", _parent2FirstName)
                _parent2FirstName = value
                OnPropertyChanged("Parent2FirstName")
            End If
        End Set
    End Property
    Private _parent2FirstName As String
    <DataMember()>
    Public Property Parent2LastName() As String
        Get
            Return _parent2LastName
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent2LastName, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent2LastName", _parent2LastName)
                _parent2LastName = value
                OnPropertyChanged("Parent2LastName")
            End If
        End Set
    End Property
    Private _parent2LastName As String
    <DataMember()>
    Public Property Parent2AddressLine1() As String
        Get
            Return _parent2AddressLine1
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent2AddressLine1, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent2AddressLine1", _parent2AddressLine1)
                _parent2AddressLine1 = value
                OnPropertyChanged("Parent2AddressLine1")
            End If
        End Set
    End Property
    Private _parent2AddressLine1 As String
    <DataMember()>
    Public Property Parent2AddressLine2() As String
        Get
            Return _parent2AddressLine2
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent2AddressLine2, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent2AddressLine2", _parent2AddressLine2)
                _parent2AddressLine2 = value
                OnPropertyChanged("Parent2AddressLine2")
            End If
        End Set
    End Property
    Private _parent2AddressLine2 As String
    <DataMember()>
    Public Property Parent2Town() As String
        Get
            Return _parent2Town
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent2Town, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent2Town", _parent2Town)
                _parent2Town = value
                OnPropertyChanged("Parent2Town")
            End If
        End Set
    End Property
    Private _parent2Town As String
    <DataMember()>
    Public Property Parent2County() As String
        Get
            Return _parent2County
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent2County, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent2County", _parent2County)
                _parent2County = value
                OnPropertyChanged("Parent2County")
            End If
        End Set
    End Property
    Private _parent2County As String
    <DataMember()>
    Public Property Parent2PostCode() As String
        Get
            Return _parent2PostCode
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent2PostCode, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent2PostCode", _parent2PostCode)
                _parent2PostCode = value
                OnPropertyChanged("Parent2PostCode")
            End If
        End Set
    End Property
    Private _parent2PostCode As String
    <DataMember()>
    Public Property Parent2Landline1() As String
        Get
            Return _parent2Landline1
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent2Landline1, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent2Landline1", _parent2Landline1)
                _parent2Landline1 = value
                OnPropertyChanged("Parent2Landline1")
            End If
        End Set
    End Property
    Private _parent2Landline1 As String
    <DataMember()>
    Public Property Parent2Mobile1() As String
        Get
            Return _parent2Mobile1
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent2Mobile1, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent2Mobile1", _parent2Mobile1)
                _parent2Mobile1 = value
                OnPropertyChanged("Parent2Mobile1")
            End If
        End Set
    End Property
    Private _parent2Mobile1 As String
    <DataMember()>
    Public Property Parent2Email() As String
        Get
            Return _parent2Email
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_parent2Email, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Parent2Email", _parent2Email)
                _parent2Email = value
                OnPropertyChanged("Parent2Email")
            End If
        End Set
    End Property
    Private _parent2Email As String
    ''' <summary>
    ''' Object.Equals on two empty Nullable(Of Date) values returns True, so clearing an already
    ''' empty consent date does nothing. Setting it to a date, or changing that date, is recorded
    ''' and raises PropertyChanged.
    ''' </summary>
    <DataMember()>
    Public Property ConsentDate1() As Nullable(Of Date)
        Get
            Return _consentDate1
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not (Object.Equals(_consentDate1, value)) Then
                Me.ChangeTracker.RecordOriginalValue("ConsentDate1", _consentDate1)
                _consentDate1 = value
                OnPropertyChanged("ConsentDate1")
            End If
        End Set
    End Property
    Private _consentDate1 As Nullable(Of Date)
    <DataMember()>
    Public Property ConsentDate2() As Nullable(Of Date)
        Get
            Return _consentDate2
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not (Object.Equals(_consentDate2, value)) Then
                Me.ChangeTracker.RecordOriginalValue("ConsentDate2", _consentDate2)
                _consentDate2 = value
                OnPropertyChanged("ConsentDate2")
            End If
        End Set
    End Property
    Private _consentDate2 As Nullable(Of Date)
    <DataMember()>
    Public Property ConsentDate3() As Nullable(Of Date)
        Get
            Return _consentDate3
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not (Object.Equals(_consentDate3, value)) Then
                Me.ChangeTracker.RecordOriginalValue("ConsentDate3", _consentDate3)
                _consentDate3 = value
                OnPropertyChanged("ConsentDate3")
            End If
        End Set
    End Property
    Private _consentDate3 As Nullable(Of Date)
    <DataMember()>
    Public Property ConsentDate4() As Nullable(Of Date)
        Get
            Return _consentDate4
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not (Object.Equals(_consentDate4, value)) Then
                Me.ChangeTracker.RecordOriginalValue("ConsentDate4", _consentDate4)
                _consentDate4 = value
                OnPropertyChanged("ConsentDate4")
            End If
        End Set
    End Property
    Private _consentDate4 As Nullable(Of Date)
    ''' <summary>
    ''' FSM, LAC, SEN, hasSEN and Disability are stored independently. In particular, hasSEN and the
    ''' SEN text are not kept consistent with each other by this class.
    ''' </summary>
    <DataMember()>
    Public Property FSM() As Boolean
        Get
            Return _fSM
        End Get
        Set(ByVal value As Boolean)
            If Not (Object.Equals(_fSM, value)) Then
                Me.ChangeTracker.RecordOriginalValue("FSM", _fSM)
                _fSM = value
                OnPropertyChanged("FSM")
            End If
        End Set
    End Property
    Private _fSM As Boolean
    <DataMember()>
    Public Property LAC() As Boolean
        Get
            Return _lAC
        End Get
        Set(ByVal value As Boolean)
            If Not (Object.Equals(_lAC, value)) Then
                Me.ChangeTracker.RecordOriginalValue("LAC", _lAC)
                _lAC = value
                OnPropertyChanged("LAC")
            End If
        End Set
    End Property
    Private _lAC As Boolean
    <DataMember()>
    Public Property SEN() As String
        Get
            Return _sEN
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_sEN, value)) Then
                Me.ChangeTracker.RecordOriginalValue("SEN", _sEN)
                _sEN = value
                OnPropertyChanged("SEN")
            End If
        End Set
    End Property
    Private _sEN As String
    <DataMember()>
    Public Property PupilMiddleName() As String
        Get
            Return _pupilMiddleName
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilMiddleName, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilMiddleName", _pupilMiddleName)
                _pupilMiddleName = value
                OnPropertyChanged("PupilMiddleName")
            End If
        End Set
    End Property
    Private _pupilMiddleName As String
    ''' <summary>
    ''' The lower-case property name must match its entry in GetDataboundProperties and the string
    ''' passed to RecordOriginalValue and OnPropertyChanged, since those use the literal text.
    ''' </summary>
    <DataMember()>
    Public Property hasSEN() As Boolean
        Get
            Return _hasSEN
        End Get
        Set(ByVal value As Boolean)
            If Not (Object.Equals(_hasSEN, value)) Then
                Me.ChangeTracker.RecordOriginalValue("hasSEN", _hasSEN)
                _hasSEN = value
                OnPropertyChanged("hasSEN")
            End If
        End Set
    End Property
    Private _hasSEN As Boolean
    <DataMember()>
    Public Property Disability() As Boolean
        Get
            Return _disability
        End Get
        Set(ByVal value As Boolean)
            If Not (Object.Equals(_disability, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Disability", _disability)
                _disability = value
                OnPropertyChanged("Disability")
            End If
        End Set
    End Property
    Private _disability As Boolean
    <DataMember()>
    Public Property HireRequired() As Boolean
        Get
            Return _hireRequired
        End Get
        Set(ByVal value As Boolean)
            If Not (Object.Equals(_hireRequired, value)) Then
                Me.ChangeTracker.RecordOriginalValue("HireRequired", _hireRequired)
                _hireRequired = value
                OnPropertyChanged("HireRequired")
            End If
        End Set
    End Property
    Private _hireRequired As Boolean
    <DataMember()>
    Public Property GroupNotes() As String
        Get
            Return _groupNotes
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_groupNotes, value)) Then
                Me.ChangeTracker.RecordOriginalValue("GroupNotes", _groupNotes)
                _groupNotes = value
                OnPropertyChanged("GroupNotes")
            End If
        End Set
    End Property
    Private _groupNotes As String
    ''' <summary>
    ''' A nullable key compared with the parent's EventSchedule property, not a property named
    ''' EventScheduleID. FixuptblEventSchedule copies that same value back.
    ''' </summary>
    <DataMember()>
    Public Property EventScheduleID() As Nullable(Of Guid)
        Get
            Return _eventScheduleID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not (Object.Equals(_eventScheduleID, value)) Then
                Me.ChangeTracker.RecordOriginalValue("EventScheduleID", _eventScheduleID)
                If Not Me.IsDeserializing Then
                    If Me.tblEventSchedule IsNot Nothing AndAlso Not Object.Equals(Me.tblEventSchedule.EventSchedule, value) Then
                        Me.tblEventSchedule = Nothing
                    End If
                End If
                _eventScheduleID = value
                OnPropertyChanged("EventScheduleID")
            End If
        End Set
    End Property
    Private _eventScheduleID As Nullable(Of Guid)
    <DataMember()>
    Public Property PupilMedicalNotes() As String
        Get
            Return _pupilMedicalNotes
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_pupilMedicalNotes, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilMedicalNotes", _pupilMedicalNotes)
                _pupilMedicalNotes = value
                OnPropertyChanged("PupilMedicalNotes")
            End If
        End Set
    End Property
    Private _pupilMedicalNotes As String
    ''' <summary>
    ''' A nullable key kept in step with tblEventInterestSource.EventInterestSource.
    ''' OtherEventInterestSource is a separate free-text field, and nothing here clears one when the
    ''' other is set.
    ''' </summary>
    <DataMember()>
    Public Property EventInterestSourceID() As Nullable(Of Guid)
        Get
            Return _eventInterestSourceID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not (Object.Equals(_eventInterestSourceID, value)) Then
                Me.ChangeTracker.RecordOriginalValue("EventInterestSourceID", _eventInterestSourceID)
                If Not Me.IsDeserializing Then
                    If Me.tblEventInterestSource IsNot Nothing AndAlso Not Object.Equals(Me.tblEventInterestSource.EventInterestSource, value) Then
                        Me.tblEventInterestSource = Nothing
                    End If
                End If
                _eventInterestSourceID = value
                OnPropertyChanged("EventInterestSourceID")
            End If
        End Set
    End Property
    Private _eventInterestSourceID As Nullable(Of Guid)
    <DataMember()>
    Public Property OtherEventInterestSource() As String
        Get
            Return _otherEventInterestSource
        End Get
        Set(ByVal value As String)
            If Not (Object.Equals(_otherEventInterestSource, value)) Then
                Me.ChangeTracker.RecordOriginalValue("OtherEventInterestSource", _otherEventInterestSource)
                _otherEventInterestSource = value
                OnPropertyChanged("OtherEventInterestSource")
            End If
        End Set
    End Property
    Private _otherEventInterestSource As String
    ''' <summary>
    ''' A nullable key kept in step with tblAssessment.Assessment, with the same clear-and-restore
    ''' sequence as Activity when a different Guid is assigned.
    ''' </summary>
    <DataMember()>
    Public Property Assessment() As Nullable(Of Guid)
        Get
            Return _assessment
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not (Object.Equals(_assessment, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Assessment", _assessment)
                If Not Me.IsDeserializing Then
                    If Me.tblAssessment IsNot Nothing AndAlso Not Object.Equals(Me.tblAssessment.Assessment, value) Then
                        Me.tblAssessment = Nothing
                    End If
                End If
                _assessment = value
                OnPropertyChanged("Assessment")
            End If
        End Set
    End Property
    Private _assessment As Nullable(Of Guid)
    ''' <summary>
    ''' A nullable key compared with tblSchool.SchoolID. Its name differs from both the navigation
    ''' property and the parent's key, and GetParentEntityType maps "pupilschool" to tblSchool.
    ''' </summary>
    <DataMember()>
    Public Property PupilSchool() As Nullable(Of Guid)
        Get
            Return _pupilSchool
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not (Object.Equals(_pupilSchool, value)) Then
                Me.ChangeTracker.RecordOriginalValue("PupilSchool", _pupilSchool)
                If Not Me.IsDeserializing Then
                    If Me.tblSchool IsNot Nothing AndAlso Not Object.Equals(Me.tblSchool.SchoolID, value) Then
                        Me.tblSchool = Nothing
                    End If
                End If
                _pupilSchool = value
                OnPropertyChanged("PupilSchool")
            End If
        End Set
    End Property
    Private _pupilSchool As Nullable(Of Guid)
    ''' <summary>
    ''' Navigation setters compare by reference, so a different object with the same key still
    ''' counts as a change. The field is stored before the fixup runs, because the fixup reads
    ''' Me.tblActivity as the new value and gets the old one only through previousValue.
    ''' OnNavigationPropertyChanged does not change the tracker state itself, but the key copy
    ''' inside the fixup goes through OnPropertyChanged.
    ''' </summary>
    <DataMember()>
    Public Property tblActivity() As tblActivity
        Get
            Return _tblActivity
        End Get
        Set(ByVal value As tblActivity)
            ' If the parent's collection handler assigns this same object back during the fixup,
            ' this reference test stops the setter from running a second time.
            If Not (ReferenceEquals(_tblActivity, value)) Then
                Dim previousValue = _tblActivity
                _tblActivity = value
                FixuptblActivity(previousValue)
                OnNavigationPropertyChanged("tblActivity")
            End If
        End Set
    End Property
    Private _tblActivity As tblActivity
    <DataMember()>
    Public Property tblActivityRate() As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set(ByVal value As tblActivityRate)
            If Not (ReferenceEquals(_tblActivityRate, value)) Then
                Dim previousValue = _tblActivityRate
                _tblActivityRate = value
                FixuptblActivityRate(previousValue)
                OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property
    Private _tblActivityRate As tblActivityRate
    <DataMember()>
    Public Property tblAssessment() As tblAssessment
        Get
            Return _tblAssessment
        End Get
        Set(ByVal value As tblAssessment)
            If Not (ReferenceEquals(_tblAssessment, value)) Then
                Dim previousValue = _tblAssessment
                _tblAssessment = value
                FixuptblAssessment(previousValue)
                OnNavigationPropertyChanged("tblAssessment")
            End If
        End Set
    End Property
    Private _tblAssessment As tblAssessment
    ''' <summary>
    ''' Assigning a billing type object copies its BillingType into the key. Assigning Nothing
    ''' leaves the key as it was, because FixuptblBillingType has no else branch.
    ''' </summary>
    <DataMember()>
    Public Property tblBillingType() As tblBillingType
        Get
            Return _tblBillingType
        End Get
        Set(ByVal value As tblBillingType)
            If Not (ReferenceEquals(_tblBillingType, value)) Then
                Dim previousValue = _tblBillingType
                _tblBillingType = value
                FixuptblBillingType(previousValue)
                OnNavigationPropertyChanged("tblBillingType")
            End If
        End Set
    End Property
    Private _tblBillingType As tblBillingType
    ''' <summary>
    ''' Assigning a contact copies its ContactID into VenueContactID. Assigning Nothing removes this
    ''' line from the old contact's collection but keeps the key.
    ''' </summary>
    <DataMember()>
    Public Property tblContact() As tblContact
        Get
            Return _tblContact
        End Get
        Set(ByVal value As tblContact)
            If Not (ReferenceEquals(_tblContact, value)) Then
                Dim previousValue = _tblContact
                _tblContact = value
                FixuptblContact(previousValue)
                OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property
    Private _tblContact As tblContact
    ''' <summary>
    ''' The getter creates the collection lazily and attaches FixuptblEventDelegates, so it never
    ''' returns Nothing. The setter accepts a replacement only while tracking is off and otherwise
    ''' throws. Assigning the collection that is already held is stopped by ReferenceEquals, so the
    ''' handler is not attached twice.
    ''' </summary>
    <DataMember()>
    Public Property tblEventDelegates() As TrackableCollection(Of tblEventDelegate)
        Get
            If _tblEventDelegates Is Nothing Then
                _tblEventDelegates = New TrackableCollection(Of tblEventDelegate)()
                AddHandler _tblEventDelegates.CollectionChanged, AddressOf FixuptblEventDelegates
            End If
            Return _tblEventDelegates
        End Get
        Set(ByVal value As TrackableCollection(Of tblEventDelegate))
            If Not ReferenceEquals(_tblEventDelegates, value) Then
                ' Replacing the whole collection would bypass the per-item fixup and the recording
                ' of additions and removals, so it is refused while tracking is enabled.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' Detaching first stops the old collection from calling FixuptblEventDelegates on
                ' this line after it has been replaced. Assigning Nothing is allowed, and the next
                ' get then creates a fresh empty collection with the handler attached.
                If _tblEventDelegates IsNot Nothing Then
                    RemoveHandler _tblEventDelegates.CollectionChanged, AddressOf FixuptblEventDelegates
                End If
                _tblEventDelegates = value
                If _tblEventDelegates IsNot Nothing Then
                    AddHandler _tblEventDelegates.CollectionChanged, AddressOf FixuptblEventDelegates
                End If
                OnNavigationPropertyChanged("tblEventDelegates")
            End If
        End Set
    End Property
    Private _tblEventDelegates As TrackableCollection(Of tblEventDelegate)
    <DataMember()>
    Public Property tblEventInterestSource() As tblEventInterestSource
        Get
            Return _tblEventInterestSource
        End Get
        Set(ByVal value As tblEventInterestSource)
            If Not (ReferenceEquals(_tblEventInterestSource, value)) Then
                Dim previousValue = _tblEventInterestSource
                _tblEventInterestSource = value
                FixuptblEventInterestSource(previousValue)
                OnNavigationPropertyChanged("tblEventInterestSource")
            End If
        End Set
    End Property
    Private _tblEventInterestSource As tblEventInterestSource
    <DataMember()>
    Public Property tblEventSchedule() As tblEventSchedule
        Get
            Return _tblEventSchedule
        End Get
        Set(ByVal value As tblEventSchedule)
            If Not (ReferenceEquals(_tblEventSchedule, value)) Then
                Dim previousValue = _tblEventSchedule
                _tblEventSchedule = value
                FixuptblEventSchedule(previousValue)
                OnNavigationPropertyChanged("tblEventSchedule")
            End If
        End Set
    End Property
    Private _tblEventSchedule As tblEventSchedule
    ''' <summary>
    ''' Same lazy-create and handler-swap rules as tblEventDelegates, wired to
    ''' FixuptblGroupWaitingLists.
    ''' </summary>
    <DataMember()>
    Public Property tblGroupWaitingLists() As TrackableCollection(Of tblGroupWaitingList)
        Get
            If _tblGroupWaitingLists Is Nothing Then
                _tblGroupWaitingLists = New TrackableCollection(Of tblGroupWaitingList)()
                AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
            End If
            Return _tblGroupWaitingLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblGroupWaitingList))
            If Not ReferenceEquals(_tblGroupWaitingLists, value) Then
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
    <DataMember()>
    Public Property tblLiveProspectusActivity() As tblLiveProspectusActivity
        Get
            Return _tblLiveProspectusActivity
        End Get
        Set(ByVal value As tblLiveProspectusActivity)
            If Not (ReferenceEquals(_tblLiveProspectusActivity, value)) Then
                Dim previousValue = _tblLiveProspectusActivity
                _tblLiveProspectusActivity = value
                FixuptblLiveProspectusActivity(previousValue)
                OnNavigationPropertyChanged("tblLiveProspectusActivity")
            End If
        End Set
    End Property
    Private _tblLiveProspectusActivity As tblLiveProspectusActivity
    ''' <summary>
    ''' Assigning a parent application copies its OnlineApplicationID into the key. Clearing it, as
    ''' ClearNavigationProperties does, removes this line from that parent's collection but keeps
    ''' the key value.
    ''' </summary>
    <DataMember()>
    Public Property tblOnlineApplication() As tblOnlineApplication
        Get
            Return _tblOnlineApplication
        End Get
        Set(ByVal value As tblOnlineApplication)
            If Not (ReferenceEquals(_tblOnlineApplication, value)) Then
                Dim previousValue = _tblOnlineApplication
                _tblOnlineApplication = value
                FixuptblOnlineApplication(previousValue)
                OnNavigationPropertyChanged("tblOnlineApplication")
            End If
        End Set
    End Property
    Private _tblOnlineApplication As tblOnlineApplication
    ''' <summary>
    ''' Same rules as the other child collections, wired to FixuptblOnlineApplicationAddOns.
    ''' </summary>
    <DataMember()>
    Public Property tblOnlineApplicationAddOns() As TrackableCollection(Of tblOnlineApplicationAddOn)
        Get
            If _tblOnlineApplicationAddOns Is Nothing Then
                _tblOnlineApplicationAddOns = New TrackableCollection(Of tblOnlineApplicationAddOn)()
                AddHandler _tblOnlineApplicationAddOns.CollectionChanged, AddressOf FixuptblOnlineApplicationAddOns
            End If
            Return _tblOnlineApplicationAddOns
        End Get
        Set(ByVal value As TrackableCollection(Of tblOnlineApplicationAddOn))
            If Not ReferenceEquals(_tblOnlineApplicationAddOns, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblOnlineApplicationAddOns IsNot Nothing Then
                    RemoveHandler _tblOnlineApplicationAddOns.CollectionChanged, AddressOf FixuptblOnlineApplicationAddOns
                End If
                _tblOnlineApplicationAddOns = value
                If _tblOnlineApplicationAddOns IsNot Nothing Then
                    AddHandler _tblOnlineApplicationAddOns.CollectionChanged, AddressOf FixuptblOnlineApplicationAddOns
                End If
                OnNavigationPropertyChanged("tblOnlineApplicationAddOns")
            End If
        End Set
    End Property
    Private _tblOnlineApplicationAddOns As TrackableCollection(Of tblOnlineApplicationAddOn)
    ''' <summary>
    ''' This reference and the Parent2 one may point to the same tblRelationshipType object. Each
    ''' fixup uses its own inverse collection on that object, so the two links stay separate.
    ''' </summary>
    <DataMember()>
    Public Property tblRelationshipTypeByParent1RelationshipType() As tblRelationshipType
        Get
            Return _tblRelationshipTypeByParent1RelationshipType
        End Get
        Set(ByVal value As tblRelationshipType)
            If Not (ReferenceEquals(_tblRelationshipTypeByParent1RelationshipType, value)) Then
                Dim previousValue = _tblRelationshipTypeByParent1RelationshipType
                _tblRelationshipTypeByParent1RelationshipType = value
                FixuptblRelationshipTypeByParent1RelationshipType(previousValue)
                OnNavigationPropertyChanged("tblRelationshipTypeByParent1RelationshipType")
            End If
        End Set
    End Property
    Private _tblRelationshipTypeByParent1RelationshipType As tblRelationshipType
    <DataMember()>
    Public Property tblRelationshipTypeByParent2RelationshipType() As tblRelationshipType
        Get
            Return _tblRelationshipTypeByParent2RelationshipType
        End Get
        Set(ByVal value As tblRelationshipType)
            If Not (ReferenceEquals(_tblRelationshipTypeByParent2RelationshipType, value)) Then
                Dim previousValue = _tblRelationshipTypeByParent2RelationshipType
                _tblRelationshipTypeByParent2RelationshipType = value
                FixuptblRelationshipTypeByParent2RelationshipType(previousValue)
                OnNavigationPropertyChanged("tblRelationshipTypeByParent2RelationshipType")
            End If
        End Set
    End Property
    Private _tblRelationshipTypeByParent2RelationshipType As tblRelationshipType
    <DataMember()>
    Public Property tblRemission() As tblRemission
        Get
            Return _tblRemission
        End Get
        Set(ByVal value As tblRemission)
            If Not (ReferenceEquals(_tblRemission, value)) Then
                Dim previousValue = _tblRemission
                _tblRemission = value
                FixuptblRemission(previousValue)
                OnNavigationPropertyChanged("tblRemission")
            End If
        End Set
    End Property
    Private _tblRemission As tblRemission
    ''' <summary>
    ''' Assigning a school copies its SchoolID into PupilSchool. Assigning Nothing clears
    ''' PupilSchool as well, because this fixup has the skipKeys branch.
    ''' </summary>
    <DataMember()>
    Public Property tblSchool() As tblSchool
        Get
            Return _tblSchool
        End Get
        Set(ByVal value As tblSchool)
            If Not (ReferenceEquals(_tblSchool, value)) Then
                Dim previousValue = _tblSchool
                _tblSchool = value
                FixuptblSchool(previousValue)
                OnNavigationPropertyChanged("tblSchool")
            End If
        End Set
    End Property
    Private _tblSchool As tblSchool
    <DataMember()>
    Public Property tblSubject() As tblSubject
        Get
            Return _tblSubject
        End Get
        Set(ByVal value As tblSubject)
            If Not (ReferenceEquals(_tblSubject, value)) Then
                Dim previousValue = _tblSubject
                _tblSubject = value
                FixuptblSubject(previousValue)
                OnNavigationPropertyChanged("tblSubject")
            End If
        End Set
    End Property
    Private _tblSubject As tblSubject
    ''' <summary>
    ''' Same rules as the other child collections, wired to FixuptblPupilWaitingLists.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilWaitingLists() As TrackableCollection(Of tblPupilWaitingList)
        Get
            If _tblPupilWaitingLists Is Nothing Then
                _tblPupilWaitingLists = New TrackableCollection(Of tblPupilWaitingList)()
                AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
            End If
            Return _tblPupilWaitingLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilWaitingList))
            If Not ReferenceEquals(_tblPupilWaitingLists, value) Then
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

    ''' <summary>
    ''' Every scalar change comes through here. An entity in the Added or Deleted state keeps that
    ''' state; any other state becomes Modified. For example, editing Notes on a newly created Added
    ''' line leaves it Added, while the same edit on a loaded line moves it to Modified. The event
    ''' is raised after the state change, so handlers already see the new state.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the event without touching the tracker state, so swapping a navigation object on its
    ''' own does not mark the line Modified. Any key the fixup copies still goes through
    ''' OnPropertyChanged.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private but still reachable through INotifyPropertyChanged, because it implements
    ''' that interface member. Subscribers must cast to the interface to attach handlers.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Created lazily with HandleObjectStateChanging attached, so reading it never returns Nothing.
    ''' The setter moves that handler from the old tracker to the new one. When deserialization
    ''' assigns the serialized tracker, a tracker that a scalar setter created earlier stops
    ''' notifying this entity.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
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
    ''' NonSerialized affects only the formatters that honour the Serializable attribute.
    ''' DataContractSerializer instead serializes the tracker through the DataMember ChangeTracker
    ''' property.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Reacts only to a move to Deleted. All other state changes are ignored here.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Sets each parent reference to Nothing and clears each child collection, so each link is
    ''' undone through its own setter and fixup. The nullable keys (Activity, ActivityRate,
    ''' Assessment, EventInterestSourceID, EventScheduleID, ProspectusActivity, the two relationship
    ''' types, Remission, PupilSchool and Subject) end as Nothing. OnlineApplicationID,
    ''' VenueContactID and BillingType keep their values. For the child collections, the Fixup
    ''' handlers act only on the NewItems and OldItems that each Clear reports.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblActivity = Nothing
        Me.tblActivityRate = Nothing
        Me.tblAssessment = Nothing
        Me.tblBillingType = Nothing
        Me.tblContact = Nothing
        Me.tblEventDelegates.Clear()
        Me.tblEventInterestSource = Nothing
        Me.tblEventSchedule = Nothing
        Me.tblGroupWaitingLists.Clear()
        Me.tblLiveProspectusActivity = Nothing
        Me.tblOnlineApplication = Nothing
        Me.tblOnlineApplicationAddOns.Clear()
        Me.tblRelationshipTypeByParent1RelationshipType = Nothing
        Me.tblRelationshipTypeByParent2RelationshipType = Nothing
        Me.tblRemission = Nothing
        Me.tblSchool = Nothing
        Me.tblSubject = Nothing
        Me.tblPupilWaitingLists.Clear()
    End Sub

    ''' <summary>
    ''' Runs after tblActivity has been assigned, so both ends agree. The line is taken out of the
    ''' old activity's collection and put into the new one's, the key is copied or cleared, and
    ''' while tracking is on the change is recorded or undone and the new activity's tracking is
    ''' started. skipKeys, when True, keeps the current Activity key after the reference is cleared.
    ''' Every call in this class uses the default of False.
    ''' </summary>
    Private Sub FixuptblActivity(ByVal previousValue As tblActivity, Optional ByVal skipKeys As Boolean = False)
        ' Skipped during deserialization so the serializer can restore both sides of the graph as
        ' it reads them, without this line being added to or removed from collections halfway
        ' through.
        If Me.IsDeserializing Then
            Return
        End If

        ' The Contains check makes removal harmless if the old parent's collection has already
        ' dropped this line, for example when the change started from that side.
        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLines.Contains(Me) Then
            previousValue.tblOnlineApplicationLines.Remove(Me)
        End If

        If Me.tblActivity IsNot Nothing Then
            ' The Contains check avoids adding this line twice when the change was started by
            ' adding it to the new activity's collection.
            If Not Me.tblActivity.tblOnlineApplicationLines.Contains(Me) Then
                Me.tblActivity.tblOnlineApplicationLines.Add(Me)
            End If

            ' Copies the parent's key so the scalar matches the reference. This setter sees a
            ' matching navigation object, so it does not clear the reference again.
            Me.Activity = CType(Me.tblActivity.Activity, Guid?)
        ElseIf Not skipKeys Then
            Me.Activity = Nothing
        End If

        ' Keeps the tracker's "tblActivity" entry holding the first value. Example: original A,
        ' set to B, records A. Set back to A, the stored entry is A and matches the current
        ' reference, so the entry is removed as if nothing changed. A third value C after B goes
        ' to RecordOriginalValue with B as previousValue.
        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblActivity") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblActivity") Is Me.tblActivity Then
                Me.ChangeTracker.OriginalValues.Remove("tblActivity")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblActivity", previousValue)
            End If

            ' Starts tracking on a newly attached activity that is not yet tracked, so later
            ' changes on that side are recorded as well.
            If Me.tblActivity IsNot Nothing AndAlso Not Me.tblActivity.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblActivity.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblActivity for tblActivityRate, using the rate's
    ''' tblOnlineApplicationLines collection and its ActivityRate key.
    ''' </summary>
    Private Sub FixuptblActivityRate(ByVal previousValue As tblActivityRate, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLines.Contains(Me) Then
            previousValue.tblOnlineApplicationLines.Remove(Me)
        End If

        If Me.tblActivityRate IsNot Nothing Then
            If Not Me.tblActivityRate.tblOnlineApplicationLines.Contains(Me) Then
                Me.tblActivityRate.tblOnlineApplicationLines.Add(Me)
            End If

            Me.ActivityRate = CType(Me.tblActivityRate.ActivityRate, Guid?)
        ElseIf Not skipKeys Then
            Me.ActivityRate = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblActivityRate") Is Me.tblActivityRate Then
                Me.ChangeTracker.OriginalValues.Remove("tblActivityRate")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
            End If

            If Me.tblActivityRate IsNot Nothing AndAlso Not Me.tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblActivityRate.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for tblAssessment. The nullable Assessment key is cleared when the reference
    ''' becomes Nothing, unless skipKeys is True.
    ''' </summary>
    Private Sub FixuptblAssessment(ByVal previousValue As tblAssessment, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLines.Contains(Me) Then
            previousValue.tblOnlineApplicationLines.Remove(Me)
        End If

        If Me.tblAssessment IsNot Nothing Then
            If Not Me.tblAssessment.tblOnlineApplicationLines.Contains(Me) Then
                Me.tblAssessment.tblOnlineApplicationLines.Add(Me)
            End If

            Me.Assessment = CType(Me.tblAssessment.Assessment, Guid?)
        ElseIf Not skipKeys Then
            Me.Assessment = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblAssessment") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblAssessment") Is Me.tblAssessment Then
                Me.ChangeTracker.OriginalValues.Remove("tblAssessment")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblAssessment", previousValue)
            End If

            If Me.tblAssessment IsNot Nothing AndAlso Not Me.tblAssessment.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblAssessment.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the other fixups, but without a skipKeys parameter or an else branch.
    ''' BillingType is a non-nullable Guid, so clearing the reference leaves the key at its last
    ''' value.
    ''' </summary>
    Private Sub FixuptblBillingType(ByVal previousValue As tblBillingType)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLines.Contains(Me) Then
            previousValue.tblOnlineApplicationLines.Remove(Me)
        End If

        If Me.tblBillingType IsNot Nothing Then
            If Not Me.tblBillingType.tblOnlineApplicationLines.Contains(Me) Then
                Me.tblBillingType.tblOnlineApplicationLines.Add(Me)
            End If

            Me.BillingType = Me.tblBillingType.BillingType
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblBillingType") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType Then
                Me.ChangeTracker.OriginalValues.Remove("tblBillingType")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
            End If

            If Me.tblBillingType IsNot Nothing AndAlso Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblBillingType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like FixuptblBillingType: assigning a contact sets VenueContactID from ContactID, and
    ''' clearing it keeps the key. Removal from and addition to each contact's collection still
    ''' happen.
    ''' </summary>
    Private Sub FixuptblContact(ByVal previousValue As tblContact)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLines.Contains(Me) Then
            previousValue.tblOnlineApplicationLines.Remove(Me)
        End If

        If Me.tblContact IsNot Nothing Then
            If Not Me.tblContact.tblOnlineApplicationLines.Contains(Me) Then
                Me.tblContact.tblOnlineApplicationLines.Add(Me)
            End If

            Me.VenueContactID = Me.tblContact.ContactID
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblContact") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblContact") Is Me.tblContact Then
                Me.ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If

            If Me.tblContact IsNot Nothing AndAlso Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblContact.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for tblEventInterestSource. EventInterestSourceID follows the reference, and
    ''' OtherEventInterestSource is not touched.
    ''' </summary>
    Private Sub FixuptblEventInterestSource(ByVal previousValue As tblEventInterestSource, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLines.Contains(Me) Then
            previousValue.tblOnlineApplicationLines.Remove(Me)
        End If

        If Me.tblEventInterestSource IsNot Nothing Then
            If Not Me.tblEventInterestSource.tblOnlineApplicationLines.Contains(Me) Then
                Me.tblEventInterestSource.tblOnlineApplicationLines.Add(Me)
            End If

            Me.EventInterestSourceID = CType(Me.tblEventInterestSource.EventInterestSource, Guid?)
        ElseIf Not skipKeys Then
            Me.EventInterestSourceID = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblEventInterestSource") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblEventInterestSource") Is Me.tblEventInterestSource Then
                Me.ChangeTracker.OriginalValues.Remove("tblEventInterestSource")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblEventInterestSource", previousValue)
            End If

            If Me.tblEventInterestSource IsNot Nothing AndAlso Not Me.tblEventInterestSource.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblEventInterestSource.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for tblEventSchedule, copying the parent's EventSchedule value into
    ''' EventScheduleID or clearing it when the reference is cleared.
    ''' </summary>
    Private Sub FixuptblEventSchedule(ByVal previousValue As tblEventSchedule, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLines.Contains(Me) Then
            previousValue.tblOnlineApplicationLines.Remove(Me)
        End If

        If Me.tblEventSchedule IsNot Nothing Then
            If Not Me.tblEventSchedule.tblOnlineApplicationLines.Contains(Me) Then
                Me.tblEventSchedule.tblOnlineApplicationLines.Add(Me)
            End If

            Me.EventScheduleID = CType(Me.tblEventSchedule.EventSchedule, Guid?)
        ElseIf Not skipKeys Then
            Me.EventScheduleID = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblEventSchedule") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblEventSchedule") Is Me.tblEventSchedule Then
                Me.ChangeTracker.OriginalValues.Remove("tblEventSchedule")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblEventSchedule", previousValue)
            End If

            If Me.tblEventSchedule IsNot Nothing AndAlso Not Me.tblEventSchedule.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblEventSchedule.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for tblLiveProspectusActivity, copying ProspectusActivityID into the
    ''' ProspectusActivity key.
    ''' </summary>
    Private Sub FixuptblLiveProspectusActivity(ByVal previousValue As tblLiveProspectusActivity, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLines.Contains(Me) Then
            previousValue.tblOnlineApplicationLines.Remove(Me)
        End If

        If Me.tblLiveProspectusActivity IsNot Nothing Then
            If Not Me.tblLiveProspectusActivity.tblOnlineApplicationLines.Contains(Me) Then
                Me.tblLiveProspectusActivity.tblOnlineApplicationLines.Add(Me)
            End If

            Me.ProspectusActivity = CType(Me.tblLiveProspectusActivity.ProspectusActivityID, Guid?)
        ElseIf Not skipKeys Then
            Me.ProspectusActivity = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblLiveProspectusActivity") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblLiveProspectusActivity") Is Me.tblLiveProspectusActivity Then
                Me.ChangeTracker.OriginalValues.Remove("tblLiveProspectusActivity")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblLiveProspectusActivity", previousValue)
            End If

            If Me.tblLiveProspectusActivity IsNot Nothing AndAlso Not Me.tblLiveProspectusActivity.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblLiveProspectusActivity.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Has no else branch, so clearing the parent application keeps OnlineApplicationID. Assigning
    ''' one copies the key and adds this line to that application's tblOnlineApplicationLines.
    ''' </summary>
    Private Sub FixuptblOnlineApplication(ByVal previousValue As tblOnlineApplication)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLines.Contains(Me) Then
            previousValue.tblOnlineApplicationLines.Remove(Me)
        End If

        If Me.tblOnlineApplication IsNot Nothing Then
            If Not Me.tblOnlineApplication.tblOnlineApplicationLines.Contains(Me) Then
                Me.tblOnlineApplication.tblOnlineApplicationLines.Add(Me)
            End If

            Me.OnlineApplicationID = Me.tblOnlineApplication.OnlineApplicationID
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblOnlineApplication") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblOnlineApplication") Is Me.tblOnlineApplication Then
                Me.ChangeTracker.OriginalValues.Remove("tblOnlineApplication")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblOnlineApplication", previousValue)
            End If

            If Me.tblOnlineApplication IsNot Nothing AndAlso Not Me.tblOnlineApplication.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblOnlineApplication.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses tblOnlineApplicationLineByParent1RelationshipType on the relationship type rather than
    ''' a shared tblOnlineApplicationLines collection. A line using one type for both parents
    ''' therefore appears once in each of that type's two collections.
    ''' </summary>
    Private Sub FixuptblRelationshipTypeByParent1RelationshipType(ByVal previousValue As tblRelationshipType, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLineByParent1RelationshipType.Contains(Me) Then
            previousValue.tblOnlineApplicationLineByParent1RelationshipType.Remove(Me)
        End If

        If Me.tblRelationshipTypeByParent1RelationshipType IsNot Nothing Then
            If Not Me.tblRelationshipTypeByParent1RelationshipType.tblOnlineApplicationLineByParent1RelationshipType.Contains(Me) Then
                Me.tblRelationshipTypeByParent1RelationshipType.tblOnlineApplicationLineByParent1RelationshipType.Add(Me)
            End If

            Me.Parent1RelationshipType = CType(Me.tblRelationshipTypeByParent1RelationshipType.RelationshipType, Guid?)
        ElseIf Not skipKeys Then
            Me.Parent1RelationshipType = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblRelationshipTypeByParent1RelationshipType") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblRelationshipTypeByParent1RelationshipType") Is Me.tblRelationshipTypeByParent1RelationshipType Then
                Me.ChangeTracker.OriginalValues.Remove("tblRelationshipTypeByParent1RelationshipType")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblRelationshipTypeByParent1RelationshipType", previousValue)
            End If

            If Me.tblRelationshipTypeByParent1RelationshipType IsNot Nothing AndAlso Not Me.tblRelationshipTypeByParent1RelationshipType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblRelationshipTypeByParent1RelationshipType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Parent2 counterpart. It touches only the Parent2 inverse collection and the
    ''' Parent2RelationshipType key, so Parent1 links are left alone.
    ''' </summary>
    Private Sub FixuptblRelationshipTypeByParent2RelationshipType(ByVal previousValue As tblRelationshipType, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLineByParent2RelationshipType.Contains(Me) Then
            previousValue.tblOnlineApplicationLineByParent2RelationshipType.Remove(Me)
        End If

        If Me.tblRelationshipTypeByParent2RelationshipType IsNot Nothing Then
            If Not Me.tblRelationshipTypeByParent2RelationshipType.tblOnlineApplicationLineByParent2RelationshipType.Contains(Me) Then
                Me.tblRelationshipTypeByParent2RelationshipType.tblOnlineApplicationLineByParent2RelationshipType.Add(Me)
            End If

            Me.Parent2RelationshipType = CType(Me.tblRelationshipTypeByParent2RelationshipType.RelationshipType, Guid?)
        ElseIf Not skipKeys Then
            Me.Parent2RelationshipType = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblRelationshipTypeByParent2RelationshipType") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblRelationshipTypeByParent2RelationshipType") Is Me.tblRelationshipTypeByParent2RelationshipType Then
                Me.ChangeTracker.OriginalValues.Remove("tblRelationshipTypeByParent2RelationshipType")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblRelationshipTypeByParent2RelationshipType", previousValue)
            End If

            If Me.tblRelationshipTypeByParent2RelationshipType IsNot Nothing AndAlso Not Me.tblRelationshipTypeByParent2RelationshipType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblRelationshipTypeByParent2RelationshipType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for tblRemission. The nullable Remission key is cleared with the reference, and
    ''' RemissionAmt is not changed.
    ''' </summary>
    Private Sub FixuptblRemission(ByVal previousValue As tblRemission, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLines.Contains(Me) Then
            previousValue.tblOnlineApplicationLines.Remove(Me)
        End If

        If Me.tblRemission IsNot Nothing Then
            If Not Me.tblRemission.tblOnlineApplicationLines.Contains(Me) Then
                Me.tblRemission.tblOnlineApplicationLines.Add(Me)
            End If

            Me.Remission = CType(Me.tblRemission.Remission, Guid?)
        ElseIf Not skipKeys Then
            Me.Remission = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblRemission") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblRemission") Is Me.tblRemission Then
                Me.ChangeTracker.OriginalValues.Remove("tblRemission")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblRemission", previousValue)
            End If

            If Me.tblRemission IsNot Nothing AndAlso Not Me.tblRemission.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblRemission.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for tblSchool, copying SchoolID into PupilSchool.
    ''' </summary>
    Private Sub FixuptblSchool(ByVal previousValue As tblSchool, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLines.Contains(Me) Then
            previousValue.tblOnlineApplicationLines.Remove(Me)
        End If

        If Me.tblSchool IsNot Nothing Then
            If Not Me.tblSchool.tblOnlineApplicationLines.Contains(Me) Then
                Me.tblSchool.tblOnlineApplicationLines.Add(Me)
            End If

            Me.PupilSchool = CType(Me.tblSchool.SchoolID, Guid?)
        ElseIf Not skipKeys Then
            Me.PupilSchool = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblSchool") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblSchool") Is Me.tblSchool Then
                Me.ChangeTracker.OriginalValues.Remove("tblSchool")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblSchool", previousValue)
            End If

            If Me.tblSchool IsNot Nothing AndAlso Not Me.tblSchool.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblSchool.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for tblSubject, keeping the Subject key in step.
    ''' </summary>
    Private Sub FixuptblSubject(ByVal previousValue As tblSubject, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationLines.Contains(Me) Then
            previousValue.tblOnlineApplicationLines.Remove(Me)
        End If

        If Me.tblSubject IsNot Nothing Then
            If Not Me.tblSubject.tblOnlineApplicationLines.Contains(Me) Then
                Me.tblSubject.tblOnlineApplicationLines.Add(Me)
            End If

            Me.Subject = CType(Me.tblSubject.Subject, Guid?)
        ElseIf Not skipKeys Then
            Me.Subject = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblSubject") _
                    AndAlso Me.ChangeTracker.OriginalValues("tblSubject") Is Me.tblSubject Then
                Me.ChangeTracker.OriginalValues.Remove("tblSubject")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblSubject", previousValue)
            End If

            If Me.tblSubject IsNot Nothing AndAlso Not Me.tblSubject.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblSubject.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles CollectionChanged on tblEventDelegates. Added items point back at this line and,
    ''' while tracking is on, are started and recorded as additions. Removed items are unlinked and
    ''' recorded as removals. A Replace event fills both NewItems and OldItems, so both loops run:
    ''' the incoming delegate is linked and the outgoing one released.
    ''' </summary>
    Private Sub FixuptblEventDelegates(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            ' Each item is cast to tblEventDelegate by For Each, so an item of another type in the
            ' event fails with an InvalidCastException.
            For Each item As tblEventDelegate In e.NewItems
                ' The back-reference is set whether or not tracking is on, so the two ends agree
                ' even before tracking starts.
                item.tblOnlineApplicationLine = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblEventDelegates", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblEventDelegate In e.OldItems
                ' The back-reference is cleared only if it still points here. Example: a delegate
                ' moved to another line may already point at that other line when this removal is
                ' handled, and it is left alone.
                If ReferenceEquals(item.tblOnlineApplicationLine, Me) Then
                    item.tblOnlineApplicationLine = Nothing
                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblEventDelegates", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The same add and remove handling for tblGroupWaitingLists, recorded under that collection's
    ''' name.
    ''' </summary>
    Private Sub FixuptblGroupWaitingLists(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblGroupWaitingList In e.NewItems
                item.tblOnlineApplicationLine = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblGroupWaitingLists", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblGroupWaitingList In e.OldItems
                If ReferenceEquals(item.tblOnlineApplicationLine, Me) Then
                    item.tblOnlineApplicationLine = Nothing
                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupWaitingLists", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The same handling for tblOnlineApplicationAddOns. Each added add-on is linked to this line
    ''' and, while tracking is on, recorded as an addition.
    ''' </summary>
    Private Sub FixuptblOnlineApplicationAddOns(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblOnlineApplicationAddOn In e.NewItems
                item.tblOnlineApplicationLine = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationAddOns", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblOnlineApplicationAddOn In e.OldItems
                If ReferenceEquals(item.tblOnlineApplicationLine, Me) Then
                    item.tblOnlineApplicationLine = Nothing
                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationAddOns", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The same handling for tblPupilWaitingLists. A removed entry still pointing here is unlinked
    ''' and, while tracking is on, recorded as a removal.
    ''' </summary>
    Private Sub FixuptblPupilWaitingLists(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.NewItems
                item.tblOnlineApplicationLine = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.OldItems
                If ReferenceEquals(item.tblOnlineApplicationLine, Me) Then
                    item.tblOnlineApplicationLine = Nothing
                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If
    End Sub

#Region "IsDeserializing Functionality"

    ''' <summary>
    ''' A per-instance flag that subclasses can read but only this class can set. Setters and fixups
    ''' check it to hold off relationship repair while the serializer fills the object.
    ''' </summary>
    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Runs before any member is assigned, so every setter and fixup called during deserialization
    ''' sees the flag as True.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext) 'Runs before object is deserialized
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are assigned. It clears the flag and switches tracking on, so every
    ''' deserialized instance, Clone copies included, comes back with tracking enabled whatever its
    ''' setting was when serialized.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext) 'Runs after object has been deserialized
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

#End Region

End Class
End Namespace
