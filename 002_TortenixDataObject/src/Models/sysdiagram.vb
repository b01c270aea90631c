' Defines a serializable data-contract entity for diagram records that tracks its own changes.
' Each property setter compares the new value with the stored one, and only on a real change
' passes the old value to the shared ChangeTracker and calls OnPropertyChanged. OnPropertyChanged
' promotes the tracker state to Modified and notifies listeners. The tracker is created lazily and
' wired to HandleObjectStateChanging, and deserialization callbacks switch tracking on once a copy
' is rebuilt. Clone relies on that: it round-trips the object through DataContractSerializer.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization


Namespace Models

<Serializable()> _
<DataContract(IsReference:=True)> _
Public Class sysdiagram
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

    <DataMember()> _
    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            ' Object.Equals also handles Nothing on either side, so setting "A" over "A" does
            ' nothing, while setting "B" records "A" as the original value and raises the change.
            If Not Object.Equals(_name, value) Then
                ChangeTracker.RecordOriginalValue("name", _name)
                _name = value
                OnPropertyChanged("name")
            End If
        End Set
    End Property
    Private _name As String

    <DataMember()> _
    Public Property principal_id() As Integer
        Get
            Return _principal_id
        End Get
        Set(ByVal value As Integer)
            If Not Object.Equals(_principal_id, value) Then
                ChangeTracker.RecordOriginalValue("principal_id", _principal_id)
                _principal_id = value
                OnPropertyChanged("principal_id")
            End If
        End Set
    End Property
    Private _principal_id As Integer

    <DataMember()> _
    Public Property diagram_id() As Integer
        Get
            Return _diagram_id
        End Get
        Set(ByVal value As Integer)
            If Not Object.Equals(_diagram_id, value) Then
                ' The key gets no original-value record. Changing it is allowed only while
                ' tracking is off or the entity is still Added; otherwise the setter throws before
                ' assigning.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'diagram_id' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _diagram_id = value
                OnPropertyChanged("diagram_id")
            End If
        End Set
    End Property
    Private _diagram_id As Integer

    <DataMember()> _
    Public Property version() As Nullable(Of Integer)
        Get
            Return _version
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Nullable values compare by content, and two Nothing values count as equal, so
            ' clearing an already empty version raises nothing.
            If Not Object.Equals(_version, value) Then
                ChangeTracker.RecordOriginalValue("version", _version)
                _version = value
                OnPropertyChanged("version")
            End If
        End Set
    End Property
    Private _version As Nullable(Of Integer)

    <DataMember()> _
    Public Property definition() As Byte()
        Get
            Return _definition
        End Get
        Set(ByVal value As Byte())
            ' Arrays are compared by reference, so assigning a new array with identical bytes
            ' still counts as a change and marks the entity Modified.
            If _definition IsNot value Then
                ChangeTracker.RecordOriginalValue("definition", _definition)
                _definition = value
                OnPropertyChanged("definition")
            End If
        End Set
    End Property
    Private _definition() As Byte
    
#End Region

#Region "Custom Property Change Logic"
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Added and Deleted entities keep their state; a property change on any other state turns
        ' it into Modified.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Only notifies listeners and leaves the tracker state untouched.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region
   
#Region "ChangeTracking"

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Reading the property is enough to create a tracker, so the setters above never see
            ' Nothing unless Nothing was assigned explicitly.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' The handler is detached from the old tracker so it no longer calls back into this
            ' entity after being replaced.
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
    ''' Excluded from binary serialization; the data contract still carries the tracker through the
    ''' ChangeTracker property.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Navigation properties are cleared only on the move to Deleted; ClearNavigationProperties
        ' is empty here and takes effect only where it is overridden.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <System.Runtime.Serialization.OnDeserializingAttribute()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub


    <System.Runtime.Serialization.OnDeserializedAttribute()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Runs after every member is restored, so the restored values are not recorded as changes;
        ' reading ChangeTracker here creates a tracker if none was deserialized.
        ChangeTracker.ChangeTrackingEnabled = true
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
    End Sub
    
#End Region

#Region "IEntityWithKey"
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return System.Guid.Empty
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return ""
    End Function
#End Region

#Region "IEntityWithRelationships"
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        
        ' Lists name, principal_id and version; diagram_id and definition are not included.
        Dim EntityProperties As List(Of String) = New List(Of String)
        EntityProperties.Add("name")
        EntityProperties.Add("principal_id")
        EntityProperties.Add("version")        
            
        Return EntityProperties

    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim keypropertyname As String = ForeignKeyPropertyName.ToLower

        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' No collections are kept, so the caller is always told the entity was not added.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entitytype As Type = Entity.GetType

        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entitytype As Type = Entity.GetType

        Return False
    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Serializing and deserializing through the data contract builds a separate object graph.
        ' Because ChangeTracker is a data member, the copy also carries the tracker's state.
        Dim serializer As DataContractSerializer = New DataContractSerializer(GetType(sysdiagram))

        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            ' Rewinds the stream so ReadObject starts at the written data rather than at its end.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), sysdiagram)
        End Using

    End Function

#End Region
End Class

End Namespace
