' Defines a self-tracking activity record that carries its own change tracker and serializes with
' DataContractSerializer. It keeps parent references and child collections consistent in both
' directions. Setting a foreign-key Guid drops any parent reference whose key no longer matches.
' Setting a non-null parent reference copies that parent's key and moves this object between the
' parents' tblActivities collections. Child collections are created on first read with a
' CollectionChanged handler that points added items back at this activity and reports additions
' and removals to the tracker. During deserialization all of this fix-up is switched off until the
' object is complete, and then tracking is enabled, which is also how Clone produces its copy.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.ComponentModel


Namespace Models

    ''' <summary>
    ''' IsReference:=True makes the serializer write each object once and refer back to it
    ''' afterwards. Children point back at this activity and parents list it in tblActivities, so
    ''' without it those cycles could not be serialized. The KnownType list names every related
    ''' entity type that can appear in the graph.
    ''' </summary>
    <Serializable()>
    <KnownType(GetType(tblActivityGroup)),
    KnownType(GetType(tblLedgerCode)),
    KnownType(GetType(tblReportDiscipline)),
    KnownType(GetType(tblActivityPlan)),
    KnownType(GetType(tblDiaryEventActivity)),
    KnownType(GetType(tblLiveProspectusActivity)),
    KnownType(GetType(tblOnlineTuitionLine)),
    KnownType(GetType(tblProspectu)),
    KnownType(GetType(tblTeacherActivity)),
    KnownType(GetType(tblTeacherContractYearAllowance)),
    KnownType(GetType(tblPupilWaitingList)),
    KnownType(GetType(tblSubject)),
    KnownType(GetType(tblOnlineApplicationLine))>
    <DataContract(IsReference:=True)>
    Public Class tblActivity
        Implements IRecordCard
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Assigns the key first and only then starts tracking. While tracking is enabled, the
        ''' Activity setter throws unless the state is Added, so starting tracking earlier would
        ''' make the new Guid assignment fail.
        ''' </summary>
        Public Sub New()
            Activity = Guid.NewGuid()
            ActivityDsc = ""
            ' Nothing converts to Guid.Empty for ActivityGroup and LedgerCodeID, and to a null
            ' Guid? for DefaultSubject. Each equals the field's default value, so these setters
            ' find no change and record nothing. ActivityDsc is different: "" differs from the
            ' default Nothing, so its setter does run.
            ActivityGroup = Nothing
            DefaultSubject = Nothing
            LedgerCodeID = Nothing
            Me.StartTracking()
        End Sub

#Region "Record Card"

        ''' <summary>
        ''' The record card is described by ActivityDsc and identified by the Activity key. The
        ''' column name returned below is the name of that key property.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return ActivityDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Activity
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "Activity"
            End Get
        End Property

        ''' <summary>
        ''' Goes through the Archive property rather than the field, so the change is recorded as an
        ''' original value and can move the state to Modified.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Archive
        End Function

        ''' <summary>
        ''' Deletion is left to MarkAsDeleted. If the tracker's state then changes to Deleted,
        ''' HandleObjectStateChanging detaches every navigation property.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub

        ''' <summary>
        ''' Reads the backing field directly, so the result is the same Guid that the Activity
        ''' property exposes.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _activity
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Activity"
        End Function

        ''' <summary>
        ''' Builds a new list on each call, so callers may change it freely. It holds every
        ''' primitive property except the key Activity.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("ActivityDsc")
            properties.Add("ActivityGroup")
            properties.Add("DefaultSubject")
            properties.Add("Archive")
            properties.Add("LedgerCodeID")
            properties.Add("ReportDiscipline")
            Return properties
        End Function

        ''' <summary>
        ''' The match ignores case, so "LedgerCodeID" and "ledgercodeid" both give tblLedgerCode.
        ''' Names that are not foreign keys, including "Activity", give Nothing. Passing Nothing
        ''' throws a NullReferenceException because ToLower is called on it.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "activitygroup"
                    Return GetType(tblActivityGroup)
                Case "ledgercodeid"
                    Return GetType(tblLedgerCode)
                Case "reportdiscipline"
                    Return GetType(tblReportDiscipline)
                Case "defaultsubject"
                    Return GetType(tblSubject)
                Case Else
                    Return Nothing
            End Select
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblActivities"
        End Function

        ''' <summary>
        ''' Picks the child collection by the entity's exact runtime type. A subclass of one of
        ''' these types does not match and falls through to False. Adding goes through the
        ''' collection getters, so the matching Fixup handler runs and points the item back at this
        ''' activity.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType()
            If entityType = GetType(tblActivityPlan) Then
                tblActivityPlans.Add(DirectCast(Entity, tblActivityPlan))
                Return True
            ElseIf entityType = GetType(tblDiaryEventActivity) Then
                tblDiaryEventActivities.Add(DirectCast(Entity, tblDiaryEventActivity))
                Return True
            ElseIf entityType = GetType(tblLiveProspectusActivity) Then
                tblLiveProspectusActivities.Add(DirectCast(Entity, tblLiveProspectusActivity))
                Return True
            ElseIf entityType = GetType(tblOnlineTuitionLine) Then
                tblOnlineTuitionLines.Add(DirectCast(Entity, tblOnlineTuitionLine))
                Return True
            ElseIf entityType = GetType(tblProspectu) Then
                tblProspectus.Add(DirectCast(Entity, tblProspectu))
                Return True
            ElseIf entityType = GetType(tblTeacherActivity) Then
                tblTeacherActivities.Add(DirectCast(Entity, tblTeacherActivity))
                Return True
            ElseIf entityType = GetType(tblTeacherContractYearAllowance) Then
                tblTeacherContractYearAllowances.Add(DirectCast(Entity, tblTeacherContractYearAllowance))
                Return True
            ElseIf entityType = GetType(tblPupilWaitingList) Then
                tblPupilWaitingLists.Add(DirectCast(Entity, tblPupilWaitingList))
                Return True
            ElseIf entityType = GetType(tblOnlineApplicationLine) Then
                tblOnlineApplicationLines.Add(DirectCast(Entity, tblOnlineApplicationLine))
                Return True
            Else
                ' Parent types such as tblActivityGroup, tblLedgerCode, tblReportDiscipline and
                ' tblSubject are not collections here, so they also return False.
                Return False
            End If
        End Function

        ''' <summary>
        ''' True here means only that the type matched one of the child collections. The result of
        ''' the Remove call itself is not checked, so an item that was not in the collection still
        ''' gives True.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType()
            If entityType = GetType(tblActivityPlan) Then
                tblActivityPlans.Remove(DirectCast(Entity, tblActivityPlan))
                Return True
            ElseIf entityType = GetType(tblDiaryEventActivity) Then
                tblDiaryEventActivities.Remove(DirectCast(Entity, tblDiaryEventActivity))
                Return True
            ElseIf entityType = GetType(tblLiveProspectusActivity) Then
                tblLiveProspectusActivities.Remove(DirectCast(Entity, tblLiveProspectusActivity))
                Return True
            ElseIf entityType = GetType(tblOnlineTuitionLine) Then
                tblOnlineTuitionLines.Remove(DirectCast(Entity, tblOnlineTuitionLine))
                Return True
            ElseIf entityType = GetType(tblProspectu) Then
                tblProspectus.Remove(DirectCast(Entity, tblProspectu))
                Return True
            ElseIf entityType = GetType(tblTeacherActivity) Then
                tblTeacherActivities.Remove(DirectCast(Entity, tblTeacherActivity))
                Return True
            ElseIf entityType = GetType(tblTeacherContractYearAllowance) Then
                tblTeacherContractYearAllowances.Remove(DirectCast(Entity, tblTeacherContractYearAllowance))
                Return True
            ElseIf entityType = GetType(tblPupilWaitingList) Then
                tblPupilWaitingLists.Remove(DirectCast(Entity, tblPupilWaitingList))
                Return True
            ElseIf entityType = GetType(tblOnlineApplicationLine) Then
                tblOnlineApplicationLines.Remove(DirectCast(Entity, tblOnlineApplicationLine))
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Deep-copies by writing this object to memory and reading it back. Every DataMember is
        ''' serialized, including the change tracker and all navigation properties and collections,
        ''' so the whole reachable graph is copied. OnDeserializedMethod runs on the copy, which
        ''' therefore comes back with tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblActivity))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                ' The stream must be rewound after writing. Otherwise ReadObject would start at
                ' the end of the data and fail.
                stream.Position = 0
                Return DirectCast(serializer.ReadObject(stream), tblActivity)
            End Using
        End Function

