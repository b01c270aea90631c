' Holds one subsidy record as a self-tracking entity: six scalar values plus six child collections
' (tblDiaryPupils through tblPupilBillingPeriods) whose items refer back to it through tblSubsidy.
' Each scalar setter compares against the stored value, logs the previous value on the
' ChangeTracker, then raises PropertyChanged, which also moves a non-Added, non-Deleted object to
' Modified. Each child collection is created on first read and wired to a fixup handler that sets
' or clears the child's back-reference and, once tracking is on, records additions and removals.
' Deserialization suppresses those fixups until it finishes and then switches tracking on, which
' is also how Clone produces its copy.
Imports System.Web
Imports System.Data.Entity
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.ServiceModel.Configuration
Imports Newtonsoft.Json.JsonConvert
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject.Models.tblPupil

Namespace Models
    ''' <summary>
    ''' IsReference lets the data-contract serializer keep shared references and the cycle formed by
    ''' each child's tblSubsidy pointing back here, and the KnownType list names the six child types
    ''' held in the navigation collections so they can be written and read.
    ''' </summary>
    <Serializable>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblDiaryPupil))>
    <KnownType(GetType(tblPupilApplication))>
    <KnownType(GetType(tblPupilTuition))>
    <KnownType(GetType(tblResourceApplication))>
    <KnownType(GetType(tblPupilWaitingList))>
    <KnownType(GetType(tblPupilBillingPeriod))>
    Public Class tblSubsidy
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Primary key, changeable through the Subsidy setter only while tracking is off or the
        ''' object is in the Added state.
        ''' </summary>
        Private _subsidy As Guid
        ''' <summary>
        ''' Backing fields for the tracked scalar properties; write them only through their
        ''' properties, otherwise no original value is recorded and the state does not become
        ''' Modified.
        ''' </summary>
        Private _subsidyDsc As String
        Private _subsidyType As String
        Private _subsidyValue As Decimal
        Private _subsidyApplied As String
        Private _noOfTerms As Byte
        Private _archive As Boolean
        ''' <summary>
        ''' Each collection field stays Nothing until its navigation getter first runs, which
        ''' creates it and attaches the matching fixup handler at the same moment.
        ''' </summary>
        Private _tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)
        Private _tblPupilApplications As TrackableCollection(Of tblPupilApplication)
        Private _tblPupilTuitions As TrackableCollection(Of tblPupilTuition)
        Private _tblResourceApplications As TrackableCollection(Of tblResourceApplication)
        Private _tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)
        Private _tblPupilBillingPeriods As TrackableCollection(Of tblPupilBillingPeriod)
        ''' <summary>
        ''' NonSerialized keeps the tracker out of binary serialization, while the ChangeTracker
        ''' property is itself a DataMember, so the data-contract path used by Clone does carry it.
        ''' </summary>
        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker
        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks; every fixup handler
        ''' returns early while it is set.
        ''' </summary>
        Private _isDeserializing As Boolean

#Region "IRecordCard"
        ''' <summary>
        ''' Display text follows SubsidyDsc, so it changes whenever that property does.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return Me.SubsidyDsc
            End Get
        End Property

        ''' <summary>
        ''' Returns the same Guid as EntityKey.
        ''' </summary>
        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.Subsidy
            End Get
        End Property

        ''' <summary>
        ''' Must match the key property's name; GetRecordKey returns the same literal, so renaming
        ''' the key means changing both.
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "Subsidy"
            End Get
        End Property

        ''' <summary>
        ''' Goes through the Archive property, so the old flag is recorded and the object becomes
        ''' Modified only when the value really changes; passing the current value does nothing.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function

        ''' <summary>
        ''' Deletion is handed to MarkAsDeleted; if that moves the tracker to Deleted,
        ''' HandleObjectStateChanging empties every navigation collection.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub
