' Holds one share record, keyed by a Guid, with a description and an archive flag, and with no
' child collections. Setters pass changes to the change tracker, which keeps the replaced value
' and moves the object to Modified unless it is Added or Deleted. Serializer callbacks set a flag
' while the object is read and switch tracking on afterwards, and Clone uses that round trip to
' make a tracked copy. The collection hooks of the tracker interface are present but accept no
' entity type.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.Models

Namespace Models

    ''' <summary>
    ''' IsReference keeps shared references as single objects when a graph that includes this record
    ''' is serialized.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    Public Class tblShare
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        <DataMember()>
        Public Property Share As Guid
            Get
                Return _share
            End Get
            Set(value As Guid)
                ' Object.Equals compares the Guid values, so assigning the same key again never
                ' throws; a different key is refused while tracking is on unless the object is
                ' Added.
                If Not Object.Equals(_share, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'Share' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _share = value
                    OnPropertyChanged("Share")
                End If
            End Set
        End Property
        Private _share As Guid

        <DataMember()>
        Public Property ShareDsc As String
            Get
                Return _shareDsc
            End Get
            Set(value As String)
                ' Going from Nothing to "" counts as a change; the old value is recorded before
                ' the field is overwritten.
                If Not Object.Equals(_shareDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ShareDsc", _shareDsc)
                    _shareDsc = value
                    OnPropertyChanged("ShareDsc")
                End If
            End Set
        End Property
        Private _shareDsc As String

        <DataMember()>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean

#End Region

#Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted are kept; any other state becomes Modified before the event is
            ' raised.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first use, and its state-change handler is attached at
                ' the same time.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler moves with the tracker, so a tracker that has been replaced no
                ' longer reaches this object.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' With no navigation properties, a move to Deleted calls a method that does nothing
            ' here; an override could still clear data.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

#Region "ISupportInitialize"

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
            ' The flag is set while the serializer fills the object; it mirrors the flag in
            ' entities that have fixup handlers.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Tracking is switched on once reading ends, so a deserialized copy rejects key
            ' changes unless Added.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

#End Region

        Protected Overridable Sub ClearNavigationProperties()
        End Sub

#End Region

#Region "Custom Functions"

        Public Sub New()
            ' Each new record gets a fresh Guid through the setter, which also creates the
            ' tracker.
            Me.Share = Guid.NewGuid
            Me.ShareDsc = ""
        End Sub

        ''' <summary>
        ''' Provides a string to display this entity as a RecordCard
        ''' </summary>
        Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
            Get
                Return Me.ShareDsc
            End Get
        End Property

        ''' <summary>
        ''' Provides an ID of this entity as a RecordCard
        ''' </summary>
        Public ReadOnly Property RecordCardID() As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.Share
            End Get
        End Property

        ''' <summary>
        ''' Provides the column name for RecordCardID
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
            Get
                ' The name matches the key property Share.
                Return "Share"
            End Get
        End Property

        ''' <summary>
        ''' Set the record archive status
        ''' </summary>
        Public Sub SetArchive(ByVal Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        ''' <summary>
        ''' Get the record archive status
        ''' </summary>
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function

        ''' <summary>
        ''' Marks this record for deletion
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            ' Deletion is handed to MarkAsDeleted, with no children to clear here.
            Me.MarkAsDeleted()
        End Sub

        ''' <summary>
        ''' Provides a unique identifier for this record
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' Returns the backing field, the same value that RecordCardID gives.
            Return _share
        End Function
        ''' <summary>
        ''' Provides an identifier for this record
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Share"
        End Function

        ''' <summary>
        '''  Provide a list of databound properties
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' Lists the editable scalar properties; the key is left out.
            Dim lstProps As New List(Of String)
            lstProps.Add("ShareDsc")
            lstProps.Add("Archive")

            Return lstProps
        End Function

        ''' <summary>
        ''' Retrieve the parent entity based on the foreign key
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Every name falls to Case Else, so the result is always Nothing; a Nothing argument
            ' throws at ToLower.
            Select Case ForeignKeyPropertyName.ToLower
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Provides the plural name for this entity's collection
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' Adds the child entity to the appropriate collection based on the entity type
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' Any entity type reaches Case Else and returns False, so nothing is ever added.
            Select Case Entity.GetType
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Removes the child entity from the appropriate collection based on the entity type
        ''' </summary>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            ' Any entity type returns False, so nothing is ever removed.
            Select Case Entity.GetType
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Provides a clone of this version of the entity
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' The stream is rewound to position 0 so ReadObject reads the whole object, and the
            ' copy ends with tracking on.
            Dim dcs As New DataContractSerializer(GetType(tblShare))
            Using ms As New IO.MemoryStream()
                dcs.WriteObject(ms, Me)
                ms.Position = 0
                Return CType(dcs.ReadObject(ms), tblShare)
            End Using
        End Function
#End Region

    End Class

End Namespace
