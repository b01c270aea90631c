' Holds one activity rate charge record: nine range and charge band pairs, a direct-debit flag, an
' effective date, and keys linking it to a funding record and to an activity rate, kept in step
' with in-memory parent objects. Primitive setters record the old value on an ObjectChangeTracker,
' raise PropertyChanged and move the tracker to Modified. The foreign key setters and the
' navigation setters work through fixup routines so the key, the parent reference and the parent's
' tblActivityRateCharges collection agree. Serialization callbacks suspend that fixup while a
' graph is read and switch tracking on afterwards; Clone uses the same path.
Option Strict Off
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.ServiceModel
Namespace Models
''' <summary>
''' IsReference makes the serializer keep shared objects and cycles as single instances, such as
''' this charge also appearing in its parent's tblActivityRateCharges collection. The KnownType
''' entries let it accept the two parent types reachable through the navigation properties.
''' </summary>
<Serializable(), DataContract(IsReference:=True)> <KnownType(GetType(tblFunding)), KnownType(GetType(tblActivityRate))> Public Class tblActivityRateCharge
    Inherits Object
    Implements ComponentModel.INotifyPropertyChanged, IObjectWithChangeTracker

    #Region "Constructor"
    ''' <summary>
    ''' Every assignment goes through the property setters, so the first one lazily creates the
    ''' change tracker. Any assignment that changes a field records an original value and raises
    ''' PropertyChanged, while one equal to the field's default, such as 0 for a band, hits the
    ''' Equals guard and does nothing. The key setter throws for the fresh Guid if tracking is
    ''' already on and the state is not Added.
    ''' </summary>
    Public Sub New()
        Me.ActivityRateCharge = System.Guid.NewGuid()
        Me.ActivityRate = Me.ActivityRate
        Me.DDRate = False
        ' Nothing assigned to a DateTime gives its default value, DateTime.MinValue.
        Me.EffectiveDate = Nothing
        Me.Band1Charge = 0
        Me.Band1Range = 0
        Me.Band2Charge = 0
        Me.Band2Range = 0
        Me.Band3Charge = 0
        Me.Band3Range = 0
        Me.Band4Charge = 0
        Me.Band4Range = 0
        Me.Band5Charge = 0
        Me.Band5Range = 0
        Me.Band6Charge = 0
        Me.Band6Range = 0
        Me.Band7Charge = 0
        Me.Band7Range = 0
        Me.Band8Charge = 0
        Me.Band8Range = 0
        Me.Band9Charge = 0
        Me.Band9Range = 0
        Me.Funding = Guid.Empty
    End Sub
    #End Region

    #Region "Base Property Methods"
    ''' <summary>
    ''' Returns the same value as the ActivityRateCharge property, read straight from its backing
    ''' field.
    ''' </summary>
    Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _activityRateCharge
    End Function

    Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        '   get key friendly name
        Return "Activity Rate Charge"
    End Function

    ''' <summary>
    ''' The entries are plain strings, so a renamed property would no longer match its entry here.
    ''' The key ActivityRateCharge and the two navigation properties are not listed.
    ''' </summary>
    Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        '   returns a list of properties that can be bound to form elements
        Dim lst As New List(Of String)

        lst.Add("ActivityRate")
        lst.Add("DDRate")
        lst.Add("EffectiveDate")
        lst.Add("Funding")
        lst.Add("Band1Range")
        lst.Add("Band1Charge")
        lst.Add("Band2Range")
        lst.Add("Band2Charge")
        lst.Add("Band3Range")
        lst.Add("Band3Charge")
        lst.Add("Band4Range")
        lst.Add("Band4Charge")
        lst.Add("Band5Range")
        lst.Add("Band5Charge")
        lst.Add("Band6Range")
        lst.Add("Band6Charge")
        lst.Add("Band7Range")
        lst.Add("Band7Charge")
        lst.Add("Band8Range")
        lst.Add("Band8Charge")
        lst.Add("Band9Range")
        lst.Add("Band9Charge")

        Return lst
    End Function

    ''' <summary>
    ''' The argument is lowered first, so the match is case-insensitive: "Funding" or "FUNDING" both
    ''' yield tblFunding, while any other name, including "ActivityRateCharge", yields Nothing. The
    ''' argument must not be Nothing, because ToLower is called on it.
    ''' </summary>
    Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        '   used to automatically choose which lis to display data from when populating form elements
        Select Case ForeignKeyPropertyName.ToLower
            Case "funding"
                Return GetType(tblFunding)
            Case "activityrate"
                Return GetType(tblActivityRate)
            Case Else
                Return Nothing
        End Select
    End Function

    Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        '   returns the plural name of an entity type for display on forms
        Return "tblActivityRateCharges"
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
    ''' Deep-copies the object by writing it to an in-memory stream with DataContractSerializer and
    ''' reading it back. The navigation properties and the change tracker are data members, so the
    ''' reachable parent objects and the tracker go through the serializer too. The deserialization
    ''' callbacks below leave the copy with tracking enabled.
    ''' </summary>
    Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim ser As New DataContractSerializer(GetType(tblActivityRateCharge))

        Using str As New System.IO.MemoryStream
            ser.WriteObject(str, Me)
            ' The stream must be rewound, because ReadObject reads from the current position,
            ' which is at the end after WriteObject.
            str.Position = 0
            Return DirectCast(ser.ReadObject(str), tblActivityRateCharge)
        End Using
    End Function
    #End Region
        
    #Region "Primitive Properties"

    ''' <summary>
    ''' The key can change freely while the object is untracked or in the Added state; otherwise the
    ''' setter throws. For example, a tracked Unchanged or Modified object rejects a new Guid. No
    ''' original value is recorded for the key.
    ''' </summary>
    <DataMember()> _
    Public Property [ActivityRateCharge]() As System.Guid
        Get
            Return _activityRateCharge
        End Get
        Set
            If Not Equals(_activityRateCharge, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property '" + "ActivityRateCharge" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _activityRateCharge = value
                OnPropertyChanged("ActivityRateCharge")
            End If
        End Set
    End Property
    Private _activityRateCharge As System.Guid

    ''' <summary>
    ''' Changing this foreign key drops a loaded tblActivityRate whose own key no longer matches, so
    ''' the reference and the key never disagree. Example: linked to a rate whose key is K1, setting
    ''' K2 records K1 as the original, clears tblActivityRate (which removes this charge from that
    ''' rate's collection through fixup) and then stores K2. During deserialization the reference is
    ''' left alone.
    ''' </summary>
    <DataMember()> _
    Public Property [ActivityRate]() As System.Guid
        Get
            Return _activityRate
        End Get
        Set
            If Not Equals(_activityRate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                If Not IsDeserializing Then
                    ' When FixuptblActivityRate calls this setter with the parent's own key, the
                    ' values are equal and the parent is kept, so the setter and the fixup do not
                    ' undo each other.
                    If tblActivityRate IsNot Nothing AndAlso Not Equals(tblActivityRate.ActivityRate, value) Then
                        tblActivityRate = Nothing
                    End If
                End If
                _activityRate = value
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    Private _activityRate As System.Guid

    <DataMember()> _
    Public Property [DDRate]() As Boolean
        Get
            Return _dDRate
        End Get
        Set
            If Not Equals(_dDRate, value) Then
                ChangeTracker.RecordOriginalValue("DDRate", _dDRate)
                _dDRate = value
                OnPropertyChanged("DDRate")
            End If
        End Set
    End Property
    Private _dDRate As Boolean

    <DataMember()> _
    Public Property [EffectiveDate]() As System.DateTime
        Get
            Return _effectiveDate
        End Get
        Set
            If Not Equals(_effectiveDate, value) Then
                ChangeTracker.RecordOriginalValue("EffectiveDate", _effectiveDate)
                _effectiveDate = value
                OnPropertyChanged("EffectiveDate")
            End If
        End Set
    End Property
    Private _effectiveDate As System.DateTime

    ''' <summary>
    ''' Follows the same rule as ActivityRate: a loaded tblFunding whose Funding key differs from
    ''' the new value is detached before the key is stored.
    ''' </summary>
    <DataMember()> _
    Public Property [Funding]() As System.Guid
        Get
            Return _funding
        End Get
        Set
            If Not Equals(_funding, value) Then
                ChangeTracker.RecordOriginalValue("Funding", _funding)
                If Not IsDeserializing Then
                    If tblFunding IsNot Nothing AndAlso Not Equals(tblFunding.Funding, value) Then
                        tblFunding = Nothing
                    End If
                End If
                _funding = value
                OnPropertyChanged("Funding")
            End If
        End Set
    End Property
    Private _funding As System.Guid

    ''' <summary>
    ''' Each band range and charge pair follows this pattern. The Equals guard makes an unchanged
    ''' value a no-op, so no original value is recorded and the state does not move to Modified.
    ''' Ranges are Double and charges are Decimal.
    ''' </summary>
    <DataMember()> _
    Public Property [Band1Range]() As System.Double
        Get
            Return _band1Range
        End Get
        Set
            If Not Equals(_band1Range, value) Then
                ChangeTracker.RecordOriginalValue("Band1Range", _band1Range)
                _band1Range = value
                OnPropertyChanged("Band1Range")
            End If
        End Set
    End Property
    Private _band1Range As System.Double

    <DataMember()> _
    Public Property [Band1Charge]() As System.Decimal
        Get
            Return _band1Charge
        End Get
        Set
            If Not Equals(_band1Charge, value) Then
                ChangeTracker.RecordOriginalValue("Band1Charge", _band1Charge)
                _band1Charge = value
                OnPropertyChanged("Band1Charge")
            End If
        End Set
    End Property
    Private _band1Charge As System.Decimal

    <DataMember()> _
    Public Property [Band2Range]() As System.Double
        Get
            Return _band2Range
        End Get
        Set
            If Not Equals(_band2Range, value) Then
                ChangeTracker.RecordOriginalValue("Band2Range", _band2Range)
                _band2Range = value
                OnPropertyChanged("Band2Range")
            End If
        End Set
    End Property
    Private _band2Range As System.Double

    <DataMember()> _
    Public Property [Band2Charge]() As System.Decimal
        Get
            Return _band2Charge
        End Get
        Set
            If Not Equals(_band2Charge, value) Then
                ChangeTracker.RecordOriginalValue("Band2Charge", _band2Charge)
                _band2Charge = value
                OnPropertyChanged("Band2Charge")
            End If
        End Set
    End Property
    Private _band2Charge As System.Decimal

    <DataMember()> _
    Public Property [Band3Range]() As System.Double
        Get
            Return _band3Range
        End Get
        Set
            If Not Equals(_band3Range, value) Then
                ChangeTracker.RecordOriginalValue("Band3Range", _band3Range)
                _band3Range = value
                OnPropertyChanged("Band3Range")
            End If
        End Set
    End Property
    Private _band3Range As System.Double

    <DataMember()> _
    Public Property [Band3Charge]() As System.Decimal
        Get
            Return _band3Charge
        End Get
        Set
            If Not Equals(_band3Charge, value) Then
                ChangeTracker.RecordOriginalValue("Band3Charge", _band3Charge)
                _band3Charge = value
                OnPropertyChanged("Band3Charge")
            End If
        End Set
    End Property
    Private _band3Charge As System.Decimal

    <DataMember()> _
    Public Property [Band4Range]() As System.Double
        Get
            Return _band4Range
        End Get
        Set
            If Not Equals(_band4Range, value) Then
                ChangeTracker.RecordOriginalValue("Band4Range", _band4Range)
                _band4Range = value
                OnPropertyChanged("Band4Range")
            End If
        End Set
    End Property
    Private _band4Range As System.Double

    <DataMember()> _
    Public Property [Band4Charge]() As System.Decimal
        Get
            Return _band4Charge
        End Get
        Set
            If Not Equals(_band4Charge, value) Then
                ChangeTracker.RecordOriginalValue("Band4Charge", _band4Charge)
                _band4Charge = value
                OnPropertyChanged("Band4Charge")
            End If
        End Set
    End Property
    Private _band4Charge As System.Decimal

    <DataMember()> _
    Public Property [Band5Range]() As System.Double
        Get
            Return _band5Range
        End Get
        Set
            If Not Equals(_band5Range, value) Then
                ChangeTracker.RecordOriginalValue("Band5Range", _band5Range)
                _band5Range = value
                OnPropertyChanged("Band5Range")
            End If
        End Set
    End Property
    Private _band5Range As System.Double

    <DataMember()> _
    Public Property [Band5Charge]() As System.Decimal
        Get
            Return _band5Charge
        End Get
        Set
            If Not Equals(_band5Charge, value) Then
                ChangeTracker.RecordOriginalValue("Band5Charge", _band5Charge)
                _band5Charge = value
                OnPropertyChanged("Band5Charge")
            End If
        End Set
    End Property
    Private _band5Charge As System.Decimal

    <DataMember()> _
    Public Property [Band6Range]() As System.Double
        Get
            Return _band6Range
        End Get
        Set
            If Not Equals(_band6Range, value) Then
                ChangeTracker.RecordOriginalValue("Band6Range", _band6Range)
                _band6Range = value
                OnPropertyChanged("Band6Range")
            End If
        End Set
    End Property
    Private _band6Range As System.Double

    <DataMember()> _
    Public Property [Band6Charge]() As System.Decimal
        Get
            Return _band6Charge
        End Get
        Set
            If Not Equals(_band6Charge, value) Then
                ChangeTracker.RecordOriginalValue("Band6Charge", _band6Charge)
                _band6Charge = value
                OnPropertyChanged("Band6Charge")
            End If
        End Set
    End Property
    Private _band6Charge As System.Decimal

    <DataMember()> _
    Public Property [Band7Range]() As System.Double
        Get
            Return _band7Range
        End Get
        Set
            If Not Equals(_band7Range, value) Then
                ChangeTracker.RecordOriginalValue("Band7Range", _band7Range)
                _band7Range = value
                OnPropertyChanged("Band7Range")
            End If
        End Set
    End Property
    Private _band7Range As System.Double

    <DataMember()> _
    Public Property [Band7Charge]() As System.Decimal
        Get
            Return _band7Charge
        End Get
        Set
            If Not Equals(_band7Charge, value) Then
                ChangeTracker.RecordOriginalValue("Band7Charge", _band7Charge)
                _band7Charge = value
                OnPropertyChanged("Band7Charge")
            End If
        End Set
    End Property
    Private _band7Charge As System.Decimal

    <DataMember()> _
    Public Property [Band8Range]() As System.Double
        Get
            Return _band8Range
        End Get
        Set
            If Not Equals(_band8Range, value) Then
                ChangeTracker.RecordOriginalValue("Band8Range", _band8Range)
                _band8Range = value
                OnPropertyChanged("Band8Range")
            End If
        End Set
    End Property
    Private _band8Range As System.Double

    <DataMember()> _
    Public Property [Band8Charge]() As System.Decimal
        Get
            Return _band8Charge
        End Get
        Set
            If Not Equals(_band8Charge, value) Then
                ChangeTracker.RecordOriginalValue("Band8Charge", _band8Charge)
                _band8Charge = value
                OnPropertyChanged("Band8Charge")
            End If
        End Set
    End Property
    Private _band8Charge As System.Decimal

    <DataMember()> _
    Public Property [Band9Range]() As System.Double
        Get
            Return _band9Range
        End Get
        Set
            If Not Equals(_band9Range, value) Then
                ChangeTracker.RecordOriginalValue("Band9Range", _band9Range)
                _band9Range = value
                OnPropertyChanged("Band9Range")
            End If
        End Set
    End Property
    Private _band9Range As System.Double

    <DataMember()> _
    Public Property [Band9Charge]() As System.Decimal
        Get
            Return _band9Charge
        End Get
        Set
            If Not Equals(_band9Charge, value) Then
                ChangeTracker.RecordOriginalValue("Band9Charge", _band9Charge)
                _band9Charge = value
                OnPropertyChanged("Band9Charge")
            End If
        End Set
    End Property
    Private _band9Charge As System.Decimal
    #End Region
    
    #Region "Navigation Properties"
    
    ''' <summary>
    ''' Uses reference equality, so assigning the same instance does nothing. Fixup runs with the
    ''' previous parent before the change is announced, so the parent collections and the Funding
    ''' key are already updated when listeners hear of it.
    ''' </summary>
    <DataMember()> _
    Public Property tblFunding() As tblFunding
        Get
            Return _tblFunding
        End Get
        Set
            If Not ReferenceEquals(_tblFunding, value) Then
                Dim previousValue As tblFunding = _tblFunding
                _tblFunding = value
                FixuptblFunding(previousValue)
                OnNavigationPropertyChanged("tblFunding")
            End If
        End Set
    End Property
    Private _tblFunding As tblFunding

    ''' <summary>
    ''' Mirrors tblFunding for the activity rate parent, keeping ActivityRate and the parent's
    ''' tblActivityRateCharges in step.
    ''' </summary>
    <DataMember()> _
    Public Property tblActivityRate() As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set
            If Not ReferenceEquals(_tblActivityRate, value) Then
                Dim previousValue As tblActivityRate = _tblActivityRate
                _tblActivityRate = value
                FixuptblActivityRate(previousValue)
                OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property
    Private _tblActivityRate As tblActivityRate
    #End Region

    #Region "ChangeTracking"
    
    #Region "INotifyPropertyChanged Members"
    ''' <summary>
    ''' The Added and Deleted states are kept, so a new record stays an insert and a deleted one
    ''' stays a delete; any other state becomes Modified. Example: an Unchanged charge whose
    ''' Band2Charge is edited becomes Modified.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
                    
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' Navigation changes only raise the event. Any state change comes from the foreign key setter
    ''' that the fixup calls.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    Private Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged
    #End Region

    ''' <summary>
    ''' The getter creates a tracker on first use, so reading it never returns Nothing. The setter
    ''' moves the ObjectStateChanging handler from the old tracker to the new one, so only the
    ''' current tracker's state changes clear the navigation properties.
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

    ''' <summary>
    ''' NonSerialized keeps the field out of field-based serialization. DataContractSerializer still
    ''' carries the tracker through the ChangeTracker property's DataMember.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' On a move to Deleted, both parent references are cleared, which through fixup removes this
    ''' charge from each parent's collection.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' True only between the two serialization callbacks below. The setters and fixups check it to
    ''' skip cross-object updates while the serializer is still filling members.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are set. Tracking is switched on here, so edits made to a
    ''' deserialized or cloned object are recorded.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        Me.tblFunding = Nothing
        Me.tblActivityRate = Nothing
    End Sub

    #Region "Association Fixup"
    
    ''' <summary>
    ''' Keeps both sides of the funding link consistent after tblFunding changes, and returns at
    ''' once during deserialization because both sides come from the stream. Otherwise it removes
    ''' this charge from the old parent's collection, adds it to the new parent's collection unless
    ''' it is already there, and copies the parent's key into Funding. A cleared reference leaves
    ''' Funding unchanged.
    ''' </summary>
    Private Sub FixuptblFunding(ByVal previousValue As tblFunding)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblActivityRateCharges.Contains(Me) Then
            previousValue.tblActivityRateCharges.Remove(Me)
        End If

        If tblFunding IsNot Nothing Then
            If Not tblFunding.tblActivityRateCharges.Contains(Me) Then
                tblFunding.tblActivityRateCharges.Add(Me)
            End If
            
            Funding = tblFunding.Funding 
        End If

        ' Original values for the reference cancel out on a round trip. Going from A to B records
        ' A, and going back from B to A finds A recorded and removes the entry, so the link no
        ' longer counts as changed. A new parent that is not tracked yet has tracking started, so
        ' its own edits are recorded too.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso (ChangeTracker.OriginalValues("tblFunding") Is tblFunding) Then
                ChangeTracker.OriginalValues.Remove("tblFunding")
            Else
                ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
            End If
            If tblFunding IsNot Nothing AndAlso Not tblFunding.ChangeTracker.ChangeTrackingEnabled Then
                tblFunding.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Performs the same steps as FixuptblFunding, for the activity rate link and its ActivityRate
    ''' key.
    ''' </summary>
    Private Sub FixuptblActivityRate(ByVal previousValue As tblActivityRate)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblActivityRateCharges.Contains(Me) Then
            previousValue.tblActivityRateCharges.Remove(Me)
        End If

        If tblActivityRate IsNot Nothing Then
            If Not tblActivityRate.tblActivityRateCharges.Contains(Me) Then
                tblActivityRate.tblActivityRateCharges.Add(Me)
            End If
            
            ActivityRate = tblActivityRate.ActivityRate 
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso (ChangeTracker.OriginalValues("tblActivityRate") Is tblActivityRate) Then
                ChangeTracker.OriginalValues.Remove("tblActivityRate")
            Else
                ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
            End If
            If tblActivityRate IsNot Nothing AndAlso Not tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                tblActivityRate.StartTracking()
            End If
        End If
    End Sub
    
    #End Region

    #End Region

End Class
End Namespace
