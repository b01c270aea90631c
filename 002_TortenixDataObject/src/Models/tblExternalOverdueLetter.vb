' A self-tracking entity for one overdue letter: a letter number, a letter date and an external
' bad-debt Guid, keyed by its own Guid. It has no navigation properties, so ExternalBadDebt is
' held only as a value, with no reference to detach and no collection to keep in step. Each setter
' records the old value with the ObjectChangeTracker, and OnPropertyChanged moves the state to
' Modified unless it is Added or Deleted. The key may change only before tracking or while Added,
' and deserialization switches tracking on once it completes.
Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Newtonsoft.Json


Imports System.Collections.Generic
Namespace Models
    <Serializable()>
    <DataContract(IsReference:=True)>
    Public Class tblExternalOverdueLetter
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        ''' <summary>
        ''' ExternalOverdueLetter is the entity key returned by EntityKey. Changing it while
        ''' tracking is enabled and the state is not Added throws InvalidOperationException.
        ''' </summary>
        <DataMember()>
        Public Property ExternalOverdueLetter As Guid
            Get
                Return _externalOverdueLetter
            End Get
            Set(value As Guid)
                ' Guids compare by value, so setting an equal Guid is a no-op with no event.
                If Not Object.Equals(_externalOverdueLetter, value) Then
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property '" + "ExternalOverdueLetter" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _externalOverdueLetter = value
                    OnPropertyChanged("ExternalOverdueLetter")
                End If
            End Set
        End Property

        Private _externalOverdueLetter As Guid

        <DataMember()>
        Public Property LetterNo As Int32
            Get
                Return _letterNo
            End Get
            Set(value As Int32)
                If Not Object.Equals(_letterNo, value) Then
                    ' The previous number is recorded before the field changes, and
                    ' OnPropertyChanged then updates the state and notifies listeners.
                    ChangeTracker.RecordOriginalValue("LetterNo", _letterNo)
                    _letterNo = value
                    OnPropertyChanged("LetterNo")
                End If
            End Set
        End Property

        Private _letterNo As Int32

        <DataMember()>
        Public Property ExternalBadDebt As Guid
            Get
                Return _externalBadDebt
            End Get
            Set(value As Guid)
                If Not Object.Equals(_externalBadDebt, value) Then
                    ' This is recorded like the other values. No navigation object exists here, so
                    ' there is no reference to clear when the Guid changes.
                    ChangeTracker.RecordOriginalValue("ExternalBadDebt", _externalBadDebt)
                    _externalBadDebt = value
                    OnPropertyChanged("ExternalBadDebt")
                End If
            End Set
        End Property

        Private _externalBadDebt As Guid

        <DataMember()>
        Public Property LetterDate As Date
            Get
                Return _letterDate
            End Get
            Set(value As Date)
                ' Object.Equals on Date compares ticks, so a value with the same day but a
                ' different time still counts as a change and is recorded.
                If Not Object.Equals(_letterDate, value) Then
                    ChangeTracker.RecordOriginalValue("LetterDate", _letterDate)
                    _letterDate = value
                    OnPropertyChanged("LetterDate")
                End If
            End Set
        End Property

        Private _letterDate As Date

#End Region

#Region "Change Tracking"

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' An Unchanged entity becomes Modified on any property edit, while Added and Deleted
            ' are kept as they are.
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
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
                ' The tracker is created on first read with the state handler attached, so reading
                ' ChangeTracker never returns Nothing.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler is detached from the old tracker before being attached to the new
                ' one, so only the current tracker can trigger ClearNavigationProperties.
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
            ' A move to Deleted calls ClearNavigationProperties. That method is empty here but
            ' Overridable, so a derived class's version runs.
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region

#Region "Serialization"

        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        Private _isDeserializing As Boolean

        <System.Runtime.Serialization.OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' Set before any member is assigned. No setter in this class reads the flag, but it
            ' stays available to derived classes through the Protected getter.
            IsDeserializing = True
        End Sub
        <System.Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Tracking is enabled on every deserialized instance, including copies made by Clone.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

#End Region

#Region "ChangeTracking Proxy/Shortcut Methods"

        Protected Overridable Sub ClearNavigationProperties()
        End Sub

#End Region

#Region "Association Fixup"

#End Region

#Region "Tortenix Extensions"


        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _externalOverdueLetter
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "External Overdue Letter"
        End Function

        ''' <summary>
        ''' The three non-key properties are listed in declaration order. A new list is returned on
        ''' each call, so callers may change it freely.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim Result As New List(Of String)

            With Result
                .Add("LetterNo")
                .Add("ExternalBadDebt")
                .Add("LetterDate")
            End With

            Return Result
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' The Select has no cases, so every name returns Nothing, and a Nothing argument
            ' throws on ToLower.
            Select Case ForeignKeyPropertyName.ToLower
            End Select
            Return Nothing
        End Function


        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function


        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Dim EntityType As Type = Entity.GetType

            Return False

        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim EntityType As Type = Entity.GetType

            Return False

        End Function

        ''' <summary>
        ''' The copy comes from a data-contract write and read. With no navigation properties, it
        ''' carries the four values and the serialized tracker, and OnDeserializedMethod turns
        ''' tracking on.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim dcs As New System.Runtime.Serialization.DataContractSerializer(GetType(tblExternalOverdueLetter))
            Using ms As New System.IO.MemoryStream()
                dcs.WriteObject(ms, Me)
                ' The stream is rewound so ReadObject starts at the beginning of the written data.
                ms.Position = 0
                Return DirectCast(dcs.ReadObject(ms), tblExternalOverdueLetter)
            End Using

        End Function

#End Region

    End Class
End Namespace
