' Represents one governor appointment row as a serializable object that records its edits in an
' ObjectChangeTracker. Every property setter takes the same path: it compares old and new values
' with Object.Equals, hands the old value to RecordOriginalValue, stores the new one, then calls
' OnPropertyChanged, which marks the tracker Modified unless it is Added or Deleted and raises
' PropertyChanged. The ChangeTracker getter creates the tracker on first use and subscribes
' HandleObjectStateChanging, so a move to Deleted reaches ClearNavigationProperties. Clone reuses
' the data-contract path, and OnDeserializedMethod turns tracking back on once the members are
' restored.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject


Namespace Models

''' <summary>
''' IsReference:=True makes the data-contract serializer write each object once and refer to it by
''' id afterwards, so shared references and cycles survive a round trip such as the one in Clone.
''' </summary>
<Serializable(), DataContract(IsReference:=True)>  _
Public Class vwGovernorAppointment
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Reads the GovernorID field directly, so asking for the key neither creates a tracker nor
    ''' marks anything changed.
    ''' </summary>
    Public Function EntityKey() As Global.System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _GovernorID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ""
    End Function

    ''' <summary>
    ''' Builds a fresh list on every call, so a caller's changes do not carry into later calls. It
    ''' names five of the ten primitive properties: the two nullable Guids and three of the text
    ''' fields.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim result As New List(Of String)
        result.Add("SchoolID")
        result.Add("SchoolName")
        result.Add("GovFinishReason")
        result.Add("GovFinishReasonDsc")
        result.Add("GovTypeDsc")
        Return result
    End Function

    ''' <summary>
    ''' Answers Nothing whatever name is passed, so no foreign-key property of this class resolves
    ''' to a parent type.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim key As String = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Reports False for every entity, and RemoveEntityFromCollection below does the same, so this
    ''' class takes no related entities into collections.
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
    ''' Deep-copies by writing this object to an in-memory stream and reading it back. Only
    ''' DataMember properties travel, and the copy passes through OnDeserializedMethod, so it comes
    ''' back with tracking enabled. The rewind before ReadObject is required, or reading would start
    ''' at the stream's end.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(vwGovernorAppointment))
        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), vwGovernorAppointment)
        End Using
    End Function

