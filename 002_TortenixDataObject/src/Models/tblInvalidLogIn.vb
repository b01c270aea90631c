' Represents one failed log-in attempt as a serializable, self-tracking entity with a Guid key,
' four scalar values and no related entities. Each setter records the prior value in the
' ChangeTracker and raises PropertyChanged, which marks an Unchanged or Modified entity as
' Modified. The serialization hooks bracket IsDeserializing and turn tracking on once restoring
' ends. Clone copies the entity through a DataContractSerializer round trip.
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.ComponentModel

Namespace Models

#Region "Data Contract"

    <Serializable(),
     DataContract(IsReference:=True)> _
    Public Class tblInvalidLogIn
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Entity Information"

        ''' <summary>
        ''' Returns the Guid key held by InvalidLogInID.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _invalidLogInID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Invalid Log In"
        End Function

        ''' <summary>
        ''' Lists the four editable values; the key InvalidLogInID is left out. A new list is built
        ''' on each call.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("DomainLogIn")
            properties.Add("ComputerName")
            properties.Add("LogInDateTime")
            properties.Add("ErrorMessage")
            Return properties
        End Function

        ''' <summary>
        ''' The Select Case has no branches, so every property name returns Nothing: this entity has
        ''' no parent types.
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As System.Type = Entity.GetType()
            Return False
        End Function

        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As System.Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' Copies the entity by writing it to memory with a DataContractSerializer and reading it
        ''' back. The copy's OnDeserialized hook turns change tracking on for it.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblInvalidLogIn))
            Using stream As New System.IO.MemoryStream()
                serializer.WriteObject(stream, Me)
                ' Rewinds the stream, because WriteObject leaves it at the end, where ReadObject
                ' would find no data.
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), tblInvalidLogIn)
            End Using
        End Function

#End Region
#Region "Primitive Properties"

        ''' <summary>
        ''' Key property: once tracking is enabled, a different value may only be set while the
        ''' entity is Added, otherwise the setter throws. Assigning the current value does nothing,
        ''' and the setter records no original value.
        ''' </summary>
        <DataMember()>
        Public Property InvalidLogInID() As System.Guid
            Get
                Return _invalidLogInID
            End Get
            Set(value As System.Guid)
                If Not Object.Equals(_invalidLogInID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'InvalidLogInID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _invalidLogInID = value
                    OnPropertyChanged("InvalidLogInID")
                End If
            End Set
        End Property
        Private _invalidLogInID As System.Guid

        <DataMember()>
        Public Property DomainLogIn() As String
            Get
                Return _domainLogIn
            End Get
            Set(value As String)
                If Not Object.Equals(_domainLogIn, value) Then
                    ' Records the old value before overwriting it. Object.Equals compares strings
                    ' by value, so assigning equal text does nothing.
                    ChangeTracker.RecordOriginalValue("DomainLogIn", _domainLogIn)
                    _domainLogIn = value
                    OnPropertyChanged("DomainLogIn")
                End If
            End Set
        End Property
        Private _domainLogIn As String

        <DataMember()>
        Public Property ComputerName() As String
            Get
                Return _computerName
            End Get
            Set(value As String)
                If Not Object.Equals(_computerName, value) Then
                    ChangeTracker.RecordOriginalValue("ComputerName", _computerName)
                    _computerName = value
                    OnPropertyChanged("ComputerName")
                End If
            End Set
        End Property
        Private _computerName As String

        ''' <summary>
        ''' Not nullable, so a new instance holds DateTime.MinValue until a value is set.
        ''' </summary>
        <DataMember()>
        Public Property LogInDateTime() As System.DateTime
            Get
                Return _logInDateTime
            End Get
            Set(value As System.DateTime)
                If Not Object.Equals(_logInDateTime, value) Then
                    ChangeTracker.RecordOriginalValue("LogInDateTime", _logInDateTime)
                    _logInDateTime = value
                    OnPropertyChanged("LogInDateTime")
                End If
            End Set
        End Property
        Private _logInDateTime As System.DateTime

        <DataMember()>
        Public Property ErrorMessage() As String
            Get
                Return _errorMessage
            End Get
            Set(value As String)
                If Not Object.Equals(_errorMessage, value) Then
                    ChangeTracker.RecordOriginalValue("ErrorMessage", _errorMessage)
                    _errorMessage = value
                    OnPropertyChanged("ErrorMessage")
                End If
            End Set
        End Property
        Private _errorMessage As String

#End Region
#Region "Navigation Properties"


#End Region
#Region "ChangeTracking"

        ''' <summary>
        ''' Added and Deleted states are left alone; any other state becomes Modified before the
        ''' event is raised.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me,New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me,New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The getter creates the tracker on first use, so it never returns Nothing. The setter
        ''' moves the state handler from the old tracker to the new one, so only the current tracker
        ''' can trigger it.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging,
                        AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging,
                        AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging,
                        AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' Excluded from formatter-based serialization; the data-contract serializer reaches the
        ''' tracker through the ChangeTracker data member.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object,
            e As ObjectStateChangingEventArgs)
            ' On Deleted it calls ClearNavigationProperties, whose body here is empty, so deleting
            ' changes no values.
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region
#Region "Navigation Property Change Tracking"

#End Region
#Region "Serialization"

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized hooks.
        ''' </summary>
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ' Tracking starts only after all members are restored, so the values read from the
            ' stream are not recorded as edits.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Overridable so a derived class can clear its own references when the entity is deleted.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
        End Sub

#End Region
#Region "Association Fixup"

#End Region
    End Class

#End Region

End Namespace
