' Keeps a single record of education settings: a Guid key and 97 switches, texts, external pupil
' source settings and field labels, each held in a private field and exposed through a DataMember
' property. Every setter compares the old and new value, hands the old one to
' ChangeTracker.RecordOriginalValue, stores the new one and calls OnPropertyChanged.
' OnPropertyChanged assigns Modified to the tracker unless it is Added or Deleted, then raises
' PropertyChanged. The ChangeTracker property builds its tracker on demand and wires the tracker's
' ObjectStateChanging event to HandleObjectStateChanging, which calls ClearNavigationProperties
' when the new state is Deleted. The deserialization callbacks bracket a load with IsDeserializing
' and finish by enabling tracking, and Clone goes through that same path with a serializer round
' trip; EntityKey returns ID, GetDataboundProperties names the data properties for callers that
' work by name, and the other interface members answer with fixed values.
Option Strict Off
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models
    ''' <summary>
    ''' One record of education settings with self-tracking: each setter records the old value,
    ''' marks the object Modified and raises PropertyChanged. It can be sent over WCF through the
    ''' DataContract and copied through Clone.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    Public Class tblParameterEducation
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' The key of the record. See the ID setter for when it may change.
        ''' </summary>
        Private _iD As Guid
        ''' <summary>
        ''' Like every field in this class, this one should be written only through its property
        ''' setter. Assigning the field directly would skip RecordOriginalValue, the state change
        ''' and PropertyChanged. Boolean fields start as False on a new instance. They are also
        ''' False on a deserialized one when the incoming data has no value for the member, because
        ''' the constructor is not run and fields keep their type defaults.
        ''' </summary>
        Private _useArea As Boolean
        Private _useFaculty As Boolean
        Private _useFunding As Boolean
        Private _useDepartment As Boolean
        Private _useAllocHour As Boolean
        Private _useBreaks As Boolean
        Private _useTravel As Boolean
        Private _useTravelMileage As Boolean
        Private _useResourceLocation As Boolean
        Private _useScheduleStatus As Boolean
        Private _useSubscriptions As Boolean
        Private _useEthnicGroups As Boolean
        Private _useGenres As Boolean
        Private _usePayscales As Boolean
        Private _useTeacherContracts As Boolean
        Private _useCoachRoutes As Boolean
        Private _useActivityClassifications As Boolean
        Private _useActivityGroups As Boolean
        Private _useSubjects As Boolean
        Private _useSponsors As Boolean
        Private _useRemissions As Boolean
        Private _useFinance As Boolean
        Private _useSubsidies As Boolean
        Private _useResources As Boolean
        Private _useComplexProvisions As Boolean
        Private _useMultipleCentres As Boolean
        Private _useSchools As Boolean
        Private _useProvisionPupilCount As Boolean
        Private _useProvisionMaxSessions As Boolean
        ''' <summary>
        ''' Stored as a Byte. The setter places no limit on the range.
        ''' </summary>
        Private _startAcademicYearMonth As Byte
        ''' <summary>
        ''' String fields start as Nothing, not as an empty string. Code that reads these properties
        ''' must allow for Nothing until a value has been set or loaded, because no getter here
        ''' substitutes a default.
        ''' </summary>
        Private _allocHoursText As String
        Private _consentDate1Dsc As String
        Private _consentDate2Dsc As String
        Private _consentDate3Dsc As String
        Private _consentDate4Dsc As String
        Private _allowDuplicatePupilTuition As Boolean
        ''' <summary>
        ''' Nothing in this class reads any of these settings except their own getters and setters.
        ''' What a flag such as this one changes is therefore decided entirely by the code that
        ''' consumes the record.
        ''' </summary>
        Private _externalPupilDatabase As Boolean
        ''' <summary>
        ''' The external pupil connection values from here down to _externalPupilView are
        ''' independent strings. The class does not check them against one another or against
        ''' ExternalPupilDatabase.
        ''' </summary>
        Private _externalPupilDSN As String
        Private _externalPupilUID As String
        ''' <summary>
        ''' Unlike _changeTracker, this field has no NonSerialized attribute. Field-based formatting
        ''' under the Serializable attribute therefore writes it out along with every other field,
        ''' just as the DataMember on its property does for DataContractSerializer.
        ''' </summary>
        Private _externalPupilPWD As String
        Private _externalPupilView As String
        Private _externalPupilRedirectInternal As Boolean
        ''' <summary>
        ''' The group from _ePWebService to _ePProxyPassword is a second set of external settings.
        ''' Switching EPWebService does not clear or check the URL and proxy values that follow it.
        ''' </summary>
        Private _ePWebService As Boolean
        Private _ePWebServiceURL As String
        Private _ePWebServiceUseClass As Boolean
        Private _ePProxyURL As String
        ''' <summary>
        ''' Stored as an Integer. The setter places no limit on the range.
        ''' </summary>
        Private _ePProxyPort As Integer
        Private _ePProxyUserName As String
        ''' <summary>
        ''' The proxy user name and this password are set independently. A change to one never
        ''' touches the other, and each is recorded under its own name.
        ''' </summary>
        Private _ePProxyPassword As String
        Private _externalPupilDOBRequired As Boolean
        ''' <summary>
        ''' The EP string fields from here to _ePCurrentSchoolStartDate are all free text. This
        ''' class does no parsing, trimming or format check on any of them.
        ''' </summary>
        Private _ePLastName As String
        Private _ePMiddleName As String
        Private _ePFirstName As String
        Private _ePGender As String
        Private _ePAddressLine1 As String
        Private _ePAddressLine2 As String
        Private _ePTown As String
        Private _ePCounty As String
        Private _ePCountry As String
        Private _ePPostCode As String
        Private _ePParentTitle As String
        Private _ePParentFirstName As String
        Private _ePParentMiddleName As String
        Private _ePParentLastName As String
        Private _ePParentHomeTelNo As String
        Private _ePParentBusinessTelNo As String
        Private _ePParentMobileTelNo As String
        Private _ePParentEmailAddress As String
        Private _ePDOB As String
        Private _ePEthnicGroup As String
        Private _ePSEN As String
        Private _ePUPN As String
        ''' <summary>
        ''' _ePMale and _ePFemale are separate strings with no link between them. They may hold the
        ''' same value, or both may be Nothing.
        ''' </summary>
        Private _ePMale As String
        Private _ePFemale As String
        Private _ePLookedAfterChild As String
        Private _ePFreeSchoolMeals As String
        Private _ePCurrentSchoolDFENo As String
        Private _ePCurrentSchoolStartDate As String
        Private _useTeacherAdmissionLetters As Boolean
        Private _useCourses As Boolean
        Private _schoolPrimaryContactText As String
        Private _schoolSecondaryContactText As String
        Private _lockScheduleAfterBilling As Boolean
        Private _useDebtorSummary As Boolean
        ''' <summary>
        ''' May be Nothing. It is compared as a Nullable, so Nothing and Guid.Empty are different
        ''' values.
        ''' </summary>
        Private _defaultRegisteryKey As Nullable(Of Guid)
        Private _highlightPupilsWithDebtOnSchedule As Boolean
        Private _propagatePupilTimeTableModifications As Boolean
        Private _pupilTuitionGroupDurationIsPerPupil As Boolean
        ''' <summary>
        ''' This field is declared apart from the primary and secondary school contact texts. Field
        ''' order affects neither the data contract, whose members are read alphabetically, nor
        ''' GetDataboundProperties, whose list is written out by hand.
        ''' </summary>
        Private _schoolThirdContactText As String
        Private _useWaitingLists As Boolean
        Private _useApplications As Boolean
        Private _assumeAttendanceAndLessonDelivery As Boolean
        Private _fSMText As String
        Private _organisationPrimaryContactText As String
        Private _organisationSecondaryContactText As String
        Private _organisationThirdContactText As String
        ''' <summary>
        ''' This is the last of the 97 data fields besides _iD. The count matches the number of
        ''' entries in GetDataboundProperties.
        ''' </summary>
        Private _allowAnyResourceTypeReplace As Boolean

        ''' <summary>
        ''' DataContractSerializer creates instances without calling this constructor, so nothing
        ''' placed here would run for objects produced by Clone or by a service call.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Returns Guid.Empty until ID has been set or loaded.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' This reads the field rather than the ID property. The two always agree, because the
            ' ID getter returns this same field.
            Return Me._iD
        End Function

        ''' <summary>
        ''' The same constant is returned for every instance. It names the record type, not a
        ''' particular row.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            ' Every call returns the same literal, so any two records of this type give equal keys
            ' here. A per-row value comes from EntityKey.
            Return "Parameter Education"
        End Function

        ''' <summary>
        ''' Each entry must match a public property name exactly, because callers get strings, not
        ''' members. A renamed property must be renamed here too. ID and ChangeTracker are left out.
        ''' A new list is built on every call, so callers may change it freely.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' The list holds 97 entries, one for each data property. They are listed in the order
            ' the fields are declared, not alphabetically, so the order does not match the order
            ' DataContractSerializer uses.
            Dim properties As New List(Of String)
            properties.Add("UseArea")
            properties.Add("UseFaculty")
            properties.Add("UseFunding")
            properties.Add("UseDepartment")
            properties.Add("UseAllocHour")
            properties.Add("UseBreaks")
            properties.Add("UseTravel")
            properties.Add("UseTravelMileage")
            properties.Add("UseResourceLocation")
            properties.Add("UseScheduleStatus")
            properties.Add("UseSubscriptions")
            properties.Add("UseEthnicGroups")
            properties.Add("UseGenres")
            properties.Add("UsePayscales")
            properties.Add("UseTeacherContracts")
            properties.Add("UseCoachRoutes")
            properties.Add("UseActivityClassifications")
            properties.Add("UseActivityGroups")
            properties.Add("UseSubjects")
            properties.Add("UseSponsors")
            properties.Add("UseRemissions")
            properties.Add("UseFinance")
            properties.Add("UseSubsidies")
            properties.Add("UseResources")
            properties.Add("UseComplexProvisions")
            properties.Add("UseMultipleCentres")
            properties.Add("UseSchools")
            properties.Add("UseProvisionPupilCount")
            properties.Add("UseProvisionMaxSessions")
            ' StartAcademicYearMonth and EPProxyPort are the only numeric entries, and
            ' DefaultRegisteryKey is the only Nullable one. Every other entry names a Boolean or
            ' String property, so a caller reading values by name can rely on those types.
            properties.Add("StartAcademicYearMonth")
            properties.Add("AllocHoursText")
            properties.Add("ConsentDate1Dsc")
            properties.Add("ConsentDate2Dsc")
            properties.Add("ConsentDate3Dsc")
            properties.Add("ConsentDate4Dsc")
            properties.Add("AllowDuplicatePupilTuition")
            properties.Add("ExternalPupilDatabase")
            properties.Add("ExternalPupilDSN")
            properties.Add("ExternalPupilUID")
            properties.Add("ExternalPupilPWD")
            properties.Add("ExternalPupilView")
            properties.Add("ExternalPupilRedirectInternal")
            properties.Add("EPWebService")
            properties.Add("EPWebServiceURL")
            properties.Add("EPWebServiceUseClass")
            properties.Add("EPProxyURL")
            properties.Add("EPProxyPort")
            properties.Add("EPProxyUserName")
            properties.Add("EPProxyPassword")
            properties.Add("ExternalPupilDOBRequired")
            properties.Add("EPLastName")
            properties.Add("EPMiddleName")
            properties.Add("EPFirstName")
            properties.Add("EPGender")
            properties.Add("EPAddressLine1")
            properties.Add("EPAddressLine2")
            properties.Add("EPTown")
            properties.Add("EPCounty")
            properties.Add("EPCountry")
            properties.Add("EPPostCode")
            properties.Add("EPParentTitle")
            properties.Add("EPParentFirstName")
            properties.Add("EPParentMiddleName")
            properties.Add("EPParentLastName")
            properties.Add("EPParentHomeTelNo")
            properties.Add("EPParentBusinessTelNo")
            properties.Add("EPParentMobileTelNo")
            properties.Add("EPParentEmailAddress")
            properties.Add("EPDOB")
            properties.Add("EPEthnicGroup")
            properties.Add("EPSEN")
            properties.Add("EPUPN")
            properties.Add("EPMale")
            properties.Add("EPFemale")
            properties.Add("EPLookedAfterChild")
            properties.Add("EPFreeSchoolMeals")
            properties.Add("EPCurrentSchoolDFENo")
            properties.Add("EPCurrentSchoolStartDate")
            properties.Add("UseTeacherAdmissionLetters")
            properties.Add("UseCourses")
            properties.Add("SchoolPrimaryContactText")
            properties.Add("SchoolSecondaryContactText")
            properties.Add("LockScheduleAfterBilling")
            properties.Add("UseDebtorSummary")
            ' This entry names a Nullable(Of Guid) property. A value read through it may be
            ' Nothing, even though the Boolean and numeric entries never are.
            properties.Add("DefaultRegisteryKey")
            properties.Add("HighlightPupilsWithDebtOnSchedule")
            properties.Add("PropagatePupilTimeTableModifications")
            properties.Add("PupilTuitionGroupDurationIsPerPupil")
            properties.Add("SchoolThirdContactText")
            properties.Add("UseWaitingLists")
            properties.Add("UseApplications")
            properties.Add("AssumeAttendanceAndLessonDelivery")
            properties.Add("FSMText")
            properties.Add("OrganisationPrimaryContactText")
            properties.Add("OrganisationSecondaryContactText")
            properties.Add("OrganisationThirdContactText")
            properties.Add("AllowAnyResourceTypeReplace")
            Return properties
        End Function

        ''' <summary>
        ''' ToLower on a Nothing argument throws NullReferenceException. For any other name the
        ''' result is Nothing, because this record has no parent entity.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim fkPropertyName As String = ForeignKeyPropertyName.ToLower()
            Return Nothing

        End Function

        ''' <summary>
        ''' This record has no child collections, so no plural name is returned.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            ' Callers receive an empty string rather than Nothing, so they can compare or
            ' concatenate the result without first checking for Nothing.
            Return ""
        End Function

        ''' <summary>
        ''' A Nothing argument makes GetType throw NullReferenceException. Otherwise the result is
        ''' always False: this record owns no child collections.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' Calling GetType is the only use of the argument. The entity is not stored, and
            ' neither it nor this record's tracker state changes.
            Dim EntityType As System.Type = Entity.GetType

            Return False
        End Function

        ''' <summary>
        ''' Same rules as AddEntityToCollection. Nothing throws, and every other entity gives False.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            ' This mirrors AddEntityToCollection: the entity is looked at only through GetType,
            ' and nothing is removed from anywhere.
            Dim EntityType As System.Type = Entity.GetType

            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing this object through DataContractSerializer and reading it
        ''' back. Only DataMember properties are copied, and that includes ChangeTracker and the
        ''' stored passwords. The serializer does not run the constructor on the copy.
        ''' OnDeserializedMethod does run, so the copy always comes back with change tracking
        ''' enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            ' A new serializer is built on every call. It is bound to this exact type, so a
            ' derived instance written by it is read back as that same contract.
            Dim serializer = New System.Runtime.Serialization.DataContractSerializer(GetType(tblParameterEducation))

            ' Each call writes all 98 data members plus the tracker to XML in memory and parses
            ' them back. Clone therefore costs far more than a field copy, and the cost grows with
            ' the length of the string values.
            Using ms = New MemoryStream()
                ' IsReference on the contract makes the writer emit object identifiers. An object
                ' reached twice during writing is restored as one shared instance in the copy.
                serializer.WriteObject(ms, Me)
                ' The stream is rewound before reading. Left at the end, ReadObject would find no
                ' data and fail.
                ms.Position = 0
                ' The Return inside Using disposes the stream after ReadObject has finished.
                ' Nothing in the copy refers back to the stream.
                Return DirectCast(serializer.ReadObject(ms), tblParameterEducation)

            End Using
        End Function

        ''' <summary>
        ''' The DataMember sits on the property, not on the field, so the serializer reads and
        ''' writes ID through the getter and setter. As a result, the key check in the setter also
        ''' runs while data is being loaded.
        ''' </summary>
        <DataMember()>
        Public Property ID() As Guid
            Get
                ' Getters here read only their field and never touch ChangeTracker. Reading
                ' properties therefore never creates a tracker or changes the state.
                Return _iD
            End Get
            Set(value As Guid)
                ' The equality test comes first, so assigning the current ID again never throws,
                ' even on a tracked object that is not Added.
                If Not Object.Equals(Me._iD, value) Then
                    ' A key may change only while tracking is off or the object is still Added.
                    ' Once the record exists elsewhere, a new key would no longer identify the
                    ' same row. During deserialization this check runs against the tracker that
                    ' was read just before this member.
                    If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
                        ' When this throws, nothing has changed: the field keeps its old value, no
                        ' original value is recorded and no event is raised. Example: setting a
                        ' new Guid on a tracked Unchanged record throws here, while the same
                        ' assignment on an Added record goes through.
                        Throw New InvalidOperationException("The property 'ID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    ' Unlike the other setters, the key does not pass its old value to
                    ' RecordOriginalValue.
                    Me._iD = value
                    ' For an Added object the state stays Added. For any other state apart from
                    ' Deleted, changing the key marks the object Modified.
                    Me.OnPropertyChanged("ID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' DataMember without a Name uses the property name as the element name. Renaming any of
        ''' these properties changes the data contract as well as the entry that
        ''' GetDataboundProperties must carry.
        ''' </summary>
        <DataMember()>
        Public Property UseArea As Boolean
            Get
                Return _useArea
            End Get
            Set(value As Boolean)
                ' Every setter follows the same pattern. Compare, record the old value, assign,
                ' then notify. Object.Equals compares by value here, so assigning the current
                ' value does nothing and leaves the state alone. Setting a value back to what it
                ' was before still counts as a change: the shown code never returns the state to
                ' Unchanged.
                If Not Object.Equals(Me._useArea, value) Then
                    ' The old value is recorded before the field is overwritten. In the other
                    ' order the tracker would receive the new value as the original.
                    Me.ChangeTracker.RecordOriginalValue("UseArea", Me._useArea)
                    ' If RecordOriginalValue throws, this line is never reached and the property
                    ' keeps its old value, with no state change and no event.
                    Me._useArea = value
                    ' Notification comes last, so bound controls and handlers read the new value.
                    Me.OnPropertyChanged("UseArea")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseFaculty As Boolean
            Get
                Return _useFaculty
            End Get
            Set(value As Boolean)
                ' Worked example: UseFaculty is False and the tracker is Unchanged. Assigning True
                ' records False as the original, stores True, assigns Modified and raises
                ' PropertyChanged for UseFaculty. Assigning True a second time fails this test and
                ' does nothing.
                If Not Object.Equals(Me._useFaculty, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseFaculty", Me._useFaculty)
                    Me._useFaculty = value
                    Me.OnPropertyChanged("UseFaculty")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseFunding As Boolean
            Get
                Return _useFunding
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useFunding, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseFunding", Me._useFunding)
                    Me._useFunding = value
                    Me.OnPropertyChanged("UseFunding")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseDepartment As Boolean
            Get
                Return _useDepartment
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useDepartment, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseDepartment", Me._useDepartment)
                    Me._useDepartment = value
                    Me.OnPropertyChanged("UseDepartment")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseAllocHour As Boolean
            Get
                Return _useAllocHour
            End Get
            Set(value As Boolean)
                ' Object.Equals receives both Booleans boxed, and Boolean equality compares their
                ' values. Two separate boxes holding True therefore count as equal, and the setter
                ' returns without recording anything.
                If Not Object.Equals(Me._useAllocHour, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseAllocHour", Me._useAllocHour)
                    Me._useAllocHour = value
                    Me.OnPropertyChanged("UseAllocHour")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseBreaks As Boolean
            Get
                Return _useBreaks
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useBreaks, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseBreaks", Me._useBreaks)
                    Me._useBreaks = value
                    Me.OnPropertyChanged("UseBreaks")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseTravel As Boolean
            Get
                Return _useTravel
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useTravel, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseTravel", Me._useTravel)
                    Me._useTravel = value
                    Me.OnPropertyChanged("UseTravel")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseTravelMileage As Boolean
            Get
                Return _useTravelMileage
            End Get
            Set(value As Boolean)
                ' UseTravelMileage is set independently of UseTravel. This class does not tie them
                ' together, so mileage may be True while travel is False.
                If Not Object.Equals(Me._useTravelMileage, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseTravelMileage", Me._useTravelMileage)
                    Me._useTravelMileage = value
                    Me.OnPropertyChanged("UseTravelMileage")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseResourceLocation As Boolean
            Get
                Return _useResourceLocation
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useResourceLocation, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseResourceLocation", Me._useResourceLocation)
                    Me._useResourceLocation = value
                    Me.OnPropertyChanged("UseResourceLocation")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseScheduleStatus As Boolean
            Get
                Return _useScheduleStatus
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useScheduleStatus, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseScheduleStatus", Me._useScheduleStatus)
                    Me._useScheduleStatus = value
                    Me.OnPropertyChanged("UseScheduleStatus")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseSubscriptions As Boolean
            Get
                Return _useSubscriptions
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useSubscriptions, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseSubscriptions", Me._useSubscriptions)
                    Me._useSubscriptions = value
                    Me.OnPropertyChanged("UseSubscriptions")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseEthnicGroups As Boolean
            Get
                Return _useEthnicGroups
            End Get
            Set(value As Boolean)
                ' UseEthnicGroups and the string EPEthnicGroup are separate members. Changing this
                ' flag leaves that string as it is.
                If Not Object.Equals(Me._useEthnicGroups, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseEthnicGroups", Me._useEthnicGroups)
                    Me._useEthnicGroups = value
                    Me.OnPropertyChanged("UseEthnicGroups")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseGenres As Boolean
            Get
                Return _useGenres
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useGenres, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseGenres", Me._useGenres)
                    Me._useGenres = value
                    Me.OnPropertyChanged("UseGenres")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UsePayscales As Boolean
            Get
                Return _usePayscales
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._usePayscales, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UsePayscales", Me._usePayscales)
                    Me._usePayscales = value
                    Me.OnPropertyChanged("UsePayscales")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseTeacherContracts As Boolean
            Get
                Return _useTeacherContracts
            End Get
            Set(value As Boolean)
                ' Example: UseTeacherContracts is True. Setting it to False and then back to True
                ' passes this test twice, so RecordOriginalValue is called first with True and
                ' then with False. OnPropertyChanged assigns Modified both times.
                If Not Object.Equals(Me._useTeacherContracts, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseTeacherContracts", Me._useTeacherContracts)
                    Me._useTeacherContracts = value
                    Me.OnPropertyChanged("UseTeacherContracts")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseCoachRoutes As Boolean
            Get
                Return _useCoachRoutes
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useCoachRoutes, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseCoachRoutes", Me._useCoachRoutes)
                    Me._useCoachRoutes = value
                    Me.OnPropertyChanged("UseCoachRoutes")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseActivityClassifications As Boolean
            Get
                Return _useActivityClassifications
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useActivityClassifications, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseActivityClassifications", Me._useActivityClassifications)
                    Me._useActivityClassifications = value
                    Me.OnPropertyChanged("UseActivityClassifications")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseActivityGroups As Boolean
            Get
                Return _useActivityGroups
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useActivityGroups, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseActivityGroups", Me._useActivityGroups)
                    Me._useActivityGroups = value
                    Me.OnPropertyChanged("UseActivityGroups")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseSubjects As Boolean
            Get
                Return _useSubjects
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useSubjects, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseSubjects", Me._useSubjects)
                    Me._useSubjects = value
                    Me.OnPropertyChanged("UseSubjects")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseSponsors As Boolean
            Get
                Return _useSponsors
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useSponsors, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseSponsors", Me._useSponsors)
                    Me._useSponsors = value
                    Me.OnPropertyChanged("UseSponsors")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseRemissions As Boolean
            Get
                Return _useRemissions
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useRemissions, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseRemissions", Me._useRemissions)
                    Me._useRemissions = value
                    Me.OnPropertyChanged("UseRemissions")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseFinance As Boolean
            Get
                Return _useFinance
            End Get
            Set(value As Boolean)
                ' UseFinance, UseSubsidies and UseDebtorSummary are not linked in this class.
                ' Turning UseFinance off leaves the other two as they were.
                If Not Object.Equals(Me._useFinance, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseFinance", Me._useFinance)
                    Me._useFinance = value
                    Me.OnPropertyChanged("UseFinance")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseSubsidies As Boolean
            Get
                Return _useSubsidies
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useSubsidies, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseSubsidies", Me._useSubsidies)
                    Me._useSubsidies = value
                    Me.OnPropertyChanged("UseSubsidies")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseResources As Boolean
            Get
                Return _useResources
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useResources, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseResources", Me._useResources)
                    Me._useResources = value
                    Me.OnPropertyChanged("UseResources")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseComplexProvisions As Boolean
            Get
                Return _useComplexProvisions
            End Get
            Set(value As Boolean)
                ' On a Deleted record this setter still stores the value, records the original and
                ' raises PropertyChanged. Only the state assignment inside OnPropertyChanged is
                ' skipped.
                If Not Object.Equals(Me._useComplexProvisions, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseComplexProvisions", Me._useComplexProvisions)
                    Me._useComplexProvisions = value
                    Me.OnPropertyChanged("UseComplexProvisions")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseMultipleCentres As Boolean
            Get
                Return _useMultipleCentres
            End Get
            Set(value As Boolean)
                ' On an Added record, the state is still Added after this assignment.
                ' RecordOriginalValue is nonetheless called with the previous value.
                If Not Object.Equals(Me._useMultipleCentres, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseMultipleCentres", Me._useMultipleCentres)
                    Me._useMultipleCentres = value
                    Me.OnPropertyChanged("UseMultipleCentres")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseSchools As Boolean
            Get
                Return _useSchools
            End Get
            Set(value As Boolean)
                ' UseSchools has no effect on the school contact texts kept in this record. They
                ' keep their values whichever way this flag is set.
                If Not Object.Equals(Me._useSchools, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseSchools", Me._useSchools)
                    Me._useSchools = value
                    Me.OnPropertyChanged("UseSchools")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseProvisionPupilCount As Boolean
            Get
                Return _useProvisionPupilCount
            End Get
            Set(value As Boolean)
                ' Each setter repeats its property name twice as a literal, once for
                ' RecordOriginalValue and once for OnPropertyChanged. Both must match the property
                ' name exactly, or the tracker and the event handlers receive a name that no
                ' property has.
                If Not Object.Equals(Me._useProvisionPupilCount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseProvisionPupilCount", Me._useProvisionPupilCount)
                    Me._useProvisionPupilCount = value
                    Me.OnPropertyChanged("UseProvisionPupilCount")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseProvisionMaxSessions As Boolean
            Get
                Return _useProvisionMaxSessions
            End Get
            Set(value As Boolean)
                ' Handlers subscribed to PropertyChanged run synchronously inside this call. A
                ' handler that throws leaves the new value stored and the state already changed.
                If Not Object.Equals(Me._useProvisionMaxSessions, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseProvisionMaxSessions", Me._useProvisionMaxSessions)
                    Me._useProvisionMaxSessions = value
                    Me.OnPropertyChanged("UseProvisionMaxSessions")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property StartAcademicYearMonth As Byte
            Get
                Return _startAcademicYearMonth
            End Get
            Set(value As Byte)
                ' The setter accepts any Byte from 0 to 255. It does not check that the value is a
                ' month number from 1 to 12.
                If Not Object.Equals(Me._startAcademicYearMonth, value) Then
                    ' A new record holds 0 here until a value is loaded or set. Example: assigning
                    ' 9 over 0 records 0 as the original, and a later assignment of 0 records 9.
                    ' Repeating the current number does nothing, because Byte values compare by
                    ' value.
                    Me.ChangeTracker.RecordOriginalValue("StartAcademicYearMonth", Me._startAcademicYearMonth)
                    Me._startAcademicYearMonth = value
                    Me.OnPropertyChanged("StartAcademicYearMonth")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property AllocHoursText As String
            Get
                Return _allocHoursText
            End Get
            Set(value As String)
                ' String comparison here is case-sensitive, and Nothing is not equal to an empty
                ' string. Replacing Nothing with an empty value therefore counts as a change and
                ' marks the object Modified.
                If Not Object.Equals(Me._allocHoursText, value) Then
                    Me.ChangeTracker.RecordOriginalValue("AllocHoursText", Me._allocHoursText)
                    Me._allocHoursText = value
                    Me.OnPropertyChanged("AllocHoursText")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ConsentDate1Dsc As String
            Get
                Return _consentDate1Dsc
            End Get
            Set(value As String)
                ' The four ConsentDate Dsc properties are independent. Setting one never touches
                ' the others, and each is recorded under its own name.
                If Not Object.Equals(Me._consentDate1Dsc, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ConsentDate1Dsc", Me._consentDate1Dsc)
                    Me._consentDate1Dsc = value
                    Me.OnPropertyChanged("ConsentDate1Dsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ConsentDate2Dsc As String
            Get
                Return _consentDate2Dsc
            End Get
            Set(value As String)
                If Not Object.Equals(Me._consentDate2Dsc, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ConsentDate2Dsc", Me._consentDate2Dsc)
                    Me._consentDate2Dsc = value
                    Me.OnPropertyChanged("ConsentDate2Dsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ConsentDate3Dsc As String
            Get
                Return _consentDate3Dsc
            End Get
            Set(value As String)
                If Not Object.Equals(Me._consentDate3Dsc, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ConsentDate3Dsc", Me._consentDate3Dsc)
                    Me._consentDate3Dsc = value
                    Me.OnPropertyChanged("ConsentDate3Dsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ConsentDate4Dsc As String
            Get
                Return _consentDate4Dsc
            End Get
            Set(value As String)
                If Not Object.Equals(Me._consentDate4Dsc, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ConsentDate4Dsc", Me._consentDate4Dsc)
                    Me._consentDate4Dsc = value
                    Me.OnPropertyChanged("ConsentDate4Dsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property AllowDuplicatePupilTuition As Boolean
            Get
                Return _allowDuplicatePupilTuition
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._allowDuplicatePupilTuition, value) Then
                    ' During deserialization this call can land on the temporary tracker described
                    ' on ChangeTracker, because this member is read before ChangeTracker. Whatever
                    ' is recorded there is lost when that tracker is replaced a few members later.
                    Me.ChangeTracker.RecordOriginalValue("AllowDuplicatePupilTuition", Me._allowDuplicatePupilTuition)
                    Me._allowDuplicatePupilTuition = value
                    Me.OnPropertyChanged("AllowDuplicatePupilTuition")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ExternalPupilDatabase As Boolean
            Get
                Return _externalPupilDatabase
            End Get
            Set(value As Boolean)
                ' Turning this flag off leaves the DSN, UID, PWD and View values in place. They
                ' stay in the record and in every serialized copy or clone.
                If Not Object.Equals(Me._externalPupilDatabase, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ExternalPupilDatabase", Me._externalPupilDatabase)
                    Me._externalPupilDatabase = value
                    Me.OnPropertyChanged("ExternalPupilDatabase")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ExternalPupilDSN As String
            Get
                Return _externalPupilDSN
            End Get
            Set(value As String)
                If Not Object.Equals(Me._externalPupilDSN, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ExternalPupilDSN", Me._externalPupilDSN)
                    Me._externalPupilDSN = value
                    Me.OnPropertyChanged("ExternalPupilDSN")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ExternalPupilUID As String
            Get
                Return _externalPupilUID
            End Get
            Set(value As String)
                If Not Object.Equals(Me._externalPupilUID, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ExternalPupilUID", Me._externalPupilUID)
                    Me._externalPupilUID = value
                    Me.OnPropertyChanged("ExternalPupilUID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ExternalPupilPWD As String
            Get
                Return _externalPupilPWD
            End Get
            Set(value As String)
                ' The password is held and compared as a plain string. The previous value is
                ' handed to RecordOriginalValue. As a DataMember it is written out by Clone and by
                ' any DataContract serialization of this record.
                If Not Object.Equals(Me._externalPupilPWD, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ExternalPupilPWD", Me._externalPupilPWD)
                    Me._externalPupilPWD = value
                    Me.OnPropertyChanged("ExternalPupilPWD")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ExternalPupilView As String
            Get
                Return _externalPupilView
            End Get
            Set(value As String)
                If Not Object.Equals(Me._externalPupilView, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ExternalPupilView", Me._externalPupilView)
                    Me._externalPupilView = value
                    Me.OnPropertyChanged("ExternalPupilView")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ExternalPupilRedirectInternal As Boolean
            Get
                Return _externalPupilRedirectInternal
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._externalPupilRedirectInternal, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ExternalPupilRedirectInternal", Me._externalPupilRedirectInternal)
                    Me._externalPupilRedirectInternal = value
                    Me.OnPropertyChanged("ExternalPupilRedirectInternal")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPWebService As Boolean
            Get
                Return _ePWebService
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._ePWebService, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPWebService", Me._ePWebService)
                    Me._ePWebService = value
                    Me.OnPropertyChanged("EPWebService")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPWebServiceURL As String
            Get
                Return _ePWebServiceURL
            End Get
            Set(value As String)
                ' The URL is stored exactly as given. No Uri parsing or check takes place here, so
                ' any string is accepted.
                If Not Object.Equals(Me._ePWebServiceURL, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPWebServiceURL", Me._ePWebServiceURL)
                    Me._ePWebServiceURL = value
                    Me.OnPropertyChanged("EPWebServiceURL")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPWebServiceUseClass As Boolean
            Get
                Return _ePWebServiceUseClass
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._ePWebServiceUseClass, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPWebServiceUseClass", Me._ePWebServiceUseClass)
                    Me._ePWebServiceUseClass = value
                    Me.OnPropertyChanged("EPWebServiceUseClass")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPProxyURL As String
            Get
                Return _ePProxyURL
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePProxyURL, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPProxyURL", Me._ePProxyURL)
                    Me._ePProxyURL = value
                    Me.OnPropertyChanged("EPProxyURL")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPProxyPort As Integer
            Get
                Return _ePProxyPort
            End Get
            Set(value As Integer)
                ' Any Integer is accepted, including zero, negative values and numbers above
                ' 65535.
                If Not Object.Equals(Me._ePProxyPort, value) Then
                    ' Example: changing the port from 8080 to 0 records 8080 as the original.
                    ' Because 0 is also the value on a new record, a stored 0 cannot be told apart
                    ' from a port that was never set.
                    Me.ChangeTracker.RecordOriginalValue("EPProxyPort", Me._ePProxyPort)
                    Me._ePProxyPort = value
                    Me.OnPropertyChanged("EPProxyPort")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPProxyUserName As String
            Get
                Return _ePProxyUserName
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePProxyUserName, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPProxyUserName", Me._ePProxyUserName)
                    Me._ePProxyUserName = value
                    Me.OnPropertyChanged("EPProxyUserName")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPProxyPassword As String
            Get
                Return _ePProxyPassword
            End Get
            Set(value As String)
                ' Like ExternalPupilPWD, the proxy password is handed to RecordOriginalValue when
                ' changed. It is included wherever this record is serialized.
                If Not Object.Equals(Me._ePProxyPassword, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPProxyPassword", Me._ePProxyPassword)
                    Me._ePProxyPassword = value
                    Me.OnPropertyChanged("EPProxyPassword")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ExternalPupilDOBRequired As Boolean
            Get
                Return _externalPupilDOBRequired
            End Get
            Set(value As Boolean)
                ' This flag and EPDOB are independent. Setting it to True does not check that
                ' EPDOB holds anything.
                If Not Object.Equals(Me._externalPupilDOBRequired, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ExternalPupilDOBRequired", Me._externalPupilDOBRequired)
                    Me._externalPupilDOBRequired = value
                    Me.OnPropertyChanged("ExternalPupilDOBRequired")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPLastName As String
            Get
                Return _ePLastName
            End Get
            Set(value As String)
                ' Strings are compared character by character. Example: EPLastName holds
                ' "Surname", and assigning "Surname " with a trailing space passes this test,
                ' records "Surname" and marks the record Modified.
                If Not Object.Equals(Me._ePLastName, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPLastName", Me._ePLastName)
                    Me._ePLastName = value
                    Me.OnPropertyChanged("EPLastName")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPMiddleName As String
            Get
                Return _ePMiddleName
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePMiddleName, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPMiddleName", Me._ePMiddleName)
                    Me._ePMiddleName = value
                    ' A handler that sets another property from inside PropertyChanged enters that
                    ' property's setter in turn, which records and notifies on its own. Setting a
                    ' property to its current value from a handler stops at the equality test, so
                    ' there is no loop.
                    Me.OnPropertyChanged("EPMiddleName")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPFirstName As String
            Get
                Return _ePFirstName
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePFirstName, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPFirstName", Me._ePFirstName)
                    Me._ePFirstName = value
                    Me.OnPropertyChanged("EPFirstName")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPGender As String
            Get
                Return _ePGender
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePGender, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPGender", Me._ePGender)
                    Me._ePGender = value
                    Me.OnPropertyChanged("EPGender")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPAddressLine1 As String
            Get
                Return _ePAddressLine1
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePAddressLine1, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPAddressLine1", Me._ePAddressLine1)
                    Me._ePAddressLine1 = value
                    Me.OnPropertyChanged("EPAddressLine1")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPAddressLine2 As String
            Get
                Return _ePAddressLine2
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePAddressLine2, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPAddressLine2", Me._ePAddressLine2)
                    Me._ePAddressLine2 = value
                    Me.OnPropertyChanged("EPAddressLine2")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPTown As String
            Get
                Return _ePTown
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePTown, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPTown", Me._ePTown)
                    Me._ePTown = value
                    Me.OnPropertyChanged("EPTown")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPCounty As String
            Get
                Return _ePCounty
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePCounty, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPCounty", Me._ePCounty)
                    Me._ePCounty = value
                    Me.OnPropertyChanged("EPCounty")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPCountry As String
            Get
                Return _ePCountry
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePCountry, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPCountry", Me._ePCountry)
                    Me._ePCountry = value
                    Me.OnPropertyChanged("EPCountry")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPPostCode As String
            Get
                Return _ePPostCode
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePPostCode, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPPostCode", Me._ePPostCode)
                    Me._ePPostCode = value
                    Me.OnPropertyChanged("EPPostCode")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPParentTitle As String
            Get
                Return _ePParentTitle
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePParentTitle, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPParentTitle", Me._ePParentTitle)
                    Me._ePParentTitle = value
                    Me.OnPropertyChanged("EPParentTitle")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPParentFirstName As String
            Get
                Return _ePParentFirstName
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePParentFirstName, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPParentFirstName", Me._ePParentFirstName)
                    Me._ePParentFirstName = value
                    Me.OnPropertyChanged("EPParentFirstName")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPParentMiddleName As String
            Get
                Return _ePParentMiddleName
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePParentMiddleName, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPParentMiddleName", Me._ePParentMiddleName)
                    Me._ePParentMiddleName = value
                    Me.OnPropertyChanged("EPParentMiddleName")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPParentLastName As String
            Get
                Return _ePParentLastName
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePParentLastName, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPParentLastName", Me._ePParentLastName)
                    Me._ePParentLastName = value
                    Me.OnPropertyChanged("EPParentLastName")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPParentHomeTelNo As String
            Get
                Return _ePParentHomeTelNo
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePParentHomeTelNo, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPParentHomeTelNo", Me._ePParentHomeTelNo)
                    Me._ePParentHomeTelNo = value
                    Me.OnPropertyChanged("EPParentHomeTelNo")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPParentBusinessTelNo As String
            Get
                Return _ePParentBusinessTelNo
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePParentBusinessTelNo, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPParentBusinessTelNo", Me._ePParentBusinessTelNo)
                    Me._ePParentBusinessTelNo = value
                    Me.OnPropertyChanged("EPParentBusinessTelNo")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPParentMobileTelNo As String
            Get
                Return _ePParentMobileTelNo
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePParentMobileTelNo, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPParentMobileTelNo", Me._ePParentMobileTelNo)
                    Me._ePParentMobileTelNo = value
                    Me.OnPropertyChanged("EPParentMobileTelNo")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPParentEmailAddress As String
            Get
                Return _ePParentEmailAddress
            End Get
            Set(value As String)
                ' No format check is made here. Any string, an empty one included, is stored and
                ' recorded.
                If Not Object.Equals(Me._ePParentEmailAddress, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPParentEmailAddress", Me._ePParentEmailAddress)
                    Me._ePParentEmailAddress = value
                    Me.OnPropertyChanged("EPParentEmailAddress")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPDOB As String
            Get
                Return _ePDOB
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePDOB, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPDOB", Me._ePDOB)
                    Me._ePDOB = value
                    Me.OnPropertyChanged("EPDOB")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPEthnicGroup As String
            Get
                Return _ePEthnicGroup
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePEthnicGroup, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPEthnicGroup", Me._ePEthnicGroup)
                    Me._ePEthnicGroup = value
                    Me.OnPropertyChanged("EPEthnicGroup")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPSEN As String
            Get
                Return _ePSEN
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePSEN, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPSEN", Me._ePSEN)
                    Me._ePSEN = value
                    Me.OnPropertyChanged("EPSEN")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPUPN As String
            Get
                Return _ePUPN
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePUPN, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPUPN", Me._ePUPN)
                    Me._ePUPN = value
                    Me.OnPropertyChanged("EPUPN")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPMale As String
            Get
                Return _ePMale
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePMale, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPMale", Me._ePMale)
                    Me._ePMale = value
                    Me.OnPropertyChanged("EPMale")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPFemale As String
            Get
                Return _ePFemale
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePFemale, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPFemale", Me._ePFemale)
                    Me._ePFemale = value
                    Me.OnPropertyChanged("EPFemale")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPLookedAfterChild As String
            Get
                Return _ePLookedAfterChild
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePLookedAfterChild, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPLookedAfterChild", Me._ePLookedAfterChild)
                    Me._ePLookedAfterChild = value
                    Me.OnPropertyChanged("EPLookedAfterChild")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPFreeSchoolMeals As String
            Get
                Return _ePFreeSchoolMeals
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePFreeSchoolMeals, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPFreeSchoolMeals", Me._ePFreeSchoolMeals)
                    Me._ePFreeSchoolMeals = value
                    Me.OnPropertyChanged("EPFreeSchoolMeals")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPCurrentSchoolDFENo As String
            Get
                Return _ePCurrentSchoolDFENo
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePCurrentSchoolDFENo, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPCurrentSchoolDFENo", Me._ePCurrentSchoolDFENo)
                    Me._ePCurrentSchoolDFENo = value
                    Me.OnPropertyChanged("EPCurrentSchoolDFENo")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EPCurrentSchoolStartDate As String
            Get
                Return _ePCurrentSchoolStartDate
            End Get
            Set(value As String)
                If Not Object.Equals(Me._ePCurrentSchoolStartDate, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EPCurrentSchoolStartDate", Me._ePCurrentSchoolStartDate)
                    Me._ePCurrentSchoolStartDate = value
                    Me.OnPropertyChanged("EPCurrentSchoolStartDate")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseTeacherAdmissionLetters As Boolean
            Get
                Return _useTeacherAdmissionLetters
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useTeacherAdmissionLetters, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseTeacherAdmissionLetters", Me._useTeacherAdmissionLetters)
                    Me._useTeacherAdmissionLetters = value
                    Me.OnPropertyChanged("UseTeacherAdmissionLetters")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseCourses As Boolean
            Get
                Return _useCourses
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useCourses, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseCourses", Me._useCourses)
                    Me._useCourses = value
                    Me.OnPropertyChanged("UseCourses")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property SchoolPrimaryContactText As String
            Get
                Return _schoolPrimaryContactText
            End Get
            Set(value As String)
                ' The primary, secondary and third school contact texts are recorded under
                ' separate names. Clearing one leaves the other two as they were.
                If Not Object.Equals(Me._schoolPrimaryContactText, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolPrimaryContactText", Me._schoolPrimaryContactText)
                    Me._schoolPrimaryContactText = value
                    Me.OnPropertyChanged("SchoolPrimaryContactText")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property SchoolSecondaryContactText As String
            Get
                Return _schoolSecondaryContactText
            End Get
            Set(value As String)
                If Not Object.Equals(Me._schoolSecondaryContactText, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolSecondaryContactText", Me._schoolSecondaryContactText)
                    Me._schoolSecondaryContactText = value
                    Me.OnPropertyChanged("SchoolSecondaryContactText")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property LockScheduleAfterBilling As Boolean
            Get
                Return _lockScheduleAfterBilling
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._lockScheduleAfterBilling, value) Then
                    Me.ChangeTracker.RecordOriginalValue("LockScheduleAfterBilling", Me._lockScheduleAfterBilling)
                    Me._lockScheduleAfterBilling = value
                    Me.OnPropertyChanged("LockScheduleAfterBilling")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseDebtorSummary As Boolean
            Get
                Return _useDebtorSummary
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useDebtorSummary, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseDebtorSummary", Me._useDebtorSummary)
                    Me._useDebtorSummary = value
                    Me.OnPropertyChanged("UseDebtorSummary")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property DefaultRegisteryKey As Nullable(Of Guid)
            Get
                Return _defaultRegisteryKey
            End Get
            Set(value As Nullable(Of Guid))
                ' An empty Nullable boxes to Nothing, so assigning Nothing over Nothing is not a
                ' change. Nothing and Guid.Empty compare as different values.
                If Not Object.Equals(Me._defaultRegisteryKey, value) Then
                    ' When no key had been set, the original handed to the tracker is an empty
                    ' Nullable. The tracker therefore receives a missing original rather than
                    ' Guid.Empty.
                    Me.ChangeTracker.RecordOriginalValue("DefaultRegisteryKey", Me._defaultRegisteryKey)
                    Me._defaultRegisteryKey = value
                    Me.OnPropertyChanged("DefaultRegisteryKey")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property HighlightPupilsWithDebtOnSchedule As Boolean
            Get
                Return _highlightPupilsWithDebtOnSchedule
            End Get
            Set(value As Boolean)
                ' This flag is stored independently of UseDebtorSummary. The class allows it to be
                ' True while that flag is False.
                If Not Object.Equals(Me._highlightPupilsWithDebtOnSchedule, value) Then
                    Me.ChangeTracker.RecordOriginalValue("HighlightPupilsWithDebtOnSchedule", Me._highlightPupilsWithDebtOnSchedule)
                    Me._highlightPupilsWithDebtOnSchedule = value
                    Me.OnPropertyChanged("HighlightPupilsWithDebtOnSchedule")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PropagatePupilTimeTableModifications As Boolean
            Get
                Return _propagatePupilTimeTableModifications
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._propagatePupilTimeTableModifications, value) Then
                    Me.ChangeTracker.RecordOriginalValue("PropagatePupilTimeTableModifications", Me._propagatePupilTimeTableModifications)
                    Me._propagatePupilTimeTableModifications = value
                    Me.OnPropertyChanged("PropagatePupilTimeTableModifications")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PupilTuitionGroupDurationIsPerPupil As Boolean
            Get
                Return _pupilTuitionGroupDurationIsPerPupil
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._pupilTuitionGroupDurationIsPerPupil, value) Then
                    Me.ChangeTracker.RecordOriginalValue("PupilTuitionGroupDurationIsPerPupil", Me._pupilTuitionGroupDurationIsPerPupil)
                    Me._pupilTuitionGroupDurationIsPerPupil = value
                    Me.OnPropertyChanged("PupilTuitionGroupDurationIsPerPupil")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property SchoolThirdContactText As String
            Get
                Return _schoolThirdContactText
            End Get
            Set(value As String)
                If Not Object.Equals(Me._schoolThirdContactText, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolThirdContactText", Me._schoolThirdContactText)
                    Me._schoolThirdContactText = value
                    Me.OnPropertyChanged("SchoolThirdContactText")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseWaitingLists As Boolean
            Get
                Return _useWaitingLists
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useWaitingLists, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseWaitingLists", Me._useWaitingLists)
                    Me._useWaitingLists = value
                    Me.OnPropertyChanged("UseWaitingLists")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UseApplications As Boolean
            Get
                Return _useApplications
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._useApplications, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseApplications", Me._useApplications)
                    Me._useApplications = value
                    Me.OnPropertyChanged("UseApplications")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property AssumeAttendanceAndLessonDelivery As Boolean
            Get
                Return _assumeAttendanceAndLessonDelivery
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._assumeAttendanceAndLessonDelivery, value) Then
                    Me.ChangeTracker.RecordOriginalValue("AssumeAttendanceAndLessonDelivery", Me._assumeAttendanceAndLessonDelivery)
                    Me._assumeAttendanceAndLessonDelivery = value
                    Me.OnPropertyChanged("AssumeAttendanceAndLessonDelivery")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property FSMText As String
            Get
                Return _fSMText
            End Get
            Set(value As String)
                If Not Object.Equals(Me._fSMText, value) Then
                    Me.ChangeTracker.RecordOriginalValue("FSMText", Me._fSMText)
                    Me._fSMText = value
                    Me.OnPropertyChanged("FSMText")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property OrganisationPrimaryContactText As String
            Get
                Return _organisationPrimaryContactText
            End Get
            Set(value As String)
                If Not Object.Equals(Me._organisationPrimaryContactText, value) Then
                    Me.ChangeTracker.RecordOriginalValue("OrganisationPrimaryContactText", Me._organisationPrimaryContactText)
                    Me._organisationPrimaryContactText = value
                    Me.OnPropertyChanged("OrganisationPrimaryContactText")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property OrganisationSecondaryContactText As String
            Get
                Return _organisationSecondaryContactText
            End Get
            Set(value As String)
                If Not Object.Equals(Me._organisationSecondaryContactText, value) Then
                    Me.ChangeTracker.RecordOriginalValue("OrganisationSecondaryContactText", Me._organisationSecondaryContactText)
                    Me._organisationSecondaryContactText = value
                    Me.OnPropertyChanged("OrganisationSecondaryContactText")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property OrganisationThirdContactText As String
            Get
                Return _organisationThirdContactText
            End Get
            Set(value As String)
                If Not Object.Equals(Me._organisationThirdContactText, value) Then
                    Me.ChangeTracker.RecordOriginalValue("OrganisationThirdContactText", Me._organisationThirdContactText)
                    Me._organisationThirdContactText = value
                    Me.OnPropertyChanged("OrganisationThirdContactText")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property AllowAnyResourceTypeReplace As Boolean
            Get
                Return _allowAnyResourceTypeReplace
            End Get
            Set(value As Boolean)
                ' This is the last data property. A property added after it needs its own field, a
                ' DataMember attribute, a setter that follows the same four steps and an entry in
                ' GetDataboundProperties.
                If Not Object.Equals(Me._allowAnyResourceTypeReplace, value) Then
                    Me.ChangeTracker.RecordOriginalValue("AllowAnyResourceTypeReplace", Me._allowAnyResourceTypeReplace)
                    Me._allowAnyResourceTypeReplace = value
                    Me.OnPropertyChanged("AllowAnyResourceTypeReplace")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This method is Overridable. A derived class that overrides it must call the base method,
        ''' or the setters here stop assigning Modified and raising PropertyChanged.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added stays Added and Deleted stays Deleted. Turning either into Modified would
            ' change how the record is persisted: an insert would become an update, and a deletion
            ' would become an update. Every other state, Unchanged included, becomes Modified.
            If (Not (Me.ChangeTracker.State = ObjectState.Added) AndAlso Not (Me.ChangeTracker.State = ObjectState.Deleted)) Then
                ' Example: an Unchanged record becomes Modified on its first property change. A
                ' record already Modified is assigned Modified again, so its state stays the same.
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            ' The event is raised after the state has changed. Handlers that read
            ' ChangeTracker.State inside the event already see Modified.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes only notify bindings. They leave the tracker state alone, unlike
        ''' OnPropertyChanged.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            ' No state check comes first. A navigation change on an Added, Deleted or Unchanged
            ' record therefore only reaches the handlers.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is Private and exists only as the interface member. Subscribers must go
        ''' through INotifyPropertyChanged. RaiseEvent with no subscribers does nothing.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' DataContractSerializer reads data members in alphabetical order. AllocHoursText,
        ''' AllowAnyResourceTypeReplace, AllowDuplicatePupilTuition and
        ''' AssumeAttendanceAndLessonDelivery are therefore set before this property. Their setters
        ''' go through the getter and create a temporary tracker. This setter then replaces that
        ''' tracker with the deserialized one, which carries on for every later member, ID included.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first use, so this getter never returns Nothing. Any
                ' property setter, the ID check or OnDeserializedMethod can be the first use.
                If (Me._changeTracker Is Nothing) Then
                    ' A tracker built here starts with whatever defaults ObjectChangeTracker gives
                    ' it. For deserialized records, OnDeserializedMethod is what later turns
                    ' tracking on.
                    Me._changeTracker = New ObjectChangeTracker()
                    ' This subscription is what makes a move to Deleted reach
                    ' ClearNavigationProperties. A tracker created here without it would never
                    ' call back into this object.
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                ' Every caller receives the same tracker instance until the setter replaces it.
                ' Changes made through one reference are therefore seen by all.
                Return Me._changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The old tracker is unhooked first. Otherwise it keeps a reference to this object
                ' and keeps calling HandleObjectStateChanging after it has been replaced.
                If (Not Me._changeTracker Is Nothing) Then
                    ' In Visual Basic, Not binds more loosely than Is. The test therefore reads as
                    ' Not (Me._changeTracker Is Nothing).
                    RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                ' Nothing is accepted here. The next read of ChangeTracker then builds a fresh
                ' tracker and hooks it up again.
                Me._changeTracker = value
                ' The same tracker may be assigned twice. The RemoveHandler above unhooks it
                ' first, so it ends up with one subscription rather than two.
                If (Not Me._changeTracker Is Nothing) Then
                    ' AddressOf HandleObjectStateChanging creates a delegate whose target is this
                    ' instance. RemoveHandler with the same expression matches it, because
                    ' delegates compare by target and method.
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' NonSerialized only affects field-based formatting through the Serializable attribute.
        ''' DataContractSerializer ignores the field and goes through the ChangeTracker data member
        ''' instead. After a field-based round trip this field is Nothing, and the getter supplies a
        ''' new tracker on first access.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Only a move to Deleted is acted on. Other state changes pass through without touching
        ''' this object.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Example: a move from Modified to Deleted calls ClearNavigationProperties once, while
            ' a move from Unchanged to Modified fails this test and returns.
            If (e.NewState = ObjectState.Deleted) Then
                ' ClearNavigationProperties is empty in this class. A deletion therefore has no
                ' effect through this path unless a derived class overrides it.
                Me.ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Backing field for IsDeserializing. It is False on a new instance and after
        ''' deserialization finishes.
        ''' </summary>
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' True only between OnDeserializingMethod and OnDeserializedMethod. It can be set only
        ''' from inside this class. The property setters here do not read it, so during
        ''' deserialization they still call RecordOriginalValue and OnPropertyChanged.
        ''' </summary>
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                ' Only OnDeserializingMethod and OnDeserializedMethod assign this property. The
                ' Private setter keeps derived classes from changing it.
                _isDeserializing = value
            End Set
        End Property

        ''' <summary>
        ''' Runs before any member is read. A derived class can check IsDeserializing in its own
        ''' overrides while the serializer is filling properties.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' The serializer calls this on the object it has just created, before any DataMember
            ' setter runs. The method is also Public, so a direct call sets the flag outside
            ' deserialization.
            Me.IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Runs after all members, ChangeTracker included, have been read. It flags the end of
        ''' deserialization.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' The flag is cleared before the ChangeTracker line runs. Code triggered from that
            ' line therefore already sees deserialization as finished.
            Me.IsDeserializing = False
            ' This line goes through the getter, so it creates a tracker if none came with the
            ' data. It sets ChangeTrackingEnabled after the incoming tracker has been read, so
            ' tracking is on whatever value was serialized.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' This record has no navigation properties, so the hook is empty. Derived classes can
        ''' override it to drop references when the object is deleted.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
        End Sub

    End Class
    
End Namespace
