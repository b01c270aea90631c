' Holds one governing-body composition record as a self-tracking entity: a Guid key, Guid foreign
' keys to a school and a governor type, a voting flag, and governor counts. Scalar setters record
' the old value in the ObjectChangeTracker and raise PropertyChanged, which also moves the tracker
' state to Modified. The two navigation setters run fixup routines that keep the parent's
' tblGovCompositions collection, the matching foreign key and the tracker's original values in
' step. While the serializer fills members, an IsDeserializing flag suppresses that
' reconciliation, and tracking is switched on afterwards. The remaining functions describe the
' entity to generic callers and copy it through a serializer round trip.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblGovType))> _
<KnownType(GetType(tblSchool))> _
Public Class tblGovComposition
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Each new instance gets a fresh random key, assigned through the key setter, so the key guard
    ''' and the PropertyChanged path already run during construction.
    ''' </summary>
    Public Sub New()
        GovComposition = Guid.NewGuid()
        SchoolID = Nothing
        GovType = Nothing
        Voting = False
        NumberOfGovernors = 0
        Current = 0
        Vacancies = 0
    End Sub

    #Region "Primitive Properties"

    ''' <summary>
    ''' Current and Vacancies are plain auto-properties. Setting them records no original value,
    ''' raises no notification and leaves the tracker state unchanged.
    ''' </summary>
    <DataMember()> _
    Public Property Current As Integer

    <DataMember()> _
    Public Property Vacancies As Integer

    <DataMember()> _
    Public Property GovComposition As Guid
        Get
            Return _govComposition
        End Get
        Set(ByVal value As Guid)
            If _govComposition <> value Then
                ' The key may be replaced only while tracking is off or the entity is still Added.
                ' Otherwise the change is refused with an exception, and no original value is kept
                ' for the key.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'GovComposition' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _govComposition = value
                OnPropertyChanged("GovComposition")
            End If
        End Set
    End Property
    Private _govComposition As Guid

    <DataMember()> _
    Public Property SchoolID() As Guid
        Get
            Return _schoolID
        End Get
        Set(ByVal value As Guid)
            If _schoolID <> value Then
                ' The old value is recorded before the field is overwritten so the tracker can
                ' report what the foreign key held before the edit.
                ChangeTracker.RecordOriginalValue("SchoolID", _schoolID)
                ' A loaded school whose SchoolID no longer matches the new key is dropped so that
                ' reference and key never disagree. This is skipped while deserializing because
                ' members may arrive in any order.
                If Not IsDeserializing Then
                    If tblSchool IsNot Nothing AndAlso tblSchool.SchoolID <> value Then
                        tblSchool = Nothing
                    End If
                End If
                _schoolID = value
                OnPropertyChanged("SchoolID")
            End If
        End Set
    End Property
    Private _schoolID As Guid

    <DataMember()> _
    Public Property GovType() As Guid
        Get
            Return _govType
        End Get
        Set(ByVal value As Guid)
            If _govType <> value Then
                ChangeTracker.RecordOriginalValue("GovType", _govType)
                If Not IsDeserializing Then
                    ' Same reconciliation as SchoolID: a governor type whose key differs from the
                    ' new value is detached, which runs FixuptblGovType and removes this entity
                    ' from that type's collection.
                    If tblGovType IsNot Nothing AndAlso tblGovType.GovType <> value Then
                        tblGovType = Nothing
                    End If
                End If
                _govType = value
                OnPropertyChanged("GovType")
            End If
        End Set
    End Property
    Private _govType As Guid

    <DataMember()> _
    Public Property Voting() As Boolean
        Get
            Return _voting
        End Get
        Set(ByVal value As Boolean)
            If _voting <> value Then
                ChangeTracker.RecordOriginalValue("Voting", _voting)
                _voting = value
                OnPropertyChanged("Voting")
            End If
        End Set
    End Property
    Private _voting As Boolean

    <DataMember()> _
    Public Property NumberOfGovernors() As Byte
        Get
            Return _numberOfGovernors
        End Get
        Set(ByVal value As Byte)
            If _numberOfGovernors <> value Then
                ChangeTracker.RecordOriginalValue("NumberOfGovernors", _numberOfGovernors)
                _numberOfGovernors = value
                OnPropertyChanged("NumberOfGovernors")
            End If
        End Set
    End Property
    Private _numberOfGovernors As Byte

    #End Region

    #Region "Navigation Properties"

    <DataMember()> _
    Public Property tblGovType() As tblGovType
        Get
            Return _tblGovType
        End Get
        Set(ByVal value As tblGovType)
            ' References are compared by identity. The new value is stored before the fixup runs
            ' so that the fixup reads the new parent through the property. This notification does
            ' not touch the tracker state; the fixup does that through GovType.
            If Not ReferenceEquals(_tblGovType, value) Then
                Dim previousValue = _tblGovType
                _tblGovType = value
                FixuptblGovType(previousValue)
                OnNavigationPropertyChanged("tblGovType")
            End If
        End Set
    End Property
    Private _tblGovType As tblGovType

    <DataMember()> _
    Public Property tblSchool() As tblSchool
        Get
            Return _tblSchool
        End Get
        Set(ByVal value As tblSchool)
            ' Same sequence as tblGovType: store, fix up against the previous school, then notify.
            If Not ReferenceEquals(_tblSchool, value) Then
                Dim previousValue = _tblSchool
                _tblSchool = value
                FixuptblSchool(previousValue)
                OnNavigationPropertyChanged("tblSchool")
            End If
        End Set
    End Property
    Private _tblSchool As tblSchool

    #End Region

    #Region "ChangeTracking"

    #Region "INotifyPropertyChanged Members"

    ''' <summary>
    ''' Occurs when a property value changes.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises the PropertyChanged event
    ''' </summary>
    ''' <param name="propertyName">Name of the property that changed</param>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        'change tracking
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ' Added and Deleted are kept as they are, so a new or removed entity is not turned
            ' into an update by a later property change.
            ChangeTracker.State = ObjectState.Modified
        End If
        'property changed event
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises a notification when a navigation property change occurs
    ''' </summary>
    ''' <param name="propertyName">Name of the Navigation Property that changed</param>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


    #End Region

    #Region "ChangeTracking Properties"

    ''' <summary>
    ''' Track state changes to the object and its properties
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            'if null, initialize
            If _changeTracker Is Nothing Then
                ' The tracker is created lazily on first access, so every getter call returns a
                ' usable tracker even after a deserializer or setter has left the field empty.
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            'remove existing handler
            If _changeTracker IsNot Nothing Then
                ' The handler is moved from the old tracker to the new one. That way only the
                ' tracker currently attached can clear this entity's navigation properties on
                ' deletion.
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            'add new handler
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' The field is excluded from binary serialization, while the property itself is a data member
    ''' for DataContract serialization.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Handles state changes to the object
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ' Clearing the navigations on deletion runs both fixups, which take this entity out of
            ' its school's and governor type's collections.
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = Value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' This method is called when an instance of this class is being created by the deserializer.
    ''' </summary>
    ''' <param name="context">Deserialization context</param>
    <OnDeserializing()> Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' Raised before any member is populated, so the setters and fixups see the flag for the
        ' whole read.
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' This method is called after this instance has been populated by the deserializer.
    ''' </summary>
    ''' <param name="context">Deserialization context</param>
    <OnDeserialized()> Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Tracking starts only once every member is in place, so values restored by the serializer
        ' are not recorded as edits.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Method for setting the property values of this instance to null.
    ''' Used in serialization to avoid having to serialize entire object graph.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        ' Assigning Nothing goes through the navigation setters. The fixups therefore detach this
        ' entity from both parents and record the previous references when tracking is on. The
        ' Guid foreign keys keep their values.
        tblGovType = Nothing
        tblSchool = Nothing
    End Sub

    #End Region

    #End Region

    #Region "Association Fixup"

    Private Sub FixuptblGovType(ByVal previousValue As tblGovType)
        If IsDeserializing Then
            Return
        End If

        ' The entity is unlinked from the old parent's collection first, so it never sits in two
        ' governor types at once.
        If previousValue IsNot Nothing AndAlso previousValue.tblGovCompositions.Contains(Me) Then
            previousValue.tblGovCompositions.Remove(Me)
        End If

        If tblGovType IsNot Nothing Then
            If Not tblGovType.tblGovCompositions.Contains(Me) Then
                tblGovType.tblGovCompositions.Add(Me)
            End If
            ' Copying the parent's key goes through the GovType setter. That records the old key
            ' and marks the entity Modified. Because the keys now match, the setter leaves the
            ' reference in place.
            GovType = tblGovType.GovType
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the recorded original is the reference now assigned, the edit has been undone and
            ' the entry is removed. Example: changing the type from A to B records A; changing
            ' back to A finds A and removes the entry.
            If ChangeTracker.OriginalValues.ContainsKey("tblGovType") AndAlso ChangeTracker.OriginalValues("tblGovType") Is tblGovType Then
                ChangeTracker.OriginalValues.Remove("tblGovType")
            Else
                ChangeTracker.RecordOriginalValue("tblGovType", previousValue)
            End If
            If tblGovType IsNot Nothing AndAlso Not tblGovType.ChangeTracker.ChangeTrackingEnabled Then
                ' A newly attached parent that is not yet tracking is started, so edits made
                ' through it are tracked as well.
                tblGovType.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblSchool(ByVal previousValue As tblSchool)
        If IsDeserializing Then
            Return
        End If

        ' Mirror of FixuptblGovType for the school: unlink from the old school, link to the new
        ' one, copy its key into SchoolID, then record or cancel the original reference.
        If previousValue IsNot Nothing AndAlso previousValue.tblGovCompositions.Contains(Me) Then
            previousValue.tblGovCompositions.Remove(Me)
        End If

        If tblSchool IsNot Nothing Then
            If Not tblSchool.tblGovCompositions.Contains(Me) Then
                tblSchool.tblGovCompositions.Add(Me)
            End If
            SchoolID = tblSchool.SchoolID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblSchool") AndAlso ChangeTracker.OriginalValues("tblSchool") Is tblSchool Then
                ChangeTracker.OriginalValues.Remove("tblSchool")
            Else
                ChangeTracker.RecordOriginalValue("tblSchool", previousValue)
            End If
            If tblSchool IsNot Nothing AndAlso Not tblSchool.ChangeTracker.ChangeTrackingEnabled Then
                tblSchool.StartTracking()
            End If
        End If
    End Sub

    #End Region

    #Region "Methods: Required by Serialisation"

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        ' Reads the backing field directly, without going through the key property.
        Return _govComposition
    End Function

    #End Region

    #Region "Methods: Required to support Tortenix Webservice"

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ("Gov Composition")
    End Function

    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        ' A new list is built on each call. It names only the four editable tracked columns,
        ' leaving out the key, Current and Vacancies.
        Dim DataboundProperties As New List(Of String)
        DataboundProperties.Add("SchoolID")
        DataboundProperties.Add("GovType")
        DataboundProperties.Add("Voting")
        DataboundProperties.Add("NumberOfGovernors")

        Return DataboundProperties
    End Function

    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Matching is case-insensitive through ToLower, so "SchoolID" and "schoolid" both resolve
        ' to tblSchool. An unrecognised name returns Nothing, and a Nothing argument throws when
        ' ToLower is called.
        Select Case ForeignKeyPropertyName.ToLower
            Case "govtype"
                Return GetType(tblGovType)
            Case "schoolid"
                Return GetType(tblSchool)
        End Select

        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblGovCompositions"
    End Function

    Public Function AddEntityToCollection(ByVal Entity As Models.IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim t As Type = Entity.GetType

        ' Returns False for any entity passed in, since this type exposes no child collections to
        ' add to.
        Return False
    End Function

    Public Function RemoveEntityFromCollection(ByVal Entity As Models.IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim t As Type = Entity.GetType

        ' Likewise returns False for any entity.
        Return False
    End Function

    #End Region

    Public Function Clone() As Models.IObjectWithChangeTracker Implements Models.IObjectWithChangeTracker.Clone
        ' Copies the entity by writing it with DataContractSerializer and reading it back. The
        ' navigation properties are data members, so any attached school or governor type is part
        ' of the written graph. IsReference keeps shared references single.
        Dim serializer = New DataContractSerializer(GetType(tblGovComposition))
        Using stream As New IO.MemoryStream()

            'Save thie entity as a serialized object (and remove reference to this object parent relationships)
            serializer.WriteObject(stream, Me)

            ' The stream is rewound so ReadObject starts at the first byte written. Reading back
            ' runs OnDeserializedMethod, which leaves the copy with tracking enabled.
            stream.Position = 0

            'Return the serilaized object as a copy of this object
            Return DirectCast(serializer.ReadObject(stream), tblGovComposition)

        End Using
    End Function

End Class
End Namespace
