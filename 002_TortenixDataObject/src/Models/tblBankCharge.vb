' Holds one bank charge transaction with a date, a value and a narrative, linked by a key to a
' bank record and kept in step with an in-memory tblBank object. Primitive setters record old
' values on the change tracker, raise PropertyChanged and mark the object Modified unless it is
' Added or Deleted. The Bank key setter and the tblBank navigation setter work together through
' FixuptblBank, so the key, the reference and the bank's tblBankCharges collection agree.
' Serialization callbacks suspend the fixup while a graph is read and enable tracking afterwards.
Option Strict Off
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.ServiceModel
Namespace Models
''' <summary>
''' IsReference keeps this charge and its bank's collection entry as one shared instance when
''' serialized, and KnownType lets the serializer accept the tblBank reachable through the
''' navigation property.
''' </summary>
<Serializable(), DataContract(IsReference:=True)> <KnownType(GetType(tblBank))> Public Class tblBankCharge
    Inherits Object
    Implements ComponentModel.INotifyPropertyChanged, IObjectWithChangeTracker

    #Region "Constructor"
    ''' <summary>
    ''' TransDate is not assigned, so it keeps DateTime's default, DateTime.MinValue. Each
    ''' assignment here runs through the setters and so creates the change tracker on first use.
    ''' </summary>
    Public Sub New()
        Me.TransID = System.Guid.NewGuid()
        Me.Narrative = ""
        Me.TransValue = 0
        Me.Bank = Guid.Empty
    End Sub
    #End Region

    #Region "Base Property Methods"
    Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _transID
    End Function

    Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        '   get key friendly name
        Return "Bank Charge"
    End Function

    ''' <summary>
    ''' TransID, the record key, is not listed, and neither is the tblBank navigation property.
    ''' </summary>
    Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        '   returns a list of properties that can be bound to form elements
        Dim lst As New List(Of String)

        lst.Add("TransDate")
        lst.Add("TransValue")
        lst.Add("Narrative")
        lst.Add("Bank")

        Return lst
    End Function

    ''' <summary>
    ''' The comparison is case-insensitive: "Bank" or "BANK" gives tblBank, and every other name
    ''' gives Nothing. The argument must not be Nothing.
    ''' </summary>
    Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        '   used to automatically choose which lis to display data from when populating form elements
        Select Case ForeignKeyPropertyName.ToLower
            Case "bank"
                Return GetType(tblBank)
            Case Else
                Return Nothing
        End Select
    End Function

    Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        '   returns the plural name of an entity type for display on forms
        Return "tblBankCharges"
    End Function

    Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        '   adds an object to a navigation property, given its type
        Dim eType As System.Type = Entity.GetType
        Return False
    End Function

    Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        '   removes an object from a navigation property, given its type
        Dim eType As System.Type = Entity.GetType
        Return False
    End Function
        
    ''' <summary>
    ''' Copies the object through a DataContractSerializer round trip, so the attached tblBank and
    ''' the tracker go along. The copy ends with tracking enabled by OnDeserializedMethod.
    ''' </summary>
    Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim ser As New DataContractSerializer(GetType(tblBankCharge))

        Using str As New System.IO.MemoryStream
            ser.WriteObject(str, Me)
            str.Position = 0
            Return DirectCast(ser.ReadObject(str), tblBankCharge)
        End Using
    End Function
    #End Region
        
    #Region "Primitive Properties"

    ''' <summary>
    ''' Throws once the object is tracked and not in the Added state. For example, changing TransID
    ''' on a tracked Modified charge raises InvalidOperationException.
    ''' </summary>
    <DataMember()> _
    Public Property [TransID]() As System.Guid
        Get
            Return _transID
        End Get
        Set
            If Not Equals(_transID, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property '" + "TransID" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _transID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property
    Private _transID As System.Guid

    <DataMember()> _
    Public Property [TransDate]() As System.DateTime
        Get
            Return _transDate
        End Get
        Set
            If Not Equals(_transDate, value) Then
                ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                _transDate = value
                OnPropertyChanged("TransDate")
            End If
        End Set
    End Property
    Private _transDate As System.DateTime

    <DataMember()> _
    Public Property [TransValue]() As System.Decimal
        Get
            Return _transValue
        End Get
        Set
            If Not Equals(_transValue, value) Then
                ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                _transValue = value
                OnPropertyChanged("TransValue")
            End If
        End Set
    End Property
    Private _transValue As System.Decimal

    ''' <summary>
    ''' Equals here is the shared Object.Equals, so two strings with the same text count as
    ''' unchanged, while Nothing and a string count as different.
    ''' </summary>
    <DataMember()> _
    Public Property [Narrative]() As String
        Get
            Return _narrative
        End Get
        Set
            If Not Equals(_narrative, value) Then
                ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                _narrative = value
                OnPropertyChanged("Narrative")
            End If
        End Set
    End Property
    Private _narrative As String

    ''' <summary>
    ''' A loaded tblBank whose key differs from the new value is cleared first, which pulls this
    ''' charge out of that bank's tblBankCharges through fixup. While deserializing, the reference
    ''' is kept.
    ''' </summary>
    <DataMember()> _
    Public Property [Bank]() As System.Guid
        Get
            Return _bank
        End Get
        Set
            If Not Equals(_bank, value) Then
                ChangeTracker.RecordOriginalValue("Bank", _bank)
                If Not IsDeserializing Then
                    If tblBank IsNot Nothing AndAlso Not Equals(tblBank.Bank, value) Then
                        tblBank = Nothing
                    End If
                End If
                _bank = value
                OnPropertyChanged("Bank")
            End If
        End Set
    End Property
    Private _bank As System.Guid
    #End Region
    
    #Region "Navigation Properties"
    
    ''' <summary>
    ''' The instance is compared by reference, and fixup runs before the change is announced, so
    ''' Bank and the collections are already updated when listeners hear of it.
    ''' </summary>
    <DataMember()> _
    Public Property tblBank() As tblBank
        Get
            Return _tblBank
        End Get
        Set
            If Not ReferenceEquals(_tblBank, value) Then
                Dim previousValue As tblBank = _tblBank
                _tblBank = value
                FixuptblBank(previousValue)
                OnNavigationPropertyChanged("tblBank")
            End If
        End Set
    End Property
    Private _tblBank As tblBank
    #End Region

    #Region "ChangeTracking"
    
    #Region "INotifyPropertyChanged Members"
    ''' <summary>
    ''' Example: editing TransValue on an Unchanged charge makes it Modified, while the same edit on
    ''' an Added or Deleted charge leaves the state as it was.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
                    
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    Private Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged
    #End Region

    ''' <summary>
    ''' The tracker is created lazily on read, so callers always get one. Swapping trackers moves
    ''' the Deleted handler to the new tracker.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set 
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

    ''' <summary>
    ''' Clearing tblBank on deletion detaches this charge from the bank's collection through
    ''' FixuptblBank.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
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

    ''' <summary>
    ''' IsDeserializing brackets the serializer's member assignments. Until OnDeserializedMethod
    ''' resets it and turns tracking on, the Bank setter keeps tblBank and FixuptblBank returns at
    ''' once.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        Me.tblBank = Nothing
    End Sub

    #Region "Association Fixup"
    
    ''' <summary>
    ''' Moves this charge from the old bank's tblBankCharges to the new one's, skipping duplicates,
    ''' and copies the bank's key into Bank. Because that key now matches, the Bank setter keeps the
    ''' reference. Clearing the reference leaves Bank as it was.
    ''' </summary>
    Private Sub FixuptblBank(ByVal previousValue As tblBank)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblBankCharges.Contains(Me) Then
            previousValue.tblBankCharges.Remove(Me)
        End If

        If tblBank IsNot Nothing Then
            If Not tblBank.tblBankCharges.Contains(Me) Then
                tblBank.tblBankCharges.Add(Me)
            End If
            
            Bank = tblBank.Bank 
        End If

        ' A change back to the recorded original reference removes the record instead of adding
        ' one, so A to B to A ends with no recorded change. A new bank that is not tracked yet has
        ' StartTracking called on it.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblBank") AndAlso (ChangeTracker.OriginalValues("tblBank") Is tblBank) Then
                ChangeTracker.OriginalValues.Remove("tblBank")
            Else
                ChangeTracker.RecordOriginalValue("tblBank", previousValue)
            End If
            If tblBank IsNot Nothing AndAlso Not tblBank.ChangeTracker.ChangeTrackingEnabled Then
                tblBank.StartTracking()
            End If
        End If
    End Sub
    
    #End Region

    #End Region

End Class
End Namespace
