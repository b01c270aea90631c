Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized
Namespace Models
''' <summary>
''' Appointment of a governor to a school as a governor type, from StartDate until EndDate; a
''' finished appointment names its finish reason. tblGovApptPositions holds the positions held in it.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblGovFinishReason))> _
<KnownType(GetType(tblGovType))> _
<KnownType(GetType(tblSchool))> _
<KnownType(GetType(tblGovernor))> _
<KnownType(GetType(tblGovApptPosition))> _
Public Class tblGovAppointment
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

#Region "Primitive Properties"

    <DataMember()> _
    Public Property GovAppointment() As Guid
        Get
            Return _govAppointment
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_govAppointment, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'GovAppointment' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _govAppointment = value
                OnPropertyChanged("GovAppointment")
            End If
        End Set
    End Property
    Private _govAppointment As Guid

    <DataMember()> _
    Public Property SchoolID() As Guid
        Get
            Return _schoolID
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_schoolID, value) Then
                ChangeTracker.RecordOriginalValue("SchoolID", _schoolID)
                If Not IsDeserializing Then
                    If Me.tblSchool IsNot Nothing AndAlso Not Object.Equals(Me.tblSchool.SchoolID, value) Then
                        Me.tblSchool = Nothing
                    End If
                End If
                _schoolID = value
                OnPropertyChanged("SchoolID")
            End If
        End Set
    End Property
    Private _schoolID As Guid

    <DataMember()> _
    Public Property GovType() As Guid
        Get
            Return _govType
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_govType, value) Then
                ChangeTracker.RecordOriginalValue("GovType", _govType)
                If Not IsDeserializing Then
                    If Me.tblGovType IsNot Nothing AndAlso Not Object.Equals(Me.tblGovType.GovType, value) Then
                        Me.tblGovType = Nothing
                    End If
                End If
                _govType = value
                OnPropertyChanged("GovType")
            End If
        End Set
    End Property
    Private _govType As Guid

    <DataMember()> _
    Public Property Governor() As Guid
        Get
            Return _governor
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_governor, value) Then
                ChangeTracker.RecordOriginalValue("Governor", _governor)
                If Not IsDeserializing Then
                    If Me.tblGovernor IsNot Nothing AndAlso Not Object.Equals(Me.tblGovernor.Governor, value) Then
                        Me.tblGovernor = Nothing
                    End If
                End If
                _governor = value
                OnPropertyChanged("Governor")
            End If
        End Set
    End Property
    Private _governor As Guid

    <DataMember()> _
    Public Property StartDate() As Nullable(Of DateTime)
        Get
            Return _startDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            If Not Object.Equals(_startDate, value) Then
                ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                _startDate = value
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _startDate As Nullable(Of DateTime)

    <DataMember()> _
    Public Property EndDate() As Nullable(Of DateTime)
        Get
            Return _endDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            If Not Object.Equals(_endDate, value) Then
                ChangeTracker.RecordOriginalValue("EndDate", _endDate)
                _endDate = value
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property
    Private _endDate As Nullable(Of DateTime)

    <DataMember()> _
    Public Property GovFinishReason() As Nullable(Of Guid)
        Get
            Return _govFinishReason
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Object.Equals(_govFinishReason, value) Then
                ChangeTracker.RecordOriginalValue("GovFinishReason", _govFinishReason)
                If Not IsDeserializing Then
                    If Me.tblGovFinishReason IsNot Nothing AndAlso Not Object.Equals(Me.tblGovFinishReason.GovFinishReason, value) Then
                        Me.tblGovFinishReason = Nothing
                    End If
                End If
                _govFinishReason = value
                OnPropertyChanged("GovFinishReason")
            End If
        End Set
    End Property
    Private _govFinishReason As Nullable(Of Guid)

#End Region

#Region "Navigation Properties"

    <DataMember()> _
    Public Property tblGovFinishReason() As tblGovFinishReason
        Get
            Return _tblGovFinishReason
        End Get
        Set(ByVal value As tblGovFinishReason)
            If Not ReferenceEquals(_tblGovFinishReason, value) Then
                Dim previousValue = Me._tblGovFinishReason
                _tblGovFinishReason = value
                FixuptblGovFinishReason(previousValue)
                OnNavigationPropertyChanged("tblGovFinishReason")
            End If
        End Set
    End Property
    Private _tblGovFinishReason As tblGovFinishReason

    <DataMember()> _
    Public Property tblGovType() As tblGovType
        Get
            Return _tblGovType
        End Get
        Set(ByVal value As tblGovType)
            If Not ReferenceEquals(_tblGovType, value) Then
                Dim previousValue = Me._tblGovType
                _tblGovType = value
                FixuptblGovType(previousValue)
                OnNavigationPropertyChanged("tblGovType")
            End If
        End Set
    End Property
    Private _tblGovType As tblGovType

    <DataMember()> _
    Public Property tblSchool() As tblSchool
        Get
            Return _tblSchool
        End Get
        Set(ByVal value As tblSchool)
            If Not ReferenceEquals(_tblSchool, value) Then
                Dim previousValue = Me._tblSchool
                _tblSchool = value
                FixuptblSchool(previousValue)
                OnNavigationPropertyChanged("tblSchool")
            End If
        End Set
    End Property
    Private _tblSchool As tblSchool

    <DataMember()> _
    Public Property tblGovernor() As tblGovernor
        Get
            Return _tblGovernor
        End Get
        Set(ByVal value As tblGovernor)
            If Not ReferenceEquals(_tblGovernor, value) Then
                Dim previousValue = Me._tblGovernor
                _tblGovernor = value
                FixuptblGovernor(previousValue)
                OnNavigationPropertyChanged("tblGovernor")
            End If
        End Set
    End Property
    Private _tblGovernor As tblGovernor

    <DataMember()> _
    Public Property tblGovApptPositions() As TrackableCollection(Of tblGovApptPosition)
        Get
            If _tblGovApptPositions Is Nothing Then
                _tblGovApptPositions = New TrackableCollection(Of tblGovApptPosition)()
                AddHandler _tblGovApptPositions.CollectionChanged, AddressOf FixuptblGovApptPositions
            End If
            Return _tblGovApptPositions
        End Get
        Set(ByVal value As TrackableCollection(Of tblGovApptPosition))
            If Not ReferenceEquals(_tblGovApptPositions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblGovApptPositions IsNot Nothing Then
                    RemoveHandler _tblGovApptPositions.CollectionChanged, AddressOf FixuptblGovApptPositions
                End If
                _tblGovApptPositions = value
                If _tblGovApptPositions IsNot Nothing Then
                    AddHandler _tblGovApptPositions.CollectionChanged, AddressOf FixuptblGovApptPositions
                End If
                OnNavigationPropertyChanged("tblGovApptPositions")
            End If
        End Set
    End Property
    Private _tblGovApptPositions As TrackableCollection(Of tblGovApptPosition)

#End Region

#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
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

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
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

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        Me.tblGovFinishReason = Nothing
        Me.tblGovType = Nothing
        Me.tblSchool = Nothing
        Me.tblGovernor = Nothing
        tblGovApptPositions.Clear()
    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblGovFinishReason(ByVal previousValue As tblGovFinishReason)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGovAppointments.Contains(Me) Then
            previousValue.tblGovAppointments.Remove(Me)
        End If

        If tblGovFinishReason IsNot Nothing Then
            If Not tblGovFinishReason.tblGovAppointments.Contains(Me) Then
                tblGovFinishReason.tblGovAppointments.Add(Me)
            End If

            GovFinishReason = tblGovFinishReason.GovFinishReason
        ElseIf Not IsDeserializing Then
            GovFinishReason = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblGovFinishReason") AndAlso _
                (ChangeTracker.OriginalValues("tblGovFinishReason") Is tblGovFinishReason) Then
                ChangeTracker.OriginalValues.Remove("tblGovFinishReason")
            Else
                ChangeTracker.RecordOriginalValue("tblGovFinishReason", previousValue)
            End If
            If tblGovFinishReason IsNot Nothing AndAlso Not tblGovFinishReason.ChangeTracker.ChangeTrackingEnabled Then
                tblGovFinishReason.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblGovType(ByVal previousValue As tblGovType)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGovAppointments.Contains(Me) Then
            previousValue.tblGovAppointments.Remove(Me)
        End If

        If tblGovType IsNot Nothing Then
            If Not tblGovType.tblGovAppointments.Contains(Me) Then
                tblGovType.tblGovAppointments.Add(Me)
            End If

            GovType = tblGovType.GovType
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblGovType") AndAlso _
                (ChangeTracker.OriginalValues("tblGovType") Is tblGovType) Then
                ChangeTracker.OriginalValues.Remove("tblGovType")
            Else
                ChangeTracker.RecordOriginalValue("tblGovType", previousValue)
            End If
            If tblGovType IsNot Nothing AndAlso Not tblGovType.ChangeTracker.ChangeTrackingEnabled Then
                tblGovType.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblSchool(ByVal previousValue As tblSchool)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGovAppointments.Contains(Me) Then
            previousValue.tblGovAppointments.Remove(Me)
        End If

        If tblSchool IsNot Nothing Then
            If Not tblSchool.tblGovAppointments.Contains(Me) Then
                tblSchool.tblGovAppointments.Add(Me)
            End If

            SchoolID = tblSchool.SchoolID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblSchool") AndAlso _
                (ChangeTracker.OriginalValues("tblSchool") Is tblSchool) Then
                ChangeTracker.OriginalValues.Remove("tblSchool")
            Else
                ChangeTracker.RecordOriginalValue("tblSchool", previousValue)
            End If
            If tblSchool IsNot Nothing AndAlso Not tblSchool.ChangeTracker.ChangeTrackingEnabled Then
                tblSchool.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblGovernor(ByVal previousValue As tblGovernor)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGovAppointments.Contains(Me) Then
            previousValue.tblGovAppointments.Remove(Me)
        End If

        If tblGovernor IsNot Nothing Then
            If Not tblGovernor.tblGovAppointments.Contains(Me) Then
                tblGovernor.tblGovAppointments.Add(Me)
            End If

            Governor = tblGovernor.Governor
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblGovernor") AndAlso _
                (ChangeTracker.OriginalValues("tblGovernor") Is tblGovernor) Then
                ChangeTracker.OriginalValues.Remove("tblGovernor")
            Else
                ChangeTracker.RecordOriginalValue("tblGovernor", previousValue)
            End If
            If tblGovernor IsNot Nothing AndAlso Not tblGovernor.ChangeTracker.ChangeTrackingEnabled Then
                tblGovernor.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblGovApptPositions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblGovApptPosition In e.NewItems
                item.tblGovAppointment = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGovApptPositions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblGovApptPosition In e.OldItems
                If ReferenceEquals(item.tblGovAppointment, Me) Then
                    item.tblGovAppointment = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGovApptPositions", item)
                End If
            Next
        End If
    End Sub

#End Region

#Region "Constructors"

    Public Sub New()
        Me.GovAppointment = System.Guid.NewGuid
    End Sub

#End Region

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._govAppointment
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "GovAppointment"
    End Function

    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim RecordProperties As New List(Of String)

        RecordProperties.Add("SchoolID")
        RecordProperties.Add("GovType")
        RecordProperties.Add("Governor")
        RecordProperties.Add("StartDate")
        RecordProperties.Add("EndDate")
        RecordProperties.Add("GovFinishReason")

        Return RecordProperties
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "govfinishreason"
                Return GetType(tblGovFinishReason)
            Case "govtype"
                Return GetType(tblGovType)
            Case "schoolid"
                Return GetType(tblSchool)
            Case "governor"
                Return GetType(tblGovernor)
        End Select

        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblGovAppointment"
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType()
            Case GetType(tblGovApptPosition)
                Me.tblGovApptPositions.Add(CType(Entity, tblGovApptPosition))
                Return True
        End Select

        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType()
            Case GetType(tblGovApptPosition)
                Me.tblGovApptPositions.Remove(CType(Entity, tblGovApptPosition))
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Deep copy made by a data contract round trip; OnDeserialized turns tracking on for the copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblGovAppointment))

        Using ms As New System.IO.MemoryStream()
            serializer.WriteObject(ms, Me)
            ms.Position = 0
            Return DirectCast(serializer.ReadObject(ms), tblGovAppointment)
        End Using
    End Function
End Class
End Namespace
