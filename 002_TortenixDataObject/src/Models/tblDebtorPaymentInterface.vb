' Holds one imported debtor payment batch, with a status, an import date, an optional processed
' date and a collection of payment lines, and tracks its own changes. Each primitive setter hands
' the old value to the ChangeTracker and then calls OnPropertyChanged, which marks the object
' Modified unless it is Added or Deleted. The line collection is created on first read. Its
' CollectionChanged handler points each added line back at this header and records the change
' while tracking is on. Clone and any other DataContract deserialization pause that handler while
' reading, then turn tracking on.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Namespace Models
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblDebtorPaymentInterfaceLine))>
Public Class tblDebtorPaymentInterface
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Defaults are assigned through the public setters, so each one passes through the change
    ''' tracker, which the ChangeTracker getter creates on first use.
    ''' </summary>
    Public Sub New()
        TransID = Guid.NewGuid()
        TransStatus = "R"
        ' Now is the local clock time when the object is built, not the moment the batch is read
        ' in.
        ImportDate = Now
        ' _processedDate already holds Nothing, so Object.Equals returns True here and the setter
        ' records and raises nothing.
        ProcessedDate = Nothing
    End Sub

    ''' <summary>
    ''' Reads the backing field directly, so getting the key never touches the change tracker.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _transID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Debtor Payment Interface"
    End Function

    ''' <summary>
    ''' The list is rebuilt on every call; the key TransID and the line collection are not in it.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("ImportDate")
        properties.Add("TransStatus")
        properties.Add("ProcessedDate")
        Return properties
    End Function

    ''' <summary>
    ''' Returns Nothing for every foreign key name, because this class declares no parent entity.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim key As String = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' The check is an exact Type match, so only tblDebtorPaymentInterfaceLine itself is accepted;
    ''' going through the collection fires the fix-up handler, which sets the line's back-reference.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        If entityType = GetType(tblDebtorPaymentInterfaceLine) Then
            tblDebtorPaymentInterfaceLines.Add(DirectCast(Entity, tblDebtorPaymentInterfaceLine))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Removal also goes through the collection, so the fix-up handler clears the back-reference
    ''' and records the removal.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        If entityType = GetType(tblDebtorPaymentInterfaceLine) Then
            tblDebtorPaymentInterfaceLines.Remove(DirectCast(Entity, tblDebtorPaymentInterfaceLine))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Deep copy made by a DataContractSerializer round trip in memory: the lines travel with it as
    ''' a known type, IsReference keeps shared references shared, and the copy comes back with
    ''' tracking enabled by OnDeserializedMethod.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblDebtorPaymentInterface))
        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return DirectCast(serializer.ReadObject(stream), tblDebtorPaymentInterface)
        End Using
    End Function

