' Represents one tracked billing transaction keyed by a Guid, with dated and valued primitive
' fields, two Guid foreign keys that point to a billing period and a debtor, and three child
' collections. The primitive setters hand the old value to the ObjectChangeTracker and then call
' OnPropertyChanged, which moves the tracker's state to Modified. The navigation setters and the
' collection handlers run the Fixup methods, which keep both ends of each relationship in step,
' copy a parent's key into the matching Guid, and start tracking on related entities.
' IsDeserializing switches all fixup off while the serializer rebuilds the graph, and
' OnDeserializedMethod turns tracking on once it finishes.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference:=True makes DataContractSerializer keep object identity, so the parent-to-child and
''' child-to-parent references form a graph that can round-trip. The KnownType list names the
''' related classes that can appear inside that graph.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblBillingPeriod))>
<KnownType(GetType(tblInternalBillingLine))>
<KnownType(GetType(tblSchoolBilling))>
<KnownType(GetType(tblPupilBillingPeriod))>
<KnownType(GetType(tblDebtor))>
Public Class tblInternalBilling
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Constructors"

    ''' <summary>
    ''' Each assignment goes through its property setter. Guid and Date given Nothing become their
    ''' default values, and ExportDate and TransValue also equal their field defaults, so those
    ''' setters see no change and do nothing. Only TransID, which gets a fresh Guid so every new
    ''' instance has its own key, and Header, whose Nothing default differs from the assigned
    ''' string, actually store a value and raise PropertyChanged.
    ''' </summary>
    Public Sub New()
        Me.BillingPeriod = Nothing
        Me.Debtor = Nothing
        Me.ExportDate = Nothing
        Me.TransID = Guid.NewGuid
        Me.TransValue = CDec(0)
        Me.TransDate = Nothing
        Me.Header = ""
    End Sub
#End Region

#Region "Extra Properties"
    ''' <summary>
    ''' These are plain auto-properties with no change tracking. They are absent from
    ''' GetDataboundProperties, so editing them never records an original value and never moves the
    ''' tracker to Modified.
    ''' </summary>
    <DataMember()> Public Property AddressLine1 As String
    <DataMember()> Public Property AddressLine2 As String
    <DataMember()> Public Property AreaDsc As String
    <DataMember()> Public Property BillingPeriodDsc As String
    <DataMember()> Public Property BillingTypeDsc As String
    <DataMember()> Public Property ContactTelNo As String
    <DataMember()> Public Property County As String
    <DataMember()> Public Property DfENumber As String
    <DataMember()> Public Property FinancialCode As String
    <DataMember()> Public Property Name As String
    <DataMember()> Public Property PostCode As String
    <DataMember()> Public Property SchoolTypeDsc As String
    <DataMember()> Public Property LedgerCodeShortDsc As String
    <DataMember()> Public Property GoodValue As Decimal
    <DataMember()> Public Property VATValue As Decimal
    <DataMember()> Public Property Narrative As String
#End Region

