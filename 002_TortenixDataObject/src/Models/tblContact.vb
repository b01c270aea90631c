' Defines the contact entity, a record with name, contact, address, a second address block
' prefixed INV, DBS fields and notes, plus references and trackable collections linking it to many
' other entity types. The constructor fills defaults, and ContactCategory holds bit flags that
' each is-prefixed Boolean property reads or toggles without disturbing the others. The display
' properties build text from the stored parts, and Individual decides between personal name parts
' and ContactName. The IRecordCard and IObjectWithChangeTracker members expose the key, a record
' key, the data-bound property names and parent types for foreign keys. They also provide a
' type-driven way to attach a child entity to a collection, while the DataContract attributes with
' IsReference and the KnownType list let the linked graph serialize with shared objects kept as
' references.
Imports System
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Linq
Imports System.Text
Imports Tortenix.Manager.DataObject
Imports Newtonsoft.Json

Namespace Models

    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblActivityPlan))> _
    <KnownType(GetType(tblBank))> _
    <KnownType(GetType(tblBusinessType))> _
    <KnownType(GetType(tblCalendarExcludeDate))> _
    <KnownType(GetType(tblCentre))> _
    <KnownType(GetType(tblCommitteeMeetingAttendee))> _
    <KnownType(GetType(tblCommitteeMember))> _
    <KnownType(GetType(tblJobRole))> _
    <KnownType(GetType(tblContactActivity))> _
    <KnownType(GetType(tblContactAssociation))> _
    <KnownType(GetType(tblContactDocument))> _
    <KnownType(GetType(tblContactListMember))> _
    <KnownType(GetType(tblContactPublishProfile))> _
    <KnownType(GetType(tblCreditor))> _
    <KnownType(GetType(tblDiaryEventActivity))> _
    <KnownType(GetType(tblDiaryTeacher))> _
    <KnownType(GetType(tblDiaryPupil))> _
    <KnownType(GetType(tblDiaryUser))> _
    <KnownType(GetType(tblEmployee))> _
    <KnownType(GetType(tblEventGroupBooking))> _
    <KnownType(GetType(tblEventSchedule))> _
    <KnownType(GetType(tblGovernor))> _
    <KnownType(GetType(tblGroup))> _
    <KnownType(GetType(tblNTC))> _
    <KnownType(GetType(tblNTD))> _
    <KnownType(GetType(tblOnlineTuitionLine))> _
    <KnownType(GetType(tblOpportunity))> _
    <KnownType(GetType(tblProspectu))> _
    <KnownType(GetType(tblPupilApplication))> _
    <KnownType(GetType(tblPupilProvision))> _
    <KnownType(GetType(tblRepairer))> _
    <KnownType(GetType(tblResourceApplication))> _
    <KnownType(GetType(tblResourceHireLoan))> _
    <KnownType(GetType(tblSchool))> _
    <KnownType(GetType(tblSMSLog))> _
    <KnownType(GetType(tblTeacher))> _
    <KnownType(GetType(tblVenueRoom))> _
    <KnownType(GetType(tblPupilWaitingList))> _
    <KnownType(GetType(tblParent))> _
    <KnownType(GetType(tblPupil))> _
    <KnownType(GetType(tblDebtor))> _
    <KnownType(GetType(tblOnlineApplicationLine))> _
    <KnownType(GetType(tblTeacherPayClaim))> _
    <KnownType(GetType(tblUser))> _
    <KnownType(GetType(tblPublishError))> _
    Partial Public Class tblContact
        Implements IRecordCard, IObjectWithChangeTracker, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Primary key, set to a fresh Guid by the constructor; EntityKey returns this field
        ''' directly and RecordCardID returns the same value through the ContactID property.
        ''' </summary>
        Private _contactID As Guid
        ''' <summary>
        ''' Optional link to another contact; GetParentEntityType maps the name ParentContactID back
        ''' to tblContact, so this is a reference within the same entity type.
        ''' </summary>
        Private _parentContactID As Nullable(Of Guid)
        Private _contactName As String
        ''' <summary>
        ''' Chooses how Name is built: True uses Title, FirstName and LastName, False uses
        ''' ContactName alone.
        ''' </summary>
        Private _individual As Boolean
        Private _title As String
        Private _firstName As String
        Private _middleName As String
        Private _lastName As String
        Private _knownAs As String
        Private _email As String
        Private _webSiteURL As String
        Private _landLine1 As String
        Private _landLine2 As String
        Private _mobile1 As String
        Private _mobile2 As String
        Private _faxNo As String
        Private _addressLine1 As String
        Private _addressLine2 As String
        Private _town As String
        Private _county As String
        Private _postCode As String
        Private _country As String
        Private _position As String
        Private _createdDate As DateTime
        ''' <summary>
        ''' Bit-flag set of categories; a contact can hold several at once, and each is-prefixed
        ''' property below reads or changes one flag. Zero means no category.
        ''' </summary>
        Private _contactCategory As Integer
        Private _notes As String
        ''' <summary>
        ''' Raw image bytes; the constructor leaves this Nothing and it is not among the names
        ''' GetDataboundProperties returns.
        ''' </summary>
        Private _photo As Byte()
        Private _dOB As Nullable(Of DateTime)
        Private _zendevioContactID As Nullable(Of Guid)
        Private _businessType As Nullable(Of Guid)
        Private _jobRole As Nullable(Of Guid)
        Private _iNVAddressLine1 As String
        Private _iNVAddressLine2 As String
        Private _iNVTown As String
        Private _iNVCounty As String
        Private _iNVPostCode As String
        Private _iNVCountry As String
        Private _iNVEmail As String
        Private _iNVTelNo As String
        Private _iNVFaxNo As String
        Private _dBSCheck As Nullable(Of DateTime)
        Private _dBSCheckSubmit As Nullable(Of DateTime)
        Private _dBSCheckRef As String
        ''' <summary>
        ''' Two collections of the same child type are kept because that type refers to a contact
        ''' through two different keys; the same pairing applies to activities, associations,
        ''' opportunities, schools and debtors below.
        ''' </summary>
        Private _tblActivityPlanByCustomerContactID As TrackableCollection(Of tblActivityPlan)
        Private _tblActivityPlanByVenueContactID As TrackableCollection(Of tblActivityPlan)
        ''' <summary>
        ''' Single references hold the one related row of each type, while the TrackableCollection
        ''' fields hold the many rows that point at this contact.
        ''' </summary>
        Private _tblBank As tblBank
        Private _tblBusinessType As tblBusinessType
        Private _tblCalendarExcludeDates As TrackableCollection(Of tblCalendarExcludeDate)
        Private _tblCentreByCentreID As tblCentre
        Private _tblCentreByManager As TrackableCollection(Of tblCentre)
        Private _tblCommitteeMeetingAttendees As TrackableCollection(Of tblCommitteeMeetingAttendee)
        Private _tblCommitteeMembers As TrackableCollection(Of tblCommitteeMember)
        Private _tblJobRole As tblJobRole
        Private _tblContactActivityByContactID As TrackableCollection(Of tblContactActivity)
        Private _tblContactActivityByRecipient As TrackableCollection(Of tblContactActivity)
        Private _tblContactAssociationByParentContactID As TrackableCollection(Of tblContactAssociation)
        Private _tblContactAssociationByChildContactID As TrackableCollection(Of tblContactAssociation)
        Private _tblContactDocuments As TrackableCollection(Of tblContactDocument)
        Private _tblContactListMembers As TrackableCollection(Of tblContactListMember)
        Private _tblContactPublishProfiles As TrackableCollection(Of tblContactPublishProfile)
        Private _tblCreditor As tblCreditor
        Private _tblDiaryEventActivities As TrackableCollection(Of tblDiaryEventActivity)
        Private _tblDiaryTeachers As TrackableCollection(Of tblDiaryTeacher)
        Private _tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)
        Private _tblDiaryUsers As TrackableCollection(Of tblDiaryUser)
        Private _tblEmployee As tblEmployee
        Private _tblEventGroupBookings As TrackableCollection(Of tblEventGroupBooking)
        Private _tblEventSchedules As TrackableCollection(Of tblEventSchedule)
        Private _tblGovernor As tblGovernor
        Private _tblGroup As tblGroup
        Private _tblNTC As tblNTC
        Private _tblNTD As tblNTD
        Private _tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)
        Private _tblOpportunityByContactID As TrackableCollection(Of tblOpportunity)
        Private _tblOpportunityByAccountID As TrackableCollection(Of tblOpportunity)
        Private _tblProspectus As TrackableCollection(Of tblProspectu)
        Private _tblPupilApplications As TrackableCollection(Of tblPupilApplication)
        Private _tblPupilProvisions As TrackableCollection(Of tblPupilProvision)
        Private _tblRepairer As tblRepairer
        Private _tblResourceApplications As TrackableCollection(Of tblResourceApplication)
        Private _tblResourceHireLoans As TrackableCollection(Of tblResourceHireLoan)
        Private _tblSchoolBySchoolID As tblSchool
        Private _tblSchoolByPrimaryContactID As TrackableCollection(Of tblSchool)
        Private _tblSchoolBySecondaryContactID As TrackableCollection(Of tblSchool)
        Private _tblSchoolByThirdContactID As TrackableCollection(Of tblSchool)
        Private _tblSMSLogs As TrackableCollection(Of tblSMSLog)
        Private _tblTeacher As tblTeacher
        Private _tblVenueRooms As TrackableCollection(Of tblVenueRoom)
        Private _tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)
        Private _tblParent As tblParent
        Private _tblPupil As tblPupil
        Private _tblDebtorByDebtor As tblDebtor
        Private _tblDebtorByPrimaryContactID As TrackableCollection(Of tblDebtor)
        Private _tblDebtorBySecondaryContactID As TrackableCollection(Of tblDebtor)
        Private _tblDebtorByThirdContactID As TrackableCollection(Of tblDebtor)
        Private _tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)
        Private _tblTeacherPayClaims As TrackableCollection(Of tblTeacherPayClaim)
        Private _tblUser As tblUser
        Private _tblPublishErrors As TrackableCollection(Of tblPublishError)
        ''' <summary>
        ''' NonSerialized keeps the change tracker out of runtime binary serialization of this
        ''' Serializable class, so a copy made that way starts without the tracker state.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Gives every string property an empty string rather than Nothing, so the display
        ''' properties and any concatenation see "" for unset parts. Individual starts True, so Name
        ''' uses the personal parts until it is changed.
        ''' </summary>
        Public Sub New()
            ' A new key is made on each construction, so two new contacts never share an ID even
            ' before saving.
            ContactID = Guid.NewGuid()
            ContactName = ""
            Individual = True
            Title = ""
            FirstName = ""
            MiddleName = ""
            LastName = ""
            KnownAs = ""
            Email = ""
            WebSiteURL = ""
            LandLine1 = ""
            LandLine2 = ""
            Mobile1 = ""
            Mobile2 = ""
            FaxNo = ""
            AddressLine1 = ""
            AddressLine2 = ""
            Town = ""
            County = ""
            PostCode = ""
            Country = ""
            Position = ""
            ' Now is local machine time, not UTC, so the stored date follows the time zone of the
            ' process that created the object.
            CreatedDate = Now
            ' Zero clears every category flag, so each is-prefixed property reads False on a new
            ' contact.
            ContactCategory = 0
            Notes = ""
            INVAddressLine1 = ""
            INVAddressLine2 = ""
            INVTown = ""
            INVCounty = ""
            INVPostCode = ""
            INVCountry = ""
            INVEmail = ""
            INVTelNo = ""
            INVFaxNo = ""
            ' Both DBS dates start with no value. Photo, DOB, ParentContactID, ZendevioContactID,
            ' BusinessType and JobRole are not assigned here and stay Nothing.
            DBSCheck = Nothing
            DBSCheckSubmit = Nothing
            DBSCheckRef = ""
        End Sub

        ''' <summary>
        ''' Views one flag of ContactCategory as a Boolean. For example, with ContactCategory
        ''' already holding the Debtor flag, setting this True ORs in the UserContact bit and leaves
        ''' Debtor set, and setting it False removes only UserContact.
        ''' </summary>
        Public Property isUser() As Boolean
            Get
                ' The mask result is compared with the whole flag value, so if a flag ever spans
                ' several bits, all of them must be set for True.
                Return (ContactCategory And eContactCategory.UserContact) = eContactCategory.UserContact
            End Get
            Set(value As Boolean)
                If value Then
                    ' OR is idempotent, so setting True twice leaves the value unchanged.
                    ContactCategory = ContactCategory Or eContactCategory.UserContact
                Else
                    ' And Not clears just this flag's bits; clearing a flag that is not set leaves
                    ' ContactCategory unchanged.
                    ContactCategory = ContactCategory And Not eContactCategory.UserContact
                End If
            End Set
        End Property


        ''' <summary>
        ''' Same flag pattern as isUser, written as one If expression that picks the OR or the And
        ''' Not result.
        ''' </summary>
        Public Property isDebtor() As Boolean
            Get
                Return (ContactCategory And eContactCategory.Debtor) = eContactCategory.Debtor
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.Debtor, ContactCategory And Not eContactCategory.Debtor)
            End Set
        End Property

        Public Property isCreditor() As Boolean
            Get
                Return (ContactCategory And eContactCategory.Creditor) = eContactCategory.Creditor
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.Creditor, ContactCategory And Not eContactCategory.Creditor)
            End Set
        End Property

        Public Property isSchool() As Boolean
            Get
                Return (ContactCategory And eContactCategory.School) = eContactCategory.School
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.School, ContactCategory And Not eContactCategory.School)
            End Set
        End Property

        Public Property isCentre() As Boolean
            Get
                Return (ContactCategory And eContactCategory.Centre) = eContactCategory.Centre
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.Centre, ContactCategory And Not eContactCategory.Centre)
            End Set
        End Property

        Public Property isTeacher() As Boolean
            Get
                Return (ContactCategory And eContactCategory.Teacher) = eContactCategory.Teacher
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.Teacher, ContactCategory And Not eContactCategory.Teacher)
            End Set
        End Property

        Public Property isParentGuardian() As Boolean
            Get
                Return (ContactCategory And eContactCategory.ParentGuardian) = eContactCategory.ParentGuardian
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.ParentGuardian, ContactCategory And Not eContactCategory.ParentGuardian)
            End Set
        End Property

        Public Property isProspect() As Boolean
            Get
                Return (ContactCategory And eContactCategory.Prospect) = eContactCategory.Prospect
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.Prospect, ContactCategory And Not eContactCategory.Prospect)
            End Set
        End Property

        Public Property isGeneralContact() As Boolean
            Get
                Return (ContactCategory And eContactCategory.GeneralContact) = eContactCategory.GeneralContact
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.GeneralContact, ContactCategory And Not eContactCategory.GeneralContact)
            End Set
        End Property

        ''' <summary>
        ''' The enum member here carries the is prefix itself; the mask logic is the same as for the
        ''' other flags.
        ''' </summary>
        Public Property isPupil() As Boolean
            Get
                Return (ContactCategory And eContactCategory.isPupil) = eContactCategory.isPupil
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.isPupil, ContactCategory And Not eContactCategory.isPupil)
            End Set
        End Property

        Public Property isEmployee() As Boolean
            Get
                Return (ContactCategory And eContactCategory.isEmployee) = eContactCategory.isEmployee
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.isEmployee, ContactCategory And Not eContactCategory.isEmployee)
            End Set
        End Property

        Public Property isBank() As Boolean
            Get
                Return (ContactCategory And eContactCategory.isBank) = eContactCategory.isBank
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.isBank, ContactCategory And Not eContactCategory.isBank)
            End Set
        End Property

        ''' <summary>
        ''' NTD and NTC each have their own flag and are tested independently, so both can be True
        ''' together.
        ''' </summary>
        Public Property isNTD() As Boolean
            Get
                Return (ContactCategory And eContactCategory.isNTD) = eContactCategory.isNTD
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.isNTD, ContactCategory And Not eContactCategory.isNTD)
            End Set
        End Property

        Public Property isNTC() As Boolean
            Get
                Return (ContactCategory And eContactCategory.isNTC) = eContactCategory.isNTC
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.isNTC, ContactCategory And Not eContactCategory.isNTC)
            End Set
        End Property

        Public Property isRepairer() As Boolean
            Get
                Return (ContactCategory And eContactCategory.isRepairer) = eContactCategory.isRepairer
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.isRepairer, ContactCategory And Not eContactCategory.isRepairer)
            End Set
        End Property

        Public Property isGroup() As Boolean
            Get
                Return (ContactCategory And eContactCategory.isGroup) = eContactCategory.isGroup
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.isGroup, ContactCategory And Not eContactCategory.isGroup)
            End Set
        End Property

        ''' <summary>
        ''' Last of the flag properties; any combination of these flags can coexist in
        ''' ContactCategory.
        ''' </summary>
        Public Property isGovernor() As Boolean
            Get
                Return (ContactCategory And eContactCategory.isGovernor) = eContactCategory.isGovernor
            End Get
            Set(value As Boolean)
                ContactCategory = If(value, ContactCategory Or eContactCategory.isGovernor, ContactCategory And Not eContactCategory.isGovernor)
            End Set
        End Property


        ''' <summary>
        ''' For an individual, empty Title and FirstName are skipped together with their trailing
        ''' space, but LastName is always appended. Title "Mr", FirstName "", LastName "Smith" gives
        ''' "Mr Smith". MiddleName and KnownAs are not used.
        ''' </summary>
        Public ReadOnly Property Name() As String
            Get
                If Individual = True Then
                    Dim nameFormat As System.Text.StringBuilder = New Text.StringBuilder()

                    ' VB's = treats Nothing as equal to "", so a Nothing Title is skipped in the
                    ' same way as an empty one.
                    If Not Title = "" Then
                        nameFormat.Append(Title)
                        nameFormat.Append(" ")
                    End If

                    If Not FirstName = "" Then
                        nameFormat.Append(FirstName)
                        nameFormat.Append(" ")
                    End If

                    nameFormat.Append(LastName)

                    Return nameFormat.ToString

                Else
                    ' For a non-individual, ContactName is returned as stored, even when it is
                    ' empty.
                    Return ContactName
                End If
            End Get

        End Property

        ''' <summary>
        ''' Each non-empty part goes on its own line with a trailing newline; Country is not
        ''' included. With every part empty, the result is "".
        ''' </summary>
        Public ReadOnly Property Address() As String
            Get

                ' AppendLine adds Environment.NewLine after each part, so callers that need no
                ' trailing newline must trim it.
                Dim addressText As System.Text.StringBuilder = New System.Text.StringBuilder()

                If Not AddressLine1 = "" Then addressText.AppendLine(AddressLine1)
                If Not AddressLine2 = "" Then addressText.AppendLine(AddressLine2)
                If Not Town = "" Then addressText.AppendLine(Town)
                If Not County = "" Then addressText.AppendLine(County)
                If Not PostCode = "" Then addressText.AppendLine(PostCode)

                Return addressText.ToString

            End Get

        End Property

        ''' <summary>
        ''' Name always takes the first line even when it is empty, so an empty name still produces
        ''' a leading newline.
        ''' </summary>
        Public ReadOnly Property NameAndAddress() As String
            Get
                Dim nameAndAddressText As System.Text.StringBuilder = New System.Text.StringBuilder()


                ' Address already ends with a newline when it is not empty.
                nameAndAddressText.AppendLine(Name)
                nameAndAddressText.Append(Address)

                Return nameAndAddressText.ToString

            End Get

        End Property

        ''' <summary>
        ''' Joins the non-empty address parts with ", " and places a separator only when text
        ''' already precedes, so there is never a leading or doubled comma. AddressLine1 "", Town
        ''' "Ashford", PostCode "TN1" gives "Ashford, TN1". Country is left out, as in Address.
        ''' </summary>
        Public ReadOnly Property AddressSingleLine() As String
            Get

                ' This local variable shares the name of the Address property and hides it inside
                ' this getter; every use below refers to the StringBuilder.
                Dim Address As System.Text.StringBuilder = New System.Text.StringBuilder()

                If Not AddressLine1 = "" Then Address.Append(AddressLine1)
                If Not AddressLine2 = "" Then
                    If Address.Length > 0 Then Address.Append(", ")
                    Address.Append(AddressLine2)
                End If
                If Not Town = "" Then
                    If Address.Length > 0 Then Address.Append(", ")
                    Address.Append(Town)
                End If
                If Not County = "" Then
                    If Address.Length > 0 Then Address.Append(", ")
                    Address.Append(County)
                End If
                If Not PostCode = "" Then
                    If Address.Length > 0 Then Address.Append(", ")
                    Address.Append(PostCode)
                End If

                Return Address.ToString

            End Get
        End Property

        ''' <summary>
        ''' Falls back to Name alone when there is no address, so no trailing ", " appears. Name
        ''' "Ann Lee" with address "Ashford, TN1" gives "Ann Lee, Ashford, TN1".
        ''' </summary>
        Public ReadOnly Property NameAndAddressSingleLine() As String
            Get
                ' AddressSingleLine is rebuilt on each access, so it is computed twice when the
                ' address is not empty.
                If AddressSingleLine = "" Then
                    Return Name
                Else
                    Return String.Format("{0}, {1}", Name, AddressSingleLine)
                End If
            End Get
        End Property


        ''' <summary>
        ''' Deletion goes through MarkAsDeleted on this object; nothing here touches the related
        ''' references or collections.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub

        ''' <summary>
        ''' Always reports the contact as not archived; there is no archive field on this class.
        ''' </summary>
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return False
        End Function
        ''' <summary>
        ''' Unlike Name, this concatenates without skipping empty parts and ignores Individual.
        ''' Title "", FirstName "Ann", LastName "Lee" gives " Ann Lee", with a leading space.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
            Get
                Return (Title & " ") + (FirstName & " ") + LastName
            End Get
        End Property

        Public ReadOnly Property RecordCardID() As System.Guid Implements IRecordCard.RecordCardID
            Get
                Return ContactID
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
            Get
                ' The column name is a fixed string and must match the key column that
                ' RecordCardID's value belongs to.
                Return "ContactID"
            End Get
        End Property

        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive

        End Sub

        ''' <summary>
        ''' Reads the field directly rather than the ContactID property, returning the same value.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _contactID
        End Function
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            ' A fixed key string identifying this record type, independent of the ContactID value.
            Return "Contact"
        End Function

        ''' <summary>
        ''' Builds a new list on every call, so callers may change it freely. It names 41
        ''' properties: the scalar fields except ContactID and Photo, and none of the navigation
        ''' references or collections.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim PropertiesList As List(Of String) = New List(Of String)
            PropertiesList.Add("ParentContactID")
            PropertiesList.Add("ContactName")
            PropertiesList.Add("Individual")
            PropertiesList.Add("Title")
            PropertiesList.Add("FirstName")
            PropertiesList.Add("MiddleName")
            PropertiesList.Add("LastName")
            PropertiesList.Add("KnownAs")
            PropertiesList.Add("Email")
            PropertiesList.Add("WebSiteURL")
            PropertiesList.Add("LandLine1")
            PropertiesList.Add("LandLine2")
            PropertiesList.Add("Mobile1")
            PropertiesList.Add("Mobile2")
            PropertiesList.Add("FaxNo")
            PropertiesList.Add("AddressLine1")
            PropertiesList.Add("AddressLine2")
            PropertiesList.Add("Town")
            PropertiesList.Add("County")
            PropertiesList.Add("PostCode")
            PropertiesList.Add("Country")
            PropertiesList.Add("Position")
            PropertiesList.Add("CreatedDate")
            PropertiesList.Add("ContactCategory")
            PropertiesList.Add("Notes")
            PropertiesList.Add("DOB")
            PropertiesList.Add("ZendevioContactID")
            PropertiesList.Add("BusinessType")
            PropertiesList.Add("JobRole")
            PropertiesList.Add("INVAddressLine1")
            PropertiesList.Add("INVAddressLine2")
            PropertiesList.Add("INVTown")
            PropertiesList.Add("INVCounty")
            PropertiesList.Add("INVPostCode")
            PropertiesList.Add("INVCountry")
            PropertiesList.Add("INVEmail")
            PropertiesList.Add("INVTelNo")
            PropertiesList.Add("INVFaxNo")
            PropertiesList.Add("DBSCheck")
            PropertiesList.Add("DBSCheckSubmit")
            PropertiesList.Add("DBSCheckRef")


            Return PropertiesList
        End Function

        ''' <summary>
        ''' Maps a foreign-key property name to the type of entity it points at. Matching ignores
        ''' case because the name is lower-cased first, so "JobRole" and "JOBROLE" both return
        ''' tblJobRole. Any other name returns Nothing, and a Nothing argument throws on ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "businesstype"
                    Return GetType(tblBusinessType)
                Case "jobrole"
                    Return GetType(tblJobRole)
                Case "parentcontactid"
                    ' ParentContactID refers to another contact, so the parent type is this class
                    ' itself.
                    Return GetType(tblContact)
            End Select
            Return Nothing
        End Function


        ''' <summary>
        ''' Returns the same string as the class name.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblContact"
        End Function

        ''' <summary>
        ''' Attaches a child entity to one of this contact's collections based on the child's exact
        ''' runtime type, returning True once added. A type with no Case, including any subclass of
        ''' a listed type, falls to Case Else and returns False with nothing changed.
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            ' Select Case on a Type compares with Type equality, checking the Cases from top to
            ' bottom.
            Select Case Entity.GetType()
                Case GetType(tblActivityPlan)
                    ' A tblActivityPlan entity is added to the collection keyed by
                    ' CustomerContactID.
                    Me.tblActivityPlanByCustomerContactID.Add(CType(Entity, tblActivityPlan))
                    Return True

                Case GetType(tblActivityPlan)
                    Me.tblActivityPlanByVenueContactID.Add(CType(Entity, tblActivityPlan))
                    Return True

                Case GetType(tblCalendarExcludeDate)
                    Me.tblCalendarExcludeDates.Add(CType(Entity, tblCalendarExcludeDate))
                    Return True

                Case GetType(tblCentre)
                    Me.tblCentreByManager.Add(CType(Entity, tblCentre))
                    Return True

                Case GetType(tblCommitteeMeetingAttendee)
                    Me.tblCommitteeMeetingAttendees.Add(CType(Entity, tblCommitteeMeetingAttendee))
                    Return True

                Case GetType(tblCommitteeMember)
                    Me.tblCommitteeMembers.Add(CType(Entity, tblCommitteeMember))
                    Return True

                Case GetType(tblContactActivity)
                    ' A tblContactActivity entity is added to the collection keyed by ContactID.
                    Me.tblContactActivityByContactID.Add(CType(Entity, tblContactActivity))
                    Return True

                Case GetType(tblContactActivity)
                    Me.tblContactActivityByRecipient.Add(CType(Entity, tblContactActivity))
                    Return True

                Case GetType(tblContactAssociation)
                    ' A tblContactAssociation entity is added to the ParentContactID collection.
                    Me.tblContactAssociationByParentContactID.Add(CType(Entity, tblContactAssociation))
                    Return True

                Case GetType(tblContactAssociation)
                    Me.tblContactAssociationByChildContactID.Add(CType(Entity, tblContactAssociation))
                    Return True

                Case GetType(tblContactDocument)
                    Me.tblContactDocuments.Add(CType(Entity, tblContactDocument))
                    Return True

                Case GetType(tblContactListMember)
                    Me.tblContactListMembers.Add(CType(Entity, tblContactListMember))
                    Return True

                Case GetType(tblContactPublishProfile)
                    Me.tblContactPublishProfiles.Add(CType(Entity, tblContactPublishProfile))
                    Return True

                Case GetType(tblDiaryEventActivity)
                    Me.tblDiaryEventActivities.Add(CType(Entity, tblDiaryEventActivity))
                    Return True

                Case GetType(tblDiaryTeacher)
                    Me.tblDiaryTeachers.Add(CType(Entity, tblDiaryTeacher))
                    Return True

                Case GetType(tblDiaryPupil)
                    Me.tblDiaryPupils.Add(CType(Entity, tblDiaryPupil))
                    Return True

                Case GetType(tblDiaryUser)
                    Me.tblDiaryUsers.Add(CType(Entity, tblDiaryUser))
                    Return True

                Case GetType(tblEventGroupBooking)
                    Me.tblEventGroupBookings.Add(CType(Entity, tblEventGroupBooking))
                    Return True

                Case GetType(tblEventSchedule)
                    Me.tblEventSchedules.Add(CType(Entity, tblEventSchedule))
                    Return True

                Case GetType(tblOnlineTuitionLine)
                    Me.tblOnlineTuitionLines.Add(CType(Entity, tblOnlineTuitionLine))
                    Return True

                Case GetType(tblOpportunity)
                    ' A tblOpportunity entity is added to the collection keyed by ContactID.
                    Me.tblOpportunityByContactID.Add(CType(Entity, tblOpportunity))
                    Return True

                Case GetType(tblOpportunity)
                    Me.tblOpportunityByAccountID.Add(CType(Entity, tblOpportunity))
                    Return True

                Case GetType(tblProspectu)
                    Me.tblProspectus.Add(CType(Entity, tblProspectu))
                    Return True

                Case GetType(tblPupilApplication)
                    Me.tblPupilApplications.Add(CType(Entity, tblPupilApplication))
                    Return True

                Case GetType(tblPupilProvision)
                    Me.tblPupilProvisions.Add(CType(Entity, tblPupilProvision))
                    Return True

                Case GetType(tblResourceApplication)
                    Me.tblResourceApplications.Add(CType(Entity, tblResourceApplication))
                    Return True

                Case GetType(tblResourceHireLoan)
                    Me.tblResourceHireLoans.Add(CType(Entity, tblResourceHireLoan))
                    Return True

                Case GetType(tblSchool)
                    ' A tblSchool entity is added to the PrimaryContactID collection.
                    Me.tblSchoolByPrimaryContactID.Add(CType(Entity, tblSchool))
                    Return True

                Case GetType(tblSchool)
                    Me.tblSchoolBySecondaryContactID.Add(CType(Entity, tblSchool))
                    Return True

                Case GetType(tblSchool)
                    Me.tblSchoolByThirdContactID.Add(CType(Entity, tblSchool))
                    Return True

                Case GetType(tblSMSLog)
                    Me.tblSMSLogs.Add(CType(Entity, tblSMSLog))
                    Return True

                Case GetType(tblVenueRoom)
                    Me.tblVenueRooms.Add(CType(Entity, tblVenueRoom))
                    Return True
                Case GetType(tblPupilWaitingList)
                    Me.tblPupilWaitingLists.Add(CType(Entity, tblPupilWaitingList))
                    Return True

                Case GetType(tblDebtor)
                    ' A tblDebtor entity is added to the PrimaryContactID collection.
                    Me.tblDebtorByPrimaryContactID.Add(CType(Entity, tblDebtor))
                    Return True

                Case GetType(tblDebtor)
                    Me.tblDebtorBySecondaryContactID.Add(CType(Entity, tblDebtor))
                    Return True

                Case GetType(tblDebtor)
                    Me.tblDebtorByThirdContactID.Add(CType(Entity, tblDebtor))
                    Return True

                Case GetType(tblOnlineApplicationLine)
                    Me.tblOnlineApplicationLines.Add(CType(Entity, tblOnlineApplicationLine))
                    Return True

                Case GetType(tblTeacherPayClaim)
                    Me.tblTeacherPayClaims.Add(CType(Entity, tblTeacherPayClaim))
                    Return True

                Case GetType(tblPublishError)
                    Me.tblPublishErrors.Add(CType(Entity, tblPublishError))
                    Return True

                ' The single reference types, such as tblBank, tblEmployee and tblUser, have no
                ' Case, so passing one returns False.
                Case Else
                    Return False

            End Select
        End Function


    End Class

End Namespace
