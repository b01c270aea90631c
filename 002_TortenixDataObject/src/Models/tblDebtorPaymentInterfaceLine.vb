Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' One line of a customer payment interface batch, as a self-tracking entity. TransLineId is the
''' key, and TransId refers to the parent tblDebtorPaymentInterface. IsReference keeps the line and
''' its batch as single instances when they refer to each other during serialization.
''' </summary>
<Serializable(),
DataContract(IsReference:=True),
KnownType(GetType(tblDebtorPaymentInterface))>
Public Class tblDebtorPaymentInterfaceLine
    Implements IObjectWithChangeTracker, INotifyPropertyChanged
#Region "Primitive Properties"

    <DataMember()>
    Public Property TransLineNo() As Integer
        Get
            Return _transLineNo
        End Get
        Set(ByVal value As Integer)
            ' Object.Equals compares the boxed values. Setting an equal value records nothing and
            ' leaves the state unchanged.
            If Not Object.Equals(_transLineNo, value) Then
                ChangeTracker.RecordOriginalValue("TransLineNo", _transLineNo)
                _transLineNo = value
                OnPropertyChanged("TransLineNo")
            End If
        End Set
    End Property
    Private _transLineNo As Integer

    <DataMember()>
    Public Property PaymentRef() As String
        Get
            Return _paymentRef
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_paymentRef, value) Then
                ChangeTracker.RecordOriginalValue("PaymentRef", _paymentRef)
                _paymentRef = value
                OnPropertyChanged("PaymentRef")
            End If
        End Set
    End Property
    Private _paymentRef As String

    <DataMember()>
    Public Property TransRef() As String
        Get
            Return _transRef
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_transRef, value) Then
                ChangeTracker.RecordOriginalValue("TransRef", _transRef)
                _transRef = value
                OnPropertyChanged("TransRef")
            End If
        End Set
    End Property
    Private _transRef As String

    <DataMember()>
    Public Property TransValue() As Decimal
        Get
            Return _transValue
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_transValue, value) Then
                ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                _transValue = value
                OnPropertyChanged("TransValue")
            End If
        End Set
    End Property
    Private _transValue As Decimal

    <DataMember()>
    Public Property Narrative() As String
        Get
            Return _narrative
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_narrative, value) Then
                ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                _narrative = value
                OnPropertyChanged("Narrative")
            End If
        End Set
    End Property
    Private _narrative As String

    <DataMember()>
    Public Property TransStatus() As String
        Get
            Return _transStatus
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_transStatus, value) Then
                ChangeTracker.RecordOriginalValue("TransStatus", _transStatus)
                _transStatus = value
                OnPropertyChanged("TransStatus")
            End If
        End Set
    End Property
    Private _transStatus As String

    <DataMember()>
    Public Property TransLineId() As Guid
        Get
            Return _transLineId
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_transLineId, value) Then
                ' The key may change only while tracking is off or the entity is Added. For a
                ' tracked, existing line the setter throws, and the value stays as it was.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'TransLineId' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _transLineId = value
                OnPropertyChanged("TransLineId")
            End If
        End Set
    End Property
    Private _transLineId As Guid

    <DataMember()>
    Public Property TransId() As Guid
        Get
            Return _transId
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_transId, value) Then
                ' The original is recorded before the batch may be detached, so the value saved is
                ' the one that was stored.
                ChangeTracker.RecordOriginalValue("TransId", _transId)
                If Not IsDeserializing Then
                    ' Keeps key and reference consistent: when the new TransId differs from the
                    ' attached batch's TransID, the batch is detached, and that fixup also removes
                    ' this line from the old batch's lines collection. During deserialization this
                    ' is skipped because the reference and the key may arrive in either order.
                    If Me.tblDebtorPaymentInterface IsNot Nothing AndAlso Not Object.Equals(Me.tblDebtorPaymentInterface.TransID, value) Then
                        Me.tblDebtorPaymentInterface = Nothing
                    End If
                End If
                _transId = value
                OnPropertyChanged("TransId")
            End If
        End Set
    End Property
    Private _transId As Guid

    <DataMember()>
    Public Property PaymentDate() As Date
        Get
            Return _paymentDate
        End Get
        Set(ByVal value As Date)
            If Not Object.Equals(_paymentDate, value) Then
                ChangeTracker.RecordOriginalValue("PaymentDate", _paymentDate)
                _paymentDate = value
                OnPropertyChanged("PaymentDate")
            End If
        End Set
    End Property
    Private _paymentDate As Date

    <DataMember()>
    Public Property AccountNo() As String
        Get
            Return _accountNo
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_accountNo, value) Then
                ChangeTracker.RecordOriginalValue("AccountNo", _accountNo)
                _accountNo = value
                OnPropertyChanged("AccountNo")
            End If
        End Set
    End Property
    Private _accountNo As String

#End Region
#Region "Navigation Properties"

    <DataMember()>
    Public Property tblDebtorPaymentInterface() As tblDebtorPaymentInterface
        Get
            Return _tblDebtorPaymentInterface
        End Get
        Set(ByVal value As tblDebtorPaymentInterface)
            ' Reference comparison means that assigning the same batch instance again runs no
            ' fixup and records no original value.
            If Not Object.ReferenceEquals(_tblDebtorPaymentInterface, value) Then
                ' The old batch is captured before the field changes so that the fixup can remove
                ' this line from that batch's collection.
                Dim previousValue As tblDebtorPaymentInterface = _tblDebtorPaymentInterface
                _tblDebtorPaymentInterface = value
                FixuptblDebtorPaymentInterface(previousValue)
                OnNavigationPropertyChanged("tblDebtorPaymentInterface")
            End If
        End Set
    End Property
    Private _tblDebtorPaymentInterface As tblDebtorPaymentInterface

#End Region

    Public Sub New()
        Me.TransLineId = System.Guid.NewGuid()
        ' Guid.Empty, 0 and the other defaults equal the fields' initial values. For those, the
        ' setter returns without recording an original value or raising PropertyChanged.
        Me.TransId = System.Guid.Empty
        ' New lines start with status "R", and their strings are "" rather than Nothing.
        Me.TransStatus = "R"
        Me.Narrative = ""
        Me.PaymentRef = ""
        Me.TransLineNo = 0
        Me.TransRef = ""
        Me.TransValue = 0
        ' The local date with the time part set to midnight.
        Me.PaymentDate = Now.Date
        Me.AccountNo = ""
    End Sub

#Region "Entity Key Methods"

    ''' <summary>
    ''' Returns the backing field directly, so reading the key has no side effects.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _transLineId
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Debtor Payment Interface Line"
    End Function

    ''' <summary>
    ''' Lists the value columns only. TransLineId (the key) and the batch reference are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim retVal As New List(Of String)

        retVal.Add("TransLineNo")
        retVal.Add("PaymentRef")
        retVal.Add("TransRef")
        retVal.Add("TransValue")
        retVal.Add("Narrative")
        retVal.Add("TransStatus")
        retVal.Add("TransId")
        retVal.Add("PaymentDate")
        retVal.Add("AccountNo")

        Return retVal
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim retVal As Type = Nothing

        ' The match ignores case, so "TransID" and "transid" both give the batch type. Any other
        ' name returns Nothing.
        Select Case ForeignKeyPropertyName.ToLower

            Case "transid"
                retVal = GetType(tblDebtorPaymentInterface)

        End Select

        Return retVal
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblDebtorPaymentInterfaceLines"
    End Function

#End Region

#Region "Cloning"

    ''' <summary>
    ''' A deep copy made by a DataContract round trip. The ChangeTracker and the parent batch are
    ''' data members, so the clone gets its own copy of the batch graph rather than the original
    ''' batch. After OnDeserializedMethod, its tracking is enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As DataContractSerializer = New DataContractSerializer(GetType(tblDebtorPaymentInterfaceLine))
        Using stream As New MemoryStream
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return DirectCast(serializer.ReadObject(stream), tblDebtorPaymentInterfaceLine)
        End Using
    End Function

#End Region
#Region "Entity Collection Management"

    ''' <summary>
    ''' A line holds no child collections, so nothing is added and the result is always False.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entType As Type = Entity.GetType

        Return False
    End Function

    ''' <summary>
    ''' A line holds no child collections, so nothing is removed and the result is always False.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entType As Type = Entity.GetType

        Return False
    End Function

#End Region
#Region "INotifyPropertyChanged Members"

    ''' <summary>
    ''' Event to get notified, whenever a property value has been changed.
    ''' </summary>
    ''' <remarks>
    ''' This event should be raised, whenever a property value has been modified. This will also
    ''' automatically update the ObjectState if its currently Unchanged.
    ''' </remarks>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' OnPropertyChanged signals, that a property value has changed.
    ''' </summary>
    ''' <param name="propertyName"></param>
    ''' <remarks>
    ''' This method also automatically changes the object state to Modified, if currently unchanged.
    ''' </remarks>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted are kept as they are. Any other state becomes Modified, even when a
        ' later set restores the first value.
        If Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' OnNavigationPropertyChanged signals, that a navigation property value has changed.
    ''' </summary>
    ''' <param name="propertyName"></param>
    ''' <remarks>
    ''' This method does not change the object's state, because navigation properties
    ''' don't reflect real values of an entity. They are used to keep track of references
    ''' to other (related) entities.
    ''' </remarks>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        ' A reference change alone never marks the line Modified. The key change it causes does
        ' that through TransId.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region
