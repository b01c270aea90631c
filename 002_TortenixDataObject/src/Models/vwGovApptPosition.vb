' Holds one appointment-to-position row as a change-tracked entity that can be serialized by data
' contract, and it is keyed by the GovAppointmentID value. Each property setter compares the
' incoming value with its field and passes the old value to the shared ObjectChangeTracker. It
' then stores the new value and calls OnPropertyChanged, which marks the tracker Modified unless
' it is Added or Deleted, and raises PropertyChanged. The tracker is created lazily and is wired
' to HandleObjectStateChanging whenever it is created or replaced. The deserialization callbacks
' bracket every read, including the one inside Clone, and re-enable tracking afterwards.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' IsReference:=True makes the DataContractSerializer write an object identity so a shared
    ''' instance is emitted once and referenced after that. Serializable serves field-based
    ''' formatters, which skip the NonSerialized tracker field.
    ''' </summary>
    <DataContract(IsReference:=True)>
    <Serializable()>
    Public Class vwGovApptPosition
        Implements IObjectWithChangeTracker, INotifyPropertyChanged


        ''' <summary>
        ''' Reads the backing field directly, so the key changes as soon as the GovAppointmentID
        ''' setter stores a new value.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _govAppointmentID
        End Function
        ''' <summary>
        ''' Always yields an empty string, whatever the property values are.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return ""

        End Function
        ''' <summary>
        ''' A new empty list is built on every call, so a caller can add to the result without
        ''' affecting later calls.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim Result As New List(Of String)


            Return Result

        End Function


        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim propName As String
            ' ToLower is called on the argument, so passing Nothing raises NullReferenceException
            ' before the Select runs.
            propName = ForeignKeyPropertyName.ToLower

            ' Every name, in any letter case, falls to Case Else, so no foreign key maps to a
            ' parent type here.
            Select Case propName
                Case Else
                    Return Nothing
            End Select
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""

        End Function
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            ' Entity.GetType needs a non-Nothing argument, and every type reaches Case Else, so
            ' the method reports False and changes nothing.
            Select Case Entity.GetType
                Case Else
                    Return False
            End Select
        End Function
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            ' Mirrors AddEntityToCollection: a non-Nothing entity is required, and every type
            ' returns False.
            Select Case Entity.GetType
                Case Else
                    Return False
            End Select
        End Function


        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Serializes every DataMember member, ChangeTracker included, and reads them back into
            ' a separate instance. The OnDeserializing and OnDeserialized callbacks therefore run
            ' on the copy.
            Dim dcs As New Runtime.Serialization.DataContractSerializer(GetType(vwGovApptPosition))
            Using ms As New IO.MemoryStream
                dcs.WriteObject(ms, Me)
                ' The stream must be rewound after writing, or ReadObject would start at the end
                ' and find no data.
                ms.Position = 0
                Return DirectCast(dcs.ReadObject(ms), vwGovApptPosition)
            End Using

        End Function


        <DataMember()>
        Public Property GovAppointmentID() As Guid
            Get
                Return _govAppointmentID
            End Get
            Set(ByVal value As Guid)
                ' Object.Equals boxes both Guids and compares them by value, so assigning the
                ' current ID again records nothing, leaves the state alone and raises no event.
                If (Not Object.Equals(_govAppointmentID, value)) Then
                    ' The old value is captured before the field is overwritten, and reversing
                    ' these lines would record the new value as the original.
                    ChangeTracker.RecordOriginalValue("GovAppointmentID", _govAppointmentID)
                    _govAppointmentID = value
                    OnPropertyChanged("GovAppointmentID")
                End If
            End Set
        End Property
        Private _govAppointmentID As Guid

        <DataMember()>
        Public Property GovPositionID() As Guid
            Get
                Return _govPositionID
            End Get
            Set(ByVal value As Guid)
                If (Not Object.Equals(_govPositionID, value)) Then
                    ChangeTracker.RecordOriginalValue("GovPositionID", _govPositionID)
                    _govPositionID = value
                    OnPropertyChanged("GovPositionID")
                End If
            End Set
        End Property
        Private _govPositionID As Guid

        <DataMember()>
        Public Property Position() As String
            Get
                Return _position
            End Get
            Set(ByVal value As String)
                ' With strings, Nothing to "" counts as a change because Object.Equals(Nothing,
                ' "") is False, while "A" to "A" is skipped.
                If (Not Object.Equals(_position, value)) Then
                    ChangeTracker.RecordOriginalValue("Position", _position)
                    _position = value
                    OnPropertyChanged("Position")
                End If
            End Set
        End Property
        Private _position As String

        <DataMember()>
        Public Property PositionStartDate() As Date
            Get
                Return _positionStartDate
            End Get
            Set(ByVal value As Date)
                If (Not Object.Equals(_positionStartDate, value)) Then
                    ChangeTracker.RecordOriginalValue("PositionStartDate", _positionStartDate)
                    _positionStartDate = value
                    OnPropertyChanged("PositionStartDate")
                End If
            End Set
        End Property
        Private _positionStartDate As Date

        <DataMember()>
        Public Property PositionEndDate() As Date
            Get
                Return _positionEndDate
            End Get
            Set(ByVal value As Date)
                If (Not Object.Equals(_positionEndDate, value)) Then
                    ChangeTracker.RecordOriginalValue("PositionEndDate", _positionEndDate)
                    _positionEndDate = value
                    OnPropertyChanged("PositionEndDate")
                End If
            End Set
        End Property
        Private _positionEndDate As Date

#Region "Property Changed Notification"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Example: an Unchanged entity becomes Modified on its first edit, while an Added
            ' entity stays Added and a Deleted one stays Deleted.
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            ' The event is raised after the state update, so handlers that inspect ChangeTracker
            ' already see the new state.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        ''' <summary>
        ''' The event is Private, so listeners can only subscribe through an INotifyPropertyChanged
        ''' reference.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler _
            Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Change Tracking"

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker _
            Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Creating the tracker on demand means setters and OnPropertyChanged never
                ' dereference Nothing, even on a new instance.
                If (_changeTracker Is Nothing) Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The handler is detached from the outgoing tracker so that tracker no longer
                ' calls this entity. Assigning Nothing is allowed, and the getter builds a fresh
                ' tracker on next access.
                If (_changeTracker IsNot Nothing) Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If (_changeTracker IsNot Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a move to Deleted triggers cleanup, and ClearNavigationProperties does nothing
            ' in this class.
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region

#Region "Deserialization Handling"
        ''' <summary>
        '''     Tracks whether this entity object is currently being deserialized from a stream.
        '''     If so, relationship fixup should be skipped, since the related object instances
        '''     will be created separately.
        ''' </summary>
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        '' <summary>
        ''     This method is called when the object is deserializing.
        '' </summary>
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' This runs before any member is assigned during a read, so IsDeserializing is True
            ' while the serializer sets properties.
            IsDeserializing = True
        End Sub

        '' <summary>
        ''     This method is called when deserialization is complete.
        '' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ' Reading ChangeTracker creates a tracker if none was deserialized, so tracking is
            ' enabled on a non-Nothing instance.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub
#End Region

#Region "Navigation Properties"

        ''' <summary>
        '''     Nulls out all navigation properties
        '''     that are on the other end of a foreign key relationship
        '''     (Many-to-One / One-to-One where this entity holds the primary key).
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            '' This entity does not contain any navigation properties that hold a foreign key.
        End Sub

#End Region

    End Class


End Namespace
