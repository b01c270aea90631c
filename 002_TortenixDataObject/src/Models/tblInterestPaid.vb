' Holds one interest-paid transaction as a self-tracking entity that serializes by data contract
' and keeps its link to a parent tblBank in step from both sides. Each scalar setter hands the old
' value to the attached ObjectChangeTracker, then calls OnPropertyChanged, which raises
' PropertyChanged and moves the tracker state to Modified. Setting the tblBank reference runs
' FixuptblBank, which adds this entity to that bank's tblInterestPaids and copies its key into
' Bank. Setting Bank to a different key drops the reference. The deserialization callbacks switch
' that fixup off while members are read and turn tracking on once they are complete.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblBank))> _
Public Class tblInterestPaid
	Implements IObjectWithChangeTracker, INotifyPropertyChanged
    
#Region "Primitive Properties"

    <DataMember()> _
    Public Property TransID() As Guid
        Get
            Return _transID
        End Get
        Set(value As Guid)
            ' Assigning the same key does nothing. A different key is refused while tracking is
            ' on, unless the entity is still Added, so a tracked row that already exists cannot be
            ' re-keyed.
            If Not (Object.Equals(_transID, value)) Then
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
                ' The old value is handed to the tracker before the field is overwritten, so the
                ' tracker gets the value from before the change.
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
                ' A linked bank whose key differs from the new value is unlinked before the key is
                ' stored, which takes this entity out of that bank's tblInterestPaids. When
                ' FixuptblBank calls this setter with the bank's own key, the keys match and the
                ' link is kept, so the two setters do not loop.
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
            ' The test compares references, so a different bank object with the same key still
            ' counts as a change and runs the fixup.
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
        ' Added and Deleted are kept as they are, and any other state becomes Modified. Navigation
        ' changes go through OnNavigationPropertyChanged and leave the state alone.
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
            ' The tracker is created on first read, so this getter never returns Nothing, and each
            ' new tracker is hooked to the state handler.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The old tracker is unhooked first, so its later state changes cannot clear this
            ' entity's navigation after it has been replaced.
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
        ' A move to Deleted unlinks the bank, and through FixuptblBank this also removes the
        ' entity from the bank's collection.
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
		Return "Interest Paid"
	End Function
	
	Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
		Dim Props As New List(Of String)
		Props.Add("TransDate")
		Props.Add("TransValue")
		Props.Add("Narrative")
		Props.Add("Bank")
		
		Return Props
	End Function

	Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
		' The name is lowered before matching, so Bank, bank and BANK all map to tblBank. Any
		' other name gives Nothing.
		Select Case ForeignKeyPropertyName.ToLower
			Case "bank"
				Return GetType(tblBank)
			Case Else 
				Return Nothing
		End Select
	End Function
	
	Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
		Return "tblInterestPaids"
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
		' This makes a deep copy by writing the entity to an in-memory stream and reading it back.
		' The referenced bank is a data member, so it is copied rather than shared. The
		' constructor does not run for the copy, so it keeps this TransID.
		Dim ser As System.Runtime.Serialization.DataContractSerializer = New System.Runtime.Serialization.DataContractSerializer(GetType(tblInterestPaid))
		Using stream As System.IO.MemoryStream = New System.IO.MemoryStream()
			ser.WriteObject(stream, Me)
			stream.Position = 0
			Return DirectCast(ser.ReadObject(stream), tblInterestPaid)
		End Using
	End Function

#End Region

#Region "Constructors"

	Public Sub New()
		' Values go through the setters. TransValue = 0 and Bank = Guid.Empty equal the field
		' defaults and change nothing, while Narrative moves from Nothing to an empty string and
		' is recorded. TransDate keeps DateTime's default.
		TransID = System.Guid.NewGuid
		TransValue = 0
		Narrative = ""
		Bank = System.Guid.Empty
	End Sub
	
#End Region

	
#Region "Serialization/Deserialization"
    
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' This runs before any member is read, so the Bank and tblBank setters leave the link
        ' exactly as read while the graph is incomplete.
        IsDeserializing = True
    End Sub
    
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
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

        If previousValue IsNot Nothing AndAlso previousValue.tblInterestPaids.Contains(Me) Then
            previousValue.tblInterestPaids.Remove(Me)
        End If

        If tblBank IsNot Nothing Then
            If Not tblBank.tblInterestPaids.Contains(Me) Then
                tblBank.tblInterestPaids.Add(Me)
            End If

            Bank = tblBank.Bank
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the stored original reference is the bank now assigned, the change has been
            ' undone, so the entry is dropped. Example: moving from bank A to B records A, and
            ' setting A back finds A stored and equal to the current value, so the entry is
            ' removed.
            If ChangeTracker.OriginalValues.ContainsKey("tblBank") AndAlso ChangeTracker.OriginalValues("tblBank") Is tblBank Then
                ChangeTracker.OriginalValues.Remove("tblBank")
            Else
                ChangeTracker.RecordOriginalValue("tblBank", previousValue)
            End If

            ' A newly linked bank with tracking off has StartTracking called on it, but only while
            ' this entity is tracked itself.
            If tblBank IsNot Nothing AndAlso Not tblBank.ChangeTracker.ChangeTrackingEnabled Then
                tblBank.StartTracking()
            End If
        End If
    End Sub
    
#End Region
    
End Class

End Namespace
