' Stores a reply to a logged SMS: the reply text and date, linked through MessageID to a parent
' tblSMSLog, with every edit reported to an ObjectChangeTracker. Scalar setters pass the old value
' to the tracker and call OnPropertyChanged, which sets the state to Modified unless it is Added
' or Deleted. The SMSReplyID key is frozen once the reply is tracked outside the Added state.
' MessageID and the tblSMSLog reference are kept in sync: an ID that does not match drops the
' reference, and assigning a log copies its MessageID and puts this reply into its tblSMSReplies.
' The OnDeserializing and OnDeserialized callbacks bracket reading with IsDeserializing so no
' fixup happens mid-read, then enable tracking.
Option Strict Off
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO


Namespace Models
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblSMSLog))>
    Public Class tblSMSReply
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' The SMSReplyID key, not MessageID, identifies the reply to the tracking interface.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _SMSReplyID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "SMS Reply"
        End Function

        ''' <summary>
        ''' Returns a new list on each call naming the user-editable members; the key and the
        ''' tblSMSLog reference are not included.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim lstProperties As New List(Of String)

            With lstProperties
                .Add("MessageID")
                .Add("Message")
                .Add("ReplyDate")
            End With
            Return lstProperties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Lower-casing makes the lookup case-insensitive, so MessageID, messageid and
            ' MESSAGEID all map to tblSMSLog. Other names return Nothing, and a null argument
            ' throws before the Select is reached.
            Select Case ForeignKeyPropertyName.ToLower
                Case "messageid"
                    Return GetType(tblSMSLog)
            End Select
            Return Nothing

        End Function
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblSMSReplies"
        End Function

        ''' <summary>
        ''' No collection belongs to this type, so the method reports False for whatever is passed.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityName As Type = Entity.GetType
            Select Case EntityName
            End Select

            Return False
        End Function

        ''' <summary>
        ''' Mirrors AddEntityToCollection and returns False for every entity.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityName As Type = Entity.GetType
            Select Case EntityName
            End Select

            Return False
        End Function

        ''' <summary>
        ''' Copies the object by writing it to a memory stream with DataContractSerializer and
        ''' reading it back. The tblSMSLog reference and the tracker are data members, so they
        ''' travel with the copy, which comes back with tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim ser As New DataContractSerializer(GetType(tblSMSReply))
            Using ms As New MemoryStream()
                ser.WriteObject(ms, Me)
                ms.Position = 0
                Return CType(ser.ReadObject(ms), tblSMSReply)
            End Using
        End Function

        Private _SMSReplyID As Guid
        <DataMember()>
        Public Property SMSReplyID() As Guid
            Get
                Return _SMSReplyID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_SMSReplyID, value) Then
                    ' Throws when tracking is on and the state is anything but Added; for example,
                    ' a reply loaded and tracked as Unchanged cannot take a new SMSReplyID and
                    ' keeps its current value.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'SMSReplyID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _SMSReplyID = value
                    OnPropertyChanged("SMSReplyID")
                End If
            End Set
        End Property

        Private _messageID As Guid
        <DataMember()>
        Public Property MessageID() As Guid
            Get
                Return _messageID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_messageID, value) Then
                    ' Logged first, so the tracker holds the prior ID before the reference may be
                    ' dropped below.
                    ChangeTracker.RecordOriginalValue("MessageID", _messageID)
                    If Not IsDeserializing Then
                        ' A loaded log whose MessageID differs from the new value is detached, and
                        ' FixuptblSMSLog then takes this reply out of its tblSMSReplies. When the
                        ' fixup itself assigns the log's own ID, the two agree and nothing is
                        ' detached. This step is skipped during reading, when the links are
                        ' incomplete.
                        If Me.tblSMSLog IsNot Nothing AndAlso Not Object.Equals(Me.tblSMSLog.MessageID, value) Then
                            Me.tblSMSLog = Nothing
                        End If
                    End If
                    _messageID = value
                    OnPropertyChanged("MessageID")
                End If
            End Set
        End Property

        Private _message As String
        <DataMember()>
        Public Property Message() As String
            Get
                Return _message
            End Get
            Set(value As String)
                ' Strings are compared by value through Object.Equals, and Nothing equals only
                ' Nothing, so replacing Nothing with any non-null string counts as a change.
                If Not Object.Equals(_message, value) Then
                    ChangeTracker.RecordOriginalValue("Message", _message)
                    _message = value
                    OnPropertyChanged("Message")
                End If
            End Set
        End Property

        Private _replyDate As DateTime
        <DataMember()>
        Public Property ReplyDate() As DateTime
            Get
                Return _replyDate
            End Get
            Set(value As DateTime)
                ' DateTime equality compares ticks only, so a value that differs just in Kind is
                ' treated as unchanged and is not logged.
                If Not Object.Equals(_replyDate, value) Then
                    ChangeTracker.RecordOriginalValue("ReplyDate", _replyDate)
                    _replyDate = value
                    OnPropertyChanged("ReplyDate")
                End If
            End Set
        End Property

        Private _tblSMSLog As tblSMSLog
        <DataMember()>
        Public Property tblSMSLog() As tblSMSLog
            Get
                Return _tblSMSLog
            End Get
            Set(value As tblSMSLog)
                ' Only a different instance triggers the fixup and the event.
                If tblSMSLog IsNot value Then
                    ' The old log is kept for FixuptblSMSLog, which detaches this reply from it.
                    Dim previousValue As tblSMSLog = _tblSMSLog
                    _tblSMSLog = value
                    FixuptblSMSLog(previousValue)
                    OnNavigationPropertyChanged("tblSMSLog")
                End If
            End Set
        End Property

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises the event only; the entity state changes through the MessageID update made during
        ''' the fixup.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Built on first read and hooked to HandleObjectStateChanging, so callers never
                ' get Nothing from this getter.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' Swapping trackers unhooks the old one first, so a discarded tracker cannot clear
                ' this reply's link on deletion.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' On a move to Deleted, the tblSMSLog link is cleared, which detaches the reply from
            ' the log's collection.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Private _isDeserializing As Boolean
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property


        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Runs before any member is read, so the setters and the fixup stay passive during
            ' reading.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' Reading has finished: fixup resumes and tracking starts, which locks SMSReplyID
            ' unless the state is Added.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            Me.tblSMSLog = Nothing
        End Sub

        Private Sub FixuptblSMSLog(previousValue As tblSMSLog)
            ' Nothing is linked, detached or logged while the serializer is filling in the object.
            If Me.IsDeserializing Then
                Return
            End If

            If (previousValue IsNot Nothing) Then
                ' Removes the reply only if it is present, so a reply absent from the old log's
                ' list is left alone.
                If (previousValue.tblSMSReplies.Contains(Me)) Then
                    previousValue.tblSMSReplies.Remove(Me)
                End If
            End If

            If Me.tblSMSLog IsNot Nothing Then
                ' Adds the reply once; the guard prevents a duplicate if the log's collection
                ' already holds it.
                If Not Me.tblSMSLog.tblSMSReplies.Contains(Me) Then
                    Me.tblSMSLog.tblSMSReplies.Add(Me)
                End If
                ' Aligns the foreign key with the new log. Because it now matches tblSMSLog, the
                ' MessageID setter leaves the reference in place.
                Me.MessageID = Me.tblSMSLog.MessageID

            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Reverting to the log first recorded removes the original-value entry, since the
                ' link is back where it started; any other change logs the log being replaced.
                If (ChangeTracker.OriginalValues.ContainsKey("tblSMSLog") AndAlso ChangeTracker.OriginalValues("tblSMSLog") Is Me.tblSMSLog) Then
                    ChangeTracker.OriginalValues.Remove("tblSMSLog")

                Else
                    ChangeTracker.RecordOriginalValue("tblSMSLog", previousValue)
                End If
                ' Starts tracking on a newly attached log that is not yet tracked, so both ends of
                ' the link are tracked.
                If (Me.tblSMSLog IsNot Nothing AndAlso Not Me.tblSMSLog.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblSMSLog.StartTracking()
                End If
            End If
        End Sub
    End Class

End Namespace
