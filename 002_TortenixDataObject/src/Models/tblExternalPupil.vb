' Holds one external pupil record (the pupil's name, address, parent contact details, school flags
' and dates) as a change-tracked entity. Each simple property setter except the key's does nothing
' when the value is equal. Otherwise it passes the old value to the ObjectChangeTracker, stores
' the new value, and calls OnPropertyChanged, which marks the object Modified unless it is Added
' or Deleted and raises PropertyChanged. The ChangeTracker getter creates the tracker lazily and
' wires HandleObjectStateChanging, so a move to Deleted clears navigation properties. Clone and
' deserialization share the DataContract path, and OnDeserializedMethod switches tracking on only
' after all members are restored.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models

    ''' <summary>
    ''' IsReference:=True makes DataContractSerializer write shared references once and restore them
    ''' as the same instance, so a graph holding this object twice round-trips without duplication.
    ''' Serializable covers binary serialization, where the NonSerialized tracker field is skipped.
    ''' </summary>
    <Serializable>
    <DataContract(IsReference:=True)>
    Public Class tblExternalPupil
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' The key gets a fresh Guid, so each new instance is distinct and EntityKey is never
        ''' Guid.Empty after construction. The key setter reads ChangeTracker, which also creates
        ''' the tracker here.
        ''' </summary>
        Sub New()
            ExternalPupilId = Guid.NewGuid()
            ' The fields already default to Nothing, so the setters compare equal and skip. These
            ' assignments record no original values, raise no events and do not change the tracker
            ' state.
            LastName = Nothing
            MiddleName = Nothing
            FirstName = Nothing
            Gender = Nothing
            AddressLine1 = Nothing
            AddressLine2 = Nothing
            Town = Nothing
            County = Nothing
            Country = Nothing
            Postcode = Nothing
            ParentTitle = Nothing
            ParentFirstName = Nothing
            ParentMiddleName = Nothing
            ParentLastName = Nothing
            ParentHomeTelNo = Nothing
            ParentBusinessTelNo = Nothing
            ParentMobileTelNo = Nothing
            ParentEmailAddress = Nothing
            DOB = Nothing
            UPID = Nothing
            SEN = Nothing
            FreeSchoolMeals = Nothing
            EthnicGroup = Nothing
            LookedAfterChild = Nothing
            CurrentSchoolStartDate = Nothing
            CurrentSchoolStartDFENo = Nothing
            DateCreated = Nothing
            DateUpdated = Nothing
        End Sub

        ''' <summary>
        ''' Returns the backing field directly, so the value matches ExternalPupilId without going
        ''' through the property getter.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _externalPupilId
        End Function

        ''' <summary>
        ''' A fixed label that is the same for every instance, not a per-record value. Use EntityKey
        ''' to tell records apart.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "External Pupil"
        End Function

        ''' <summary>
        ''' A new list is built on each call, so callers may change it freely. The 28 names must
        ''' match the property names exactly, the same strings the setters pass to
        ''' RecordOriginalValue. ExternalPupilId is left out because it is the key. A new data-bound
        ''' property must be added here as well as given its own setter.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("LastName")
            properties.Add("MiddleName")
            properties.Add("FirstName")
            properties.Add("Gender")
            properties.Add("AddressLine1")
            properties.Add("AddressLine2")
            properties.Add("Town")
            properties.Add("County")
            properties.Add("Country")
            properties.Add("Postcode")
            properties.Add("ParentTitle")
            properties.Add("ParentFirstName")
            properties.Add("ParentMiddleName")
            properties.Add("ParentLastName")
            properties.Add("ParentHomeTelNo")
            properties.Add("ParentBusinessTelNo")
            properties.Add("ParentMobileTelNo")
            properties.Add("ParentEmailAddress")
            properties.Add("DOB")
            properties.Add("UPID")
            properties.Add("SEN")
            properties.Add("FreeSchoolMeals")
            properties.Add("LookedAfterChild")
            properties.Add("CurrentSchoolStartDate")
            properties.Add("CurrentSchoolStartDFENo")
            properties.Add("DateCreated")
            properties.Add("DateUpdated")
            properties.Add("EthnicGroup")
            Return properties
        End Function

        ''' <summary>
        ''' No property of this entity is a foreign key to a parent type, so the result is Nothing
        ''' for any name. The argument is lowercased first, so it must not be Nothing or ToLower
        ''' raises NullReferenceException.
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim foreignKey As String = ForeignKeyPropertyName.ToLower()
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' This entity owns no child collections, so no entity is ever added and the result is
        ''' always False. Entity must not be Nothing because GetType is called on it.
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As System.Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' As with AddEntityToCollection, nothing is removed and the result is False for any
        ''' entity. A Nothing argument fails on GetType.
        ''' </summary>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As System.Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy by serializing to memory and reading back. Only DataMember properties
        ''' are copied, and that includes ChangeTracker, so the clone carries the tracker's state.
        ''' Deserialization does not run the constructor, so no new key is generated and the clone
        ''' has the same ExternalPupilId.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblExternalPupil))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                ' The write leaves the stream positioned at its end. Rewinding to 0 is required or
                ' ReadObject would find no data and fail.
                stream.Position = 0
                ' ReadObject triggers OnDeserializingMethod and OnDeserializedMethod, so the
                ' returned copy has change tracking enabled.
                Return DirectCast(serializer.ReadObject(stream), tblExternalPupil)
            End Using
        End Function

#Region "Simple Properties"

        ''' <summary>
        ''' Sets the pattern shared by the simple properties. For example, setting "Smith" over
        ''' "Smith" does nothing. Setting "Jones" over "Smith" records "Smith" as the original,
        ''' stores "Jones", and may move the state to Modified.
        ''' </summary>
        <DataMember()>
        Public Property LastName As String
            Get
                Return _lastName
            End Get
            Set(value As String)
                ' Object.Equals accepts Nothing on either side and compares strings ordinally.
                ' Changing "smith" to "Smith" therefore counts as a change, while Nothing to
                ' Nothing does not.
                If Not Object.Equals(Me._lastName, value) Then
                    ' The old value must be captured before the field is overwritten, otherwise
                    ' the tracker would record the new value as the original.
                    ChangeTracker.RecordOriginalValue("LastName", Me._lastName)
                    Me._lastName = value
                    ' Raised last so that listeners and the state change see the value already
                    ' stored.
                    Me.OnPropertyChanged("LastName")
                End If
            End Set
        End Property
        Private _lastName As String

        <DataMember()>
        Public Property MiddleName As String
            Get
                Return _middleName
            End Get
            Set(value As String)
                If Not Object.Equals(Me._middleName, value) Then
                    ChangeTracker.RecordOriginalValue("MiddleName", Me._middleName)
                    Me._middleName = value
                    Me.OnPropertyChanged("MiddleName")
                End If
            End Set
        End Property
        Private _middleName As String

        <DataMember()>
        Public Property FirstName As String
            Get
                Return _firstName
            End Get
            Set(value As String)
                If Not Object.Equals(Me._firstName, value) Then
                    ChangeTracker.RecordOriginalValue("FirstName", Me._firstName)
                    Me._firstName = value
                    Me.OnPropertyChanged("FirstName")
                End If
            End Set
        End Property
        Private _firstName As String

        ''' <summary>
        ''' Stored as free text, with no check against a fixed set of values.
        ''' </summary>
        <DataMember()>
        Public Property Gender As String
            Get
                Return _gender
            End Get
            Set(value As String)
                If Not Object.Equals(Me._gender, value) Then
                    ChangeTracker.RecordOriginalValue("Gender", Me._gender)
                    Me._gender = value
                    Me.OnPropertyChanged("Gender")
                End If
            End Set
        End Property
        Private _gender As String

        <DataMember()>
        Public Property AddressLine1 As String
            Get
                Return _addressLine1
            End Get
            Set(value As String)
                If Not Object.Equals(Me._addressLine1, value) Then
                    ChangeTracker.RecordOriginalValue("AddressLine1", Me._addressLine1)
                    Me._addressLine1 = value
                    Me.OnPropertyChanged("AddressLine1")
                End If
            End Set
        End Property
        Private _addressLine1 As String

        <DataMember()>
        Public Property AddressLine2 As String
            Get
                Return _addressLine2
            End Get
            Set(value As String)
                If Not Object.Equals(Me._addressLine2, value) Then
                    ChangeTracker.RecordOriginalValue("AddressLine2", Me._addressLine2)
                    Me._addressLine2 = value
                    Me.OnPropertyChanged("AddressLine2")
                End If
            End Set
        End Property
        Private _addressLine2 As String

        <DataMember()>
        Public Property Town As String
            Get
                Return _town
            End Get
            Set(value As String)
                If Not Object.Equals(Me._town, value) Then
                    ChangeTracker.RecordOriginalValue("Town", Me._town)
                    Me._town = value
                    Me.OnPropertyChanged("Town")
                End If
            End Set
        End Property
        Private _town As String

        <DataMember()>
        Public Property County As String
            Get
                Return _county
            End Get
            Set(value As String)
                If Not Object.Equals(Me._county, value) Then
                    ChangeTracker.RecordOriginalValue("County", Me._county)
                    Me._county = value
                    Me.OnPropertyChanged("County")
                End If
            End Set
        End Property
        Private _county As String

        <DataMember()>
        Public Property Country As String
            Get
                Return _country
            End Get
            Set(value As String)
                If Not Object.Equals(Me._country, value) Then
                    ChangeTracker.RecordOriginalValue("Country", Me._country)
                    Me._country = value
                    Me.OnPropertyChanged("Country")
                End If
            End Set
        End Property
        Private _country As String

        ''' <summary>
        ''' Stored exactly as given. Because the comparison is ordinal, a change only in spacing or
        ''' case is still tracked.
        ''' </summary>
        <DataMember()>
        Public Property Postcode As String
            Get
                Return _postcode
            End Get
            Set(value As String)
                If Not Object.Equals(Me._postcode, value) Then
                    ChangeTracker.RecordOriginalValue("Postcode", Me._postcode)
                    Me._postcode = value
                    Me.OnPropertyChanged("Postcode")
                End If
            End Set
        End Property
        Private _postcode As String

        <DataMember()>
        Public Property ParentTitle As String
            Get
                Return _parentTitle
            End Get
            Set(value As String)
                If Not Object.Equals(Me._parentTitle, value) Then
                    ChangeTracker.RecordOriginalValue("ParentTitle", Me._parentTitle)
                    Me._parentTitle = value
                    Me.OnPropertyChanged("ParentTitle")
                End If
            End Set
        End Property
        Private _parentTitle As String

        <DataMember()>
        Public Property ParentFirstName As String
            Get
                Return _parentFirstName
            End Get
            Set(value As String)
                If Not Object.Equals(Me._parentFirstName, value) Then
                    ChangeTracker.RecordOriginalValue("ParentFirstName", Me._parentFirstName)
                    Me._parentFirstName = value
                    Me.OnPropertyChanged("ParentFirstName")
                End If
            End Set
        End Property
        Private _parentFirstName As String

        <DataMember()>
        Public Property ParentMiddleName As String
            Get
                Return _parentMiddleName
            End Get
            Set(value As String)
                If Not Object.Equals(Me._parentMiddleName, value) Then
                    ChangeTracker.RecordOriginalValue("ParentMiddleName", Me._parentMiddleName)
                    Me._parentMiddleName = value
                    Me.OnPropertyChanged("ParentMiddleName")
                End If
            End Set
        End Property
        Private _parentMiddleName As String

        <DataMember()>
        Public Property ParentLastName As String
            Get
                Return _parentLastName
            End Get
            Set(value As String)
                If Not Object.Equals(Me._parentLastName, value) Then
                    ChangeTracker.RecordOriginalValue("ParentLastName", Me._parentLastName)
                    Me._parentLastName = value
                    Me.OnPropertyChanged("ParentLastName")
                End If
            End Set
        End Property
        Private _parentLastName As String

        <DataMember()>
        Public Property ParentHomeTelNo As String
            Get
                Return _parentHomeTelNo
            End Get
            Set(value As String)
                If Not Object.Equals(Me._parentHomeTelNo, value) Then
                    ChangeTracker.RecordOriginalValue("ParentHomeTelNo", Me._parentHomeTelNo)
                    Me._parentHomeTelNo = value
                    Me.OnPropertyChanged("ParentHomeTelNo")
                End If
            End Set
        End Property
        Private _parentHomeTelNo As String

        <DataMember()>
        Public Property ParentBusinessTelNo As String
            Get
                Return _parentBusinessTelNo
            End Get
            Set(value As String)
                If Not Object.Equals(Me._parentBusinessTelNo, value) Then
                    ChangeTracker.RecordOriginalValue("ParentBusinessTelNo", Me._parentBusinessTelNo)
                    Me._parentBusinessTelNo = value
                    Me.OnPropertyChanged("ParentBusinessTelNo")
                End If
            End Set
        End Property
        Private _parentBusinessTelNo As String

        <DataMember()>
        Public Property ParentMobileTelNo As String
            Get
                Return _parentMobileTelNo
            End Get
            Set(value As String)
                If Not Object.Equals(Me._parentMobileTelNo, value) Then
                    ChangeTracker.RecordOriginalValue("ParentMobileTelNo", Me._parentMobileTelNo)
                    Me._parentMobileTelNo = value
                    Me.OnPropertyChanged("ParentMobileTelNo")
                End If
            End Set
        End Property
        Private _parentMobileTelNo As String

        ''' <summary>
        ''' No format validation is done, so any string, including an empty one, is accepted and
        ''' tracked.
        ''' </summary>
        <DataMember()>
        Public Property ParentEmailAddress As String
            Get
                Return _parentEmailAddress
            End Get
            Set(value As String)
                If Not Object.Equals(Me._parentEmailAddress, value) Then
                    ChangeTracker.RecordOriginalValue("ParentEmailAddress", Me._parentEmailAddress)
                    Me._parentEmailAddress = value
                    Me.OnPropertyChanged("ParentEmailAddress")
                End If
            End Set
        End Property
        Private _parentEmailAddress As String

        ''' <summary>
        ''' A nullable Date, so Nothing means unknown. Object.Equals compares the boxed values, so
        ''' changing Nothing to a date, or one date to another, is a change.
        ''' </summary>
        <DataMember()>
        Public Property DOB As Global.System.Nullable(Of Date)
            Get
                Return _dOB
            End Get
            Set(value As Global.System.Nullable(Of Date))
                ' A boxed empty Nullable becomes Nothing, so two unset values compare equal and
                ' are not recorded.
                If Not Object.Equals(Me._dOB, value) Then
                    ChangeTracker.RecordOriginalValue("DOB", Me._dOB)
                    Me._dOB = value
                    Me.OnPropertyChanged("DOB")
                End If
            End Set
        End Property
        Private _dOB As Global.System.Nullable(Of Date)

        <DataMember()>
        Public Property UPID As String
            Get
                Return _uPID
            End Get
            Set(value As String)
                If Not Object.Equals(Me._uPID, value) Then
                    ChangeTracker.RecordOriginalValue("UPID", Me._uPID)
                    Me._uPID = value
                    Me.OnPropertyChanged("UPID")
                End If
            End Set
        End Property
        Private _uPID As String

        <DataMember()>
        Public Property SEN As String
            Get
                Return _sEN
            End Get
            Set(value As String)
                If Not Object.Equals(Me._sEN, value) Then
                    ChangeTracker.RecordOriginalValue("SEN", Me._sEN)
                    Me._sEN = value
                    Me.OnPropertyChanged("SEN")
                End If
            End Set
        End Property
        Private _sEN As String

        ''' <summary>
        ''' A tri-state flag: Nothing, True or False are kept distinct. Changing Nothing to False is
        ''' recorded as a change.
        ''' </summary>
        <DataMember()>
        Public Property FreeSchoolMeals As Global.System.Nullable(Of Boolean)
            Get
                Return _freeSchoolMeals
            End Get
            Set(value As Global.System.Nullable(Of Boolean))
                If Not Object.Equals(Me._freeSchoolMeals, value) Then
                    ChangeTracker.RecordOriginalValue("FreeSchoolMeals", Me._freeSchoolMeals)
                    Me._freeSchoolMeals = value
                    Me.OnPropertyChanged("FreeSchoolMeals")
                End If
            End Set
        End Property
        Private _freeSchoolMeals As Global.System.Nullable(Of Boolean)

        ''' <summary>
        ''' Uses the same tri-state comparison as FreeSchoolMeals. Nothing is not treated as False.
        ''' </summary>
        <DataMember()>
        Public Property LookedAfterChild As Global.System.Nullable(Of Boolean)
            Get
                Return _lookedAfterChild
            End Get
            Set(value As Global.System.Nullable(Of Boolean))
                If Not Object.Equals(Me._lookedAfterChild, value) Then
                    ChangeTracker.RecordOriginalValue("LookedAfterChild", Me._lookedAfterChild)
                    Me._lookedAfterChild = value
                    Me.OnPropertyChanged("LookedAfterChild")
                End If
            End Set
        End Property
        Private _lookedAfterChild As Global.System.Nullable(Of Boolean)

        <DataMember()>
        Public Property CurrentSchoolStartDate As Global.System.Nullable(Of Date)
            Get
                Return _currentSchoolStartDate
            End Get
            Set(value As Global.System.Nullable(Of Date))
                If Not Object.Equals(Me._currentSchoolStartDate, value) Then
                    ChangeTracker.RecordOriginalValue("CurrentSchoolStartDate", Me._currentSchoolStartDate)
                    Me._currentSchoolStartDate = value
                    Me.OnPropertyChanged("CurrentSchoolStartDate")
                End If
            End Set
        End Property
        Private _currentSchoolStartDate As Global.System.Nullable(Of Date)

        <DataMember()>
        Public Property CurrentSchoolStartDFENo As String
            Get
                Return _currentSchoolStartDFENo
            End Get
            Set(value As String)
                If Not Object.Equals(Me._currentSchoolStartDFENo, value) Then
                    ChangeTracker.RecordOriginalValue("CurrentSchoolStartDFENo", Me._currentSchoolStartDFENo)
                    Me._currentSchoolStartDFENo = value
                    Me.OnPropertyChanged("CurrentSchoolStartDFENo")
                End If
            End Set
        End Property
        Private _currentSchoolStartDFENo As String

        ''' <summary>
        ''' Set only through this setter and tracked like any other field. Nothing in the class
        ''' fills it automatically.
        ''' </summary>
        <DataMember()>
        Public Property DateCreated As Global.System.Nullable(Of Date)
            Get
                Return _dateCreated
            End Get
            Set(value As Global.System.Nullable(Of Date))
                If Not Object.Equals(Me._dateCreated, value) Then
                    ChangeTracker.RecordOriginalValue("DateCreated", Me._dateCreated)
                    Me._dateCreated = value
                    Me.OnPropertyChanged("DateCreated")
                End If
            End Set
        End Property
        Private _dateCreated As Global.System.Nullable(Of Date)

        ''' <summary>
        ''' Like DateCreated, this is not stamped automatically on modification. Callers must assign
        ''' it.
        ''' </summary>
        <DataMember()>
        Public Property DateUpdated As Global.System.Nullable(Of Date)
            Get
                Return _dateUpdated
            End Get
            Set(value As Global.System.Nullable(Of Date))
                If Not Object.Equals(Me._dateUpdated, value) Then
                    ChangeTracker.RecordOriginalValue("DateUpdated", Me._dateUpdated)
                    Me._dateUpdated = value
                    Me.OnPropertyChanged("DateUpdated")
                End If
            End Set
        End Property
        Private _dateUpdated As Global.System.Nullable(Of Date)

        ''' <summary>
        ''' The entity key. Unlike the other setters, it records no original value and instead
        ''' guards against changes to the key.
        ''' </summary>
        <DataMember()>
        Public Property ExternalPupilId As Global.System.Guid
            Get
                Return _externalPupilId
            End Get
            Set(value As System.Guid)
                If Not Object.Equals(Me._externalPupilId, value) Then
                    ' A key change is allowed only while tracking is off or the object is Added.
                    ' For example, a tracked object in the Unchanged state throws here, while a
                    ' new Added object may take a different Guid.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New Global.System.InvalidOperationException("The property 'ExternalPupilId' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._externalPupilId = value
                    Me.OnPropertyChanged("ExternalPupilId")
                End If
            End Set
        End Property
        Private _externalPupilId As Global.System.Guid

        ''' <summary>
        ''' A nullable Guid referring to an ethnic group record. There is no navigation property for
        ''' it, and GetParentEntityType reports no parent type.
        ''' </summary>
        <DataMember()>
        Public Property EthnicGroup As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return _ethnicGroup
            End Get
            Set(value As Global.System.Nullable(Of System.Guid))
                If Not Object.Equals(Me._ethnicGroup, value) Then
                    ChangeTracker.RecordOriginalValue("EthnicGroup", Me._ethnicGroup)
                    Me._ethnicGroup = value
                    Me.OnPropertyChanged("EthnicGroup")
                End If
            End Set
        End Property
        Private _ethnicGroup As Global.System.Nullable(Of Global.System.Guid)