#Region "Change Tracking"

    ''' <summary>
    ''' ChangeTracker holds the state and the change tracking information of the entity.
    ''' </summary>
    ''' <remarks>
    ''' Different serialization methods implemented by WCF will not serialize backing fields
    ''' marked with the NonSerializable attribute. To solve this problem, the DataMember attribute
    ''' was used on the property.
    ''' </remarks>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created lazily, so a line that has not been deserialized still has a tracker, with
            ' the handler attached exactly once.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Detaches the old tracker's handler, so a replaced tracker can no longer clear this
            ' entity's navigation properties.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not serialized through the field. The DataMember on the ChangeTracker property carries it
    ''' instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' HandleObjectStateChanging monitors the ChangeTracker components ObjectStateChanging event,
    ''' and clears all navigation properties, when setting the state to DELETED.
    ''' </summary>
    ''' <param name="sender">Represents the classes instance the ObjectStateChanging event was called from.</param>
    ''' <param name="e">Represents the event data passed from the ObjectStateChanging event.</param>
    ''' <remarks>
    ''' Setting all navigation properties to null will allow instances of deleted entities to be
    ''' garbage collected (collected, if no longer used). If this isn't done, the user maintaining
    ''' a reference to deleted entities, could delete the deleted entity causing fixup issues.
    ''' Deleted entities should not be involed in fixup.
    ''' </remarks>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' Deleting clears the batch reference. The fixup then takes this line out of the batch's
        ' lines collection.
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region
#Region "Serialization Handlers"

    ''' <summary>
    ''' IsDeserializing indicates, if the entity is currently going through deserialization.
    ''' </summary>
    ''' <remarks>As setting this value should only be done by the OnDeserializingMethod and
    ''' OnDeserializedMethod, set must remain private - however, as in partial classes read/write
    ''' properties cannot have different access levels (read and write), get should allready be
    ''' protected, so it's available, when we modify the get and set methods in the partial classes.</remarks>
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
    ''' OnDeserializingMethod is called, when the entity is about to go through deserialization.
    ''' </summary>
    ''' <param name="context">Will contain the current serialization context, when called.</param>
    ''' <remarks>
    ''' Setting IsDeserializing to True can be used by other code to determine if it should
    ''' execute or wait until deserialization is complete.
    ''' </remarks>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' While this is set, the TransId setter and the batch fixup leave links alone.
        Me.IsDeserializing = True
    End Sub

    ''' <summary>
    ''' OnDeserializedMethod is called, when the entity has gone through the deserialization process.
    ''' </summary>
    ''' <param name="context">Will contain the current serialization context, when called.</param>
    ''' <remarks>
    ''' Setting IsDeserializing to False can be used by other code to determine if it should
    ''' execute or wait until deserialization is complete.
    ''' Enable the change tracker, so the tracking information can be maintained again.
    ''' </remarks>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        ' Tracking is switched on even if it was off when the line was serialized.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub


#End Region
#Region "Navigation Fixup"

    ''' <summary>
    ''' ClearNavigationProperties clears the current values of all navigation properties.
    ''' </summary>
    ''' <remarks>
    ''' Setting all navigation properties to null will allow instances of deleted entities to be
    ''' garbage collected (collected, if no longer used). If this isn't done, the user maintaining
    ''' a reference to deleted entities, could delete the deleted entity causing fixup issues.
    ''' Deleted entities should not be involed in fixup.
    ''' </remarks>
    Protected Overridable Sub ClearNavigationProperties()
        ' Goes through the property setter, so the usual fixup runs and the old batch loses this
        ' line.
        Me.tblDebtorPaymentInterface = Nothing
    End Sub

    ''' <summary>
    ''' Called to fixup the navigation property and reference code for navigation property tblDebtorPaymentInterface
    ''' </summary>
    ''' <remarks>
    ''' ** With POCOs, entities dont inherit from the base entity class, but independent class.
    ''' This is more in keeping with the persistence ignorance principle. As such, presuming an object
    ''' with a primary key named 'ID', HasChanges will not be able to access the ID propert
    ''' Consider overriding HasChanges (from the base entity), which will allow access to the ID property
    ''' and do an evaluation of changes.
    ''' 
    ''' ** To fixup a collection property from the PK side, overwrite this procedure with a 
    ''' section for collection, and code to handle your situation
    ''' </remarks>
    Private Sub FixuptblDebtorPaymentInterface(previousValue As tblDebtorPaymentInterface)
        ' The serializer restores both sides of the link itself. Running fixup here would add the
        ' line to a collection that is still being rebuilt, and would also record original values.
        If Me.IsDeserializing Then
            ' Dont do any fix up while de-serialization is occuring
            ' Allow the caller to complete the process
            Exit Sub
        End If

        ' Checks first, so a line that is not in the old batch's collection causes no removal
        ' call.
        If previousValue IsNot Nothing AndAlso previousValue.tblDebtorPaymentInterfaceLines.Contains(Me) Then
            previousValue.tblDebtorPaymentInterfaceLines.Remove(Me)
        End If

        If Me.tblDebtorPaymentInterface IsNot Nothing Then
            If Not Me.tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Contains(Me) Then
                Me.tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Add(Me)
            End If
            ' This re-enters the TransId setter with the batch's own TransID, so the check there
            ' finds a match and does not detach the batch again. There is no loop.
            Me.TransId = Me.tblDebtorPaymentInterface.TransID
        End If

        ' Handles the change tracking fix up on navigation property
        ' If the reference and key fix up was caused by a change in data,
        ' allow the record to keep track of the change.
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            ' The current objects change tracking has been enabled (set to True)
            ' and the current objects state is not added. Thus it exists and is 
            ' being tracked.
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblDebtorPaymentInterface") _
            AndAlso Me.ChangeTracker.OriginalValues("tblDebtorPaymentInterface") Is Me.tblDebtorPaymentInterface) Then
                ' A value has been restored to the same as currently represents in the DB.
                ' Remove the before value and reset as if change in values never occured.
                Me.ChangeTracker.OriginalValues.Remove("tblDebtorPaymentInterface")
            Else
                ' Navigation property value has changed, preserving the tracking.
                Me.ChangeTracker.RecordOriginalValue("tblDebtorPaymentInterface", previousValue)
            End If

            If (Me.tblDebtorPaymentInterface IsNot Nothing _
            AndAlso Not Me.tblDebtorPaymentInterface.ChangeTracker.ChangeTrackingEnabled) Then
                ' The navigation property contains an entity and is not being tracked.
                ' Start tracking the new reference property.
                Me.tblDebtorPaymentInterface.StartTracking()
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