#End Region

#Region "Primitive Properties"

        <DataMember()>
        Public Property Activity As Guid
            Get
                Return _activity
            End Get
            Set(value As Guid)
                ' The key may change only while tracking is off or the object is still Added. Once
                ' the object is tracked as existing, any new value throws, and the field keeps its
                ' old value.
                If Not Object.Equals(_activity, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'Activity' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _activity = value
                    OnPropertyChanged("Activity")
                End If
            End Set
        End Property
        Private _activity As Guid

        <DataMember()>
        Public Property ActivityDsc As String
            Get
                Return _activityDsc
            End Get
            Set(value As String)
                ' Object.Equals treats two Nothing values as equal and compares strings by
                ' content, so assigning the same text again records nothing and raises no event.
                If Not Object.Equals(_activityDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityDsc", _activityDsc)
                    _activityDsc = value
                    OnPropertyChanged("ActivityDsc")
                End If
            End Set
        End Property
        Private _activityDsc As String

        <DataMember()>
        Public Property ActivityGroup As Guid
            Get
                Return _activityGroup
            End Get
            Set(value As Guid)
                ' The original value is recorded before the new Guid is stored.
                If Not Object.Equals(_activityGroup, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityGroup", _activityGroup)
                    ' While deserializing, the reference is left alone because the parent may
                    ' already be filled in with the same key that is about to arrive. Otherwise, a
                    ' parent whose key differs is dropped. For example, with tblActivityGroup
                    ' holding key X, setting ActivityGroup to Y sets tblActivityGroup to Nothing.
                    ' That runs FixuptblActivityGroup, which removes this object from the old
                    ' group's tblActivities.
                    If Not IsDeserializing Then
                        If tblActivityGroup IsNot Nothing AndAlso Not Object.Equals(tblActivityGroup.ActivityGroup, value) Then
                            tblActivityGroup = Nothing
                        End If
                    End If
                    _activityGroup = value
                    OnPropertyChanged("ActivityGroup")
                End If
            End Set
        End Property
        Private _activityGroup As Guid

        <DataMember()>
        Public Property DefaultSubject As Guid?
            Get
                Return _defaultSubject
            End Get
            Set(value As Guid?)
                ' Nullable comparison through Object.Equals: two nulls are equal, and a null and a
                ' Guid are not.
                If Not Object.Equals(_defaultSubject, value) Then
                    ChangeTracker.RecordOriginalValue("DefaultSubject", _defaultSubject)
                    If Not IsDeserializing Then
                        ' Clearing tblSubject runs FixuptblSubject with skipKeys False. That sets
                        ' DefaultSubject to Nothing in a nested call before this outer setter
                        ' assigns the new value. The final value is still the one passed in, but
                        ' the original value is recorded and the DefaultSubject change event is
                        ' raised in both calls.
                        If tblSubject IsNot Nothing AndAlso Not Object.Equals(tblSubject.Subject, value) Then
                            tblSubject = Nothing
                        End If
                    End If
                    _defaultSubject = value
                    OnPropertyChanged("DefaultSubject")
                End If
            End Set
        End Property
        Private _defaultSubject As Guid?

        <DataMember()>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean

        <DataMember()>
        Public Property LedgerCodeID As Guid
            Get
                Return _ledgerCodeID
            End Get
            Set(value As Guid)
                ' Same pattern as ActivityGroup, checked against the parent's LedgerCodeId. A
                ' ledger code whose key differs from the new value is dropped unless
                ' deserialization is in progress.
                If Not Object.Equals(_ledgerCodeID, value) Then
                    ChangeTracker.RecordOriginalValue("LedgerCodeID", _ledgerCodeID)
                    If Not IsDeserializing Then
                        If tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(tblLedgerCode.LedgerCodeId, value) Then
                            tblLedgerCode = Nothing
                        End If
                    End If
                    _ledgerCodeID = value
                    OnPropertyChanged("LedgerCodeID")
                End If
            End Set
        End Property
        Private _ledgerCodeID As Guid

        <DataMember()>
        Public Property ReportDiscipline As Guid
            Get
                Return _reportDiscipline
            End Get
            Set(value As Guid)
                ' Same pattern, checked against tblReportDiscipline.ReportDiscipline.
                If Not Object.Equals(_reportDiscipline, value) Then
                    ChangeTracker.RecordOriginalValue("ReportDiscipline", _reportDiscipline)
                    If Not IsDeserializing Then
                        If tblReportDiscipline IsNot Nothing AndAlso Not Object.Equals(tblReportDiscipline.ReportDiscipline, value) Then
                            tblReportDiscipline = Nothing
                        End If
                    End If
                    _reportDiscipline = value
                    OnPropertyChanged("ReportDiscipline")
                End If
            End Set
        End Property
        Private _reportDiscipline As Guid

#End Region

#Region "Navigation Properties"

        ''' <summary>
        ''' Reference equality decides whether anything changed, so assigning the same instance does
        ''' nothing. The field is set before the fix-up runs so that the fix-up reads the new parent
        ''' through the property, while the previous parent is passed in for cleanup.
        ''' </summary>
        <DataMember()>
        Public Property tblActivityGroup As tblActivityGroup
            Get
                Return _tblActivityGroup
            End Get
            Set(value As tblActivityGroup)
                If Not ReferenceEquals(_tblActivityGroup, value) Then
                    Dim previousValue As tblActivityGroup = _tblActivityGroup
                    _tblActivityGroup = value
                    ' Moves this activity between the parents' tblActivities collections and
                    ' copies the new parent's key into ActivityGroup. Because the key then
                    ' matches, the ActivityGroup setter keeps the reference instead of clearing
                    ' it.
                    FixuptblActivityGroup(previousValue)
                    OnNavigationPropertyChanged("tblActivityGroup")
                End If
            End Set
        End Property
        Private _tblActivityGroup As tblActivityGroup

        <DataMember()>
        Public Property tblLedgerCode As tblLedgerCode
            Get
                Return _tblLedgerCode
            End Get
            Set(value As tblLedgerCode)
                If Not ReferenceEquals(_tblLedgerCode, value) Then
                    Dim previousValue As tblLedgerCode = _tblLedgerCode
                    _tblLedgerCode = value
                    FixuptblLedgerCode(previousValue)
                    OnNavigationPropertyChanged("tblLedgerCode")
                End If
            End Set
        End Property
        Private _tblLedgerCode As tblLedgerCode

        <DataMember()>
        Public Property tblReportDiscipline As tblReportDiscipline
            Get
                Return _tblReportDiscipline
            End Get
            Set(value As tblReportDiscipline)
                If Not ReferenceEquals(_tblReportDiscipline, value) Then
                    Dim previousValue As tblReportDiscipline = _tblReportDiscipline
                    _tblReportDiscipline = value
                    FixuptblReportDiscipline(previousValue)
                    OnNavigationPropertyChanged("tblReportDiscipline")
                End If
            End Set
        End Property
        Private _tblReportDiscipline As tblReportDiscipline

        ''' <summary>
        ''' Every child collection follows this pattern. It is created the first time it is read,
        ''' with its Fixup handler attached, so a getter never returns Nothing and edits made
        ''' through it are always fixed up.
        ''' </summary>
        <DataMember()>
        Public Property tblActivityPlans As TrackableCollection(Of tblActivityPlan)
            Get
                If _tblActivityPlans Is Nothing Then
                    _tblActivityPlans = New TrackableCollection(Of tblActivityPlan)
                    AddHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                End If
                Return _tblActivityPlans
            End Get
            Set(value As TrackableCollection(Of tblActivityPlan))
                If Not ReferenceEquals(_tblActivityPlans, value) Then
                    ' Replacing the whole collection is refused once tracking is on, because
                    ' swapping instances would bypass the per-item addition and removal records.
                    ' While tracking is off, the old instance loses its handler so its later edits
                    ' no longer touch this activity, and the new instance gains the handler.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblActivityPlans IsNot Nothing Then
                        RemoveHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                    End If
                    _tblActivityPlans = value
                    If _tblActivityPlans IsNot Nothing Then
                        AddHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                    End If
                    OnNavigationPropertyChanged("tblActivityPlans")
                End If
            End Set
        End Property
        Private _tblActivityPlans As TrackableCollection(Of tblActivityPlan)

        <DataMember()>
        Public Property tblDiaryEventActivities As TrackableCollection(Of tblDiaryEventActivity)
            Get
                If _tblDiaryEventActivities Is Nothing Then
                    _tblDiaryEventActivities = New TrackableCollection(Of tblDiaryEventActivity)
                    AddHandler _tblDiaryEventActivities.CollectionChanged, AddressOf FixuptblDiaryEventActivities
                End If
                Return _tblDiaryEventActivities
            End Get
            Set(value As TrackableCollection(Of tblDiaryEventActivity))
                If Not ReferenceEquals(_tblDiaryEventActivities, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblDiaryEventActivities IsNot Nothing Then
                        RemoveHandler _tblDiaryEventActivities.CollectionChanged, AddressOf FixuptblDiaryEventActivities
                    End If
                    _tblDiaryEventActivities = value
                    If _tblDiaryEventActivities IsNot Nothing Then
                        AddHandler _tblDiaryEventActivities.CollectionChanged, AddressOf FixuptblDiaryEventActivities
                    End If
                    OnNavigationPropertyChanged("tblDiaryEventActivities")
                End If
            End Set
        End Property
        Private _tblDiaryEventActivities As TrackableCollection(Of tblDiaryEventActivity)

        <DataMember()>
        Public Property tblLiveProspectusActivities As TrackableCollection(Of tblLiveProspectusActivity)
            Get
                If _tblLiveProspectusActivities Is Nothing Then
                    _tblLiveProspectusActivities = New TrackableCollection(Of tblLiveProspectusActivity)
                    AddHandler _tblLiveProspectusActivities.CollectionChanged, AddressOf FixuptblLiveProspectusActivities
                End If
                Return _tblLiveProspectusActivities
            End Get
            Set(value As TrackableCollection(Of tblLiveProspectusActivity))
                If Not ReferenceEquals(_tblLiveProspectusActivities, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblLiveProspectusActivities IsNot Nothing Then
                        RemoveHandler _tblLiveProspectusActivities.CollectionChanged, AddressOf FixuptblLiveProspectusActivities
                    End If
                    _tblLiveProspectusActivities = value
                    If _tblLiveProspectusActivities IsNot Nothing Then
                        AddHandler _tblLiveProspectusActivities.CollectionChanged, AddressOf FixuptblLiveProspectusActivities
                    End If
                    OnNavigationPropertyChanged("tblLiveProspectusActivities")
                End If
            End Set
        End Property
        Private _tblLiveProspectusActivities As TrackableCollection(Of tblLiveProspectusActivity)

        <DataMember()>
        Public Property tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)
            Get
                If _tblOnlineTuitionLines Is Nothing Then
                    _tblOnlineTuitionLines = New TrackableCollection(Of tblOnlineTuitionLine)
                    AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                Return _tblOnlineTuitionLines
            End Get
            Set(value As TrackableCollection(Of tblOnlineTuitionLine))
                If Not ReferenceEquals(_tblOnlineTuitionLines, value) Then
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

        <DataMember()>
        Public Property tblProspectus As TrackableCollection(Of tblProspectu)
            Get
                If _tblProspectus Is Nothing Then
                    _tblProspectus = New TrackableCollection(Of tblProspectu)
                    AddHandler _tblProspectus.CollectionChanged, AddressOf FixuptblProspectus
                End If
                Return _tblProspectus
            End Get
            Set(value As TrackableCollection(Of tblProspectu))
                If Not ReferenceEquals(_tblProspectus, value) Then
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

        <DataMember()>
        Public Property tblTeacherActivities As TrackableCollection(Of tblTeacherActivity)
            Get
                If _tblTeacherActivities Is Nothing Then
                    _tblTeacherActivities = New TrackableCollection(Of tblTeacherActivity)
                    AddHandler _tblTeacherActivities.CollectionChanged, AddressOf FixuptblTeacherActivities
                End If
                Return _tblTeacherActivities
            End Get
            Set(value As TrackableCollection(Of tblTeacherActivity))
                If Not ReferenceEquals(_tblTeacherActivities, value) Then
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

        <DataMember()>
        Public Property tblTeacherContractYearAllowances As TrackableCollection(Of tblTeacherContractYearAllowance)
            Get
                If _tblTeacherContractYearAllowances Is Nothing Then
                    _tblTeacherContractYearAllowances = New TrackableCollection(Of tblTeacherContractYearAllowance)
                    AddHandler _tblTeacherContractYearAllowances.CollectionChanged, AddressOf FixuptblTeacherContractYearAllowances
                End If
                Return _tblTeacherContractYearAllowances
            End Get
            Set(value As TrackableCollection(Of tblTeacherContractYearAllowance))
                If Not ReferenceEquals(_tblTeacherContractYearAllowances, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblTeacherContractYearAllowances IsNot Nothing Then
                        RemoveHandler _tblTeacherContractYearAllowances.CollectionChanged, AddressOf FixuptblTeacherContractYearAllowances
                    End If
                    _tblTeacherContractYearAllowances = value
                    If _tblTeacherContractYearAllowances IsNot Nothing Then
                        AddHandler _tblTeacherContractYearAllowances.CollectionChanged, AddressOf FixuptblTeacherContractYearAllowances
                    End If
                    OnNavigationPropertyChanged("tblTeacherContractYearAllowances")
                End If
            End Set
        End Property
        Private _tblTeacherContractYearAllowances As TrackableCollection(Of tblTeacherContractYearAllowance)

        <DataMember()>
        Public Property tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)
            Get
                If _tblPupilWaitingLists Is Nothing Then
                    _tblPupilWaitingLists = New TrackableCollection(Of tblPupilWaitingList)
                    AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                Return _tblPupilWaitingLists
            End Get
            Set(value As TrackableCollection(Of tblPupilWaitingList))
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
        ''' tblSubject is the only parent whose fix-up can also clear the key: setting it to Nothing
        ''' sets DefaultSubject to Nothing. The other parent references leave their Guid unchanged
        ''' when cleared.
        ''' </summary>
        <DataMember()>
        Public Property tblSubject As tblSubject
            Get
                Return _tblSubject
            End Get
            Set(value As tblSubject)
                If Not ReferenceEquals(_tblSubject, value) Then
                    Dim previousValue As tblSubject = _tblSubject
                    _tblSubject = value
                    FixuptblSubject(previousValue, False)
                    OnNavigationPropertyChanged("tblSubject")
                End If
            End Set
        End Property
        Private _tblSubject As tblSubject

        <DataMember()>
        Public Property tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)
            Get
                If _tblOnlineApplicationLines Is Nothing Then
                    _tblOnlineApplicationLines = New TrackableCollection(Of tblOnlineApplicationLine)
                    AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                End If
                Return _tblOnlineApplicationLines
            End Get
            Set(value As TrackableCollection(Of tblOnlineApplicationLine))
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
        Private _tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Any change to a primitive property moves an Unchanged or Modified object to Modified.
        ''' Added and Deleted are kept, so editing a new or deleted record does not change how it
        ''' will be saved.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As [String])
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes only raise PropertyChanged and leave the state as it is. Reference
        ''' changes are recorded as original values by the Fixup methods instead.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The getter creates a tracker on first use, so the property never returns Nothing. The
        ''' setter, also used when deserializing, moves the state-change handler from the old
        ''' tracker to the new one, so only the current tracker can trigger
        ''' ClearNavigationProperties.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Set(value As ObjectChangeTracker)
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
        End Property
        ''' <summary>
        ''' NonSerialized affects only field-based serialization under Serializable.
        ''' DataContractSerializer still writes the tracker through the DataMember on the
        ''' ChangeTracker property.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Only a move to Deleted has an effect: the entity is then detached from its parents and
        ''' children. Other state changes are ignored.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True from OnDeserializingMethod until OnDeserializedMethod. While it is set, the
        ''' foreign-key setters do not drop references and every Fixup method returns at once, so a
        ''' half-built graph is not rewired or recorded as changes.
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

        <System.Runtime.Serialization.OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub

        <System.Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ' Tracking starts only after all members are read. Deserialized objects and clones
            ' therefore begin tracking with the values they arrived with, and later edits are
            ' recorded.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ' Clears all navigation properties when the entity is marked as deleted.
        Protected Overridable Sub ClearNavigationProperties()
            ' Setting each parent reference to Nothing runs its Fixup, which removes this activity
            ' from that parent's tblActivities. Clearing each child collection goes through its
            ' CollectionChanged handler.
            Me.tblActivityGroup = Nothing
            Me.tblLedgerCode = Nothing
            Me.tblReportDiscipline = Nothing
            tblActivityPlans.Clear()
            tblDiaryEventActivities.Clear()
            tblLiveProspectusActivities.Clear()
            tblOnlineTuitionLines.Clear()
            tblProspectus.Clear()
            tblTeacherActivities.Clear()
            tblTeacherContractYearAllowances.Clear()
            tblPupilWaitingLists.Clear()
            Me.tblSubject = Nothing
            tblOnlineApplicationLines.Clear()
        End Sub

#End Region

#Region "Association Fixup"

        ''' <summary>
        ''' All four parent fix-ups share these steps: leave the old parent's tblActivities, join
        ''' the new parent's tblActivities with a Contains check so it is never added twice, copy
        ''' the key, then record the reference change and start tracking the new parent if it was
        ''' not tracked yet.
        ''' </summary>
        Private Sub FixuptblActivityGroup(ByVal previousValue As tblActivityGroup)
            If IsDeserializing Then
                Return
            End If

            ' The Contains check is needed because the parent's own collection handler may already
            ' have removed this object.
            If previousValue IsNot Nothing AndAlso previousValue.tblActivities.Contains(Me) Then
                previousValue.tblActivities.Remove(Me)
            End If

            If tblActivityGroup IsNot Nothing Then
                If Not tblActivityGroup.tblActivities.Contains(Me) Then
                    tblActivityGroup.tblActivities.Add(Me)
                End If

                ' Only runs for a non-null parent. Setting tblActivityGroup to Nothing leaves
                ' ActivityGroup holding the old Guid.
                ActivityGroup = tblActivityGroup.ActivityGroup
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Reverting cancels the record. For example, moving from group A to group B
                ' records A as the original. Moving back to A then finds A stored, matching the
                ' current value, so the entry is removed rather than recording B.
                If ChangeTracker.OriginalValues.ContainsKey("tblActivityGroup") AndAlso (ChangeTracker.OriginalValues("tblActivityGroup") Is tblActivityGroup) Then
                    ChangeTracker.OriginalValues.Remove("tblActivityGroup")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityGroup", previousValue)
                End If
                ' A parent attached to a tracked activity is brought under tracking as well, so
                ' changes made to it afterwards are recorded.
                If tblActivityGroup IsNot Nothing AndAlso Not tblActivityGroup.ChangeTracker.ChangeTrackingEnabled Then
                    tblActivityGroup.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblActivityGroup, copying LedgerCodeId into LedgerCodeID. Clearing
        ''' the reference leaves LedgerCodeID unchanged.
        ''' </summary>
        Private Sub FixuptblLedgerCode(ByVal previousValue As tblLedgerCode)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblActivities.Contains(Me) Then
                previousValue.tblActivities.Remove(Me)
            End If

            If tblLedgerCode IsNot Nothing Then
                If Not tblLedgerCode.tblActivities.Contains(Me) Then
                    tblLedgerCode.tblActivities.Add(Me)
                End If

                LedgerCodeID = tblLedgerCode.LedgerCodeId
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso (ChangeTracker.OriginalValues("tblLedgerCode") Is tblLedgerCode) Then
                    ChangeTracker.OriginalValues.Remove("tblLedgerCode")
                Else
                    ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
                End If
                If tblLedgerCode IsNot Nothing AndAlso Not tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
                    tblLedgerCode.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps, copying the parent's ReportDiscipline key. Clearing the reference leaves the
        ''' key unchanged.
        ''' </summary>
        Private Sub FixuptblReportDiscipline(ByVal previousValue As tblReportDiscipline)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblActivities.Contains(Me) Then
                previousValue.tblActivities.Remove(Me)
            End If

            If tblReportDiscipline IsNot Nothing Then
                If Not tblReportDiscipline.tblActivities.Contains(Me) Then
                    tblReportDiscipline.tblActivities.Add(Me)
                End If

                ReportDiscipline = tblReportDiscipline.ReportDiscipline
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblReportDiscipline") AndAlso (ChangeTracker.OriginalValues("tblReportDiscipline") Is tblReportDiscipline) Then
                    ChangeTracker.OriginalValues.Remove("tblReportDiscipline")
                Else
                    ChangeTracker.RecordOriginalValue("tblReportDiscipline", previousValue)
                End If
                If tblReportDiscipline IsNot Nothing AndAlso Not tblReportDiscipline.ChangeTracker.ChangeTrackingEnabled Then
                    tblReportDiscipline.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' skipKeys decides whether clearing tblSubject also clears DefaultSubject. The setter in
        ''' this class always passes False, so setting tblSubject to Nothing also sets
        ''' DefaultSubject to Nothing.
        ''' </summary>
        Private Sub FixuptblSubject(ByVal previousValue As tblSubject, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblActivities.Contains(Me) Then
                previousValue.tblActivities.Remove(Me)
            End If

            If tblSubject IsNot Nothing Then
                If Not tblSubject.tblActivities.Contains(Me) Then
                    tblSubject.tblActivities.Add(Me)
                End If

                ' Assigning the subject's key makes the DefaultSubject setter find a matching
                ' reference, so it keeps tblSubject.
                DefaultSubject = tblSubject.Subject
            ElseIf Not skipKeys Then
                DefaultSubject = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblSubject") AndAlso (ChangeTracker.OriginalValues("tblSubject") Is tblSubject) Then
                    ChangeTracker.OriginalValues.Remove("tblSubject")
                Else
                    ChangeTracker.RecordOriginalValue("tblSubject", previousValue)
                End If
                If tblSubject IsNot Nothing AndAlso Not tblSubject.ChangeTracker.ChangeTrackingEnabled Then
                    tblSubject.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Every child-collection handler follows these steps. Each added item gets this activity
        ''' as its parent, is brought under tracking if needed, and is recorded as an addition. Each
        ''' removed item is recorded as a removal.
        ''' </summary>
        Private Sub FixuptblActivityPlans(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblActivityPlan In e.NewItems
                    ' Sets the item's back-reference even when it already points here.
                    item.tblActivity = Me
                    ' Additions are recorded only when this activity is tracked.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblActivityPlans", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblActivityPlan In e.OldItems
                    ' Only detaches an item that still points at this activity. An item removed
                    ' because it was moved to another activity keeps its new parent.
                    If ReferenceEquals(item.tblActivity, Me) Then
                        item.tblActivity = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityPlans", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same steps for diary event activity rows, recorded under "tblDiaryEventActivities".
        ''' </summary>
        Private Sub FixuptblDiaryEventActivities(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblDiaryEventActivity In e.NewItems
                    item.tblActivity = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryEventActivities", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblDiaryEventActivity In e.OldItems
                    If ReferenceEquals(item.tblActivity, Me) Then
                        item.tblActivity = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryEventActivities", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same steps for live prospectus activity rows, recorded under
        ''' "tblLiveProspectusActivities".
        ''' </summary>
        Private Sub FixuptblLiveProspectusActivities(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblLiveProspectusActivity In e.NewItems
                    item.tblActivity = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblLiveProspectusActivities", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblLiveProspectusActivity In e.OldItems
                    If ReferenceEquals(item.tblActivity, Me) Then
                        item.tblActivity = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblLiveProspectusActivities", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same steps for online tuition lines. The back-reference is set on each new item before
        ''' its tracking starts.
        ''' </summary>
        Private Sub FixuptblOnlineTuitionLines(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblOnlineTuitionLine In e.NewItems
                    item.tblActivity = Me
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
                    If ReferenceEquals(item.tblActivity, Me) Then
                        item.tblActivity = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitionLines", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same steps for tblProspectu items, recorded under the collection name "tblProspectus".
        ''' </summary>
        Private Sub FixuptblProspectus(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblProspectu In e.NewItems
                    item.tblActivity = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblProspectus", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblProspectu In e.OldItems
                    If ReferenceEquals(item.tblActivity, Me) Then
                        item.tblActivity = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblProspectus", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same steps for teacher activity rows. A removed item keeps its parent if it now belongs
        ''' to another activity.
        ''' </summary>
        Private Sub FixuptblTeacherActivities(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblTeacherActivity In e.NewItems
                    item.tblActivity = Me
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
                    If ReferenceEquals(item.tblActivity, Me) Then
                        item.tblActivity = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherActivities", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same steps for teacher contract year allowances, recorded under
        ''' "tblTeacherContractYearAllowances".
        ''' </summary>
        Private Sub FixuptblTeacherContractYearAllowances(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblTeacherContractYearAllowance In e.NewItems
                    item.tblActivity = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherContractYearAllowances", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblTeacherContractYearAllowance In e.OldItems
                    If ReferenceEquals(item.tblActivity, Me) Then
                        item.tblActivity = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherContractYearAllowances", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same steps for pupil waiting list rows. Nothing is recorded while this activity is
        ''' untracked.
        ''' </summary>
        Private Sub FixuptblPupilWaitingLists(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblPupilWaitingList In e.NewItems
                    item.tblActivity = Me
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
                    If ReferenceEquals(item.tblActivity, Me) Then
                        item.tblActivity = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same steps for online application lines. Like every handler here, it does nothing while
        ''' deserializing, so items read from a stream keep the back-references they arrived with.
        ''' </summary>
        Private Sub FixuptblOnlineApplicationLines(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblOnlineApplicationLine In e.NewItems
                    item.tblActivity = Me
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
                    If ReferenceEquals(item.tblActivity, Me) Then
                        item.tblActivity = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLines", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