#End Region
        ''' <summary>
        ''' Every new instance gets a fresh Guid key and fixed defaults: SubsidyType "P",
        ''' SubsidyValue 1, SubsidyApplied "T" and NoOfTerms 1. Each assignment runs through its
        ''' property setter, so the first one creates the ChangeTracker lazily, and the key
        ''' assignment passes the guard only while tracking is disabled or the state is Added.
        ''' </summary>
        Public Sub New()
            Me.Subsidy = Guid.NewGuid
            Me.SubsidyDsc = ""
            Me.SubsidyType = "P"
            Me.SubsidyValue = 1
            Me.SubsidyApplied = "T"
            Me.NoOfTerms = 1
        End Sub

        ''' <summary>
        ''' _Subsidy and _subsidy are the same field, since Visual Basic identifiers are
        ''' case-insensitive.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _Subsidy
        End Function

        ''' <summary>
        ''' Key column name, the same literal as RecordCardIDColumnName.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

            Return "Subsidy"

        End Function

        ''' <summary>
        ''' Lists the editable scalar properties; the key Subsidy and all six navigation collections
        ''' are left out. A new list is built on every call, so a caller may change it without
        ''' affecting later calls.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim Return_ As New List(Of String)

            Return_.Add("SubsidyDsc")
            Return_.Add("SubsidyType")
            Return_.Add("SubsidyValue")
            Return_.Add("SubsidyApplied")
            Return_.Add("NoOfTerms")


            Return_.Add("Archive")

            Return Return_

        End Function


        ''' <summary>
        ''' No foreign-key property is mapped, so the Select falls straight to Case Else and returns
        ''' Nothing for every name. ToLower runs first, so a Nothing argument raises
        ''' NullReferenceException before the Select is reached.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim nKey As String = ForeignKeyPropertyName.ToLower
            Select Case nKey
                Case Else
                    Return Nothing
            End Select
        End Function


        ''' <summary>
        ''' Overload to return the plural formation of this Entities name   
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function


        ''' <summary>
        ''' Routes a child to its collection by exact runtime type: Is compares Type objects, so a
        ''' subclass of a child type falls to the Else branch and returns False. Adding goes through
        ''' the getter, which creates the collection if needed and attaches the fixup handler that
        ''' sets the child's back-reference. A Nothing argument throws on GetType.
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim eType As Type = Entity.GetType
            If eType Is GetType(tblDiaryPupil) Then
                Me.tblDiaryPupils.Add(DirectCast(Entity, tblDiaryPupil))
                Return True
            ElseIf eType Is GetType(tblPupilApplication) Then
                Me.tblPupilApplications.Add(DirectCast(Entity, tblPupilApplication))
                Return True
            ElseIf eType Is GetType(tblPupilTuition) Then
                Me.tblPupilTuitions.Add(DirectCast(Entity, tblPupilTuition))
                Return True
            ElseIf eType Is GetType(tblResourceApplication) Then
                Me.tblResourceApplications.Add(DirectCast(Entity, tblResourceApplication))
                Return True
            ElseIf eType Is GetType(tblPupilWaitingList) Then
                Me.tblPupilWaitingLists.Add(DirectCast(Entity, tblPupilWaitingList))
                Return True
            ElseIf eType Is GetType(tblPupilBillingPeriod) Then
                Me.tblPupilBillingPeriods.Add(DirectCast(Entity, tblPupilBillingPeriod))
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns True whenever the type matches, whether or not the item was in the collection,
        ''' because the result of Remove is discarded; False is returned only for a type not listed
        ''' here. The fixup handler clears the child's back-reference if it still points at this
        ''' object.
        ''' </summary>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim eType As Type = Entity.GetType
            If eType Is GetType(tblDiaryPupil) Then
                Me.tblDiaryPupils.Remove(DirectCast(Entity, tblDiaryPupil))
                Return True
            ElseIf eType Is GetType(tblPupilApplication) Then
                Me.tblPupilApplications.Remove(DirectCast(Entity, tblPupilApplication))
                Return True
            ElseIf eType Is GetType(tblPupilTuition) Then
                Me.tblPupilTuitions.Remove(DirectCast(Entity, tblPupilTuition))
                Return True
            ElseIf eType Is GetType(tblResourceApplication) Then
                Me.tblResourceApplications.Remove(DirectCast(Entity, tblResourceApplication))
                Return True
            ElseIf eType Is GetType(tblPupilWaitingList) Then
                Me.tblPupilWaitingLists.Remove(DirectCast(Entity, tblPupilWaitingList))
                Return True
            ElseIf eType Is GetType(tblPupilBillingPeriod) Then
                Me.tblPupilBillingPeriods.Remove(DirectCast(Entity, tblPupilBillingPeriod))
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Clone Returns a clone of this entity
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            ' Deep copy by a round trip through the data-contract serializer: every DataMember
            ' property, the ChangeTracker and all loaded child collections among them, is copied,
            ' and the copy keeps the same Subsidy Guid. Reading back fires OnDeserializing and
            ' OnDeserialized on the copy, so fixups are skipped during the read and the copy ends
            ' with tracking enabled.
            Dim oSerializer As New DataContractSerializer(GetType(tblSubsidy))

            Using stream As New IO.MemoryStream
                ' Serialize object to byte stream
                oSerializer.WriteObject(stream, Me)
                ' Set stream position to zero to read from stream
                stream.Position = 0
                ' The cast result is a separate object graph; the original and its children are
                ' left as they were.
                Return DirectCast(oSerializer.ReadObject(stream), tblSubsidy)
            End Using
        End Function

