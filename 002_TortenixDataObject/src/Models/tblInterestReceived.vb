' Represents one interest-received transaction as a self-tracking entity whose Bank key and
' tblBank reference are kept consistent from both sides. Scalar setters record their prior value
' with the ObjectChangeTracker and call OnPropertyChanged, which raises PropertyChanged and marks
' the entity Modified unless it is Added or Deleted. Assigning a bank runs FixuptblBank, which
' moves this entity between the banks' tblInterestReceiveds collections and copies the bank's key.
' While the object is being deserialized, IsDeserializing suppresses that fixup, and the
' deserialized callback then enables tracking.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblBank))> _
Public Class tblInterestReceived
	Implements IObjectWithChangeTracker, INotifyPropertyChanged
	
#Region "Primitive Properties"

    <DataMember()> _
    Public Property TransID() As Guid
        Get
            Return _transID
        End Get
        Set(value As Guid)
            If Not (Object.Equals(_transID, value)) Then
                ' A key change is accepted only before tracking starts or while the entity is
                ' Added. Any other tracked state throws, and an unchanged value skips the check
                ' entirely.
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'TransID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _transID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property
    Private _transID As Guid

    <DataMember()> _
    Public Property TransDate() As DateTime
        Get
            Return _transDate
        End Get
        Set(value As DateTime)
            If Not (Object.Equals(_transDate, value)) Then
                ' The prior value is reported before the overwrite, so the tracker holds the value
                ' from before this assignment.
                ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                _transDate = value
                OnPropertyChanged("TransDate")
            End If
        End Set
    End Property
    Private _transDate As DateTime

    <DataMember()> _
    Public Property TransValue() As Decimal
        Get
            Return _transValue
        End Get
        Set(value As Decimal)
            If Not (Object.Equals(_transValue, value)) Then
                ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                _transValue = value
                OnPropertyChanged("TransValue")
            End If
        End Set
    End Property
    Private _transValue As Decimal

    <DataMember()> _
    Public Property Narrative() As String
        Get
            Return _narrative
        End Get
        Set(value As String)
            ' Object.Equals treats Nothing and an empty string as different, so switching between
            ' them counts as a change.
            If Not (Object.Equals(_narrative, value)) Then
                ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                _narrative = value
                OnPropertyChanged("Narrative")
            End If
        End Set
    End Property
    Private _narrative As String

    <DataMember()> _
    Public Property Bank() As Guid
        Get
            Return _bank
        End Get
        Set(value As Guid)
            If Not (Object.Equals(_bank, value)) Then
                ChangeTracker.RecordOriginalValue("Bank", _bank)
                ' The reference is only touched outside deserialization. A bank whose key no
                ' longer matches is cleared first, so this entity leaves that bank's
                ' tblInterestReceiveds before the new key is stored.
                If Not IsDeserializing Then
                    If tblBank IsNot Nothing AndAlso Not Object.Equals(tblBank.Bank, value) Then
                        tblBank = Nothing
                    End If
                End If
                _bank = value
                OnPropertyChanged("Bank")
            End If
        End Set
    End Property
    Private _bank As Guid

#End Region

#Region "Navigation Properties"

    <DataMember()> _
    Public Property tblBank() As tblBank
        Get
            Return _tblBank
        End Get
        Set(value As tblBank)
            ' This is an identity check, so reassigning the same bank object is a no-op, while an
            ' equal-keyed but different object is relinked.
            If Not (_tblBank Is value) Then
                Dim previousValue As tblBank = Me._tblBank
                _tblBank = value
                FixuptblBank(previousValue)
                OnNavigationPropertyChanged("tblBank")
            End If
        End Set
    End Property
    Private _tblBank As tblBank

#End Region

