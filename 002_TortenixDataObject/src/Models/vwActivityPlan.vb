' Holds one row of an activity-plan view as a self-tracking entity with six scalar properties and
' no relationships. Each setter skips unchanged values, records the old value in the ChangeTracker
' and calls OnPropertyChanged, which moves an unchanged object to Modified. The interface members
' that deal with parents and collections return Nothing or False, and ClearNavigationProperties
' does nothing, so deletion only changes state. Tracking is switched on when deserialization
' finishes.
Imports System, System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.ComponentModel
Namespace Models
<Serializable()>
<DataContract(IsReference:=True)>
Public Class vwActivityPlan
    Implements Models.IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' The ActivityPlan field serves as the entity key.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _activityPlan
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ""
    End Function

    ''' <summary>
    ''' Lists three of the six properties for data binding; the description, key and start date are
    ''' left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("ActivityRateDsc")
        properties.Add("VenueContactID")
        properties.Add("Teachers")
        Return properties
    End Function

    ''' <summary>
    ''' With no navigation properties, any foreign-key name yields Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim key As String = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Returns False for any entity passed, since the view has no child collections.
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
    ''' Round-trips this object through DataContractSerializer and a memory stream to make a
    ''' separate copy, which OnDeserializedMethod returns with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(vwActivityPlan))
        Using stream As New System.IO.MemoryStream()
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), vwActivityPlan)
        End Using
    End Function

#Region "Scalar Properties"

    Private _activityPlanDsc As String
    <DataMember()>
    Public Property ActivityPlanDsc() As String
        Get
            Return _activityPlanDsc
        End Get
        Set(ByVal value As String)
            ' Object.Equals treats two Nothing strings as equal, so assigning Nothing over Nothing
            ' neither records an original value nor marks the object Modified.
            If Not Object.Equals(_activityPlanDsc, value) Then
                ChangeTracker.RecordOriginalValue("ActivityPlanDsc", _activityPlanDsc)
                _activityPlanDsc = value
                OnPropertyChanged("ActivityPlanDsc")
            End If
        End Set
    End Property


    Private _activityPlan As Guid
    <DataMember()>
    Public Property ActivityPlan() As Guid
        Get
            Return _activityPlan
        End Get
        Set(ByVal value As Guid)
            ' Although ActivityPlan is the entity key, it is tracked like any other field, with
            ' its old value recorded before the change.
            If Not Object.Equals(_activityPlan, value) Then
                ChangeTracker.RecordOriginalValue("ActivityPlan", _activityPlan)
                _activityPlan = value
                OnPropertyChanged("ActivityPlan")
            End If
        End Set
    End Property


    Private _startDate As Date
    <DataMember()>
    Public Property StartDate() As Date
        Get
            Return _startDate
        End Get
        Set(ByVal value As Date)
            If Not Object.Equals(_startDate, value) Then
                ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                _startDate = value
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property


    Private _activityRateDsc As String
    <DataMember()>
    Public Property ActivityRateDsc() As String
        Get
            Return _activityRateDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_activityRateDsc, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRateDsc", _activityRateDsc)
                _activityRateDsc = value
                OnPropertyChanged("ActivityRateDsc")
            End If
        End Set
    End Property


    Private _venueContactID As Nullable(Of Guid)
    <DataMember()>
    Public Property VenueContactID() As Nullable(Of Guid)
        Get
            Return _venueContactID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' Both values are boxed, so two empty values compare equal and two values with
            ' HasValue set compare by Guid.
            If Not Object.Equals(_venueContactID, value) Then
                ChangeTracker.RecordOriginalValue("VenueContactID", _venueContactID)
                _venueContactID = value
                OnPropertyChanged("VenueContactID")
            End If
        End Set
    End Property


    Private _teachers As String
    <DataMember()>
    Public Property Teachers() As String
        Get
            Return _teachers
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_teachers, value) Then
                ChangeTracker.RecordOriginalValue("Teachers", _teachers)
                _teachers = value
                OnPropertyChanged("Teachers")
            End If
        End Set
    End Property


#End Region

#Region "Navigation Properties"

#End Region

#Region "Change Tracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted are left as they are; any other state becomes Modified.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first access and subscribed to HandleObjectStateChanging, so setters
            ' always find a tracker to record into.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Moving the handler from the old tracker to the new one keeps a replaced tracker from
            ' calling back into this object.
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
        ' Deletion calls ClearNavigationProperties, which has nothing to clear because the view
        ' has no relationships.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Deserialize Event Handlers & IsDeserializing"

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' Set before members are assigned, so code checking IsDeserializing can tell loading from
        ' editing.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Tracking begins only after every member is loaded, so loaded values are not counted as
        ' edits.
        ChangeTracker.ChangeTrackingEnabled = True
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

#End Region

#Region "Clear Navigation Properties"

    Protected Overridable Sub ClearNavigationProperties()
    End Sub

#End Region

''' <summary>
''' DataContractSerializer does not run constructors, so the tracker is created lazily by its getter
''' rather than here.
''' </summary>
Sub New()

    MyBase.New

End Sub

End Class
End Namespace
