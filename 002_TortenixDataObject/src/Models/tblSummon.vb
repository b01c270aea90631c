' Models one summons record as a change-tracked, serializable entity that keeps its scalar fields,
' its Debtor foreign key, a single parent tblDebtor and a collection of child tblDLInvoices
' consistent with each other. Scalar setters pass the old value to the shared ObjectChangeTracker
' and mark the entity Modified. Navigation setters and collection events run fixup methods that
' update the other end of each association and copy the parent's key into Debtor. An
' IsDeserializing flag, set by the serialization callbacks, suspends fixups while a stream is
' read, and tracking is switched on once reading finishes. A tracker transition to Deleted clears
' both associations.
Imports System.Linq
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System
Imports System.Data


Namespace Models
#Region "POCO Classes"

    ''' <summary>
    ''' IsReference:=True makes the data-contract serializer write shared objects once and link
    ''' repeats by reference, so the cycle from this summons to its debtor or invoices and back can
    ''' round-trip. The KnownType entries let those related types appear in the serialized graph.
    ''' </summary>
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblDLInvoice))> _
    <KnownType(GetType(tblDebtor))> _
    <Serializable()> _
    Public Class tblSummon
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        #Region "Primitive Properties"

        ''' <summary>
        ''' Primary key: a changed value is rejected with InvalidOperationException once tracking is
        ''' enabled, unless the state is Added, so a tracked summons cannot be re-keyed after it
        ''' stops being new. Assigning the current value passes the equality check and never throws.
        ''' </summary>
        <DataMember()> _
        Public Overloads Property SummonsID As Global.System.Guid
            Get
                Return _summonsID
            End Get
            Set(value As Global.System.Guid)
                If (Not Object.Equals(_summonsID, value)) Then
                    If ((ChangeTracker.ChangeTrackingEnabled) AndAlso (ChangeTracker.State <> ObjectState.Added)) Then
                        Throw New Global.System.InvalidOperationException("The property 'SummonsID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._summonsID = value
                    Me.OnPropertyChanged("SummonsID")
                End If
            End Set
        End Property
        Private _summonsID As Global.System.Guid

        ''' <summary>
        ''' Foreign key to the parent debtor. When it changes to a key that differs from the loaded
        ''' tblDebtor's own Debtor value, the navigation is set to Nothing so object and key never
        ''' name different debtors; that assignment runs FixuptblDebtor, which removes this summons
        ''' from the old debtor's tblSummons.
        ''' </summary>
        <DataMember()> _
        Public Overloads Property Debtor As Global.System.Guid
            Get
                Return _debtor
            End Get
            Set(value As Global.System.Guid)
                If (Not Object.Equals(_debtor, value)) Then
                    ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                    ' While a stream is being read, the key and the navigation are set as separate
                    ' members, so the mismatch check is skipped and neither value disturbs the
                    ' other.
                    If (Not IsDeserializing) Then
                        If (Me.tblDebtor IsNot Nothing AndAlso Not Object.Equals(Me.tblDebtor.Debtor, value)) Then
                            Me.tblDebtor = Nothing
                        End If
                    End If
                    Me._debtor = value
                    Me.OnPropertyChanged("Debtor")
                End If
            End Set
        End Property
        Private _debtor As Global.System.Guid

        ''' <summary>
        ''' Each scalar setter follows the same order: compare, hand the old value to
        ''' RecordOriginalValue, store, then notify. Equal values exit early, so a no-op assignment
        ''' neither records anything nor moves the state to Modified.
        ''' </summary>
        <DataMember()> _
        Public Overloads Property CreateDate As Global.System.DateTime
            Get
                Return _createDate
            End Get
            Set(value As Global.System.DateTime)
                If (Not Object.Equals(_createDate, value)) Then
                    ChangeTracker.RecordOriginalValue("CreateDate", _createDate)
                    Me._createDate = value
                    Me.OnPropertyChanged("CreateDate")
                End If
            End Set
        End Property
        Private _createDate As Global.System.DateTime

        <DataMember()> _
        Public Overloads Property Reference As Global.System.String
            Get
                Return _reference
            End Get
            Set(value As Global.System.String)
                If (Not Object.Equals(_reference, value)) Then
                    ChangeTracker.RecordOriginalValue("Reference", _reference)
                    Me._reference = value
                    Me.OnPropertyChanged("Reference")
                End If
            End Set
        End Property
        Private _reference As Global.System.String

        <DataMember()> _
        Public Overloads Property JudgementDate As Global.System.Nullable(Of Global.System.DateTime)
            Get
                Return _judgementDate
            End Get
            Set(value As Global.System.Nullable(Of Global.System.DateTime))
                ' Object.Equals on two empty Nullable values compares two Nothing references and
                ' returns True, so clearing an already empty date does nothing.
                If (Not Object.Equals(_judgementDate, value)) Then
                    ChangeTracker.RecordOriginalValue("JudgementDate", _judgementDate)
                    Me._judgementDate = value
                    Me.OnPropertyChanged("JudgementDate")
                End If
            End Set
        End Property
        Private _judgementDate As Global.System.Nullable(Of Global.System.DateTime)

        <DataMember()> _
        Public Overloads Property JudgementCost As Global.System.Decimal
            Get
                Return _judgementCost
            End Get
            Set(value As Global.System.Decimal)
                If (Not Object.Equals(_judgementCost, value)) Then
                    ChangeTracker.RecordOriginalValue("JudgementCost", _judgementCost)
                    Me._judgementCost = value
                    Me.OnPropertyChanged("JudgementCost")
                End If
            End Set
        End Property
        Private _judgementCost As Global.System.Decimal

        <DataMember()> _
        Public Overloads Property Notes As Global.System.String
            Get
                Return _notes
            End Get
            Set(value As Global.System.String)
                If (Not Object.Equals(_notes, value)) Then
                    ChangeTracker.RecordOriginalValue("Notes", _notes)
                    Me._notes = value
                    Me.OnPropertyChanged("Notes")
                End If
            End Set
        End Property
        Private _notes As Global.System.String

        <DataMember()> _
        Public Overloads Property SatisfiedDate As Global.System.Nullable(Of Global.System.DateTime)
            Get
                Return _satisfiedDate
            End Get
            Set(value As Global.System.Nullable(Of Global.System.DateTime))
                If (Not Object.Equals(_satisfiedDate, value)) Then
                    ChangeTracker.RecordOriginalValue("SatisfiedDate", _satisfiedDate)
                    Me._satisfiedDate = value
                    Me.OnPropertyChanged("SatisfiedDate")
                End If
            End Set
        End Property
        Private _satisfiedDate As Global.System.Nullable(Of Global.System.DateTime)

        #End Region
        #Region "Navigation Properties"

        ''' <summary>
        ''' Created on first read and hooked to FixuptblDLInvoices, so every change to the
        ''' collection, including the first Add, updates the invoice's back reference and the
        ''' tracker.
        ''' </summary>
        <DataMember()> _
        Public Overloads Property tblDLInvoices As TrackableCollection(Of tblDLInvoice)
            Get
                If _tblDLInvoices Is Nothing Then
                    _tblDLInvoices = New TrackableCollection(Of tblDLInvoice)()
                    AddHandler _tblDLInvoices.CollectionChanged, AddressOf FixuptblDLInvoices
                End If
                Return _tblDLInvoices
            End Get
            Set(value As TrackableCollection(Of tblDLInvoice))
                ' Replacing the whole collection is only allowed while tracking is off. The
                ' handler is moved from the old collection to the new one, so edits to a discarded
                ' collection no longer fix up this summons.
                If Not Object.ReferenceEquals(_tblDLInvoices, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDLInvoices IsNot Nothing Then
                        RemoveHandler _tblDLInvoices.CollectionChanged, AddressOf FixuptblDLInvoices
                    End If
                    _tblDLInvoices = value
                    If _tblDLInvoices IsNot Nothing Then
                        AddHandler _tblDLInvoices.CollectionChanged, AddressOf FixuptblDLInvoices
                    End If
                    Me.OnNavigationPropertyChanged("tblDLInvoices")
                End If
            End Set
        End Property
        Private _tblDLInvoices As TrackableCollection(Of tblDLInvoice)

        ''' <summary>
        ''' The field is assigned before FixuptblDebtor runs. When the fixup copies the new debtor's
        ''' key into Debtor, that setter therefore already sees a matching navigation and keeps it
        ''' instead of clearing it.
        ''' </summary>
        <DataMember()> _
        Public Overloads Property tblDebtor As tblDebtor
            Get
                Return _tblDebtor
            End Get
            Set(value As tblDebtor)
                If (Not Object.ReferenceEquals(_tblDebtor, value)) Then
                    Dim previousValue As tblDebtor = Me._tblDebtor
                    Me._tblDebtor = value
                    FixuptblDebtor(previousValue)
                    Me.OnNavigationPropertyChanged("tblDebtor")
                End If
            End Set
        End Property
        Private _tblDebtor As tblDebtor

        #End Region
        #Region "ChangeTracking"

        ''' <summary>
        ''' Any state other than Added or Deleted becomes Modified on a scalar change; Added and
        ''' Deleted are left as they are. Listeners are notified in every case.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As Global.System.String)
            If ((ChangeTracker.State <> ObjectState.Added) AndAlso (ChangeTracker.State <> ObjectState.Deleted)) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes only notify listeners and leave the entity state alone; the
        ''' association change is recorded in the fixup methods instead.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' The tracker is created lazily on first access. The getter and the setter both keep
        ''' HandleObjectStateChanging attached to whichever tracker is current and detach it from a
        ''' replaced one.
        ''' </summary>
        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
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
        ''' Excluded from [Serializable] binary formatting, whereas the DataMember on the
        ''' ChangeTracker property still carries the tracker under data-contract serialization.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' When the tracker is about to mark this entity Deleted, both associations are cleared:
        ''' the summons leaves its debtor's collection and the invoices collection is emptied.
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
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Raised before any member is read; from here until OnDeserializedMethod, the fixup
        ''' methods and the key/navigation mismatch checks are suspended.
        ''' </summary>
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Runs after the whole object is read, so every deserialized summons, including each one
        ''' returned by Clone, comes back with tracking enabled.
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Both steps go through the public members rather than the fields, so the normal fixup
        ''' paths run for the invoices and for the previous debtor.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblDLInvoices.Clear()
            Me.tblDebtor = Nothing
        End Sub

        #End Region
        #Region "Association Fixup"

        ''' <summary>
        ''' Keeps both ends of the debtor association in step. It removes this summons from the
        ''' previous debtor's tblSummons, adds it to the new one's if absent, and copies the new
        ''' debtor's Debtor key into the foreign key. Setting the navigation to Nothing leaves the
        ''' Debtor key as it was.
        ''' </summary>
        Private Sub FixuptblDebtor(previousValue As tblDebtor)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblSummons.Contains(Me) Then
                previousValue.tblSummons.Remove(Me)
            End If
            If Me.tblDebtor IsNot Nothing Then
                If Not Me.tblDebtor.tblSummons.Contains(Me) Then
                    Me.tblDebtor.tblSummons.Add(Me)
                End If
                Me.Debtor = Me.tblDebtor.Debtor
            End If
            ' Reverting detection: switching from debtor A to B records A as the original value.
            ' Switching back to A finds the stored A equal to the current navigation and removes
            ' the entry, so the association no longer counts as changed.
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor Then
                    ChangeTracker.OriginalValues.Remove("tblDebtor")
                Else
                    ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
                End If
                ' A newly attached debtor is brought under tracking, so its later edits are
                ' recorded alongside this summons.
                If Me.tblDebtor IsNot Nothing AndAlso Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblDebtor.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Handler for the invoices collection. Added invoices point their tblSummon at this
        ''' summons and, while tracking, are themselves tracked and logged as additions. Removed
        ''' invoices are logged as removals.
        ''' </summary>
        Private Sub FixuptblDLInvoices(sender As Object, e As Global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblDLInvoice In e.NewItems
                    item.tblSummon = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDLInvoices", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblDLInvoice In e.OldItems
                    ' Only detaches an invoice that still points here. If invoice X was already
                    ' reassigned to summons S2 before leaving this collection, its tblSummon stays
                    ' S2.
                    If ReferenceEquals(item.tblSummon, Me) Then
                        item.tblSummon = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDLInvoices", item)
                    End If
                Next
            End If
        End Sub

        #End Region

        ''' <summary>
        ''' Every initial value goes through its property setter, so equality checks,
        ''' RecordOriginalValue and notifications run as they would for any assignment. SummonsID
        ''' gets a fresh Guid from NewGuid for each instance.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.SummonsID = System.Guid.NewGuid
            Me.Debtor = Nothing
            ' Now.Date drops the time of day: an instance created at 14:35 stores midnight at the
            ' start of that day.
            Me.CreateDate = Now.Date
            Me.Reference = ""
            Me.JudgementDate = Nothing
            Me.JudgementCost = 0
            Me.Notes = ""
            Me.SatisfiedDate = Nothing
        End Sub

        ''' <summary>
        ''' Reads the backing field directly and returns the same value as SummonsID without going
        ''' through the property.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _summonsID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Summon"
        End Function

        ''' <summary>
        ''' Returns a new list on each call with the seven scalar names, leaving out the key
        ''' SummonsID and both navigation properties.
        ''' </summary>
        Public Function GetDataboundProperties() As System.Collections.Generic.List(Of System.String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim sPropList = New List(Of String)
            sPropList.Add("Debtor")
            sPropList.Add("CreateDate")
            sPropList.Add("Reference")
            sPropList.Add("JudgementDate")
            sPropList.Add("JudgementCost")
            sPropList.Add("Notes")
            sPropList.Add("SatisfiedDate")
            Return sPropList
        End Function

        ''' <summary>
        ''' Maps a foreign-key property name to its parent entity type, ignoring case: "Debtor" or
        ''' "DEBTOR" gives tblDebtor, and any other name gives Nothing. The argument must not be
        ''' Nothing, since ToLower is called on it.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "debtor"
                    Return GetType(tblDebtor)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As System.String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblSummons"
        End Function

        ''' <summary>
        ''' Matches the exact runtime type. Only a tblDLInvoice is added to tblDLInvoices, which
        ''' triggers its fixup, and True is returned. Any other type, including a subclass, leaves
        ''' the collection alone and returns False.
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As System.Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType = Entity.GetType
            Select Case entityType
                Case GetType(tblDLInvoice)
                    Me.tblDLInvoices.Add(Entity)
                    Return True
            End Select
            Return False
        End Function

        ''' <summary>
        ''' Uses the same exact-type test as AddEntityToCollection. True means a tblDLInvoice
        ''' removal was attempted, not that the invoice was in the collection.
        ''' </summary>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As System.Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType = Entity.GetType
            Select Case entityType
                Case GetType(tblDLInvoice)
                    Me.tblDLInvoices.Remove(Entity)
                    Return True
            End Select
            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy by a data-contract round trip through memory. The whole graph
        ''' reachable through DataMember properties, including the related debtor and invoices, is
        ''' copied, and OnDeserializedMethod enables tracking on the copy.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim mySerializer = New System.Runtime.Serialization.DataContractSerializer(GetType(tblSummon))
            Using stream = New System.IO.MemoryStream
                mySerializer.WriteObject(stream, Me)
                stream.Position = 0
                Return DirectCast(mySerializer.ReadObject(stream), tblSummon)
            End Using
        End Function

    End Class

#End Region


End Namespace