#Region "Change Tracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' A scalar change marks the entity Modified. An Added entity stays Added, so it is still
        ' inserted, and a Deleted one stays Deleted.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The getter builds a tracker on demand, so callers always receive one, and the
            ' handler is attached to it.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler is detached from the outgoing tracker before the swap, so only the
            ' current tracker can trigger ClearNavigationProperties.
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

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' On deletion the bank reference is set to Nothing, and the fixup removes this entity from
        ' the bank's collection.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "IEntityWithRelationships"

	Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
		Return _transID
	End Function
	
	Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
		Return "Interest Received"
	End Function
	
	''' <summary>
	''' These are the four editable scalar properties. The TransID key and the tblBank reference are
	''' left out, and each call returns a fresh list.
	''' </summary>
	Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
		Dim Props As New List(Of String)
		Props.Add("TransDate")
		Props.Add("TransValue")
		Props.Add("Narrative")
		Props.Add("Bank")
		
		Return Props
	End Function

	Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
		' Matching ignores case because the name is lowered first. Only the bank foreign key has a
		' parent type, and every other name yields Nothing.
		Select Case ForeignKeyPropertyName.ToLower
			Case "bank"
				Return GetType(tblBank)
			Case Else 
				Return Nothing
		End Select
	End Function
	
	Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
		Return "tblInterestReceiveds"
	End Function
	
	Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
		Dim EntityType = Entity.GetType
		Return False
	End Function

	Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
		Dim EntityType = Entity.GetType
		Return False
	End Function
	
	Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
		' Serializing to a memory stream and reading back yields an independent copy, including
		' its own copy of the referenced bank. The constructor is skipped, so TransID is
		' preserved.
		Dim ser As System.Runtime.Serialization.DataContractSerializer = New System.Runtime.Serialization.DataContractSerializer(GetType(tblInterestReceived))
		Using stream As System.IO.MemoryStream = New System.IO.MemoryStream()
			ser.WriteObject(stream, Me)
			stream.Position = 0
			Return DirectCast(ser.ReadObject(stream), tblInterestReceived)
		End Using
	End Function

#End Region

#Region "Constructors"

	Public Sub New()
		' Each assignment runs its setter. A new Guid keys the instance, TransValue and Bank match
		' the defaults and change nothing, and Narrative changes from Nothing to an empty string.
		TransID = System.Guid.NewGuid
		TransValue = 0
		Narrative = ""
		Bank = System.Guid.Empty
	End Sub
	
#End Region

	
#Region "Serialization/Deserialization"
    
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' This is set before members are filled, so setters invoked by the serializer do not
        ' relink collections or rewrite keys.
        IsDeserializing = True
    End Sub
    
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' The flag is cleared first, so later assignments fix up links again, and the restored
        ' entity starts out tracked.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub
    
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = Value
        End Set
    End Property
    
    Private _isDeserializing As Boolean

    Protected Overridable Sub ClearNavigationProperties()
        tblBank = Nothing
    End Sub
    
    Private Sub FixuptblBank(previousValue As tblBank)
        If IsDeserializing Then
            Return
        End If

        ' The Contains checks keep this entity from being added twice or removed when absent.
        If previousValue IsNot Nothing AndAlso previousValue.tblInterestReceiveds.Contains(Me) Then
            previousValue.tblInterestReceiveds.Remove(Me)
        End If

        If tblBank IsNot Nothing Then
            If Not tblBank.tblInterestReceiveds.Contains(Me) Then
                tblBank.tblInterestReceiveds.Add(Me)
            End If

            ' The key is copied from the new bank. The Bank setter then sees equal keys and keeps
            ' the reference.
            Bank = tblBank.Bank
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' When the recorded original equals the current bank, the edit has been reverted and
            ' the record is discarded. Example: moving from A to B stores A, and moving back to A
            ' removes the entry.
            If ChangeTracker.OriginalValues.ContainsKey("tblBank") AndAlso ChangeTracker.OriginalValues("tblBank") Is tblBank Then
                ChangeTracker.OriginalValues.Remove("tblBank")
            Else
                ChangeTracker.RecordOriginalValue("tblBank", previousValue)
            End If

            ' This runs only when this entity is tracked: a newly linked bank that is not tracked
            ' has StartTracking called on it.
            If tblBank IsNot Nothing AndAlso Not tblBank.ChangeTracker.ChangeTrackingEnabled Then
                tblBank.StartTracking()
            End If
        End If
    End Sub
    
#End Region
    
End Class

End Namespace