#Region "Primitive Properties"
        <DataMember>
        Public Property Subsidy As Guid
            Get
                Return _subsidy
            End Get
            Set(value As Guid)
                ' Object.Equals on the boxed Guids compares values, so assigning the current key
                ' is a no-op and raises no event.
                If Not Object.Equals(_subsidy, value) Then
                    ' With tracking enabled, the key can change only while the object is Added.
                    ' Unlike the other setters, this one records no original value for the key.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'Subsidy' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _subsidy = value
                    OnPropertyChanged("Subsidy")
                End If
            End Set
        End Property

        <DataMember>
        Public Property SubsidyDsc As String
            Get
                Return _subsidyDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_subsidyDsc, value) Then
                    ' The original value is logged before the field is overwritten; swapping these
                    ' two lines would record the new value as the original.
                    ChangeTracker.RecordOriginalValue("SubsidyDsc", _subsidyDsc)
                    _subsidyDsc = value
                    OnPropertyChanged("SubsidyDsc")
                End If
            End Set
        End Property

        <DataMember>
        Public Property SubsidyType As String
            Get
                Return _subsidyType
            End Get
            Set(value As String)
                ' Object.Equals compares strings by content, case-sensitively, so changing "P" to
                ' "p" counts as a change and is recorded.
                If Not Object.Equals(_subsidyType, value) Then
                    ChangeTracker.RecordOriginalValue("SubsidyType", _subsidyType)
                    _subsidyType = value
                    OnPropertyChanged("SubsidyType")
                End If
            End Set
        End Property

        <DataMember>
        Public Property SubsidyValue As Decimal
            Get
                Return _subsidyValue
            End Get
            Set(value As Decimal)
                ' The boxed Decimal comparison is by value, so changing 1 to 1.00 counts as equal:
                ' nothing is recorded, no event is raised and the state stays as it was.
                If Not Object.Equals(_subsidyValue, value) Then
                    ChangeTracker.RecordOriginalValue("SubsidyValue", _subsidyValue)
                    _subsidyValue = value
                    OnPropertyChanged("SubsidyValue")
                End If
            End Set
        End Property

        <DataMember>
        Public Property SubsidyApplied As String
            Get
                Return _subsidyApplied
            End Get
            Set(value As String)
                If Not Object.Equals(_subsidyApplied, value) Then
                    ChangeTracker.RecordOriginalValue("SubsidyApplied", _subsidyApplied)
                    _subsidyApplied = value
                    OnPropertyChanged("SubsidyApplied")
                End If
            End Set
        End Property

        <DataMember>
        Public Property NoOfTerms As Byte
            Get
                Return _noOfTerms
            End Get
            Set(value As Byte)
                ' NoOfTerms is a Byte, so it only holds 0 to 255; the constructor starts it at 1.
                If Not Object.Equals(_noOfTerms, value) Then
                    ChangeTracker.RecordOriginalValue("NoOfTerms", _noOfTerms)
                    _noOfTerms = value
                    OnPropertyChanged("NoOfTerms")
                End If
            End Set
        End Property

        <DataMember>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                ' Also reached through SetArchive and GetArchive of the record-card interface, so
                ' both paths record and notify alike.
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
#End Region

