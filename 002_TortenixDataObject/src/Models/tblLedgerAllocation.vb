Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Namespace Models
<Serializable()>
<DataContract(IsReference:=True)>
Public Class tblLedgerAllocation
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Defaults go through the setters, so the change tracker is created on first access and each
    ''' value change is seen by OnPropertyChanged.
    ''' </summary>
    Public Sub New()
        LedgerAllocationID = Guid.NewGuid()
        ' The backing field already holds 0, so this assignment records nothing and raises no
        ' event.
        Amount = 0D
    End Sub

    ''' <summary>
    ''' Returns the backing field, so reading the key does not create or consult the tracker.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _ledgerAllocationID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Ledger Allocation"
    End Function

    ''' <summary>
    ''' Lists the seven debit, credit and amount fields, built fresh on each call; the key
    ''' LedgerAllocationID is not included.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("DebitTransType")
        properties.Add("DebitTransID")
        properties.Add("DebitTransLineID")
        properties.Add("CreditTransType")
        properties.Add("CreditTransID")
        properties.Add("CreditTransLineID")
        properties.Add("Amount")
        Return properties
    End Function

    ''' <summary>
    ''' Every name gives Nothing, because no parent entity type is declared here.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim key As String = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Always returns False, because this class owns no child collection.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Also always False, for the same reason.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Deep copy through an in-memory DataContractSerializer round trip; the copy comes back with
    ''' tracking enabled by OnDeserializedMethod.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblLedgerAllocation))
        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return DirectCast(serializer.ReadObject(stream), tblLedgerAllocation)
        End Using
    End Function

#Region "Primitive Properties"

    <DataMember()>
    Public Property LedgerAllocationID As Guid
        Get
            Return _ledgerAllocationID
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_ledgerAllocationID, value)) Then
                ' Changing the key throws only when tracking is on and the state is not Added; for
                ' example, a Modified tracked allocation cannot take a new ID.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property '" & "LedgerAllocationID" & "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _ledgerAllocationID = value
                OnPropertyChanged("LedgerAllocationID")
            End If
        End Set
    End Property
    Private _ledgerAllocationID As Guid

    <DataMember()>
    Public Property DebitTransType As Short
        Get
            Return _debitTransType
        End Get
        Set(value As Short)
            ' For value types such as Short and Guid, Object.Equals compares values, so
            ' reassigning the same number or ID is a no-op.
            If (Not Object.Equals(_debitTransType, value)) Then
                ChangeTracker.RecordOriginalValue("DebitTransType", _debitTransType)
                _debitTransType = value
                OnPropertyChanged("DebitTransType")
            End If
        End Set
    End Property
    Private _debitTransType As Short

    <DataMember()>
    Public Property DebitTransID As Guid
        Get
            Return _debitTransID
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_debitTransID, value)) Then
                ChangeTracker.RecordOriginalValue("DebitTransID", _debitTransID)
                _debitTransID = value
                OnPropertyChanged("DebitTransID")
            End If
        End Set
    End Property
    Private _debitTransID As Guid

    <DataMember()>
    Public Property DebitTransLineID As Guid
        Get
            Return _debitTransLineID
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_debitTransLineID, value)) Then
                ChangeTracker.RecordOriginalValue("DebitTransLineID", _debitTransLineID)
                _debitTransLineID = value
                OnPropertyChanged("DebitTransLineID")
            End If
        End Set
    End Property
    Private _debitTransLineID As Guid

    <DataMember()>
    Public Property CreditTransType As Short
        Get
            Return _creditTransType
        End Get
        Set(value As Short)
            If (Not Object.Equals(_creditTransType, value)) Then
                ChangeTracker.RecordOriginalValue("CreditTransType", _creditTransType)
                _creditTransType = value
                OnPropertyChanged("CreditTransType")
            End If
        End Set
    End Property
    Private _creditTransType As Short

    <DataMember()>
    Public Property CreditTransID As Guid
        Get
            Return _creditTransID
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_creditTransID, value)) Then
                ChangeTracker.RecordOriginalValue("CreditTransID", _creditTransID)
                _creditTransID = value
                OnPropertyChanged("CreditTransID")
            End If
        End Set
    End Property
    Private _creditTransID As Guid

    <DataMember()>
    Public Property CreditTransLineID As Guid
        Get
            Return _creditTransLineID
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_creditTransLineID, value)) Then
                ChangeTracker.RecordOriginalValue("CreditTransLineID", _creditTransLineID)
                _creditTransLineID = value
                OnPropertyChanged("CreditTransLineID")
            End If
        End Set
    End Property
    Private _creditTransLineID As Guid

    <DataMember()>
    Public Property Amount As Decimal
        Get
            Return _amount
        End Get
        Set(value As Decimal)
            ' Object.Equals on Decimal compares the numeric value and ignores scale, so after
            ' Amount = 1.0D, setting 1.00D counts as equal and the stored value keeps its old
            ' scale.
            If (Not Object.Equals(_amount, value)) Then
                ChangeTracker.RecordOriginalValue("Amount", _amount)
                _amount = value
                OnPropertyChanged("Amount")
            End If
        End Set
    End Property
    Private _amount As Decimal

#End Region
#Region "Navigation Properties"

#End Region
#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted are kept as they are; any other state becomes Modified.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' Declared Private and bound to INotifyPropertyChanged, so listeners subscribe through the
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' This attribute applies only to formatters that honour Serializable; the DataContract
    ''' serializer writes the tracker through the DataMember property below.
    ''' </summary>
    <[NonSerialized]()>
    Private _changeTracker As ObjectChangeTracker

    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first read, so callers and setters never see Nothing.
            If (_changeTracker Is Nothing) Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler moves from the old tracker to the new one, so only the current tracker
            ' can trigger ClearNavigationProperties.
            If (_changeTracker IsNot Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If (_changeTracker IsNot Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Deleted hook is kept in the same shape as the parent entities; here it calls an empty
    ''' method.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' Raised before members are read; this class has no collection handler that reads the
        ' flag.
        Me.IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        ' Turns tracking on for each deserialized copy, so later key changes are guarded and edits
        ' are recorded.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Left empty because the class declares no navigation properties; the Overridable hook still
    ''' lets a derived class clear its own.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
    End Sub

#End Region
End Class
End Namespace
