' Holds one disclosure-document record that points at a document type and a governor both by Guid
' key and by an optional object reference, and keeps each key and its reference in step. Scalar
' setters hand the old value to the change tracker and mark the object Modified through
' OnPropertyChanged. Navigation setters call a Fixup routine that moves this record between the
' parents' tblGovDisclosureDocs collections and copies the parent's key into the Guid field. The
' IsDeserializing flag, raised by the serialization callbacks, stops that cross-wiring while a
' serializer fills fields, and tracking is switched on once deserialization ends.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject


Namespace Models
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblGovDisclosureDocType))>
<KnownType(GetType(tblGovernor))>
Public Class tblGovDisclosureDoc
    Implements IObjectWithChangeTracker, INotifyPropertyChanged


    ''' <summary>
    ''' Primary key, returned by EntityKey; once tracking is on it can change only while the object
    ''' is Added.
    ''' </summary>
    Private _govDisclosureDoc As Guid
    ''' <summary>
    ''' Foreign key that mirrors _tblGovDisclosureDocType whenever that reference is set.
    ''' </summary>
    Private _govDisclosureDocType As Guid
    Private _governor As Guid
    Private _dateRequested As Date
    Private _dateCleared As Date?
    Private _dateExpires As Date?
    Private _dateReceived As Date?
    Private _dateChase As Date?
    Private _tblGovDisclosureDocType As tblGovDisclosureDocType
    Private _tblGovernor As tblGovernor
    ''' <summary>
    ''' Formatter-based serialization skips this field, but the DataContract path still carries the
    ''' tracker through the ChangeTracker property, which is a DataMember.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    ''' <summary>
    ''' True only between the OnDeserializing and OnDeserialized callbacks; the setters and Fixup
    ''' routines test it.
    ''' </summary>
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Every assignment here runs through a property setter, so the first one creates the change
    ''' tracker through the ChangeTracker getter. DateReceived and DateChase are not assigned, so
    ''' they keep the Nullable default with no value.
    ''' </summary>
    Public Sub New()
        Me.GovDisclosureDoc = Guid.NewGuid()
        Me.GovDisclosureDocType = New System.Guid()
        Me.Governor = New System.Guid()
        Me.DateCleared = New System.Nullable(Of Date)
        Me.DateExpires = New System.Nullable(Of Date)
        ' Now.Date drops the time of day, so a record built at 14:30 gets 00:00 of the same day.
        Me.DateRequested = Now.Date()
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._govDisclosureDoc
    End Function

    ''' <summary>
    ''' Returns a fixed label for the type, not anything taken from this record.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Gov Disclosure Doc"
    End Function

    ''' <summary>
    ''' The primary key and the two navigation references are not in this list.
    ''' </summary>
    Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As System.Collections.Generic.List(Of String) = New List(Of String)
        properties.Add("GovDisclosureDocType")
        properties.Add("Governor")
        properties.Add("DateRequested")
        properties.Add("DateCleared")
        properties.Add("DateExpires")
        properties.Add("DateReceived")
        properties.Add("DateChase")
        Return properties
    End Function

    ''' <summary>
    ''' Matching goes through ToLower, so "Governor" and "GOVERNOR" both give tblGovernor, while any
    ''' other name gives Nothing. A Nothing name throws at ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "govdisclosuredoctype"
                Return GetType(tblGovDisclosureDocType)
            Case "governor"
                Return GetType(tblGovernor)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblGovDisclosureDocs"
    End Function

    ''' <summary>
    ''' This type owns no child collection, so every entity gets False and nothing is added.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType As Type = Entity.GetType
        Return False
    End Function

    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType As Type = Entity.GetType
        Return False
    End Function

    ''' <summary>
    ''' Deep copy made by a DataContract round trip in memory. IsReference keeps shared references
    ''' shared inside the copy, the navigation objects are copied with it, and the copy passes
    ''' through OnDeserialized, so it comes back with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As DataContractSerializer = New DataContractSerializer(GetType(tblGovDisclosureDoc))
        Using stream As System.IO.MemoryStream = New System.IO.MemoryStream
            serializer.WriteObject(stream, Me)
            ' Rewinds the stream; without this ReadObject would start at the end of the written
            ' data.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblGovDisclosureDoc)
        End Using
    End Function

    <DataMember()>
    Public Property GovDisclosureDoc As Guid
        Get
            Return _govDisclosureDoc
        End Get
        Set(value As Guid)
            ' The key can be changed only while tracking is off or the object is still Added;
            ' otherwise it throws before the field is touched, and no original value is recorded
            ' for the key.
            If Not Object.Equals(_govDisclosureDoc, value) Then
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'GovDisclosureDoc' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                Me._govDisclosureDoc = value
                Me.OnPropertyChanged("GovDisclosureDoc")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property GovDisclosureDocType As Guid
        Get
            Return _govDisclosureDocType
        End Get
        Set(value As Guid)
            ' The old Guid is recorded before anything else. A loaded parent whose key differs
            ' from the new Guid is then dropped, so the key and the reference cannot name
            ' different parents. Dropping it runs FixuptblGovDisclosureDocType, which removes this
            ' record from that parent's collection. While deserializing, the reference is left
            ' alone because it may be filled before or after this Guid.
            If Not Object.Equals(_govDisclosureDocType, value) Then
                Me.ChangeTracker.RecordOriginalValue("GovDisclosureDocType", Me._govDisclosureDocType)
                If Not Me.IsDeserializing Then
                    If (Not Me.tblGovDisclosureDocType Is Nothing AndAlso Not Object.Equals(Me.tblGovDisclosureDocType.GovDisclosureDocType, value)) Then
                        Me.tblGovDisclosureDocType = Nothing
                    End If
                End If
                Me._govDisclosureDocType = value
                Me.OnPropertyChanged("GovDisclosureDocType")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Governor As Guid
        Get
            Return _governor
        End Get
        Set(value As Guid)
            ' Same rule as GovDisclosureDocType, applied to the Governor key and the tblGovernor
            ' reference.
            If Not Object.Equals(_governor, value) Then
                Me.ChangeTracker.RecordOriginalValue("Governor", Me._governor)
                If Not Me.IsDeserializing Then
                    If (Not Me.tblGovernor Is Nothing AndAlso Not Object.Equals(Me.tblGovernor.Governor, value)) Then
                        Me.tblGovernor = Nothing
                    End If
                End If
                Me._governor = value
                Me.OnPropertyChanged("Governor")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DateRequested As Date
        Get
            Return _dateRequested
        End Get
        Set(value As Date)
            ' Object.Equals compares the boxed values, so assigning the date already held records
            ' nothing and leaves the state unchanged.
            If Not Object.Equals(_dateRequested, value) Then
                Me.ChangeTracker.RecordOriginalValue("DateRequested", Me._dateRequested)
                Me._dateRequested = value
                Me.OnPropertyChanged("DateRequested")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DateCleared As Date?
        Get
            Return _dateCleared
        End Get
        Set(value As Date?)
            ' Two Nullables with no value both box to Nothing and compare equal, so clearing an
            ' already-empty date does nothing.
            If Not Object.Equals(_dateCleared, value) Then
                Me.ChangeTracker.RecordOriginalValue("DateCleared", Me._dateCleared)
                Me._dateCleared = value
                Me.OnPropertyChanged("DateCleared")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DateExpires As Date?
        Get
            Return _dateExpires
        End Get
        Set(value As Date?)
            If Not Object.Equals(_dateExpires, value) Then
                Me.ChangeTracker.RecordOriginalValue("DateExpires", Me._dateExpires)
                Me._dateExpires = value
                Me.OnPropertyChanged("DateExpires")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DateReceived As Date?
        Get
            Return _dateReceived
        End Get
        Set(value As Date?)
            If Not Object.Equals(_dateReceived, value) Then
                Me.ChangeTracker.RecordOriginalValue("DateReceived", Me._dateReceived)
                Me._dateReceived = value
                Me.OnPropertyChanged("DateReceived")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DateChase As Date?
        Get
            Return _dateChase
        End Get
        Set(value As Date?)
            If Not Object.Equals(_dateChase, value) Then
                Me.ChangeTracker.RecordOriginalValue("DateChase", Me._dateChase)
                Me._dateChase = value
                Me.OnPropertyChanged("DateChase")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property tblGovDisclosureDocType() As tblGovDisclosureDocType
        Get
            Return Me._tblGovDisclosureDocType
        End Get
        Set(value As tblGovDisclosureDocType)
            ' "Is" compares identity, so assigning a different instance with the same key still
            ' runs the fixup.
            If Not (Me._tblGovDisclosureDocType Is value) Then
                Dim previousValue As tblGovDisclosureDocType = Me._tblGovDisclosureDocType
                Me._tblGovDisclosureDocType = value
                ' The field is updated before Fixup runs, so Fixup sees the new parent through the
                ' property and the old one through previousValue.
                Me.FixuptblGovDisclosureDocType(previousValue)
                Me.OnNavigationPropertyChanged("tblGovDisclosureDocType")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property tblGovernor() As tblGovernor
        Get
            Return Me._tblGovernor
        End Get
        Set(value As tblGovernor)
            If Not (Me._tblGovernor Is value) Then
                Dim previousValue As tblGovernor = Me._tblGovernor
                Me._tblGovernor = value
                Me.FixuptblGovernor(previousValue)
                Me.OnNavigationPropertyChanged("tblGovernor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A scalar change turns any other state into Modified, but Added and Deleted are kept, so a
    ''' new record stays an insert and a deleted one stays a delete.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes only notify listeners; the state change comes from the key setter that
    ''' Fixup calls.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private, so handlers can attach only through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Because the tracker is created lazily, callers never see Nothing here. The handler
            ' hookup is what lets a move to Deleted clear the navigation references.
            If Me._changeTracker Is Nothing Then
                Me._changeTracker = New ObjectChangeTracker()
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
            Return Me._changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Moves the state handler from the old tracker to the new one so that only the current
            ' tracker drives HandleObjectStateChanging. Setting Nothing leaves the field empty
            ' until the next get creates a fresh tracker.
            If Not Me._changeTracker Is Nothing Then
                RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
            Me._changeTracker = value
            If Not Me._changeTracker Is Nothing Then
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
        End Set
    End Property

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' Clearing the references runs both Fixup routines, which take this record out of each
        ' parent's tblGovDisclosureDocs.
        If e.NewState = ObjectState.Deleted Then
            Me.ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Get
            Return Me._isDeserializing
        End Get
        Private Set(value As Boolean)
            Me._isDeserializing = value
        End Set
    End Property
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        Me.IsDeserializing = True
    End Sub
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        ' Every deserialized instance, Clone results included, comes out with tracking on.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        Me.tblGovDisclosureDocType = Nothing
        Me.tblGovernor = Nothing
    End Sub

    ''' <summary>
    ''' Skipped during deserialization so that serializer-filled references do not rewrite
    ''' collections or keys half-way through.
    ''' </summary>
    Private Sub FixuptblGovDisclosureDocType(ByVal previousValue As tblGovDisclosureDocType)
        If Me.IsDeserializing Then
            Return
        End If
        ' Detaches this record from the parent it used to belong to.
        If Not previousValue Is Nothing AndAlso previousValue.tblGovDisclosureDocs.Contains(Me) Then
            previousValue.tblGovDisclosureDocs.Remove(Me)
        End If
        ' Adds this record to the new parent's collection once only, and copies the parent's key.
        ' The key setter then finds a matching reference and leaves it in place.
        If Not Me.tblGovDisclosureDocType Is Nothing Then
            If Not Me.tblGovDisclosureDocType.tblGovDisclosureDocs.Contains(Me) Then
                Me.tblGovDisclosureDocType.tblGovDisclosureDocs.Add(Me)
            End If
            Me.GovDisclosureDocType = Me.tblGovDisclosureDocType.GovDisclosureDocType
        End If
        ' Original values are kept only while tracking is on. If the reference goes back to the
        ' instance recorded as original, the entry is removed, which cancels the change: after A
        ' to B the entry holds A, and then B to A removes it.
        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblGovDisclosureDocType") AndAlso (Me.ChangeTracker.OriginalValues("tblGovDisclosureDocType") Is Me.tblGovDisclosureDocType) Then
                Me.ChangeTracker.OriginalValues.Remove("tblGovDisclosureDocType")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblGovDisclosureDocType", previousValue)
            End If
            If (Not Me.tblGovDisclosureDocType Is Nothing AndAlso Not Me.tblGovDisclosureDocType.ChangeTracker.ChangeTrackingEnabled) Then
                ' A parent reached through this record starts being tracked too.
                Me.tblGovDisclosureDocType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblGovDisclosureDocType, for the tblGovernor reference, the Governor key
    ''' and the governor's tblGovDisclosureDocs.
    ''' </summary>
    Private Sub FixuptblGovernor(ByVal previousValue As tblGovernor)
        If Me.IsDeserializing Then
            Return
        End If
        If Not previousValue Is Nothing AndAlso previousValue.tblGovDisclosureDocs.Contains(Me) Then
            previousValue.tblGovDisclosureDocs.Remove(Me)
        End If
        If Not Me.tblGovernor Is Nothing Then
            If Not Me.tblGovernor.tblGovDisclosureDocs.Contains(Me) Then
                Me.tblGovernor.tblGovDisclosureDocs.Add(Me)
            End If
            Me.Governor = Me.tblGovernor.Governor
        End If
        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblGovernor") AndAlso (Me.ChangeTracker.OriginalValues("tblGovernor") Is Me.tblGovernor) Then
                Me.ChangeTracker.OriginalValues.Remove("tblGovernor")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblGovernor", previousValue)
            End If
            If (Not Me.tblGovernor Is Nothing AndAlso Not Me.tblGovernor.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblGovernor.StartTracking()
            End If
        End If
    End Sub

End Class
End Namespace
