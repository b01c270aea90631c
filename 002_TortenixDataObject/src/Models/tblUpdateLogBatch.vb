' Holds one update log batch row as a data-contract entity with a Guid key, an optional user Guid,
' a log date and an optional execution time. Each column setter skips a value equal to the current
' one, passes the old value to the ObjectChangeTracker, stores the new one and calls
' OnPropertyChanged. OnPropertyChanged turns an Unchanged entity into Modified and raises
' PropertyChanged. The tracker is built lazily on first access, and this entity listens to its
' ObjectStateChanging event. Any deserialization, including the round trip inside Clone, switches
' tracking on once the object is rebuilt.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    <DataContract(IsReference:=True)>
    <Serializable()>
    Public Class tblUpdateLogBatch
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

#Region "Primitive Properties"

        <DataMember()>
        Public Property UpdateLogBatchID() As Guid
            Get
                Return _updateLogBatchID
            End Get
            Set(ByVal value As Guid)
                If Not Equals(_updateLogBatchID, value) Then
                    ' Key rule: with tracking on, the key may change only while the entity is
                    ' Added. With tracking on and state Unchanged, setting a new Guid throws; in
                    ' state Added it is stored. Reading ChangeTracker creates a tracker if there
                    ' is none, so this check never meets Nothing.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'UpdateLogBatchID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _updateLogBatchID = value
                    ' No original value is kept for the key. OnPropertyChanged still moves an
                    ' Unchanged entity to Modified, whether or not tracking is enabled.
                    OnPropertyChanged("UpdateLogBatchID")
                End If
            End Set
        End Property
        Private _updateLogBatchID As Guid

        <DataMember()>
        Public Property UserID() As Nullable(Of Guid)
            Get
                Return _userID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                ' Both sides are boxed before comparing, so Nothing over Nothing counts as equal
                ' and clearing an empty UserID raises nothing.
                If Not Equals(_userID, value) Then
                    ' The old value must reach the tracker before the field is overwritten, or the
                    ' new value would be recorded instead.
                    ChangeTracker.RecordOriginalValue("UserID", _userID)
                    _userID = value
                    OnPropertyChanged("UserID")
                End If
            End Set
        End Property
        Private _userID As Nullable(Of Guid)

        <DataMember()>
        Public Property LogDate() As Date
            Get
                Return _logDate
            End Get
            Set(ByVal value As Date)
                If Not Equals(_logDate, value) Then
                    ChangeTracker.RecordOriginalValue("LogDate", _logDate)
                    _logDate = value
                    OnPropertyChanged("LogDate")
                End If
            End Set
        End Property
        Private _logDate As Date

        <DataMember()>
        Public Property ExecutionTime() As Nullable(Of Long)
            Get
                Return _executionTime
            End Get
            Set(ByVal value As Nullable(Of Long))
                If Not Equals(_executionTime, value) Then
                    ChangeTracker.RecordOriginalValue("ExecutionTime", _executionTime)
                    _executionTime = value
                    OnPropertyChanged("ExecutionTime")
                End If
            End Set
        End Property
        Private _executionTime As Nullable(Of Long)

#End Region

#Region "Change Tracking"

        ''' <summary>
        ''' Added and Deleted are left alone, so a new row stays an insert and a removed row stays a
        ''' delete; Unchanged or Modified becomes Modified. The state is set before the event, so
        ''' handlers already see it.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Reference changes raise the event but leave the state untouched.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The getter creates a tracker on first use and hooks HandleObjectStateChanging. The
        ''' setter unhooks the old tracker before hooking the new one, so a replaced tracker stops
        ''' reaching this entity and re-assigning the same tracker leaves a single handler.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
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
        ''' <summary>
        ''' NonSerialized affects only binary runtime serialization. DataContractSerializer still
        ''' carries the tracker through the ChangeTracker DataMember, whose setter re-attaches the
        ''' handler.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region

#Region "Association Fixup"

#End Region

#Region "Methods"

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me.UpdateLogBatchID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Update Log Batch"
        End Function

        ''' <summary>
        ''' Builds a new list on each call with the non-key columns; the key and the tracker are
        ''' left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim ValidProperties As New List(Of String)
            ValidProperties.Add("UserID")
            ValidProperties.Add("LogDate")
            ValidProperties.Add("ExecutionTime")
            Return ValidProperties
        End Function

        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim PropName As String = ForeignKeyPropertyName.ToLower

            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim ParentEntityName As Type = Entity.GetType


            Return False
        End Function

        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim ParentEntityName As Type = Entity.GetType


            Return False
        End Function
#End Region

        ''' <summary>
        ''' Makes a deep copy by writing this entity to a MemoryStream with DataContractSerializer
        ''' and reading it back. The position is reset to 0 first, because reading from the end
        ''' would find no data. The copy passes through OnDeserializedMethod, so it returns with
        ''' tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim Serializer As New Runtime.Serialization.DataContractSerializer(GetType(tblUpdateLogBatch))

            Using Stream As New System.IO.MemoryStream
                Serializer.WriteObject(Stream, Me)
                Stream.Position = 0
                Return DirectCast(Serializer.ReadObject(Stream), tblUpdateLogBatch)
            End Using

        End Function

        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        <System.Runtime.Serialization.OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <System.Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Reading ChangeTracker creates a tracker when the stream carried none, so every
            ' rebuilt instance ends with tracking on.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()

        End Sub

    End Class

End Namespace
