' Holds a finish-reason record with a description, an Archive flag and a collection of
' appointments. The property setters record original values in the ObjectChangeTracker and move
' its state to Modified through OnPropertyChanged. The key setter refuses changes once tracking is
' on, unless the state is Added. The appointment collection is created lazily and wired to
' FixuptblGovAppointments, which keeps each appointment's back-reference pointing at this record
' and reports additions and removals to the tracker. Deserialization suppresses fixup until it
' ends and then switches tracking on, and a change to the Deleted state clears the collection.
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.Web
Imports System.IO
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports System.Collections.Specialized

Namespace Models

    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblGovAppointment))>
    Public Class tblGovFinishReason
        Implements IRecordCard
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Primary key; RecordCardID and EntityKey both return this value.
        ''' </summary>
        Private _govFinishReason As Guid
        Private _govFinishReasonDsc As String

        Private _archive As Boolean

#Region "Navigation Properties"

        ''' <summary>
        ''' Created on the first read of tblGovAppointments and replaced only through that
        ''' property's setter, so the CollectionChanged handler always follows the current instance.
        ''' </summary>
        Private _tblGovAppointments As TrackableCollection(Of tblGovAppointment)

#End Region

        ''' <summary>
        ''' A new record gets a fresh Guid key and an empty description rather than Nothing. Both
        ''' assignments go through the setters, so the ChangeTracker is created here and
        ''' PropertyChanged is raised for each of them.
        ''' </summary>
        Public Sub New()
            GovFinishReason = Guid.NewGuid()
            GovFinishReasonDsc = ""
        End Sub

#Region "IRecordCard"

        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return GovFinishReasonDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return GovFinishReason
            End Get
        End Property

        ''' <summary>
        ''' Returns the key property's name as a literal, so renaming GovFinishReason means changing
        ''' this string as well.
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "GovFinishReason"
            End Get
        End Property

        ''' <summary>
        ''' Goes through the Archive setter, so the old flag is recorded and the state can move to
        ''' Modified.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Archive
        End Function

        ''' <summary>
        ''' Delegates to MarkAsDeleted; when the tracker raises ObjectStateChanging with Deleted,
        ''' HandleObjectStateChanging clears the appointment collection.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub

#End Region

#Region "IPrimaryKey"

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _govFinishReason
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Gov Finish Reason"
        End Function

        ''' <summary>
        ''' Builds a new list on each call with only the description and the archive flag; the key
        ''' and the appointment collection are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim DataboundProperties As New List(Of String)
            DataboundProperties.Add("GovFinishReasonDsc")
            DataboundProperties.Add("Archive")
            Return DataboundProperties
        End Function

        ''' <summary>
        ''' No foreign-key name maps to a parent here, so every input falls through the empty Select
        ''' Case and Nothing is returned; a Nothing argument throws at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

#Region "Collection Assignment"

        ''' <summary>
        ''' Compares the exact runtime type, so a subclass of tblGovAppointment returns False.
        ''' Adding raises CollectionChanged, which runs FixuptblGovAppointments to set the
        ''' appointment's back-reference.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityType As Type = Entity.GetType()

            If EntityType = GetType(tblGovAppointment) Then
                tblGovAppointments.Add(CType(Entity, tblGovAppointment))
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns True on a type match even if the item was not in the collection, because the
        ''' result of Remove is not checked. A real removal runs the fixup.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType As Type = Entity.GetType()

            If EntityType = GetType(tblGovAppointment) Then
                tblGovAppointments.Remove(CType(Entity, tblGovAppointment))
                Return True
            Else
                Return False
            End If
        End Function

#End Region

#End Region

        'Performs a deep copy of the current object and its related objects.
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Round-trips the object through DataContractSerializer in memory. Because the
            ' contract uses IsReference, shared and circular references such as appointment
            ' back-references keep their shape in the copy. OnDeserializedMethod runs on the copy,
            ' so the clone comes back with tracking enabled.
            Dim serializer As New DataContractSerializer(GetType(tblGovFinishReason))

            Using ms As New MemoryStream()
                serializer.WriteObject(ms, Me)
                ' WriteObject leaves the stream at its end, so it must be rewound before
                ' ReadObject.
                ms.Position = 0

                Return CType(serializer.ReadObject(ms), tblGovFinishReason)
            End Using
        End Function

