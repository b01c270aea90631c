' A self-tracking entity for one break within a diary teacher activity, holding its own key, the
' parent activity's key, the break time, the duration and the paid flag. Each scalar setter
' compares the old and new values, records the old value in the ObjectChangeTracker, stores the
' new one and calls OnPropertyChanged, which marks the entity Modified. The parent navigation
' property, DiaryTeacherActivityID and the parent's tblDiaryTeacherActivityBreaks collection are
' kept in agreement by FixuptblDiaryTeacherActivity. The deserializing flag stops that fixup while
' DataContractSerializer rebuilds an object graph, and Clone depends on that same round trip.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
<KnownType(GetType(tblDiaryTeacherActivity))>
<Serializable()>
<DataContract(IsReference:=True)>
Public Class tblDiaryTeacherActivityBreak
    Inherits Object
    Implements IObjectWithChangeTracker, System.ComponentModel.INotifyPropertyChanged

#Region "Primitive Properties"

    ''' <summary>
    ''' Each assignment goes through its setter, so the tracker is created here on first access.
    ''' BreakTime = DateTime.MinValue, BreakDuration = Nothing (0) and PaidBreak = Nothing (False)
    ''' equal the field defaults, so Object.Equals finds no change and those setters do nothing.
    ''' </summary>
    Public Sub New()
        Me.DiaryTeacherActivityID = Guid.NewGuid
        Me.DiaryTeacherActivityBreakID = Guid.NewGuid
        Me.BreakTime = DateTime.MinValue
        Me.BreakDuration = Nothing
        Me.PaidBreak = Nothing

    End Sub


    ''' <summary>
    ''' Returns this break's own key, not the parent DiaryTeacherActivityID.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _diaryTeacherActivityBreakID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Diary Teacher Activity Break"
    End Function

    ''' <summary>
    ''' The key DiaryTeacherActivityBreakID is not included in this list, but the foreign key
    ''' DiaryTeacherActivityID is.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim propList As New List(Of String)
        propList.Add("DiaryTeacherActivityID")
        propList.Add("BreakTime")
        propList.Add("BreakDuration")
        propList.Add("PaidBreak")

        Return propList
    End Function

    ''' <summary>
    ''' The match ignores case through ToLower, so "DiaryTeacherActivityID" becomes
    ''' "diaryteacheractivityid" and maps to the parent type. Any other name returns Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "diaryteacheractivityid" : Return GetType(tblDiaryTeacherActivity)

        End Select
        Return Nothing

    End Function
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblDiaryTeacherActivityBreaks"
    End Function

    ''' <summary>
    ''' This entity has no child collections, so it returns False for every entity passed in and
    ''' adds nothing.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim objectType As Type = Entity.GetType

        Return False
    End Function

    ''' <summary>
    ''' Returns False for every entity passed in and removes nothing.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim objectType As Type = Entity.GetType

        Return False
    End Function

    ''' <summary>
    ''' The copy is made by serializing and deserializing. Its OnDeserializing and OnDeserialized
    ''' handlers run, so fixup is skipped during the read and tracking is enabled on the copy
    ''' afterwards. IsReference:=True keeps shared references intact, including the parent and its
    ''' collection, which are data members.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim ser As New DataContractSerializer(GetType(tblDiaryTeacherActivityBreak))

        Using stream = New System.IO.MemoryStream()
            ser.WriteObject(stream, Me)
            stream.Position = 0
            Return CType(ser.ReadObject(stream), tblDiaryTeacherActivityBreak)

        End Using
    End Function

    <DataMember()>
    Public Property DiaryTeacherActivityBreakID As System.Guid
        Get
            Return _diaryTeacherActivityBreakID
        End Get
        Set(ByVal value As System.Guid)
            ' Changing the key is allowed only when tracking is off or the state is Added. For
            ' example, an Unchanged or Modified tracked entity throws here. Unlike the other
            ' setters, this one records no original value.
            If Not Object.Equals(
                       Me._diaryTeacherActivityBreakID, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Me.ChangeTracker.State <> ObjectState.Added Then _
                        Throw New InvalidOperationException(
                            "The property 'DiaryTeacherActivityBreakID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If

                Me._diaryTeacherActivityBreakID = value
                Me.OnPropertyChanged("DiaryTeacherActivityBreakID")
            End If
        End Set

    End Property
    Private _diaryTeacherActivityBreakID As System.Guid


    <DataMember()>
    Public Property DiaryTeacherActivityID As System.Guid
        Get
            Return _diaryTeacherActivityID
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(
                   Me._diaryTeacherActivityID, value) Then
                ' The old value is recorded before it is overwritten, so the tracker keeps the
                ' value the entity started from.
                Me.ChangeTracker.RecordOriginalValue("DiaryTeacherActivityID",
                                                     Me._diaryTeacherActivityID)
                ' During deserialization, the ID and the navigation property are restored
                ' separately, so this consistency check is skipped until both are present.
                If Not Me.IsDeserializing Then
                    ' If the loaded parent has a different ID, the reference is dropped. Its
                    ' setter then runs fixup, which removes this break from that parent's
                    ' collection without reassigning the ID.
                    If _
                            Me.tblDiaryTeacherActivity IsNot _
                            Nothing AndAlso Not Object.Equals(Me.tblDiaryTeacherActivity.DiaryTeacherActivityID, value) _
                        Then
                        Me.tblDiaryTeacherActivity = Nothing
                    End If
                End If
                Me._diaryTeacherActivityID = value
                Me.OnPropertyChanged("DiaryTeacherActivityID")
            End If
        End Set

    End Property
    Private _diaryTeacherActivityID As System.Guid
    <DataMember()>
    Public Property BreakTime As System.DateTime
        Get
            Return _breakTime
        End Get
        Set(ByVal value As System.DateTime)
            If Not Object.Equals(
                   Me._breakTime, value) Then
                Me.ChangeTracker.RecordOriginalValue("BreakTime", Me._breakTime)
                Me._breakTime = value
                Me.OnPropertyChanged("BreakTime")
            End If
        End Set

    End Property
    Private _breakTime As System.DateTime

    <DataMember()>
    Public Property BreakDuration As System.Int16
        Get
            Return _breakDuration
        End Get
        Set(ByVal value As System.Int16)
            If Not Object.Equals(
                   Me._breakDuration, value) Then
                Me.ChangeTracker.RecordOriginalValue("BreakDuration", Me._breakDuration)
                Me._breakDuration = value
                Me.OnPropertyChanged("BreakDuration")
            End If
        End Set

    End Property
    Private _breakDuration As System.Int16

    <DataMember()>
    Public Property PaidBreak As System.Boolean
        Get
            Return _paidBreak
        End Get
        Set(ByVal value As System.Boolean)
            If Not Object.Equals(
                   Me._paidBreak, value) Then
                Me.ChangeTracker.RecordOriginalValue("PaidBreak", Me._paidBreak)
                Me._paidBreak = value
                Me.OnPropertyChanged("PaidBreak")
            End If
        End Set

    End Property
    Private _paidBreak As System.Boolean

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblDiaryTeacherActivity As tblDiaryTeacherActivity
        Get
            Return _tblDiaryTeacherActivity
        End Get
        Set(ByVal value As tblDiaryTeacherActivity)
            ' ReferenceEquals means reassigning the same parent instance does nothing.
            If Not ReferenceEquals(_tblDiaryTeacherActivity, value) Then
                Dim previousValue As tblDiaryTeacherActivity = _tblDiaryTeacherActivity
                _tblDiaryTeacherActivity = value
                ' The field is set first because the fixup reads the new parent through the
                ' property and needs the old one passed in.
                FixuptblDiaryTeacherActivity(previousValue)
                ' Only an event is raised here; the state moves to Modified through the
                ' DiaryTeacherActivityID assignment made in fixup.
                Me.OnNavigationPropertyChanged("tblDiaryTeacherActivity")
            End If
        End Set

    End Property
    Private _tblDiaryTeacherActivity As tblDiaryTeacherActivity

#End Region

#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Added and Deleted are left as they are, so a new or deleted entity does not become
        ' Modified. Any other state becomes Modified.
        If (Me.ChangeTracker.State <> ObjectState.Added) AndAlso (Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler _
    Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker _
    Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created lazily, and the state-change handler is attached to every
            ' tracker this entity uses.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' The handler is moved from the old tracker to the new one, so state changes on a
            ' replaced tracker no longer clear this entity's navigation.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' On a change to Deleted, the parent link is cleared, and the fixup takes this break out of
    ''' the parent's collection.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Tracking is turned on for every deserialized instance, including each Clone result.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub
    ''' <summary>
    ''' Assigning through the property, not the field, makes the fixup and change recording run.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblDiaryTeacherActivity = Nothing

    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblDiaryTeacherActivity(previousValue As tblDiaryTeacherActivity)
        ' While deserializing, the serializer restores both sides of the association, so no
        ' collection or ID changes are made here.
        If Me.IsDeserializing Then Return
        If Not (previousValue Is Nothing) Then
            ' The Contains guard means the Remove call is made only when this break is actually in
            ' the old parent's list.
            If (previousValue.tblDiaryTeacherActivityBreaks.Contains(Me)) Then
                previousValue.tblDiaryTeacherActivityBreaks.Remove(Me)
            End If
        End If

        If (Me.tblDiaryTeacherActivity IsNot Nothing) Then
            ' The Contains check keeps the parent's list free of duplicates of this break.
            If (Not Me.tblDiaryTeacherActivity.tblDiaryTeacherActivityBreaks.Contains(Me)) Then
                Me.tblDiaryTeacherActivity.tblDiaryTeacherActivityBreaks.Add(Me)
            End If

            ' The parent's key is copied into the foreign key. Because the navigation already
            ' points at this parent, the ID setter finds the IDs equal and keeps the reference.
            Me.DiaryTeacherActivityID = Me.tblDiaryTeacherActivity.DiaryTeacherActivityID

        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            ' If the association returns to its recorded original, the entry is dropped. For
            ' example, moving from parent A to B records A, and moving back to A then finds A
            ' stored and removes it.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblDiaryTeacherActivity") AndAlso
               (Me.ChangeTracker.OriginalValues("tblDiaryTeacherActivity") Is Me.tblDiaryTeacherActivity) Then
                Me.ChangeTracker.OriginalValues.Remove("tblDiaryTeacherActivity")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblDiaryTeacherActivity", previousValue)
            End If
            ' The new parent is made to track too, so changes on both sides of the association are
            ' recorded.
            If (Me.tblDiaryTeacherActivity IsNot Nothing) AndAlso
               (Not Me.tblDiaryTeacherActivity.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblDiaryTeacherActivity.StartTracking()
            End If

        End If

    End Sub

#End Region

End Class

End Namespace
