' Defines a self-tracking entity for one pupil provision row: scalar columns, references to its
' assessment, provision, tuition detail, contact, teacher and subject, and a child collection of
' report provision levels. Each tracked column setter compares against the stored value, logs the
' prior value with the shared ObjectChangeTracker and raises PropertyChanged, which moves the
' tracker to Modified unless it is Added or Deleted. Foreign key setters and navigation setters
' keep each other aligned. Changing a key drops a navigation object whose key no longer matches.
' Assigning a navigation object runs a fixup that updates the parent's back collection, copies the
' key and records the old reference. All of this is suspended while IsDeserializing is true;
' OnDeserializedMethod then switches tracking on, which Clone relies on when it round-trips the
' object through DataContractSerializer.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Linq
Imports System.Data.Entity
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace Models

    ''' <summary>
    ''' KnownType lists the related entity types reachable through the navigation properties so
    ''' DataContractSerializer can read them back. IsReference:=True writes shared objects once and
    ''' refers to them by id afterwards. That is what lets the parent-child cycles serialize without
    ''' endless recursion: this row sits in a parent's tblPupilProvisions while the parent sits in
    ''' this row's navigation property.
    ''' </summary>
    <Serializable()>
    <KnownType(GetType(tblAssessment))> _
    <KnownType(GetType(tblProvision))> _
    <KnownType(GetType(tblPupilTuitionDetail))> _
    <KnownType(GetType(tblReportPupilProvisionLevel))> _
    <KnownType(GetType(tblContact))> _
    <KnownType(GetType(tblTeacher))> _
    <KnownType(GetType(tblSubject))> _
    <DataContract(IsReference:=True)>
    Public Class tblPupilProvision
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"
        ''' <summary>
        ''' Defaults are assigned through the property setters, not the fields. Each assignment that
        ''' differs from the field's current value therefore goes through RecordOriginalValue and
        ''' OnPropertyChanged, and the key gets a fresh Guid. DataContractSerializer does not run
        ''' constructors, so objects produced by Clone carry only the serialized values, not these
        ''' defaults.
        ''' </summary>
        Public Sub New()
            ' Each new instance gets its own key. Assigning through the property runs the key
            ' guard, which passes whenever tracking is off or the state is Added.
            Me.PupilProvision = System.Guid.NewGuid
            Me.PupilTuitionDetail = Nothing
            Me.Provision = Nothing
            Me.TeachingGroup = ""
            Me.Offset = 0
            Me.Duration = 0
            Me.Assessment = Nothing
            Me.Subject = Nothing
            ' LessonType and ReportStatus start as single-letter codes; this class does not
            ' validate either column against any set of allowed values.
            Me.LessonType = "G"
            Me.ReportManagerAnnotation = ""
            Me.ReportManagerComment = ""
            Me.ReportStatus = "T"
            Me.ReportTeacherComment = ""
            Me.ReportAuthorisedBy = Nothing


        End Sub

        ''' <summary>
        ''' ProvisionDsc through SessionsAttended are plain auto-properties. They are serialized but
        ''' have no setter logic, so assigning one records no original value, leaves the tracker
        ''' state alone and raises no PropertyChanged. None of them appears in
        ''' GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property ProvisionDsc As String

        <DataMember()>
        Public Property VenueDsc As String

        <DataMember()>
        Public Property ActivityPlanDsc As String

        <DataMember()>
        Public Property PupilTuitionID As Guid

        <DataMember()>
        Public Property ChargedPerPupil As Boolean

        <DataMember()>
        Public Property ParentalBilling As Boolean

        <DataMember()>
        Public Property PeriodYear As Integer

        <DataMember()>
        Public Property FromDate As Date

        <DataMember()>
        Public Property ToDate As Date

        <DataMember()>
        Public Property LatestTeachers As String

        <DataMember()>
        Public Property ProvisionType As Guid

        <DataMember()>
        Public Property ProvisionPeriod As Guid

        <DataMember()>
        Public Property ActivityPlan As Guid

        <DataMember()>
        Public Property LessonTime As Date

        <DataMember()>
        Public Property LessonDay As Byte

        <DataMember()>
        Public Property SessionCount As Integer

        <DataMember()>
        Public Property SessionsAttended As Integer

        ''' <summary>
        ''' Reads the PupilProvision backing field directly. On a constructed object this is the
        ''' Guid generated in New; on a deserialized one it is the serialized value.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._pupilProvision

        End Function

        ''' <summary>
        ''' Returns a fixed label for the record type rather than anything taken from this row, so
        ''' every instance reports the same string.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Pupil Provision"

        End Function

        ''' <summary>
        ''' Names the 14 properties whose setters record original values and raise PropertyChanged.
        ''' The key PupilProvision is not listed, and neither are the auto-properties, which have no
        ''' tracking setters. A new list is built on each call, so callers may modify the result
        ''' without affecting later calls.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim ret As New List(Of String)
            ret.Add("PupilTuitionDetail")
            ret.Add("Provision")
            ret.Add("TeachingGroup")
            ret.Add("Offset")
            ret.Add("Assessment")
            ret.Add("Subject")
            ret.Add("Duration")
            ret.Add("LessonType")
            ret.Add("ReportManagerAnnotation")
            ret.Add("ReportManagerComment")
            ret.Add("ReportAuthorisedBy")
            ret.Add("ReportTeacherComment")
            ret.Add("ReportStatus")
            ret.Add("ReportTeacherID")

            Return ret

        End Function
        ''' <summary>
        ''' Maps a foreign key property name to the entity type it references, ignoring case through
        ''' ToLower. For example, "ReportTeacherID" becomes "reportteacherid" and yields tblTeacher,
        ''' while "ReportAuthorisedBy" yields tblContact. Names of non-key columns such as
        ''' TeachingGroup fall to Case Else and return Nothing. A Nothing argument throws
        ''' NullReferenceException at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "assessment"
                    Return GetType(tblAssessment)
                Case "provision"
                    Return GetType(tblProvision)
                Case "pupiltuitiondetail"
                    Return GetType(tblPupilTuitionDetail)

                Case "reportauthorisedby"
                    Return GetType(tblContact)

                Case "reportteacherid"
                    Return GetType(tblTeacher)

                Case "subject"
                    Return GetType(tblSubject)


                Case Else
                    Return Nothing
            End Select

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblPupilProvisions"
        End Function

        ''' <summary>
        ''' Accepts only an entity whose runtime type is exactly tblReportPupilProvisionLevel, since
        ''' Type equality does not match subclasses. The Add goes through the collection getter,
        ''' which creates the collection on first use and hooks FixuptblReportPupilProvisionLevels
        ''' to CollectionChanged so the child can be linked back to this row. Any other type is left
        ''' alone and the caller gets False.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim t As Type = Entity.GetType()

            If t = GetType(tblReportPupilProvisionLevel) Then
                Me.tblReportPupilProvisionLevels.Add(DirectCast(Entity, tblReportPupilProvisionLevel))
                Return True
            End If

            Return False

        End Function

        ''' <summary>
        ''' Uses the same exact-type test as AddEntityToCollection. True here means only that the
        ''' type matched: the Boolean from the collection's Remove is discarded, so True comes back
        ''' even when the entity was not in tblReportPupilProvisionLevels.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim t As Type = Entity.GetType()

            If t = GetType(tblReportPupilProvisionLevel) Then
                Me.tblReportPupilProvisionLevels.Remove(DirectCast(Entity, tblReportPupilProvisionLevel))
                Return True
            End If

            Return False

        End Function
        ''' <summary>
        ''' Produces a deep copy by writing this object to a MemoryStream with
        ''' DataContractSerializer and reading it back. Every DataMember is carried, including the
        ''' ChangeTracker and all navigation properties, so related entities reachable from here are
        ''' copied too, and IsReference keeps shared objects shared within the copy. The copy passes
        ''' through OnDeserializedMethod, so tracking is already switched on when it is returned.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim dcs As New DataContractSerializer(GetType(tblPupilProvision))

            Using ms As New System.IO.MemoryStream()
                dcs.WriteObject(ms, Me)
                ' Rewinds after writing; without this, ReadObject would start at the end of the
                ' stream and find nothing to read.
                ms.Position = 0
                Return DirectCast(dcs.ReadObject(ms), tblPupilProvision)

            End Using

        End Function


        ''' <summary>
        ''' The primary key. Changing it is rejected while tracking is on, unless the object is
        ''' still in the Added state. When allowed, the new value is stored without calling
        ''' RecordOriginalValue, so no original key is kept.
        ''' </summary>
        <DataMember()>
        Public Property PupilProvision As Guid
            Get
                Return Me._pupilProvision
            End Get

            Set(ByVal value As Guid)
                If Not Object.Equals(Me._pupilProvision, value) Then
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'PupilProvision' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If

                    Me._pupilProvision = value
                    Me.OnPropertyChanged("PupilProvision")
                End If
            End Set

        End Property
        Private _pupilProvision As Guid

        ''' <summary>
        ''' Foreign key to tblPupilTuitionDetail, with its old value recorded before anything else
        ''' changes. Outside deserialization, a loaded tblPupilTuitionDetail whose own key differs
        ''' from the new value is dropped. That runs FixuptblPupilTuitionDetail, which removes this
        ''' row from that object's tblPupilProvisions. That fixup does not write back to this key,
        ''' so the assignment below stands as given.
        ''' </summary>
        <DataMember()>
        Public Property PupilTuitionDetail As Guid
            Get
                Return Me._pupilTuitionDetail
            End Get

            Set(ByVal value As Guid)
                If Not Object.Equals(Me._pupilTuitionDetail, value) Then
                    Me.ChangeTracker.RecordOriginalValue("PupilTuitionDetail", Me._pupilTuitionDetail)
                    ' During deserialization the navigation member may not have been read yet, so
                    ' the match check is skipped and both members keep whatever the stream holds.
                    If Not Me.IsDeserializing Then
                        If Me.tblPupilTuitionDetail IsNot Nothing AndAlso Not Object.Equals(Me.tblPupilTuitionDetail.PupilTuitionDetail, value) Then
                            Me.tblPupilTuitionDetail = Nothing
                        End If
                    End If

                    Me._pupilTuitionDetail = value
                    Me.OnPropertyChanged("PupilTuitionDetail")

                End If
            End Set

        End Property
        Private _pupilTuitionDetail As Guid

        ''' <summary>
        ''' Applies the same key-and-navigation alignment as PupilTuitionDetail, against
        ''' tblProvision. Because Provision is a non-nullable Guid, FixuptblProvision never clears
        ''' it when the navigation becomes Nothing, so the key keeps its last value after
        ''' tblProvision is dropped.
        ''' </summary>
        <DataMember()>
        Public Property Provision As Guid
            Get
                Return Me._provision
            End Get

            Set(ByVal value As Guid)
                If Not Object.Equals(Me._provision, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Provision", Me._provision)
                    If Not Me.IsDeserializing Then
                        If Me.tblProvision IsNot Nothing AndAlso Not Object.Equals(Me.tblProvision.Provision, value) Then
                            Me.tblProvision = Nothing
                        End If
                    End If

                    Me._provision = value
                    Me.OnPropertyChanged("Provision")

                End If
            End Set

        End Property
        Private _provision As Guid

        ''' <summary>
        ''' Simple tracked column. Object.Equals compares string contents, so reassigning an equal
        ''' value records nothing and raises no event.
        ''' </summary>
        <DataMember()>
        Public Property TeachingGroup As String
            Get
                Return Me._teachingGroup
            End Get

            Set(ByVal value As String)
                If Not Object.Equals(Me._teachingGroup, value) Then
                    Me.ChangeTracker.RecordOriginalValue("TeachingGroup", Me._teachingGroup)
                    Me._teachingGroup = value
                    Me.OnPropertyChanged("TeachingGroup")
                End If
            End Set

        End Property
        Private _teachingGroup As String

        ''' <summary>
        ''' Short column with no range check here. Both values are boxed for Object.Equals, which
        ''' still compares them numerically, so only a different number is recorded.
        ''' </summary>
        <DataMember()>
        Public Property Offset As Short
            Get
                Return Me._offset
            End Get

            Set(ByVal value As Short)
                If Not Object.Equals(Me._offset, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Offset", Me._offset)
                    Me._offset = value
                    Me.OnPropertyChanged("Offset")

                End If
            End Set

        End Property
        Private _offset As Short

        ''' <summary>
        ''' Nullable key to tblAssessment, and this setter re-enters itself. Changing the key while
        ''' tblAssessment holds a different Assessment sets tblAssessment to Nothing.
        ''' FixuptblAssessment then assigns Assessment = Nothing, so this setter runs again and
        ''' stores Nothing with its own RecordOriginalValue and PropertyChanged. The outer call then
        ''' continues and stores the value. For example, going from key A to key B with
        ''' tblAssessment loaded ends at B but raises PropertyChanged for Assessment twice.
        ''' </summary>
        <DataMember()>
        Public Property Assessment As Nullable(Of Guid)
            Get
                Return Me._assessment
            End Get

            Set(ByVal value As Nullable(Of Guid))
                If Not Object.Equals(Me._assessment, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Assessment", Me._assessment)
                    If Not Me.IsDeserializing Then
                        If Me.tblAssessment IsNot Nothing AndAlso Not Object.Equals(Me.tblAssessment.Assessment, value) Then
                            Me.tblAssessment = Nothing
                        End If
                    End If

                    Me._assessment = value
                    Me.OnPropertyChanged("Assessment")

                End If
            End Set

        End Property
        Private _assessment As System.Nullable(Of Guid)

        ''' <summary>
        ''' Applies the same alignment as Provision, against tblSubject. Being non-nullable, Subject
        ''' is left untouched when tblSubject is cleared.
        ''' </summary>
        <DataMember()>
        Public Property Subject As Guid
            Get
                Return Me._subject
            End Get

            Set(ByVal value As Guid)
                If Not Object.Equals(Me._subject, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Subject", Me._subject)
                    If Not Me.IsDeserializing Then
                        If Me.tblSubject IsNot Nothing AndAlso Not Object.Equals(Me.tblSubject.Subject, value) Then
                            Me.tblSubject = Nothing
                        End If
                    End If

                    Me._subject = value
                    Me.OnPropertyChanged("Subject")

                End If
            End Set

        End Property
        Private _subject As Guid

        <DataMember()>
        Public Property Duration As Short
            Get
                Return Me._duration
            End Get

            Set(ByVal value As Short)
                If Not Object.Equals(Me._duration, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Duration", Me._duration)
                    Me._duration = value
                    Me.OnPropertyChanged("Duration")

                End If
            End Set

        End Property
        Private _duration As Short

        <DataMember()>
        Public Property LessonType As String
            Get
                Return Me._lessonType
            End Get

            Set(ByVal value As String)
                If Not Object.Equals(Me._lessonType, value) Then
                    Me.ChangeTracker.RecordOriginalValue("LessonType", Me._lessonType)
                    Me._lessonType = value
                    Me.OnPropertyChanged("LessonType")
                End If
            End Set

        End Property
        Private _lessonType As String

        ''' <summary>
        ''' This column and the other report text columns that follow use the plain tracked-column
        ''' pattern; none has a length or content check in this class.
        ''' </summary>
        <DataMember()>
        Public Property ReportManagerAnnotation As String
            Get
                Return Me._reportManagerAnnotation
            End Get

            Set(ByVal value As String)
                If Not Object.Equals(Me._reportManagerAnnotation, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ReportManagerAnnotation", Me._reportManagerAnnotation)
                    Me._reportManagerAnnotation = value
                    Me.OnPropertyChanged("ReportManagerAnnotation")
                End If
            End Set

        End Property
        Private _reportManagerAnnotation As String

        <DataMember()>
        Public Property ReportManagerComment As String
            Get
                Return Me._reportManagerComment
            End Get

            Set(ByVal value As String)
                If Not Object.Equals(Me._reportManagerComment, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ReportManagerComment", Me._reportManagerComment)
                    Me._reportManagerComment = value
                    Me.OnPropertyChanged("ReportManagerComment")
                End If
            End Set

        End Property
        Private _reportManagerComment As String

        ''' <summary>
        ''' Nullable key whose navigation is tblContact, matched against tblContact.ContactID rather
        ''' than a property of the same name. It re-enters the same way as Assessment: clearing
        ''' tblContact makes FixuptblContact assign Nothing here before this call stores the value.
        ''' </summary>
        <DataMember()>
        Public Property ReportAuthorisedBy As Nullable(Of Guid)
            Get
                Return Me._reportAuthorisedBy
            End Get

            Set(ByVal value As Nullable(Of Guid))
                If Not Object.Equals(Me._reportAuthorisedBy, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ReportAuthorisedBy", Me._reportAuthorisedBy)
                    If Not Me.IsDeserializing Then
                        If Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value) Then
                            Me.tblContact = Nothing
                        End If
                    End If

                    Me._reportAuthorisedBy = value
                    Me.OnPropertyChanged("ReportAuthorisedBy")

                End If
            End Set

        End Property
        Private _reportAuthorisedBy As System.Nullable(Of Guid)

        <DataMember()>
        Public Property ReportTeacherComment As String
            Get
                Return Me._reportTeacherComment
            End Get

            Set(ByVal value As String)
                If Not Object.Equals(Me._reportTeacherComment, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ReportTeacherComment", Me._reportTeacherComment)
                    Me._reportTeacherComment = value
                    Me.OnPropertyChanged("ReportTeacherComment")
                End If
            End Set

        End Property
        Private _reportTeacherComment As String

        <DataMember()>
        Public Property ReportStatus As String
            Get
                Return Me._reportStatus
            End Get

            Set(ByVal value As String)
                If Not Object.Equals(Me._reportStatus, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ReportStatus", Me._reportStatus)
                    Me._reportStatus = value
                    Me.OnPropertyChanged("ReportStatus")
                End If
            End Set

        End Property
        Private _reportStatus As String

        ''' <summary>
        ''' Nullable key for tblTeacher, matched against TeacherID. Clearing tblTeacher makes
        ''' FixuptblTeacher re-enter this setter with Nothing, as with ReportAuthorisedBy.
        ''' </summary>
        <DataMember()>
        Public Property ReportTeacherID As Nullable(Of Guid)
            Get
                Return Me._reportTeacherID
            End Get

            Set(ByVal value As Nullable(Of Guid))
                If Not Object.Equals(Me._reportTeacherID, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ReportTeacherID", Me._reportTeacherID)
                    If Not Me.IsDeserializing Then
                        If Me.tblTeacher IsNot Nothing AndAlso Not Object.Equals(Me.tblTeacher.TeacherID, value) Then
                            Me.tblTeacher = Nothing
                        End If
                    End If

                    Me._reportTeacherID = value
                    Me.OnPropertyChanged("ReportTeacherID")

                End If
            End Set

        End Property
        Private _reportTeacherID As System.Nullable(Of Guid)

#End Region

#Region "Navigation Properties"

        ''' <summary>
        ''' Navigation setters compare by reference, so assigning a different instance with the same
        ''' key still runs the fixup. The field is stored before FixuptblAssessment runs, because
        ''' the fixup reads the new reference from the property and receives only the old one as its
        ''' argument. OnNavigationPropertyChanged leaves the tracker state alone; the state changes
        ''' only if the fixup alters the Assessment key.
        ''' </summary>
        <DataMember()>
        Public Property tblAssessment As tblAssessment
            Get
                Return Me._tblAssessment

            End Get

            Set(ByVal value As tblAssessment)
                If (Me._tblAssessment IsNot value) Then
                    Dim previousValue As tblAssessment = Me._tblAssessment
                    Me._tblAssessment = value
                    Me.FixuptblAssessment(previousValue)
                    Me.OnNavigationPropertyChanged("tblAssessment")
                End If
            End Set

        End Property
        Private _tblAssessment As tblAssessment

        <DataMember()>
        Public Property tblProvision As tblProvision
            Get
                Return Me._tblProvision

            End Get

            Set(ByVal value As tblProvision)
                If (Me._tblProvision IsNot value) Then
                    Dim previousValue As tblProvision = Me._tblProvision
                    Me._tblProvision = value
                    Me.FixuptblProvision(previousValue)
                    Me.OnNavigationPropertyChanged("tblProvision")
                End If
            End Set

        End Property
        Private _tblProvision As tblProvision

        <DataMember()>
        Public Property tblPupilTuitionDetail As tblPupilTuitionDetail
            Get
                Return Me._tblPupilTuitionDetail

            End Get

            Set(ByVal value As tblPupilTuitionDetail)
                If (Me._tblPupilTuitionDetail IsNot value) Then
                    Dim previousValue As tblPupilTuitionDetail = Me._tblPupilTuitionDetail
                    Me._tblPupilTuitionDetail = value
                    Me.FixuptblPupilTuitionDetail(previousValue)
                    Me.OnNavigationPropertyChanged("tblPupilTuitionDetail")
                End If
            End Set

        End Property
        Private _tblPupilTuitionDetail As tblPupilTuitionDetail

        ''' <summary>
        ''' The collection is created on first read and hooked to
        ''' FixuptblReportPupilProvisionLevels, so the getter never returns Nothing. Replacing the
        ''' whole collection is refused while tracking is on. Otherwise the handler moves from the
        ''' old collection to the new one, so only the current collection drives fixups. Items
        ''' already inside an assigned collection raise no CollectionChanged, so they are not linked
        ''' back through the fixup.
        ''' </summary>
        <DataMember()>
        Public Property tblReportPupilProvisionLevels As TrackableCollection(Of tblReportPupilProvisionLevel)
            Get
                If Me._tblReportPupilProvisionLevels Is Nothing Then
                    Me._tblReportPupilProvisionLevels = New TrackableCollection(Of tblReportPupilProvisionLevel)()
                    AddHandler Me._tblReportPupilProvisionLevels.CollectionChanged, AddressOf Me.FixuptblReportPupilProvisionLevels
                End If

                Return Me._tblReportPupilProvisionLevels
            End Get

            Set(ByVal value As TrackableCollection(Of tblReportPupilProvisionLevel))
                If Not Object.ReferenceEquals(Me._tblReportPupilProvisionLevels, value) Then
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If Me._tblReportPupilProvisionLevels IsNot Nothing Then
                        RemoveHandler Me._tblReportPupilProvisionLevels.CollectionChanged, AddressOf Me.FixuptblReportPupilProvisionLevels
                    End If
                    Me._tblReportPupilProvisionLevels = value
                    If Me._tblReportPupilProvisionLevels IsNot Nothing Then
                        AddHandler Me._tblReportPupilProvisionLevels.CollectionChanged, AddressOf Me.FixuptblReportPupilProvisionLevels
                    End If

                    Me.OnNavigationPropertyChanged("tblReportPupilProvisionLevels")
                End If
            End Set

        End Property
        Private _tblReportPupilProvisionLevels As TrackableCollection(Of tblReportPupilProvisionLevel)

        ''' <summary>
        ''' Navigation for ReportAuthorisedBy; its fixup copies ContactID into that key.
        ''' </summary>
        <DataMember()>
        Public Property tblContact As tblContact
            Get
                Return Me._tblContact

            End Get

            Set(ByVal value As tblContact)
                If (Me._tblContact IsNot value) Then
                    Dim previousValue As tblContact = Me._tblContact
                    Me._tblContact = value
                    Me.FixuptblContact(previousValue)
                    Me.OnNavigationPropertyChanged("tblContact")
                End If
            End Set

        End Property
        Private _tblContact As tblContact

        ''' <summary>
        ''' Navigation for ReportTeacherID; its fixup copies TeacherID into that key.
        ''' </summary>
        <DataMember()>
        Public Property tblTeacher As tblTeacher
            Get
                Return Me._tblTeacher

            End Get

            Set(ByVal value As tblTeacher)
                If (Me._tblTeacher IsNot value) Then
                    Dim previousValue As tblTeacher = Me._tblTeacher
                    Me._tblTeacher = value
                    Me.FixuptblTeacher(previousValue)
                    Me.OnNavigationPropertyChanged("tblTeacher")
                End If
            End Set

        End Property
        Private _tblTeacher As tblTeacher

        <DataMember()>
        Public Property tblSubject As tblSubject
            Get
                Return Me._tblSubject

            End Get

            Set(ByVal value As tblSubject)
                If (Me._tblSubject IsNot value) Then
                    Dim previousValue As tblSubject = Me._tblSubject
                    Me._tblSubject = value
                    Me.FixuptblSubject(previousValue)
                    Me.OnNavigationPropertyChanged("tblSubject")
                End If
            End Set

        End Property
        Private _tblSubject As tblSubject


#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Called only by the scalar setters. Any state other than Added or Deleted becomes
        ''' Modified, so an added row keeps Added and a deleted row keeps Deleted. Reading
        ''' ChangeTracker here creates a tracker if none exists yet.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

        End Sub

        ''' <summary>
        ''' Used by the navigation setters; it raises the event and leaves the tracker state as it
        ''' is.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

        End Sub

        ''' <summary>
        ''' Declared Private while implementing the interface, so listeners can subscribe only
        ''' through an INotifyPropertyChanged reference.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' The tracker is created on first read, and HandleObjectStateChanging is attached at that
        ''' point. The setter detaches that handler from the outgoing tracker and attaches it to the
        ''' incoming one, so only the current tracker can trigger ClearNavigationProperties.
        ''' Assigning Nothing is allowed, and the next read builds a new tracker.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If Me._changeTracker Is Nothing Then
                    Me._changeTracker = New ObjectChangeTracker()
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If

                Return Me._changeTracker
            End Get

            Set(ByVal value As ObjectChangeTracker)
                If Me._changeTracker IsNot Nothing Then
                    RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
                Me._changeTracker = value
                If Me._changeTracker IsNot Nothing Then
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
            End Set

        End Property
        ''' <summary>
        ''' NonSerialized affects only formatters that honour the Serializable attribute.
        ''' DataContractSerializer carries the tracker through the ChangeTracker DataMember instead.
        ''' </summary>
        <NonSerialized> _
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' When the tracker is about to enter Deleted, all references to related entities are
        ''' dropped. Each drop runs its fixup, which takes this row out of that parent's collection.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                Me.ClearNavigationProperties()
            End If

        End Sub

        ''' <summary>
        ''' True between OnDeserializingMethod and OnDeserializedMethod. While it is set, the key
        ''' setters skip their navigation check and every fixup returns at once, so members arriving
        ''' in any order are stored as read without cross-linking.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Runs before any member is read, so the setters see the flag from the first assignment
        ''' onward.
        ''' </summary>
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            Me.IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Runs after the whole object is read. Fixups work again, and tracking is switched on, so
        ''' a freshly deserialized object, including a Clone result, records changes from then on.
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            Me.IsDeserializing = False
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Nulls each reference and clears the child collection, with each assignment going through
        ''' its setter and fixup. This detaches the row from its parents. The nullable keys
        ''' Assessment, ReportAuthorisedBy and ReportTeacherID become Nothing, while the Guid keys
        ''' keep their values.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblAssessment = Nothing
            Me.tblProvision = Nothing
            Me.tblPupilTuitionDetail = Nothing
            Me.tblReportPupilProvisionLevels.Clear()
            Me.tblContact = Nothing
            Me.tblTeacher = Nothing
            Me.tblSubject = Nothing

        End Sub
#End Region

#Region "Association Fixup"

        ''' <summary>
        ''' Keeps both ends of the link consistent after tblAssessment changes. It removes this row
        ''' from the previous parent's tblPupilProvisions, adds it to the new parent's unless
        ''' already present, and copies the parent's key. When tblAssessment becomes Nothing, the
        ''' key is cleared unless skipKeys is True.
        ''' </summary>
        Private Sub FixuptblAssessment(previousValue As tblAssessment, Optional skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilProvisions.Contains(Me) Then
                previousValue.tblPupilProvisions.Remove(Me)
            End If

            If Me.tblAssessment IsNot Nothing Then
                If Not Me.tblAssessment.tblPupilProvisions.Contains(Me) Then
                    Me.tblAssessment.tblPupilProvisions.Add(Me)
                End If

                ' The key is copied only when the link is set. A later change to the parent's own
                ' key is not pushed to this row by this code.
                Me.Assessment = Me.tblAssessment.Assessment
            ElseIf Not skipKeys Then
                Me.Assessment = Nothing
            End If

            ' With tracking on, the old reference is remembered for rollback. If the tracker
            ' already holds an original that is the very object now assigned, the change has been
            ' undone, so the entry is removed instead. For example, replacing A with B records A;
            ' putting A back removes that record.
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblAssessment") AndAlso Me.ChangeTracker.OriginalValues("tblAssessment") Is Me.tblAssessment Then
                    Me.ChangeTracker.OriginalValues.Remove("tblAssessment")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblAssessment", previousValue)
                End If

                ' StartTracking is called on a newly linked parent whose tracker reports tracking
                ' as off.
                If Me.tblAssessment IsNot Nothing AndAlso Not Me.tblAssessment.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblAssessment.StartTracking()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Follows the same sequence as FixuptblAssessment but has no skipKeys. When tblProvision
        ''' becomes Nothing, the Guid key Provision is left as it was.
        ''' </summary>
        Private Sub FixuptblProvision(previousValue As tblProvision)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilProvisions.Contains(Me) Then
                previousValue.tblPupilProvisions.Remove(Me)
            End If

            If Me.tblProvision IsNot Nothing Then
                If Not Me.tblProvision.tblPupilProvisions.Contains(Me) Then
                    Me.tblProvision.tblPupilProvisions.Add(Me)
                End If

                Me.Provision = Me.tblProvision.Provision
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblProvision") AndAlso Me.ChangeTracker.OriginalValues("tblProvision") Is Me.tblProvision Then
                    Me.ChangeTracker.OriginalValues.Remove("tblProvision")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblProvision", previousValue)
                End If

                If Me.tblProvision IsNot Nothing AndAlso Not Me.tblProvision.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblProvision.StartTracking()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Works like FixuptblProvision for tblPupilTuitionDetail; the PupilTuitionDetail key is
        ''' copied from the parent only when one is assigned.
        ''' </summary>
        Private Sub FixuptblPupilTuitionDetail(previousValue As tblPupilTuitionDetail)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilProvisions.Contains(Me) Then
                previousValue.tblPupilProvisions.Remove(Me)
            End If

            If Me.tblPupilTuitionDetail IsNot Nothing Then
                If Not Me.tblPupilTuitionDetail.tblPupilProvisions.Contains(Me) Then
                    Me.tblPupilTuitionDetail.tblPupilProvisions.Add(Me)
                End If

                Me.PupilTuitionDetail = Me.tblPupilTuitionDetail.PupilTuitionDetail
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblPupilTuitionDetail") AndAlso Me.ChangeTracker.OriginalValues("tblPupilTuitionDetail") Is Me.tblPupilTuitionDetail Then
                    Me.ChangeTracker.OriginalValues.Remove("tblPupilTuitionDetail")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblPupilTuitionDetail", previousValue)
                End If

                If Me.tblPupilTuitionDetail IsNot Nothing AndAlso Not Me.tblPupilTuitionDetail.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblPupilTuitionDetail.StartTracking()
                End If
            End If

        End Sub


        ''' <summary>
        ''' Follows the same sequence as FixuptblAssessment, copying ContactID into
        ''' ReportAuthorisedBy. With no contact and skipKeys False, ReportAuthorisedBy becomes
        ''' Nothing; that re-enters its setter, which finds tblContact already Nothing and simply
        ''' stores the value.
        ''' </summary>
        Private Sub FixuptblContact(previousValue As tblContact, Optional skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilProvisions.Contains(Me) Then
                previousValue.tblPupilProvisions.Remove(Me)
            End If

            If Me.tblContact IsNot Nothing Then
                If Not Me.tblContact.tblPupilProvisions.Contains(Me) Then
                    Me.tblContact.tblPupilProvisions.Add(Me)
                End If

                Me.ReportAuthorisedBy = Me.tblContact.ContactID
            ElseIf Not skipKeys Then
                Me.ReportAuthorisedBy = Nothing
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso Me.ChangeTracker.OriginalValues("tblContact") Is Me.tblContact Then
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
        ''' Mirrors FixuptblContact for tblTeacher, copying TeacherID into ReportTeacherID or
        ''' clearing that key when the teacher is removed and skipKeys is False.
        ''' </summary>
        Private Sub FixuptblTeacher(previousValue As tblTeacher, Optional skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilProvisions.Contains(Me) Then
                previousValue.tblPupilProvisions.Remove(Me)
            End If

            If Me.tblTeacher IsNot Nothing Then
                If Not Me.tblTeacher.tblPupilProvisions.Contains(Me) Then
                    Me.tblTeacher.tblPupilProvisions.Add(Me)
                End If

                Me.ReportTeacherID = Me.tblTeacher.TeacherID
            ElseIf Not skipKeys Then
                Me.ReportTeacherID = Nothing
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblTeacher") AndAlso Me.ChangeTracker.OriginalValues("tblTeacher") Is Me.tblTeacher Then
                    Me.ChangeTracker.OriginalValues.Remove("tblTeacher")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
                End If

                If Me.tblTeacher IsNot Nothing AndAlso Not Me.tblTeacher.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblTeacher.StartTracking()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Mirrors FixuptblProvision for tblSubject; the Subject key is copied when a subject is
        ''' assigned and kept when it is removed.
        ''' </summary>
        Private Sub FixuptblSubject(previousValue As tblSubject)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilProvisions.Contains(Me) Then
                previousValue.tblPupilProvisions.Remove(Me)
            End If

            If Me.tblSubject IsNot Nothing Then
                If Not Me.tblSubject.tblPupilProvisions.Contains(Me) Then
                    Me.tblSubject.tblPupilProvisions.Add(Me)
                End If

                Me.Subject = Me.tblSubject.Subject
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblSubject") AndAlso Me.ChangeTracker.OriginalValues("tblSubject") Is Me.tblSubject Then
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
        ''' Keeps each child's back reference in step with the collection. Added children get
        ''' tblPupilProvision set to this row. With tracking on, they are started if their own
        ''' tracking is off and logged as additions to the collection.
        ''' </summary>
        Private Sub FixuptblReportPupilProvisionLevels(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                Dim item As tblReportPupilProvisionLevel
                For Each item In e.NewItems
                    item.tblPupilProvision = Me

                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblReportPupilProvisionLevels", item)
                    End If
                Next item
            End If

            ' A removed child is unlinked only if it still points here, so a child already moved
            ' to another row keeps its new parent. With tracking on, the removal is logged. A
            ' replace event carries both NewItems and OldItems, so both loops run for it.
            If e.OldItems IsNot Nothing Then
                Dim item As tblReportPupilProvisionLevel
                For Each item In e.OldItems
                    If ReferenceEquals(item.tblPupilProvision, Me) Then
                        item.tblPupilProvision = Nothing
                    End If

                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblReportPupilProvisionLevels", item)
                    End If
                Next item
            End If

        End Sub

#End Region

    End Class


End Namespace
