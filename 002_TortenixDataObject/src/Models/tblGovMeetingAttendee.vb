' Links a governor to a meeting with an Attended flag, keyed by its own Guid. Each parent
' reference, tblGovMeeting and tblGovernor, is paired with a Guid foreign key. Setting a reference
' moves this row between the parents' tblGovMeetingAttendees collections and copies the parent's
' key into the foreign key. Setting a foreign key that disagrees with the loaded parent drops the
' reference. Edits go through an ObjectChangeTracker, deserialization suppresses the fixups and
' then enables tracking, and a move to Deleted clears both references.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO
Imports Tortenix.Manager.DataObject

Namespace Models

    ''' <summary>
    ''' Both parent types are declared as known types because a serialized attendee can carry its
    ''' meeting and governor objects in the graph.
    ''' </summary>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblGovMeeting))>
    <KnownType(GetType(tblGovernor))>
    <Serializable()>
    Public Class tblGovMeetingAttendee
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        ''' <summary>
        ''' GovernorName is a plain auto-property: it is serialized, but setting it records no
        ''' original value, raises no PropertyChanged and leaves the state unchanged.
        ''' </summary>
        <DataMember()>
        Public Property GovernorName As String
        <DataMember()>
        Public Property GovMeetingAttendee() As Guid
            Get
                Return _govMeetingAttendee
            End Get
            Set(ByVal value As Guid)
                ' As with other keys, once tracking is on only an Added attendee may change its
                ' key, and any other state throws.
                If _govMeetingAttendee <> value Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'GovMeetingAttendee' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _govMeetingAttendee = value
                    OnPropertyChanged("GovMeetingAttendee")
                End If
            End Set
        End Property
        Private _govMeetingAttendee As Guid

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _govMeetingAttendee
        End Function
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Gov Meeting Attendee"
        End Function

        ''' <summary>
        ''' The bound names are the two foreign-key Guids and Attended, not the navigation
        ''' references or GovernorName.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim Result As New List(Of String)

            Result.Add("GovMeeting")
            Result.Add("Governor")
            Result.Add("Attended")

            Return Result
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' The lookup lower-cases the name, so "Governor" becomes "governor" and maps to
            ' tblGovernor. Unknown names return Nothing.
            Select Case ForeignKeyPropertyName.ToLower
                Case "govmeeting"
                    Return GetType(tblGovMeeting)
                Case "governor"
                    Return GetType(tblGovernor)
            End Select
            Return Nothing
        End Function

        Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            ' The returned name is the one the parent entities use for their attendee collections.
            Return "tblGovMeetingAttendees"
        End Function

        Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim t As Type = Entity.GetType
            Return False
        End Function

        Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim t As Type = Entity.GetType
            Return False
        End Function

        ''' <summary>
        ''' Because the parents are data members, the round-trip copy also carries the linked
        ''' meeting, the linked governor and anything reachable from them.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim dcs As New System.Runtime.Serialization.DataContractSerializer(GetType(tblGovMeetingAttendee))
            Using ms As New MemoryStream()
                dcs.WriteObject(ms, Me)
                ms.Position = 0
                Return DirectCast(dcs.ReadObject(ms), tblGovMeetingAttendee)
            End Using
        End Function

#End Region

#Region "Navigation Properties"
        <DataMember()>
        Public Property tblGovMeeting() As tblGovMeeting
            Get
                Return _tblGovMeeting
            End Get
            Set(ByVal value As tblGovMeeting)
                ' The new reference is stored before the fixup runs, so the fixup sees the old
                ' parent through its argument and the new one through the property.
                If Not ReferenceEquals(_tblGovMeeting, value) Then
                    Dim previousValue As tblGovMeeting = _tblGovMeeting
                    _tblGovMeeting = value
                    FixuptblGovMeeting(previousValue)
                    Me.OnNavigationPropertyChanged("tblGovMeeting")
                End If
            End Set
        End Property
        Private _tblGovMeeting As tblGovMeeting
        <DataMember()>
        Public Property tblGovernor() As tblGovernor
            Get
                Return _tblGovernor
            End Get
            Set(ByVal value As tblGovernor)
                ' The pattern matches tblGovMeeting: store first, then fix up the collections and
                ' foreign key, then notify.
                If Not ReferenceEquals(_tblGovernor, value) Then
                    Dim previousValue As tblGovernor = _tblGovernor
                    _tblGovernor = value
                    FixuptblGovernor(previousValue)
                    Me.OnNavigationPropertyChanged("tblGovernor")
                End If
            End Set
        End Property
        Private _tblGovernor As tblGovernor

#End Region

#Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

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
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

#End Region

