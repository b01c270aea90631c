' Holds one flat record of event details, a pupil ID, payer contact fields, descriptive code
' texts, a venue ID and attendance flags as data-contract properties. Every setter follows the
' same path: it compares the new value with the stored one, records the old value in the
' ObjectChangeTracker, stores the new value, then calls OnPropertyChanged, which moves the tracker
' state to Modified and raises PropertyChanged. The tracker is created on first access and the
' object listens to its state-changing event so that a move to Deleted calls
' ClearNavigationProperties. Clone copies the object by a DataContractSerializer round trip, whose
' deserialization callbacks turn tracking back on. The interface's relationship methods give fixed
' results: no parent types and no collection changes.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Runtime.Serialization
Imports System.IO
Imports Newtonsoft.Json
Imports Tortenix.DataObject.ViewObject


Namespace Models

    ''' <summary>
    ''' IsReference:=True makes the serializer keep object identity, so an instance reached twice in
    ''' one graph is written once and restored as a single shared reference.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    Public Class vwPupilEvent
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

#Region "Primitive Properties"

        ''' <summary>
        ''' The constructor does no work; the change tracker is built lazily by the ChangeTracker
        ''' getter, which also covers deserialization, where DataContractSerializer does not run
        ''' this constructor.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' The key comes straight from the EventID backing field, so two instances with the same
        ''' EventID but different PupilID values report the same key.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _eventID
        End Function

        ''' <summary>
        ''' Returns a constant literal whatever the property values are, so no field of the record
        ''' feeds into this key.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return ""
        End Function

        ''' <summary>
        ''' A new empty list is built on every call, so a caller that adds to the result does not
        ''' affect what later calls return.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim retVal As New List(Of String)

            Return retVal

        End Function

        ''' <summary>
        ''' The name is lower-cased before matching, so a Nothing argument raises
        ''' NullReferenceException here. The Select Case has only Case Else, so every other name
        ''' gives Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            Dim PropertyKey As String = ForeignKeyPropertyName.ToLower

            Select Case PropertyKey

                Case Else

                    Return Nothing

            End Select

        End Function

        ''' <summary>
        ''' Returns a fixed literal regardless of object state.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName

            Return "" ' Fixed Entity Name

        End Function

        ''' <summary>
        ''' Reading Entity.GetType raises NullReferenceException for a Nothing entity. Any other
        ''' entity gets False and nothing is added anywhere.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Dim ObjectType As Type = Entity.GetType

            Return False

        End Function

        ''' <summary>
        ''' Same shape as AddEntityToCollection: a Nothing entity throws on GetType, and every other
        ''' entity gets False with no removal.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim ObjectType As Type = Entity.GetType

            Return False

        End Function

        ''' <summary>
        ''' Only DataMember properties are written, including ChangeTracker, so the copy carries the
        ''' tracker data but not the PropertyChanged subscribers.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim serializer As New DataContractSerializer(GetType(vwPupilEvent))

            Using stream As New System.IO.MemoryStream()

                ' Serializes this instance into the in-memory stream. The OnDeserializing and
                ' OnDeserialized callbacks below run during the ReadObject that follows.
                serializer.WriteObject(stream, Me)
                ' The stream position is left at the end after writing; ReadObject would find no
                ' data to read without rewinding to zero.
                stream.Position = 0

                ' The result is a distinct vwPupilEvent built from the stream. The Using block
                ' disposes the stream after the return value has been read.
                Return CType(serializer.ReadObject(stream), vwPupilEvent)

            End Using

        End Function

        ''' <summary>
        ''' Setter pattern shared by every property below: the old value is recorded before the
        ''' field is overwritten, so the tracker receives the value being replaced and not the new
        ''' one.
        ''' </summary>
        <DataMember()>
        Public Property EventID() As Guid
            Get
                Return _eventID
            End Get
            Set(value As Guid)
                ' Object.Equals boxes both Guids and compares their values, so assigning the same
                ' Guid again records nothing and raises no event.
                If Not Object.Equals(_eventID, value) Then
                    ' Must stay before the assignment on the next line; swapping the two would
                    ' record the new value as the original.
                    ChangeTracker.RecordOriginalValue("EventID", _eventID)
                    _eventID = value
                    OnPropertyChanged("EventID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' For strings, Object.Equals compares contents and treats two Nothing values as equal.
        ''' Setting "A" over "A" is ignored, while setting "a" over "A" counts as a change because
        ''' the comparison is case-sensitive.
        ''' </summary>
        <DataMember()>
        Public Property EventTitle() As String
            Get
                Return _eventTitle
            End Get
            Set(value As String)
                If Not Object.Equals(_eventTitle, value) Then
                    ChangeTracker.RecordOriginalValue("EventTitle", _eventTitle)
                    _eventTitle = value
                    OnPropertyChanged("EventTitle")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EventCode() As String
            Get
                Return _eventCode
            End Get
            Set(value As String)
                If Not Object.Equals(_eventCode, value) Then
                    ChangeTracker.RecordOriginalValue("EventCode", _eventCode)
                    _eventCode = value
                    OnPropertyChanged("EventCode")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property AllowOnlineEnrolment() As Boolean
            Get
                Return _allowOnlineEnrolment
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_allowOnlineEnrolment, value) Then
                    ChangeTracker.RecordOriginalValue("AllowOnlineEnrolment", _allowOnlineEnrolment)
                    _allowOnlineEnrolment = value
                    OnPropertyChanged("AllowOnlineEnrolment")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ShowOnline() As Boolean
            Get
                Return _showOnline
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_showOnline, value) Then
                    ChangeTracker.RecordOriginalValue("ShowOnline", _showOnline)
                    _showOnline = value
                    OnPropertyChanged("ShowOnline")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Int16 limits the stored value to -32768 through 32767; a wider value assigned by a
        ''' caller must be converted before it reaches this setter.
        ''' </summary>
        <DataMember()>
        Public Property EventMinimumNumber() As Int16
            Get
                Return _eventMinimumNumber
            End Get
            Set(value As Int16)
                If Not Object.Equals(_eventMinimumNumber, value) Then
                    ChangeTracker.RecordOriginalValue("EventMinimumNumber", _eventMinimumNumber)
                    _eventMinimumNumber = value
                    OnPropertyChanged("EventMinimumNumber")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Compared the same way as EventMinimumNumber. Nothing here checks that the maximum is at
        ''' least the minimum.
        ''' </summary>
        <DataMember()>
        Public Property EventMaximumNumber() As Int16
            Get
                Return _eventMaximumNumber
            End Get
            Set(value As Int16)
                If Not Object.Equals(_eventMaximumNumber, value) Then
                    ChangeTracker.RecordOriginalValue("EventMaximumNumber", _eventMaximumNumber)
                    _eventMaximumNumber = value
                    OnPropertyChanged("EventMaximumNumber")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ContactName() As String
            Get
                Return _contactName
            End Get
            Set(value As String)
                If Not Object.Equals(_contactName, value) Then
                    ChangeTracker.RecordOriginalValue("ContactName", _contactName)
                    _contactName = value
                    OnPropertyChanged("ContactName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Byte limits the value to 0 through 255.
        ''' </summary>
        <DataMember()>
        Public Property Sessions() As Byte
            Get
                Return _sessions
            End Get
            Set(value As Byte)
                If Not Object.Equals(_sessions, value) Then
                    ChangeTracker.RecordOriginalValue("Sessions", _sessions)
                    _sessions = value
                    OnPropertyChanged("Sessions")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decimal equality is numeric, so assigning 1.00 when 1.0 is stored counts as equal and is
        ''' ignored, even though the scales differ.
        ''' </summary>
        <DataMember()>
        Public Property SellPrice() As Decimal
            Get
                Return _sellPrice
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_sellPrice, value) Then
                    ChangeTracker.RecordOriginalValue("SellPrice", _sellPrice)
                    _sellPrice = value
                    OnPropertyChanged("SellPrice")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Date equality compares ticks only, so a value that differs from the stored one only in
        ''' DateTimeKind is treated as unchanged.
        ''' </summary>
        <DataMember()>
        Public Property StartDate() As Date
            Get
                Return _startDate
            End Get
            Set(value As Date)
                If Not Object.Equals(_startDate, value) Then
                    ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                    _startDate = value
                    OnPropertyChanged("StartDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' StartTime and FinishTime are full Date values compared by ticks, like StartDate; any
        ''' date portion they carry takes part in the comparison.
        ''' </summary>
        <DataMember()>
        Public Property StartTime() As Date
            Get
                Return _startTime
            End Get
            Set(value As Date)
                If Not Object.Equals(_startTime, value) Then
                    ChangeTracker.RecordOriginalValue("StartTime", _startTime)
                    _startTime = value
                    OnPropertyChanged("StartTime")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property FinishTime() As Date
            Get
                Return _finishTime
            End Get
            Set(value As Date)
                If Not Object.Equals(_finishTime, value) Then
                    ChangeTracker.RecordOriginalValue("FinishTime", _finishTime)
                    _finishTime = value
                    OnPropertyChanged("FinishTime")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Changing PupilID does not change EntityKey, which reads only the EventID field.
        ''' </summary>
        <DataMember()>
        Public Property PupilID() As Guid
            Get
                Return _pupilID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_pupilID, value) Then
                    ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                    _pupilID = value
                    OnPropertyChanged("PupilID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerTitle() As String
            Get
                Return _payerTitle
            End Get
            Set(value As String)
                If Not Object.Equals(_payerTitle, value) Then
                    ChangeTracker.RecordOriginalValue("PayerTitle", _payerTitle)
                    _payerTitle = value
                    OnPropertyChanged("PayerTitle")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerFirstName() As String
            Get
                Return _payerFirstName
            End Get
            Set(value As String)
                If Not Object.Equals(_payerFirstName, value) Then
                    ChangeTracker.RecordOriginalValue("PayerFirstName", _payerFirstName)
                    _payerFirstName = value
                    OnPropertyChanged("PayerFirstName")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerLastName() As String
            Get
                Return _payerLastName
            End Get
            Set(value As String)
                If Not Object.Equals(_payerLastName, value) Then
                    ChangeTracker.RecordOriginalValue("PayerLastName", _payerLastName)
                    _payerLastName = value
                    OnPropertyChanged("PayerLastName")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerMobile1() As String
            Get
                Return _payerMobile1
            End Get
            Set(value As String)
                If Not Object.Equals(_payerMobile1, value) Then
                    ChangeTracker.RecordOriginalValue("PayerMobile1", _payerMobile1)
                    _payerMobile1 = value
                    OnPropertyChanged("PayerMobile1")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerEmail() As String
            Get
                Return _payerEmail
            End Get
            Set(value As String)
                If Not Object.Equals(_payerEmail, value) Then
                    ChangeTracker.RecordOriginalValue("PayerEmail", _payerEmail)
                    _payerEmail = value
                    OnPropertyChanged("PayerEmail")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerAddressLine1() As String
            Get
                Return _payerAddressLine1
            End Get
            Set(value As String)
                If Not Object.Equals(_payerAddressLine1, value) Then
                    ChangeTracker.RecordOriginalValue("PayerAddressLine1", _payerAddressLine1)
                    _payerAddressLine1 = value
                    OnPropertyChanged("PayerAddressLine1")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerAddressLine2() As String
            Get
                Return _payerAddressLine2
            End Get
            Set(value As String)
                If Not Object.Equals(_payerAddressLine2, value) Then
                    ChangeTracker.RecordOriginalValue("PayerAddressLine2", _payerAddressLine2)
                    _payerAddressLine2 = value
                    OnPropertyChanged("PayerAddressLine2")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerTown() As String
            Get
                Return _payerTown
            End Get
            Set(value As String)
                If Not Object.Equals(_payerTown, value) Then
                    ChangeTracker.RecordOriginalValue("PayerTown", _payerTown)
                    _payerTown = value
                    OnPropertyChanged("PayerTown")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerCounty() As String
            Get
                Return _payerCounty
            End Get
            Set(value As String)
                If Not Object.Equals(_payerCounty, value) Then
                    ChangeTracker.RecordOriginalValue("PayerCounty", _payerCounty)
                    _payerCounty = value
                    OnPropertyChanged("PayerCounty")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerPostCode() As String
            Get
                Return _payerPostCode
            End Get
            Set(value As String)
                If Not Object.Equals(_payerPostCode, value) Then
                    ChangeTracker.RecordOriginalValue("PayerPostCode", _payerPostCode)
                    _payerPostCode = value
                    OnPropertyChanged("PayerPostCode")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property LedgerCodeDsc() As String
            Get
                Return _ledgerCodeDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_ledgerCodeDsc, value) Then
                    ChangeTracker.RecordOriginalValue("LedgerCodeDsc", _ledgerCodeDsc)
                    _ledgerCodeDsc = value
                    OnPropertyChanged("LedgerCodeDsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property LedgerCodeShortDsc() As String
            Get
                Return _ledgerCodeShortDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_ledgerCodeShortDsc, value) Then
                    ChangeTracker.RecordOriginalValue("LedgerCodeShortDsc", _ledgerCodeShortDsc)
                    _ledgerCodeShortDsc = value
                    OnPropertyChanged("LedgerCodeShortDsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EventTypeDsc() As String
            Get
                Return _eventTypeDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_eventTypeDsc, value) Then
                    ChangeTracker.RecordOriginalValue("EventTypeDsc", _eventTypeDsc)
                    _eventTypeDsc = value
                    OnPropertyChanged("EventTypeDsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EventPeriodDsc() As String
            Get
                Return _eventPeriodDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_eventPeriodDsc, value) Then
                    ChangeTracker.RecordOriginalValue("EventPeriodDsc", _eventPeriodDsc)
                    _eventPeriodDsc = value
                    OnPropertyChanged("EventPeriodDsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EventLevelDsc() As String
            Get
                Return _eventLevelDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_eventLevelDsc, value) Then
                    ChangeTracker.RecordOriginalValue("EventLevelDsc", _eventLevelDsc)
                    _eventLevelDsc = value
                    OnPropertyChanged("EventLevelDsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EventSectionDsc() As String
            Get
                Return _eventSectionDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_eventSectionDsc, value) Then
                    ChangeTracker.RecordOriginalValue("EventSectionDsc", _eventSectionDsc)
                    _eventSectionDsc = value
                    OnPropertyChanged("EventSectionDsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property VenueID() As Guid
            Get
                Return _venueID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_venueID, value) Then
                    ChangeTracker.RecordOriginalValue("VenueID", _venueID)
                    _venueID = value
                    OnPropertyChanged("VenueID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Boolean properties are boxed for Object.Equals, so only a real flip from False to True
        ''' or back is recorded.
        ''' </summary>
        <DataMember()>
        Public Property Attended() As Boolean
            Get
                Return _attended
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_attended, value) Then
                    ChangeTracker.RecordOriginalValue("Attended", _attended)
                    _attended = value
                    OnPropertyChanged("Attended")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property EventDelegate() As Guid
            Get
                Return _eventDelegate
            End Get
            Set(value As Guid)
                If Not Object.Equals(_eventDelegate, value) Then
                    ChangeTracker.RecordOriginalValue("EventDelegate", _eventDelegate)
                    _eventDelegate = value
                    OnPropertyChanged("EventDelegate")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Debtor() As Guid
            Get
                Return _debtor
            End Get
            Set(value As Guid)
                If Not Object.Equals(_debtor, value) Then
                    ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                    _debtor = value
                    OnPropertyChanged("Debtor")
                End If
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Called by each setter only after it has found a real change. State rules: an Added
        ''' object stays Added, a Deleted object stays Deleted, and any other state becomes
        ''' Modified. For example, editing EventTitle on a newly added object leaves it Added, while
        ''' the same edit on a loaded object moves it to Modified.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)

            ' Reading ChangeTracker here creates the tracker if none exists yet, so this check
            ' never meets a Nothing tracker.
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then

                Me.ChangeTracker.State = ObjectState.Modified

            End If

            ' Raised after the state update, so handlers that read ChangeTracker.State already see
            ' Modified. RaiseEvent with no subscribers does nothing.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

        End Sub

        ''' <summary>
        ''' Raises PropertyChanged without touching the tracker state, so a notification sent
        ''' through this path does not mark the object Modified.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

        End Sub

        ''' <summary>
        ''' The event is Private, so outside code can subscribe only through an
        ''' INotifyPropertyChanged reference, as data binding does.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Backing fields for the properties above. In a fresh instance the strings start as
        ''' Nothing, the numbers at zero and the booleans at False, and setters compare against
        ''' those defaults.
        ''' </summary>
        Dim _eventID As Guid
        Dim _eventTitle As String
        Dim _eventCode As String
        Dim _allowOnlineEnrolment As Boolean
        Dim _showOnline As Boolean
        Dim _eventMinimumNumber As Int16
        Dim _eventMaximumNumber As Int16
        Dim _contactName As String
        Dim _sessions As Byte
        Dim _sellPrice As Decimal
        Dim _startDate As Date
        Dim _startTime As Date
        Dim _finishTime As Date
        Dim _pupilID As Guid
        Dim _payerTitle As String
        Dim _payerFirstName As String
        Dim _payerLastName As String
        Dim _payerMobile1 As String
        Dim _payerEmail As String
        Dim _payerAddressLine1 As String
        Dim _payerAddressLine2 As String
        Dim _payerTown As String
        Dim _payerCounty As String
        Dim _payerPostCode As String
        Dim _ledgerCodeDsc As String
        Dim _ledgerCodeShortDsc As String
        Dim _eventTypeDsc As String
        Dim _eventPeriodDsc As String
        Dim _eventLevelDsc As String
        Dim _eventSectionDsc As String
        Dim _venueID As Guid
        Dim _attended As Boolean
        Dim _eventDelegate As Guid
        Dim _debtor As Guid

#Region "Change Tracking Object"

        ''' <summary>
        ''' Marked DataMember, so the tracker travels with serialized copies, including those made
        ''' by Clone.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Lazy creation means every reader of this property, including OnPropertyChanged
                ' and the setters, gets a tracker even if none was ever assigned.
                If _changeTracker Is Nothing Then

                    _changeTracker = New ObjectChangeTracker()
                    ' Subscribes this object so that tracker state changes reach
                    ' HandleObjectStateChanging; without it, a move to Deleted would not clear
                    ' navigation properties.
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging

                End If

                Return _changeTracker

            End Get
            Set(value As ObjectChangeTracker)

                ' Unhooks the old tracker first; otherwise a replaced tracker would still call
                ' HandleObjectStateChanging on this object.
                If _changeTracker IsNot Nothing Then

                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging

                End If

                ' Nothing is accepted; the next read of ChangeTracker then creates a fresh tracker
                ' through the getter.
                _changeTracker = value

                ' Deserialization assigns a stored tracker through this setter, so a restored copy
                ' gets its handler hooked here.
                If _changeTracker IsNot Nothing Then

                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging

                End If

            End Set
        End Property
        ''' <summary>
        ''' NonSerialized keeps the field out of field-based serialization under the Serializable
        ''' attribute. Data-contract copies carry the tracker through the DataMember property
        ''' instead.
        ''' </summary>
        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Reacts only to a move into Deleted; every other state change passes through this handler
        ''' with no effect.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)

            If e.NewState = ObjectState.Deleted Then

                ' Runs while the state is still changing, so navigation properties are cleared as
                ' part of the deletion itself.
                ClearNavigationProperties()

            End If

        End Sub

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks. The private setter
        ''' means only those callbacks change it, while derived classes can read it.
        ''' </summary>
        Protected Property IsDeserializing() As Boolean

            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set

        End Property
        Dim _isDeserializing As Boolean

        ''' <summary>
        ''' The serializer calls this before it assigns any data member.
        ''' </summary>
        <OnDeserializing>
        Public Sub OnDeserializingMethod(context As StreamingContext)

            IsDeserializing = True

        End Sub

        ''' <summary>
        ''' The serializer calls this after every data member has been set, including ChangeTracker
        ''' when the stream carried one.
        ''' </summary>
        <OnDeserialized>
        Public Sub OnDeserializedMethod(context As StreamingContext)

            IsDeserializing = False
            ' If the stream carried no tracker, this read creates one through the getter, so a
            ' restored object always ends with a tracker whose ChangeTrackingEnabled is True.
            Me.ChangeTracker.ChangeTrackingEnabled = True

        End Sub

        ''' <summary>
        ''' An overridable hook that is empty here. HandleObjectStateChanging calls it on deletion,
        ''' so a derived class puts its navigation-clearing logic in an override.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()


        End Sub

#End Region

    End Class

End Namespace
