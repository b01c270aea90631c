' Holds one school record and keeps its Guid keys, its references to parent records and its child
' collections in step with each other, while a change tracker records what changed. Each scalar
' setter ignores an equal value, records the old value through ChangeTracker, then raises
' PropertyChanged, which also moves the tracker to Modified. Setting a parent reference runs a
' matching Fixup method: it moves the school between the parents' collections, copies the parent's
' key into the foreign-key property and records the previous reference. Adding to or removing from
' a child collection fires CollectionChanged, whose handler points each child back at this school.
' While deserializing, IsDeserializing switches every fixup off; tracking is switched on once
' deserialization ends, and a move of the tracker to Deleted detaches the school from all related
' records.
Imports System.Data.Entity
Imports System.Linq
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.IO
Imports System.ServiceModel
Imports Tortenix.Manager.DataObject
Imports System.Data.Common
Imports System.Runtime.Serialization
Imports System.Runtime.CompilerServices
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports Tortenix.Manager.DataObject.Enums

Namespace Models


    ''' <summary>
    ''' IsReference on the data contract makes DataContractSerializer write each object once and
    ''' refer to it by id afterwards, so the cycles here (school to contact and back, school to
    ''' child and back) serialize without endless recursion. The KnownType list names every related
    ''' type that can appear in a school's graph. IRecordCard gives a display name, key and archive
    ''' flag, and IObjectWithChangeTracker lets callers handle keys, parent types and child
    ''' collections without knowing the concrete class.
    ''' </summary>
    <Serializable()>
    <DataContract([IsReference]:=True)>
    <KnownType(GetType(tblAllocHour))>
    <KnownType(GetType(tblArea))>
    <KnownType(GetType(tblDepartment))>
    <KnownType(GetType(tblFunding))>
    <KnownType(GetType(tblGovComposition))>
    <KnownType(GetType(tblGovMeeting))>
    <KnownType(GetType(tblLiveProspectu))>
    <KnownType(GetType(tblProvisionType))>
    <KnownType(GetType(tblPupilSchool))>
    <KnownType(GetType(tblSchoolType))>
    <KnownType(GetType(tblSchoolBilling))>
    <KnownType(GetType(tblGovAppointment))>
    <KnownType(GetType(tblEventGroupBooking))>
    <KnownType(GetType(tblContact))>
    <KnownType(GetType(tblGovApplication))>
    <KnownType(GetType(tblOfstedInspection))>
    <KnownType(GetType(tblCommittee))>
    <KnownType(GetType(tblGovPosComposition))>
    <KnownType(GetType(tblOnlineApplicationLine))>
    <KnownType(GetType(tblDLInvoiceLine))>
    Public Class tblSchool
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' The school's key, and also the key of its own contact in tblContactBySchoolID: the
        ''' SchoolID setter and FixuptblContactBySchoolID both work to keep the two equal.
        ''' </summary>
        Private _schoolID As Guid
        Private _dFENumber As String
        Private _financialCode As String
        Private _billingMethod As String
        Private _pupilCount As Integer
        Private _area As Guid
        Private _department As Guid
        Private _funding As Guid
        Private _schoolType As Guid
        ''' <summary>
        ''' The Nullable(Of Guid) keys mark optional parents. When their reference is set to Nothing
        ''' the fixup also sets the key to Nothing, whereas the plain Guid keys such as _area keep
        ''' their last value after their reference is cleared.
        ''' </summary>
        Private _allocHoursPlan As Nullable(Of Guid)
        Private _allocatedHours As Single
        Private _provisionType As Guid
        Private _primaryContactID As Nullable(Of Guid)
        Private _secondaryContactID As Nullable(Of Guid)
        Private _prospectusID As Nullable(Of Guid)
        Private _thirdContactID As Nullable(Of Guid)
        Private _sLAAgreedDate As Nullable(Of DateTime)
        Private _archive As Boolean
        ''' <summary>
        ''' Each single reference below pairs with one key field above (tblArea with _area,
        ''' tblContactByPrimaryContactID with _primaryContactID, and so on); a setter on either side
        ''' adjusts the other.
        ''' </summary>
        Private _tblAllocHour As tblAllocHour
        Private _tblArea As tblArea
        Private _tblDepartment As tblDepartment
        Private _tblFunding As tblFunding
        ''' <summary>
        ''' The collections start as Nothing and are built on first read by their property getters,
        ''' which also attach the CollectionChanged fixup handler, so code in this class reads them
        ''' only through the properties.
        ''' </summary>
        Private _tblGovCompositions As TrackableCollection(Of tblGovComposition)
        Private _tblGovMeetings As TrackableCollection(Of tblGovMeeting)
        Private _tblLiveProspectu As tblLiveProspectu
        Private _tblProvisionType As tblProvisionType
        Private _tblPupilSchools As TrackableCollection(Of tblPupilSchool)
        Private _tblSchoolType As tblSchoolType
        Private _tblSchoolBillings As TrackableCollection(Of tblSchoolBilling)
        Private _tblGovAppointments As TrackableCollection(Of tblGovAppointment)
        Private _tblEventGroupBookings As TrackableCollection(Of tblEventGroupBooking)
        Private _tblContactBySchoolID As tblContact
        Private _tblContactByPrimaryContactID As tblContact
        Private _tblContactBySecondaryContactID As tblContact
        Private _tblContactByThirdContactID As tblContact
        Private _tblGovApplicationBySchoolID As TrackableCollection(Of tblGovApplication)
        Private _tblGovApplicationByReferredToSchoolID As TrackableCollection(Of tblGovApplication)
        Private _tblOfstedInspections As TrackableCollection(Of tblOfstedInspection)
        Private _tblCommittees As TrackableCollection(Of tblCommittee)
        Private _tblGovPosCompositions As TrackableCollection(Of tblGovPosComposition)
        Private _tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)
        Private _tblDLInvoiceLines As TrackableCollection(Of tblDLInvoiceLine)
        ''' <summary>
        ''' NonSerialized keeps the tracker out of field-based serialization of this Serializable
        ''' class; DataContract serialization still carries it, because it goes through the
        ''' ChangeTracker property, which is marked DataMember.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        ''' <summary>
        ''' Set only by the OnDeserializing and OnDeserialized callbacks; while True, every Fixup
        ''' method returns at once and the key setters leave references alone.
        ''' </summary>
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' A new school gets a fresh key and its own contact record. Most of the assignments below
        ''' go through the tracked setters, so each one that really changes a value records an
        ''' original value and calls OnPropertyChanged, which leaves an Added or Deleted tracker
        ''' state as it is and otherwise sets Modified.
        ''' </summary>
        Public Sub New()

            ' Set before the contact is built so the contact can be given the same key two lines
            ' below.
            Me.SchoolID = Guid.NewGuid

            Me.Area = Guid.Empty
            Me.Department = Guid.Empty
            Me.Funding = Guid.Empty

            ' A new field holds Nothing, and Object.Equals(Nothing, "") is False, so this
            ' assignment and the next two really run their setters and replace Nothing with a
            ' value.
            Me.DFENumber = ""
            Me.FinancialCode = ""
            Me.BillingMethod = "E"
            ' Here and for the Guid.Empty, Nothing and zero assignments around it the value equals
            ' the field's default, so each setter's equality check returns early: no original
            ' value, no event.
            Me.PupilCount = 0

            Me.SchoolType = Guid.Empty
            Me.AllocHoursPlan = Nothing
            Me.AllocatedHours = 0
            Me.ProvisionType = Guid.Empty
            Me.CompositionTotal = 0
            Me.CurrentAppointmentTotal = 0

            ' Assigning the contact runs FixuptblContactBySchoolID, which points the contact's
            ' tblSchoolBySchoolID at this school and copies the contact's ContactID into SchoolID;
            ' the next line then writes SchoolID back into the contact so both carry one key.
            Me.tblContactBySchoolID = New tblContact
            ' Must stay after the contact is attached: if SchoolID were later changed to a value
            ' the contact does not carry, the SchoolID setter would drop the contact and
            ' RecordCardDsc would fall back to "".
            Me.tblContactBySchoolID.ContactID = Me.SchoolID
            Me.tblContactBySchoolID.ContactCategory = 8

            Me.SLAAgreedDate = Nothing

        End Sub
        ''' <summary>
        ''' The name is read from the school's own contact. If tblContactBySchoolID is Nothing, this
        ''' is "". That happens after ClearNavigationProperties, or after SchoolID has been changed
        ''' to a key that contact does not carry.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                If Me.tblContactBySchoolID Is Nothing Then Return ""
                Return Me.tblContactBySchoolID.ContactName
            End Get
        End Property

        ''' <summary>
        ''' Returns the same Guid as EntityKey; RecordCardIDColumnName below names the property that
        ''' holds it, so a caller can pair the name with the value.
        ''' </summary>
        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.SchoolID
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "SchoolID"
            End Get
        End Property

        ''' <summary>
        ''' GetArchive and SetArchive go through the Archive property rather than the field, so
        ''' SetArchive records an original value and marks the tracker Modified when the flag really
        ''' changes.
        ''' </summary>
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function

        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub
        ''' <summary>
        ''' Nothing is removed here. If MarkAsDeleted moves the tracker to Deleted,
        ''' HandleObjectStateChanging runs and ClearNavigationProperties detaches the school from
        ''' every parent and child.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub

        'Support for "self-serve"
        <DataMember()>
        Public Property CompositionTotal() As Integer

        <DataMember()>
        Public Property CurrentAppointmentTotal As Integer

        ''' <summary>
        ''' Reads the field directly, so it returns the same value as SchoolID without going through
        ''' the property.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _schoolID
        End Function
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "School"
        End Function

        ''' <summary>
        ''' Builds a new list on each call, so a caller may change it freely. It names the 17
        ''' tracked primitive properties, that is all of them except the key SchoolID, in
        ''' declaration order.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim DataboundProperties As New List(Of String)

            DataboundProperties.Add("DFENumber")
            DataboundProperties.Add("FinancialCode")
            DataboundProperties.Add("BillingMethod")
            DataboundProperties.Add("PupilCount")
            DataboundProperties.Add("Area")
            DataboundProperties.Add("Department")
            DataboundProperties.Add("Funding")
            DataboundProperties.Add("SchoolType")
            DataboundProperties.Add("AllocHoursPlan")
            DataboundProperties.Add("AllocatedHours")
            DataboundProperties.Add("ProvisionType")
            DataboundProperties.Add("PrimaryContactID")
            DataboundProperties.Add("SecondaryContactID")
            DataboundProperties.Add("ProspectusID")
            DataboundProperties.Add("ThirdContactID")
            DataboundProperties.Add("SLAAgreedDate")
            DataboundProperties.Add("Archive")

            Return DataboundProperties

        End Function

        ''' <summary>
        ''' Maps a foreign-key property name to the type of the record it points at. ToLower makes
        ''' the match ignore case: "PrimaryContactID" becomes "primarycontactid" and yields
        ''' tblContact. A Nothing argument throws a NullReferenceException at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "allochoursplan"
                    Return GetType(tblAllocHour)
                Case "area"
                    Return GetType(tblArea)
                Case "department"
                    Return GetType(tblDepartment)
                Case "funding"
                    Return GetType(tblFunding)
                Case "prospectusid"
                    Return GetType(tblLiveProspectu)
                Case "provisiontype"
                    Return GetType(tblProvisionType)
                Case "schooltype"
                    Return GetType(tblSchoolType)
                ' SchoolID is listed as a foreign key as well as the key, because it also points
                ' at the school's own contact; together with the three contact IDs, four names map
                ' to tblContact.
                Case "schoolid"
                    Return GetType(tblContact)
                Case "primarycontactid"
                    Return GetType(tblContact)
                Case "secondarycontactid"
                    Return GetType(tblContact)
                Case "thirdcontactid"
                    Return GetType(tblContact)
                ' Any name not in the list, including the non-key properties from
                ' GetDataboundProperties such as "DFENumber", gives Nothing.
                Case Else
                    Return Nothing
            End Select
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblSchools"
        End Function

        ''' <summary>
        ''' Puts a child into the collection that holds its type and returns True, or returns False
        ''' for a type with no collection. Adding fires the collection's CollectionChanged handler,
        ''' which sets the child's back-reference to this school.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' Select Case compares Type objects for equality, so only the exact runtime type
            ' matches; an instance of a class derived from one of these types falls to Case Else
            ' and returns False. A Nothing Entity throws at GetType.
            Select Case Entity.GetType
                Case GetType(tblGovComposition)
                    Me.tblGovCompositions.Add(DirectCast(Entity, tblGovComposition))
                    Return True
                Case GetType(tblGovMeeting)
                    Me.tblGovMeetings.Add(DirectCast(Entity, tblGovMeeting))
                    Return True
                Case GetType(tblPupilSchool)
                    Me.tblPupilSchools.Add(DirectCast(Entity, tblPupilSchool))
                    Return True
                Case GetType(tblSchoolBilling)
                    Me.tblSchoolBillings.Add(DirectCast(Entity, tblSchoolBilling))
                    Return True
                Case GetType(tblGovAppointment)
                    Me.tblGovAppointments.Add(DirectCast(Entity, tblGovAppointment))
                    Return True
                Case GetType(tblEventGroupBooking)
                    Me.tblEventGroupBookings.Add(DirectCast(Entity, tblEventGroupBooking))
                    Return True
                Case GetType(tblGovApplication)
                    Me.tblGovApplicationBySchoolID.Add(DirectCast(Entity, tblGovApplication))
                    Return True
                Case GetType(tblGovApplication)
                    Me.tblGovApplicationByReferredToSchoolID.Add(DirectCast(Entity, tblGovApplication))
                    Return True
                Case GetType(tblOfstedInspection)
                    Me.tblOfstedInspections.Add(DirectCast(Entity, tblOfstedInspection))
                    Return True
                Case GetType(tblCommittee)
                    Me.tblCommittees.Add(DirectCast(Entity, tblCommittee))
                    Return True
                Case GetType(tblGovPosComposition)
                    Me.tblGovPosCompositions.Add(DirectCast(Entity, tblGovPosComposition))
                    Return True
                Case GetType(tblOnlineApplicationLine)
                    Me.tblOnlineApplicationLines.Add(DirectCast(Entity, tblOnlineApplicationLine))
                    Return True
                Case GetType(tblDLInvoiceLine)
                    Me.tblDLInvoiceLines.Add(DirectCast(Entity, tblDLInvoiceLine))
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Mirrors AddEntityToCollection. The result only tells whether the type is handled: each
        ''' known type returns True whether or not the entity was actually in its collection.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Select Case Entity.GetType
                Case GetType(tblGovComposition)
                    Me.tblGovCompositions.Remove(DirectCast(Entity, tblGovComposition))
                    Return True
                Case GetType(tblGovMeeting)
                    Me.tblGovMeetings.Remove(DirectCast(Entity, tblGovMeeting))
                    Return True
                Case GetType(tblPupilSchool)
                    Me.tblPupilSchools.Remove(DirectCast(Entity, tblPupilSchool))
                    Return True
                Case GetType(tblSchoolBilling)
                    Me.tblSchoolBillings.Remove(DirectCast(Entity, tblSchoolBilling))
                    Return True
                Case GetType(tblGovAppointment)
                    Me.tblGovAppointments.Remove(DirectCast(Entity, tblGovAppointment))
                    Return True
                Case GetType(tblEventGroupBooking)
                    Me.tblEventGroupBookings.Remove(DirectCast(Entity, tblEventGroupBooking))
                    Return True
                ' A tblGovApplication can sit in either application collection, or in both, so it
                ' is removed from both here.
                Case GetType(tblGovApplication)
                    Me.tblGovApplicationBySchoolID.Remove(DirectCast(Entity, tblGovApplication))
                    Me.tblGovApplicationByReferredToSchoolID.Remove(DirectCast(Entity, tblGovApplication))
                    Return True
                Case GetType(tblGovApplication)
                    Me.tblGovApplicationByReferredToSchoolID.Remove(DirectCast(Entity, tblGovApplication))
                    Return True
                Case GetType(tblOfstedInspection)
                    Me.tblOfstedInspections.Remove(DirectCast(Entity, tblOfstedInspection))
                    Return True
                Case GetType(tblCommittee)
                    Me.tblCommittees.Remove(DirectCast(Entity, tblCommittee))
                    Return True
                Case GetType(tblGovPosComposition)
                    Me.tblGovPosCompositions.Remove(DirectCast(Entity, tblGovPosComposition))
                    Return True
                Case GetType(tblOnlineApplicationLine)
                    Me.tblOnlineApplicationLines.Remove(DirectCast(Entity, tblOnlineApplicationLine))
                    Return True
                Case GetType(tblDLInvoiceLine)
                    Me.tblDLInvoiceLines.Remove(DirectCast(Entity, tblDLInvoiceLine))
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing this object with DataContractSerializer and reading it
        ''' back. Because of IsReference, the whole reachable graph is copied too: a school with
        ''' three tblPupilSchools yields a new school plus three new pupil-school objects. The
        ''' copy's OnDeserializedMethod switches its tracking on.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim Serializer As New DataContractSerializer(GetType(tblSchool))
            Using ms As New MemoryStream
                Serializer.WriteObject(ms, Me)
                ' WriteObject leaves the stream positioned at its end; without rewinding,
                ' ReadObject would find no data and fail.
                ms.Position = 0
                Return DirectCast(Serializer.ReadObject(ms), tblSchool)
            End Using
        End Function

#Region "Primitive Properties"

        ''' <summary>
        ''' The key setter records no original value, unlike the other setters. It may change the
        ''' key only while tracking is off or the school is in the Added state; otherwise it throws.
        ''' </summary>
        <DataMember()>
        Public Property SchoolID() As Guid
            Get
                Return _schoolID
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_schoolID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'SchoolID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    If Not IsDeserializing Then
                        ' Unless deserializing, a school contact carrying another ContactID is
                        ' dropped, so the shared-key rule cannot silently break.
                        ' FixuptblContactBySchoolID, run with the reference already Nothing, only
                        ' clears the old contact's back-reference and leaves SchoolID alone.
                        If tblContactBySchoolID IsNot Nothing AndAlso Not Object.Equals(tblContactBySchoolID.ContactID, value) Then
                            tblContactBySchoolID = Nothing
                        End If
                    End If
                    _schoolID = value
                    OnPropertyChanged("SchoolID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Pattern for every tracked scalar below: an equal value is ignored; otherwise the old
        ''' value is handed to RecordOriginalValue before the field is overwritten, and
        ''' OnPropertyChanged then updates the tracker state and notifies listeners.
        ''' </summary>
        <DataMember()>
        Public Property DFENumber() As String
            Get
                Return _dFENumber
            End Get
            Set(ByVal value As String)
                ' Object.Equals on strings is an ordinal, case-sensitive match, so changing "abc"
                ' to "ABC" counts as a change and is recorded.
                If Not Object.Equals(_dFENumber, value) Then
                    ChangeTracker.RecordOriginalValue("DFENumber", _dFENumber)
                    _dFENumber = value
                    OnPropertyChanged("DFENumber")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property FinancialCode() As String
            Get
                Return _financialCode
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_financialCode, value) Then
                    ChangeTracker.RecordOriginalValue("FinancialCode", _financialCode)
                    _financialCode = value
                    OnPropertyChanged("FinancialCode")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property BillingMethod() As String
            Get
                Return _billingMethod
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_billingMethod, value) Then
                    ChangeTracker.RecordOriginalValue("BillingMethod", _billingMethod)
                    _billingMethod = value
                    OnPropertyChanged("BillingMethod")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PupilCount() As Integer
            Get
                Return _pupilCount
            End Get
            Set(ByVal value As Integer)
                ' The boxed integers compare by value. No range check exists, so a negative count
                ' is stored and recorded like any other.
                If Not Object.Equals(_pupilCount, value) Then
                    ChangeTracker.RecordOriginalValue("PupilCount", _pupilCount)
                    _pupilCount = value
                    OnPropertyChanged("PupilCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Example for the required-parent keys: if tblArea is loaded with Area A and this property
        ''' is set to B, the old value A is recorded, tblArea is set to Nothing (FixuptblArea
        ''' removes the school from A's tblSchools and leaves this key alone), and then the field
        ''' becomes B.
        ''' </summary>
        <DataMember()>
        Public Property Area() As Guid
            Get
                Return _area
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_area, value) Then
                    ChangeTracker.RecordOriginalValue("Area", _area)
                    If Not IsDeserializing Then
                        ' Only a loaded reference whose key differs is dropped; a matching one is
                        ' kept, so FixuptblArea, which assigns this property from the loaded area,
                        ' passes this check without clearing its own reference.
                        If Me.tblArea IsNot Nothing AndAlso Not Object.Equals(Me.tblArea.Area, value) Then
                            Me.tblArea = Nothing
                        End If
                    End If
                    _area = value
                    OnPropertyChanged("Area")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Department() As Guid
            Get
                Return _department
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_department, value) Then
                    ChangeTracker.RecordOriginalValue("Department", _department)
                    If Not IsDeserializing Then
                        If Me.tblDepartment IsNot Nothing AndAlso Not Object.Equals(Me.tblDepartment.Department, value) Then
                            Me.tblDepartment = Nothing
                        End If
                    End If
                    _department = value
                    OnPropertyChanged("Department")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Funding() As Guid
            Get
                Return _funding
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_funding, value) Then
                    ChangeTracker.RecordOriginalValue("Funding", _funding)
                    If Not IsDeserializing Then
                        If Me.tblFunding IsNot Nothing AndAlso Not Object.Equals(Me.tblFunding.Funding, value) Then
                            Me.tblFunding = Nothing
                        End If
                    End If
                    _funding = value
                    OnPropertyChanged("Funding")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property SchoolType() As Guid
            Get
                Return _schoolType
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_schoolType, value) Then
                    ChangeTracker.RecordOriginalValue("SchoolType", _schoolType)
                    If Not IsDeserializing Then
                        If Me.tblSchoolType IsNot Nothing AndAlso Not Object.Equals(Me.tblSchoolType.SchoolType, value) Then
                            Me.tblSchoolType = Nothing
                        End If
                    End If
                    _schoolType = value
                    OnPropertyChanged("SchoolType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' For an optional parent, clearing a mismatched reference re-enters this setter: set X
        ''' while tblAllocHour holds Y, and FixuptblAllocHour sets AllocHoursPlan to Nothing
        ''' (recording Y and raising an event) before the outer call stores X and raises a second
        ''' event. Listeners therefore see Nothing first, then X.
        ''' </summary>
        <DataMember()>
        Public Property AllocHoursPlan() As Nullable(Of Guid)
            Get
                Return _allocHoursPlan
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If Not Object.Equals(_allocHoursPlan, value) Then
                    ChangeTracker.RecordOriginalValue("AllocHoursPlan", _allocHoursPlan)
                    If Not IsDeserializing Then
                        If Me.tblAllocHour IsNot Nothing AndAlso Not Object.Equals(Me.tblAllocHour.AllocHoursPlan, value) Then
                            Me.tblAllocHour = Nothing
                        End If
                    End If
                    _allocHoursPlan = value
                    OnPropertyChanged("AllocHoursPlan")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property AllocatedHours() As Single
            Get
                Return _allocatedHours
            End Get
            Set(ByVal value As Single)
                ' Object.Equals on boxed Singles calls Single.Equals, which treats NaN as equal to
                ' NaN and 0.0 as equal to -0.0, so assigning either pair leaves the tracker
                ' untouched.
                If Not Object.Equals(_allocatedHours, value) Then
                    ChangeTracker.RecordOriginalValue("AllocatedHours", _allocatedHours)
                    _allocatedHours = value
                    OnPropertyChanged("AllocatedHours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ProvisionType() As Guid
            Get
                Return _provisionType
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_provisionType, value) Then
                    ChangeTracker.RecordOriginalValue("ProvisionType", _provisionType)
                    If Not IsDeserializing Then
                        If Me.tblProvisionType IsNot Nothing AndAlso Not Object.Equals(Me.tblProvisionType.ProvisionType, value) Then
                            Me.tblProvisionType = Nothing
                        End If
                    End If
                    _provisionType = value
                    OnPropertyChanged("ProvisionType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The three contact-ID setters behave like AllocHoursPlan: a loaded contact with another
        ''' ContactID is detached, and its fixup briefly sets the key to Nothing before the new
        ''' value is stored.
        ''' </summary>
        <DataMember()>
        Public Property PrimaryContactID() As Nullable(Of Guid)
            Get
                Return _primaryContactID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If Not Object.Equals(_primaryContactID, value) Then
                    ChangeTracker.RecordOriginalValue("PrimaryContactID", _primaryContactID)
                    If Not IsDeserializing Then
                        If tblContactByPrimaryContactID IsNot Nothing AndAlso Not Object.Equals(tblContactByPrimaryContactID.ContactID, value) Then
                            tblContactByPrimaryContactID = Nothing
                        End If
                    End If
                    _primaryContactID = value
                    OnPropertyChanged("PrimaryContactID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property SecondaryContactID() As Nullable(Of Guid)
            Get
                Return _secondaryContactID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If Not Object.Equals(_secondaryContactID, value) Then
                    ChangeTracker.RecordOriginalValue("SecondaryContactID", _secondaryContactID)
                    If Not IsDeserializing Then
                        If tblContactBySecondaryContactID IsNot Nothing AndAlso Not Object.Equals(tblContactBySecondaryContactID.ContactID, value) Then
                            tblContactBySecondaryContactID = Nothing
                        End If
                    End If
                    _secondaryContactID = value
                    OnPropertyChanged("SecondaryContactID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ProspectusID follows the same optional-parent pattern, paired with tblLiveProspectu and
        ''' its tblSchools collection.
        ''' </summary>
        <DataMember()>
        Public Property ProspectusID() As Nullable(Of Guid)
            Get
                Return _prospectusID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If Not Object.Equals(_prospectusID, value) Then
                    ChangeTracker.RecordOriginalValue("ProspectusID", _prospectusID)
                    If Not IsDeserializing Then
                        If Me.tblLiveProspectu IsNot Nothing AndAlso Not Object.Equals(Me.tblLiveProspectu.ProspectusID, value) Then
                            Me.tblLiveProspectu = Nothing
                        End If
                    End If
                    _prospectusID = value
                    OnPropertyChanged("ProspectusID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ThirdContactID() As Nullable(Of Guid)
            Get
                Return _thirdContactID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If Not Object.Equals(_thirdContactID, value) Then
                    ChangeTracker.RecordOriginalValue("ThirdContactID", _thirdContactID)
                    If Not IsDeserializing Then
                        If tblContactByThirdContactID IsNot Nothing AndAlso Not Object.Equals(tblContactByThirdContactID.ContactID, value) Then
                            tblContactByThirdContactID = Nothing
                        End If
                    End If
                    _thirdContactID = value
                    OnPropertyChanged("ThirdContactID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property SLAAgreedDate() As Nullable(Of DateTime)
            Get
                Return _sLAAgreedDate
            End Get
            Set(ByVal value As Nullable(Of DateTime))
                If Not Object.Equals(_sLAAgreedDate, value) Then
                    ChangeTracker.RecordOriginalValue("SLAAgreedDate", _sLAAgreedDate)
                    _sLAAgreedDate = value
                    OnPropertyChanged("SLAAgreedDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Archive is the only flag written through IRecordCard.SetArchive; its change is tracked
        ''' like any other scalar.
        ''' </summary>
        <DataMember()>
        Public Property Archive() As Boolean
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

#End Region

#Region "Navigation Properties"

        ''' <summary>
        ''' Reference setters compare by identity (IsNot), so assigning another object with the same
        ''' key still counts as a change and runs the fixup.
        ''' </summary>
        <DataMember()>
        Public Property tblAllocHour() As tblAllocHour
            Get
                Return _tblAllocHour
            End Get
            Set(ByVal value As tblAllocHour)
                If _tblAllocHour IsNot value Then
                    Dim previousValue As tblAllocHour = _tblAllocHour
                    ' The new reference is stored before the fixup runs, because the fixup reads
                    ' Me.tblAllocHour as the new parent and receives only the old one as an
                    ' argument.
                    _tblAllocHour = value
                    FixuptblAllocHour(previousValue)
                    ' OnNavigationPropertyChanged does not touch the tracker state. The state
                    ' moves to Modified only if the fixup changed the key property; swapping in a
                    ' different object that carries the same key leaves the state as it was.
                    OnNavigationPropertyChanged("tblAllocHour")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblArea() As tblArea
            Get
                Return _tblArea
            End Get
            Set(ByVal value As tblArea)
                If _tblArea IsNot value Then
                    Dim previousValue As tblArea = _tblArea
                    _tblArea = value
                    FixuptblArea(previousValue)
                    OnNavigationPropertyChanged("tblArea")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblDepartment() As tblDepartment
            Get
                Return _tblDepartment
            End Get
            Set(ByVal value As tblDepartment)
                If _tblDepartment IsNot value Then
                    Dim previousValue As tblDepartment = _tblDepartment
                    _tblDepartment = value
                    FixuptblDepartment(previousValue)
                    OnNavigationPropertyChanged("tblDepartment")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblFunding() As tblFunding
            Get
                Return _tblFunding
            End Get
            Set(ByVal value As tblFunding)
                If _tblFunding IsNot value Then
                    Dim previousValue As tblFunding = _tblFunding
                    _tblFunding = value
                    FixuptblFunding(previousValue)
                    OnNavigationPropertyChanged("tblFunding")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Collection pattern for every child collection below: the getter builds an empty
        ''' collection and attaches the fixup handler on first read, so it never returns Nothing.
        ''' </summary>
        <DataMember()>
        Public Property tblGovCompositions() As TrackableCollection(Of tblGovComposition)
            Get
                If _tblGovCompositions Is Nothing Then
                    _tblGovCompositions = New TrackableCollection(Of tblGovComposition)
                    AddHandler _tblGovCompositions.CollectionChanged, AddressOf FixuptblGovCompositions
                End If
                Return _tblGovCompositions
            End Get
            Set(ByVal value As TrackableCollection(Of tblGovComposition))
                If Not ReferenceEquals(_tblGovCompositions, value) Then
                    ' Once tracking is on, the collection instance may not be replaced, only
                    ' edited, so every addition and removal passes through the fixup handler and
                    ' is recorded.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' The handler is taken off the old collection before the swap, so later edits
                    ' to the old instance no longer touch this school; the ReferenceEquals check
                    ' above keeps the same instance from being subscribed twice and fixed up
                    ' twice. Assigning Nothing is allowed, and the next read builds a fresh empty
                    ' collection.
                    If _tblGovCompositions IsNot Nothing Then
                        RemoveHandler _tblGovCompositions.CollectionChanged, AddressOf FixuptblGovCompositions
                    End If
                    _tblGovCompositions = value
                    If _tblGovCompositions IsNot Nothing Then
                        AddHandler _tblGovCompositions.CollectionChanged, AddressOf FixuptblGovCompositions
                    End If
                    OnNavigationPropertyChanged("tblGovCompositions")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblGovMeetings() As TrackableCollection(Of tblGovMeeting)
            Get
                If _tblGovMeetings Is Nothing Then
                    _tblGovMeetings = New TrackableCollection(Of tblGovMeeting)
                    AddHandler _tblGovMeetings.CollectionChanged, AddressOf FixuptblGovMeetings
                End If
                Return _tblGovMeetings
            End Get
            Set(ByVal value As TrackableCollection(Of tblGovMeeting))
                If Not ReferenceEquals(_tblGovMeetings, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblGovMeetings IsNot Nothing Then
                        RemoveHandler _tblGovMeetings.CollectionChanged, AddressOf FixuptblGovMeetings
                    End If
                    _tblGovMeetings = value
                    If _tblGovMeetings IsNot Nothing Then
                        AddHandler _tblGovMeetings.CollectionChanged, AddressOf FixuptblGovMeetings
                    End If
                    OnNavigationPropertyChanged("tblGovMeetings")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblLiveProspectu() As tblLiveProspectu
            Get
                Return _tblLiveProspectu
            End Get
            Set(ByVal value As tblLiveProspectu)
                If _tblLiveProspectu IsNot value Then
                    Dim previousValue As tblLiveProspectu = _tblLiveProspectu
                    _tblLiveProspectu = value
                    FixuptblLiveProspectu(previousValue)
                    OnNavigationPropertyChanged("tblLiveProspectu")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblProvisionType() As tblProvisionType
            Get
                Return _tblProvisionType
            End Get
            Set(ByVal value As tblProvisionType)
                If _tblProvisionType IsNot value Then
                    Dim previousValue As tblProvisionType = _tblProvisionType
                    _tblProvisionType = value
                    FixuptblProvisionType(previousValue)
                    OnNavigationPropertyChanged("tblProvisionType")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblPupilSchools() As TrackableCollection(Of tblPupilSchool)
            Get
                If _tblPupilSchools Is Nothing Then
                    _tblPupilSchools = New TrackableCollection(Of tblPupilSchool)
                    AddHandler _tblPupilSchools.CollectionChanged, AddressOf FixuptblPupilSchools
                End If
                Return _tblPupilSchools
            End Get
            Set(ByVal value As TrackableCollection(Of tblPupilSchool))
                If Not ReferenceEquals(_tblPupilSchools, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblPupilSchools IsNot Nothing Then
                        RemoveHandler _tblPupilSchools.CollectionChanged, AddressOf FixuptblPupilSchools
                    End If
                    _tblPupilSchools = value
                    If _tblPupilSchools IsNot Nothing Then
                        AddHandler _tblPupilSchools.CollectionChanged, AddressOf FixuptblPupilSchools
                    End If
                    OnNavigationPropertyChanged("tblPupilSchools")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblSchoolType() As tblSchoolType
            Get
                Return _tblSchoolType
            End Get
            Set(ByVal value As tblSchoolType)
                If _tblSchoolType IsNot value Then
                    Dim previousValue As tblSchoolType = _tblSchoolType
                    _tblSchoolType = value
                    FixuptblSchoolType(previousValue)
                    OnNavigationPropertyChanged("tblSchoolType")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblSchoolBillings() As TrackableCollection(Of tblSchoolBilling)
            Get
                If _tblSchoolBillings Is Nothing Then
                    _tblSchoolBillings = New TrackableCollection(Of tblSchoolBilling)
                    AddHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
                End If
                Return _tblSchoolBillings
            End Get
            Set(ByVal value As TrackableCollection(Of tblSchoolBilling))
                If Not ReferenceEquals(_tblSchoolBillings, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblSchoolBillings IsNot Nothing Then
                        RemoveHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
                    End If
                    _tblSchoolBillings = value
                    If _tblSchoolBillings IsNot Nothing Then
                        AddHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
                    End If
                    OnNavigationPropertyChanged("tblSchoolBillings")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblGovAppointments() As TrackableCollection(Of tblGovAppointment)
            Get
                If _tblGovAppointments Is Nothing Then
                    _tblGovAppointments = New TrackableCollection(Of tblGovAppointment)
                    AddHandler _tblGovAppointments.CollectionChanged, AddressOf FixuptblGovAppointments
                End If
                Return _tblGovAppointments
            End Get
            Set(ByVal value As TrackableCollection(Of tblGovAppointment))
                If Not ReferenceEquals(_tblGovAppointments, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblGovAppointments IsNot Nothing Then
                        RemoveHandler _tblGovAppointments.CollectionChanged, AddressOf FixuptblGovAppointments
                    End If
                    _tblGovAppointments = value
                    If _tblGovAppointments IsNot Nothing Then
                        AddHandler _tblGovAppointments.CollectionChanged, AddressOf FixuptblGovAppointments
                    End If
                    OnNavigationPropertyChanged("tblGovAppointments")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblEventGroupBookings() As TrackableCollection(Of tblEventGroupBooking)
            Get
                If _tblEventGroupBookings Is Nothing Then
                    _tblEventGroupBookings = New TrackableCollection(Of tblEventGroupBooking)
                    AddHandler _tblEventGroupBookings.CollectionChanged, AddressOf FixuptblEventGroupBookings
                End If
                Return _tblEventGroupBookings
            End Get
            Set(ByVal value As TrackableCollection(Of tblEventGroupBooking))
                If Not ReferenceEquals(_tblEventGroupBookings, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblEventGroupBookings IsNot Nothing Then
                        RemoveHandler _tblEventGroupBookings.CollectionChanged, AddressOf FixuptblEventGroupBookings
                    End If
                    _tblEventGroupBookings = value
                    If _tblEventGroupBookings IsNot Nothing Then
                        AddHandler _tblEventGroupBookings.CollectionChanged, AddressOf FixuptblEventGroupBookings
                    End If
                    OnNavigationPropertyChanged("tblEventGroupBookings")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The school's own contact is a one-to-one link sharing the school's key, unlike the other
        ''' three contact references, which add the school to a collection on the contact.
        ''' </summary>
        <DataMember()>
        Public Property tblContactBySchoolID() As tblContact
            Get
                Return _tblContactBySchoolID
            End Get
            Set(ByVal value As tblContact)
                If _tblContactBySchoolID IsNot value Then
                    ' While tracked and not Added, only a contact whose ContactID already equals
                    ' SchoolID, or Nothing, is accepted. This guard means the SchoolID assignment
                    ' in FixuptblContactBySchoolID never reaches the key setter's own exception.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added AndAlso value IsNot Nothing Then
                        If Not Object.Equals(SchoolID, value.ContactID) Then
                            Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
                        End If
                    End If
                    Dim previousValue As tblContact = _tblContactBySchoolID
                    _tblContactBySchoolID = value
                    FixuptblContactBySchoolID(previousValue)
                    OnNavigationPropertyChanged("tblContactBySchoolID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblContactByPrimaryContactID() As tblContact
            Get
                Return _tblContactByPrimaryContactID
            End Get
            Set(ByVal value As tblContact)
                If _tblContactByPrimaryContactID IsNot value Then
                    Dim previousValue As tblContact = _tblContactByPrimaryContactID
                    _tblContactByPrimaryContactID = value
                    FixuptblContactByPrimaryContactID(previousValue)
                    OnNavigationPropertyChanged("tblContactByPrimaryContactID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblContactBySecondaryContactID() As tblContact
            Get
                Return _tblContactBySecondaryContactID
            End Get
            Set(ByVal value As tblContact)
                If _tblContactBySecondaryContactID IsNot value Then
                    Dim previousValue As tblContact = _tblContactBySecondaryContactID
                    _tblContactBySecondaryContactID = value
                    FixuptblContactBySecondaryContactID(previousValue)
                    OnNavigationPropertyChanged("tblContactBySecondaryContactID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblContactByThirdContactID() As tblContact
            Get
                Return _tblContactByThirdContactID
            End Get
            Set(ByVal value As tblContact)
                If _tblContactByThirdContactID IsNot value Then
                    Dim previousValue As tblContact = _tblContactByThirdContactID
                    _tblContactByThirdContactID = value
                    FixuptblContactByThirdContactID(previousValue)
                    OnNavigationPropertyChanged("tblContactByThirdContactID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Both application collections hold tblGovApplication; which relation a child belongs to
        ''' is set by the handler, which assigns tblSchoolBySchoolID here and
        ''' tblSchoolByReferredToSchoolID in the next collection.
        ''' </summary>
        <DataMember()>
        Public Property tblGovApplicationBySchoolID() As TrackableCollection(Of tblGovApplication)
            Get
                If _tblGovApplicationBySchoolID Is Nothing Then
                    _tblGovApplicationBySchoolID = New TrackableCollection(Of tblGovApplication)
                    AddHandler _tblGovApplicationBySchoolID.CollectionChanged, AddressOf FixuptblGovApplicationBySchoolID
                End If
                Return _tblGovApplicationBySchoolID
            End Get
            Set(ByVal value As TrackableCollection(Of tblGovApplication))
                If Not ReferenceEquals(_tblGovApplicationBySchoolID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblGovApplicationBySchoolID IsNot Nothing Then
                        RemoveHandler _tblGovApplicationBySchoolID.CollectionChanged, AddressOf FixuptblGovApplicationBySchoolID
                    End If
                    _tblGovApplicationBySchoolID = value
                    If _tblGovApplicationBySchoolID IsNot Nothing Then
                        AddHandler _tblGovApplicationBySchoolID.CollectionChanged, AddressOf FixuptblGovApplicationBySchoolID
                    End If
                    OnNavigationPropertyChanged("tblGovApplicationBySchoolID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblGovApplicationByReferredToSchoolID() As TrackableCollection(Of tblGovApplication)
            Get
                If _tblGovApplicationByReferredToSchoolID Is Nothing Then
                    _tblGovApplicationByReferredToSchoolID = New TrackableCollection(Of tblGovApplication)
                    AddHandler _tblGovApplicationByReferredToSchoolID.CollectionChanged, AddressOf FixuptblGovApplicationByReferredToSchoolID
                End If
                Return _tblGovApplicationByReferredToSchoolID
            End Get
            Set(ByVal value As TrackableCollection(Of tblGovApplication))
                If Not ReferenceEquals(_tblGovApplicationByReferredToSchoolID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblGovApplicationByReferredToSchoolID IsNot Nothing Then
                        RemoveHandler _tblGovApplicationByReferredToSchoolID.CollectionChanged, AddressOf FixuptblGovApplicationByReferredToSchoolID
                    End If
                    _tblGovApplicationByReferredToSchoolID = value
                    If _tblGovApplicationByReferredToSchoolID IsNot Nothing Then
                        AddHandler _tblGovApplicationByReferredToSchoolID.CollectionChanged, AddressOf FixuptblGovApplicationByReferredToSchoolID
                    End If
                    OnNavigationPropertyChanged("tblGovApplicationByReferredToSchoolID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblOfstedInspections() As TrackableCollection(Of tblOfstedInspection)
            Get
                If _tblOfstedInspections Is Nothing Then
                    _tblOfstedInspections = New TrackableCollection(Of tblOfstedInspection)
                    AddHandler _tblOfstedInspections.CollectionChanged, AddressOf FixuptblOfstedInspections
                End If
                Return _tblOfstedInspections
            End Get
            Set(ByVal value As TrackableCollection(Of tblOfstedInspection))
                If Not ReferenceEquals(_tblOfstedInspections, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblOfstedInspections IsNot Nothing Then
                        RemoveHandler _tblOfstedInspections.CollectionChanged, AddressOf FixuptblOfstedInspections
                    End If
                    _tblOfstedInspections = value
                    If _tblOfstedInspections IsNot Nothing Then
                        AddHandler _tblOfstedInspections.CollectionChanged, AddressOf FixuptblOfstedInspections
                    End If
                    OnNavigationPropertyChanged("tblOfstedInspections")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblCommittees() As TrackableCollection(Of tblCommittee)
            Get
                If _tblCommittees Is Nothing Then
                    _tblCommittees = New TrackableCollection(Of tblCommittee)
                    AddHandler _tblCommittees.CollectionChanged, AddressOf FixuptblCommittees
                End If
                Return _tblCommittees
            End Get
            Set(ByVal value As TrackableCollection(Of tblCommittee))
                If Not ReferenceEquals(_tblCommittees, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblCommittees IsNot Nothing Then
                        RemoveHandler _tblCommittees.CollectionChanged, AddressOf FixuptblCommittees
                    End If
                    _tblCommittees = value
                    If _tblCommittees IsNot Nothing Then
                        AddHandler _tblCommittees.CollectionChanged, AddressOf FixuptblCommittees
                    End If
                    OnNavigationPropertyChanged("tblCommittees")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblGovPosCompositions() As TrackableCollection(Of tblGovPosComposition)
            Get
                If _tblGovPosCompositions Is Nothing Then
                    _tblGovPosCompositions = New TrackableCollection(Of tblGovPosComposition)
                    AddHandler _tblGovPosCompositions.CollectionChanged, AddressOf FixuptblGovPosCompositions
                End If
                Return _tblGovPosCompositions
            End Get
            Set(ByVal value As TrackableCollection(Of tblGovPosComposition))
                If Not ReferenceEquals(_tblGovPosCompositions, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblGovPosCompositions IsNot Nothing Then
                        RemoveHandler _tblGovPosCompositions.CollectionChanged, AddressOf FixuptblGovPosCompositions
                    End If
                    _tblGovPosCompositions = value
                    If _tblGovPosCompositions IsNot Nothing Then
                        AddHandler _tblGovPosCompositions.CollectionChanged, AddressOf FixuptblGovPosCompositions
                    End If
                    OnNavigationPropertyChanged("tblGovPosCompositions")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblOnlineApplicationLines() As TrackableCollection(Of tblOnlineApplicationLine)
            Get
                If _tblOnlineApplicationLines Is Nothing Then
                    _tblOnlineApplicationLines = New TrackableCollection(Of tblOnlineApplicationLine)
                    AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                End If
                Return _tblOnlineApplicationLines
            End Get
            Set(ByVal value As TrackableCollection(Of tblOnlineApplicationLine))
                If Not ReferenceEquals(_tblOnlineApplicationLines, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblOnlineApplicationLines IsNot Nothing Then
                        RemoveHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                    End If
                    _tblOnlineApplicationLines = value
                    If _tblOnlineApplicationLines IsNot Nothing Then
                        AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                    End If
                    OnNavigationPropertyChanged("tblOnlineApplicationLines")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblDLInvoiceLines() As TrackableCollection(Of tblDLInvoiceLine)
            Get
                If _tblDLInvoiceLines Is Nothing Then
                    _tblDLInvoiceLines = New TrackableCollection(Of tblDLInvoiceLine)
                    AddHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                End If
                Return _tblDLInvoiceLines
            End Get
            Set(ByVal value As TrackableCollection(Of tblDLInvoiceLine))
                If Not ReferenceEquals(_tblDLInvoiceLines, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDLInvoiceLines IsNot Nothing Then
                        RemoveHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                    End If
                    _tblDLInvoiceLines = value
                    If _tblDLInvoiceLines IsNot Nothing Then
                        AddHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                    End If
                    OnNavigationPropertyChanged("tblDLInvoiceLines")
                End If
            End Set
        End Property

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' The state rule for scalar changes: Added and Deleted stay as they are, and any other
        ''' state becomes Modified. Reading ChangeTracker here builds a tracker if none exists yet,
        ''' so this never meets Nothing.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Notifies listeners only; reference changes affect the tracker state only through the key
        ''' setter the fixup calls.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is Private and bound to INotifyPropertyChanged, so code outside the class must
        ''' subscribe through an INotifyPropertyChanged reference, as data binding does. RaiseEvent
        ''' with no subscribers does nothing.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Built lazily, with HandleObjectStateChanging attached on creation, so the deletion
        ''' cleanup works even for a tracker no one has set.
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
            Set(ByVal value As ObjectChangeTracker)
                ' When the tracker is replaced, for example as the serializer assigns the
                ' DataMember value, the handler moves from the old tracker to the new one, so only
                ' the current tracker's state changes reach this school. Setting Nothing leaves
                ' none; the next read builds a new one.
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
        ''' When the tracker announces Deleted as its new state, every reference and collection is
        ''' emptied, so the deleted school drops out of each parent's tblSchools and each child
        ''' loses its link to it.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Same signature as an ObjectStateChanging handler; nothing in this class subscribes it.
        ''' Once attached to another object's tracker, that object's move to Deleted marks this
        ''' school deleted as well.
        ''' </summary>
        Friend Sub HandleCascadeDelete(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                Me.MarkAsDeleted()
            End If
        End Sub

        ''' <summary>
        ''' Only the two serialization callbacks below change this flag, through the private setter.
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
        ''' The serializer calls this before filling any member, so the property setters it then
        ''' calls assign raw values and skip every fixup, keeping the references as they were
        ''' written.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Runs after all members are filled. Tracking is switched on here, so a deserialized or
        ''' cloned school records every later edit, and its collection setters throw from then on.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each assignment and Clear goes through a setter or CollectionChanged handler, so both
        ''' sides of every link are undone. Clearing the optional references also sets
        ''' AllocHoursPlan, ProspectusID and the three contact IDs to Nothing, while Area,
        ''' Department, Funding, SchoolType and ProvisionType keep their Guids.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblAllocHour = Nothing
            Me.tblArea = Nothing
            Me.tblDepartment = Nothing
            Me.tblFunding = Nothing
            ' Reading each collection through its property builds it first if needed, so Clear
            ' never meets Nothing.
            tblGovCompositions.Clear()
            tblGovMeetings.Clear()
            Me.tblLiveProspectu = Nothing
            Me.tblProvisionType = Nothing
            tblPupilSchools.Clear()
            Me.tblSchoolType = Nothing
            tblSchoolBillings.Clear()
            tblGovAppointments.Clear()
            tblEventGroupBookings.Clear()
            ' Dropping the school's own contact makes RecordCardDsc return "" from now on;
            ' SchoolID keeps its value.
            tblContactBySchoolID = Nothing
            tblContactByPrimaryContactID = Nothing
            tblContactBySecondaryContactID = Nothing
            tblContactByThirdContactID = Nothing
            tblGovApplicationBySchoolID.Clear()
            tblGovApplicationByReferredToSchoolID.Clear()
            tblOfstedInspections.Clear()
            tblCommittees.Clear()
            tblGovPosCompositions.Clear()
            tblOnlineApplicationLines.Clear()
            tblDLInvoiceLines.Clear()
        End Sub

#End Region

#Region "Association Fixup"

        ''' <summary>
        ''' Shared steps of the single-parent fixups: leave the old parent's collection, join the
        ''' new one, copy or clear the key, then record the reference change. A parent's collection
        ''' handler may call back here; the Contains checks stop the school being added twice, and
        ''' the identity check in the setter ends the loop.
        ''' </summary>
        Private Sub FixuptblAllocHour(ByVal previousValue As tblAllocHour, Optional ByVal skipKeys As Boolean = False)
            ' While deserializing, the serializer restores both ends of each link itself, so a
            ' fixup here would add duplicates or overwrite restored keys.
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblSchools.Contains(Me) Then
                previousValue.tblSchools.Remove(Me)
            End If

            ' Example: assigning an tblAllocHour whose AllocHoursPlan is P adds the school to its
            ' tblSchools and sets AllocHoursPlan to P. The only call in this class passes no
            ' skipKeys, so clearing the reference also clears the key.
            If Me.tblAllocHour IsNot Nothing Then
                If Not Me.tblAllocHour.tblSchools.Contains(Me) Then
                    Me.tblAllocHour.tblSchools.Add(Me)
                End If
                AllocHoursPlan = Me.tblAllocHour.AllocHoursPlan
            ElseIf Not skipKeys Then
                AllocHoursPlan = Nothing
            End If

            ' Untracked, no original value is kept. Tracked, a return to the recorded original
            ' cancels the entry: change A to B and A is recorded; change back to A and the stored
            ' original is A, so the entry is removed and no reference change remains.
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblAllocHour") AndAlso ChangeTracker.OriginalValues("tblAllocHour") Is Me.tblAllocHour Then
                    ChangeTracker.OriginalValues.Remove("tblAllocHour")
                Else
                    ChangeTracker.RecordOriginalValue("tblAllocHour", previousValue)
                End If
                ' A parent attached to a tracked school is made tracked too, so its own later
                ' changes are recorded.
                If Me.tblAllocHour IsNot Nothing AndAlso Not Me.tblAllocHour.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblAllocHour.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Area is a required Guid, so there is no Else branch: clearing tblArea leaves Area
        ''' unchanged. The same holds for the Department, Funding, ProvisionType and SchoolType
        ''' fixups below.
        ''' </summary>
        Private Sub FixuptblArea(ByVal previousValue As tblArea)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblSchools.Contains(Me) Then
                previousValue.tblSchools.Remove(Me)
            End If

            If Me.tblArea IsNot Nothing Then
                If Not Me.tblArea.tblSchools.Contains(Me) Then
                    Me.tblArea.tblSchools.Add(Me)
                End If
                Area = Me.tblArea.Area
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblArea") AndAlso ChangeTracker.OriginalValues("tblArea") Is Me.tblArea Then
                    ChangeTracker.OriginalValues.Remove("tblArea")
                Else
                    ChangeTracker.RecordOriginalValue("tblArea", previousValue)
                End If
                If Me.tblArea IsNot Nothing AndAlso Not Me.tblArea.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblArea.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblDepartment(ByVal previousValue As tblDepartment)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblSchools.Contains(Me) Then
                previousValue.tblSchools.Remove(Me)
            End If

            If Me.tblDepartment IsNot Nothing Then
                If Not Me.tblDepartment.tblSchools.Contains(Me) Then
                    Me.tblDepartment.tblSchools.Add(Me)
                End If
                Department = Me.tblDepartment.Department
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is Me.tblDepartment Then
                    ChangeTracker.OriginalValues.Remove("tblDepartment")
                Else
                    ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
                End If
                If Me.tblDepartment IsNot Nothing AndAlso Not Me.tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblDepartment.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblFunding(ByVal previousValue As tblFunding)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblSchools.Contains(Me) Then
                previousValue.tblSchools.Remove(Me)
            End If

            If Me.tblFunding IsNot Nothing Then
                If Not Me.tblFunding.tblSchools.Contains(Me) Then
                    Me.tblFunding.tblSchools.Add(Me)
                End If
                Funding = Me.tblFunding.Funding
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso ChangeTracker.OriginalValues("tblFunding") Is Me.tblFunding Then
                    ChangeTracker.OriginalValues.Remove("tblFunding")
                Else
                    ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
                End If
                If Me.tblFunding IsNot Nothing AndAlso Not Me.tblFunding.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblFunding.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblLiveProspectu(ByVal previousValue As tblLiveProspectu, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblSchools.Contains(Me) Then
                previousValue.tblSchools.Remove(Me)
            End If

            If Me.tblLiveProspectu IsNot Nothing Then
                If Not Me.tblLiveProspectu.tblSchools.Contains(Me) Then
                    Me.tblLiveProspectu.tblSchools.Add(Me)
                End If
                ProspectusID = Me.tblLiveProspectu.ProspectusID
            ElseIf Not skipKeys Then
                ProspectusID = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblLiveProspectu") AndAlso ChangeTracker.OriginalValues("tblLiveProspectu") Is Me.tblLiveProspectu Then
                    ChangeTracker.OriginalValues.Remove("tblLiveProspectu")
                Else
                    ChangeTracker.RecordOriginalValue("tblLiveProspectu", previousValue)
                End If
                If Me.tblLiveProspectu IsNot Nothing AndAlso Not Me.tblLiveProspectu.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblLiveProspectu.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblProvisionType(ByVal previousValue As tblProvisionType)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblSchools.Contains(Me) Then
                previousValue.tblSchools.Remove(Me)
            End If

            If Me.tblProvisionType IsNot Nothing Then
                If Not Me.tblProvisionType.tblSchools.Contains(Me) Then
                    Me.tblProvisionType.tblSchools.Add(Me)
                End If
                ProvisionType = Me.tblProvisionType.ProvisionType
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblProvisionType") AndAlso ChangeTracker.OriginalValues("tblProvisionType") Is Me.tblProvisionType Then
                    ChangeTracker.OriginalValues.Remove("tblProvisionType")
                Else
                    ChangeTracker.RecordOriginalValue("tblProvisionType", previousValue)
                End If
                If Me.tblProvisionType IsNot Nothing AndAlso Not Me.tblProvisionType.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblProvisionType.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblSchoolType(ByVal previousValue As tblSchoolType)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblSchools.Contains(Me) Then
                previousValue.tblSchools.Remove(Me)
            End If

            If Me.tblSchoolType IsNot Nothing Then
                If Not Me.tblSchoolType.tblSchools.Contains(Me) Then
                    Me.tblSchoolType.tblSchools.Add(Me)
                End If
                SchoolType = Me.tblSchoolType.SchoolType
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblSchoolType") AndAlso ChangeTracker.OriginalValues("tblSchoolType") Is Me.tblSchoolType Then
                    ChangeTracker.OriginalValues.Remove("tblSchoolType")
                Else
                    ChangeTracker.RecordOriginalValue("tblSchoolType", previousValue)
                End If
                If Me.tblSchoolType IsNot Nothing AndAlso Not Me.tblSchoolType.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblSchoolType.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' The contact holds a single back-reference, not a collection, so the old contact is
        ''' unlinked only if it still points at this school; a contact already moved to another
        ''' school is left alone.
        ''' </summary>
        Private Sub FixuptblContactBySchoolID(ByVal previousValue As tblContact)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso ReferenceEquals(previousValue.tblSchoolBySchoolID, Me) Then
                previousValue.tblSchoolBySchoolID = Nothing
            End If

            If tblContactBySchoolID IsNot Nothing Then
                tblContactBySchoolID.tblSchoolBySchoolID = Me
                ' This can change SchoolID only while tracking is off or the school is Added,
                ' since the tblContactBySchoolID setter has already rejected a different ContactID
                ' otherwise.
                SchoolID = tblContactBySchoolID.ContactID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblContactBySchoolID") AndAlso ChangeTracker.OriginalValues("tblContactBySchoolID") Is tblContactBySchoolID Then
                    ChangeTracker.OriginalValues.Remove("tblContactBySchoolID")
                Else
                    ChangeTracker.RecordOriginalValue("tblContactBySchoolID", previousValue)
                End If
                If tblContactBySchoolID IsNot Nothing AndAlso Not tblContactBySchoolID.ChangeTracker.ChangeTrackingEnabled Then
                    tblContactBySchoolID.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as the tblAllocHour fixup, but the school joins the contact's
        ''' tblSchoolByPrimaryContactID collection; one contact can be primary contact for many
        ''' schools, and the secondary and third-contact fixups below use their own collections the
        ''' same way.
        ''' </summary>
        Private Sub FixuptblContactByPrimaryContactID(ByVal previousValue As tblContact, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblSchoolByPrimaryContactID.Contains(Me) Then
                previousValue.tblSchoolByPrimaryContactID.Remove(Me)
            End If

            If tblContactByPrimaryContactID IsNot Nothing Then
                If Not tblContactByPrimaryContactID.tblSchoolByPrimaryContactID.Contains(Me) Then
                    tblContactByPrimaryContactID.tblSchoolByPrimaryContactID.Add(Me)
                End If
                PrimaryContactID = tblContactByPrimaryContactID.ContactID
            ElseIf Not skipKeys Then
                PrimaryContactID = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblContactByPrimaryContactID") AndAlso ChangeTracker.OriginalValues("tblContactByPrimaryContactID") Is tblContactByPrimaryContactID Then
                    ChangeTracker.OriginalValues.Remove("tblContactByPrimaryContactID")
                Else
                    ChangeTracker.RecordOriginalValue("tblContactByPrimaryContactID", previousValue)
                End If
                If tblContactByPrimaryContactID IsNot Nothing AndAlso Not tblContactByPrimaryContactID.ChangeTracker.ChangeTrackingEnabled Then
                    tblContactByPrimaryContactID.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblContactBySecondaryContactID(ByVal previousValue As tblContact, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblSchoolBySecondaryContactID.Contains(Me) Then
                previousValue.tblSchoolBySecondaryContactID.Remove(Me)
            End If

            If tblContactBySecondaryContactID IsNot Nothing Then
                If Not tblContactBySecondaryContactID.tblSchoolBySecondaryContactID.Contains(Me) Then
                    tblContactBySecondaryContactID.tblSchoolBySecondaryContactID.Add(Me)
                End If
                SecondaryContactID = tblContactBySecondaryContactID.ContactID
            ElseIf Not skipKeys Then
                SecondaryContactID = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblContactBySecondaryContactID") AndAlso ChangeTracker.OriginalValues("tblContactBySecondaryContactID") Is tblContactBySecondaryContactID Then
                    ChangeTracker.OriginalValues.Remove("tblContactBySecondaryContactID")
                Else
                    ChangeTracker.RecordOriginalValue("tblContactBySecondaryContactID", previousValue)
                End If
                If tblContactBySecondaryContactID IsNot Nothing AndAlso Not tblContactBySecondaryContactID.ChangeTracker.ChangeTrackingEnabled Then
                    tblContactBySecondaryContactID.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblContactByThirdContactID(ByVal previousValue As tblContact, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblSchoolByThirdContactID.Contains(Me) Then
                previousValue.tblSchoolByThirdContactID.Remove(Me)
            End If

            If tblContactByThirdContactID IsNot Nothing Then
                If Not tblContactByThirdContactID.tblSchoolByThirdContactID.Contains(Me) Then
                    tblContactByThirdContactID.tblSchoolByThirdContactID.Add(Me)
                End If
                ThirdContactID = tblContactByThirdContactID.ContactID
            ElseIf Not skipKeys Then
                ThirdContactID = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblContactByThirdContactID") AndAlso ChangeTracker.OriginalValues("tblContactByThirdContactID") Is tblContactByThirdContactID Then
                    ChangeTracker.OriginalValues.Remove("tblContactByThirdContactID")
                Else
                    ChangeTracker.RecordOriginalValue("tblContactByThirdContactID", previousValue)
                End If
                If tblContactByThirdContactID IsNot Nothing AndAlso Not tblContactByThirdContactID.ChangeTracker.ChangeTrackingEnabled Then
                    tblContactByThirdContactID.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Handler for every add to or removal from tblGovCompositions. Each item is cast to
        ''' tblGovComposition, so an item of another type throws an InvalidCastException. The other
        ''' collection handlers below follow the same steps for their own child types.
        ''' </summary>
        Private Sub FixuptblGovCompositions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblGovComposition In e.NewItems
                    ' Setting the child's reference runs the child's own fixup; the new item is
                    ' already in this collection, so no second add is expected.
                    item.tblSchool = Me
                    ' Tracking spreads from the school to each child added while the school is
                    ' tracked, and the addition is recorded under this collection's name.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblGovCompositions", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblGovComposition In e.OldItems
                    ' A child removed because it was first pointed at another school no longer
                    ' refers to this one, so its new link is kept; only a child still pointing
                    ' here is cleared.
                    If ReferenceEquals(item.tblSchool, Me) Then
                        item.tblSchool = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGovCompositions", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblGovMeetings(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblGovMeeting In e.NewItems
                    item.tblSchool = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblGovMeetings", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblGovMeeting In e.OldItems
                    If ReferenceEquals(item.tblSchool, Me) Then
                        item.tblSchool = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGovMeetings", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblPupilSchools(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblPupilSchool In e.NewItems
                    item.tblSchool = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblPupilSchools", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblPupilSchool In e.OldItems
                    If ReferenceEquals(item.tblSchool, Me) Then
                        item.tblSchool = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilSchools", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblSchoolBillings(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblSchoolBilling In e.NewItems
                    item.tblSchool = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblSchoolBillings", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblSchoolBilling In e.OldItems
                    If ReferenceEquals(item.tblSchool, Me) Then
                        item.tblSchool = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblSchoolBillings", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblGovAppointments(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblGovAppointment In e.NewItems
                    item.tblSchool = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblGovAppointments", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblGovAppointment In e.OldItems
                    If ReferenceEquals(item.tblSchool, Me) Then
                        item.tblSchool = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGovAppointments", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblEventGroupBookings(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblEventGroupBooking In e.NewItems
                    item.tblSchool = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblEventGroupBookings", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblEventGroupBooking In e.OldItems
                    If ReferenceEquals(item.tblSchool, Me) Then
                        item.tblSchool = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEventGroupBookings", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Sets tblSchoolBySchoolID on each application; the same application can also sit in
        ''' tblGovApplicationByReferredToSchoolID, which sets a different reference.
        ''' </summary>
        Private Sub FixuptblGovApplicationBySchoolID(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblGovApplication In e.NewItems
                    item.tblSchoolBySchoolID = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblGovApplicationBySchoolID", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblGovApplication In e.OldItems
                    If ReferenceEquals(item.tblSchoolBySchoolID, Me) Then
                        item.tblSchoolBySchoolID = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGovApplicationBySchoolID", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' The referral counterpart: adding here makes this school the application's
        ''' tblSchoolByReferredToSchoolID without changing its tblSchoolBySchoolID.
        ''' </summary>
        Private Sub FixuptblGovApplicationByReferredToSchoolID(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblGovApplication In e.NewItems
                    item.tblSchoolByReferredToSchoolID = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblGovApplicationByReferredToSchoolID", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblGovApplication In e.OldItems
                    If ReferenceEquals(item.tblSchoolByReferredToSchoolID, Me) Then
                        item.tblSchoolByReferredToSchoolID = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGovApplicationByReferredToSchoolID", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblOfstedInspections(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblOfstedInspection In e.NewItems
                    item.tblSchool = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblOfstedInspections", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblOfstedInspection In e.OldItems
                    If ReferenceEquals(item.tblSchool, Me) Then
                        item.tblSchool = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblOfstedInspections", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblCommittees(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblCommittee In e.NewItems
                    item.tblSchool = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblCommittees", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblCommittee In e.OldItems
                    If ReferenceEquals(item.tblSchool, Me) Then
                        item.tblSchool = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblCommittees", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblGovPosCompositions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblGovPosComposition In e.NewItems
                    item.tblSchool = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblGovPosCompositions", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblGovPosComposition In e.OldItems
                    If ReferenceEquals(item.tblSchool, Me) Then
                        item.tblSchool = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGovPosCompositions", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblOnlineApplicationLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblOnlineApplicationLine In e.NewItems
                    item.tblSchool = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationLines", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblOnlineApplicationLine In e.OldItems
                    If ReferenceEquals(item.tblSchool, Me) Then
                        item.tblSchool = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLines", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' The last collection handler, for invoice lines, with the same add and removal steps;
        ''' additions and removals are recorded under "tblDLInvoiceLines".
        ''' </summary>
        Private Sub FixuptblDLInvoiceLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblDLInvoiceLine In e.NewItems
                    item.tblSchool = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDLInvoiceLines", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblDLInvoiceLine In e.OldItems
                    If ReferenceEquals(item.tblSchool, Me) Then
                        item.tblSchool = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDLInvoiceLines", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class
End Namespace