#Region "Navigation Properties"
        ''' <summary>
        ''' All six navigation properties share one pattern: the getter never returns Nothing,
        ''' because it creates an empty collection and attaches its fixup handler on first read, so
        ''' callers can add without a null check.
        ''' </summary>
        <DataMember>
        Public Property tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)
            Get
                If _tblDiaryPupils Is Nothing Then
                    _tblDiaryPupils = New TrackableCollection(Of tblDiaryPupil)
                    AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                Return _tblDiaryPupils
            End Get
            Set(value As TrackableCollection(Of tblDiaryPupil))
                ' Replacing the whole collection is refused while tracking is on, because the swap
                ' records no additions or removals. With tracking off, the old collection is
                ' unhooked and the new one hooked, and Nothing is accepted, after which the next
                ' read builds a fresh empty collection.
                If Not ReferenceEquals(_tblDiaryPupils, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDiaryPupils IsNot Nothing Then
                        RemoveHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                    End If
                    _tblDiaryPupils = value
                    If _tblDiaryPupils IsNot Nothing Then
                        AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                    End If
                    ' Raises PropertyChanged without marking the object Modified, unlike a scalar
                    ' change.
                    OnNavigationPropertyChanged("tblDiaryPupils")
                End If
            End Set
        End Property

        <DataMember>
        Public Property tblPupilApplications As TrackableCollection(Of tblPupilApplication)
            Get
                If _tblPupilApplications Is Nothing Then
                    _tblPupilApplications = New TrackableCollection(Of tblPupilApplication)
                    AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                End If
                Return _tblPupilApplications
            End Get
            Set(value As TrackableCollection(Of tblPupilApplication))
                ' Same rules as tblDiaryPupils: ReferenceEquals means that re-assigning the
                ' current instance does nothing.
                If Not ReferenceEquals(_tblPupilApplications, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblPupilApplications IsNot Nothing Then
                        RemoveHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                    End If
                    _tblPupilApplications = value
                    If _tblPupilApplications IsNot Nothing Then
                        AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                    End If
                    OnNavigationPropertyChanged("tblPupilApplications")
                End If
            End Set
        End Property

        <DataMember>
        Public Property tblPupilTuitions As TrackableCollection(Of tblPupilTuition)
            Get
                If _tblPupilTuitions Is Nothing Then
                    _tblPupilTuitions = New TrackableCollection(Of tblPupilTuition)
                    AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                End If
                Return _tblPupilTuitions
            End Get
            Set(value As TrackableCollection(Of tblPupilTuition))
                If Not ReferenceEquals(_tblPupilTuitions, value) Then
                    ' Same guard as the other navigation setters; leaving it out would let a whole
                    ' set of tuition items change with nothing logged.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblPupilTuitions IsNot Nothing Then
                        RemoveHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                    End If
                    _tblPupilTuitions = value
                    If _tblPupilTuitions IsNot Nothing Then
                        AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                    End If
                    OnNavigationPropertyChanged("tblPupilTuitions")
                End If
            End Set
        End Property

        <DataMember>
        Public Property tblResourceApplications As TrackableCollection(Of tblResourceApplication)
            Get
                If _tblResourceApplications Is Nothing Then
                    _tblResourceApplications = New TrackableCollection(Of tblResourceApplication)
                    AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                End If
                Return _tblResourceApplications
            End Get
            Set(value As TrackableCollection(Of tblResourceApplication))
                If Not ReferenceEquals(_tblResourceApplications, value) Then
                    ' Same unhook-then-hook order as above; without the RemoveHandler, the
                    ' replaced collection would keep rewriting its items' back-references.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblResourceApplications IsNot Nothing Then
                        RemoveHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                    End If
                    _tblResourceApplications = value
                    If _tblResourceApplications IsNot Nothing Then
                        AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                    End If
                    OnNavigationPropertyChanged("tblResourceApplications")
                End If
            End Set
        End Property

        <DataMember>
        Public Property tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)
            Get
                If _tblPupilWaitingLists Is Nothing Then
                    _tblPupilWaitingLists = New TrackableCollection(Of tblPupilWaitingList)
                    AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                Return _tblPupilWaitingLists
            End Get
            Set(value As TrackableCollection(Of tblPupilWaitingList))
                If Not ReferenceEquals(_tblPupilWaitingLists, value) Then
                    ' Same tracking guard and handler swap as the other navigation setters.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblPupilWaitingLists IsNot Nothing Then
                        RemoveHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                    End If
                    _tblPupilWaitingLists = value
                    If _tblPupilWaitingLists IsNot Nothing Then
                        AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                    End If
                    OnNavigationPropertyChanged("tblPupilWaitingLists")
                End If
            End Set
        End Property

        <DataMember>
        Public Property tblPupilBillingPeriods As TrackableCollection(Of tblPupilBillingPeriod)
            Get
                If _tblPupilBillingPeriods Is Nothing Then
                    _tblPupilBillingPeriods = New TrackableCollection(Of tblPupilBillingPeriod)
                    AddHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
                End If
                Return _tblPupilBillingPeriods
            End Get
            Set(value As TrackableCollection(Of tblPupilBillingPeriod))
                If Not ReferenceEquals(_tblPupilBillingPeriods, value) Then
                    ' Same tracking guard and handler swap as the other navigation setters.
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
#End Region

#Region "ChangeTracking"
        ''' <summary>
        ''' A scalar change moves the object to Modified from any state except Added and Deleted,
        ''' which are kept as they are. The event is raised afterwards, so listeners already see the
        ''' updated state.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private but implementing the interface event, so listeners must subscribe
        ''' through an INotifyPropertyChanged reference.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Created on first access with the deletion handler attached; in a new instance, the
        ''' constructor's first setter call is what brings it into existence.
        ''' </summary>
        <DataMember>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler moves with the tracker: the old tracker is unhooked so its state
                ' changes no longer clear this object's collections, and the new one is hooked.
                ' Assigning Nothing leaves no tracker until the getter next creates one.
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
        ''' Only a change into Deleted has an effect, and then every navigation collection is
        ''' emptied.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' The setter is Private, so only the serialization callbacks below change the flag.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        ''' <summary>
        ''' Runs before any member is read, so the fixup handlers ignore the items the serializer
        ''' places in the collections; without it, each loaded item would be re-pointed and could be
        ''' logged as an addition.
        ''' </summary>
        <OnDeserializing>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Clears the flag and turns tracking on, so a deserialized instance, clones included,
        ''' starts tracking at once: later edits are recorded, and key changes are refused unless
        ''' the state is Added.
        ''' </summary>
        <OnDeserialized>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Goes through the getters, so a collection that was never read is created empty and then
        ''' cleared.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblDiaryPupils.Clear()
            tblPupilApplications.Clear()
            tblPupilTuitions.Clear()
            tblResourceApplications.Clear()
            tblPupilWaitingLists.Clear()
            tblPupilBillingPeriods.Clear()
        End Sub
