' Holds one diary activity record as a self-tracking entity that can pass through WCF
' data-contract serialization and still keep its own record of changes. Scalar setters save the
' value being replaced in the ObjectChangeTracker and call OnPropertyChanged, which marks the
' object Modified. Navigation setters and the child collections' CollectionChanged handlers go
' through the Fixup methods. These keep both ends of each relationship in step: the parent's
' tblDiaryActivities collection, the foreign key fields DiaryID and TaskResult, and each child's
' tblDiaryActivity back reference. While IsDeserializing is True every fixup returns at once, and
' tracking is switched on only after deserialization ends. The IObjectWithChangeTracker members at
' the end let generic code read the key, the bound column names and the foreign-key parent types,
' and add or remove typed children.
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Linq
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Models
    ''' <summary>
    ''' IsReference:=True makes the data-contract serializer write each shared object once and refer
    ''' back to it. This lets cycles such as activity to diary to its activities serialize. The
    ''' KnownType attributes let the related entity types appear in the same graph.
    ''' </summary>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblDiary))>
    <KnownType(GetType(tblTaskResult))>
    <KnownType(GetType(tblDiaryPupil))>
    <KnownType(GetType(tblDiaryTeacher))>
    <Serializable>
    Public Class tblDiaryActivity
        Implements INotifyPropertyChanged
        Implements IObjectWithChangeTracker

#Region "Primitive Properties"

        <DataMember>
        Public Property DiaryActivityID() As Global.System.Guid
            Get
                Return Me._diaryActivityID
            End Get
            Set(value As Global.System.Guid)
                ' Object.Equals compares the boxed values, so assigning the current value returns
                ' early. No original value is recorded, the state is not changed and no event is
                ' raised.
                If (Not Object.Equals(Me._diaryActivityID, value)) Then
                    ' The key may change only while tracking is off or the object is still Added.
                    ' Unlike the other scalars, no original value is recorded for it.
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                        Throw New Global.System.InvalidOperationException("The property 'DiaryActivityID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If

                    Me._diaryActivityID = value
                    Me.OnPropertyChanged("DiaryActivityID")
                End If
            End Set
        End Property

        Private _diaryActivityID As Global.System.Guid

        <DataMember>
        Public Property DiaryID() As Global.System.Guid
            Get
                Return Me._diaryID
            End Get
            Set(value As Global.System.Guid)
                If (Not Object.Equals(Me._diaryID, value)) Then
                    ' Saves the value about to be replaced, so the tracker can report what the
                    ' column held before this edit.
                    Me.ChangeTracker.RecordOriginalValue("DiaryID", Me._diaryID)
                    ' Skipped while deserializing, so values read from the stream are accepted as
                    ' they arrive. Fixups are suppressed at that stage anyway.
                    If (Not Me.IsDeserializing) Then
                        ' A new key that no longer matches the loaded diary drops the reference.
                        ' Setting tblDiary to Nothing runs FixuptblDiary, which takes this
                        ' activity out of the old diary's tblDiaryActivities. DiaryID is left
                        ' alone there, so the new key below is kept.
                        If (Me.tblDiary IsNot Nothing AndAlso Not Object.Equals(Me.tblDiary.DiaryID, value)) Then
                            Me.tblDiary = Nothing
                        End If
                    End If

                    Me._diaryID = value
                    Me.OnPropertyChanged("DiaryID")
                End If
            End Set
        End Property

        Private _diaryID As Global.System.Guid

        ''' <summary>
        ''' A Byte holds only 0 to 255, so values outside that range cannot be stored here.
        ''' </summary>
        <DataMember>
        Public Property SessionMakeUpNo() As Global.System.[Byte]
            Get
                Return Me._sessionMakeUpNo
            End Get
            Set(value As Global.System.[Byte])
                If (Not Object.Equals(Me._sessionMakeUpNo, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("SessionMakeUpNo", Me._sessionMakeUpNo)
                    Me._sessionMakeUpNo = value
                    Me.OnPropertyChanged("SessionMakeUpNo")
                End If
            End Set
        End Property

        Private _sessionMakeUpNo As Global.System.[Byte]

        <DataMember>
        Public Property StartDateTime() As Global.System.DateTime
            Get
                Return Me._startDateTime
            End Get
            Set(value As Global.System.DateTime)
                If (Not Object.Equals(Me._startDateTime, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("StartDateTime", Me._startDateTime)
                    Me._startDateTime = value
                    Me.OnPropertyChanged("StartDateTime")
                End If
            End Set
        End Property

        Private _startDateTime As Global.System.DateTime

        <DataMember>
        Public Property Duration() As Global.System.Int16
            Get
                Return Me._duration
            End Get
            Set(value As Global.System.Int16)
                If (Not Object.Equals(Me._duration, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("Duration", Me._duration)
                    Me._duration = value
                    Me.OnPropertyChanged("Duration")
                End If
            End Set
        End Property

        Private _duration As Global.System.Int16

        <DataMember>
        Public Property ChargeableDuration() As Global.System.Int16
            Get
                Return Me._chargeableDuration
            End Get
            Set(value As Global.System.Int16)
                If (Not Object.Equals(Me._chargeableDuration, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("ChargeableDuration", Me._chargeableDuration)
                    Me._chargeableDuration = value
                    Me.OnPropertyChanged("ChargeableDuration")
                End If
            End Set
        End Property

        Private _chargeableDuration As Global.System.Int16

        ''' <summary>
        ''' With a nullable Guid, Nothing compared with Nothing counts as equal, so clearing an
        ''' already empty room records nothing.
        ''' </summary>
        <DataMember>
        Public Property CentreRoom() As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return Me._centreRoom
            End Get
            Set(value As Global.System.Nullable(Of Global.System.Guid))
                If (Not Object.Equals(Me._centreRoom, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("CentreRoom", Me._centreRoom)
                    Me._centreRoom = value
                    Me.OnPropertyChanged("CentreRoom")
                End If
            End Set
        End Property

        Private _centreRoom As Global.System.Nullable(Of Global.System.Guid)

        <DataMember>
        Public Property BillingStatus() As String
            Get
                Return Me._billingStatus
            End Get
            Set(value As String)
                ' String.Equals compares text, so the same characters in a new string instance are
                ' not a change. Nothing and an empty string do differ.
                If (Not Object.Equals(Me._billingStatus, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("BillingStatus", Me._billingStatus)
                    Me._billingStatus = value
                    Me.OnPropertyChanged("BillingStatus")
                End If
            End Set
        End Property

        Private _billingStatus As String

        <DataMember>
        Public Property TaskResult() As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return Me._taskResult
            End Get
            Set(value As Global.System.Nullable(Of Global.System.Guid))
                If (Not Object.Equals(Me._taskResult, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("TaskResult", Me._taskResult)
                    If (Not Me.IsDeserializing) Then

                        ' Same rule as DiaryID: a task result whose key differs from the new value
                        ' is detached. The nested fixup sets TaskResult to Nothing, which this
                        ' setter then overwrites with the requested key.
                        If (Me.tblTaskResult IsNot Nothing AndAlso Not Object.Equals(Me.tblTaskResult.TaskResult, value)) Then
                            Me.tblTaskResult = Nothing
                        End If
                    End If

                    Me._taskResult = value
                    Me.OnPropertyChanged("TaskResult")
                End If
            End Set
        End Property

        Private _taskResult As Global.System.Nullable(Of Global.System.Guid)

        <DataMember>
        Public Property Notes() As String
            Get
                Return Me._notes
            End Get
            Set(value As String)
                If (Not Object.Equals(Me._notes, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("Notes", Me._notes)
                    Me._notes = value
                    Me.OnPropertyChanged("Notes")
                End If
            End Set
        End Property

        Private _notes As String

#End Region

#Region "Navigation Properties"

        <DataMember>
        Public Property tblDiary() As tblDiary
            Get
                Return Me._tblDiary
            End Get
            Set(value As tblDiary)
                ' ReferenceEquals means only a different instance counts as a change. The old
                ' value is captured before assignment so FixuptblDiary can remove this activity
                ' from the old diary.
                If (Not ReferenceEquals(Me._tblDiary, value)) Then
                    Dim previousValue As tblDiary = Me._tblDiary
                    Me._tblDiary = value
                    Me.FixuptblDiary(previousValue)
                    ' Navigation changes raise PropertyChanged without touching the state. Any
                    ' Modified marking comes from the DiaryID assignment made inside the fixup.
                    Me.OnNavigationPropertyChanged("tblDiary")
                End If
            End Set
        End Property

        Private _tblDiary As tblDiary

        <DataMember>
        Public Property tblTaskResult() As tblTaskResult
            Get
                Return Me._tblTaskResult
            End Get
            Set(value As tblTaskResult)
                If (Not ReferenceEquals(Me._tblTaskResult, value)) Then
                    Dim previousValue As tblTaskResult = Me._tblTaskResult
                    Me._tblTaskResult = value
                    Me.FixuptblTaskResult(previousValue)
                    Me.OnNavigationPropertyChanged("tblTaskResult")
                End If
            End Set
        End Property

        Private _tblTaskResult As tblTaskResult

        <DataMember>
        Public Property tblDiaryPupils() As TrackableCollection(Of tblDiaryPupil)
            Get
                ' Created on first read with the fixup handler attached, so every later Add or
                ' Remove keeps back references and tracking records in step.
                If Me._tblDiaryPupils Is Nothing Then
                    Me._tblDiaryPupils = New TrackableCollection(Of tblDiaryPupil)()
                    AddHandler Me._tblDiaryPupils.CollectionChanged, AddressOf Me.FixuptblDiaryPupils
                End If

                Return Me._tblDiaryPupils
            End Get
            Set(value As TrackableCollection(Of tblDiaryPupil))
                If (Not ReferenceEquals(Me._tblDiaryPupils, value)) Then
                    ' A whole-collection swap does not go through the per-item recording in
                    ' FixuptblDiaryPupils, so it is refused while tracking is on.
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New Global.System.InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler moves from the old collection to the new one, so edits to a
                    ' discarded collection no longer affect this object.
                    If Me._tblDiaryPupils IsNot Nothing Then
                        RemoveHandler Me._tblDiaryPupils.CollectionChanged, AddressOf Me.FixuptblDiaryPupils
                    End If

                    Me._tblDiaryPupils = value
                    If Me._tblDiaryPupils IsNot Nothing Then
                        AddHandler Me._tblDiaryPupils.CollectionChanged, AddressOf Me.FixuptblDiaryPupils
                    End If

                    Me.OnNavigationPropertyChanged("tblDiaryPupils")
                End If
            End Set
        End Property

        Private _tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)

        <DataMember>
        Public Property tblDiaryTeachers() As TrackableCollection(Of tblDiaryTeacher)
            Get
                ' Created lazily like tblDiaryPupils, with FixuptblDiaryTeachers attached before
                ' the collection is returned.
                If Me._tblDiaryTeachers Is Nothing Then
                    Me._tblDiaryTeachers = New TrackableCollection(Of tblDiaryTeacher)()
                    AddHandler Me._tblDiaryTeachers.CollectionChanged, AddressOf Me.FixuptblDiaryTeachers
                End If

                Return Me._tblDiaryTeachers
            End Get
            Set(value As TrackableCollection(Of tblDiaryTeacher))
                If (Not ReferenceEquals(Me._tblDiaryTeachers, value)) Then
                    ' Refused while tracking for the same reason as tblDiaryPupils: replacing the
                    ' collection skips the per-item addition and removal records.
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New Global.System.InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If Me._tblDiaryTeachers IsNot Nothing Then
                        RemoveHandler Me._tblDiaryTeachers.CollectionChanged, AddressOf Me.FixuptblDiaryTeachers
                    End If

                    Me._tblDiaryTeachers = value
                    If Me._tblDiaryTeachers IsNot Nothing Then
                        AddHandler Me._tblDiaryTeachers.CollectionChanged, AddressOf Me.FixuptblDiaryTeachers
                    End If

                    Me.OnNavigationPropertyChanged("tblDiaryTeachers")
                End If
            End Set
        End Property

        Private _tblDiaryTeachers As TrackableCollection(Of tblDiaryTeacher)

#End Region


        ''' <summary>
        ''' Added stays Added and Deleted stays Deleted; any other state becomes Modified. Then
        ''' PropertyChanged is raised for listeners such as data binding.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If

            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private, so subscribers reach it only through the INotifyPropertyChanged
        ''' interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first use with the state-change handler attached, so later code can
                ' rely on ChangeTracker never returning Nothing through this getter.
                If Me._changeTracker Is Nothing Then
                    Me._changeTracker = New ObjectChangeTracker()
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If

                Return Me._changeTracker
            End Get
            Set
                ' When a tracker is assigned, for example by the deserializer through this
                ' DataMember, the handler moves to it. Deletion then still clears navigation
                ' properties.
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
        ''' NonSerialized applies to formatters that honour Serializable. The data-contract path
        ''' carries the tracker through the ChangeTracker DataMember property.
        ''' </summary>
        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' On a move to Deleted, ClearNavigationProperties detaches this activity from its parents
        ''' and empties its child collections. Each step runs through the fixups, so children lose
        ''' their back reference and removals are recorded.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                Me.ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        '''     Property to determine if the object is in a state to start tracking.  Used primarily to stop tracking when an
        '''     object is de-serialized by WCF.
        ''' </summary>
        Protected Property IsDeserializing() As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property

        Private _isDeserializing As Boolean

        ''' <summary>
        '''     When this object is being de-serialized by WCF - stop all object tracking
        ''' </summary>
        <OnDeserializing>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' OnDeserializing runs before any member is read, so every setter and fixup sees
            ' IsDeserializing as True while the graph is rebuilt.
            Me.IsDeserializing = True
        End Sub

        ''' <summary>
        '''     When this object is being de-serialized by WCF - stop all object tracking
        ''' </summary>
        <OnDeserialized>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' OnDeserialized runs after all members are read. Clearing the flag and enabling
            ' tracking means any object arriving through WCF, or through Clone, starts tracking
            ' further edits.
            Me.IsDeserializing = False
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

#Region "Navigation Fixup"

        ''' <summary>
        '''     Sets all the navigation properties for the object to NULL.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            ' Assigning Nothing goes through the setters rather than the fields, so FixuptblDiary
            ' and FixuptblTaskResult detach this activity from both parents.
            Me.tblDiary = Nothing
            Me.tblTaskResult = Nothing
            Me.tblDiaryPupils.Clear()
            Me.tblDiaryTeachers.Clear()

        End Sub

        Private Sub FixuptblDiary(previousValue As tblDiary)
            If (Me.IsDeserializing) Then
                Return
            End If

            ' Removes this activity from the old diary's collection, so one activity is never
            ' listed under two diaries.
            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryActivities.Contains(Me)) Then
                previousValue.tblDiaryActivities.Remove(Me)
            End If

            ' Adds this activity to the new diary if it is missing and copies the diary's key. The
            ' key copy runs the DiaryID setter, but the keys now match, so that setter does not
            ' clear tblDiary again. When the diary becomes Nothing, DiaryID keeps its last Guid,
            ' since a non-nullable Guid has no empty state.
            If (Me.tblDiary IsNot Nothing) Then
                If (Not Me.tblDiary.tblDiaryActivities.Contains(Me)) Then
                    Me.tblDiary.tblDiaryActivities.Add(Me)
                End If

                Me.DiaryID = Me.tblDiary.DiaryID

            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                ' If the diary now set is the one recorded as original, the change has been undone
                ' and the entry is dropped. Otherwise the previous diary is recorded. Example:
                ' changing from A to B records A; changing back from B to A finds A and removes
                ' the entry.
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblDiary") AndAlso Me.ChangeTracker.OriginalValues("tblDiary") Is Me.tblDiary Then
                    Me.ChangeTracker.OriginalValues.Remove("tblDiary")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblDiary", previousValue)
                End If

                ' A newly attached diary is made to start tracking too, so edits on either side of
                ' the link are recorded.
                If (Me.tblDiary IsNot Nothing AndAlso Not Me.tblDiary.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblDiary.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' skipKeys, when True and no task result is set, leaves TaskResult unchanged. The callers
        ''' in this class pass no value, so it is False and TaskResult is cleared.
        ''' </summary>
        Private Sub FixuptblTaskResult(previousValue As tblTaskResult, Optional skipKeys As Boolean = False)
            If (Me.IsDeserializing) Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryActivities.Contains(Me)) Then
                previousValue.tblDiaryActivities.Remove(Me)
            End If

            If (Me.tblTaskResult IsNot Nothing) Then
                If (Not Me.tblTaskResult.tblDiaryActivities.Contains(Me)) Then
                    Me.tblTaskResult.tblDiaryActivities.Add(Me)
                End If

                ' Copies the task result's key through the setter. The values match, so the setter
                ' does not detach tblTaskResult again.
                Me.TaskResult = Me.tblTaskResult.TaskResult

            ElseIf Not skipKeys Then
                Me.TaskResult = Nothing

            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                ' Same undo check as for tblDiary: returning to the originally recorded task
                ' result removes the entry, and any other change records the previous one.
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblTaskResult") AndAlso Me.ChangeTracker.OriginalValues("tblTaskResult") Is Me.tblTaskResult Then
                    Me.ChangeTracker.OriginalValues.Remove("tblTaskResult")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblTaskResult", previousValue)
                End If

                If (Me.tblTaskResult IsNot Nothing AndAlso Not Me.tblTaskResult.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblTaskResult.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblDiaryPupils(sender As Object, e As NotifyCollectionChangedEventArgs)
            If (Me.IsDeserializing) Then
                Return
            End If

            ' Each added pupil is pointed back at this activity. While tracking, the pupil is made
            ' to track as well and the addition is recorded under "tblDiaryPupils".
            If (e.NewItems IsNot Nothing) Then

                For Each item As tblDiaryPupil In e.NewItems
                    item.tblDiaryActivity = Me

                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryPupils", item)
                    End If
                Next
            End If

            If (e.OldItems IsNot Nothing) Then

                For Each item As tblDiaryPupil In e.OldItems
                    ' The back reference is cleared only if it still points here, so a pupil
                    ' already moved to another activity is not detached from it.
                    If (ReferenceEquals(item.tblDiaryActivity, Me)) Then
                        item.tblDiaryActivity = Nothing
                    End If

                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryPupils", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblDiaryTeachers(sender As Object, e As NotifyCollectionChangedEventArgs)
            If (Me.IsDeserializing) Then
                Return
            End If

            If (e.NewItems IsNot Nothing) Then

                ' Mirrors FixuptblDiaryPupils for teachers: set the back reference, start the
                ' child's tracking, and record the addition under "tblDiaryTeachers".
                For Each item As tblDiaryTeacher In e.NewItems
                    item.tblDiaryActivity = Me

                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryTeachers", item)
                    End If
                Next
            End If

            If (e.OldItems IsNot Nothing) Then

                For Each item As tblDiaryTeacher In e.OldItems
                    ' As with pupils, only a teacher still pointing at this activity has its
                    ' reference cleared, and the removal is recorded while tracking is on.
                    If (ReferenceEquals(item.tblDiaryActivity, Me)) Then
                        item.tblDiaryActivity = Nothing
                    End If

                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryTeachers", item)
                    End If
                Next
            End If
        End Sub

#End Region

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' Returns the backing field directly, so the Guid comes back without any property
            ' logic.
            Return _diaryActivityID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Diary Activity"
        End Function

        ''' <summary>
        ''' Lists the nine scalar columns other than the key DiaryActivityID, in declaration order.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim arrReturn As New List(Of String)

            arrReturn.Add("DiaryID")
            arrReturn.Add("SessionMakeUpNo")
            arrReturn.Add("StartDateTime")
            arrReturn.Add("Duration")
            arrReturn.Add("ChargeableDuration")
            arrReturn.Add("CentreRoom")
            arrReturn.Add("BillingStatus")
            arrReturn.Add("TaskResult")
            arrReturn.Add("Notes")


            Return arrReturn

        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            ' ToLower makes the match case-insensitive, so "DiaryID" and "diaryid" both give
            ' tblDiary. Any other name, such as "CentreRoom", returns Nothing, and a Nothing
            ' argument throws on the ToLower call.
            Select Case ForeignKeyPropertyName.ToLower

                Case "diaryid"
                    Return GetType(tblDiary)

                Case "taskresult"
                    Return GetType(tblTaskResult)


                Case Else
                    Return Nothing
            End Select


        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblDiaryActivities"
        End Function

        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' The Is test matches the exact runtime type only, so an instance of a class derived
            ' from tblDiaryPupil falls through and the method returns False. The Add goes through
            ' the collection, so the fixup sets the back reference.
            Dim t As Type = Entity.GetType
            If t Is GetType(tblDiaryPupil) Then
                Me.tblDiaryPupils.Add(CType(Entity, tblDiaryPupil))
                Return True
            End If

            If t Is GetType(tblDiaryTeacher) Then
                Me.tblDiaryTeachers.Add(CType(Entity, tblDiaryTeacher))
                Return True
            End If

            Return False
        End Function

        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim t As Type = Entity.GetType
            ' True is returned once the type matches, whether or not the item was in the
            ' collection, because the result of Remove is ignored.
            If t Is GetType(tblDiaryPupil) Then
                Me.tblDiaryPupils.Remove(CType(Entity, tblDiaryPupil))
                Return True
            End If

            If t Is GetType(tblDiaryTeacher) Then
                Me.tblDiaryTeachers.Remove(CType(Entity, tblDiaryTeacher))
                Return True
            End If

            Return False
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Copies the object by writing it to memory with the data-contract serializer and
            ' reading it back. With IsReference, everything reachable through DataMember
            ' navigation properties is copied as well. The tracker state travels too, and
            ' OnDeserializedMethod leaves the copy with tracking enabled.
            Dim dcs As New System.Runtime.Serialization.DataContractSerializer(GetType(tblDiaryActivity))
            Using mem As New System.IO.MemoryStream
                dcs.WriteObject(mem, Me)
                ' The stream must be rewound after writing; otherwise ReadObject would start at
                ' the end and find nothing to read.
                mem.Position = 0

                Return CType(dcs.ReadObject(mem), tblDiaryActivity)

            End Using

        End Function

    End Class
End Namespace
