' Represents one expense record as a self-tracking entity. It holds a Guid key, a description, a
' VAT-code foreign key and an archive flag, plus a link to one VAT code and three collections of
' accounting-parameter records. Scalar setters record the old value with the change tracker and
' call OnPropertyChanged, which moves the object to Modified. Navigation setters and collection
' CollectionChanged handlers run fixup methods that keep both ends of each relationship in step
' and record additions and removals. Fixup is skipped while deserializing, and tracking is
' switched on once deserialization ends; moving to Deleted clears every link.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.CompilerServices

Namespace Models
''' <summary>
''' KnownType lets DataContractSerializer handle the related entity types reached through the
''' navigation properties. IsReference:=True writes shared objects once and refers to them
''' afterwards, so the cycle from this expense to its VAT code and back through that code's
''' tblExpenses does not nest without end.
''' </summary>
<System.Runtime.Serialization.KnownTypeAttribute(GetType(Tortenix.DataObject.Models.tblVATCode))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(Tortenix.DataObject.Models.tblParameterAccounting))> _
<Serializable(), DataContract(IsReference:=True)> _
Public Class tblExpense
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged
    #Region "Primitive Properties"
	
    Private _expense As Guid
    ''' <summary>
    ''' P- tblExpense
    ''' </summary>
    <DataMember()> _
    Public Property Expense() As Guid 
        Get
            Return _expense
        End Get
        Set(ByVal value As Guid)
            If (Not Object.Equals(_expense, value)) Then
	            ' A key change is refused once tracking is on, unless the object is still Added.
	            ' Unlike the other scalar setters, no original value is recorded for the key.
	            If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
	                Throw New InvalidOperationException("The property 'Expense' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
	            End If
	            _expense = value
                OnPropertyChanged("Expense")
            End If
        End Set
    End Property
	
    Private _expenseDsc As String
    ''' <summary>
    ''' Expense description
    ''' </summary>
    <DataMember()> _
    Public Property ExpenseDsc() As String 
        Get
            Return _expenseDsc
        End Get
        Set(ByVal value As String)
            ' Object.Equals makes a same-value assignment a no-op, with no original value and no
            ' state change. It also treats Nothing and an empty string as different, so going from
            ' one to the other counts as a change.
            If (Not Object.Equals(_expenseDsc, value)) Then
                ' This runs before the field is overwritten, so the tracker receives the value as
                ' it was before this assignment.
                ChangeTracker.RecordOriginalValue("ExpenseDsc", _expenseDsc)
                _expenseDsc = value
                OnPropertyChanged("ExpenseDsc")
            End If
        End Set
    End Property
	
    Private _vATCode As Guid
    ''' <summary>
    ''' F- tblVATCode (VATCode)
    ''' </summary>
    <DataMember()> _
    Public Property VATCode() As Guid 
        Get
            Return _vATCode
        End Get
        Set(ByVal value As Guid)
            If (Not Object.Equals(_vATCode, value)) Then
                ChangeTracker.RecordOriginalValue("VATCode", _vATCode)
               ' While deserializing, the serializer sets members in its own order, so the
               ' VAT-code object may arrive before this key; clearing it then would drop a valid
               ' link.
               If Not IsDeserializing Then
	               ' Drops a loaded VAT-code object that points at a different key, so the key and
	               ' the link never disagree. For example, if tblVATCode.VATCode is A and the new
	               ' value is B, the link is cleared, and its fixup removes this expense from A's
	               ' tblExpenses; if the new value is A, the link stays.
	               If (Me.tblVATCode IsNot Nothing AndAlso Not Object.Equals(Me.tblVATCode.VATCode, value)) Then
	                  Me.tblVATCode = Nothing
	               End If
                 End If
                _vATCode = value
                OnPropertyChanged("VATCode")
            End If
        End Set
    End Property
	
    Private _archive As Boolean
    ''' <summary>
    ''' Archive
    ''' </summary>
    <DataMember()> _
    Public Property Archive() As Boolean 
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If (Not Object.Equals(_archive, value)) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
	
    #End Region
    #Region "Navigation Properties"
	
    Private _tblVATCode As tblVATCode
    <DataMember()> _
    Public Property tblVATCode() As tblVATCode 
        Get
            Return _tblVATCode
        End Get
        Set(ByVal value As tblVATCode)
            ' Reference comparison, so assigning an equal but distinct object still counts as a
            ' change.
            If (Not Object.ReferenceEquals(_tblVATCode, value)) Then
                Dim previousValue As tblVATCode = _tblVATCode
                ' The field is set before the fixup runs, because FixuptblVATCode reads the new
                ' value through Me.tblVATCode and receives only the old one as its argument.
                _tblVATCode = value
                FixuptblVATCode(previousValue)
                OnNavigationPropertyChanged("tblVATCode")
            End If
        End Set
    End Property
		
    Private _tblParameterAccountingByBankChargesExp As TrackableCollection(Of tblParameterAccounting)
    <DataMember()> _
    Public Property tblParameterAccountingByBankChargesExp() As TrackableCollection(Of tblParameterAccounting)
        Get
            ' The collection is created lazily and wired to its fixup handler, so this getter
            ' never returns Nothing. ClearNavigationProperties and the IRecordCard methods rely on
            ' that when they call Clear, Add or Remove directly.
            If _tblParameterAccountingByBankChargesExp Is Nothing Then
                _tblParameterAccountingByBankChargesExp = New TrackableCollection(Of tblParameterAccounting)
                AddHandler _tblParameterAccountingByBankChargesExp.CollectionChanged, AddressOf FixuptblParameterAccountingByBankChargesExp
            End If
            Return _tblParameterAccountingByBankChargesExp
        End Get
        Set(ByVal value As TrackableCollection(Of tblParameterAccounting))
            If Not Object.ReferenceEquals(_tblParameterAccountingByBankChargesExp, value) Then
                ' Swapping the collection object is allowed only while tracking is off, as during
                ' deserialization or before tracking starts.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
	
                ' The handler moves from the old collection to the new one, so only the current
                ' collection drives fixup. Assigning Nothing leaves the field empty until the next
                ' get creates a new empty collection.
                If _tblParameterAccountingByBankChargesExp IsNot Nothing Then
                    RemoveHandler _tblParameterAccountingByBankChargesExp.CollectionChanged, AddressOf FixuptblParameterAccountingByBankChargesExp
                End If
                _tblParameterAccountingByBankChargesExp = value
                If _tblParameterAccountingByBankChargesExp IsNot Nothing Then
                    AddHandler _tblParameterAccountingByBankChargesExp.CollectionChanged, AddressOf FixuptblParameterAccountingByBankChargesExp
                End If
                OnNavigationPropertyChanged("tblParameterAccountingByBankChargesExp")
            End If
        End Set
    End Property
		
    Private _tblParameterAccountingByBankInterestPaidExp As TrackableCollection(Of tblParameterAccounting)
    <DataMember()> _
    Public Property tblParameterAccountingByBankInterestPaidExp() As TrackableCollection(Of tblParameterAccounting)
        Get
            ' Follows the same lazy-create and handler-wiring pattern as the bank-charges
            ' collection, with its own fixup handler.
            If _tblParameterAccountingByBankInterestPaidExp Is Nothing Then
                _tblParameterAccountingByBankInterestPaidExp = New TrackableCollection(Of tblParameterAccounting)
                AddHandler _tblParameterAccountingByBankInterestPaidExp.CollectionChanged, AddressOf FixuptblParameterAccountingByBankInterestPaidExp
            End If
            Return _tblParameterAccountingByBankInterestPaidExp
        End Get
        Set(ByVal value As TrackableCollection(Of tblParameterAccounting))
            If Not Object.ReferenceEquals(_tblParameterAccountingByBankInterestPaidExp, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
	
                If _tblParameterAccountingByBankInterestPaidExp IsNot Nothing Then
                    RemoveHandler _tblParameterAccountingByBankInterestPaidExp.CollectionChanged, AddressOf FixuptblParameterAccountingByBankInterestPaidExp
                End If
                _tblParameterAccountingByBankInterestPaidExp = value
                If _tblParameterAccountingByBankInterestPaidExp IsNot Nothing Then
                    AddHandler _tblParameterAccountingByBankInterestPaidExp.CollectionChanged, AddressOf FixuptblParameterAccountingByBankInterestPaidExp
                End If
                OnNavigationPropertyChanged("tblParameterAccountingByBankInterestPaidExp")
            End If
        End Set
    End Property
		
    Private _tblParameterAccountingByBankInterestReceivedExp As TrackableCollection(Of tblParameterAccounting)
    <DataMember()> _
    Public Property tblParameterAccountingByBankInterestReceivedExp() As TrackableCollection(Of tblParameterAccounting)
        Get
            ' Follows the same pattern again, for records that link through the interest-received
            ' key.
            If _tblParameterAccountingByBankInterestReceivedExp Is Nothing Then
                _tblParameterAccountingByBankInterestReceivedExp = New TrackableCollection(Of tblParameterAccounting)
                AddHandler _tblParameterAccountingByBankInterestReceivedExp.CollectionChanged, AddressOf FixuptblParameterAccountingByBankInterestReceivedExp
            End If
            Return _tblParameterAccountingByBankInterestReceivedExp
        End Get
        Set(ByVal value As TrackableCollection(Of tblParameterAccounting))
            If Not Object.ReferenceEquals(_tblParameterAccountingByBankInterestReceivedExp, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
	
                If _tblParameterAccountingByBankInterestReceivedExp IsNot Nothing Then
                    RemoveHandler _tblParameterAccountingByBankInterestReceivedExp.CollectionChanged, AddressOf FixuptblParameterAccountingByBankInterestReceivedExp
                End If
                _tblParameterAccountingByBankInterestReceivedExp = value
                If _tblParameterAccountingByBankInterestReceivedExp IsNot Nothing Then
                    AddHandler _tblParameterAccountingByBankInterestReceivedExp.CollectionChanged, AddressOf FixuptblParameterAccountingByBankInterestReceivedExp
                End If
                OnNavigationPropertyChanged("tblParameterAccountingByBankInterestReceivedExp")
            End If
        End Set
    End Property
	
    #End Region
    #Region "ChangeTracking"
	
    ''' <summary>
    ''' Only a tracked Unchanged-style state becomes Modified. Added stays Added and Deleted stays
    ''' Deleted, so a new record is still inserted and a deleted one is still removed after further
    ''' edits.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Relationship changes raise the event without touching the object state. They are recorded
    ''' instead by the fixup methods, through OriginalValues and the collection add and remove
    ''' records.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is Private but implements the interface event, so listeners subscribe through
    ''' INotifyPropertyChanged.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' NonSerialized keeps the field out of formatter-based serialization of this Serializable
    ''' class. DataContractSerializer still carries the tracker through the DataMember property
    ''' below.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first access and subscribed to state changes; the setter
            ' moves that subscription when a different tracker is assigned.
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

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Clearing the links as the object goes to Deleted makes the fixups detach it from its VAT
        ' code's tblExpenses and release the accounting records' back-references to it.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    #Region "IsDeserializing"
    Private _isDeserializing As Boolean
    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' The serializer calls this before it fills any member; every fixup method checks the flag and
    ''' returns early, so partly built objects are not cross-linked.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        ' Tracking is turned on after every deserialization. From then on the collection setters
        ' throw, and scalar edits are recorded.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub
    #End Region

    Protected Overridable Sub ClearNavigationProperties()

        ' Setting the link to Nothing goes through FixuptblVATCode. The Clear calls raise
        ' CollectionChanged, and the handlers act on whatever OldItems the event carries.
        Me.tblVATCode = Nothing
        Me.tblParameterAccountingByBankChargesExp.Clear()
        Me.tblParameterAccountingByBankInterestPaidExp.Clear()
        Me.tblParameterAccountingByBankInterestReceivedExp.Clear()
    End Sub

#Region "Association Fixup"

    Private Sub FixuptblVATCode(ByVal previousValue As tblVATCode)
        If IsDeserializing Then
            Return
        End If

        ' Removes this expense from the old VAT code's collection, so it no longer lists this
        ' record.
        If previousValue IsNot Nothing AndAlso previousValue.tblExpenses.Contains(Me) Then
            previousValue.tblExpenses.Remove(Me)
        End If

        If Me.tblVATCode IsNot Nothing Then
            ' The Contains check keeps this expense from being listed twice in the new VAT code's
            ' collection.
            If Not Me.tblVATCode.tblExpenses.Contains(Me) Then
                Me.tblVATCode.tblExpenses.Add(Me)
            End If

            ' Copies the related object's key into the foreign key through the VATCode setter.
            ' That setter records the old key, and it keeps the link because the keys now match.
            Me.VATCode = Me.tblVATCode.VATCode 
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Returning to the recorded original cancels the change. For example, going A→B
            ' records A; a later B→A finds A equal to the current value and removes the entry, so
            ' no relationship change remains.
            If ChangeTracker.OriginalValues.ContainsKey("tblVATCode") _
                AndAlso ChangeTracker.OriginalValues("tblVATCode") Is Me.tblVATCode Then
                ChangeTracker.OriginalValues.Remove("tblVATCode")
            Else
                ChangeTracker.RecordOriginalValue("tblVATCode", previousValue)
            End If

            ' A newly linked VAT code that is not yet tracked starts tracking, so its own edits
            ' are recorded too.
            If Me.tblVATCode IsNot Nothing AndAlso Not Me.tblVATCode.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblVATCode.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps each accounting record's bank-charges back-reference in step with membership of this
    ''' collection, and records the membership change when tracking is on.
    ''' </summary>
    Private Sub FixuptblParameterAccountingByBankChargesExp(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblParameterAccounting In e.NewItems
                ' Each added record's back-reference is pointed at this expense, whether or not
                ' tracking is enabled.
                item.tblExpenseByBankChargesExp = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblParameterAccountingByBankChargesExp", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblParameterAccounting In e.OldItems
                ' The back-reference is cleared only if it still points here. A record already
                ' moved to another expense keeps its new owner.
                If ReferenceEquals(item.tblExpenseByBankChargesExp, Me) Then
                    item.tblExpenseByBankChargesExp = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblParameterAccountingByBankChargesExp", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same fixup as the bank-charges handler, applied to the interest-paid back-reference and
    ''' collection name.
    ''' </summary>
    Private Sub FixuptblParameterAccountingByBankInterestPaidExp(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblParameterAccounting In e.NewItems
                item.tblExpenseByBankInterestPaidExp = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblParameterAccountingByBankInterestPaidExp", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblParameterAccounting In e.OldItems
                If ReferenceEquals(item.tblExpenseByBankInterestPaidExp, Me) Then
                    item.tblExpenseByBankInterestPaidExp = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblParameterAccountingByBankInterestPaidExp", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same fixup again, for the interest-received back-reference and collection name.
    ''' </summary>
    Private Sub FixuptblParameterAccountingByBankInterestReceivedExp(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblParameterAccounting In e.NewItems
                item.tblExpenseByBankInterestReceivedExp = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblParameterAccountingByBankInterestReceivedExp", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblParameterAccounting In e.OldItems
                If ReferenceEquals(item.tblExpenseByBankInterestReceivedExp, Me) Then
                    item.tblExpenseByBankInterestReceivedExp = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblParameterAccountingByBankInterestReceivedExp", item)
                End If
            Next
        End If
    End Sub
				

#End Region
#End Region
    Public Sub New()
	    ' Each new instance gets a fresh random key through the key setter. The description starts
	    ' as an empty string, so RecordCardDsc returns a string before one is entered.
	    Expense = System.Guid.NewGuid()
	    ExpenseDsc = ""
    End Sub
    ''' <summary>
    ''' The generic record-card interface shows the description as the display text and the Expense
    ''' Guid as the identity.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return ExpenseDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Expense
        End Get
    End Property

    ''' <summary>
    ''' Matches GetRecordKey below; both name the key property.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "Expense"
        End Get
    End Property

    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        ' Goes through the Archive property, so the old value is recorded and the state may become
        ' Modified.
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function

    Public Sub Delete() Implements IRecordCard.Delete
        ' Delegates to MarkAsDeleted. If that moves the tracker to Deleted,
        ' HandleObjectStateChanging clears all links.
        Me.MarkAsDeleted()
    End Sub

    Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
        ' Reads the backing field, which gives the same value as the Expense property.
        Return _expense
    End Function

    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
        Return "Expense"
    End Function

    ''' <summary>
    ''' Lists the editable scalar properties only. The Expense key and the navigation properties are
    ''' left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties
        Dim lstProperties As List(Of String) = New List(Of String)
        lstProperties.Add("ExpenseDsc")
        lstProperties.Add("VATCode")
        lstProperties.Add("Archive")
        Return lstProperties
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
        ' The name is matched without regard to case, so "VATCode" and "vatcode" both map to
        ' tblVATCode; any other name gives Nothing.
        Select Case ForeignKeyPropertyName.ToLower
            Case "vatcode"
                Return GetType(tblVATCode)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
        Return "tblExpenses"
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection
        ' The check uses the exact runtime type, so only tblParameterAccounting itself is
        ' accepted. AndAlso ensures Accounting, which is Nothing for other types, is read only
        ' after the type check passes.
        Dim EntityType As Type = Entity.GetType
        Dim Accounting = TryCast(Entity, tblParameterAccounting)
        ' A record goes into the link whose key names this expense; one that names none goes into
        ' bank charges.
        If EntityType Is GetType(tblParameterAccounting) AndAlso (Object.Equals(Accounting.BankChargesExp, _expense) OrElse Not (Object.Equals(Accounting.BankInterestPaidExp, _expense) OrElse Object.Equals(Accounting.BankInterestReceivedExp, _expense))) Then
            tblParameterAccountingByBankChargesExp.Add(Entity)
            Return True
        ElseIf EntityType Is GetType(tblParameterAccounting) AndAlso Object.Equals(Accounting.BankInterestPaidExp, _expense) Then
            tblParameterAccountingByBankInterestPaidExp.Add(Entity)
            Return True
        ElseIf EntityType Is GetType(tblParameterAccounting) Then
            tblParameterAccountingByBankInterestReceivedExp.Add(Entity)
            Return True
        End If
        ' Any other entity type is left untouched and reported as not handled.
        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection
        Dim EntityType As Type = Entity.GetType
        ' The first collection that contains the entity wins, checked in the order charges, then
        ' paid.
        If EntityType Is GetType(tblParameterAccounting) AndAlso tblParameterAccountingByBankChargesExp.Contains(Entity) Then
            tblParameterAccountingByBankChargesExp.Remove(Entity)
            Return True
        ElseIf EntityType Is GetType(tblParameterAccounting) AndAlso tblParameterAccountingByBankInterestPaidExp.Contains(Entity) Then
            tblParameterAccountingByBankInterestPaidExp.Remove(Entity)
            Return True
        ElseIf EntityType Is GetType(tblParameterAccounting) Then
            tblParameterAccountingByBankInterestReceivedExp.Remove(Entity)
            Return True
        End If
        Return False
    End Function

    Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Deep-copies the whole reachable graph by writing it with DataContractSerializer and
        ' reading it back, including related VAT code and accounting records. IsReference
        ' preserves shared references within the copy.
        Dim ser As New System.Runtime.Serialization.DataContractSerializer(GetType(Tortenix.DataObject.Models.tblExpense))
        Using ms As New IO.MemoryStream
            ser.WriteObject(ms, Me)
            ' Rewinds the stream so ReadObject starts from the first written byte. The copy comes
            ' out with tracking enabled because OnDeserializedMethod runs on it.
            ms.Position = 0
            Return CType(ser.ReadObject(ms), tblExpense)
        End Using
    End Function
End Class

End Namespace
