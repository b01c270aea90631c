' Represents one financial period, keyed by a Guid and linked to a parent tblFinancialYear both
' through the FinancialYear foreign key and through a navigation reference. Scalar setters pass
' the old value to the ObjectChangeTracker and then call OnPropertyChanged, which marks the entity
' Modified. The navigation setter runs FixuptblFinancialYear, which keeps the parent's
' tblFinancialPeriods collection, the foreign key and the recorded original navigation in step.
' Deserialization callbacks suspend that fixup while members are read and then switch tracking on,
' and Clone relies on this.
Option Strict Off
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models


    <DataContract(IsReference:=True)>
    <[Serializable]()>
    <KnownType(GetType(tblFinancialYear))> _
    Public Class tblFinancialPeriod
        Implements IObjectWithChangeTracker, INotifyPropertyChanged
        Private _financialPeriod As System.Guid

        <DataMember()> _
        Public Property FinancialPeriod() As System.Guid
            Get
                Return _financialPeriod
            End Get
            Set(ByVal value As System.Guid)
                If (Not Object.Equals(_financialPeriod, value)) Then
                    ' Once tracking is enabled, the key may change only while the entity is Added;
                    ' otherwise an InvalidOperationException stops the change before the field or
                    ' the state is touched.
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'FinancialPeriod' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _financialPeriod = value
                    OnPropertyChanged("FinancialPeriod")
                End If
            End Set
        End Property

    Public Sub New()
            ' Goes through the FinancialPeriod setter, so the key guard and OnPropertyChanged both
            ' run, and the first ChangeTracker read there creates the tracker.
            FinancialPeriod = Guid.NewGuid
            ' Guid.Empty and the Nothing values below (0 for Byte, False for Boolean) equal the
            ' fields' defaults, so these setters find no change and record nothing.
            FinancialYear = Guid.Empty
            PeriodNo = Nothing
            Closed = Nothing
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _financialPeriod
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Financial Period"
    End Function

    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Results As New List(Of String)
        Results.Add("FinancialYear")
        Results.Add("PeriodNo")
        Results.Add("Closed")

        Return Results
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Matching ignores case: 'FinancialYear' lowers to 'financialyear' and yields
        ' tblFinancialYear, while 'PeriodNo' or any other name yields Nothing.
        Select Case ForeignKeyPropertyName.ToLower
            Case "financialyear"
                Return GetType(tblFinancialYear)
    
            Case Else : Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblFinancialPeriods"
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim Lookup1 As System.Type
        Lookup1 = Entity.GetType()

        Return False

    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim Lookup1 As System.Type
        Lookup1 = Entity.GetType()

        Return False
    End Function
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Makes a deep copy by a round trip through DataContractSerializer; the navigation and the
        ' tracker are DataMembers, so they are copied too.
        Dim InstanceType As Type = GetType(tblFinancialPeriod)
        Dim Accessor As New Runtime.Serialization.DataContractSerializer(InstanceType)
        Using stream As New IO.MemoryStream()
            Accessor.WriteObject(stream, Me)
            ' Rewinds so ReadObject sees the bytes just written; reading runs the deserialization
            ' callbacks, which leave the copy with tracking enabled.
            stream.Position = 0
            Return CType(Accessor.ReadObject(stream), tblFinancialPeriod)
        End Using
    End Function

    Private _financialYear As System.Guid

    <DataMember()> _
    Public Property FinancialYear() As System.Guid
        Get
            Return _financialYear
        End Get
        Set(ByVal value As System.Guid)
            ' Equal keys are ignored, so reassigning the same year neither records an original
            ' value nor marks the entity Modified.
            If (Not Object.Equals(_financialYear, value)) Then
                ChangeTracker.RecordOriginalValue("FinancialYear", _financialYear)
                ' Outside deserialization, a loaded parent whose key differs from the new value is
                ' dropped, so the navigation and the key do not disagree. While reading, the
                ' streamed navigation is kept whatever order the members arrive in.
                If (Not IsDeserializing) Then
                    If (Me.tblFinancialYear IsNot Nothing AndAlso Not Object.Equals(Me.tblFinancialYear.FinancialYear, value)) Then
                        Me.tblFinancialYear = Nothing
                    End If
                End If
                _financialYear = value
                OnPropertyChanged("FinancialYear")
            End If
        End Set
    End Property

    Private _periodNo As Byte

    <DataMember()> _
    Public Property PeriodNo() As Byte
        Get
            Return _periodNo
        End Get
        Set(ByVal value As Byte)
            If (Not Object.Equals(_periodNo, value)) Then
                ChangeTracker.RecordOriginalValue("PeriodNo", _periodNo)
                _periodNo = value
                OnPropertyChanged("PeriodNo")
            End If
        End Set
    End Property

    Private _closed As Boolean

    <DataMember()> _
    Public Property Closed() As Boolean
        Get
            Return _closed
        End Get
        Set(ByVal value As Boolean)
            If (Not Object.Equals(_closed, value)) Then
                ChangeTracker.RecordOriginalValue("Closed", _closed)
                _closed = value
                OnPropertyChanged("Closed")
            End If
        End Set
    End Property

    Private _tblFinancialYear As tblFinancialYear

    <DataMember()> _
    Public Property tblFinancialYear() As tblFinancialYear
        Get
            Return _tblFinancialYear
        End Get
        Set(ByVal value As tblFinancialYear)
            If (Not ReferenceEquals(_tblFinancialYear, value)) Then
                Dim previousValue As tblFinancialYear = _tblFinancialYear
                ' The field is set before the fixup runs, so FixuptblFinancialYear sees the new
                ' parent through the property and the old one through previousValue.
                _tblFinancialYear = value
                FixuptblFinancialYear(previousValue)
                ' Navigation changes raise PropertyChanged without touching the state; any move to
                ' Modified comes from the FinancialYear key copy inside the fixup.
                OnNavigationPropertyChanged("tblFinancialYear")
            End If
        End Set
    End Property

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted are kept as they are, so editing a new row leaves it Added and
            ' editing a deleted row does not turn it into Modified.
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first read and hooked to HandleObjectStateChanging, so the getter
                ' never returns Nothing and the delete handler is always attached.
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

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' On deletion the navigation is cleared, and the fixup then removes this period from
            ' the year's tblFinancialPeriods.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub


        Private _isDeserializing As Boolean

        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        <OnDeserializing>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Every deserialized instance, including each Clone result, comes back with tracking
            ' enabled.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub


        ' Entity with primary key.
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblFinancialYear = Nothing
        End Sub

        Private Sub FixuptblFinancialYear(previousValue As tblFinancialYear)
            If IsDeserializing Then
                Return
            End If
            ' Detaches from the old year's collection, but only while that collection still lists
            ' this period.
            If (previousValue IsNot Nothing AndAlso previousValue.tblFinancialPeriods.Contains(Me)) Then
                previousValue.tblFinancialPeriods.Remove(Me)
            End If
        If Me.tblFinancialYear IsNot Nothing Then
            If Not Me.tblFinancialYear.tblFinancialPeriods.Contains(Me) Then
                Me.tblFinancialYear.tblFinancialPeriods.Add(Me)
            End If
            ' Copies the parent key into the foreign key. The FinancialYear setter then finds the
            ' navigation already matching, so it records the old key and marks the entity Modified
            ' without clearing the link. Setting the navigation to Nothing leaves FinancialYear
            ' unchanged.
            FinancialYear = Me.tblFinancialYear.FinancialYear
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' Reverting to the recorded original drops the entry instead of storing another:
            ' changing year A to B records A, and changing B back to A finds A and removes the
            ' entry.
            If ChangeTracker.OriginalValues.ContainsKey("tblFinancialYear") _
               AndAlso ChangeTracker.OriginalValues("tblFinancialYear") Is Me.tblFinancialYear Then
                ChangeTracker.OriginalValues.Remove("tblFinancialYear")
            Else
                ChangeTracker.RecordOriginalValue("tblFinancialYear", previousValue)
            End If
            ' A parent attached to a tracked period starts tracking too, so later changes to it
            ' are recorded.
            If Me.tblFinancialYear IsNot Nothing AndAlso Not Me.tblFinancialYear.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblFinancialYear.StartTracking()
            End If
        End If
    End Sub

End Class

End Namespace
