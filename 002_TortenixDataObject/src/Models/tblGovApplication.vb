' Represents a governor application as a serializable, self-tracking entity that reports property
' changes and keeps its foreign-key values in step with four references: a governor, two schools
' and a school type. Scalar setters record the prior value in the ChangeTracker and then raise
' PropertyChanged, which also moves an Unchanged entity to Modified. Navigation setters swap the
' reference and run a fixup routine. The fixup moves this entity between the related objects'
' collections, copies the related key into the foreign-key property and records the old reference.
' While IsDeserializing is set, fixups and mismatch clearing are skipped. Moving the tracker to
' Deleted clears every reference.
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.ComponentModel

Namespace Models

#Region "Data Contract"

    <Serializable(),
     DataContract(IsReference:=True),
     KnownType(GetType(tblGovernor)),
     KnownType(GetType(tblSchool)),
     KnownType(GetType(tblSchoolType))> _
    Public Class tblGovApplication
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Entity Information"

        ''' <summary>
        ''' Returns the primary-key Guid so callers can identify the record without knowing which
        ''' property holds the key.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _govApplicationID
        End Function

        ''' <summary>
        ''' Returns a fixed label for the entity type, not a per-record value, so every instance
        ''' gives the same text.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Gov Application"
        End Function

        ''' <summary>
        ''' Lists the editable bound values only: the key GovApplicationID and the four navigation
        ''' references are left out. A new list is built on each call, so a caller may change it
        ''' freely.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("GovernorID")
            properties.Add("SchoolType")
            properties.Add("SchoolID")
            properties.Add("ReferredToSchoolID")
            properties.Add("ReferredDate")
            properties.Add("ChildOfSchoolAge")
            properties.Add("SupportingInformation")
            properties.Add("Notes")
            Return properties
        End Function

        ''' <summary>
        ''' Matching is case-insensitive because the name is lowered first, so "SchoolID" and
        ''' "schoolid" both give tblSchool. SchoolID and ReferredToSchoolID map to the same parent
        ''' type, and any unlisted name, such as "Notes", falls through to Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "governorid"
                    Return GetType(tblGovernor)
                Case "schoolid"
                    Return GetType(tblSchool)
                Case "referredtoschoolid"
                    Return GetType(tblSchool)
                Case "schooltype"
                    Return GetType(tblSchoolType)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblGovApplications"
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
        ''' Makes a deep copy by round-tripping this object through a DataContractSerializer in
        ''' memory. Because the contract uses IsReference and lists the related types as known
        ''' types, reachable related entities are copied too, and shared references stay shared
        ''' within the copy. The copy's OnDeserialized hook turns change tracking on for it.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblGovApplication))
            Using stream As New System.IO.MemoryStream()
                serializer.WriteObject(stream, Me)
                ' Rewinds the stream before reading, because WriteObject leaves the position at
                ' the end and ReadObject would find no data there.
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), tblGovApplication)
            End Using
        End Function