#End Region

#Region "Change Tracking"

        ''' <summary>
        ''' Added and Deleted are left alone so that a pending insert or delete is not turned into
        ''' an update. Any other state, such as Unchanged, becomes Modified. PropertyChanged is
        ''' raised in every case.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises the event only. Changing a navigation reference does not by itself mark the
        ''' object Modified.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private but still reachable through INotifyPropertyChanged, which is how
        ''' data-binding listeners subscribe.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The getter never returns Nothing: a tracker is created and wired on first access. That
        ''' is why the setters can call RecordOriginalValue without a null check.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf HandleObjectStateChanging)
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Detaches from the old tracker first, so it no longer calls
                ' HandleObjectStateChanging on this object. A newly built delegate still removes
                ' the handler because delegates compare by target and method.
                If Not (_changeTracker Is Nothing) Then
                    RemoveHandler _changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf HandleObjectStateChanging)
                End If
                ' Assigning Nothing leaves the field empty. The next get then creates a fresh
                ' tracker, and the previous tracking state is lost.
                _changeTracker = value
                If Not (_changeTracker Is Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf HandleObjectStateChanging)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Applies only to binary serialization. DataContract serialization still carries the
        ''' tracker through the ChangeTracker DataMember property.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Runs before the tracker's state changes. Only a move to Deleted clears navigation
        ''' properties, and other transitions are ignored.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region

#Region "Serialization"

        ''' <summary>
        ''' Only the serialization callbacks can set this flag (the setter is Private), and
        ''' subclasses can read it. It is True only between OnDeserializingMethod and
        ''' OnDeserializedMethod.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Called by the serializer before any member is populated.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Called after every DataMember, including ChangeTracker, has been restored. Tracking is
        ''' then enabled on whichever tracker the object ends up with.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = False
            ' Reading ChangeTracker here creates a tracker if the stream held none, so a
            ' deserialized object always has tracking turned on.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

#End Region

#Region "Getters"

        ''' <summary>
        ''' An overridable hook called when the object moves to Deleted. This entity has no
        ''' navigation properties, so there is nothing to clear here.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
        End Sub

#End Region

    End Class

End Namespace