#End Region

#Region "Association Fixup"
        ''' <summary>
        ''' Keeps both ends of the relation in step. New items are pointed at this object; if this
        ''' object is tracking, an untracked item is started and the addition is logged under the
        ''' property name, which must match the property exactly.
        ''' </summary>
        Private Sub FixuptblDiaryPupils(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            ' NewItems and OldItems are each Nothing when a change has none of that kind, hence
            ' two separate checks; a Replace supplies both.
            If e.NewItems IsNot Nothing Then
                For Each item As tblDiaryPupil In e.NewItems
                    item.tblSubsidy = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryPupils", item)
                    End If
                Next
            End If

            ' An old item is unlinked only if its tblSubsidy is still this object. If the item was
            ' first added to subsidy B, B's fixup already pointed it at B, so removing it here
            ' leaves it with B.
            If e.OldItems IsNot Nothing Then
                For Each item As tblDiaryPupil In e.OldItems
                    If ReferenceEquals(item.tblSubsidy, Me) Then
                        item.tblSubsidy = Nothing
                    End If
                    ' Removal is logged only while tracking is on; an untracked removal leaves no
                    ' record.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryPupils", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same fixup as FixuptblDiaryPupils for tblPupilApplications; the logged name string has
        ''' to stay in step with the property name.
        ''' </summary>
        Private Sub FixuptblPupilApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblPupilApplication In e.NewItems
                    item.tblSubsidy = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplications", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblPupilApplication In e.OldItems
                    If ReferenceEquals(item.tblSubsidy, Me) Then
                        item.tblSubsidy = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same fixup as FixuptblDiaryPupils for tblPupilTuitions; new items get this object as
        ''' tblSubsidy, and removed items lose it only if it is still this object.
        ''' </summary>
        Private Sub FixuptblPupilTuitions(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblPupilTuition In e.NewItems
                    item.tblSubsidy = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitions", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblPupilTuition In e.OldItems
                    If ReferenceEquals(item.tblSubsidy, Me) Then
                        item.tblSubsidy = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitions", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same fixup as FixuptblDiaryPupils for tblResourceApplications, including the early
        ''' return during deserialization.
        ''' </summary>
        Private Sub FixuptblResourceApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblResourceApplication In e.NewItems
                    item.tblSubsidy = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblResourceApplications", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblResourceApplication In e.OldItems
                    If ReferenceEquals(item.tblSubsidy, Me) Then
                        item.tblSubsidy = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplications", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same fixup as FixuptblDiaryPupils for tblPupilWaitingLists; tracking is started on an
        ''' item only when this object is tracking.
        ''' </summary>
        Private Sub FixuptblPupilWaitingLists(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblPupilWaitingList In e.NewItems
                    item.tblSubsidy = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblPupilWaitingLists", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblPupilWaitingList In e.OldItems
                    If ReferenceEquals(item.tblSubsidy, Me) Then
                        item.tblSubsidy = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same fixup as FixuptblDiaryPupils for tblPupilBillingPeriods; additions and removals are
        ''' logged under "tblPupilBillingPeriods".
        ''' </summary>
        Private Sub FixuptblPupilBillingPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblPupilBillingPeriod In e.NewItems
                    item.tblSubsidy = Me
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
                    If ReferenceEquals(item.tblSubsidy, Me) Then
                        item.tblSubsidy = Nothing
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