#End Region
#Region "Primitive Properties"

        ''' <summary>
        ''' Key property: once tracking is enabled, a different value may only be set while the
        ''' entity is Added, otherwise the setter throws. Assigning the current value returns early
        ''' and never throws. Unlike the other setters, it records no original value.
        ''' </summary>
        <DataMember()>
        Public Property GovApplicationID() As System.Guid
            Get
                Return _govApplicationID
            End Get
            Set(value As System.Guid)
                If Not Object.Equals(_govApplicationID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'GovApplicationID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _govApplicationID = value
                    OnPropertyChanged("GovApplicationID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field shared by GovApplicationID and EntityKey.
        ''' </summary>
        Private _govApplicationID As System.Guid

        ''' <summary>
        ''' Records the old key before overwriting it, so the tracker keeps the value first seen.
        ''' </summary>
        <DataMember()>
        Public Property GovernorID() As System.Guid
            Get
                Return _governorID
            End Get
            Set(value As System.Guid)
                If Not Object.Equals(_governorID, value) Then
                    ChangeTracker.RecordOriginalValue("GovernorID", _governorID)
                    ' Skipped while deserializing, so restoring the key from the stream cannot
                    ' discard a governor reference restored alongside it.
                    If Not IsDeserializing Then
                        ' Drops a reference whose key disagrees. Example: tblGovernor.Governor is
                        ' A and B is assigned, so tblGovernor becomes Nothing. FixuptblGovernor
                        ' then removes this application from A's tblGovApplications before the new
                        ' key is stored.
                        If tblGovernor IsNot Nothing AndAlso Not Object.Equals(tblGovernor.Governor, value) Then
                            tblGovernor = Nothing
                        End If
                    End If
                    _governorID = value
                    OnPropertyChanged("GovernorID")
                End If
            End Set
        End Property
        Private _governorID As System.Guid

        ''' <summary>
        ''' Nullable key. Object.Equals treats two Nothing values as equal, so clearing an already
        ''' empty value neither records an original value nor raises an event.
        ''' </summary>
        <DataMember()>
        Public Property SchoolType() As System.Nullable(Of System.Guid)
            Get
                Return _schoolType
            End Get
            Set(value As System.Nullable(Of System.Guid))
                If Not Object.Equals(_schoolType, value) Then
                    ChangeTracker.RecordOriginalValue("SchoolType", _schoolType)
                    If Not IsDeserializing Then
                        ' Compares the attached school type's own SchoolType key with the incoming
                        ' value; a mismatch detaches the reference through its property so its
                        ' fixup runs.
                        If tblSchoolType IsNot Nothing AndAlso Not Object.Equals(tblSchoolType.SchoolType, value) Then
                            tblSchoolType = Nothing
                        End If
                    End If
                    _schoolType = value
                    OnPropertyChanged("SchoolType")
                End If
            End Set
        End Property
        Private _schoolType As System.Nullable(Of System.Guid)

        <DataMember()>
        Public Property SchoolID() As System.Nullable(Of System.Guid)
            Get
                Return _schoolID
            End Get
            Set(value As System.Nullable(Of System.Guid))
                If Not Object.Equals(_schoolID, value) Then
                    ChangeTracker.RecordOriginalValue("SchoolID", _schoolID)
                    If Not IsDeserializing Then
                        ' Only the reference for this association is checked; a school attached
                        ' through ReferredToSchoolID is untouched even if it is the same object.
                        If tblSchoolBySchoolID IsNot Nothing AndAlso Not Object.Equals(tblSchoolBySchoolID.SchoolID, value) Then
                            tblSchoolBySchoolID = Nothing
                        End If
                    End If
                    _schoolID = value
                    OnPropertyChanged("SchoolID")
                End If
            End Set
        End Property
        Private _schoolID As System.Nullable(Of System.Guid)

        <DataMember()>
        Public Property ReferredToSchoolID() As System.Nullable(Of System.Guid)
            Get
                Return _referredToSchoolID
            End Get
            Set(value As System.Nullable(Of System.Guid))
                If Not Object.Equals(_referredToSchoolID, value) Then
                    ChangeTracker.RecordOriginalValue("ReferredToSchoolID", _referredToSchoolID)
                    If Not IsDeserializing Then
                        ' Mirrors the SchoolID check for the second, independent association to
                        ' tblSchool.
                        If tblSchoolByReferredToSchoolID IsNot Nothing AndAlso Not Object.Equals(tblSchoolByReferredToSchoolID.SchoolID, value) Then
                            tblSchoolByReferredToSchoolID = Nothing
                        End If
                    End If
                    _referredToSchoolID = value
                    OnPropertyChanged("ReferredToSchoolID")
                End If
            End Set
        End Property
        Private _referredToSchoolID As System.Nullable(Of System.Guid)

        ''' <summary>
        ''' Plain value with no related reference, so the setter only records the original and
        ''' raises the change.
        ''' </summary>
        <DataMember()>
        Public Property ReferredDate() As System.Nullable(Of System.DateTime)
            Get
                Return _referredDate
            End Get
            Set(value As System.Nullable(Of System.DateTime))
                If Not Object.Equals(_referredDate, value) Then
                    ChangeTracker.RecordOriginalValue("ReferredDate", _referredDate)
                    _referredDate = value
                    OnPropertyChanged("ReferredDate")
                End If
            End Set
        End Property
        Private _referredDate As System.Nullable(Of System.DateTime)

        <DataMember()>
        Public Property ChildOfSchoolAge() As Boolean
            Get
                Return _childOfSchoolAge
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_childOfSchoolAge, value) Then
                    ChangeTracker.RecordOriginalValue("ChildOfSchoolAge", _childOfSchoolAge)
                    _childOfSchoolAge = value
                    OnPropertyChanged("ChildOfSchoolAge")
                End If
            End Set
        End Property
        Private _childOfSchoolAge As Boolean

        <DataMember()>
        Public Property SupportingInformation() As Boolean
            Get
                Return _supportingInformation
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_supportingInformation, value) Then
                    ChangeTracker.RecordOriginalValue("SupportingInformation", _supportingInformation)
                    _supportingInformation = value
                    OnPropertyChanged("SupportingInformation")
                End If
            End Set
        End Property
        Private _supportingInformation As Boolean

        <DataMember()>
        Public Property Notes() As String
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

#End Region
#Region "Navigation Properties"

        ''' <summary>
        ''' Uses reference equality, so assigning a different object that carries the same key still
        ''' runs the fixup. The old value is captured before the field is overwritten so the fixup
        ''' can detach from it. OnNavigationPropertyChanged does not change the state; Modified
        ''' comes from the foreign-key setter the fixup calls.
        ''' </summary>
        <DataMember()>
        Public Property tblGovernor() As tblGovernor
            Get
                Return _tblGovernor
            End Get
            Set(value As tblGovernor)
                If Not ReferenceEquals(_tblGovernor, value) Then
                    Dim previousValue As tblGovernor = _tblGovernor
                    _tblGovernor = value
                    FixuptblGovernor(previousValue)
                    OnNavigationPropertyChanged("tblGovernor")
                End If
            End Set
        End Property
        Private _tblGovernor As tblGovernor

        ''' <summary>
        ''' One of two separate associations to tblSchool, each with its own inverse collection on
        ''' the school side.
        ''' </summary>
        <DataMember()> _
        Public Property tblSchoolBySchoolID() As tblSchool
            Get
                Return _tblSchoolBySchoolID
            End Get
            Set
                If Not ReferenceEquals(_tblSchoolBySchoolID, value) Then
                    Dim previousValue As tblSchool = _tblSchoolBySchoolID
                    _tblSchoolBySchoolID = value
                    FixuptblSchoolBySchoolID(previousValue)
                    OnNavigationPropertyChanged("tblSchoolBySchoolID")
                End If
            End Set
        End Property
        Private _tblSchoolBySchoolID As tblSchool

        ''' <summary>
        ''' Second association to tblSchool, synchronised with ReferredToSchoolID and the school's
        ''' tblGovApplicationByReferredToSchoolID collection.
        ''' </summary>
        <DataMember()> _
        Public Property tblSchoolByReferredToSchoolID() As tblSchool
            Get
                Return _tblSchoolByReferredToSchoolID
            End Get
            Set
                If Not ReferenceEquals(_tblSchoolByReferredToSchoolID, value) Then
                    Dim previousValue As tblSchool = _tblSchoolByReferredToSchoolID
                    _tblSchoolByReferredToSchoolID = value
                    FixuptblSchoolByReferredToSchoolID(previousValue)
                    OnNavigationPropertyChanged("tblSchoolByReferredToSchoolID")
                End If
            End Set
        End Property
        Private _tblSchoolByReferredToSchoolID As tblSchool

        <DataMember()>
        Public Property tblSchoolType() As tblSchoolType
            Get
                Return _tblSchoolType
            End Get
            Set(value As tblSchoolType)
                If Not ReferenceEquals(_tblSchoolType, value) Then
                    Dim previousValue As tblSchoolType = _tblSchoolType
                    _tblSchoolType = value
                    FixuptblSchoolType(previousValue)
                    OnNavigationPropertyChanged("tblSchoolType")
                End If
            End Set
        End Property
        Private _tblSchoolType As tblSchoolType

#End Region
#Region "ChangeTracking"

        ''' <summary>
        ''' Added and Deleted states are kept as they are; any other state becomes Modified. For
        ''' example, editing Notes on an Unchanged entity sets it to Modified, while an Added entity
        ''' stays Added.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me,New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises the event without touching the tracker state, because the foreign-key change made
        ''' during the fixup already handles the state.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me,New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Private event: listeners subscribe only through the INotifyPropertyChanged interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The getter creates a tracker on first use, so it never returns Nothing. The setter
        ''' unhooks the state handler from the old tracker before replacing it, so a discarded
        ''' tracker can no longer clear this entity's references. Assigning Nothing just makes the
        ''' next read build a fresh tracker.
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
        ''' tracker through the ChangeTracker data member instead.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object,
            e As ObjectStateChangingEventArgs)
            ' Only a transition to Deleted is acted on; all other state changes pass through
            ' untouched.
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region
#Region "Navigation Property Change Tracking"