#Region "ChangeTrackingMethods"

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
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

        <OnDeserializing()>
        Sub OnDeserializingMethod(context As StreamingContext)
            Me.IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Sub OnDeserializedMethod(context As StreamingContext)
            Me.IsDeserializing = False
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            Me.tblGovMeeting = Nothing
            Me.tblGovernor = Nothing
        End Sub

        Private Sub FixuptblGovMeeting(previousValue As tblGovMeeting)
            If Me.IsDeserializing Then
                Return
            End If

            ' This row is taken out of the previous meeting's attendee list so it belongs to only
            ' one meeting's collection.
            If (Not (previousValue) Is Nothing AndAlso previousValue.tblGovMeetingAttendees.Contains(Me)) Then
                previousValue.tblGovMeetingAttendees.Remove(Me)
            End If

            If (Not (Me.tblGovMeeting) Is Nothing) Then
                ' The Contains check prevents a duplicate entry when the meeting's own collection
                ' logic has already added this row.
                If (Not Me.tblGovMeeting.tblGovMeetingAttendees.Contains(Me)) Then
                    Me.tblGovMeeting.tblGovMeetingAttendees.Add(Me)
                End If

                ' The meeting's key is copied into the foreign key. If the meeting has GovMeeting
                ' = G, the setter sees that tblGovMeeting.GovMeeting equals G and keeps the
                ' reference. Clearing the reference leaves the Guid as it was.
                Me.GovMeeting = Me.tblGovMeeting.GovMeeting
            End If

            If (Me.ChangeTracker.ChangeTrackingEnabled) Then

                ' If the reference returns to the value stored as its original, that entry is
                ' removed so a change-and-revert leaves nothing recorded. Otherwise the previous
                ' meeting is recorded.
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblGovMeeting") _
                            AndAlso (Me.ChangeTracker.OriginalValues("tblGovMeeting") Is Me.tblGovMeeting)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblGovMeeting")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblGovMeeting", previousValue)
                End If

                ' A newly linked meeting that is not yet tracked has tracking started, so later
                ' edits to it are recorded too.
                If (Not (Me.tblGovMeeting) Is Nothing AndAlso Not Me.tblGovMeeting.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblGovMeeting.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblGovernor(previousValue As tblGovernor)
            If Me.IsDeserializing Then
                Return
            End If

            ' The same fixup runs for the governor side: leave the old governor's collection, join
            ' the new one once, and copy its Governor key.
            If (Not (previousValue) Is Nothing AndAlso previousValue.tblGovMeetingAttendees.Contains(Me)) Then
                previousValue.tblGovMeetingAttendees.Remove(Me)
            End If

            If (Not (Me.tblGovernor) Is Nothing) Then
                If (Not Me.tblGovernor.tblGovMeetingAttendees.Contains(Me)) Then
                    Me.tblGovernor.tblGovMeetingAttendees.Add(Me)
                End If

                Me.Governor = Me.tblGovernor.Governor
            End If

            If (Me.ChangeTracker.ChangeTrackingEnabled) Then

                ' Reverting to the original governor removes the recorded entry; any other change
                ' records the previous governor.
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblGovernor") _
                            AndAlso (Me.ChangeTracker.OriginalValues("tblGovernor") Is Me.tblGovernor)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblGovernor")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblGovernor", previousValue)
                End If

                If (Not (Me.tblGovernor) Is Nothing AndAlso Not Me.tblGovernor.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblGovernor.StartTracking()
                End If
            End If
        End Sub

#End Region

        <DataMember()>
        Public Property GovMeeting() As Guid
            Get
                Return _govMeeting
            End Get
            Set(ByVal value As Guid)
                If (_govMeeting <> value) Then
                    ' The old key is recorded before anything else changes. Outside
                    ' deserialization, a loaded meeting whose key differs from the new value is
                    ' detached, and its fixup removes this row from that meeting's collection.
                    ' During deserialization the reference is kept, because the serializer sets
                    ' both members independently and in no fixed order.
                    Me.ChangeTracker.RecordOriginalValue("GovMeeting", CType(_govMeeting, Guid?))
                    If Not Me.IsDeserializing Then
                        If Not (Me.tblGovMeeting Is Nothing) AndAlso Not (Me.tblGovMeeting.GovMeeting = value) Then
                            Me.tblGovMeeting = Nothing
                        End If
                    End If
                    _govMeeting = value
                    Me.OnPropertyChanged("GovMeeting")
                End If
            End Set
        End Property
        Private _govMeeting As Guid

        <DataMember()>
        Public Property Governor() As Guid
            Get
                Return _governor
            End Get
            Set(ByVal value As Guid)
                If (_governor <> value) Then
                    ' The same rule holds for Governor: a conflicting loaded governor is dropped
                    ' before the new key is stored, so the reference and the Guid never disagree
                    ' afterwards.
                    Me.ChangeTracker.RecordOriginalValue("Governor", CType(_governor, Guid?))
                    If Not Me.IsDeserializing Then
                        If Not (Me.tblGovernor Is Nothing) AndAlso Not (Me.tblGovernor.Governor = value) Then
                            Me.tblGovernor = Nothing
                        End If
                    End If
                    _governor = value
                    Me.OnPropertyChanged("Governor")
                End If
            End Set
        End Property
        Private _governor As Guid

        <DataMember()>
        Public Property Attended() As Boolean
            Get
                Return _attended
            End Get
            Set(ByVal value As Boolean)
                ' Attended is a plain Boolean, so the direct <> comparison is enough.
                If (_attended <> value) Then
                    Me.ChangeTracker.RecordOriginalValue("Attended", CType(_attended, Boolean?))
                    _attended = value
                    Me.OnPropertyChanged("Attended")
                End If
            End Set
        End Property
        Private _attended As Boolean

        Public Sub New()
            ' Attended = False, Governor = Nothing and GovMeeting = Nothing assign values equal to
            ' the field defaults (Nothing is Guid.Empty for a Guid), so their setters exit without
            ' recording anything. Only the fresh key assignment changes state.
            Attended = False
            Governor = Nothing
            GovMeeting = Nothing
            GovMeetingAttendee = Guid.NewGuid
        End Sub

    End Class

End Namespace
