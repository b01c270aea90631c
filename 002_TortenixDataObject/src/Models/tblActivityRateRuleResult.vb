' Holds one activity-rate rule result as a change-tracked entity that links to a billing period,
' an invoice, an activity rate and a pupil. Each scalar setter ignores unchanged values, passes
' the old value to the ObjectChangeTracker and raises PropertyChanged, which also moves the
' tracker state to Modified. Navigation setters and their Fixup methods keep both sides of each
' link in step: the parent's tblActivityRateRuleResults collection and the matching foreign-key
' Guid. Deserialization hooks suspend that fixup while the serializer rebuilds the graph and then
' switch tracking on. A change to the Deleted state detaches all four parents.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models

    ''' <summary>
    ''' IsReference:=True lets DataContractSerializer write a shared object once and restore cycles,
    ''' such as a parent's collection holding this result while the result points back at that
    ''' parent. The KnownType list names the related entity types that may appear in the serialized
    ''' graph.
    ''' </summary>
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblBillingPeriod))> _
    <KnownType(GetType(tblDLInvoice))> _
    <KnownType(GetType(tblActivityRate))> _
    <KnownType(GetType(tblPupil))> _
    Public Class tblActivityRateRuleResult
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        #Region "Primitive Properties"

        ''' <summary>
        ''' Returns the ActivityRateRuleResult Guid, so the entity key is the same value that the
        ''' key property's setter guards.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me.ActivityRateRuleResult
        End Function

        ''' <summary>
        ''' Fixed display label, the same for every instance.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Activity Rate Rule Result"
        End Function

        ''' <summary>
        ''' Lists the seven non-key scalar properties in declaration order; the key
        ''' ActivityRateRuleResult is left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim SelectionList As New List(Of String)
            SelectionList.Add("BillingPeriod")
            SelectionList.Add("RecordType")
            SelectionList.Add("RecordID")
            SelectionList.Add("PupilId")
            SelectionList.Add("ActivityRateShortDsc")
            SelectionList.Add("ActivityRate")
            SelectionList.Add("InvoiceId")
            Return SelectionList
        End Function

        ''' <summary>
        ''' Maps a foreign-key property name to its parent entity type, matching without regard to
        ''' case through ToLower: "InvoiceId" and "invoiceid" both give tblDLInvoice. RecordType,
        ''' RecordID, ActivityRateShortDsc and any unknown name return Nothing, and a Nothing
        ''' argument throws NullReferenceException.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower

                Case "billingperiod"
                    Return GetType(Tortenix.DataObject.Models.tblBillingPeriod)
                Case "invoiceid"
                    Return GetType(Tortenix.DataObject.Models.tblDLInvoice)
                Case "activityrate"
                    Return GetType(Tortenix.DataObject.Models.tblActivityRate)
                Case "pupilid"
                    Return GetType(Tortenix.DataObject.Models.tblPupil)

                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Matches the name of the tblActivityRateRuleResults collection that each parent holds and
        ''' that the Fixup methods add this result to.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblActivityRateRuleResults"
        End Function

        ''' <summary>
        ''' Returns False for any entity and changes nothing, as this entity holds no child
        ''' collections; a Nothing argument still throws at GetType.
        ''' </summary>
        Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Dim typeOfEntity = Entity.GetType()

            Return False
        End Function

        ''' <summary>
        ''' Like AddEntityToCollection, reports False for every entity.
        ''' </summary>
        Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim typeOfEntity = Entity.GetType()

            Return False
        End Function

        ''' <summary>
        ''' Deep-copies by writing this object to a memory stream and reading it back; rewinding to
        ''' position 0 is needed, or ReadObject would start at the end of the stream. Because the
        ''' navigation properties and ChangeTracker are data members, the copy carries its related
        ''' parents and its tracker. OnDeserializedMethod runs on the copy and leaves tracking
        ''' enabled.
        ''' </summary>
        Public Overloads Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer = New DataContractSerializer(GetType(tblActivityRateRuleResult))
            Using ms As New MemoryStream()
                serializer.WriteObject(ms, Me)
                ms.Position = 0
                Return CType(serializer.ReadObject(ms), tblActivityRateRuleResult)
            End Using
        End Function

        ''' <summary>
        ''' Key property: once tracking is enabled it may change only while the state is Added, and
        ''' a different value otherwise throws InvalidOperationException. Assigning the current
        ''' value does nothing and never throws. No original value is recorded for the key.
        ''' </summary>
        <DataMember()> _
        Public Property ActivityRateRuleResult As Guid
            Get
                Return _ActivityRateRuleResult
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_ActivityRateRuleResult, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'ActivityRateRuleResult' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _ActivityRateRuleResult = value
                    OnPropertyChanged("ActivityRateRuleResult")
                End If
            End Set
        End Property
        Private _ActivityRateRuleResult As Guid

        <DataMember()> _
        Public Property BillingPeriod As Guid
            Get
                Return _BillingPeriod
            End Get
            Set(ByVal value As Guid)
                ' When the new key differs from the attached tblBillingPeriod's key, the
                ' navigation property is dropped so object and key cannot disagree. Dropping it
                ' runs FixuptblBillingPeriod, which removes this result from the old period's
                ' collection. The check is skipped while deserializing, so the order in which the
                ' serializer restores members cannot detach a parent.
                If Not Object.Equals(_BillingPeriod, value) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriod", _BillingPeriod)
                    If Not IsDeserializing Then
                        If tblBillingPeriod IsNot Nothing AndAlso Not Object.Equals(tblBillingPeriod.BillingPeriod, value) Then
                            tblBillingPeriod = Nothing
                        End If
                    End If
                    _BillingPeriod = value
                    OnPropertyChanged("BillingPeriod")
                End If
            End Set
        End Property
        Private _BillingPeriod As Guid

        <DataMember()> _
        Public Property RecordType As Byte
            Get
                Return _RecordType
            End Get
            Set(ByVal value As Byte)
                ' Plain tracked value with no related entity: the old value is recorded, then the
                ' new value is stored and announced.
                If Not Object.Equals(_RecordType, value) Then
                    ChangeTracker.RecordOriginalValue("RecordType", _RecordType)
                    _RecordType = value
                    OnPropertyChanged("RecordType")
                End If
            End Set
        End Property
        Private _RecordType As Byte

        <DataMember()> _
        Public Property RecordID As Guid
            Get
                Return _RecordID
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_RecordID, value) Then
                    ChangeTracker.RecordOriginalValue("RecordID", _RecordID)
                    _RecordID = value
                    OnPropertyChanged("RecordID")
                End If
            End Set
        End Property
        Private _RecordID As Guid

        <DataMember()> _
        Public Property PupilId As Guid
            Get
                Return _PupilId
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_PupilId, value) Then
                    ChangeTracker.RecordOriginalValue("PupilId", _PupilId)
                    If Not IsDeserializing Then
                        ' Same rule as BillingPeriod: a key that differs from the attached
                        ' tblPupil's PupilID detaches that pupil first.
                        If tblPupil IsNot Nothing AndAlso Not Object.Equals(tblPupil.PupilID, value) Then
                            tblPupil = Nothing
                        End If
                    End If
                    _PupilId = value
                    OnPropertyChanged("PupilId")
                End If
            End Set
        End Property
        Private _PupilId As Guid

        <DataMember()> _
        Public Property ActivityRateShortDsc As String
            Get
                Return _ActivityRateShortDsc
            End Get
            Set(ByVal value As String)
                ' Object.Equals compares string content, so assigning equal text built elsewhere
                ' records and raises nothing.
                If Not Object.Equals(_ActivityRateShortDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRateShortDsc", _ActivityRateShortDsc)
                    _ActivityRateShortDsc = value
                    OnPropertyChanged("ActivityRateShortDsc")
                End If
            End Set
        End Property
        Private _ActivityRateShortDsc As String

        <DataMember()> _
        Public Property ActivityRate As Nullable(Of Guid)
            Get
                Return _ActivityRate
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If Not Object.Equals(_ActivityRate, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRate", _ActivityRate)
                    ' Dropping a non-matching tblActivityRate runs FixuptblActivityRate. Because
                    ' the key is nullable and an old key with a value is present, that fixup sets
                    ' ActivityRate to Nothing through this same setter before the outer call
                    ' stores value. Listeners therefore see a change to Nothing followed by the
                    ' change to value.
                    If Not IsDeserializing Then
                        If tblActivityRate IsNot Nothing AndAlso Not Object.Equals(tblActivityRate.ActivityRate, value) Then
                            tblActivityRate = Nothing
                        End If
                    End If
                    _ActivityRate = value
                    OnPropertyChanged("ActivityRate")
                End If
            End Set
        End Property
        Private _ActivityRate As Nullable(Of Guid)

        <DataMember()> _
        Public Property InvoiceId As Nullable(Of Guid)
            Get
                Return _InvoiceId
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If Not Object.Equals(_InvoiceId, value) Then
                    ChangeTracker.RecordOriginalValue("InvoiceId", _InvoiceId)
                    ' Works like ActivityRate, with the invoice's key read from TransID: a
                    ' non-matching tblDLInvoice is dropped, FixuptblDLInvoice clears InvoiceId,
                    ' and this call then stores value.
                    If Not IsDeserializing Then
                        If tblDLInvoice IsNot Nothing AndAlso Not Object.Equals(tblDLInvoice.TransID, value) Then
                            tblDLInvoice = Nothing
                        End If
                    End If
                    _InvoiceId = value
                    OnPropertyChanged("InvoiceId")
                End If
            End Set
        End Property
        Private _InvoiceId As Nullable(Of Guid)

        #End Region
        #Region "Navigation Properties"

        <DataMember()> _
        Public Property tblBillingPeriod As tblBillingPeriod
            Get
                Return _tblBillingPeriod
            End Get
            Set(ByVal value As tblBillingPeriod)
                ' Compares by reference, so assigning a different object with the same key still
                ' runs fixup. The field is stored before FixuptblBillingPeriod runs because the
                ' fixup reads the new parent through the property.
                If _tblBillingPeriod IsNot value Then
                    Dim previousValue As tblBillingPeriod = _tblBillingPeriod
                    _tblBillingPeriod = value
                    FixuptblBillingPeriod(previousValue)
                    OnNavigationPropertyChanged("tblBillingPeriod")
                End If
            End Set
        End Property
        Private _tblBillingPeriod As tblBillingPeriod

        <DataMember()> _
        Public Property tblDLInvoice As tblDLInvoice
            Get
                Return _tblDLInvoice
            End Get
            Set(ByVal value As tblDLInvoice)
                ' Same order as tblBillingPeriod: store, fix up both sides using the previous
                ' value, then notify. Only PropertyChanged is raised here; the tracker state
                ' changes through the key update inside the fixup.
                If _tblDLInvoice IsNot value Then
                    Dim previousValue As tblDLInvoice = _tblDLInvoice
                    _tblDLInvoice = value
                    FixuptblDLInvoice(previousValue)
                    OnNavigationPropertyChanged("tblDLInvoice")
                End If
            End Set
        End Property
        Private _tblDLInvoice As tblDLInvoice

        <DataMember()> _
        Public Property tblActivityRate As tblActivityRate
            Get
                Return _tblActivityRate
            End Get
            Set(ByVal value As tblActivityRate)
                ' Same store, fixup, notify order as the other navigation setters.
                If _tblActivityRate IsNot value Then
                    Dim previousValue As tblActivityRate = _tblActivityRate
                    _tblActivityRate = value
                    FixuptblActivityRate(previousValue)
                    OnNavigationPropertyChanged("tblActivityRate")
                End If
            End Set
        End Property
        Private _tblActivityRate As tblActivityRate

        <DataMember()> _
        Public Property tblPupil As tblPupil
            Get
                Return _tblPupil
            End Get
            Set(ByVal value As tblPupil)
                ' Same store, fixup, notify order as the other navigation setters.
                If _tblPupil IsNot value Then
                    Dim previousValue As tblPupil = _tblPupil
                    _tblPupil = value
                    FixuptblPupil(previousValue)
                    OnNavigationPropertyChanged("tblPupil")
                End If
            End Set
        End Property
        Private _tblPupil As tblPupil

        #End Region
        #Region "Property Changed"

        ''' <summary>
        ''' Sets any state other than Added or Deleted to Modified, doing so whether or not
        ''' ChangeTrackingEnabled is on, then raises PropertyChanged.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises the event without touching the tracker state.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Private, but it implements INotifyPropertyChanged.PropertyChanged, so handlers can
        ''' attach only through the interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        #End Region
        #Region "ChangeTracking"

        <DataMember()> _
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first read, so reading never returns Nothing, and every tracker this
                ' entity holds gets HandleObjectStateChanging attached.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The old tracker is unhooked first so its state changes no longer clear this
                ' entity's links. Setting Nothing leaves the field empty until the next read
                ' creates a fresh tracker.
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
        ''' Excluded from field-based serialization; DataContractSerializer carries the tracker
        ''' through the ChangeTracker data member instead.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' When the tracker reports a change to Deleted, all four navigation properties are
        ''' cleared, which detaches this result from each parent's collection. BillingPeriod and
        ''' PupilId keep their Guids, while InvoiceId and ActivityRate become Nothing.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between OnDeserializingMethod and OnDeserializedMethod. The foreign-key
        ''' setters and Fixup methods check it, so the serializer can restore keys and links without
        ''' triggering detach and re-link.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' After the graph is restored, fixup resumes and tracking is switched on, so a
        ''' deserialized or cloned entity starts out tracking changes.
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each assignment goes through a navigation setter and its Fixup method. Clearing here
        ''' therefore also removes this result from the parents' collections and records the old
        ''' parents.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblBillingPeriod = Nothing
            tblDLInvoice = Nothing
            tblActivityRate = Nothing
            tblPupil = Nothing
        End Sub

        #End Region
        #Region "Association Fixup"

        ''' <summary>
        ''' Runs after tblBillingPeriod changes. It removes this result from the previous period's
        ''' collection, adds it to the new one if missing, and copies the new period's key into
        ''' BillingPeriod. With Nothing as the new value, the non-nullable BillingPeriod Guid is
        ''' left as it was.
        ''' </summary>
        Private Sub FixuptblBillingPeriod(previousValue As tblBillingPeriod)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblActivityRateRuleResults.Contains(Me) Then
                previousValue.tblActivityRateRuleResults.Remove(Me)
            End If

            If tblBillingPeriod IsNot Nothing Then
                If Not tblBillingPeriod.tblActivityRateRuleResults.Contains(Me) Then
                    tblBillingPeriod.tblActivityRateRuleResults.Add(Me)
                End If

                BillingPeriod = tblBillingPeriod.BillingPeriod
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Setting the link back to the object already stored as the original undoes the
                ' change, so that entry is removed instead of being recorded again; otherwise
                ' previousValue is recorded. Example: A→B records A, then B→A finds A stored and
                ' removes the entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblBillingPeriod") AndAlso (ChangeTracker.OriginalValues("tblBillingPeriod") Is tblBillingPeriod) Then
                    ChangeTracker.OriginalValues.Remove("tblBillingPeriod")
                Else
                    ChangeTracker.RecordOriginalValue("tblBillingPeriod", previousValue)
                End If
                ' StartTracking is called on a new parent whose tracking is off, so parent and
                ' child track together.
                If tblBillingPeriod IsNot Nothing AndAlso Not tblBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                    tblBillingPeriod.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingPeriod, except that InvoiceId is nullable: with no invoice
        ''' attached it is set to Nothing unless skipKeys is True. The key copied in is the
        ''' invoice's TransID.
        ''' </summary>
        Private Sub FixuptblDLInvoice(previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblActivityRateRuleResults.Contains(Me) Then
                previousValue.tblActivityRateRuleResults.Remove(Me)
            End If

            If tblDLInvoice IsNot Nothing Then
                If Not tblDLInvoice.tblActivityRateRuleResults.Contains(Me) Then
                    tblDLInvoice.tblActivityRateRuleResults.Add(Me)
                End If

                InvoiceId = tblDLInvoice.TransID
            ElseIf Not skipKeys Then
                InvoiceId = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDLInvoice") AndAlso (ChangeTracker.OriginalValues("tblDLInvoice") Is tblDLInvoice) Then
                    ChangeTracker.OriginalValues.Remove("tblDLInvoice")
                Else
                    ChangeTracker.RecordOriginalValue("tblDLInvoice", previousValue)
                End If
                If tblDLInvoice IsNot Nothing AndAlso Not tblDLInvoice.ChangeTracker.ChangeTrackingEnabled Then
                    tblDLInvoice.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblDLInvoice for the activity rate: its ActivityRate key is copied
        ''' in, or ActivityRate is set to Nothing when detached and skipKeys is False.
        ''' </summary>
        Private Sub FixuptblActivityRate(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblActivityRateRuleResults.Contains(Me) Then
                previousValue.tblActivityRateRuleResults.Remove(Me)
            End If

            If tblActivityRate IsNot Nothing Then
                If Not tblActivityRate.tblActivityRateRuleResults.Contains(Me) Then
                    tblActivityRate.tblActivityRateRuleResults.Add(Me)
                End If

                ActivityRate = tblActivityRate.ActivityRate
            ElseIf Not skipKeys Then
                ActivityRate = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso (ChangeTracker.OriginalValues("tblActivityRate") Is tblActivityRate) Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRate")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
                End If
                If tblActivityRate IsNot Nothing AndAlso Not tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                    tblActivityRate.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingPeriod, with PupilID as the copied key; detaching leaves
        ''' PupilId unchanged.
        ''' </summary>
        Private Sub FixuptblPupil(previousValue As tblPupil)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblActivityRateRuleResults.Contains(Me) Then
                previousValue.tblActivityRateRuleResults.Remove(Me)
            End If

            If tblPupil IsNot Nothing Then
                If Not tblPupil.tblActivityRateRuleResults.Contains(Me) Then
                    tblPupil.tblActivityRateRuleResults.Add(Me)
                End If

                PupilId = tblPupil.PupilID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso (ChangeTracker.OriginalValues("tblPupil") Is tblPupil) Then
                    ChangeTracker.OriginalValues.Remove("tblPupil")
                Else
                    ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
                End If
                If tblPupil IsNot Nothing AndAlso Not tblPupil.ChangeTracker.ChangeTrackingEnabled Then
                    tblPupil.StartTracking()
                End If
            End If
        End Sub

        #End Region
    End Class
End Namespace
