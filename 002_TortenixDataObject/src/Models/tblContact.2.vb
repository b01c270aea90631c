' Holds the change-tracked state of a contact entity: scalar properties that serialize as data
' members, a copy operation, and the removal of related entities from the contact's collections.
' Each tracked setter runs the same steps in order. It compares the old and new values, passes the
' old one to ChangeTracker.RecordOriginalValue, writes the field, then calls OnPropertyChanged.
' ContactID is guarded rather than recorded. BusinessType and JobRole also drop a loaded related
' object whose key no longer matches, except while IsDeserializing is set. Clone relies on the
' DataMember attributes here, so they decide what a copy carries.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.IO

Namespace Models
    Partial Public Class tblContact
        Implements IRecordCard
        Implements INotifyPropertyChanged
        Implements IObjectWithChangeTracker

        ''' <summary>
        ''' Dispatches on the entity's runtime type to the collection or collections of this contact
        ''' that can hold that type, and removes the entity there. Where a type can point at a
        ''' contact through several keys, the first matching case searches every such collection.
        ''' The caller therefore passes only the entity and need not say which key tied it to this
        ''' contact.
        ''' </summary>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            ' Select Case compares exact runtime types, and only the first matching Case runs. A
            ' subclass of a listed type falls through to Case Else. A Nothing argument throws on
            ' GetType before any Case is tested.
            Select Case Entity.GetType
                Case GetType(tblActivityPlan)
                    ' Both plan collections are searched, so a plan that names this contact as
                    ' customer and also as venue leaves both lists in one call.
                    Me.tblActivityPlanByCustomerContactID.Remove(Entity)
                    Me.tblActivityPlanByVenueContactID.Remove(Entity)
                    ' True only means the type matched. The result of Remove is ignored, so True
                    ' is also returned when the entity was not in the collection.
                    Return True
                Case GetType(tblActivityPlan)
                    Me.tblActivityPlanByVenueContactID.Remove(Entity)
                    Return True
                ' A type with only one collection on this contact is removed from that collection
                ' and no other.
                Case GetType(tblCalendarExcludeDate)
                    Me.tblCalendarExcludeDates.Remove(Entity)
                    Return True
                ' A tblCentre is looked for only in tblCentreByManager. A centre held in any other
                ' collection of this contact would not be touched by this case.
                Case GetType(tblCentre)
                    Me.tblCentreByManager.Remove(Entity)
                    Return True
                Case GetType(tblCommitteeMeetingAttendee)
                    Me.tblCommitteeMeetingAttendees.Remove(Entity)
                    Return True
                Case GetType(tblCommitteeMember)
                    Me.tblCommitteeMembers.Remove(Entity)
                    Return True
                Case GetType(tblContactActivity)
                    ' A tblContactActivity is removed from both the ContactID collection and the
                    ' recipient collection. This covers an activity whose contact and recipient
                    ' are both this contact.
                    Me.tblContactActivityByContactID.Remove(Entity)
                    Me.tblContactActivityByRecipient.Remove(Entity)
                    Return True
                Case GetType(tblContactActivity)
                    Me.tblContactActivityByRecipient.Remove(Entity)
                    Return True
                Case GetType(tblContactAssociation)
                    ' Parent and child association collections are both searched. An association
                    ' that links this contact to itself leaves both lists in one call.
                    Me.tblContactAssociationByParentContactID.Remove(Entity)
                    Me.tblContactAssociationByChildContactID.Remove(Entity)
                    Return True
                Case GetType(tblContactAssociation)
                    Me.tblContactAssociationByChildContactID.Remove(Entity)
                    Return True
                Case GetType(tblContactDocument)
                    Me.tblContactDocuments.Remove(Entity)
                    Return True
                Case GetType(tblContactListMember)
                    Me.tblContactListMembers.Remove(Entity)
                    Return True
                Case GetType(tblContactPublishProfile)
                    Me.tblContactPublishProfiles.Remove(Entity)
                    Return True
                Case GetType(tblDiaryEventActivity)
                    Me.tblDiaryEventActivities.Remove(Entity)
                    Return True
                Case GetType(tblDiaryTeacher)
                    Me.tblDiaryTeachers.Remove(Entity)
                    Return True
                Case GetType(tblDiaryPupil)
                    Me.tblDiaryPupils.Remove(Entity)
                    Return True
                Case GetType(tblDiaryUser)
                    Me.tblDiaryUsers.Remove(Entity)
                    Return True
                Case GetType(tblEventGroupBooking)
                    Me.tblEventGroupBookings.Remove(Entity)
                    Return True
                Case GetType(tblEventSchedule)
                    Me.tblEventSchedules.Remove(Entity)
                    Return True
                Case GetType(tblOnlineTuitionLine)
                    Me.tblOnlineTuitionLines.Remove(Entity)
                    Return True
                Case GetType(tblOpportunity)
                    ' Both opportunity collections are searched, one for the contact link and one
                    ' for the account link, so an opportunity using this contact for both is
                    ' removed twice over.
                    Me.tblOpportunityByContactID.Remove(Entity)
                    Me.tblOpportunityByAccountID.Remove(Entity)
                    Return True
                Case GetType(tblOpportunity)
                    Me.tblOpportunityByAccountID.Remove(Entity)
                    Return True
                Case GetType(tblProspectu)
                    Me.tblProspectus.Remove(Entity)
                    Return True
                Case GetType(tblPupilApplication)
                    Me.tblPupilApplications.Remove(Entity)
                    Return True
                Case GetType(tblPupilProvision)
                    Me.tblPupilProvisions.Remove(Entity)
                    Return True
                Case GetType(tblResourceApplication)
                    Me.tblResourceApplications.Remove(Entity)
                    Return True
                Case GetType(tblResourceHireLoan)
                    Me.tblResourceHireLoans.Remove(Entity)
                    Return True
                Case GetType(tblSchool)
                    ' All three school collections are searched in turn. A school that names this
                    ' contact in more than one of its contact slots is taken out of each in a
                    ' single call.
                    Me.tblSchoolByPrimaryContactID.Remove(Entity)
                    Me.tblSchoolBySecondaryContactID.Remove(Entity)
                    Me.tblSchoolByThirdContactID.Remove(Entity)
                    Return True
                Case GetType(tblSchool)
                    Me.tblSchoolBySecondaryContactID.Remove(Entity)
                    Return True
                Case GetType(tblSchool)
                    Me.tblSchoolByThirdContactID.Remove(Entity)
                    Return True
                Case GetType(tblSMSLog)
                    Me.tblSMSLogs.Remove(Entity)
                    Return True
                Case GetType(tblVenueRoom)
                    Me.tblVenueRooms.Remove(Entity)
                    Return True
                Case GetType(tblPupilWaitingList)
                    Me.tblPupilWaitingLists.Remove(Entity)
                    Return True
                Case GetType(tblDebtor)
                    ' The debtor case follows the school case. The primary, secondary and third
                    ' collections are all searched, so one call clears every link from a debtor to
                    ' this contact.
                    Me.tblDebtorByPrimaryContactID.Remove(Entity)
                    Me.tblDebtorBySecondaryContactID.Remove(Entity)
                    Me.tblDebtorByThirdContactID.Remove(Entity)
                    Return True
                Case GetType(tblDebtor)
                    Me.tblDebtorBySecondaryContactID.Remove(Entity)
                    Return True
                Case GetType(tblDebtor)
                    Me.tblDebtorByThirdContactID.Remove(Entity)
                    Return True
                ' Each remaining case touches one collection and, like every case above, matches
                ' the exact runtime type only.
                Case GetType(tblOnlineApplicationLine)
                    Me.tblOnlineApplicationLines.Remove(Entity)
                    Return True
                Case GetType(tblTeacherPayClaim)
                    Me.tblTeacherPayClaims.Remove(Entity)
                    Return True
                Case GetType(tblPublishError)
                    Me.tblPublishErrors.Remove(Entity)
                    Return True
                ' False means this contact holds no collection for that type, and nothing was
                ' removed.
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' The copy is a round trip through DataContractSerializer, so only members marked
        ''' DataMember reach the copy. Deserialized arrays such as Photo are new instances, not
        ''' shared with this object.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' A fresh serializer is built on each call with tblContact as the root type, and
            ' nothing is cached between clones. Any other type met while writing must be known
            ' through data contracts, or WriteObject throws.
            Dim ser As New DataContractSerializer(GetType(tblContact))

            ' Using disposes the stream on the normal return and when WriteObject or ReadObject
            ' throws.
            Using ms As New MemoryStream()
                ' WriteObject reads each data member through its getter and calls no setter on
                ' this object. Cloning therefore records no original values and raises no
                ' PropertyChanged on the source contact.
                ser.WriteObject(ms, Me)
                ' The stream must be rewound after writing. Otherwise ReadObject starts at the end
                ' of the stream and fails.
                ms.Position = 0
                ' The DataMember attributes sit on properties, so ReadObject assigns each value
                ' through its setter. The comparison, ChangeTracker and OnPropertyChanged logic of
                ' those setters runs on the new instance, which the serializer creates without
                ' calling a constructor. The DirectCast matches the type the serializer was built
                ' for.
                Return DirectCast(ser.ReadObject(ms), tblContact)
            End Using
        End Function


#Region "Primitive Properties"

        ''' <summary>
        ''' ContactID is a data member, so the copy made by Clone carries the same key as the
        ''' contact it was taken from.
        ''' </summary>
        <DataMember()> _
        Public Property ContactID() As Global.System.Guid
            Get
                Return _contactID
            End Get
            Set(value As Global.System.Guid)
                ' Guid equality compares the value, so assigning the same Guid does nothing.
                If (Not Object.Equals(_contactID, value)) Then
                    ' The key may change only while tracking is disabled or the object is in the
                    ' Added state. The check throws before the field is touched, so a rejected set
                    ' leaves ContactID unchanged.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> Tortenix.DataObject.Models.ObjectState.Added Then
                        Throw New Global.System.InvalidOperationException("The property 'ContactID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    ' No original value is recorded for the key, because a tracked object outside
                    ' the Added state can never reach this line.
                    _contactID = value
                    ' PropertyChanged fires only after a permitted key change has been stored. A
                    ' rejected set throws first, so listeners are never told of a key that was not
                    ' kept.
                    OnPropertyChanged("ContactID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Unlike BusinessType and JobRole, this key setter clears no related object. Only the Guid
        ''' value, its recorded original and the event are affected.
        ''' </summary>
        <DataMember()> _
        Public Property ParentContactID() As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return _parentContactID
            End Get
            Set(value As Global.System.Nullable(Of Global.System.Guid))
                ' Each tracked setter compares old and new values with Object.Equals on the boxed
                ' values. Assigning an equal value records nothing and raises no PropertyChanged.
                ' For a Nullable Guid, assigning Nothing over Nothing is a no-op.
                If (Not Object.Equals(_parentContactID, value)) Then
                    ' The original value must be recorded before the field is overwritten.
                    ' Reversing these two lines would record the new value as the original.
                    ChangeTracker.RecordOriginalValue("ParentContactID", _parentContactID)
                    _parentContactID = value
                    ' PropertyChanged is raised after the field is set, so listeners that read the
                    ' property see the new value.
                    OnPropertyChanged("ParentContactID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ContactName is stored on its own. Setting Title, FirstName, MiddleName or LastName does
        ''' not rebuild it, and setting it does not split it into those parts.
        ''' </summary>
        <DataMember()> _
        Public Property ContactName() As String
            Get
                Return _contactName
            End Get
            Set(value As String)
                ' String comparison here is ordinal and case-sensitive. Changing "Smith" to
                ' "smith" is recorded as a change. Nothing and "" also count as different values.
                If (Not Object.Equals(_contactName, value)) Then
                    ChangeTracker.RecordOriginalValue("ContactName", _contactName)
                    _contactName = value
                    OnPropertyChanged("ContactName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Individual is a plain flag. Toggling it clears or changes no other property, so any
        ''' field that depends on it keeps its value.
        ''' </summary>
        <DataMember()> _
        Public Property Individual() As Boolean
            Get
                Return _individual
            End Get
            Set(value As Boolean)
                ' A Boolean that does not change is not recorded. Each real toggle records the
                ' value held before it.
                If (Not Object.Equals(_individual, value)) Then
                    ChangeTracker.RecordOriginalValue("Individual", _individual)
                    _individual = value
                    OnPropertyChanged("Individual")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Strings are stored exactly as given, with no trimming or length check. "Mr" and "Mr "
        ''' count as different values, so replacing one with the other is recorded and raises
        ''' PropertyChanged.
        ''' </summary>
        <DataMember()> _
        Public Property Title() As String
            Get
                Return _title
            End Get
            Set(value As String)
                If (Not Object.Equals(_title, value)) Then
                    ChangeTracker.RecordOriginalValue("Title", _title)
                    _title = value
                    OnPropertyChanged("Title")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property FirstName() As String
            Get
                Return _firstName
            End Get
            Set(value As String)
                If (Not Object.Equals(_firstName, value)) Then
                    ' RecordOriginalValue and OnPropertyChanged both receive the property name as
                    ' a literal string. Renaming a property means changing both strings by hand,
                    ' because the compiler does not check them.
                    ChangeTracker.RecordOriginalValue("FirstName", _firstName)
                    _firstName = value
                    OnPropertyChanged("FirstName")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property MiddleName() As String
            Get
                Return _middleName
            End Get
            Set(value As String)
                If (Not Object.Equals(_middleName, value)) Then
                    ChangeTracker.RecordOriginalValue("MiddleName", _middleName)
                    _middleName = value
                    OnPropertyChanged("MiddleName")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property LastName() As String
            Get
                Return _lastName
            End Get
            Set(value As String)
                If (Not Object.Equals(_lastName, value)) Then
                    ChangeTracker.RecordOriginalValue("LastName", _lastName)
                    _lastName = value
                    OnPropertyChanged("LastName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' KnownAs is independent of FirstName. Nothing here falls back to FirstName when KnownAs
        ''' is Nothing or empty.
        ''' </summary>
        <DataMember()> _
        Public Property KnownAs() As String
            Get
                Return _knownAs
            End Get
            Set(value As String)
                If (Not Object.Equals(_knownAs, value)) Then
                    ChangeTracker.RecordOriginalValue("KnownAs", _knownAs)
                    _knownAs = value
                    OnPropertyChanged("KnownAs")
                End If
            End Set
        End Property

        ''' <summary>
        ''' No format check is made on the address. Any text, an empty string or Nothing is stored
        ''' and tracked the same way.
        ''' </summary>
        <DataMember()> _
        Public Property Email() As String
            Get
                Return _email
            End Get
            Set(value As String)
                If (Not Object.Equals(_email, value)) Then
                    ChangeTracker.RecordOriginalValue("Email", _email)
                    _email = value
                    OnPropertyChanged("Email")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The address is kept as a plain String and never parsed as a Uri, so malformed text is
        ''' accepted and only an exact string change counts.
        ''' </summary>
        <DataMember()> _
        Public Property WebSiteURL() As String
            Get
                Return _webSiteURL
            End Get
            Set(value As String)
                If (Not Object.Equals(_webSiteURL, value)) Then
                    ChangeTracker.RecordOriginalValue("WebSiteURL", _webSiteURL)
                    _webSiteURL = value
                    OnPropertyChanged("WebSiteURL")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Phone numbers are not normalized. "0123 456" replacing "0123456" is a recorded change
        ''' even though the digits are the same.
        ''' </summary>
        <DataMember()> _
        Public Property LandLine1() As String
            Get
                Return _landLine1
            End Get
            Set(value As String)
                If (Not Object.Equals(_landLine1, value)) Then
                    ChangeTracker.RecordOriginalValue("LandLine1", _landLine1)
                    _landLine1 = value
                    OnPropertyChanged("LandLine1")
                End If
            End Set
        End Property

        ''' <summary>
        ''' LandLine2 has no link to LandLine1. Clearing the first leaves the second in place, and
        ''' nothing moves up.
        ''' </summary>
        <DataMember()> _
        Public Property LandLine2() As String
            Get
                Return _landLine2
            End Get
            Set(value As String)
                If (Not Object.Equals(_landLine2, value)) Then
                    ChangeTracker.RecordOriginalValue("LandLine2", _landLine2)
                    _landLine2 = value
                    OnPropertyChanged("LandLine2")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The mobile numbers follow the same plain-string rule as the land lines, with no check on
        ''' length or characters.
        ''' </summary>
        <DataMember()> _
        Public Property Mobile1() As String
            Get
                Return _mobile1
            End Get
            Set(value As String)
                If (Not Object.Equals(_mobile1, value)) Then
                    ChangeTracker.RecordOriginalValue("Mobile1", _mobile1)
                    _mobile1 = value
                    OnPropertyChanged("Mobile1")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property Mobile2() As String
            Get
                Return _mobile2
            End Get
            Set(value As String)
                If (Not Object.Equals(_mobile2, value)) Then
                    ChangeTracker.RecordOriginalValue("Mobile2", _mobile2)
                    _mobile2 = value
                    OnPropertyChanged("Mobile2")
                End If
            End Set
        End Property

        ''' <summary>
        ''' FaxNo is tracked separately from INVFaxNo further down, and a change to one does not
        ''' touch the other.
        ''' </summary>
        <DataMember()> _
        Public Property FaxNo() As String
            Get
                Return _faxNo
            End Get
            Set(value As String)
                If (Not Object.Equals(_faxNo, value)) Then
                    ChangeTracker.RecordOriginalValue("FaxNo", _faxNo)
                    _faxNo = value
                    OnPropertyChanged("FaxNo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The postal fields from AddressLine1 to Country are set one by one. Each assignment
        ''' records and raises separately, so changing three fields of an address yields three
        ''' recorded originals and three PropertyChanged events. Fields assigned an equal value add
        ''' nothing.
        ''' </summary>
        <DataMember()> _
        Public Property AddressLine1() As String
            Get
                Return _addressLine1
            End Get
            Set(value As String)
                If (Not Object.Equals(_addressLine1, value)) Then
                    ChangeTracker.RecordOriginalValue("AddressLine1", _addressLine1)
                    _addressLine1 = value
                    OnPropertyChanged("AddressLine1")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property AddressLine2() As String
            Get
                Return _addressLine2
            End Get
            Set(value As String)
                If (Not Object.Equals(_addressLine2, value)) Then
                    ChangeTracker.RecordOriginalValue("AddressLine2", _addressLine2)
                    _addressLine2 = value
                    OnPropertyChanged("AddressLine2")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property Town() As String
            Get
                Return _town
            End Get
            Set(value As String)
                If (Not Object.Equals(_town, value)) Then
                    ChangeTracker.RecordOriginalValue("Town", _town)
                    _town = value
                    OnPropertyChanged("Town")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property County() As String
            Get
                Return _county
            End Get
            Set(value As String)
                If (Not Object.Equals(_county, value)) Then
                    ChangeTracker.RecordOriginalValue("County", _county)
                    _county = value
                    OnPropertyChanged("County")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Post codes are compared exactly as given, so "ab1 2cd" replacing "AB1 2CD" is recorded
        ''' as a change.
        ''' </summary>
        <DataMember()> _
        Public Property PostCode() As String
            Get
                Return _postCode
            End Get
            Set(value As String)
                If (Not Object.Equals(_postCode, value)) Then
                    ChangeTracker.RecordOriginalValue("PostCode", _postCode)
                    _postCode = value
                    OnPropertyChanged("PostCode")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property Country() As String
            Get
                Return _country
            End Get
            Set(value As String)
                If (Not Object.Equals(_country, value)) Then
                    ChangeTracker.RecordOriginalValue("Country", _country)
                    _country = value
                    OnPropertyChanged("Country")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Position is free text, separate from the JobRole key below. Setting one does not touch
        ''' the other.
        ''' </summary>
        <DataMember()> _
        Public Property Position() As String
            Get
                Return _position
            End Get
            Set(value As String)
                If (Not Object.Equals(_position, value)) Then
                    ChangeTracker.RecordOriginalValue("Position", _position)
                    _position = value
                    OnPropertyChanged("Position")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Nothing in this file assigns CreatedDate. It changes only when a caller, or ReadObject
        ''' during Clone, sets it, and such a change is tracked like any other field.
        ''' </summary>
        <DataMember()> _
        Public Property CreatedDate() As Global.System.DateTime
            Get
                Return _createdDate
            End Get
            Set(value As Global.System.DateTime)
                ' DateTime equality compares ticks only and ignores Kind. Changing only the Kind
                ' of the same instant is not recorded and raises no event.
                If (Not Object.Equals(_createdDate, value)) Then
                    ChangeTracker.RecordOriginalValue("CreatedDate", _createdDate)
                    _createdDate = value
                    OnPropertyChanged("CreatedDate")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property ContactCategory() As Integer
            Get
                Return _contactCategory
            End Get
            Set(value As Integer)
                ' Any Integer is accepted, and no range check is made here.
                If (Not Object.Equals(_contactCategory, value)) Then
                    ' The Integer is boxed for both the comparison and the call to
                    ' RecordOriginalValue, as in every value-type setter here.
                    ChangeTracker.RecordOriginalValue("ContactCategory", _contactCategory)
                    _contactCategory = value
                    OnPropertyChanged("ContactCategory")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Notes has no length limit in this setter. Long text is stored as given.
        ''' </summary>
        <DataMember()> _
        Public Property Notes() As String
            Get
                Return _notes
            End Get
            Set(value As String)
                If (Not Object.Equals(_notes, value)) Then
                    ChangeTracker.RecordOriginalValue("Notes", _notes)
                    _notes = value
                    OnPropertyChanged("Notes")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property Photo() As Byte()
            Get
                ' The getter returns the stored array itself, not a copy. A caller that writes
                ' into it changes this contact's photo without going through the setter.
                Return _photo
            End Get
            Set(value As Byte())
                ' Photo compares array references, not contents. Editing bytes inside the current
                ' array is not recorded and raises no event. Assigning a new array with identical
                ' bytes counts as a change.
                If (Not (_photo Is value)) Then
                    ChangeTracker.RecordOriginalValue("Photo", _photo)
                    _photo = value
                    OnPropertyChanged("Photo")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property DOB() As Global.System.Nullable(Of Global.System.DateTime)
            Get
                Return _dOB
            End Get
            Set(value As Global.System.Nullable(Of Global.System.DateTime))
                ' A Nullable DateTime moving between Nothing and a date is a change. Two dates
                ' with equal ticks but different Kind are not.
                If (Not Object.Equals(_dOB, value)) Then
                    ChangeTracker.RecordOriginalValue("DOB", _dOB)
                    _dOB = value
                    OnPropertyChanged("DOB")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This Nullable Guid has no related object to keep in step, just as with ParentContactID.
        ''' Only the value, its original and the event are handled.
        ''' </summary>
        <DataMember()> _
        Public Property ZendevioContactID() As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return _zendevioContactID
            End Get
            Set(value As Global.System.Nullable(Of Global.System.Guid))
                If (Not Object.Equals(_zendevioContactID, value)) Then
                    ChangeTracker.RecordOriginalValue("ZendevioContactID", _zendevioContactID)
                    _zendevioContactID = value
                    OnPropertyChanged("ZendevioContactID")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property BusinessType() As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return _businessType
            End Get
            Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
                If (Not Object.Equals(_businessType, value)) Then
                    ' The old key is recorded before the reference is cleared and before the field
                    ' is overwritten, so the tracker holds the value as it was before this call.
                    ChangeTracker.RecordOriginalValue("BusinessType", _businessType)
                    ' Outside deserialization, a loaded tblBusinessType whose key differs from the
                    ' new value is dropped, so the reference and this key never disagree. While
                    ' deserializing, the reference is kept exactly as received.
                    If Not IsDeserializing Then
                        If Me.tblBusinessType IsNot Nothing Then
                            ' A reference whose key already equals the new value is kept. For
                            ' example, with tblBusinessType.BusinessType = G and _businessType =
                            ' Nothing, assigning G keeps the reference. Assigning Nothing when the
                            ' reference carries G clears it, because Object.Equals(G, Nothing) is
                            ' False.
                            If Not Object.Equals(Me.tblBusinessType.BusinessType, value) Then
                                Me.tblBusinessType = Nothing
                            End If
                        End If
                    End If
                    ' The field is written only after the reference check. This means
                    ' tblBusinessType is compared against the incoming value, not against the key
                    ' being replaced.
                    _businessType = value
                    OnPropertyChanged("BusinessType")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property JobRole() As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return _jobRole
            End Get
            Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
                If (Not Object.Equals(_jobRole, value)) Then
                    ' The old value is recorded before tblJobRole may be cleared and before
                    ' _jobRole is overwritten.
                    ChangeTracker.RecordOriginalValue("JobRole", _jobRole)
                    ' This follows the same rule as BusinessType. A loaded tblJobRole with a
                    ' different key is dropped, except during deserialization.
                    If Not IsDeserializing Then
                        If Me.tblJobRole IsNot Nothing Then
                            ' Changing JobRole from A to B while tblJobRole carries A makes
                            ' Object.Equals(A, B) False. tblJobRole then becomes Nothing while
                            ' JobRole reads B.
                            If Not Object.Equals(Me.tblJobRole.JobRole, value) Then
                                Me.tblJobRole = Nothing
                            End If
                        End If
                    End If
                    _jobRole = value
                    OnPropertyChanged("JobRole")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The INV address and contact fields are stored apart from the main address, phone and
        ''' Email fields. Nothing here copies one set into the other, and an empty INV field does
        ''' not fall back to its main counterpart.
        ''' </summary>
        <DataMember()> _
        Public Property INVAddressLine1() As String
            Get
                Return _iNVAddressLine1
            End Get
            Set(value As String)
                If (Not Object.Equals(_iNVAddressLine1, value)) Then
                    ChangeTracker.RecordOriginalValue("INVAddressLine1", _iNVAddressLine1)
                    _iNVAddressLine1 = value
                    OnPropertyChanged("INVAddressLine1")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property INVAddressLine2() As String
            Get
                Return _iNVAddressLine2
            End Get
            Set(value As String)
                If (Not Object.Equals(_iNVAddressLine2, value)) Then
                    ChangeTracker.RecordOriginalValue("INVAddressLine2", _iNVAddressLine2)
                    _iNVAddressLine2 = value
                    OnPropertyChanged("INVAddressLine2")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property INVTown() As String
            Get
                Return _iNVTown
            End Get
            Set(value As String)
                If (Not Object.Equals(_iNVTown, value)) Then
                    ChangeTracker.RecordOriginalValue("INVTown", _iNVTown)
                    _iNVTown = value
                    OnPropertyChanged("INVTown")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property INVCounty() As String
            Get
                Return _iNVCounty
            End Get
            Set(value As String)
                If (Not Object.Equals(_iNVCounty, value)) Then
                    ChangeTracker.RecordOriginalValue("INVCounty", _iNVCounty)
                    _iNVCounty = value
                    OnPropertyChanged("INVCounty")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property INVPostCode() As String
            Get
                Return _iNVPostCode
            End Get
            Set(value As String)
                If (Not Object.Equals(_iNVPostCode, value)) Then
                    ChangeTracker.RecordOriginalValue("INVPostCode", _iNVPostCode)
                    _iNVPostCode = value
                    OnPropertyChanged("INVPostCode")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property INVCountry() As String
            Get
                Return _iNVCountry
            End Get
            Set(value As String)
                If (Not Object.Equals(_iNVCountry, value)) Then
                    ChangeTracker.RecordOriginalValue("INVCountry", _iNVCountry)
                    _iNVCountry = value
                    OnPropertyChanged("INVCountry")
                End If
            End Set
        End Property

        ''' <summary>
        ''' No format check is made here, the same as for Email, and the two addresses may differ or
        ''' match freely.
        ''' </summary>
        <DataMember()> _
        Public Property INVEmail() As String
            Get
                Return _iNVEmail
            End Get
            Set(value As String)
                If (Not Object.Equals(_iNVEmail, value)) Then
                    ChangeTracker.RecordOriginalValue("INVEmail", _iNVEmail)
                    _iNVEmail = value
                    OnPropertyChanged("INVEmail")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property INVTelNo() As String
            Get
                Return _iNVTelNo
            End Get
            Set(value As String)
                If (Not Object.Equals(_iNVTelNo, value)) Then
                    ChangeTracker.RecordOriginalValue("INVTelNo", _iNVTelNo)
                    _iNVTelNo = value
                    OnPropertyChanged("INVTelNo")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property INVFaxNo() As String
            Get
                Return _iNVFaxNo
            End Get
            Set(value As String)
                If (Not Object.Equals(_iNVFaxNo, value)) Then
                    ChangeTracker.RecordOriginalValue("INVFaxNo", _iNVFaxNo)
                    _iNVFaxNo = value
                    OnPropertyChanged("INVFaxNo")
                End If
            End Set
        End Property

        <DataMember()> _
        Public Property DBSCheck() As Global.System.Nullable(Of Global.System.DateTime)
            Get
                Return _dBSCheck
            End Get
            Set(value As Global.System.Nullable(Of Global.System.DateTime))
                If (Not Object.Equals(_dBSCheck, value)) Then
                    ' Like the other Nullable dates, equal ticks with a different Kind do not
                    ' count as a change.
                    ChangeTracker.RecordOriginalValue("DBSCheck", _dBSCheck)
                    _dBSCheck = value
                    OnPropertyChanged("DBSCheck")
                End If
            End Set
        End Property

        ''' <summary>
        ''' No order between DBSCheckSubmit and DBSCheck is enforced. Either date may be set,
        ''' cleared or later than the other.
        ''' </summary>
        <DataMember()> _
        Public Property DBSCheckSubmit() As Global.System.Nullable(Of Global.System.DateTime)
            Get
                Return _dBSCheckSubmit
            End Get
            Set(value As Global.System.Nullable(Of Global.System.DateTime))
                If (Not Object.Equals(_dBSCheckSubmit, value)) Then
                    ChangeTracker.RecordOriginalValue("DBSCheckSubmit", _dBSCheckSubmit)
                    _dBSCheckSubmit = value
                    OnPropertyChanged("DBSCheckSubmit")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The reference is independent of both DBS dates. Setting it requires neither date, and
        ''' clearing a date leaves it unchanged.
        ''' </summary>
        <DataMember()> _
        Public Property DBSCheckRef() As String
            Get
                Return _dBSCheckRef
            End Get
            Set(value As String)
                If (Not Object.Equals(_dBSCheckRef, value)) Then
                    ChangeTracker.RecordOriginalValue("DBSCheckRef", _dBSCheckRef)
                    _dBSCheckRef = value
                    OnPropertyChanged("DBSCheckRef")
                End If
            End Set
        End Property

#End Region

    End Class
End Namespace
