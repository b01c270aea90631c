' Models one contact's attendance at a committee meeting as a self-tracking entity that records
' its own edits and keeps both ends of its two parent links consistent. Scalar setters record the
' old value on the change tracker, mark the entity Modified and raise PropertyChanged. The two
' navigation setters hand off to Fixup routines, which move the entity between the parents'
' attendee collections and copy the parent key into the foreign-key field. Serializer callbacks
' suspend fixup while a graph is being read and switch tracking on once it is complete, which
' Clone relies on.
Option Strict Off

Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblCommitteeMeeting))>
<KnownType(GetType(tblContact))>
Public Class tblCommitteeMeetingAttendee
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Assignments go through the property setters rather than the fields, so the same equality
    ''' checks and tracking rules apply. The key is set last, and its setter reads ChangeTracker,
    ''' which creates the tracker on first access.
    ''' </summary>
    Public Sub New()
        Attended = False
        ContactID = Nothing
        CommitteeMeetingID = Nothing
        CommitteeMeetingAttendeeID = Guid.NewGuid()
    End Sub

#Region "Entity Information"

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _committeeMeetingAttendeeID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Committee Meeting Attendee"
    End Function

    ''' <summary>
    ''' Lists only the three editable columns. The key and GovernorName are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("CommitteeMeetingID")
        properties.Add("ContactID")
        properties.Add("Attended")
        Return properties
    End Function

    ''' <summary>
    ''' The name is matched after lowering it, so "ContactID" and "contactid" both map to
    ''' tblContact. Any other name returns Nothing, and a Nothing argument throws before the Select
    ''' is reached.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "committeemeetingid"
                Return GetType(tblCommitteeMeeting)
            Case "contactid"
                Return GetType(tblContact)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblCommitteeMeetingAttendees"
    End Function

    ''' <summary>
    ''' Returns False for every entity, because this class owns no child collections.
    ''' RemoveEntityFromCollection below behaves the same way.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing the object to an in-memory stream and reading it back. The
    ''' navigation properties are data members, so the linked meeting and contact are copied too.
    ''' Reference preservation keeps shared links shared, and the deserialization callbacks leave
    ''' the copy with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblCommitteeMeetingAttendee))
        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblCommitteeMeetingAttendee)
        End Using
    End Function

#End Region

#Region "Primitive Properties"

    ''' <summary>
    ''' Plain auto-property. Assigning it records no original value, does not change the tracker
    ''' state and raises no PropertyChanged, although it is still serialized.
    ''' </summary>
    <DataMember()>
    Public Property GovernorName As String

    <DataMember()>
    Public Property CommitteeMeetingAttendeeID As Guid
        Get
            Return _committeeMeetingAttendeeID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_committeeMeetingAttendeeID, value) Then
                ' Once tracking is on, the key may change only while the entity is Added. For a
                ' tracked Unchanged or Modified entity the setter throws before anything is
                ' stored.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'CommitteeMeetingAttendeeID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _committeeMeetingAttendeeID = value
                OnPropertyChanged("CommitteeMeetingAttendeeID")
            End If
        End Set
    End Property
    Private _committeeMeetingAttendeeID As Guid

    <DataMember()>
    Public Property CommitteeMeetingID As Guid
        Get
            Return _committeeMeetingID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_committeeMeetingID, value) Then
                ' The old value is recorded before the field changes, so the tracker keeps what
                ' was there before the edit.
                ChangeTracker.RecordOriginalValue("CommitteeMeetingID", _committeeMeetingID)
                ' If the loaded meeting object has a different key, the link is dropped so that
                ' the object and the ID cannot disagree. Dropping it goes through the
                ' tblCommitteeMeeting setter, which removes this attendee from that meeting's
                ' collection. This is skipped during deserialization, when IDs and links are
                ' restored separately.
                If Not IsDeserializing AndAlso tblCommitteeMeeting IsNot Nothing AndAlso Not Object.Equals(tblCommitteeMeeting.CommitteeMeetingID, value) Then
                    tblCommitteeMeeting = Nothing
                End If
                _committeeMeetingID = value
                OnPropertyChanged("CommitteeMeetingID")
            End If
        End Set
    End Property
    Private _committeeMeetingID As Guid

    <DataMember()>
    Public Property ContactID As Guid
        Get
            Return _contactID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_contactID, value) Then
                ' Follows the same order as CommitteeMeetingID: record the old value, drop a
                ' tblContact whose ContactID differs, then store and notify.
                ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                If Not IsDeserializing AndAlso tblContact IsNot Nothing AndAlso Not Object.Equals(tblContact.ContactID, value) Then
                    tblContact = Nothing
                End If
                _contactID = value
                OnPropertyChanged("ContactID")
            End If
        End Set
    End Property
    Private _contactID As Guid

    <DataMember()>
    Public Property Attended As Boolean
        Get
            Return _attended
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_attended, value) Then
                ChangeTracker.RecordOriginalValue("Attended", _attended)
                _attended = value
                OnPropertyChanged("Attended")
            End If
        End Set
    End Property
    Private _attended As Boolean

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblCommitteeMeeting As tblCommitteeMeeting
        Get
            Return _tblCommitteeMeeting
        End Get
        Set(value As tblCommitteeMeeting)
            ' The comparison is by reference. Assigning the same instance again does nothing, but
            ' a different instance with an equal key still runs fixup.
            If Not ReferenceEquals(_tblCommitteeMeeting, value) Then
                Dim previousValue = _tblCommitteeMeeting
                _tblCommitteeMeeting = value
                ' Fixup runs after the field is set, so inside it the property returns the new
                ' meeting and previousValue holds the old one.
                FixuptblCommitteeMeeting(previousValue)
                OnNavigationPropertyChanged("tblCommitteeMeeting")
            End If
        End Set
    End Property
    Private _tblCommitteeMeeting As tblCommitteeMeeting

    <DataMember()>
    Public Property tblContact As tblContact
        Get
            Return _tblContact
        End Get
        Set(value As tblContact)
            If Not ReferenceEquals(_tblContact, value) Then
                Dim previousValue = _tblContact
                _tblContact = value
                FixuptblContact(previousValue)
                OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property
    Private _tblContact As tblContact

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Scalar edits move an Unchanged or Modified entity to Modified. Added and Deleted are kept,
    ''' so a new row is still inserted and a deleted one still removed. Navigation changes use
    ''' OnNavigationPropertyChanged and leave the state alone.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is declared Private but bound to INotifyPropertyChanged, so listeners subscribe
    ''' through the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' The tracker is created lazily, so any setter can record changes without setup. The setter
    ''' moves the state-change handler from the old tracker to the new one, so an assigned tracker
    ''' still triggers the cleanup on delete.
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
        Set(value As ObjectChangeTracker)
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
    ''' Just before the entity becomes Deleted, its parent links are cleared. The fixups then remove
    ''' it from the meeting's and the contact's attendee collections.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Association Fixup"

    Private _isDeserializing As Boolean

    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' While the serializer fills fields, the fixup routines and the foreign-key link checks
        ' stand down, because links and IDs arrive piecemeal.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        ' Turning tracking on here means a freshly deserialized or cloned attendee records changes
        ' from its next edit onward.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblCommitteeMeeting = Nothing
        tblContact = Nothing
    End Sub

    Private Sub FixuptblCommitteeMeeting(previousValue As tblCommitteeMeeting)
        If IsDeserializing Then
            Return
        End If

        ' The old meeting is detached first. The Contains check makes this a no-op when the old
        ' meeting's collection has already dropped this attendee.
        If previousValue IsNot Nothing AndAlso previousValue.tblCommitteeMeetingAttendees.Contains(Me) Then
            previousValue.tblCommitteeMeetingAttendees.Remove(Me)
        End If

        If tblCommitteeMeeting IsNot Nothing Then
            ' The Contains check avoids a duplicate entry when the attendee is already in the new
            ' meeting's list.
            If Not tblCommitteeMeeting.tblCommitteeMeetingAttendees.Contains(Me) Then
                tblCommitteeMeeting.tblCommitteeMeetingAttendees.Add(Me)
            End If
            ' Copies the parent's key into the foreign key. Because the IDs now match, the
            ' CommitteeMeetingID setter keeps the link instead of clearing it.
            CommitteeMeetingID = tblCommitteeMeeting.CommitteeMeetingID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the new meeting is the recorded original, the change has been undone and the
            ' entry is removed. For example, moving from meeting A to B records A as the original;
            ' moving back to A then finds A recorded and deletes the entry.
            If ChangeTracker.OriginalValues.ContainsKey("tblCommitteeMeeting") AndAlso ChangeTracker.OriginalValues("tblCommitteeMeeting") Is tblCommitteeMeeting Then
                ChangeTracker.OriginalValues.Remove("tblCommitteeMeeting")
            Else
                ChangeTracker.RecordOriginalValue("tblCommitteeMeeting", previousValue)
            End If
            ' A newly linked meeting that is not yet tracking is started, so its edits are
            ' recorded as well.
            If tblCommitteeMeeting IsNot Nothing AndAlso Not tblCommitteeMeeting.ChangeTracker.ChangeTrackingEnabled Then
                tblCommitteeMeeting.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblContact(previousValue As tblContact)
        If IsDeserializing Then
            Return
        End If

        ' Repeats the steps of FixuptblCommitteeMeeting for the contact's attendee collection,
        ' ContactID and the "tblContact" original-value entry.
        If previousValue IsNot Nothing AndAlso previousValue.tblCommitteeMeetingAttendees.Contains(Me) Then
            previousValue.tblCommitteeMeetingAttendees.Remove(Me)
        End If

        If tblContact IsNot Nothing Then
            If Not tblContact.tblCommitteeMeetingAttendees.Contains(Me) Then
                tblContact.tblCommitteeMeetingAttendees.Add(Me)
            End If
            ContactID = tblContact.ContactID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                tblContact.StartTracking()
            End If
        End If
    End Sub

#End Region

End Class

End Namespace
