' Holds one yearly allowance row for a teacher contract as a self-tracking entity that can be
' data-bound and serialized. It has two parents: tblTeacherContract, linked by the TeacherContract
' foreign key, and tblActivity, linked by Allowance. Each parent has its own fixup method that
' keeps the reference, the key and that parent's tblTeacherContractYearAllowances collection
' consistent. Primitive setters record original values and mark the entity Modified through
' OnPropertyChanged. The deserialization hooks suspend fixups while the serializer rebuilds the
' graph and then enable tracking; HandleCascadeDelete gives other entities a way to pass their
' deletion on to this row.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO
Imports Newtonsoft.Json


Namespace Models
    ''' <summary>
    ''' IsReference preserves shared references and the cycles between this row and its parents'
    ''' collections. Each KnownType lets the DataContract serializer accept one of the two parent
    ''' types in the graph.
    ''' </summary>
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblActivity))> _
    <KnownType(GetType(tblTeacherContract))> _
    Public Class tblTeacherContractYearAllowance
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged


#Region "Primitive Properties"
        Private _teacherContract As Guid
        <DataMember()> _
        Public Property TeacherContract() As Guid
            Get
                Return _teacherContract
            End Get
            Set(ByVal value As Guid)
                If (TeacherContract <> value) Then
                    ChangeTracker.RecordOriginalValue("TeacherContract", _teacherContract)
                    ' The key and the reference are restored separately while deserializing, so
                    ' the mismatch check waits until deserialization has finished. Otherwise a new
                    ' ID that differs from the attached contract's own TeacherContract drops that
                    ' reference, which removes this row from the contract's collection.
                    If Not IsDeserializing Then
                        If Me.tblTeacherContract IsNot Nothing Then
                            If Me.tblTeacherContract.TeacherContract <> value Then
                                Me.tblTeacherContract = Nothing
                            End If
                        End If
                    End If
                    _teacherContract = value
                    OnPropertyChanged("TeacherContract")
                End If
            End Set
        End Property

        Private _academicYear As Short
        <DataMember()> _
        Public Property AcademicYear() As Short
            Get
                Return _academicYear
            End Get
            Set(ByVal value As Short)
                ' Comparing before assigning keeps an unchanged value from recording an original
                ' value or marking the entity Modified.
                If (AcademicYear <> value) Then
                    ChangeTracker.RecordOriginalValue("AcademicYear", _academicYear)
                    _academicYear = value
                    OnPropertyChanged("AcademicYear")
                End If
            End Set
        End Property

        Private _allowance As Guid
        <DataMember()> _
        Public Property Allowance() As Guid
            Get
                Return _allowance
            End Get
            Set(ByVal value As Guid)
                ' Allowance is the foreign key matched against tblActivity.Activity. Example: the
                ' attached activity has Activity X and Allowance is set to Y, so tblActivity
                ' becomes Nothing; when FixuptblActivity writes X back, the values match and the
                ' reference stays.
                If (Allowance <> value) Then
                    ChangeTracker.RecordOriginalValue("Allowance", _allowance)
                    If Not IsDeserializing Then
                        If Me.tblActivity IsNot Nothing Then
                            If Me.tblActivity.Activity <> value Then
                                Me.tblActivity = Nothing
                            End If
                        End If
                    End If
                    _allowance = value
                    OnPropertyChanged("Allowance")
                End If
            End Set
        End Property

        Private _minutesPerYear As Short
        <DataMember()> _
        Public Property MinutesPerYear() As Short
            Get
                Return _minutesPerYear
            End Get
            Set(ByVal value As Short)
                If (MinutesPerYear <> value) Then
                    ChangeTracker.RecordOriginalValue("MinutesPerYear", _minutesPerYear)
                    _minutesPerYear = value
                    OnPropertyChanged("MinutesPerYear")
                End If
            End Set
        End Property

        Private _minimumMinutes As Short
        <DataMember()> _
        Public Property MinimumMinutes() As Short
            Get
                Return _minimumMinutes
            End Get
            Set(ByVal value As Short)
                If (MinimumMinutes <> value) Then
                    ChangeTracker.RecordOriginalValue("MinimumMinutes", _minimumMinutes)
                    _minimumMinutes = value
                    OnPropertyChanged("MinimumMinutes")
                End If
            End Set
        End Property

        Private _teacherContractYearAllowance As Guid
        <DataMember()> _
        Public Property TeacherContractYearAllowance() As Guid
            Get
                Return _teacherContractYearAllowance
            End Get
            Set(ByVal value As Guid)
                If (TeacherContractYearAllowance <> value) Then
                    ' EntityKey returns this value, so once tracking is on it can change only
                    ' while the entity is Added; any other state throws before the field changes.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> Models.ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'TeacherContractYearAllowance' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _teacherContractYearAllowance = value
                    OnPropertyChanged("TeacherContractYearAllowance")
                End If
            End Set
        End Property


#End Region

#Region "Navigation Properties"

        Private _tblActivity As tblActivity
        <DataMember()> _
        Public Property tblActivity() As tblActivity
            Get
                Return _tblActivity
            End Get
            Set(ByVal value As tblActivity)
                ' The field is set before the fixup so that the fixup sees the new activity, while
                ' previousValue lets it leave the old activity's collection.
                ' OnNavigationPropertyChanged only raises the event and leaves the state as it is.
                If (Not ReferenceEquals(_tblActivity, value)) Then
                    Dim previousValue As tblActivity = Me._tblActivity
                    _tblActivity = value
                    FixuptblActivity(previousValue)
                    OnNavigationPropertyChanged("tblActivity")
                End If
            End Set
        End Property

        Private _tblTeacherContract As tblTeacherContract
        <DataMember()> _
        Public Property tblTeacherContract() As tblTeacherContract
            Get
                Return _tblTeacherContract
            End Get
            Set(ByVal value As tblTeacherContract)
                If (Not ReferenceEquals(_tblTeacherContract, value)) Then
                    Dim previousValue As tblTeacherContract = Me._tblTeacherContract
                    _tblTeacherContract = value
                    FixuptblTeacherContract(previousValue)
                    OnNavigationPropertyChanged("tblTeacherContract")
                End If
            End Set
        End Property

#End Region

#Region "ChangeTracking"


        ''' <summary>
        ''' A primitive change turns any tracked state except Added or Deleted into Modified, so
        ''' pending inserts and deletes are not downgraded to updates. The ChangeTracker read
        ''' creates the tracker if none exists yet.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If ((Me.ChangeTracker.State <> ObjectState.Added) _
                        AndAlso (Me.ChangeTracker.State <> ObjectState.Deleted)) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Field-based serialization skips this field; the DataContract serializer carries the
        ''' tracker through the ChangeTracker property.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' The getter creates the tracker on first use and attaches HandleObjectStateChanging. The
        ''' setter detaches that handler from the old tracker before attaching it to the new one, so
        ''' only one tracker drives the delete cleanup.
        ''' </summary>
        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If (_changeTracker Is Nothing) Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                If (Not _changeTracker Is Nothing) Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If (Not _changeTracker Is Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        ''' <summary>
        ''' Clearing both parent references on the way to Deleted runs both fixups, which take this
        ''' row out of each parent's collection.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' This method has the ObjectStateChanging handler signature and is Friend, so other types
        ''' in the assembly can subscribe it to a parent's tracker; a parent moving to Deleted then
        ''' marks this row deleted too.
        ''' </summary>
        Friend Sub HandleCascadeDelete(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                Me.MarkAsDeleted()
            End If
        End Sub

        Private _isDeserializing As Boolean
        Protected Property IsDeserializing() As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property

        ''' <summary>
        ''' This flag is set before any member is filled, so setters and fixups that run during the
        ''' read leave the half-built graph alone.
        ''' </summary>
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = True
        End Sub

        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' After the read, tracking is enabled, so a deserialized or cloned row records its
            ' later changes.
            Me.IsDeserializing = False
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            tblActivity = Nothing
            tblTeacherContract = Nothing
        End Sub

        ''' <summary>
        ''' The fixup detaches from the previous activity's collection, joins the new one without
        ''' duplicating, copies Activity into Allowance, and records the reference change when
        ''' tracking is on.
        ''' </summary>
        Private Sub FixuptblActivity(ByVal previousValue As tblActivity)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblTeacherContractYearAllowances.Contains(Me) Then
                previousValue.tblTeacherContractYearAllowances.Remove(Me)
            End If

            If (Me.tblActivity IsNot Nothing) Then
                If (Not Me.tblActivity.tblTeacherContractYearAllowances.Contains(Me)) Then
                    Me.tblActivity.tblTeacherContractYearAllowances.Add(Me)
                End If
                ' Assigning through the property records the old foreign key and marks Modified;
                ' because the value now equals the activity's own, the setter keeps the reference.
                Me.Allowance = Me.tblActivity.Activity

            End If
            ' Example: activity A1 replaced by A2 stores A1 as the original; setting A1 back finds
            ' A1 stored and removes the entry, so a reverted link leaves no original value.
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblActivity") _
                    AndAlso (Me.ChangeTracker.OriginalValues("tblActivity") Is Me.tblActivity) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblActivity")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblActivity", previousValue)
                End If
                ' An untracked activity attached to a tracked row starts tracking, so both ends of
                ' the link record changes.
                If (Me.tblActivity IsNot Nothing) AndAlso (Not Me.tblActivity.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblActivity.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' This fixup follows the same steps as FixuptblActivity for the contract side, using the
        ''' contract's tblTeacherContractYearAllowances collection and its TeacherContract value.
        ''' </summary>
        Private Sub FixuptblTeacherContract(ByVal previousValue As tblTeacherContract)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblTeacherContractYearAllowances.Contains(Me) Then
                previousValue.tblTeacherContractYearAllowances.Remove(Me)
            End If

            If (Me.tblTeacherContract IsNot Nothing) Then
                If (Not Me.tblTeacherContract.tblTeacherContractYearAllowances.Contains(Me)) Then
                    Me.tblTeacherContract.tblTeacherContractYearAllowances.Add(Me)
                End If
                Me.TeacherContract = Me.tblTeacherContract.TeacherContract

            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblTeacherContract") _
                    AndAlso (Me.ChangeTracker.OriginalValues("tblTeacherContract") Is Me.tblTeacherContract) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblTeacherContract")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblTeacherContract", previousValue)
                End If
                ' An untracked contract is started as well, so later edits to the contract are
                ' recorded too.
                If (Me.tblTeacherContract IsNot Nothing) AndAlso (Not Me.tblTeacherContract.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblTeacherContract.StartTracking()
                End If
            End If
        End Sub


#End Region

#Region "Constructor"

        ''' <summary>
        ''' Only the key gets a real value, a new Guid. Nothing for a Guid is Guid.Empty, the
        ''' field's default, so the TeacherContract and Allowance lines, like the zero lines, hit
        ''' the setters' equality checks and change nothing.
        ''' </summary>
        Public Sub New()
            Me.TeacherContract = Nothing
            Me.TeacherContractYearAllowance = System.Guid.NewGuid()
            Me.AcademicYear = 0
            Me.Allowance = Nothing
            Me.MinutesPerYear = 0
            Me.MinimumMinutes = 0
        End Sub
#End Region

#Region "Entity Information"

        ''' <summary>
        ''' The key field is returned directly, so this always agrees with
        ''' TeacherContractYearAllowance.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _teacherContractYearAllowance
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Teacher Contract Year Allowance"
        End Function

        ''' <summary>
        ''' The key TeacherContractYearAllowance is left out of this list, so binding code sees only
        ''' the foreign keys and values.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("TeacherContract")
            properties.Add("AcademicYear")
            properties.Add("Allowance")
            properties.Add("MinutesPerYear")
            properties.Add("MinimumMinutes")
            Return properties
        End Function

        ''' <summary>
        ''' Matching ignores case through ToLower: "Allowance" maps to tblActivity and
        ''' "TeacherContract" maps to tblTeacherContract. Any other name returns Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "allowance"
                    Return GetType(tblActivity)
                Case "teachercontract"
                    Return GetType(tblTeacherContract)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblTeacherContractYearAllowances"
        End Function

        ''' <summary>
        ''' This row owns no child collections, so this method and RemoveEntityFromCollection return
        ''' False for any non-null entity.
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' A DataContract round trip through memory copies this row together with both parents and
        ''' whatever else the serializer reaches from them. Shared references stay shared inside the
        ''' copy, and the stream is rewound so that ReadObject reads from the start.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblTeacherContractYearAllowance))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), tblTeacherContractYearAllowance)
            End Using
        End Function

#End Region


    End Class
End Namespace
