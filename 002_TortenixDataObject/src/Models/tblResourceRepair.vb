' Holds one repair record for a resource as a serializable, self-tracking entity. Each tracked
' scalar setter compares the new value with the field, records the old value in the ChangeTracker
' and marks the object Modified. The repairer and resource references are kept in step with their
' foreign-key Guids and with the parents' tblResourceRepairs collections by fixup methods that run
' after a reference changes. Those fixups are skipped while IsDeserializing is set by the
' serialization callbacks. A switch to the Deleted state clears both references through a handler
' that the ChangeTracker property attaches, and Clone copies the object through the same
' serialization path.
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject
Namespace Models
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblRepairer))>
<KnownType(GetType(tblResource))>
Public Class tblResourceRepair
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    #Region "Primitive Properties"
    ''' <summary>
    ''' ResourceType, RefID and SerialNo are plain auto-properties: they are serialized, but they
    ''' record no original value, raise no PropertyChanged and are absent from
    ''' GetDataboundProperties.
    ''' </summary>
    <DataMember>
    Public Property [ResourceType] As Guid

    <DataMember>
    Public Property [RefID] As String

    <DataMember>
    Public Property [SerialNo] As String
    ''' <summary>
    ''' Returns the ResourceRepairID backing field, which the constructor fills with a fresh Guid.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._resourceRepairID
    End Function
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Resource Repair"
    End Function
    ''' <summary>
    ''' Builds a new list on each call naming the six tracked, editable columns; the key
    ''' ResourceRepairID and the untracked auto-properties are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim lstProperties As New List(Of String)
        lstProperties.Add("ResourceID")
        lstProperties.Add("SentToRepair")
        lstProperties.Add("ReturnedFromRepair")
        lstProperties.Add("CostOfRepair")
        lstProperties.Add("Notes")
        lstProperties.Add("RepairerID")
        
        Return lstProperties
    End Function
    ''' <summary>
    ''' Lowers the name before matching, so "RepairerID" and "repairerid" both give tblRepairer; any
    ''' other name, including the key, returns Nothing. The argument must not be Nothing, since
    ''' ToLower is called on it.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "repairerid"
                Return GetType(tblRepairer)
            Case "resourceid"
                Return GetType(tblResource)
        End Select
        Return Nothing
    End Function
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblResourceRepairs"
    End Function
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        
        Return False
    End Function
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        
        Return False
    End Function
    ''' <summary>
    ''' Copies by writing this object to a memory stream with DataContractSerializer and reading it
    ''' back. Because the navigation properties and ChangeTracker are data members, the related
    ''' repairer, resource and tracker state travel with the copy, and IsReference keeps shared
    ''' references shared inside it. Reading back fires OnDeserializing and OnDeserialized, so the
    ''' copy ends with change tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim tmp__serializer As New DataContractSerializer(GetType(tblResourceRepair))
        Using tmp__ms As New IO.MemoryStream()
            tmp__serializer.WriteObject(tmp__ms, Me)
            ' Rewinds to the start so ReadObject sees the bytes just written.
            tmp__ms.Position = 0
            Return DirectCast(tmp__serializer.ReadObject(tmp__ms), tblResourceRepair)
        End Using
    End Function
    <DataMember()> _
    Public Property [ResourceID] As Guid
        Get
            Return _resourceID
        End Get
        Set(value As Guid)
            ' Assigning the same Guid again is a no-op: nothing is recorded and no event fires.
            If Not Object.Equals(_resourceID, value) Then
                ChangeTracker.RecordOriginalValue("ResourceID", _resourceID)
                ' While deserializing, the reference is left alone so the order in which members
                ' arrive cannot clear it.
                If Not IsDeserializing Then
                    ' A loaded resource whose key differs from the new ResourceID is dropped, and
                    ' assigning Nothing runs FixuptblResource, which removes this repair from that
                    ' resource's collection. When FixuptblResource itself writes the resource's
                    ' own key here, the keys match and the reference stays.
                    If (Me.tblResource IsNot Nothing AndAlso Not Object.Equals(Me.tblResource.ResourceID, value)) Then
                        Me.tblResource = Nothing
                    End If
                End If
                _resourceID = value
                OnPropertyChanged("ResourceID")
            End If
        End Set
    End Property
    Private _resourceID As Guid

    <DataMember()> _
    Public Property [ResourceRepairID] As Guid
        Get
            Return _resourceRepairID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_resourceRepairID, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ResourceRepairID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _resourceRepairID = value
                OnPropertyChanged("ResourceRepairID")
            End If
        End Set
    End Property
    Private _resourceRepairID As Guid

    <DataMember()> _
    Public Property [SentToRepair] As Date
        Get
            Return _sentToRepair
        End Get
        Set(value As Date)
            If Not Object.Equals(_sentToRepair, value) Then
                ChangeTracker.RecordOriginalValue("SentToRepair", _sentToRepair)
                _sentToRepair = value
                OnPropertyChanged("SentToRepair")
            End If
        End Set
    End Property
    Private _sentToRepair As Date

    <DataMember()> _
    Public Property [ReturnedFromRepair] As Nullable(Of Date)
        Get
            Return _returnedFromRepair
        End Get
        Set(value As Nullable(Of Date))
            ' Object.Equals compares boxed Nullable values by value, so Nothing to Nothing is no
            ' change, while Nothing to a date is recorded.
            If Not Object.Equals(_returnedFromRepair, value) Then
                ChangeTracker.RecordOriginalValue("ReturnedFromRepair", _returnedFromRepair)
                _returnedFromRepair = value
                OnPropertyChanged("ReturnedFromRepair")
            End If
        End Set
    End Property
    Private _returnedFromRepair As Nullable(Of Date)

    <DataMember()> _
    Public Property [CostOfRepair] As Decimal
        Get
            Return _costOfRepair
        End Get
        Set(value As Decimal)
            If Not Object.Equals(_costOfRepair, value) Then
                ChangeTracker.RecordOriginalValue("CostOfRepair", _costOfRepair)
                _costOfRepair = value
                OnPropertyChanged("CostOfRepair")
            End If
        End Set
    End Property
    Private _costOfRepair As Decimal

    <DataMember()> _
    Public Property [Notes] As String
        Get
            Return _notes
        End Get
        Set(value As String)
            If Not Object.Equals(_notes, value) Then
                ChangeTracker.RecordOriginalValue("Notes", _notes)
                _notes = value
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    Private _notes As String

    <DataMember()> _
    Public Property [RepairerID] As Nullable(Of Guid)
        Get
            Return _repairerID
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_repairerID, value) Then
                ChangeTracker.RecordOriginalValue("RepairerID", _repairerID)
                If Not IsDeserializing Then
                    ' Trace with a repairer loaded under key Y and value X: the reference becomes
                    ' Nothing, and FixuptblRepairer calls this setter with Nothing while the field
                    ' still holds Y, which records and stores Nothing. On return, this call stores
                    ' X, so RepairerID ends as X with no repairer attached.
                    If (Me.tblRepairer IsNot Nothing AndAlso Not Object.Equals(Me.tblRepairer.RepairerID, value)) Then
                        Me.tblRepairer = Nothing
                    End If
                End If
                _repairerID = value
                OnPropertyChanged("RepairerID")
            End If
        End Set
    End Property
    Private _repairerID As Nullable(Of Guid)




    #End Region
    #Region "Navigation Properties"

    <DataMember()>
    Public Property tblRepairer As tblRepairer
        Get
            Return _tblRepairer
        End Get
        Set(value As tblRepairer)
            ' Compares by reference, so assigning a different instance with the same key still
            ' runs the fixup.
            If Not ReferenceEquals(_tblRepairer, value) Then
                ' Keeps the old value so the fixup can detach this repair from it and record it as
                ' the original.
                Dim previousValue As tblRepairer = _tblRepairer
                _tblRepairer = value
                ' The field is updated before the fixup, so the fixup and the RepairerID setter it
                ' calls both see the new repairer.
                FixuptblRepairer(previousValue)
                ' Navigation changes only notify; any state change comes from the foreign-key
                ' setter, and only when the key actually differs.
                OnNavigationPropertyChanged("tblRepairer")
            End If
        End Set
    End Property
    Private _tblRepairer As tblRepairer

    <DataMember()>
    Public Property tblResource As tblResource
        Get
            Return _tblResource
        End Get
        Set(value As tblResource)
            If Not ReferenceEquals(_tblResource, value) Then
                Dim previousValue As tblResource = _tblResource
                _tblResource = value
                ' Uses the same order as tblRepairer: field first, then FixuptblResource, then the
                ' notification.
                FixuptblResource(previousValue)
                OnNavigationPropertyChanged("tblResource")
            End If
        End Set
    End Property
    Private _tblResource As tblResource

    #End Region
    ''' <summary>
    ''' Assigns defaults through the setters. The Guid, number, date and nullable values equal what
    ''' the fields already hold, so those setters return at the equality check. Assigning Nothing to
    ''' SentToRepair gives the minimum Date. ResourceRepairID gets a new random key, which the key
    ''' setter accepts only while tracking is off or the state is Added.
    ''' </summary>
    Public Sub New()
        Me.ResourceRepairID = System.Guid.NewGuid
        Me.ResourceID = New System.Guid()
        Me.CostOfRepair = 0
        Me.Notes = ""
        Me.SentToRepair = Nothing
        Me.ReturnedFromRepair = Nothing
        Me.RepairerID = Nothing
        
    End Sub

    ''' <summary>
    ''' Every tracked scalar change passes through here: any state other than Added and Deleted
    ''' becomes Modified, while Added and Deleted objects keep their state. Listeners are then
    ''' notified with the property name.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Created on first read, so setters and fixups can always use it. The deletion handler is
    ''' attached whether the tracker comes from this getter or from the setter.
    ''' </summary>
    <DataMember>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                ' Subscribe to the ChangeTracker's ObjectStateChanging event 
                ' so that the navigation properties can be cleared out 
                ' when the object is marked for deletion. If the navigation properties
                ' aren't cleared out, then the cascading deletes performed in the database
                ' will put the context in an inconsistent state since the related objects
                ' are still being tracked by the context.
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Detaches from the old tracker first, so a replaced tracker's switch to Deleted no
            ' longer clears this object's references.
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
    ''' NonSerialized affects only formatters that honour Serializable; the DataContract path
    ''' serializes the tracker through the ChangeTracker property instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Clearing both references on Deleted runs each fixup, which removes this repair from the
    ''' parents' tblResourceRepairs collections.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub
    
    ''' <summary>
    ''' True only between the OnDeserializing and OnDeserialized callbacks. Foreign-key setters and
    ''' fixups check it, so rebuilding the graph neither clears references nor edits parent
    ''' collections.
    ''' </summary>
    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Once the graph is rebuilt, fixups resume and tracking is switched on, so later edits record
    ''' their original values.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblRepairer = Nothing
        Me.tblResource = Nothing
    End Sub

    ''' <summary>
    ''' Keeps both ends of the repairer link consistent. It removes this repair from the old
    ''' repairer's collection, adds it once to the new one's and copies the new repairer's key into
    ''' RepairerID, then updates the tracked original.
    ''' </summary>
    Private Sub FixuptblRepairer(previousValue As tblRepairer, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblResourceRepairs.Contains(Me) Then
            previousValue.tblResourceRepairs.Remove(Me)
        End If

        ' skipKeys would let a caller detach the repairer while keeping RepairerID. The property
        ' setter passes no value, so it defaults to False, and clearing the reference also sets
        ' RepairerID to Nothing.
        If (Me.tblRepairer IsNot Nothing) Then
            If Not Me.tblRepairer.tblResourceRepairs.Contains(Me) Then
                Me.tblRepairer.tblResourceRepairs.Add(Me)
            End If

            RepairerID = Me.tblRepairer.RepairerID
        ElseIf Not skipKeys Then
            RepairerID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the recorded original is the repairer now assigned, the change has been undone.
            ' For example, with original A, setting B records A, and setting A again removes the
            ' entry instead of recording B.
            If ChangeTracker.OriginalValues.ContainsKey("tblRepairer") AndAlso ChangeTracker.OriginalValues("tblRepairer") Is Me.tblRepairer Then
                ChangeTracker.OriginalValues.Remove("tblRepairer")
            Else
                ChangeTracker.RecordOriginalValue("tblRepairer", previousValue)
            End If
            ' A newly attached repairer that is not yet tracking starts tracking, so its own edits
            ' are captured too.
            If (Me.tblRepairer IsNot Nothing AndAlso Not Me.tblRepairer.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblRepairer.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors FixuptblRepairer for the resource link, but without the skipKeys option. ResourceID
    ''' is a non-nullable Guid, so it is only copied from an attached resource and keeps its value
    ''' when the reference becomes Nothing.
    ''' </summary>
    Private Sub FixuptblResource(previousValue As tblResource)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblResourceRepairs.Contains(Me) Then
            previousValue.tblResourceRepairs.Remove(Me)
        End If

        If (Me.tblResource IsNot Nothing) Then
            If Not Me.tblResource.tblResourceRepairs.Contains(Me) Then
                Me.tblResource.tblResourceRepairs.Add(Me)
            End If

            ResourceID = Me.tblResource.ResourceID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Uses the same undo check as the repairer: reassigning the original resource removes
            ' the tblResource entry.
            If ChangeTracker.OriginalValues.ContainsKey("tblResource") AndAlso ChangeTracker.OriginalValues("tblResource") Is Me.tblResource Then
                ChangeTracker.OriginalValues.Remove("tblResource")
            Else
                ChangeTracker.RecordOriginalValue("tblResource", previousValue)
            End If
            If (Me.tblResource IsNot Nothing AndAlso Not Me.tblResource.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblResource.StartTracking()
            End If
        End If
    End Sub


End Class
End Namespace
