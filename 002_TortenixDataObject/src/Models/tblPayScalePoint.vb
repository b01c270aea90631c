' Holds one pay scale point as a self-tracking entity: a key Guid, the Guid of its parent pay
' scale, an effective date and twelve Single amounts. Each scalar setter ignores equal values,
' records the old value with the change tracker, then raises PropertyChanged, which moves an
' unchanged entity to Modified. The tblPayScale navigation property and the PayScale foreign key
' are kept in step: assigning the parent runs FixuptblPayScale, which moves this point between the
' parents' collections and copies the parent key, while assigning a differing key drops the parent
' reference. The change tracker is created on first use, and a Deleted state clears the parent
' link.
Option Strict Off
Option Explicit On
Option Infer On

Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Linq
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Imports System.Data.Entity
Imports System.Data.Entity.ModelConfiguration
Imports System.Data.Entity.Validation
Imports System.Data.SqlTypes

Imports Newtonsoft.Json


Namespace Models


    ''' <summary>
    ''' IsReference keeps object identity during data contract serialization, so the cycle between a
    ''' point and its parent's tblPayScalePoints collection is written once, and KnownType lets the
    ''' serializer accept the parent type in that graph.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblPayScale))>
  Public Class tblPayScalePoint
    Inherits System.Object
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

#Region "Primitive Properties"

    ''' <summary>
    ''' Foreign key to the parent pay scale; it is copied from tblPayScale whenever a parent is
    ''' attached.
    ''' </summary>
    Private _payScale As Guid
    ''' <summary>
    ''' Primary key; EntityKey returns it and its setter refuses changes while tracking is on unless
    ''' the entity is Added.
    ''' </summary>
    Private _payScalePoint As Guid
    Private _effectiveDate As Date
    Private _payScale01Amt As Single
    Private _payScale02Amt As Single
    Private _payScale03Amt As Single
    Private _payScale04Amt As Single
    Private _payScale05Amt As Single
    Private _payScale06Amt As Single
    Private _payScale07Amt As Single
    Private _payScale08Amt As Single
    Private _payScale09Amt As Single
    Private _payScale10Amt As Single
    Private _payScale11Amt As Single
    Private _payScale12Amt As Single

    <DataMember()>
    Public Property PayScale As Guid
      Get
        Return _payScale
      End Get
      Set(value As Guid)
        ' Equal values exit early, so reassigning the same Guid neither records an original value
        ' nor marks the entity Modified.
        If Not Object.Equals(_payScale, value) Then
          ChangeTracker.RecordOriginalValue("PayScale", _payScale)
          ' While deserializing, the key and the parent can arrive in either order, so the
          ' consistency check is skipped until both are set.
          If Not IsDeserializing Then
            ' A key that no longer matches the attached parent detaches it; the resulting fixup
            ' also removes this point from that parent's collection.
            If Me.tblPayScale IsNot Nothing AndAlso Not Object.Equals(Me.tblPayScale.PayScale, value) Then
              Me.tblPayScale = Nothing
            End If
          End If
          _payScale = value
          OnPropertyChanged("PayScale")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property PayScalePoint As Guid
      Get
        Return _payScalePoint
      End Get
      Set(value As Guid)
        If Not Object.Equals(_payScalePoint, value) Then
          ' Key changes are allowed only before tracking starts or for new rows, since a tracked
          ' existing row is matched to the store by this value.
          If ChangeTracker.ChangeTrackingEnabled AndAlso Not (ChangeTracker.State = ObjectState.Added) Then
            Throw New InvalidOperationException("The property 'PayScalePoint' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
          End If
          _payScalePoint = value
          OnPropertyChanged("PayScalePoint")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property EffectiveDate As Date
      Get
        Return _effectiveDate
      End Get
      Set(value As Date)
        If Not Object.Equals(_effectiveDate, value) Then
          ChangeTracker.RecordOriginalValue("EffectiveDate", _effectiveDate)
          _effectiveDate = value
          OnPropertyChanged("EffectiveDate")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property PayScale01Amt As Single
      Get
        Return _payScale01Amt
      End Get
      Set(value As Single)
        If Not Object.Equals(_payScale01Amt, value) Then
          ChangeTracker.RecordOriginalValue("PayScale01Amt", _payScale01Amt)
          _payScale01Amt = value
          OnPropertyChanged("PayScale01Amt")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property PayScale02Amt As Single
      Get
        Return _payScale02Amt
      End Get
      Set(value As Single)
        If Not Object.Equals(_payScale02Amt, value) Then
          ChangeTracker.RecordOriginalValue("PayScale02Amt", _payScale02Amt)
          _payScale02Amt = value
          OnPropertyChanged("PayScale02Amt")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property PayScale03Amt As Single
      Get
        Return _payScale03Amt
      End Get
      Set(value As Single)
        If Not Object.Equals(_payScale03Amt, value) Then
          ChangeTracker.RecordOriginalValue("PayScale03Amt", _payScale03Amt)
          _payScale03Amt = value
          OnPropertyChanged("PayScale03Amt")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property PayScale04Amt As Single
      Get
        Return _payScale04Amt
      End Get
      Set(value As Single)
        If Not Object.Equals(_payScale04Amt, value) Then
          ChangeTracker.RecordOriginalValue("PayScale04Amt", _payScale04Amt)
          _payScale04Amt = value
          OnPropertyChanged("PayScale04Amt")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property PayScale05Amt As Single
      Get
        Return _payScale05Amt
      End Get
      Set(value As Single)
        If Not Object.Equals(_payScale05Amt, value) Then
          ChangeTracker.RecordOriginalValue("PayScale05Amt", _payScale05Amt)
          _payScale05Amt = value
          OnPropertyChanged("PayScale05Amt")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property PayScale06Amt As Single
      Get
        Return _payScale06Amt
      End Get
      Set(value As Single)
        If Not Object.Equals(_payScale06Amt, value) Then
          ChangeTracker.RecordOriginalValue("PayScale06Amt", _payScale06Amt)
          _payScale06Amt = value
          OnPropertyChanged("PayScale06Amt")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property PayScale07Amt As Single
      Get
        Return _payScale07Amt
      End Get
      Set(value As Single)
        If Not Object.Equals(_payScale07Amt, value) Then
          ChangeTracker.RecordOriginalValue("PayScale07Amt", _payScale07Amt)
          _payScale07Amt = value
          OnPropertyChanged("PayScale07Amt")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property PayScale08Amt As Single
      Get
        Return _payScale08Amt
      End Get
      Set(value As Single)
        If Not Object.Equals(_payScale08Amt, value) Then
          ChangeTracker.RecordOriginalValue("PayScale08Amt", _payScale08Amt)
          _payScale08Amt = value
          OnPropertyChanged("PayScale08Amt")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property PayScale09Amt As Single
      Get
        Return _payScale09Amt
      End Get
      Set(value As Single)
        If Not Object.Equals(_payScale09Amt, value) Then
          ChangeTracker.RecordOriginalValue("PayScale09Amt", _payScale09Amt)
          _payScale09Amt = value
          OnPropertyChanged("PayScale09Amt")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property PayScale10Amt As Single
      Get
        Return _payScale10Amt
      End Get
      Set(value As Single)
        If Not Object.Equals(_payScale10Amt, value) Then
          ChangeTracker.RecordOriginalValue("PayScale10Amt", _payScale10Amt)
          _payScale10Amt = value
          OnPropertyChanged("PayScale10Amt")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property PayScale11Amt As Single
      Get
        Return _payScale11Amt
      End Get
      Set(value As Single)
        If Not Object.Equals(_payScale11Amt, value) Then
          ChangeTracker.RecordOriginalValue("PayScale11Amt", _payScale11Amt)
          _payScale11Amt = value
          OnPropertyChanged("PayScale11Amt")
        End If
      End Set
    End Property

    <DataMember()>
    Public Property PayScale12Amt As Single
      Get
        Return _payScale12Amt
      End Get
      Set(value As Single)
        If Not Object.Equals(_payScale12Amt, value) Then
          ChangeTracker.RecordOriginalValue("PayScale12Amt", _payScale12Amt)
          _payScale12Amt = value
          OnPropertyChanged("PayScale12Amt")
        End If
      End Set
    End Property

#End Region

#Region "Navigation Properties"

    Private _tblPayScale As tblPayScale

    <DataMember()>
    Public Property tblPayScale As tblPayScale
      Get
        Return _tblPayScale
      End Get
      Set(value As tblPayScale)
        ' Reference comparison: assigning the same parent instance does nothing, even though a
        ' different instance with the same key would still run the fixup.
        If Not (_tblPayScale Is value) Then
          ' The previous parent is kept so the fixup can remove this point from its collection
          ' after the field already holds the new one.
          Dim previousValue As tblPayScale = _tblPayScale
          _tblPayScale = value
          FixuptblPayScale(previousValue)
          ' Uses the navigation notifier, so changing only the parent reference does not set the
          ' state to Modified.
          OnNavigationPropertyChanged("tblPayScale")
        End If
      End Set
    End Property

#End Region

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
      ' Unchanged becomes Modified, while Added and Deleted are kept so a new or deleted row is
      ' not downgraded to an update.
      If (ChangeTracker.State <> ObjectState.Added) AndAlso Not (ChangeTracker.State = ObjectState.Deleted) Then
        ChangeTracker.State = ObjectState.Modified
      End If
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
      Get
        ' Created on first access and wired to the state-change handler, so the setters can always
        ' call ChangeTracker without a null check.
        If (_changeTracker Is Nothing) Then
          _changeTracker = New ObjectChangeTracker()
          AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
        End If
        Return _changeTracker
      End Get
      Set(value As ObjectChangeTracker)
        ' Unhooking the old tracker stops its later state changes from clearing this entity's
        ' navigation property.
        If (Not _changeTracker Is Nothing) Then
          RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
        End If
        _changeTracker = value
        If (Not _changeTracker Is Nothing) Then
          AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
        End If
      End Set
    End Property

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
      ' Deleting the entity detaches it from its parent, which also removes it from the parent's
      ' tblPayScalePoints collection.
      If e.NewState = ObjectState.Deleted Then
        ClearNavigationProperties()
      End If
    End Sub

    Private _isDeserializing As Boolean

    Protected Property IsDeserializing As Boolean
      Get
        Return _isDeserializing
      End Get
      Private Set(value As Boolean)
        _isDeserializing = value
      End Set
    End Property

    ''' <summary>
    ''' Raised by the serializer before members are set; the flag makes the PayScale setter and
    ''' FixuptblPayScale skip their cross-object work.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
      IsDeserializing = True
    End Sub

    ''' <summary>
    ''' After deserialization the copy is tracked from the start, so later edits record original
    ''' values.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
      IsDeserializing = False
      ChangeTracker.ChangeTrackingEnabled = True
    End Sub

#Region "Association Fixup"

    ''' <summary>
    ''' Assigning Nothing goes through the property setter, so the parent collection and recorded
    ''' originals are updated by the fixup.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
      Me.tblPayScale = Nothing
    End Sub

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Every value is set through its property setter, so the change tracker is created here and a
    ''' fresh key Guid is issued for each new point.
    ''' </summary>
    Public Sub New()
      PayScale = System.Guid.Empty
      PayScalePoint = System.Guid.NewGuid
      EffectiveDate = EffectiveDate
      PayScale01Amt = 0
      PayScale02Amt = 0
      PayScale03Amt = 0
      PayScale04Amt = 0
      PayScale05Amt = 0
      PayScale06Amt = 0
      PayScale07Amt = 0
      PayScale08Amt = 0
      PayScale09Amt = 0
      PayScale10Amt = 0
      PayScale11Amt = 0
      PayScale12Amt = 0
    End Sub

#End Region

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
      Return _payScalePoint
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
      Return "Pay Scale Point"
    End Function

    ''' <summary>
    ''' Lists the foreign key, the date and all twelve amounts, but not the PayScalePoint key
    ''' itself.
    ''' </summary>
    Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
      GetDataboundProperties = New System.Collections.Generic.List(Of String)
      GetDataboundProperties.Add("PayScale")
      GetDataboundProperties.Add("EffectiveDate")
      GetDataboundProperties.Add("PayScale01Amt")
      GetDataboundProperties.Add("PayScale02Amt")
      GetDataboundProperties.Add("PayScale03Amt")
      GetDataboundProperties.Add("PayScale04Amt")
      GetDataboundProperties.Add("PayScale05Amt")
      GetDataboundProperties.Add("PayScale06Amt")
      GetDataboundProperties.Add("PayScale07Amt")
      GetDataboundProperties.Add("PayScale08Amt")
      GetDataboundProperties.Add("PayScale09Amt")
      GetDataboundProperties.Add("PayScale10Amt")
      GetDataboundProperties.Add("PayScale11Amt")
      GetDataboundProperties.Add("PayScale12Amt")
    End Function

    ''' <summary>
    ''' Matching is case-insensitive through ToLower, so "PayScale" or "payscale" both map to
    ''' tblPayScale and any other name gives Nothing; the name must not be Nothing, or ToLower
    ''' throws.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
      Select Case ForeignKeyPropertyName.ToLower
        Case "payscale"
          Return GetType(tblPayScale)
        Case Else
          Return Nothing
      End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
      Return "tblPayScalePoints"
    End Function

    ''' <summary>
    ''' A pay scale point has no child collections, so for any entity passed in this returns False
    ''' and adds nothing.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

      Dim EntityType As Type
      EntityType = Entity.GetType

      Return False

    End Function

    ''' <summary>
    ''' Like AddEntityToCollection, this returns False for any entity because there is no collection
    ''' to remove from.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

      Dim EntityType As Type
      EntityType = Entity.GetType

      Return False

    End Function

    ''' <summary>
    ''' Deep copy by serializing to memory and reading back; because tblPayScale is a data member,
    ''' the parent and its other points are copied too, and the copy comes back with tracking
    ''' enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

      Dim dcs As New Runtime.Serialization.DataContractSerializer(GetType(tblPayScalePoint))
      Using ms As New System.IO.MemoryStream()
        dcs.WriteObject(ms, Me)
        ms.Position = 0
        Return CType(dcs.ReadObject(ms), tblPayScalePoint)
      End Using

    End Function

#Region "ChangeTracking"

    Private Sub FixuptblPayScale(ByVal previousValue As tblPayScale)
      ' The serializer restores both sides of the association itself, so running the fixup here
      ' would add or remove items twice.
      If IsDeserializing Then
        Return
      End If

      ' Removes this point from the old parent first, so it is never listed under two pay scales.
      If previousValue IsNot Nothing AndAlso previousValue.tblPayScalePoints.Contains(Me) Then
        previousValue.tblPayScalePoints.Remove(Me)
      End If

      If Me.tblPayScale IsNot Nothing Then

        ' The Contains check keeps the parent's collection free of duplicates when the same link
        ' is set more than once.
        If Not Me.tblPayScale.tblPayScalePoints.Contains(Me) Then
          Me.tblPayScale.tblPayScalePoints.Add(Me)

        End If

        ' Goes through the PayScale setter; since the value now equals the parent's key, that
        ' setter keeps the parent rather than clearing it.
        Me.PayScale = Me.tblPayScale.PayScale

      End If

      If Me.ChangeTracker.ChangeTrackingEnabled Then
        ' Reassigning the original parent cancels the change: with parent A, setting B records A,
        ' and setting A again finds A stored, so the entry is removed and no navigation change
        ' remains.
        If Me.ChangeTracker.OriginalValues.ContainsKey("tblPayScale") AndAlso (Me.ChangeTracker.OriginalValues("tblPayScale") Is Me.tblPayScale) Then

          Me.ChangeTracker.OriginalValues.Remove("tblPayScale")
        Else

          Me.ChangeTracker.RecordOriginalValue("tblPayScale", previousValue)

        End If
        ' A newly attached parent that is not yet tracked starts tracking, so changes on both ends
        ' of the link are recorded.
        If (Me.tblPayScale IsNot Nothing) AndAlso (Not Me.tblPayScale.ChangeTracker.ChangeTrackingEnabled) Then
          Me.tblPayScale.StartTracking()
        End If
      End If
    End Sub

#End Region

  End Class


End Namespace