#End Region
#Region "Serialization"

        ''' <summary>
        ''' True only between the two serialization hooks below. Setters and fixups read it to avoid
        ''' cross-updating half-restored objects.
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
            ' Tracking starts only after every member has been restored, so loading values from
            ' the stream is not itself recorded as edits.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Clears each reference through its property rather than its field, so every fixup runs
        ''' and removes this entity from the related collections. SchoolID, ReferredToSchoolID and
        ''' SchoolType become Nothing. GovernorID keeps its value, because FixuptblGovernor has no
        ''' branch that clears it.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblGovernor = Nothing
            tblSchoolBySchoolID = Nothing
            tblSchoolByReferredToSchoolID = Nothing
            tblSchoolType = Nothing
        End Sub

#End Region
#Region "Association Fixup"

        ''' <summary>
        ''' Order matters. The entity is detached from the previous governor before being attached
        ''' to the new one, then the key is copied, and last the original reference is recorded.
        ''' </summary>
        Private Sub FixuptblGovernor(ByVal previousValue As tblGovernor)
            If IsDeserializing Then
                Return
            End If
            ' The Contains checks keep the add and remove idempotent. A collection already updated
            ' from the other side of the association gains no duplicate.
            If previousValue IsNot Nothing AndAlso previousValue.tblGovApplications.Contains(Me) Then
                previousValue.tblGovApplications.Remove(Me)
            End If
            If tblGovernor IsNot Nothing Then
                    If Not tblGovernor.tblGovApplications.Contains(Me) Then
                        tblGovernor.tblGovApplications.Add(Me)
                    End If
                ' Copying the key through the property records its original value and marks the
                ' entity Modified. The setter's mismatch check sees equal keys, so it does not
                ' clear the reference again.
                GovernorID = tblGovernor.Governor
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                ' Detects a change being undone. If A is replaced by B, A is recorded. Setting A
                ' back finds A as the stored original and removes the entry instead of recording
                ' B.
                If ChangeTracker.OriginalValues.ContainsKey("tblGovernor") AndAlso ChangeTracker.OriginalValues("tblGovernor") Is tblGovernor Then
                    ChangeTracker.OriginalValues.Remove("tblGovernor")
                Else
                    ChangeTracker.RecordOriginalValue("tblGovernor", previousValue)
                End If
                ' Starts tracking on the newly attached governor when it is not already tracking.
                If tblGovernor IsNot Nothing AndAlso Not tblGovernor.ChangeTracker.ChangeTrackingEnabled Then
                    tblGovernor.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' With skipKeys True and no school attached, SchoolID is left as it is. The default,
        ''' False, which is what the setter passes, clears it to Nothing.
        ''' </summary>
        Private Sub FixuptblSchoolBySchoolID(ByVal previousValue As tblSchool, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblGovApplicationBySchoolID.Contains(Me) Then
                previousValue.tblGovApplicationBySchoolID.Remove(Me)
            End If
            If tblSchoolBySchoolID IsNot Nothing Then
                    If Not tblSchoolBySchoolID.tblGovApplicationBySchoolID.Contains(Me) Then
                        tblSchoolBySchoolID.tblGovApplicationBySchoolID.Add(Me)
                    End If
                ' Copies the attached school's key into SchoolID; the setter's mismatch check then
                ' passes, because both keys are equal.
                SchoolID = tblSchoolBySchoolID.SchoolID
            ElseIf skipKeys = False Then
                SchoolID = Nothing
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblSchoolBySchoolID") AndAlso ChangeTracker.OriginalValues("tblSchoolBySchoolID") Is tblSchoolBySchoolID Then
                    ChangeTracker.OriginalValues.Remove("tblSchoolBySchoolID")
                Else
                    ChangeTracker.RecordOriginalValue("tblSchoolBySchoolID", previousValue)
                End If
                If tblSchoolBySchoolID IsNot Nothing AndAlso Not tblSchoolBySchoolID.ChangeTracker.ChangeTrackingEnabled Then
                    tblSchoolBySchoolID.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblSchoolBySchoolID, but for the referred-to school, its inverse
        ''' collection and ReferredToSchoolID.
        ''' </summary>
        Private Sub FixuptblSchoolByReferredToSchoolID(ByVal previousValue As tblSchool, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblGovApplicationByReferredToSchoolID.Contains(Me) Then
                previousValue.tblGovApplicationByReferredToSchoolID.Remove(Me)
            End If
            If tblSchoolByReferredToSchoolID IsNot Nothing Then
                    If Not tblSchoolByReferredToSchoolID.tblGovApplicationByReferredToSchoolID.Contains(Me) Then
                        tblSchoolByReferredToSchoolID.tblGovApplicationByReferredToSchoolID.Add(Me)
                    End If
                ReferredToSchoolID = tblSchoolByReferredToSchoolID.SchoolID
            ElseIf skipKeys = False Then
                ReferredToSchoolID = Nothing
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                ' Removes the stored original when the reference is set back to it; otherwise
                ' records the previous school.
                If ChangeTracker.OriginalValues.ContainsKey("tblSchoolByReferredToSchoolID") AndAlso ChangeTracker.OriginalValues("tblSchoolByReferredToSchoolID") Is tblSchoolByReferredToSchoolID Then
                    ChangeTracker.OriginalValues.Remove("tblSchoolByReferredToSchoolID")
                Else
                    ChangeTracker.RecordOriginalValue("tblSchoolByReferredToSchoolID", previousValue)
                End If
                If tblSchoolByReferredToSchoolID IsNot Nothing AndAlso Not tblSchoolByReferredToSchoolID.ChangeTracker.ChangeTrackingEnabled Then
                    tblSchoolByReferredToSchoolID.StartTracking()
                End If
            End If
        End Sub


        ''' <summary>
        ''' Keeps tblSchoolType, the school type's tblGovApplications collection and the SchoolType
        ''' key consistent, following the same steps as the other fixups.
        ''' </summary>
        Private Sub FixuptblSchoolType(ByVal previousValue As tblSchoolType,
                                       Optional ByVal skipKeys As Boolean = False)
            If (Me.IsDeserializing) Then
                Return
            End If
            If ((Not (previousValue) Is Nothing) _
                        AndAlso previousValue.tblGovApplications.Contains(Me)) Then
                previousValue.tblGovApplications.Remove(Me)
            End If
            If ((Not (Me.tblSchoolType) Is Nothing)) Then
                If (Not Me.tblSchoolType.tblGovApplications.Contains(Me)) Then
                    Me.tblSchoolType.tblGovApplications.Add(Me)
                End If
                ' Copies the school type's key into SchoolType, which records the original value
                ' and marks the entity Modified.
                Me.SchoolType = Me.tblSchoolType.SchoolType
            ElseIf (skipKeys = False) Then
                ' Clears the key when the reference is removed, unless the caller asked to keep
                ' it.
                Me.SchoolType = Nothing
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblSchoolType") _
                            AndAlso (Me.ChangeTracker.OriginalValues("tblSchoolType") Is Me.tblSchoolType) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblSchoolType")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblSchoolType", previousValue)
                End If
                If ((Not (Me.tblSchoolType) Is Nothing) _
                            AndAlso (Not Me.tblSchoolType.ChangeTracker.ChangeTrackingEnabled)) Then
                    ' Starts tracking on the newly attached school type when it is not already
                    ' tracking.
                    Me.tblSchoolType.StartTracking()
                End If
            End If
        End Sub

#End Region
    End Class

#End Region

End Namespace
