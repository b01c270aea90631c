' Holds a contact Guid and a block of note text as a serializable entity that tracks its own
' edits. Each setter hands the previous value to the shared ObjectChangeTracker before storing the
' new one. OnPropertyChanged then marks the tracker Modified unless it is Added or Deleted, and
' raises PropertyChanged. The tracker is created on first read and is wired so that a move to
' Deleted calls ClearNavigationProperties. Clone and deserialization both go through
' DataContractSerializer, which re-enables tracking when it finishes.
Imports System.Collections.Generic
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis
Imports System.IO
Imports Tortenix.Manager.DataObject

Namespace Models

    <DataContract(IsReference:=True)>
    <Serializable>
    Public Class vwNote
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        <DataMember>
        Public Property ContactID As Guid
            Get
                Return _contactID
            End Get
            Set(value As Guid)
                ' An equal Guid is ignored, so nothing is recorded and the state stays the same. A
                ' different Guid first records the old one under "ContactID" and then replaces it.
                If Not Object.Equals(_contactID, value) Then
                    ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                    _contactID = value
                    OnPropertyChanged("ContactID")
                End If
            End Set
        End Property
        Private _contactID As Guid

        <DataMember>
        Public Property Notes As String
            Get
                Return _notes
            End Get
            Set(value As String)
                If Not Object.Equals(_notes, value) Then
                    ChangeTracker.RecordOriginalValue("Notes", _notes)
                    _notes = value
                    OnPropertyChanged("Notes")
                End If
            End Set
        End Property
        Private _notes As String

        ''' <summary>
        ''' ContactID serves as the key, so notes that share a ContactID report the same key.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _contactID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return ""
        End Function

        ''' <summary>
        ''' Returns a new empty list on every call, so no property of this entity is named as
        ''' data-bound.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim result = New List(Of String)()

            Return result
        End Function

        ''' <summary>
        ''' Returns Nothing for every foreign-key name.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim propertyNameToLower As String = ForeignKeyPropertyName.ToLower()
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' The class holds no collections, so it answers False for every entity.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' A round trip through DataContractSerializer gives an independent copy of the DataMember
        ''' properties. The stream must be rewound to position 0 before ReadObject.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim serializer As DataContractSerializer = New DataContractSerializer(GetType(vwNote))
            Using ms As MemoryStream = New MemoryStream()
                serializer.WriteObject(ms, Me)
                ms.Position = 0
                Return CType(serializer.ReadObject(ms), vwNote)
            End Using

        End Function

        ''' <summary>
        ''' Any state except Added or Deleted becomes Modified, and this happens before the event
        ''' fires, so listeners see the updated state.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso Not (ChangeTracker.State = ObjectState.Deleted)) Then
                ChangeTracker.State = ObjectState.Modified
            End If

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Private, so handlers attach only through an INotifyPropertyChanged reference.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Created lazily on first read, so setters never see Nothing. The setter moves the
        ''' Deleted-state handler from the old tracker to the new one.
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
        ''' Binary serialization skips this field; DataContract serialization carries the tracker
        ''' through the ChangeTracker property instead.
        ''' </summary>
        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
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
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Turns tracking on once all members are restored. The getter supplies a new tracker if
        ''' none was deserialized.
        ''' </summary>
        <OnDeserialized>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Runs when the tracker moves to Deleted; it is empty in this class.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()

        End Sub

    End Class

End Namespace
