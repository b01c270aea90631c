' Holds one link record between a government appointment and a government position: its own Guid
' key, the two foreign keys, and a start and end date. The record keeps itself change-tracked so
' it can travel through a DataContractSerializer. Scalar setters record the old value in the
' ObjectChangeTracker and then call OnPropertyChanged, which marks the record Modified unless it
' is Added or Deleted. Setting either navigation property runs its fixup, which moves this record
' between the parents' tblGovApptPositions collections, copies the parent key into the foreign key
' and records the previous reference. The IsDeserializing flag is set between the OnDeserializing
' and OnDeserialized callbacks; while it is set, fixup and reference clearing are off, and
' tracking is switched on only when deserialization ends.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.Models

Namespace Models

<DataContract(IsReference:=True)> <KnownType(GetType(tblGovAppointment))> <KnownType(GetType(tblGovPosition))> <Serializable()> _
Public Class tblGovApptPosition
    Implements IObjectWithChangeTracker, INotifyPropertyChanged
    


    ''' <summary>
    ''' Assigning Nothing to a Guid property gives Guid.Empty, so a new record starts with a fresh
    ''' key and both foreign keys empty. Now is read twice, so EndDate is four years after a moment
    ''' that may be slightly later than StartDate.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.GovApptPositionID = Guid.NewGuid
        Me.GovAppointmentID = Nothing
        Me.GovPositionID = Nothing
        Me.StartDate = Now
        Me.EndDate = Now.AddYears(4)

    End Sub

    ''' <summary>
    ''' Reads the backing field directly, so the key is returned without going through the
    ''' ChangeTracker getter.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._govApptPositionID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Gov Appt Position"
    End Function

    ''' <summary>
    ''' Lists only the two foreign keys and the two dates; the key GovApptPositionID and both
    ''' navigation properties are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Output As List(Of String) = New List(Of String)
        Output.Add("GovAppointmentID")
        Output.Add("GovPositionID")
        Output.Add("StartDate")
        Output.Add("EndDate")
        Return Output
    End Function

    ''' <summary>
    ''' Matching is case-insensitive through ToLower, so "GovPositionID" and "govpositionid" both
    ''' give tblGovPosition. Any other name, such as "StartDate", returns Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "govappointmentid"
                Return GetType(tblGovAppointment)
            Case "govpositionid"
                Return GetType(tblGovPosition)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblGovApptPositions"
    End Function

    ''' <summary>
    ''' The Select Case has only an empty Case Else, so no entity is added and False is returned
    ''' whatever type is passed.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As System.Type = Entity.GetType
        Select Case entityType
            Case Else

        End Select
        Return False
    End Function

    ''' <summary>
    ''' Same shape as AddEntityToCollection: nothing is removed and False is returned for every
    ''' entity type.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As System.Type = Entity.GetType
        Select Case entityType
            Case Else

        End Select
        Return False
    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        'cloning code is built within a dataContractSerializer thread: this copies all properties which can be serialized...but loses original, state etc.
        'DataContractSerializer is the serializer behind the wcf service (only items which are serialized are transfered to the client and then back to service)
        Dim serializer As New DataContractSerializer(GetType(tblGovApptPosition))
        ' The contract uses IsReference and the navigation properties are data members, so the
        ' written graph includes the related appointment and position objects; the KnownType
        ' attributes let the serializer read them back. The copy comes out of OnDeserializedMethod
        ' with change tracking enabled.
        Using ms As New System.IO.MemoryStream()
            serializer.WriteObject(ms, Me)
            ' Rewinds to the start so ReadObject sees the bytes just written; without this,
            ' reading would begin at the end of the stream.
            ms.Position = 0
            Return DirectCast(serializer.ReadObject(ms), tblGovApptPosition)
        End Using 'stream will be dumped when assigned to new (cloned) object...
    End Function

#Region "Primitive Properties"

    ''' <summary>
    ''' Key property: once tracking is enabled it can change only while the state is Added,
    ''' otherwise the setter throws before assigning. An equal value is ignored first, so
    ''' reassigning the same Guid never throws.
    ''' </summary>
    <DataMember()> Public Overloads Property GovApptPositionID() As Guid
        Get
            Return _govApptPositionID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_govApptPositionID, value) Then
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'GovApptPositionID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _govApptPositionID = value
                OnPropertyChanged("GovApptPositionID")
            End If
        End Set
    End Property
    Private _govApptPositionID As Guid

    ''' <summary>
    ''' The old value is recorded first. Outside deserialization, a loaded tblGovAppointment whose
    ''' GovAppointment differs from the new key is dropped before the key is stored, so reference
    ''' and key never disagree. For example, setting a different key runs FixuptblGovAppointment
    ''' with the loaded parent as previousValue, which removes this record from that parent's
    ''' collection.
    ''' </summary>
    <DataMember()> _
    Public Overloads Property GovAppointmentID() As Guid
        Get
            Return _govAppointmentID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_govAppointmentID, value) Then
                ChangeTracker.RecordOriginalValue("GovAppointmentID", _govAppointmentID)
                If Not IsDeserializing Then
                    If Me.tblGovAppointment IsNot Nothing AndAlso Not Object.Equals(Me.tblGovAppointment.GovAppointment, value) Then
                        Me.tblGovAppointment = Nothing
                    End If
                End If
                _govAppointmentID = value
                OnPropertyChanged("GovAppointmentID")
            End If
        End Set
    End Property
    Private _govAppointmentID As Guid

    ''' <summary>
    ''' Same rule as GovAppointmentID on the position side: a loaded tblGovPosition whose
    ''' GovPosition differs from the new key is cleared before the key is stored.
    ''' </summary>
    <DataMember()> _
    Public Overloads Property GovPositionID() As Guid
        Get
            Return _govPositionID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_govPositionID, value) Then
                ChangeTracker.RecordOriginalValue("GovPositionID", _govPositionID)
                If Not IsDeserializing Then
                    If Me.tblGovPosition IsNot Nothing AndAlso Not Object.Equals(Me.tblGovPosition.GovPosition, value) Then
                        Me.tblGovPosition = Nothing
                    End If
                End If
                _govPositionID = value
                OnPropertyChanged("GovPositionID")
            End If
        End Set
    End Property
    Private _govPositionID As Guid

    ''' <summary>
    ''' Plain tracked scalar: the old date is recorded as the original value before assignment, and
    ''' an equal date does nothing.
    ''' </summary>
    <DataMember()> _
    Public Overloads Property StartDate() As Date
        Get
            Return _startDate
        End Get
        Set(value As Date)
            If Not Object.Equals(_startDate, value) Then
                ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                _startDate = value
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _startDate As Date

    <DataMember()> _
    Public Overloads Property EndDate() As Date
        Get
            Return _endDate
        End Get
        Set(value As Date)
            If Not Object.Equals(_endDate, value) Then
                ChangeTracker.RecordOriginalValue("EndDate", _endDate)
                _endDate = value
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property
    Private _endDate As Date

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' The new reference is stored before FixuptblGovAppointment runs, because the fixup reads
    ''' Me.tblGovAppointment as the current parent and receives the old one only as its argument.
    ''' Reference identity (Is) decides whether anything changed, so assigning the same instance
    ''' skips both fixup and event.
    ''' </summary>
    <DataMember()> _
    Public Property tblGovAppointment() As tblGovAppointment
        Get
            Return _tblGovAppointment
        End Get
        Set(value As tblGovAppointment)
            If Not (_tblGovAppointment Is value) Then
                Dim previousValue As tblGovAppointment = Me._tblGovAppointment
                Me._tblGovAppointment = value
                FixuptblGovAppointment(previousValue)
                OnNavigationPropertyChanged("tblGovAppointment")
            End If
        End Set
    End Property
    Private _tblGovAppointment As tblGovAppointment

    ''' <summary>
    ''' Same order as tblGovAppointment: store the new reference, then let FixuptblGovPosition
    ''' reconcile collections and keys from previousValue.
    ''' </summary>
    <DataMember()> _
    Public Property tblGovPosition() As tblGovPosition
        Get
            Return _tblGovPosition
        End Get
        Set(value As tblGovPosition)
            If Not (_tblGovPosition Is value) Then
                Dim previousValue As tblGovPosition = Me._tblGovPosition
                Me._tblGovPosition = value
                FixuptblGovPosition(previousValue)
                OnNavigationPropertyChanged("tblGovPosition")
            End If
        End Set
    End Property
    Private _tblGovPosition As tblGovPosition

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Added and Deleted are kept, so an insert or delete is not turned into an update; any other
    ''' state becomes Modified before the event is raised.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As [String])
        If Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes only raise the event and leave the state alone; the fixup methods record
    ''' them in OriginalValues instead.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private, so handlers can attach only through an INotifyPropertyChanged reference.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The getter creates a tracker on first use and hooks HandleObjectStateChanging. The setter
    ''' unhooks the old tracker before hooking the new one, so a replaced tracker no longer clears
    ''' this record's references.
    ''' </summary>
    <DataMember()> Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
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
    ''' NonSerialized keeps the field out of field-based serialization under the Serializable
    ''' attribute; under the data contract, the tracker travels through the ChangeTracker data
    ''' member.
    ''' </summary>
    <NonSerialized()> Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the record moves to Deleted, both references are set to Nothing, and their fixups take
    ''' this record out of each parent's tblGovApptPositions.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            Me._isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Runs before members are read. With the flag set, the foreign key setters keep their
    ''' references and the fixups return at once, so the order in which keys and references arrive
    ''' does not matter.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        Me.IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Clears the flag and enables tracking, so edits made after deserialization are recorded.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Goes through the public setters rather than the fields so the fixups run and detach this
    ''' record from both parents.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblGovAppointment = Nothing
        Me.tblGovPosition = Nothing

    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Keeps both sides consistent: removes this record from the old parent's collection, adds it
    ''' once to the new parent's, and copies the parent key into GovAppointmentID. That assignment
    ''' keeps the reference, because key and reference now match.
    ''' </summary>
    Private Sub FixuptblGovAppointment(previousValue As tblGovAppointment)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGovApptPositions.Contains(Me) Then
            previousValue.tblGovApptPositions.Remove(Me)
        End If

        If Me.tblGovAppointment IsNot Nothing Then
            If Not Me.tblGovAppointment.tblGovApptPositions.Contains(Me) Then
                Me.tblGovAppointment.tblGovApptPositions.Add(Me)
            End If

            Me.GovAppointmentID = Me.tblGovAppointment.GovAppointment
        End If

        ' With tracking on, setting the reference back to the instance held in OriginalValues
        ' drops that entry. For example, A replaced by B records A, and B replaced by A removes
        ' the entry; any other change records previousValue. A new parent that is not yet tracking
        ' is started as well.
        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblGovAppointment") AndAlso Me.tblGovAppointment Is Me.ChangeTracker.OriginalValues("tblGovAppointment") Then
                Me.ChangeTracker.OriginalValues.Remove("tblGovAppointment")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblGovAppointment", previousValue)
            End If
            If Me.tblGovAppointment IsNot Nothing AndAlso Not Me.tblGovAppointment.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblGovAppointment.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblGovAppointment for the position side, using
    ''' tblGovPosition.tblGovApptPositions and GovPositionID.
    ''' </summary>
    Private Sub FixuptblGovPosition(previousValue As tblGovPosition)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGovApptPositions.Contains(Me) Then
            previousValue.tblGovApptPositions.Remove(Me)
        End If

        If Me.tblGovPosition IsNot Nothing Then
            If Not Me.tblGovPosition.tblGovApptPositions.Contains(Me) Then
                Me.tblGovPosition.tblGovApptPositions.Add(Me)
            End If

            Me.GovPositionID = Me.tblGovPosition.GovPosition
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblGovPosition") AndAlso Me.tblGovPosition Is Me.ChangeTracker.OriginalValues("tblGovPosition") Then
                Me.ChangeTracker.OriginalValues.Remove("tblGovPosition")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblGovPosition", previousValue)
            End If
            If Me.tblGovPosition IsNot Nothing AndAlso Not Me.tblGovPosition.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblGovPosition.StartTracking()
            End If
        End If
    End Sub

#End Region

End Class

End Namespace