#Region "Primitive Properties"

        <DataMember()>
        Public Property GovFinishReason() As Guid
            Get
                Return _govFinishReason
            End Get
            Set(value As Guid)
                ' Only an actual change is processed. The key may change before tracking starts or
                ' while the state is Added; a tracked Unchanged record throws here. Unlike the
                ' other setters, no original value is recorded.
                If _govFinishReason <> value Then
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'GovFinishReason' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _govFinishReason = value
                    OnPropertyChanged("GovFinishReason")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property GovFinishReasonDsc() As String
            Get
                Return _govFinishReasonDsc
            End Get
            Set(value As String)
                ' Object.Equals handles Nothing on either side, so replacing "" with Nothing
                ' counts as a change. The old text is recorded before the field is overwritten.
                If Not Object.Equals(_govFinishReasonDsc, value) Then
                    ChangeTracker.RecordOriginalValue("GovFinishReasonDsc", _govFinishReasonDsc)
                    _govFinishReasonDsc = value
                    OnPropertyChanged("GovFinishReasonDsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Archive() As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                ' Same order as the description: record the old flag, assign it, then notify.
                If _archive <> value Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property

#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblGovAppointments() As TrackableCollection(Of tblGovAppointment)
            Get
                ' Lazy creation means callers never see Nothing, even after the setter has been
                ' given Nothing.
                If (_tblGovAppointments Is Nothing) Then
                    _tblGovAppointments = New TrackableCollection(Of tblGovAppointment)()
                    AddHandler _tblGovAppointments.CollectionChanged, AddressOf FixuptblGovAppointments
                End If
                Return _tblGovAppointments
            End Get
            Set(value As TrackableCollection(Of tblGovAppointment))
                ' The instance can only be swapped while tracking is off, for example while the
                ' serializer fills the object before OnDeserializedMethod enables tracking. The
                ' handler moves from the old collection to the new one, so only the current
                ' collection drives fixup.
                If (Not Object.ReferenceEquals(_tblGovAppointments, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (_tblGovAppointments IsNot Nothing) Then
                        RemoveHandler _tblGovAppointments.CollectionChanged, AddressOf FixuptblGovAppointments
                    End If
                    _tblGovAppointments = value
                    If (_tblGovAppointments IsNot Nothing) Then
                        AddHandler _tblGovAppointments.CollectionChanged, AddressOf FixuptblGovAppointments
                    End If
                    ' Raises PropertyChanged without changing the tracker state.
                    OnNavigationPropertyChanged("tblGovAppointments")
                End If
            End Set
        End Property

#End Region

#Region "- OnPropertyChanged -"

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted are kept; any other state becomes Modified. This runs for every
            ' primitive setter, including the calls from the constructor.
            If (Not (ChangeTracker.State = ObjectState.Added OrElse ChangeTracker.State = ObjectState.Deleted)) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Private, but bound to INotifyPropertyChanged.PropertyChanged, so listeners subscribe
        ''' through the interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "- Change Tracking -"

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on demand and subscribed to ObjectStateChanging, so reading
                ' ChangeTracker never returns Nothing.
                If (_changeTracker Is Nothing) Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Moves the handler to the new tracker so state changes on a replaced tracker no
                ' longer reach this object.
                If (_changeTracker IsNot Nothing) Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If (_changeTracker IsNot Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Only a change into Deleted clears the navigation collection; every other change is
        ''' ignored.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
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
        ''' Set before members are read, so FixuptblGovAppointments does nothing while the
        ''' serializer fills the collection.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Tracking is switched on only after the object has been read, so every deserialized
        ''' instance, including a Clone result, comes back tracked.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            Me.tblGovAppointments.Clear()
        End Sub

#End Region

#Region "- Fixup -"

        Private Sub FixuptblGovAppointments(sender As Object, e As NotifyCollectionChangedEventArgs)
            ' Skips fixup while deserializing, so restoring the items neither rewrites their
            ' back-references nor records them as changes.
            If (IsDeserializing) Then
                Exit Sub
            End If

            If (e.NewItems IsNot Nothing) Then
                ' Each added appointment is pointed back at this record. While this record is
                ' tracked, an untracked appointment is started and the addition is recorded under
                ' the tblGovAppointments key.
                For Each item As tblGovAppointment In e.NewItems
                    item.tblGovFinishReason = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblGovAppointments", item)
                    End If
                Next
            End If

            If (e.OldItems IsNot Nothing) Then
                For Each item As tblGovAppointment In e.OldItems
                    ' The back-reference is cleared only if it still points here, so an
                    ' appointment already moved to another finish reason keeps its new parent. The
                    ' removal is recorded either way.
                    If Object.ReferenceEquals(item.tblGovFinishReason, Me) Then
                        item.tblGovFinishReason = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGovAppointments", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