#Region "IObjectWithChangeTracker"

    ''' <summary>
    ''' Returns the backing field directly, so reading the key never touches the change tracker.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _transID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Internal Billing"
    End Function

    ''' <summary>
    ''' Builds a new list on every call, so a caller can change it without side effects. It names
    ''' only the six tracked primitive properties, not the extra display properties and not the
    ''' navigation properties.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("TransDate")
        properties.Add("ExportDate")
        properties.Add("TransValue")
        properties.Add("Header")
        properties.Add("BillingPeriod")
        properties.Add("Debtor")
        Return properties
    End Function

    ''' <summary>
    ''' The match ignores case, so "Debtor" and "DEBTOR" both give tblDebtor. Any other name gives
    ''' Nothing. A Nothing argument throws before the Select because ToLower is called on it.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "billingperiod"
                Return GetType(tblBillingPeriod)
            Case "debtor"
                Return GetType(tblDebtor)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblInternalBillings"
    End Function

    ''' <summary>
    ''' The check compares exact runtime types, so an instance of a class derived from one of the
    ''' three child types falls through and returns False. Adding goes through the collection, so
    ''' its CollectionChanged handler runs the matching Fixup method and sets the child's back
    ''' reference.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType
        If entityType = GetType(tblInternalBillingLine) Then
            tblInternalBillingLines.Add(CType(Entity, tblInternalBillingLine))
            Return True
        ElseIf entityType = GetType(tblSchoolBilling) Then
            tblSchoolBillings.Add(CType(Entity, tblSchoolBilling))
            Return True
        ElseIf entityType = GetType(tblPupilBillingPeriod) Then
            tblPupilBillingPeriods.Add(CType(Entity, tblPupilBillingPeriod))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True for any matching type, even when the entity was not in the collection, because
    ''' the result of Remove is ignored. A real removal raises CollectionChanged, and the Fixup
    ''' clears the child's back reference.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType
        If entityType = GetType(tblInternalBillingLine) Then
            tblInternalBillingLines.Remove(CType(Entity, tblInternalBillingLine))
            Return True
        ElseIf entityType = GetType(tblSchoolBilling) Then
            tblSchoolBillings.Remove(CType(Entity, tblSchoolBilling))
            Return True
        ElseIf entityType = GetType(tblPupilBillingPeriod) Then
            tblPupilBillingPeriods.Remove(CType(Entity, tblPupilBillingPeriod))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing the object with DataContractSerializer and reading it back.
    ''' Because the navigation properties are DataMembers and IsReference is set, every reachable
    ''' related entity is copied too, with shared references kept shared. Reading back runs
    ''' OnDeserializedMethod, so the copy ends with change tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblInternalBilling))
        Using stream As New System.IO.MemoryStream()
            serializer.WriteObject(stream, Me)
            ' The stream must be rewound after writing. Otherwise ReadObject would start at the
            ' end and find no data.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblInternalBilling)
        End Using
    End Function

#End Region

#Region "Primitive Properties"

    ''' <summary>
    ''' TransID is the entity key. A real change throws only when tracking is enabled and the state
    ''' is not Added. For example, a new object before tracking starts can take any Guid, but a
    ''' tracked Unchanged object cannot. Setting the same value is a no-op and never throws. Unlike
    ''' the other primitives, no original value is recorded.
    ''' </summary>
    <DataMember()>
    Public Property TransID As Guid
        Get
            Return _transID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_transID, value) Then
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'TransID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _transID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property
    Private _transID As Guid

    <DataMember()>
    Public Property TransDate As Date
        Get
            Return _transDate
        End Get
        Set(value As Date)
            If Not Object.Equals(_transDate, value) Then
                ' The old value is passed to the tracker before the field is overwritten;
                ' reversing the order would record the new value as the original.
                ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                _transDate = value
                OnPropertyChanged("TransDate")
            End If
        End Set
    End Property
    Private _transDate As Date

    <DataMember()>
    Public Property ExportDate As System.Nullable(Of Date)
        Get
            Return _exportDate
        End Get
        Set(value As System.Nullable(Of Date))
            ' Object.Equals boxes both Nullable values, so two Nothing values compare equal and
            ' clearing an already empty ExportDate does nothing.
            If Not Object.Equals(_exportDate, value) Then
                ChangeTracker.RecordOriginalValue("ExportDate", _exportDate)
                _exportDate = value
                OnPropertyChanged("ExportDate")
            End If
        End Set
    End Property
    Private _exportDate As System.Nullable(Of Date)

    <DataMember()>
    Public Property TransValue As Decimal
        Get
            Return _transValue
        End Get
        Set(value As Decimal)
            ' Decimal equality compares numeric value, not scale. Assigning 1.00 over 1.0 is
            ' therefore treated as no change, so nothing is recorded and the state stays as it
            ' was.
            If Not Object.Equals(_transValue, value) Then
                ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                _transValue = value
                OnPropertyChanged("TransValue")
            End If
        End Set
    End Property
    Private _transValue As Decimal

    <DataMember()>
    Public Property Header As String
        Get
            Return _header
        End Get
        Set(value As String)
            If Not Object.Equals(_header, value) Then
                ChangeTracker.RecordOriginalValue("Header", _header)
                _header = value
                OnPropertyChanged("Header")
            End If
        End Set
    End Property
    Private _header As String

    ''' <summary>
    ''' BillingPeriod is the foreign key behind tblBillingPeriod.
    ''' </summary>
    <DataMember()>
    Public Property BillingPeriod As Guid
        Get
            Return _billingPeriod
        End Get
        Set(value As Guid)
            ' If a loaded tblBillingPeriod carries a different key from the new value, the
            ' navigation reference is dropped, so the key and the reference never disagree. For
            ' example, if the key is set to G2 while the loaded period has key G1,
            ' tblBillingPeriod becomes Nothing and its fixup runs. This check is skipped during
            ' deserialization, where members arrive in serializer order and a half-built graph
            ' would be cut apart.
            If Not Object.Equals(_billingPeriod, value) Then
                ChangeTracker.RecordOriginalValue("BillingPeriod", _billingPeriod)
                If Not IsDeserializing Then
                    If Me.tblBillingPeriod IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingPeriod.BillingPeriod, value) Then
                        Me.tblBillingPeriod = Nothing
                    End If
                End If
                _billingPeriod = value
                OnPropertyChanged("BillingPeriod")
            End If
        End Set
    End Property
    Private _billingPeriod As Guid

    <DataMember()>
    Public Property Debtor As Guid
        Get
            Return _debtor
        End Get
        Set(value As Guid)
            ' Same rule as BillingPeriod: a loaded tblDebtor whose Debtor key differs from the new
            ' value is detached first, except while deserializing.
            If Not Object.Equals(_debtor, value) Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                If Not IsDeserializing Then
                    If Me.tblDebtor IsNot Nothing AndAlso Not Object.Equals(Me.tblDebtor.Debtor, value) Then
                        Me.tblDebtor = Nothing
                    End If
                End If
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property
    Private _debtor As Guid

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Parent navigation property. Reference equality is used, so assigning a different object with
    ''' the same key still counts as a change and runs the fixup.
    ''' </summary>
    <DataMember()>
    Public Property tblBillingPeriod As tblBillingPeriod
        Get
            Return _tblBillingPeriod
        End Get
        Set(value As tblBillingPeriod)
            If Not Object.ReferenceEquals(_tblBillingPeriod, value) Then
                Dim previousValue As tblBillingPeriod = _tblBillingPeriod
                ' The field is stored before the fixup because FixuptblBillingPeriod reads the new
                ' parent through Me.tblBillingPeriod and receives only the old parent as its
                ' argument.
                _tblBillingPeriod = value
                FixuptblBillingPeriod(previousValue)
                OnNavigationPropertyChanged("tblBillingPeriod")
            End If
        End Set
    End Property
    Private _tblBillingPeriod As tblBillingPeriod

    ''' <summary>
    ''' The getter creates the collection on first read and attaches the fixup handler, so callers
    ''' never see Nothing.
    ''' </summary>
    <DataMember()>
    Public Property tblInternalBillingLines As TrackableCollection(Of tblInternalBillingLine)
        Get
            If _tblInternalBillingLines Is Nothing Then
                _tblInternalBillingLines = New TrackableCollection(Of tblInternalBillingLine)
                AddHandler _tblInternalBillingLines.CollectionChanged, AddressOf FixuptblInternalBillingLines
            End If
            Return _tblInternalBillingLines
        End Get
        Set(value As TrackableCollection(Of tblInternalBillingLine))
            ' Replacing the whole collection is allowed only while tracking is off, for example
            ' before OnDeserializedMethod enables it. The handler is moved from the old collection
            ' to the new one, so edits to a detached collection no longer reach this entity's
            ' fixup.
            If Not Object.ReferenceEquals(_tblInternalBillingLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblInternalBillingLines IsNot Nothing Then
                    RemoveHandler _tblInternalBillingLines.CollectionChanged, AddressOf FixuptblInternalBillingLines
                End If
                _tblInternalBillingLines = value
                If _tblInternalBillingLines IsNot Nothing Then
                    AddHandler _tblInternalBillingLines.CollectionChanged, AddressOf FixuptblInternalBillingLines
                End If
                OnNavigationPropertyChanged("tblInternalBillingLines")
            End If
        End Set
    End Property
    Private _tblInternalBillingLines As TrackableCollection(Of tblInternalBillingLine)

    ''' <summary>
    ''' Same lazy creation and replacement rules as tblInternalBillingLines, wired to
    ''' FixuptblSchoolBillings.
    ''' </summary>
    <DataMember()>
    Public Property tblSchoolBillings As TrackableCollection(Of tblSchoolBilling)
        Get
            If _tblSchoolBillings Is Nothing Then
                _tblSchoolBillings = New TrackableCollection(Of tblSchoolBilling)
                AddHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
            End If
            Return _tblSchoolBillings
        End Get
        Set(value As TrackableCollection(Of tblSchoolBilling))
            If Not Object.ReferenceEquals(_tblSchoolBillings, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblSchoolBillings IsNot Nothing Then
                    RemoveHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
                End If
                _tblSchoolBillings = value
                If _tblSchoolBillings IsNot Nothing Then
                    AddHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
                End If
                OnNavigationPropertyChanged("tblSchoolBillings")
            End If
        End Set
    End Property
    Private _tblSchoolBillings As TrackableCollection(Of tblSchoolBilling)

    ''' <summary>
    ''' Same lazy creation and replacement rules, wired to FixuptblPupilBillingPeriods.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilBillingPeriods As TrackableCollection(Of tblPupilBillingPeriod)
        Get
            If _tblPupilBillingPeriods Is Nothing Then
                _tblPupilBillingPeriods = New TrackableCollection(Of tblPupilBillingPeriod)
                AddHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
            End If
            Return _tblPupilBillingPeriods
        End Get
        Set(value As TrackableCollection(Of tblPupilBillingPeriod))
            If Not Object.ReferenceEquals(_tblPupilBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
                End If
                _tblPupilBillingPeriods = value
                If _tblPupilBillingPeriods IsNot Nothing Then
                    AddHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
                End If
                OnNavigationPropertyChanged("tblPupilBillingPeriods")
            End If
        End Set
    End Property
    Private _tblPupilBillingPeriods As TrackableCollection(Of tblPupilBillingPeriod)

    ''' <summary>
    ''' Parent navigation property for the debtor. It works the same way as tblBillingPeriod: the
    ''' field is stored first, then FixuptblDebtor receives the previous value.
    ''' </summary>
    <DataMember()>
    Public Property tblDebtor As tblDebtor
        Get
            Return _tblDebtor
        End Get
        Set(value As tblDebtor)
            If Not Object.ReferenceEquals(_tblDebtor, value) Then
                Dim previousValue As tblDebtor = _tblDebtor
                _tblDebtor = value
                FixuptblDebtor(previousValue)
                OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property
    Private _tblDebtor As tblDebtor

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' State rules: Added and Deleted are kept, and any other state becomes Modified. For example,
    ''' an Unchanged entity whose TransValue changes becomes Modified, while a newly Added entity
    ''' stays Added. The event is raised after the state update, so listeners see the new state.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes only notify listeners. Their tracking is done in the Fixup methods, so
    ''' the entity's state is not changed here.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private and implements the interface member, so subscribers must reach it
    ''' through INotifyPropertyChanged.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Any read of ChangeTracker creates a tracker if none exists, so the setters above never meet
    ''' Nothing. The setter moves the ObjectStateChanging handler to the new tracker so the delete
    ''' handling follows whichever tracker is current.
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
    ''' NonSerialized affects only runtime binary serialization. After that kind of deserialization
    ''' the field is Nothing, and the getter builds a fresh tracker on first use.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the state is moving to Deleted, the entity is detached from its parents and children,
    ''' so the graph no longer reaches it through these relationships.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub
#End Region

#Region "Serialization"

    ''' <summary>
    ''' Set to True only between the two serialization callbacks below. Every Fixup method and the
    ''' foreign-key setters check it to stay passive while members are being filled in.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Runs before any member is assigned, so the navigation setters and collection handlers called
    ''' by the serializer skip their fixup work.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' Runs after all members are set. The flag is cleared first, and tracking is switched on
        ' only then, so no values assigned during deserialization are recorded as changes.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        ' The parent references are reset through their setters, so FixuptblBillingPeriod and
        ' FixuptblDebtor remove this entity from each parent's collection.
        Me.tblBillingPeriod = Nothing
        Me.tblInternalBillingLines.Clear()
        Me.tblSchoolBillings.Clear()
        Me.tblPupilBillingPeriods.Clear()
        Me.tblDebtor = Nothing
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Keeps both sides of the billing-period link consistent after tblBillingPeriod changes, then
    ''' updates the tracker's original-value record.
    ''' </summary>
    Private Sub FixuptblBillingPeriod(ByVal previousValue As tblBillingPeriod)
        If Me.IsDeserializing Then
            Return
        End If

        ' The Contains checks here and below stop this entity from being removed twice or added
        ' twice to a parent's collection.
        If previousValue IsNot Nothing AndAlso previousValue.tblInternalBillings.Contains(Me) Then
            previousValue.tblInternalBillings.Remove(Me)
        End If

        If Me.tblBillingPeriod IsNot Nothing Then
            If Not Me.tblBillingPeriod.tblInternalBillings.Contains(Me) Then
                Me.tblBillingPeriod.tblInternalBillings.Add(Me)
            End If

            ' Copies the new parent's key into the foreign key. Because the values now match, the
            ' BillingPeriod setter keeps the reference. Setting the parent to Nothing skips this
            ' step, so the Guid keeps its last value.
            Me.BillingPeriod = Me.tblBillingPeriod.BillingPeriod
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the new parent is the one already recorded as original, the change has been
            ' undone and the entry is dropped. Otherwise previousValue is recorded. For example,
            ' going from A to B records A, and going back from B to A finds A and removes the
            ' record.
            If ChangeTracker.OriginalValues.ContainsKey("tblBillingPeriod") AndAlso ChangeTracker.OriginalValues("tblBillingPeriod") Is Me.tblBillingPeriod Then
                ChangeTracker.OriginalValues.Remove("tblBillingPeriod")
            Else
                ChangeTracker.RecordOriginalValue("tblBillingPeriod", previousValue)
            End If
            ' A newly linked parent is brought under tracking so its own later changes are also
            ' recorded.
            If Me.tblBillingPeriod IsNot Nothing AndAlso Not Me.tblBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblBillingPeriod.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors FixuptblBillingPeriod for the debtor link: it updates the old and new debtor's
    ''' collections, copies the Debtor key, and records or undoes the original value.
    ''' </summary>
    Private Sub FixuptblDebtor(ByVal previousValue As tblDebtor)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblInternalBillings.Contains(Me) Then
            previousValue.tblInternalBillings.Remove(Me)
        End If

        If Me.tblDebtor IsNot Nothing Then
            If Not Me.tblDebtor.tblInternalBillings.Contains(Me) Then
                Me.tblDebtor.tblInternalBillings.Add(Me)
            End If

            Me.Debtor = Me.tblDebtor.Debtor
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor Then
                ChangeTracker.OriginalValues.Remove("tblDebtor")
            Else
                ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
            End If
            If Me.tblDebtor IsNot Nothing AndAlso Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDebtor.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles CollectionChanged for the line items. Each added line gets this entity as its parent
    ''' and, while tracking is on, is started and recorded as an addition. Each removed line is
    ''' recorded as a removal.
    ''' </summary>
    Private Sub FixuptblInternalBillingLines(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblInternalBillingLine In e.NewItems
                item.tblInternalBilling = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblInternalBillingLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblInternalBillingLine In e.OldItems
                ' The back reference is cleared only if it still points here. A line that has
                ' already been assigned to another parent keeps that new parent.
                If Object.ReferenceEquals(item.tblInternalBilling, Me) Then
                    item.tblInternalBilling = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblInternalBillingLines", item)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Same add and remove handling as FixuptblInternalBillingLines, applied to the school billing
    ''' children under the "tblSchoolBillings" key.
    ''' </summary>
    Private Sub FixuptblSchoolBillings(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSchoolBilling In e.NewItems
                item.tblInternalBilling = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSchoolBillings", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSchoolBilling In e.OldItems
                If Object.ReferenceEquals(item.tblInternalBilling, Me) Then
                    item.tblInternalBilling = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSchoolBillings", item)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Same add and remove handling, applied to the pupil billing period children under the
    ''' "tblPupilBillingPeriods" key.
    ''' </summary>
    Private Sub FixuptblPupilBillingPeriods(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilBillingPeriod In e.NewItems
                item.tblInternalBilling = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilBillingPeriods", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilBillingPeriod In e.OldItems
                ' Clearing only a back reference that still points here keeps this handler from
                ' detaching an item that has already moved to another parent.
                If Object.ReferenceEquals(item.tblInternalBilling, Me) Then
                    item.tblInternalBilling = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilBillingPeriods", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class
End Namespace
