' Holds one event delegate record as a change-tracked entity that is serialized with the
' DataContract serializer. It has a Guid key, foreign-key scalars, plain text and number fields,
' and navigation properties to the related invoice, interest source, schedule, pupil, debtor and
' application line, plus a collection of add-ons. Setting a foreign-key scalar drops a loaded
' navigation reference whose key no longer matches. Setting a navigation reference runs a Fixup
' method that moves this object between the related entities' tblEventDelegates collections,
' copies the related key into the scalar and records the previous reference in the change tracker.
' IsDeserializing suppresses that fixup work while a stream is being read, and
' OnDeserializedMethod then turns tracking on.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports Tortenix.Manager.DataObject
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models

''' <summary>
''' IsReference:=True keeps object identity in the serialized graph, so the two-way links (this
''' delegate to its schedule, and the schedule's tblEventDelegates back to it) are written once and
''' do not recurse. The KnownType list names the types reachable through the navigation properties.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
  <KnownType(GetType(tblDLInvoice))>
  <KnownType(GetType(tblEventInterestSource))>
  <KnownType(GetType(tblEventDelegateAddOn))>
  <KnownType(GetType(tblEventSchedule))>
  <KnownType(GetType(tblPupil))>
  <KnownType(GetType(tblDebtor))>
  <KnownType(GetType(tblOnlineApplicationLine))>
  Public Class tblEventDelegate
      Implements IObjectWithChangeTracker
      Implements INotifyPropertyChanged

  ''' <summary>
  ''' Guid and nullable properties set to Nothing here equal their field defaults, so their setters
  ''' do nothing. The string properties go from Nothing to "", and Status gets its starting code, so
  ''' those setters do run, including their ChangeTracker calls. Charge = 0D also equals the default
  ''' and is a no-op. DebtorName and PupilName are plain fields with no tracking.
  ''' </summary>
  Public Sub New()
    EventDelegate = Guid.NewGuid()
    ContactID = Nothing
    EventSchedule = Nothing
    Payer = Nothing
    EventInterestSource = Nothing
    DietaryNeeds = ""
    SpecialRequirements = ""
    Status = "R"
    InvoiceTransID = Nothing
    Charge = 0D
    OnlineApplicationLineID = Nothing
    DebtorName = ""
    PupilName = ""
    OtherInterestSource = ""
  End Sub

  ''' <summary>
  ''' DebtorName, PupilName and FSM are serialized but untracked: their setters skip ChangeTracker
  ''' and PropertyChanged, and GetDataboundProperties does not list them.
  ''' </summary>
  <DataMember()>
  Public Property DebtorName As String
    Get
      Return _DebtorName
    End Get
    Set(value As String)
      _DebtorName = value
    End Set
  End Property
  Private _DebtorName As String

  <DataMember()>
  Public Property PupilName As String
    Get
      Return _PupilName
    End Get
    Set(value As String)
      _PupilName = value
    End Set
  End Property
  Private _PupilName As String


  <DataMember()>
  Public Property FSM As Boolean
    Get
      Return _FSM
    End Get
    Set(value As Boolean)
      _FSM = value
    End Set
  End Property
  Private _FSM As Boolean


  ''' <summary>
  ''' Returns the backing field of EventDelegate, so it reads the key directly without going through
  ''' any property logic.
  ''' </summary>
  Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey

    Return _eventDelegate

  End Function
  Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

    Return "Event Delegate"


  End Function

  ''' <summary>
  ''' Lists only the tracked scalar properties. The key EventDelegate, the untracked DebtorName,
  ''' PupilName and FSM, and all navigation properties are left out. A new tracked scalar would need
  ''' adding here to appear in this list.
  ''' </summary>
  Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

    Dim dp As New List(Of String)

    dp.Add("ContactID")
    dp.Add("EventSchedule")
    dp.Add("Payer")
    dp.Add("EventInterestSource")
    dp.Add("OtherInterestSource")
    dp.Add("DietaryNeeds")
    dp.Add("SpecialRequirements")
    dp.Add("Status")
    dp.Add("InvoiceTransID")
    dp.Add("Charge")
    dp.Add("OnlineApplicationLineID")

    ' Attended is tracked but is not set in the constructor, so it starts as False.
    dp.Add("Attended")

    Return dp
  End Function

  ''' <summary>
  ''' Matching is case-insensitive because of ToLower. For example, "ContactID" becomes "contactid"
  ''' and returns tblPupil, while any non-key name such as "Charge" falls to Case Else and returns
  ''' Nothing. A Nothing argument fails on the ToLower call.
  ''' </summary>
  Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        Select Case ForeignKeyPropertyName.ToLower
            Case "invoicetransid" : Return GetType(tblDLInvoice)
            Case "eventinterestsource" : Return GetType(tblEventInterestSource)
            Case "eventschedule" : Return GetType(tblEventSchedule)
            Case "contactid" : Return GetType(tblPupil)
            Case "payer" : Return GetType(tblDebtor)
      Case "onlineapplicationlineid" : Return GetType(tblOnlineApplicationLine)

      Case Else : Return Nothing
        End Select

    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName

        Return "tblEventDelegates"

    End Function

    ''' <summary>
    ''' Select Case compares the runtime Type for exact equality, so only an object whose type is
    ''' exactly tblEventDelegateAddOn is added; every other type returns False and changes nothing.
    ''' Adding through the property raises CollectionChanged, and Fixuptbl_EventDelegateAddOns then
    ''' sets the add-on's back-reference to this delegate.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Dim t As Type = Entity.GetType

        Select Case t

            Case GetType(tblEventDelegateAddOn)
                Me.tblEventDelegateAddOns.Add(Entity)
                Return True

            Case Else
                Return False

        End Select

    End Function
    ''' <summary>
    ''' Same exact-type test as AddEntityToCollection. The result of Remove is ignored, so this
    ''' returns True even when the add-on was not in the collection. An actual removal runs the
    ''' collection fixup, which clears the add-on's back-reference if it still points here.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Dim t As Type = Entity.GetType

        Select Case t

            Case GetType(tblEventDelegateAddOn)
                Me.tblEventDelegateAddOns.Remove(Entity)
                Return True

            Case Else
                Return False

        End Select


    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this object and reading it back. Because the navigation
    ''' properties are DataMembers, everything reachable through them is copied as well. The copy
    ''' comes out with tracking enabled because of OnDeserializedMethod.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        Dim s As New Runtime.Serialization.DataContractSerializer(GetType(tblEventDelegate))

        Using mem As New MemoryStream()
            s.WriteObject(mem, Me)
            ' The stream must be rewound after writing; otherwise ReadObject would start at the
            ' end of the stream and find nothing to read.
            mem.Position = 0

            Return CType(s.ReadObject(mem), tblEventDelegate)
        End Using

    End Function

  ''' <summary>
  ''' This is the entity key. Once tracking is enabled, it may only change while the tracker's state
  ''' is Added.
  ''' </summary>
  <DataMember()>
  Public Property EventDelegate As Guid
    Get
      Return _eventDelegate
    End Get
    Set(value As Guid)
      ' Object.Equals compares the Guid values, so assigning the current value is a no-op. No
      ' exception is raised, no PropertyChanged fires and the object is not marked Modified.
      If Not Object.Equals(_eventDelegate, value) Then

        If ChangeTracker.ChangeTrackingEnabled Then
          If ChangeTracker.State <> ObjectState.Added Then
            Throw New InvalidOperationException("The property 'EventDelegate' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
          End If
        End If

        ' Unlike the other scalars, a key change does not record an original value.
        _eventDelegate = value
        OnPropertyChanged("EventDelegate")
      End If
    End Set
  End Property
  Private _eventDelegate As Guid

  <DataMember()>
  Public Property ContactID As Guid
    Get
      Return _contactID
    End Get
    Set(value As Guid)
      ' The original value is recorded before the field is overwritten. If a loaded tblPupil
      ' carries a different PupilID, the reference is dropped. That runs Fixuptbl_Pupil, which
      ' removes this delegate from the old pupil's tblEventDelegates without touching ContactID.
      ' For example, with pupil A attached, setting ContactID to B detaches A, and the field then
      ' becomes B.
      If Not Object.Equals(_contactID, value) Then
        ChangeTracker.RecordOriginalValue("ContactID", _contactID)
        ' The consistency check is skipped while IsDeserializing is set, so a navigation reference
        ' read from the stream is kept as it was read.
        If Not IsDeserializing Then
          If tblPupil IsNot Nothing AndAlso tblPupil.PupilID <> value Then
            tblPupil = Nothing
          End If
        End If
        _contactID = value
        OnPropertyChanged("ContactID")
      End If
    End Set
  End Property
  Private _contactID As Guid

  ''' <summary>
  ''' Works the same way as ContactID, but checks the key against the loaded tblEventSchedule.
  ''' </summary>
  <DataMember()>
  Public Property EventSchedule As Guid
    Get
      Return _eventSchedule
    End Get
    Set(value As Guid)
      If Not Object.Equals(_eventSchedule, value) Then
        ChangeTracker.RecordOriginalValue("EventSchedule", _eventSchedule)
        If Not IsDeserializing Then
          If tblEventSchedule IsNot Nothing AndAlso tblEventSchedule.EventSchedule <> value Then
            tblEventSchedule = Nothing
          End If
        End If
        _eventSchedule = value
        OnPropertyChanged("EventSchedule")
      End If
    End Set
  End Property
  Private _eventSchedule As Guid

  ''' <summary>
  ''' Works the same way as ContactID, but checks the key against the loaded tblDebtor's Debtor
  ''' value.
  ''' </summary>
  <DataMember()>
  Public Property Payer As Guid
    Get
      Return _payer
    End Get
    Set(value As Guid)
      If Not Object.Equals(_payer, value) Then
        ChangeTracker.RecordOriginalValue("Payer", _payer)
        If Not IsDeserializing Then
          If tblDebtor IsNot Nothing AndAlso tblDebtor.Debtor <> value Then
            tblDebtor = Nothing
          End If
        End If
        _payer = value
        OnPropertyChanged("Payer")
      End If
    End Set
  End Property
  Private _payer As Guid

  <DataMember()>
  Public Property EventInterestSource As Nullable(Of Guid)
    Get
      Return _eventInterestSource
    End Get
    Set(value As Nullable(Of Guid))
      ' Object.Equals is used on the nullable key because <> on Nullable(Of Guid) yields Nothing
      ' when either side is empty. For example, with a source loaded and the value set to Nothing,
      ' Object.Equals(guid, Nothing) is False, so the reference is cleared.
      If Not Object.Equals(_eventInterestSource, value) Then
        ChangeTracker.RecordOriginalValue("EventInterestSource", _eventInterestSource)
        If Not IsDeserializing Then
          If tblEventInterestSource IsNot Nothing AndAlso Not Object.Equals(tblEventInterestSource.EventInterestSource, value) Then
            ' Clearing here runs Fixuptbl_EventInterestSource with skipKeys False. That sets
            ' EventInterestSource to Nothing through this same setter before the outer call stores
            ' the new value, so PropertyChanged fires twice for one assignment.
            tblEventInterestSource = Nothing
          End If
        End If
        _eventInterestSource = value
        OnPropertyChanged("EventInterestSource")
      End If
    End Set
  End Property
  Private _eventInterestSource As Nullable(Of Guid)

  <DataMember()>
  Public Property OtherInterestSource As String
    Get
      Return _otherInterestSource
    End Get
    Set(value As String)
      ' This is a tracked free-text field with no navigation link, so only the original value is
      ' recorded.
      If Not Object.Equals(_otherInterestSource, value) Then
        ChangeTracker.RecordOriginalValue("OtherInterestSource", _otherInterestSource)
        _otherInterestSource = value
        OnPropertyChanged("OtherInterestSource")
      End If
    End Set
  End Property
  Private _otherInterestSource As String

  <DataMember()>
  Public Property DietaryNeeds As String
    Get
      Return _dietaryNeeds
    End Get
    Set(value As String)
      If Not Object.Equals(_dietaryNeeds, value) Then
        ChangeTracker.RecordOriginalValue("DietaryNeeds", _dietaryNeeds)
        _dietaryNeeds = value
        OnPropertyChanged("DietaryNeeds")
      End If
    End Set
  End Property
  Private _dietaryNeeds As String

  <DataMember()>
  Public Property SpecialRequirements As String
    Get
      Return _specialRequirements
    End Get
    Set(value As String)
      If Not Object.Equals(_specialRequirements, value) Then
        ChangeTracker.RecordOriginalValue("SpecialRequirements", _specialRequirements)
        _specialRequirements = value
        OnPropertyChanged("SpecialRequirements")
      End If
    End Set
  End Property
  Private _specialRequirements As String

  <DataMember()>
  Public Property Status As String
    Get
      Return _status
    End Get
    Set(value As String)
      ' Status is compared as a string with Object.Equals, which is ordinal and case-sensitive, so
      ' a change in letter case counts as a change.
      If Not Object.Equals(_status, value) Then
        ChangeTracker.RecordOriginalValue("Status", _status)
        _status = value
        OnPropertyChanged("Status")
      End If
    End Set
  End Property
  Private _status As String

  <DataMember()>
  Public Property InvoiceTransID As Nullable(Of Guid)
    Get
      Return _invoiceTransID
    End Get
    Set(value As Nullable(Of Guid))
      If Not Object.Equals(_invoiceTransID, value) Then
        ChangeTracker.RecordOriginalValue("InvoiceTransID", _invoiceTransID)
        If Not IsDeserializing Then
          ' Works like EventInterestSource: clearing tblDLInvoice here also resets InvoiceTransID
          ' to Nothing through a nested setter call, before the new value is stored.
          If tblDLInvoice IsNot Nothing AndAlso Not Object.Equals(tblDLInvoice.TransID, value) Then
            tblDLInvoice = Nothing
          End If
        End If
        _invoiceTransID = value
        OnPropertyChanged("InvoiceTransID")
      End If
    End Set
  End Property
  Private _invoiceTransID As Nullable(Of Guid)

  <DataMember()>
  Public Property Charge As Decimal
    Get
      Return _charge
    End Get
    Set(value As Decimal)
      ' Decimal equality is by value, so setting 1.00D when the field holds 1.0D counts as
      ' unchanged and records nothing.
      If Not Object.Equals(_charge, value) Then
        ChangeTracker.RecordOriginalValue("Charge", _charge)
        _charge = value
        OnPropertyChanged("Charge")
      End If
    End Set
  End Property
  Private _charge As Decimal

  <DataMember()>
  Public Property OnlineApplicationLineID As Nullable(Of Guid)
    Get
      Return _onlineApplicationLineID
    End Get
    Set(value As Nullable(Of Guid))
      If Not Object.Equals(_onlineApplicationLineID, value) Then
        ChangeTracker.RecordOriginalValue("OnlineApplicationLineID", _onlineApplicationLineID)
        If Not IsDeserializing Then
          ' Works like InvoiceTransID: clearing the line runs a fixup that sets
          ' OnlineApplicationLineID to Nothing first, and the new value is stored afterwards.
          If tblOnlineApplicationLine IsNot Nothing AndAlso Not Object.Equals(tblOnlineApplicationLine.OnlineApplicationLineID, value) Then
            tblOnlineApplicationLine = Nothing
          End If
        End If
        _onlineApplicationLineID = value
        OnPropertyChanged("OnlineApplicationLineID")
      End If
    End Set
  End Property
  Private _onlineApplicationLineID As Nullable(Of Guid)

  <DataMember()>
  Public Property Attended As Boolean
    Get
      Return _attended
    End Get
    Set(value As Boolean)
      ' Attended is a simple tracked flag; a repeated assignment of the same value is ignored.
      If Not Object.Equals(_attended, value) Then
        ChangeTracker.RecordOriginalValue("Attended", _attended)
        _attended = value
        OnPropertyChanged("Attended")
      End If
    End Set
  End Property
  Private _attended As Boolean

  <DataMember()>
  Public Property tblDLInvoice As tblDLInvoice
    Get
      Return _tblDLInvoice
    End Get
    Set(value As tblDLInvoice)
      ' ReferenceEquals is used, so replacing the invoice with a different instance that has the
      ' same TransID still runs the fixup. The field is stored before the fixup because the fixup
      ' reads Me.tblDLInvoice as the new value. The change goes through
      ' OnNavigationPropertyChanged, so the object's state is not set to Modified.
      If Not Object.ReferenceEquals(_tblDLInvoice, value) Then
        Dim previousValue As tblDLInvoice = _tblDLInvoice
        _tblDLInvoice = value
        Fixuptbl_DLInvoice(previousValue)
        OnNavigationPropertyChanged("tblDLInvoice")
      End If
    End Set
  End Property
  Private _tblDLInvoice As tblDLInvoice

  <DataMember()>
  Public Property tblEventInterestSource As tblEventInterestSource
    Get
      Return _tblEventInterestSource
    End Get
    Set(value As tblEventInterestSource)
      ' Same pattern as tblDLInvoice: store the new reference, fix up both sides and the key, then
      ' notify.
      If Not Object.ReferenceEquals(_tblEventInterestSource, value) Then
        Dim previousValue As tblEventInterestSource = _tblEventInterestSource
        _tblEventInterestSource = value
        Fixuptbl_EventInterestSource(previousValue)
        OnNavigationPropertyChanged("tblEventInterestSource")
      End If
    End Set
  End Property
  Private _tblEventInterestSource As tblEventInterestSource

  <DataMember()>
  Public Property tblEventDelegateAddOns As TrackableCollection(Of tblEventDelegateAddOn)
    Get
      ' The collection is created on first read, with the fixup handler attached, so the getter
      ' never returns Nothing and callers may add to it directly.
      If _tblEventDelegateAddOns Is Nothing Then
        _tblEventDelegateAddOns = New TrackableCollection(Of tblEventDelegateAddOn)()
        AddHandler _tblEventDelegateAddOns.CollectionChanged, AddressOf Fixuptbl_EventDelegateAddOns
      End If
      Return _tblEventDelegateAddOns
    End Get
    Set(value As TrackableCollection(Of tblEventDelegateAddOn))
      If Not Object.ReferenceEquals(_tblEventDelegateAddOns, value) Then
        ' Replacing the whole collection is refused while tracking is on, because items already in
        ' a new collection raise no CollectionChanged and would bypass the fixup and the tracker.
        If ChangeTracker.ChangeTrackingEnabled Then
          Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
        End If

        ' The handler is moved from the old collection to the new one, so only the current
        ' collection's changes reach the fixup.
        If _tblEventDelegateAddOns IsNot Nothing Then
          RemoveHandler _tblEventDelegateAddOns.CollectionChanged, AddressOf Fixuptbl_EventDelegateAddOns
        End If
        _tblEventDelegateAddOns = value
        If _tblEventDelegateAddOns IsNot Nothing Then
          AddHandler _tblEventDelegateAddOns.CollectionChanged, AddressOf Fixuptbl_EventDelegateAddOns
        End If
        OnNavigationPropertyChanged("tblEventDelegateAddOns")
      End If
    End Set
  End Property
  Private _tblEventDelegateAddOns As TrackableCollection(Of tblEventDelegateAddOn)

  <DataMember()>
  Public Property tblEventSchedule As tblEventSchedule
    Get
      Return _tblEventSchedule
    End Get
    Set(value As tblEventSchedule)
      ' Same pattern as tblDLInvoice. Because EventSchedule is a non-nullable key, clearing this
      ' reference leaves the key unchanged.
      If Not Object.ReferenceEquals(_tblEventSchedule, value) Then
        Dim previousValue As tblEventSchedule = _tblEventSchedule
        _tblEventSchedule = value
        Fixuptbl_EventSchedule(previousValue)
        OnNavigationPropertyChanged("tblEventSchedule")
      End If
    End Set
  End Property
  Private _tblEventSchedule As tblEventSchedule

  <DataMember()>
  Public Property tblPupil As tblPupil
    Get
      Return _tblPupil
    End Get
    Set(value As tblPupil)
      ' Same pattern as tblDLInvoice. Clearing the pupil leaves ContactID as it was.
      If Not Object.ReferenceEquals(_tblPupil, value) Then
        Dim previousValue As tblPupil = _tblPupil
        _tblPupil = value
        Fixuptbl_Pupil(previousValue)
        OnNavigationPropertyChanged("tblPupil")
      End If
    End Set
  End Property
  Private _tblPupil As tblPupil

  <DataMember()>
  Public Property tblDebtor As tblDebtor
    Get
      Return _tblDebtor
    End Get
    Set(value As tblDebtor)
      ' Same pattern as tblDLInvoice. Clearing the debtor leaves Payer as it was.
      If Not Object.ReferenceEquals(_tblDebtor, value) Then
        Dim previousValue As tblDebtor = _tblDebtor
        _tblDebtor = value
        Fixuptbl_Debtor(previousValue)
        OnNavigationPropertyChanged("tblDebtor")
      End If
    End Set
  End Property
  Private _tblDebtor As tblDebtor

  <DataMember()>
  Public Property tblOnlineApplicationLine As tblOnlineApplicationLine
    Get
      Return _tblOnlineApplicationLine
    End Get
    Set(value As tblOnlineApplicationLine)
      ' Same pattern as tblDLInvoice. Clearing the line resets OnlineApplicationLineID to Nothing.
      If Not Object.ReferenceEquals(_tblOnlineApplicationLine, value) Then
        Dim previousValue As tblOnlineApplicationLine = _tblOnlineApplicationLine
        _tblOnlineApplicationLine = value
        Fixuptbl_OnlineApplicationLine(previousValue)
        OnNavigationPropertyChanged("tblOnlineApplicationLine")
      End If
    End Set
  End Property
  Private _tblOnlineApplicationLine As tblOnlineApplicationLine

  ''' <summary>
  ''' The Added and Deleted states are kept, so a new row still inserts and a deleted row still
  ''' deletes. Any other state becomes Modified.
  ''' </summary>
  Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
    If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
      ChangeTracker.State = ObjectState.Modified
    End If
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
  End Sub

  ''' <summary>
  ''' Navigation changes raise the event but do not change the state; the fixups record them in
  ''' OriginalValues instead.
  ''' </summary>
  Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
  End Sub

  ''' <summary>
  ''' The event is private, so handlers can only subscribe through the INotifyPropertyChanged
  ''' interface.
  ''' </summary>
  Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

  <DataMember()>
  Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
    Get
      ' The tracker is created lazily, so every setter can call ChangeTracker without a null
      ' check.
      If _changeTracker Is Nothing Then
        _changeTracker = New ObjectChangeTracker()
        AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
      End If
      Return _changeTracker
    End Get
    Set(value As ObjectChangeTracker)
      ' The handler is moved to the new tracker, so only the assigned tracker's state changes
      ' reach this object. If Nothing is assigned, the next read creates a fresh tracker.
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
  ''' Formatters based on Serializable skip this field, while the DataContract serializer reads and
  ''' writes the tracker through the ChangeTracker DataMember property.
  ''' </summary>
  <NonSerialized>
  Private _changeTracker As ObjectChangeTracker

  Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
    ' Moving to Deleted detaches this delegate from every related entity. Each cleared reference
    ' runs its fixup, and the add-on collection is emptied.
    If e.NewState = ObjectState.Deleted Then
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
    ' This runs before any member is assigned, so every Fixup method returns early and the
    ' foreign-key setters skip their consistency checks while the stream is read.
    IsDeserializing = True
  End Sub

  <OnDeserialized()>
  Public Sub OnDeserializedMethod(context As StreamingContext)
    ' Tracking is enabled only after all members are set, so the values read from the stream are
    ' not recorded as changes.
    IsDeserializing = False
    Me.ChangeTracker.ChangeTrackingEnabled = True
  End Sub

  ''' <summary>
  ''' Each assignment goes through its property setter and fixup. Optional keys (InvoiceTransID,
  ''' EventInterestSource, OnlineApplicationLineID) are reset to Nothing, while ContactID,
  ''' EventSchedule and Payer keep their values.
  ''' </summary>
  Protected Overridable Sub ClearNavigationProperties()
    Me.tblDLInvoice = Nothing
    Me.tblEventInterestSource = Nothing
    Me.tblEventDelegateAddOns.Clear()
    Me.tblEventSchedule = Nothing
    Me.tblPupil = Nothing
    Me.tblDebtor = Nothing
    Me.tblOnlineApplicationLine = Nothing
  End Sub

  ''' <summary>
  ''' The steps are: leave the previous invoice's collection, join the new invoice's collection,
  ''' copy its key, then record the change. Passing skipKeys True keeps InvoiceTransID when the
  ''' reference is cleared; no call in this class passes True.
  ''' </summary>
  Private Sub Fixuptbl_DLInvoice(ByVal previousValue As tblDLInvoice, Optional ByVal skipKeys As Boolean = False)
    If Me.IsDeserializing Then Return
    If previousValue IsNot Nothing AndAlso previousValue.tblEventDelegates.Contains(Me) Then
      previousValue.tblEventDelegates.Remove(Me)
    End If

    If Me.tblDLInvoice IsNot Nothing Then
      If Not Me.tblDLInvoice.tblEventDelegates.Contains(Me) Then
        Me.tblDLInvoice.tblEventDelegates.Add(Me)
      End If

      ' Copying the key through the property runs the InvoiceTransID setter. Because the key now
      ' matches, that setter does not clear the reference again.
      Me.InvoiceTransID = Me.tblDLInvoice.TransID
    ElseIf Not skipKeys Then
      Me.InvoiceTransID = Nothing
    End If

    If ChangeTracker.ChangeTrackingEnabled Then
      ' If the reference has returned to the instance recorded as original, the entry is dropped
      ' because the relationship is back where it started. For example, with original A, setting B
      ' records A, and setting A again removes the entry.
      If ChangeTracker.OriginalValues.ContainsKey("tblDLInvoice") AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblDLInvoice"), Me.tblDLInvoice) Then
        ChangeTracker.OriginalValues.Remove("tblDLInvoice")
      Else
        ChangeTracker.RecordOriginalValue("tblDLInvoice", previousValue)
      End If
      ' The newly attached invoice starts tracking too, so its later edits are recorded as well.
      If Me.tblDLInvoice IsNot Nothing AndAlso Not Me.tblDLInvoice.ChangeTracker.ChangeTrackingEnabled Then
        Me.tblDLInvoice.StartTracking()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Same steps as Fixuptbl_DLInvoice, applied to the interest source and the nullable
  ''' EventInterestSource key.
  ''' </summary>
  Private Sub Fixuptbl_EventInterestSource(ByVal previousValue As tblEventInterestSource, Optional ByVal skipKeys As Boolean = False)
    If Me.IsDeserializing Then Return
    If previousValue IsNot Nothing AndAlso previousValue.tblEventDelegates.Contains(Me) Then
      previousValue.tblEventDelegates.Remove(Me)
    End If

    If Me.tblEventInterestSource IsNot Nothing Then
      If Not Me.tblEventInterestSource.tblEventDelegates.Contains(Me) Then
        Me.tblEventInterestSource.tblEventDelegates.Add(Me)
      End If

      Me.EventInterestSource = Me.tblEventInterestSource.EventInterestSource
    ElseIf Not skipKeys Then
      Me.EventInterestSource = Nothing
    End If

    If ChangeTracker.ChangeTrackingEnabled Then
      If ChangeTracker.OriginalValues.ContainsKey("tblEventInterestSource") AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblEventInterestSource"), Me.tblEventInterestSource) Then
        ChangeTracker.OriginalValues.Remove("tblEventInterestSource")
      Else
        ChangeTracker.RecordOriginalValue("tblEventInterestSource", previousValue)
      End If
      If Me.tblEventInterestSource IsNot Nothing AndAlso Not Me.tblEventInterestSource.ChangeTracker.ChangeTrackingEnabled Then
        Me.tblEventInterestSource.StartTracking()
      End If
    End If
  End Sub

  ''' <summary>
  ''' This has no skipKeys parameter and no reset branch, because EventSchedule cannot hold Nothing.
  ''' </summary>
  Private Sub Fixuptbl_EventSchedule(ByVal previousValue As tblEventSchedule)
    If Me.IsDeserializing Then Return
    If previousValue IsNot Nothing AndAlso previousValue.tblEventDelegates.Contains(Me) Then
      previousValue.tblEventDelegates.Remove(Me)
    End If

    If Me.tblEventSchedule IsNot Nothing Then
      If Not Me.tblEventSchedule.tblEventDelegates.Contains(Me) Then
        Me.tblEventSchedule.tblEventDelegates.Add(Me)
      End If

      Me.EventSchedule = Me.tblEventSchedule.EventSchedule
    End If

    If ChangeTracker.ChangeTrackingEnabled Then
      If ChangeTracker.OriginalValues.ContainsKey("tblEventSchedule") AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblEventSchedule"), Me.tblEventSchedule) Then
        ChangeTracker.OriginalValues.Remove("tblEventSchedule")
      Else
        ChangeTracker.RecordOriginalValue("tblEventSchedule", previousValue)
      End If
      If Me.tblEventSchedule IsNot Nothing AndAlso Not Me.tblEventSchedule.ChangeTracker.ChangeTrackingEnabled Then
        Me.tblEventSchedule.StartTracking()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Same as Fixuptbl_EventSchedule, with PupilID copied into ContactID.
  ''' </summary>
  Private Sub Fixuptbl_Pupil(ByVal previousValue As tblPupil)
    If Me.IsDeserializing Then Return
    If previousValue IsNot Nothing AndAlso previousValue.tblEventDelegates.Contains(Me) Then
      previousValue.tblEventDelegates.Remove(Me)
    End If

    If Me.tblPupil IsNot Nothing Then
      If Not Me.tblPupil.tblEventDelegates.Contains(Me) Then
        Me.tblPupil.tblEventDelegates.Add(Me)
      End If

      Me.ContactID = Me.tblPupil.PupilID
    End If

    If ChangeTracker.ChangeTrackingEnabled Then
      If ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblPupil"), Me.tblPupil) Then
        ChangeTracker.OriginalValues.Remove("tblPupil")
      Else
        ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
      End If
      If Me.tblPupil IsNot Nothing AndAlso Not Me.tblPupil.ChangeTracker.ChangeTrackingEnabled Then
        Me.tblPupil.StartTracking()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Same as Fixuptbl_EventSchedule, with the debtor's Debtor key copied into Payer.
  ''' </summary>
  Private Sub Fixuptbl_Debtor(ByVal previousValue As tblDebtor)
    If Me.IsDeserializing Then Return
    If previousValue IsNot Nothing AndAlso previousValue.tblEventDelegates.Contains(Me) Then
      previousValue.tblEventDelegates.Remove(Me)
    End If

    If Me.tblDebtor IsNot Nothing Then
      If Not Me.tblDebtor.tblEventDelegates.Contains(Me) Then
        Me.tblDebtor.tblEventDelegates.Add(Me)
      End If

      Me.Payer = Me.tblDebtor.Debtor
    End If

    If ChangeTracker.ChangeTrackingEnabled Then
      If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblDebtor"), Me.tblDebtor) Then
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
  ''' Same steps as Fixuptbl_DLInvoice, applied to the application line and its nullable key.
  ''' </summary>
  Private Sub Fixuptbl_OnlineApplicationLine(ByVal previousValue As tblOnlineApplicationLine, Optional ByVal skipKeys As Boolean = False)
    If Me.IsDeserializing Then Return
    If previousValue IsNot Nothing AndAlso previousValue.tblEventDelegates.Contains(Me) Then
      previousValue.tblEventDelegates.Remove(Me)
    End If

    If Me.tblOnlineApplicationLine IsNot Nothing Then
      If Not Me.tblOnlineApplicationLine.tblEventDelegates.Contains(Me) Then
        Me.tblOnlineApplicationLine.tblEventDelegates.Add(Me)
      End If

      Me.OnlineApplicationLineID = Me.tblOnlineApplicationLine.OnlineApplicationLineID
    ElseIf Not skipKeys Then
      Me.OnlineApplicationLineID = Nothing
    End If

    If ChangeTracker.ChangeTrackingEnabled Then
      If ChangeTracker.OriginalValues.ContainsKey("tblOnlineApplicationLine") AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblOnlineApplicationLine"), Me.tblOnlineApplicationLine) Then
        ChangeTracker.OriginalValues.Remove("tblOnlineApplicationLine")
      Else
        ChangeTracker.RecordOriginalValue("tblOnlineApplicationLine", previousValue)
      End If
      If Me.tblOnlineApplicationLine IsNot Nothing AndAlso Not Me.tblOnlineApplicationLine.ChangeTracker.ChangeTrackingEnabled Then
        Me.tblOnlineApplicationLine.StartTracking()
      End If
    End If
  End Sub

  ''' <summary>
  ''' This fires for changes in the add-on collection. New items get their back-reference set to
  ''' this delegate and, under tracking, start tracking and are recorded as additions.
  ''' </summary>
  Private Sub Fixuptbl_EventDelegateAddOns(sender As Object, e As NotifyCollectionChangedEventArgs)
    If Me.IsDeserializing Then Return
    If e.NewItems IsNot Nothing Then
      For Each newItem As tblEventDelegateAddOn In e.NewItems
        newItem.tblEventDelegate = Me
        If ChangeTracker.ChangeTrackingEnabled Then
          If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
            newItem.StartTracking()
          End If
          ChangeTracker.RecordAdditionToCollectionProperties("tblEventDelegateAddOns", newItem)
        End If
      Next
    End If
    If e.OldItems IsNot Nothing Then
      For Each oldItem As tblEventDelegateAddOn In e.OldItems
        ' The back-reference is cleared only if it still points here, so an add-on that was moved
        ' to another delegate keeps its new owner.
        If Object.ReferenceEquals(oldItem.tblEventDelegate, Me) Then
          oldItem.tblEventDelegate = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
          ' Removals are recorded only while tracking is enabled, which matches how additions are
          ' handled above.
          ChangeTracker.RecordRemovalFromCollectionProperties("tblEventDelegateAddOns", oldItem)
        End If
      Next
    End If
  End Sub

End Class
End Namespace