#Region "Primitive Properties"

    <DataMember()>
    Public Property ImportDate As Date
        Get
            Return _importDate
        End Get
        Set(value As Date)
            ' Equal values are ignored, so assigning the current value records no original and
            ' leaves the state unchanged.
            If (Not Object.Equals(_importDate, value)) Then
                ChangeTracker.RecordOriginalValue("ImportDate", _importDate)
                _importDate = value
                OnPropertyChanged("ImportDate")
            End If
        End Set
    End Property
    Private _importDate As Date

    <DataMember()>
    Public Property TransStatus As String
        Get
            Return _transStatus
        End Get
        Set(value As String)
            If (Not Object.Equals(_transStatus, value)) Then
                ChangeTracker.RecordOriginalValue("TransStatus", _transStatus)
                _transStatus = value
                OnPropertyChanged("TransStatus")
            End If
        End Set
    End Property
    Private _transStatus As String

    <DataMember()>
    Public Property ProcessedDate As Date?
        Get
            Return _processedDate
        End Get
        Set(value As Date?)
            If (Not Object.Equals(_processedDate, value)) Then
                ChangeTracker.RecordOriginalValue("ProcessedDate", _processedDate)
                _processedDate = value
                OnPropertyChanged("ProcessedDate")
            End If
        End Set
    End Property
    Private _processedDate As Date?

    <DataMember()>
    Public Property TransID As Guid
        Get
            Return _transID
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_transID, value)) Then
                ' Key guard: with tracking on and state Modified, a new TransID throws, while an
                ' Added or untracked object may change its key freely; no original value is
                ' recorded for the key.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property '" & "TransID" & "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _transID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property
    Private _transID As Guid

    <DataMember()>
    Public Property tblDebtorPaymentInterfaceLines As TrackableCollection(Of tblDebtorPaymentInterfaceLine)
        Get
            ' Lazy creation means the getter never returns Nothing, and the fix-up handler is
            ' attached exactly once, when the collection is created.
            If _tblDebtorPaymentInterfaceLines Is Nothing Then
                _tblDebtorPaymentInterfaceLines = New TrackableCollection(Of tblDebtorPaymentInterfaceLine)()
                AddHandler _tblDebtorPaymentInterfaceLines.CollectionChanged, AddressOf FixuptblDebtorPaymentInterfaceLines
            End If
            Return _tblDebtorPaymentInterfaceLines
        End Get
        Set(value As TrackableCollection(Of tblDebtorPaymentInterfaceLine))
            ' Replacing the collection is allowed only while tracking is off, and the handler is
            ' moved from the old collection to the new one so that only the current collection
            ' triggers fix-up.
            If Not Object.ReferenceEquals(_tblDebtorPaymentInterfaceLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If (_tblDebtorPaymentInterfaceLines IsNot Nothing) Then
                    RemoveHandler _tblDebtorPaymentInterfaceLines.CollectionChanged, AddressOf FixuptblDebtorPaymentInterfaceLines
                End If
                _tblDebtorPaymentInterfaceLines = value
                If (_tblDebtorPaymentInterfaceLines IsNot Nothing) Then
                    AddHandler _tblDebtorPaymentInterfaceLines.CollectionChanged, AddressOf FixuptblDebtorPaymentInterfaceLines
                End If
                OnNavigationPropertyChanged("tblDebtorPaymentInterfaceLines")
            End If
        End Set
    End Property
    Private _tblDebtorPaymentInterfaceLines As TrackableCollection(Of tblDebtorPaymentInterfaceLine)

#End Region
#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' An Added object stays Added and a Deleted one stays Deleted; any other state becomes
        ' Modified.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes raise the event but leave the tracker state alone.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <[NonSerialized]()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' The getter creates a tracker on demand, so callers and setters can use ChangeTracker without
    ''' a null check.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If (_changeTracker Is Nothing) Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The state-changing handler is unhooked from the old tracker before the new one is
            ' hooked, so a replaced tracker can no longer clear this object's lines.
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
    ''' A change to Deleted empties the line collection, and each line removed this way goes through
    ''' the fix-up handler.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing As Boolean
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
        ' Set before any member is read so that lines filled in from the stream skip the fix-up
        ' handler.
        Me.IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        ' Every deserialized instance, including each Clone result, comes back with tracking
        ' enabled.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        Me.tblDebtorPaymentInterfaceLines.Clear()
    End Sub

#End Region

    Private Sub FixuptblDebtorPaymentInterfaceLines(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        ' While reading from a stream, lines are not re-pointed or recorded as additions, because
        ' they arrive with their stored links and tracker data.
        If Me.IsDeserializing Then
            Return
        End If
        If (e.NewItems IsNot Nothing) Then
            For Each item As tblDebtorPaymentInterfaceLine In e.NewItems
                ' Keeps both sides of the relation in step: adding a line to this collection makes
                ' this object its parent.
                item.tblDebtorPaymentInterface = Me
                If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                    ' A line added to a tracked header starts tracking itself if needed, so its
                    ' own later edits are recorded as well.
                    If Not (item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorPaymentInterfaceLines", item)
                End If
            Next
        End If
        If (e.OldItems IsNot Nothing) Then
            For Each item As tblDebtorPaymentInterfaceLine In e.OldItems
                ' The parent is cleared only if the line still points here, so a line already
                ' moved to another header keeps its new parent.
                If ReferenceEquals(item.tblDebtorPaymentInterface, Me) Then
                    item.tblDebtorPaymentInterface = Nothing
                End If
                If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorPaymentInterfaceLines", item)
                End If
            Next
        End If
    End Sub

End Class
End Namespace
