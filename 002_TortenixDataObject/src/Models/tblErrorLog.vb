' Holds one logged exception as a self-tracking entity: a key, the message and stack trace of the
' exception and of its first inner exception, a log time, an optional user and an optional batch
' key. The Exception constructor fills these through the public setters, so each value passes the
' same compare, record-original and notify steps as any later edit. Every setter hands the old
' value to the shared ObjectChangeTracker and calls OnPropertyChanged, which marks the object
' Modified unless it is Added or Deleted. There is no parent reference, so the collection and
' navigation hooks required by IObjectWithChangeTracker do no work here, and the deserialization
' callbacks only toggle a flag and enable tracking.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel
Imports System.Data.Entity.Infrastructure
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' IsReference preserves object identity when a graph holding this entry is serialized; no
    ''' KnownType is declared, as no member refers to another entity type.
    ''' </summary>
    <Serializable(), DataContract(IsReference:=True)>
    Public Class tblErrorLog
        Implements IObjectWithChangeTracker, INotifyPropertyChanged


#Region "Constructors"

        ''' <summary>
        ''' Leaves every field at its default, including ErrorLogID, so no key is generated here,
        ''' unlike the Exception constructor.
        ''' </summary>
        Sub New()

        End Sub

        ''' <summary>
        ''' Converts an Exception into a new entry in the tblErrorLog table
        ''' </summary>
        ''' <param name="UserID"></param>
        ''' <remarks></remarks>
        Sub New(ExceptionToLog As Exception, UserID As Guid?)
            ' ExceptionToLog must not be Nothing. The key is new for each entry, and StackTrace is
            ' Nothing for an exception that was created but never thrown.
            Me.ErrorLogID = Guid.NewGuid
            Me.StackTrace = ExceptionToLog.StackTrace
            Me.Message = ExceptionToLog.Message

            ' Empty strings are set first so both inner fields are non-Nothing when there is no
            ' inner exception; because Object.Equals treats Nothing and an empty string as
            ' different, these assignments count as changes and record originals.
            InnerMessage = ""
            InnerStackTrace = ""

            ' Local time from Now, not UTC.
            Me.LogDate = Now

            ' A Nothing UserID leaves the nullable field as it started, so the setter finds no
            ' change and records nothing.
            Me.UserID = UserID


            ' Only the first inner exception is captured; deeper InnerException levels are not
            ' logged.
            If ExceptionToLog.InnerException IsNot Nothing Then
                InnerMessage = ExceptionToLog.InnerException.Message
                InnerStackTrace = ExceptionToLog.InnerException.StackTrace
            End If

        End Sub


        Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey

            ' Returns the backing field directly, without touching the tracker.
            Return Me._errorLogID
        End Function


        Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

            Return "Error Log"
        End Function


        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' A fresh list is built per call, so callers may change it; the key ErrorLogID is not
            ' included.
            Dim Properties As New List(Of String)

            Properties.Add("UpdateLogBatchID")
            Properties.Add("StackTrace")
            Properties.Add("Message")
            Properties.Add("InnerMessage")
            Properties.Add("InnerStackTrace")
            Properties.Add("LogDate")
            Properties.Add("UserID")

            Return Properties
        End Function

        ''' <summary>
        ''' Returns the datatype for a navigation property based on the "Foreign Key" that points to it.
        ''' </summary>
        ''' <param name="ForeignKeyPropertyName">Name of the Concurrency property</param>
        ''' <returns></returns>
        ''' <remarks>This method is necessary due to a bug in EF 4.1 that reports incorrect info about Foreign Key fields on the Model</remarks>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' No name matches a case, so every non-Nothing name yields Nothing; a Nothing argument
            ' fails at ToLower.
            Select Case ForeignKeyPropertyName.ToLower

                Case Else

                    Return Nothing
            End Select
        End Function


        Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function


        ''' <summary>
        ''' Add an Entity to the appropriate collection, based on its type.
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            ' GetType needs a non-Nothing entity; with no child collections in this class, every
            ' call returns False.
            Dim EntityTypeName = Entity.GetType

            Select Case True

            End Select

            Return False
        End Function

        ''' <summary>
        ''' Remove an Entity from the appropriate collection, based on its type.
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            ' Mirrors AddEntityToCollection and likewise returns False for any non-Nothing entity.
            Dim EntityTypeName = Entity.GetType

            Select Case True

            End Select

            Return False
        End Function


        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Deep copy through a DataContract round trip in memory; only the scalar members and
            ' the tracker are written, and the deserialization callbacks enable tracking on the
            ' copy.
            Dim ser As New DataContractSerializer(GetType(tblErrorLog))
            Using ms As New IO.MemoryStream
                ser.WriteObject(ms, Me)
                ' Rewinding is required so ReadObject reads from the start of the data just
                ' written.
                ms.Position = 0
                Return CType(ser.ReadObject(ms), tblErrorLog)
            End Using
        End Function

#End Region

#Region "Properties"

        '''<summary><para></para></summary>
        <DataMember()>
        Public Property ErrorLogID() As Guid
            Get
                Return _errorLogID
            End Get
            Set(value As Guid)
                ' Once tracking is on, the key may change only in the Added state; otherwise
                ' InvalidOperationException is thrown and the field keeps its value.
                If (Not Object.Equals(_errorLogID, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then _
                        Throw New InvalidOperationException("The property '" + "ErrorLogID" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    _errorLogID = value
                    OnPropertyChanged("ErrorLogID")
                End If
            End Set
        End Property
        Private _errorLogID As Guid

        '''<summary><para></para></summary>
        <DataMember()>
        Public Property UpdateLogBatchID() As Guid?
            Get
                Return _updateLogBatchID
            End Get
            Set(value As Guid?)
                ' Object.Equals on the nullable values treats two Nothing values as equal, so
                ' clearing an already empty batch key records nothing.
                If (Not Object.Equals(_updateLogBatchID, value)) Then
                    ChangeTracker.RecordOriginalValue("UpdateLogBatchID", _updateLogBatchID)
                    _updateLogBatchID = value
                    OnPropertyChanged("UpdateLogBatchID")
                End If
            End Set
        End Property
        Private _updateLogBatchID As Guid?

        '''<summary><para></para></summary>
        <DataMember()>
        Public Property StackTrace() As String
            Get
                Return _stackTrace
            End Get
            Set(value As String)
                ' Strings compare by value, so assigning an equal string from another instance is
                ' not a change.
                If (Not Object.Equals(_stackTrace, value)) Then
                    ChangeTracker.RecordOriginalValue("StackTrace", _stackTrace)
                    _stackTrace = value
                    OnPropertyChanged("StackTrace")
                End If
            End Set
        End Property
        Private _stackTrace As String

        '''<summary><para></para></summary>
        <DataMember()>
        Public Property Message() As String
            Get
                Return _message
            End Get
            Set(value As String)
                If (Not Object.Equals(_message, value)) Then
                    ChangeTracker.RecordOriginalValue("Message", _message)
                    _message = value
                    OnPropertyChanged("Message")
                End If
            End Set
        End Property
        Private _message As String

        '''<summary><para></para></summary>
        <DataMember()>
        Public Property InnerMessage() As String
            Get
                Return _innerMessage
            End Get
            Set(value As String)
                If (Not Object.Equals(_innerMessage, value)) Then
                    ChangeTracker.RecordOriginalValue("InnerMessage", _innerMessage)
                    _innerMessage = value
                    OnPropertyChanged("InnerMessage")
                End If
            End Set
        End Property
        Private _innerMessage As String

        '''<summary><para></para></summary>
        <DataMember()>
        Public Property InnerStackTrace() As String
            Get
                Return _innerStackTrace
            End Get
            Set(value As String)
                If (Not Object.Equals(_innerStackTrace, value)) Then
                    ChangeTracker.RecordOriginalValue("InnerStackTrace", _innerStackTrace)
                    _innerStackTrace = value
                    OnPropertyChanged("InnerStackTrace")
                End If
            End Set
        End Property
        Private _innerStackTrace As String

        '''<summary><para></para></summary>
        <DataMember()>
        Public Property LogDate() As Date
            Get
                Return _logDate
            End Get
            Set(value As Date)
                ' Date equality compares ticks only, so the same clock value with a different
                ' DateTimeKind is not treated as a change.
                If (Not Object.Equals(_logDate, value)) Then
                    ChangeTracker.RecordOriginalValue("LogDate", _logDate)
                    _logDate = value
                    OnPropertyChanged("LogDate")
                End If
            End Set
        End Property
        Private _logDate As Date

        '''<summary><para></para></summary>
        <DataMember()>
        Public Property UserID() As Guid?
            Get
                Return _userID
            End Get
            Set(value As Guid?)
                If (Not Object.Equals(_userID, value)) Then
                    ChangeTracker.RecordOriginalValue("UserID", _userID)
                    _userID = value
                    OnPropertyChanged("UserID")
                End If
            End Set
        End Property
        Private _userID As Guid?


#End Region

#Region "ChangeTracking"
#Region "INotifyPropertyChanged Members"

        ''' <summary>
        '''     This event is raised when a property on this object has been changed.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        '''     This method is called by the Set accessor of each property.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted states are kept, since an insert or delete already covers the
            ' edit; any other state becomes Modified before listeners are notified.
            If (ChangeTracker.State <> ObjectState.Added _
                AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub


        ''' <summary>
        ''' Raises the event without touching the tracker state, unlike OnPropertyChanged.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

#End Region

#Region "ChangeTracking"

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker _
            Implements IObjectWithChangeTracker.ChangeTracker

            Get
                ' Created lazily and wired to HandleObjectStateChanging, so every reader of
                ' ChangeTracker gets a tracker with the handler attached.
                If (_changeTracker Is Nothing) Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler is detached from the replaced tracker before the new one is wired,
                ' so an old tracker cannot call back into this entry; assigning Nothing leaves the
                ' field empty until the getter recreates it.
                If (_changeTracker IsNot Nothing) Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If (_changeTracker IsNot Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' Skipped by binary serialization; DataContract serialization still writes the tracker
        ''' through the DataMember property.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Entering Deleted calls ClearNavigationProperties, which has nothing to clear in this
            ' class.
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' Set before members are read and exposed to derived classes through the protected
            ' IsDeserializing property.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Runs once all members are loaded; reading ChangeTracker creates a tracker if none
            ' was stored, and later edits are tracked from here on.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Empty because the entry holds no navigation properties; derived classes may override it
        ''' to clear their own.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()

        End Sub

#End Region

#End Region


    End Class


End Namespace
