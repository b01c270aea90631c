Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' Change tracker that each self-tracking entity carries with it: its state, the original values
    ''' of the properties changed while tracking was on, and the records added to or removed from its
    ''' collection properties. It travels with the entity over the wire, so the server can apply the
    ''' changes to a context (ApplyChanges).
    ''' </summary>
    <DataContract(IsReference:=True)>
    Public Class ObjectChangeTracker

#Region "Fields"

        Private _isDeserializing As Boolean
        Private _objectState As ObjectState = ObjectState.Added
        Private _changeTrackingEnabled As Boolean
        Private _originalValues As OriginalValuesDictionary
        Private _extendedProperties As ExtendedPropertiesDictionary
        Private _objectsAddedToCollections As New ObjectsAddedToCollectionProperties()
        Private _objectsRemovedFromCollections As New ObjectsRemovedFromCollectionProperties()

#End Region

#Region "Events"

        Public Event ObjectStateChanging As EventHandler(Of ObjectStateChangingEventArgs)

#End Region

        Protected Overridable Sub OnObjectStateChanging(ByVal newState As ObjectState)
            RaiseEvent ObjectStateChanging(Me, New ObjectStateChangingEventArgs() With {.NewState = newState})
        End Sub

        <DataMember()>
        Public Property State() As ObjectState
            Get
                Return _objectState
            End Get
            Set(ByVal value As ObjectState)
                If _isDeserializing OrElse _changeTrackingEnabled Then
                    OnObjectStateChanging(value)
                    _objectState = value
                End If
            End Set
        End Property

        Public Property ChangeTrackingEnabled() As Boolean
            Get
                Return _changeTrackingEnabled
            End Get
            Set(ByVal value As Boolean)
                _changeTrackingEnabled = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the removed objects to collection valued properties that were changed.
        ''' </summary>
        <DataMember()>
        Public ReadOnly Property ObjectsRemovedFromCollectionProperties() As ObjectsRemovedFromCollectionProperties
            Get
                If _objectsRemovedFromCollections Is Nothing Then
                    _objectsRemovedFromCollections = New ObjectsRemovedFromCollectionProperties()
                End If
                Return _objectsRemovedFromCollections
            End Get
        End Property

        ''' <summary>
        ''' Returns the original values for properties that were changed.
        ''' </summary>
        <DataMember()>
        Public ReadOnly Property OriginalValues() As OriginalValuesDictionary
            Get
                If _originalValues Is Nothing Then
                    _originalValues = New OriginalValuesDictionary()
                End If
                Return _originalValues
            End Get
        End Property

        ''' <summary>
        ''' Returns the extended property values. This includes key values for independent
        ''' associations that are needed for the concurrency model in the Entity Framework.
        ''' </summary>
        <DataMember()>
        Public ReadOnly Property ExtendedProperties() As ExtendedPropertiesDictionary
            Get
                If _extendedProperties Is Nothing Then
                    _extendedProperties = New ExtendedPropertiesDictionary()
                End If
                Return _extendedProperties
            End Get
        End Property

        ''' <summary>
        ''' Returns the added objects to collection valued properties that were changed.
        ''' </summary>
        <DataMember()>
        Public ReadOnly Property ObjectsAddedToCollectionProperties() As ObjectsAddedToCollectionProperties
            Get
                If _objectsAddedToCollections Is Nothing Then
                    _objectsAddedToCollections = New ObjectsAddedToCollectionProperties()
                End If
                Return _objectsAddedToCollections
            End Get
        End Property

#Region "MethodsForChangeTrackingOnClient"

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            _isDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            _isDeserializing = False
        End Sub

        ''' <summary>
        ''' Resets the ObjectChangeTracker to the Unchanged state and clears the original values as
        ''' well as the record of changes to collection properties.
        ''' </summary>
        Public Sub AcceptChanges()
            OnObjectStateChanging(ObjectState.Unchanged)
            OriginalValues.Clear()
            ObjectsAddedToCollectionProperties.Clear()
            ObjectsRemovedFromCollectionProperties.Clear()
            ChangeTrackingEnabled = True
            _objectState = ObjectState.Unchanged
        End Sub

        ''' <summary>
        ''' Captures the original value of a property that is changing; only the first value seen
        ''' while the entity is Unchanged or Modified is kept.
        ''' </summary>
        Friend Sub RecordOriginalValue(ByVal propertyName As String, ByVal value As Object)
            If _changeTrackingEnabled AndAlso _objectState <> ObjectState.Added Then
                If Not OriginalValues.ContainsKey(propertyName) Then
                    OriginalValues(propertyName) = value
                End If
            End If
        End Sub

        ''' <summary>
        ''' Records an addition to a collection valued property on self-tracking entities.
        ''' </summary>
        Friend Sub RecordAdditionToCollectionProperties(ByVal propertyName As String, ByVal value As Object)
            If _changeTrackingEnabled Then
                ' Add the entity back after deleting it, we should do nothing here then
                If ObjectsRemovedFromCollectionProperties.ContainsKey(propertyName) AndAlso
                   ObjectsRemovedFromCollectionProperties(propertyName).Contains(value) Then
                    ObjectsRemovedFromCollectionProperties(propertyName).Remove(value)
                    If ObjectsRemovedFromCollectionProperties(propertyName).Count = 0 Then
                        ObjectsRemovedFromCollectionProperties.Remove(propertyName)
                    End If
                    Return
                End If

                If Not ObjectsAddedToCollectionProperties.ContainsKey(propertyName) Then
                    ObjectsAddedToCollectionProperties(propertyName) = New ObjectList()
                    ObjectsAddedToCollectionProperties(propertyName).Add(value)
                Else
                    ObjectsAddedToCollectionProperties(propertyName).Add(value)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Records a removal from a collection valued property on self-tracking entities.
        ''' </summary>
        Friend Sub RecordRemovalFromCollectionProperties(ByVal propertyName As String, ByVal value As Object)
            If _changeTrackingEnabled Then
                ' Delete the entity back after adding it, we should do nothing here then
                If ObjectsAddedToCollectionProperties.ContainsKey(propertyName) AndAlso
                   ObjectsAddedToCollectionProperties(propertyName).Contains(value) Then
                    ObjectsAddedToCollectionProperties(propertyName).Remove(value)
                    If ObjectsAddedToCollectionProperties(propertyName).Count = 0 Then
                        ObjectsAddedToCollectionProperties.Remove(propertyName)
                    End If
                    Return
                End If

                If Not ObjectsRemovedFromCollectionProperties.ContainsKey(propertyName) Then
                    ObjectsRemovedFromCollectionProperties(propertyName) = New ObjectList()
                    ObjectsRemovedFromCollectionProperties(propertyName).Add(value)
                Else
                    If Not ObjectsRemovedFromCollectionProperties(propertyName).Contains(value) Then
                        ObjectsRemovedFromCollectionProperties(propertyName).Add(value)
                    End If
                End If
            End If
        End Sub

#End Region

    End Class

#Region "EnumForObjectState"

    Public Class ObjectStateChangingEventArgs
        Inherits EventArgs

        Public Property NewState() As ObjectState
    End Class

#End Region

    <CollectionDataContract(Name:="ObjectsAddedToCollectionProperties", ItemName:="AddedObjectsForProperty", KeyName:="CollectionPropertyName", ValueName:="AddedObjects")>
    Public Class ObjectsAddedToCollectionProperties
        Inherits Dictionary(Of String, ObjectList)
    End Class

    <CollectionDataContract(Name:="ObjectsRemovedFromCollectionProperties", ItemName:="DeletedObjectsForProperty", KeyName:="CollectionPropertyName", ValueName:="DeletedObjects")>
    Public Class ObjectsRemovedFromCollectionProperties
        Inherits Dictionary(Of String, ObjectList)
    End Class

    <CollectionDataContract(Name:="OriginalValuesDictionary", ItemName:="OriginalValues", KeyName:="Name", ValueName:="OriginalValue")>
    Public Class OriginalValuesDictionary
        Inherits Dictionary(Of String, Object)
    End Class

    <CollectionDataContract(Name:="ExtendedPropertiesDictionary", ItemName:="ExtendedProperties", KeyName:="Name", ValueName:="ExtendedProperty")>
    Public Class ExtendedPropertiesDictionary
        Inherits Dictionary(Of String, Object)
    End Class

    <CollectionDataContract(ItemName:="ObjectValue")>
    Public Class ObjectList
        Inherits List(Of Object)
    End Class

End Namespace
