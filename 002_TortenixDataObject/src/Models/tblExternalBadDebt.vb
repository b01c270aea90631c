' Represents one external bad-debt record as a change-tracked entity that can be serialized by
' data contract. It holds customer and transaction details, two amounts, a batch number and audit
' dates, and links to a debtor through the Debtor Guid. FixuptblDebtor keeps the Debtor key and
' the tblDebtor navigation property in step, and keeps this record in the debtor's
' tblExternalBadDebts collection. Setters pass old values to the lazily created
' ObjectChangeTracker and update the state through OnPropertyChanged. While deserialization runs,
' the fixup is suppressed, and tracking is enabled once it completes.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' Keeps object references during serialization and declares tblDebtor as the related type the
''' serializer may meet.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblDebtor))>
Public Class tblExternalBadDebt
		Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Only real changes are recorded here. Debtor, AmountDueOriginal, AmountDueRemaining,
        ''' BatchNo and ModifiedDate already hold these defaults, so their assignments do nothing.
        ''' TrxDate and CreatedDate move from Date.MinValue to today's date with no time part.
        ''' </summary>
        Public Sub New()
            ExternalBadDebt = Guid.NewGuid()
            Debtor = Guid.Empty
            CustomerName = ""
            CustomerNumber = ""
            ProfileClass = ""
            TrxNumber = ""
            TrxDate = Now.Date
            LCCAgingBucket = ""
            AmountDueOriginal = 0D
            AmountDueRemaining = 0D
            BatchNo = 0
            CreatedDate = Now.Date
            ModifiedDate = Nothing
        End Sub

        ''' <summary>
        ''' Identifies the record by the ExternalBadDebt Guid alone.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _externalBadDebt
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "External Bad Debt"
        End Function

        ''' <summary>
        ''' Lists every data column except the key ExternalBadDebt; ModifiedDate is the only
        ''' nullable one.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("Debtor")
            properties.Add("CustomerName")
            properties.Add("CustomerNumber")
            properties.Add("ProfileClass")
            properties.Add("TrxNumber")
            properties.Add("TrxDate")
            properties.Add("LCCAgingBucket")
            properties.Add("AmountDueOriginal")
            properties.Add("AmountDueRemaining")
            properties.Add("BatchNo")
            properties.Add("CreatedDate")
            properties.Add("ModifiedDate")
            Return properties
        End Function

        ''' <summary>
        ''' Only "debtor", in any letter case, maps to a parent type; any other name returns
        ''' Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "debtor"
                    Return GetType(tblDebtor)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblExternalBadDebts"
        End Function

        ''' <summary>
        ''' Returns False for any entity, since this record has no child collections.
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
        ''' Copies the record through a DataContractSerializer round trip. The linked tblDebtor is a
        ''' data member, so it is copied along with this record. The copy is built without the
        ''' constructor and ends with IsDeserializing cleared and tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblExternalBadDebt))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                stream.Position = 0
                Return DirectCast(serializer.ReadObject(stream), tblExternalBadDebt)
            End Using
        End Function

    #Region "Primitive Properties"

        Private _externalBadDebt As Guid
        <DataMember()>
        Public Property ExternalBadDebt() As Guid
            Get
                Return _externalBadDebt
            End Get
            Set(ByVal value As Guid)
                ' Example: with tracking on and the state Modified, a new Guid throws. An
                ' untracked record, or one in Added, stores the key and raises PropertyChanged.
                If _externalBadDebt <> value Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'ExternalBadDebt' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _externalBadDebt = value
                    OnPropertyChanged("ExternalBadDebt")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Foreign key to tblDebtor; a loaded debtor with a different key is detached before the
        ''' new key is stored.
        ''' </summary>
        Private _debtor As Guid
        <DataMember()>
        Public Property Debtor() As Guid
            Get
                Return _debtor
            End Get
            Set(ByVal value As Guid)
                If _debtor <> value Then
                    ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                    If Not IsDeserializing Then
                        ' Example: tblDebtor holds key A and Debtor is set to B. tblDebtor becomes
                        ' Nothing, FixuptblDebtor removes this record from A's collection, and
                        ' only then is _debtor set to B.
                        If tblDebtor IsNot Nothing AndAlso tblDebtor.Debtor <> value Then
                            tblDebtor = Nothing
                        End If
                    End If
                    _debtor = value
                    OnPropertyChanged("Debtor")
                End If
            End Set
        End Property

        Private _customerName As String
        <DataMember()>
        Public Property CustomerName() As String
            Get
                Return _customerName
            End Get
            Set(ByVal value As String)
                ' This is the shared Object.Equals, which accepts Nothing on either side and
                ' compares strings case-sensitively, so a change in letter case alone is recorded.
                If Not Equals(_customerName, value) Then
                    ChangeTracker.RecordOriginalValue("CustomerName", _customerName)
                    _customerName = value
                    OnPropertyChanged("CustomerName")
                End If
            End Set
        End Property

        Private _customerNumber As String
        <DataMember()>
        Public Property CustomerNumber() As String
            Get
                Return _customerNumber
            End Get
            Set(ByVal value As String)
                ' Same change test as CustomerName.
                If Not Equals(_customerNumber, value) Then
                    ChangeTracker.RecordOriginalValue("CustomerNumber", _customerNumber)
                    _customerNumber = value
                    OnPropertyChanged("CustomerNumber")
                End If
            End Set
        End Property

        Private _profileClass As String
        <DataMember()>
        Public Property ProfileClass() As String
            Get
                Return _profileClass
            End Get
            Set(ByVal value As String)
                If Not Equals(_profileClass, value) Then
                    ChangeTracker.RecordOriginalValue("ProfileClass", _profileClass)
                    _profileClass = value
                    OnPropertyChanged("ProfileClass")
                End If
            End Set
        End Property

        Private _trxNumber As String
        <DataMember()>
        Public Property TrxNumber() As String
            Get
                Return _trxNumber
            End Get
            Set(ByVal value As String)
                If Not Equals(_trxNumber, value) Then
                    ChangeTracker.RecordOriginalValue("TrxNumber", _trxNumber)
                    _trxNumber = value
                    OnPropertyChanged("TrxNumber")
                End If
            End Set
        End Property

        Private _trxDate As Date
        <DataMember()>
        Public Property TrxDate() As Date
            Get
                Return _trxDate
            End Get
            Set(ByVal value As Date)
                ' Dates compare to the tick, so a difference in time of day counts as a change.
                If _trxDate <> value Then
                    ChangeTracker.RecordOriginalValue("TrxDate", _trxDate)
                    _trxDate = value
                    OnPropertyChanged("TrxDate")
                End If
            End Set
        End Property

        Private _lCCAgingBucket As String
        <DataMember()>
        Public Property LCCAgingBucket() As String
            Get
                Return _lCCAgingBucket
            End Get
            Set(ByVal value As String)
                If Not Equals(_lCCAgingBucket, value) Then
                    ChangeTracker.RecordOriginalValue("LCCAgingBucket", _lCCAgingBucket)
                    _lCCAgingBucket = value
                    OnPropertyChanged("LCCAgingBucket")
                End If
            End Set
        End Property

        Private _amountDueOriginal As Decimal
        <DataMember()>
        Public Property AmountDueOriginal() As Decimal
            Get
                Return _amountDueOriginal
            End Get
            Set(ByVal value As Decimal)
                ' Decimal equality ignores trailing zeros, so changing 1.0 to 1.00 records
                ' nothing.
                If _amountDueOriginal <> value Then
                    ChangeTracker.RecordOriginalValue("AmountDueOriginal", _amountDueOriginal)
                    _amountDueOriginal = value
                    OnPropertyChanged("AmountDueOriginal")
                End If
            End Set
        End Property

        Private _amountDueRemaining As Decimal
        <DataMember()>
        Public Property AmountDueRemaining() As Decimal
            Get
                Return _amountDueRemaining
            End Get
            Set(ByVal value As Decimal)
                If _amountDueRemaining <> value Then
                    ChangeTracker.RecordOriginalValue("AmountDueRemaining", _amountDueRemaining)
                    _amountDueRemaining = value
                    OnPropertyChanged("AmountDueRemaining")
                End If
            End Set
        End Property

        Private _batchNo As Integer
        <DataMember()>
        Public Property BatchNo() As Integer
            Get
                Return _batchNo
            End Get
            Set(ByVal value As Integer)
                If _batchNo <> value Then
                    ChangeTracker.RecordOriginalValue("BatchNo", _batchNo)
                    _batchNo = value
                    OnPropertyChanged("BatchNo")
                End If
            End Set
        End Property

        Private _createdDate As Date
        <DataMember()>
        Public Property CreatedDate() As Date
            Get
                Return _createdDate
            End Get
            Set(ByVal value As Date)
                If _createdDate <> value Then
                    ChangeTracker.RecordOriginalValue("CreatedDate", _createdDate)
                    _createdDate = value
                    OnPropertyChanged("CreatedDate")
                End If
            End Set
        End Property

        Private _modifiedDate As Date?
        <DataMember()>
        Public Property ModifiedDate() As Date?
            Get
                Return _modifiedDate
            End Get
            Set(ByVal value As Date?)
                ' Both values are boxed for Object.Equals, so two Nothing values are equal, while
                ' Nothing against a date counts as a change.
                If Not Equals(_modifiedDate, value) Then
                    ChangeTracker.RecordOriginalValue("ModifiedDate", _modifiedDate)
                    _modifiedDate = value
                    OnPropertyChanged("ModifiedDate")
                End If
            End Set
        End Property

    #End Region

    #Region "Navigation Properties"

        Private _tblDebtor As tblDebtor
        <DataMember()>
        Public Property tblDebtor() As tblDebtor
            Get
                Return _tblDebtor
            End Get
            Set(ByVal value As tblDebtor)
                ' The comparison is by reference. FixuptblDebtor runs with the old debtor before
                ' listeners are told.
                If _tblDebtor IsNot value Then
                    Dim previousValue As tblDebtor = _tblDebtor
                    _tblDebtor = value
                    FixuptblDebtor(previousValue)
                    OnNavigationPropertyChanged("tblDebtor")
                End If
            End Set
        End Property

    #End Region

    #Region "ChangeTracking"

        #Region "Change Tracking Boilerplate"
        ''' <summary>
        ''' Added and Deleted are kept as they are; any other state becomes Modified, then
        ''' PropertyChanged is raised.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes only notify; the state change comes from the Debtor setter that the
        ''' fixup calls.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private, so subscription goes through INotifyPropertyChanged.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Skipped by binary serialization; the data-contract ChangeTracker property carries the
        ''' tracker instead.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created lazily with its state handler attached, so this getter
                ' does not return Nothing.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The handler is moved to the new tracker, so a replaced tracker stops calling
                ' HandleObjectStateChanging here.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            ' Deleting clears tblDebtor, and its fixup removes this record from the debtor's
            ' tblExternalBadDebts collection.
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

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Suppresses the debtor fixup and the foreign-key detach while members are read in.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' Runs after all members are set; clearing the flag and enabling tracking make later
            ' edits recorded and fixed up.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Goes through the navigation setter, so FixuptblDebtor runs for the cleared link.
            tblDebtor = Nothing
        End Sub
        #End Region

        ''' <summary>
        ''' Example: moving from debtor A to debtor B removes this record from A's collection and
        ''' adds it to B's. It copies B's key into Debtor and records A as the original reference.
        ''' </summary>
        Private Sub FixuptblDebtor(ByVal previousValue As tblDebtor)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblExternalBadDebts.Contains(Me) Then
                previousValue.tblExternalBadDebts.Remove(Me)
            End If

            If tblDebtor IsNot Nothing Then
                If Not tblDebtor.tblExternalBadDebts.Contains(Me) Then
                    tblDebtor.tblExternalBadDebts.Add(Me)
                End If

                ' The reference is already set, so the Debtor setter sees a matching key and
                ' leaves tblDebtor in place.
                Debtor = tblDebtor.Debtor
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Reverting to the debtor first recorded removes that entry, so the link stops
                ' counting as changed.
                If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is tblDebtor Then
                    ChangeTracker.OriginalValues.Remove("tblDebtor")
                Else
                    ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
                End If
                ' A linked debtor that is not yet tracked starts tracking, so its own later
                ' changes are recorded.
                If tblDebtor IsNot Nothing AndAlso Not tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                    tblDebtor.StartTracking()
                End If
            End If
        End Sub

    #End Region

End Class
End Namespace