#Region "Primitive Properties"

    <DataMember()> _
    Public Property GovernorID() As Global.System.Guid
        Get
            Return _GovernorID
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_GovernorID, value) Then
                ' Recording before the assignment is what captures the previous value; if the two
                ' lines were swapped, the tracker would receive the new value as the original.
                ChangeTracker.RecordOriginalValue("GovernorID", _GovernorID)
                _GovernorID = value
                OnPropertyChanged("GovernorID")
            End If
        End Set
    End Property
    Private _GovernorID As Global.System.Guid

    <DataMember()> _
    Public Property SchoolID() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _SchoolID
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            ' A Nullable(Of Guid) without a value boxes to Nothing. Setting Nothing over Nothing
            ' therefore counts as equal and is ignored, while setting a Guid over Nothing passes
            ' Nothing to the tracker as the original.
            If Not Object.Equals(_SchoolID, value) Then
                ChangeTracker.RecordOriginalValue("SchoolID", _SchoolID)
                _SchoolID = value
                OnPropertyChanged("SchoolID")
            End If
        End Set
    End Property
    Private _SchoolID As Global.System.Nullable(Of Global.System.Guid)

    <DataMember()> _
    Public Property SchoolName() As String
        Get
            Return _SchoolName
        End Get
        Set(value As String)
            If Not Object.Equals(_SchoolName, value) Then
                ChangeTracker.RecordOriginalValue("SchoolName", _SchoolName)
                _SchoolName = value
                OnPropertyChanged("SchoolName")
            End If
        End Set
    End Property
    Private _SchoolName As String

    <DataMember()> _
    Public Property StartDate() As Global.System.DateTime
        Get
            Return _StartDate
        End Get
        Set(value As Global.System.DateTime)
            If Not Object.Equals(_StartDate, value) Then
                ChangeTracker.RecordOriginalValue("StartDate", _StartDate)
                _StartDate = value
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _StartDate As Global.System.DateTime

    <DataMember()> _
    Public Property EndDate() As Global.System.DateTime
        Get
            Return _EndDate
        End Get
        Set(value As Global.System.DateTime)
            If Not Object.Equals(_EndDate, value) Then
                ChangeTracker.RecordOriginalValue("EndDate", _EndDate)
                _EndDate = value
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property
    Private _EndDate As Global.System.DateTime

    <DataMember()> _
    Public Property GovFinishReason() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _GovFinishReason
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            If Not Object.Equals(_GovFinishReason, value) Then
                ChangeTracker.RecordOriginalValue("GovFinishReason", _GovFinishReason)
                _GovFinishReason = value
                OnPropertyChanged("GovFinishReason")
            End If
        End Set
    End Property
    Private _GovFinishReason As Global.System.Nullable(Of Global.System.Guid)

    <DataMember()> _
    Public Property GovFinishReasonDsc() As String
        Get
            Return _GovFinishReasonDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_GovFinishReasonDsc, value) Then
                ChangeTracker.RecordOriginalValue("GovFinishReasonDsc", _GovFinishReasonDsc)
                _GovFinishReasonDsc = value
                OnPropertyChanged("GovFinishReasonDsc")
            End If
        End Set
    End Property
    Private _GovFinishReasonDsc As String

    <DataMember()> _
    Public Property GovType() As Global.System.Guid
        Get
            Return _GovType
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_GovType, value) Then
                ChangeTracker.RecordOriginalValue("GovType", _GovType)
                _GovType = value
                OnPropertyChanged("GovType")
            End If
        End Set
    End Property
    Private _GovType As Global.System.Guid

    <DataMember()> _
    Public Property GovTypeDsc() As String
        Get
            Return _GovTypeDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_GovTypeDsc, value) Then
                ChangeTracker.RecordOriginalValue("GovTypeDsc", _GovTypeDsc)
                _GovTypeDsc = value
                OnPropertyChanged("GovTypeDsc")
            End If
        End Set
    End Property
    Private _GovTypeDsc As String

    <DataMember()> _
    Public Property GovAppointment() As Global.System.Guid
        Get
            Return _GovAppointment
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_GovAppointment, value) Then
                ChangeTracker.RecordOriginalValue("GovAppointment", _GovAppointment)
                _GovAppointment = value
                OnPropertyChanged("GovAppointment")
            End If
        End Set
    End Property
    Private _GovAppointment As Global.System.Guid

#End Region

#Region "Change Tracking"

    ''' <summary>
    ''' Any edit turns the tracker state to Modified unless it is Added or Deleted, so objects in
    ''' those two states keep them. The event is raised in every case; for example, a Modified row
    ''' whose SchoolName changes stays Modified and still notifies listeners.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso (ChangeTracker.State <> ObjectState.Deleted)) Then
            ChangeTracker.State = ObjectState.Modified
        End If

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises PropertyChanged without touching the tracker state, so changes reported here never
    ''' mark the object Modified.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Creating the tracker on first read lets every setter call ChangeTracker without a null
    ''' check, and wiring the handler here covers trackers made this way.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Unhooking the old tracker first stops it calling into this object after replacement.
            ' It also avoids a second subscription when the same tracker is assigned again.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Acts only on a move into Deleted. ClearNavigationProperties is empty here, so the call does
    ''' nothing unless a derived class overrides it.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are restored. It clears the flag set by OnDeserializingMethod and
    ''' enables tracking through the getter, which creates a tracker if none was restored.
    ''' </summary>
    <OnDeserialized>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
    End Sub

#End Region

End Class
End Namespace
