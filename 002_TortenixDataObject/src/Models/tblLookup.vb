' Defines a self-tracking entity for a lookup record keyed by a string name, with a last-changed
' timestamp as its only editable value. Each setter compares the new value, then either enforces
' the key-change rule or records the old value with the lazily created ObjectChangeTracker, and
' then calls OnPropertyChanged, which moves the tracker state and raises PropertyChanged. The
' entity has no navigation properties, so its collection and parent-lookup members return False,
' Nothing or empty results. Deserialization sets IsDeserializing while members are populated and
' switches tracking on afterwards, which is how Clone returns a tracked copy.
Imports System.ComponentModel
Imports System.Data.Entity.Infrastructure
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Models

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <Serializable(), DataContract(IsReference:=True)>
    Public Class tblLookup
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        Private _lookupName As String

        ''' <summary>
        ''' There are no comments for LookupName in the schema.
        ''' </summary>
        <DataMember()>
        Public Property LookupName As String
            Get
                Return _lookupName
            End Get
            Set(value As String)
                ' Equality is tested first, so assigning the current value does nothing and never
                ' reaches the key check, even on a tracked entity.
                If Not Object.Equals(_lookupName, value) Then
                    ' Key edits are refused once tracking is on unless the entity is still Added;
                    ' a tracked lookup in the Modified state throws here, while an Added or
                    ' untracked one accepts the new name.
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'LookupName' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _lookupName = value
                    OnPropertyChanged("LookupName")
                End If
            End Set
        End Property

        Private _lastChanged As Date
        ''' <summary>
        ''' Stores the date and time the entry was made or last modified.
        ''' </summary>
        <DataMember()>
        Public Property LastChanged As Date
            Get
                Return _lastChanged
            End Get
            Set(value As Date)
                If Not Object.Equals(_lastChanged, value) Then
                    ' The old value goes to the tracker before the field is overwritten; swapping
                    ' these two lines would record the new value as the original.
                    ChangeTracker.RecordOriginalValue("LastChanged", _lastChanged)
                    _lastChanged = value
                    OnPropertyChanged("LastChanged")
                End If
            End Set
        End Property

#End Region

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' The key is a string, not a Guid, so every lookup record reports Guid.Empty.
            Return Guid.Empty
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Lookup"
        End Function

        ''' <summary>
        ''' Lists only the non-key scalar property; LookupName is left out because it cannot be
        ''' edited once tracked.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim propList As New List(Of String)

            propList.Add("LastChanged")

            Return propList

        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            ' Lower-casing means a Nothing argument raises here; no case matches, so every name
            ' ends in Nothing being returned.
            Select Case ForeignKeyPropertyName.ToLower
                Case Else
                    ' Do nothing

            End Select

            Return Nothing

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Dim entType As Type = Entity.GetType

            ' With no child collections, every entity is rejected; GetType above still raises on a
            ' Nothing argument.
            Return False

        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim entType As Type = Entity.GetType

            Return False

        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Deep-copies through a DataContractSerializer round trip in memory; the copy runs
            ' OnDeserializedMethod, so it comes back with tracking enabled.
            Dim serializer As New DataContractSerializer(GetType(tblLookup))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                ' Rewinding is required, or ReadObject would start reading at the end of what was
                ' just written.
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), tblLookup)
            End Using
        End Function

#Region "Navigation Properties"

#End Region

#Region "INotifyPropertyChanged"

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted are kept so an insert or delete is not turned into an update; any
            ' other state becomes Modified, whether or not tracking is enabled.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "ChangeTracking"

#Disable Warning BC42105

        ''' <summary>
        ''' NonSerialized affects only the binary formatter; DataContractSerializer carries the
        ''' tracker through the ChangeTracker DataMember property.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Made this property public to support Self Tracking Entity, 
        ''' and this property should not be used as a public API
        ''' </summary>

        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first read, so the getter never returns Nothing and the state-change
                ' handler is attached at the same moment.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler moves with the tracker so only the current one can trigger
                ' HandleObjectStateChanging; after assigning Nothing, the next read creates a
                ' fresh tracker.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

#Enable Warning BC42105

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Property to determine if this object is deserializing. Inteneded use is for 
        ''' custom property change logic to not execute while deserializing.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        <System.Runtime.Serialization.OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' Raised before members are populated, so property logic can tell deserialization
            ' apart from user edits.
            IsDeserializing = True
        End Sub

        <System.Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Every deserialized instance ends with tracking on, after which LookupName changes
            ' throw unless the state is Added.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Empty because there are no navigation properties; a Deleted transition therefore has no
        ''' effect beyond the state change.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()

        End Sub

#End Region


    End Class

End Namespace
