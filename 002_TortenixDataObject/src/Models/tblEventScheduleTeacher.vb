' Holds one row that links an event schedule, a teacher and an optional pay scale, and tracks
' every change made to it. Most scalar setters record the old value with the ObjectChangeTracker
' and mark the entity Modified. Each of the three navigation properties is kept in step with its
' foreign-key Guid and with the parent's tblEventScheduleTeachers collection through a matching
' Fixup method. Setting a foreign key that no longer matches the attached parent detaches that
' parent. While deserializing, the IsDeserializing flag turns off detaching and fixup, so Clone
' and other serializer round trips rebuild the graph exactly as it was stored and then switch
' tracking on.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.IO
Imports System.Linq
Imports System.Runtime.Serialization
Imports System.Collections.ObjectModel

Imports Tortenix.DataObject.Models

Namespace Models

''' <summary>
''' IsReference:=True lets the DataContractSerializer write shared objects and cycles only once,
''' such as this entity inside a parent's collection that points back to it. The KnownType entries
''' cover the three parent types reachable through the navigation properties.
''' </summary>
<Serializable(), DataContract(IsReference:=True), System.Runtime.Serialization.KnownType(GetType(Tortenix.DataObject.Models.tblEventSchedule)), System.Runtime.Serialization.KnownType(GetType(Tortenix.DataObject.Models.tblTeacher)), System.Runtime.Serialization.KnownType(GetType(Tortenix.DataObject.Models.tblPayScale))> _
Public Class tblEventScheduleTeacher
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    Public Sub New()
        ' The key is set here because the key setter throws once tracking is enabled in any state
        ' other than Added.
        EventScheduleTeacher = Guid.NewGuid()
        ' EventSchedule and TeacherID are Guids, so Nothing becomes Guid.Empty, which equals the
        ' field default; the setter's equality check makes these lines no-ops, and PayScale,
        ' already Nothing, behaves the same way.
        EventSchedule = Nothing
        TeacherID = Nothing
        ' These strings start as Nothing, so assigning "" fails the equality check and does reach
        ' RecordOriginalValue and OnPropertyChanged, whereas PayScalePoint, AdhocPayment and
        ' IsLeadTeacher already hold their assigned defaults and are no-ops.
        TeacherPaymentType = ""
        PayScalePoint = 0
        AdhocPayment = 0
        PayScale = Nothing
        IsLeadTeacher = False
        ' TeacherName and FacultyDsc are plain properties, so these assignments record no original
        ' value, change no state and raise no event.
        TeacherName = ""
        Role = ""
        FacultyDsc = ""
    End Sub

    #Region "Primitive Properties"

    ''' <summary>
    ''' TeacherName is serialized but not tracked: setting it neither marks the entity Modified nor
    ''' raises PropertyChanged.
    ''' </summary>
    <DataMember()> _
    Public Overloads Property TeacherName As System.String
    Get
      Return _TeacherName    
    End Get
    Set(value As System.String)
      _TeacherName = value
    End Set
   End Property
   Private _TeacherName As System.String  
    <DataMember()> _
    Public Overloads Property FacultyDsc As System.String
    Get
      Return _FacultyDsc    
    End Get
    Set(value As System.String)
      _FacultyDsc = value
    End Set
   End Property
   Private _FacultyDsc As System.String  

    #End Region

    #Region "EntityKeyProperties"

    ''' <summary>
    ''' The Identity Key of the EventScheduleTeacher entity
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey

      ' Returns the backing field of EventScheduleTeacher directly, so it is the same Guid the key
      ' property exposes.
      Return _eventScheduleTeacher

    End Function

    ''' <summary>
    ''' The Human readable name of the EventScheduleTeacher entity or class
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

      Return "Event Schedule Teacher"
    End Function

    #End Region
    ''' <summary>
    ''' This function passes back a collection of names of object properties that appear on forms as databound molecules
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

      ' A new list is built on each call, so callers may change it without affecting later calls.
      Dim FormBoundProperties As List(Of String) = New List(Of String)

        ' Lists the tracked scalar properties; the key and the untracked TeacherName and
        ' FacultyDsc are not included.
        FormBoundProperties.Add("EventSchedule")
        FormBoundProperties.Add("TeacherID")
        FormBoundProperties.Add("TeacherPaymentType")
        FormBoundProperties.Add("PayScalePoint")
        FormBoundProperties.Add("AdhocPayment")
        FormBoundProperties.Add("PayScale")
        FormBoundProperties.Add("PayClaimProcessed")
        FormBoundProperties.Add("IsLeadTeacher")
        FormBoundProperties.Add("DisplayOnline")
        FormBoundProperties.Add("Role")
        FormBoundProperties.Add("Duration")
        FormBoundProperties.Add("TaskResult")


      Return FormBoundProperties

    End Function
    ''' <summary>
    ''' This returns the type of parent entity when passing a foreign key property name.
    ''' For Example, if you pass the name of the ParentID property, we return the type of parent to which this entity
    ''' has a relationship.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

      ' ToLower makes the match case-insensitive, so "TeacherID" and "teacherid" both give
      ' tblTeacher. A Nothing argument throws NullReferenceException here, and any unmatched name
      ' falls through to return Nothing.
      Select Case ForeignKeyPropertyName.ToLower()

        Case "eventschedule"
          Return GetType(tblEventSchedule)

        Case "teacherid"
          Return GetType(tblTeacher)

        Case "payscale"
          Return GetType(tblPayScale)

      End Select

      Return Nothing
    End Function
    ''' <summary>
    ''' This returns the name of the table or entity group name of the given entity
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
      Return "tblEventScheduleTeachers"
    End Function
    ''' <summary>
    ''' This function adds an entity to the collection of child entities held by this instance.
    ''' This is used when manipulating an object graph and 
    ''' </summary>
    Public Function AddEntityToCollection(Entity As DataObject.Models.IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

      Dim EntityType As Type = Entity.GetType()


      Return False
    End Function
    ''' <summary>
    ''' This function removes an entity from the collection of child entities held by this instance.
    ''' This is used when manipulating an object grapth and
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As DataObject.Models.IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

      Dim EntityType As Type = Entity.GetType()


      Return False
    End Function

    ''' <summary>
    ''' The Clone method makes a copy of an instance of an object.
    ''' To ensure that all properties navigation properites and values are coppied,
    ''' we serialize the object and then read it back into a new instance.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

      'You can pass any instance of an entity to this method to crete a copy
      Dim Serializer As New Runtime.Serialization.DataContractSerializer(GetType(Tortenix.DataObject.Models.tblEventScheduleTeacher))
      ' Every DataMember is written, including the navigation properties and ChangeTracker, so
      ' attached parents and their collections are copied too, giving a separate object graph.
      Dim MemStream As New MemoryStream()
      Serializer.WriteObject(MemStream, Me)

      ' The stream must be rewound before reading; otherwise ReadObject starts at the end of the
      ' written data.
      MemStream.Position = 0

      ' ReadObject runs the OnDeserializing and OnDeserialized callbacks on the copy, so fixup is
      ' skipped while it is being filled and change tracking is enabled once it is complete.
      Dim Copy As tblEventScheduleTeacher = DirectCast(Serializer.ReadObject(MemStream), tblEventScheduleTeacher)
      MemStream.Close()

      Return Copy


    End Function

    #Region "Scalar Properties"


    <DataMember()> _
    Public Overloads Property EventScheduleTeacher As System.Guid
    Get
        Return _eventScheduleTeacher
    End Get
    Set(value As System.Guid)
      ' The equality check comes first, so assigning the same key again is allowed even on a
      ' tracked entity.
      If (Not Object.Equals(_eventScheduleTeacher, value))
        ' For example, a tracked entity in the Unchanged state throws here, while one in the Added
        ' state, or one with tracking disabled, takes the new key.
        If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
          Throw New InvalidOperationException("The property 'EventScheduleTeacher' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.") 
        Else
          _eventScheduleTeacher = value
          OnPropertyChanged("EventScheduleTeacher")
        End If
      End If
    End Set
    End Property 
    Private _eventScheduleTeacher As System.Guid

    <DataMember()> _
    Public Overloads Property EventSchedule As System.Guid
    Get
        Return _eventSchedule
    End Get
    Set(value As System.Guid)
      If (Not Object.Equals(_eventSchedule, value))
      
          ' The old key is recorded before the navigation is touched, so the tracker keeps the
          ' value from before this change.
          ChangeTracker.RecordOriginalValue("EventSchedule", _eventSchedule)
          ' Skipped during deserialization so that stored keys and navigation references are
          ' restored side by side without detaching each other.
          If Not IsDeserializing Then
              ' If the attached schedule's key differs from the new value, the navigation is
              ' cleared. This runs FixuptblEventSchedule, which removes this entity from the old
              ' parent's collection and leaves EventSchedule alone because the navigation is now
              ' Nothing. When the keys match, as when fixup copies the parent's key, the
              ' navigation stays attached.
              If (Not Me.tblEventSchedule Is Nothing AndAlso Not Object.Equals(Me.tblEventSchedule.EventSchedule, value)) Then
          Me.tblEventSchedule = Nothing
        End If
          End If
        _eventSchedule = value
        OnPropertyChanged("EventSchedule")
      End If
    End Set
    End Property 
    Private _eventSchedule As System.Guid

    <DataMember()> _
    Public Overloads Property TeacherID As System.Guid
    Get
        Return _teacherID
    End Get
    Set(value As System.Guid)
      If (Not Object.Equals(_teacherID, value))
      
          ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
          If Not IsDeserializing Then
              ' Works like EventSchedule: a teacher whose TeacherID differs from the new value is
              ' detached, and then the new key is stored.
              If (Not Me.tblTeacher Is Nothing AndAlso Not Object.Equals(Me.tblTeacher.TeacherID, value)) Then
          Me.tblTeacher = Nothing
        End If
          End If
        _teacherID = value
        OnPropertyChanged("TeacherID")
      End If
    End Set
    End Property 
    Private _teacherID As System.Guid

    <DataMember()> _
    Public Overloads Property TeacherPaymentType As System.String
    Get
        Return _teacherPaymentType
    End Get
    Set(value As System.String)
      If (Not Object.Equals(_teacherPaymentType, value))
      
        ChangeTracker.RecordOriginalValue("TeacherPaymentType", _teacherPaymentType)
        _teacherPaymentType = value
        OnPropertyChanged("TeacherPaymentType")
      End If
    End Set
    End Property 
    Private _teacherPaymentType As System.String

    <DataMember()> _
    Public Overloads Property PayScalePoint As System.Byte
    Get
        Return _payScalePoint
    End Get
    Set(value As System.Byte)
      ' Object.Equals boxes both Bytes and compares them by value, so assigning the current value
      ' records nothing and raises no event.
      If (Not Object.Equals(_payScalePoint, value))
      
        ChangeTracker.RecordOriginalValue("PayScalePoint", _payScalePoint)
        _payScalePoint = value
        OnPropertyChanged("PayScalePoint")
      End If
    End Set
    End Property 
    Private _payScalePoint As System.Byte

    <DataMember()> _
    Public Overloads Property AdhocPayment As System.Decimal
    Get
        Return _adhocPayment
    End Get
    Set(value As System.Decimal)
      If (Not Object.Equals(_adhocPayment, value))
      
        ChangeTracker.RecordOriginalValue("AdhocPayment", _adhocPayment)
        _adhocPayment = value
        OnPropertyChanged("AdhocPayment")
      End If
    End Set
    End Property 
    Private _adhocPayment As System.Decimal

    <DataMember()> _
    Public Overloads Property PayScale As System.Nullable(Of System.Guid)
    Get
        Return _payScale
    End Get
    Set(value As System.Nullable(Of System.Guid))
      If (Not Object.Equals(_payScale, value))
      
          ChangeTracker.RecordOriginalValue("PayScale", _payScale)
          If Not IsDeserializing Then
              ' Clearing tblPayScale runs FixuptblPayScale with skipKeys False, which reenters
              ' this setter with Nothing. For example, going from G1 to G2 while attached to the
              ' G1 pay scale records G1, then the inner call sets Nothing and raises PayScale,
              ' then this call stores G2 and raises PayScale again.
              If (Not Me.tblPayScale Is Nothing AndAlso Not Object.Equals(Me.tblPayScale.PayScale, value)) Then
          Me.tblPayScale = Nothing
        End If
          End If
        _payScale = value
        OnPropertyChanged("PayScale")
      End If
    End Set
    End Property 
    Private _payScale As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Overloads Property PayClaimProcessed As System.Nullable(Of System.DateTime)
    Get
        Return _payClaimProcessed
    End Get
    Set(value As System.Nullable(Of System.DateTime))
      If (Not Object.Equals(_payClaimProcessed, value))
      
        ChangeTracker.RecordOriginalValue("PayClaimProcessed", _payClaimProcessed)
        _payClaimProcessed = value
        OnPropertyChanged("PayClaimProcessed")
      End If
    End Set
    End Property 
    Private _payClaimProcessed As System.Nullable(Of System.DateTime)

    <DataMember()> _
    Public Overloads Property IsLeadTeacher As System.Boolean
    Get
        Return _isLeadTeacher
    End Get
    Set(value As System.Boolean)
      If (Not Object.Equals(_isLeadTeacher, value))
      
        ChangeTracker.RecordOriginalValue("IsLeadTeacher", _isLeadTeacher)
        _isLeadTeacher = value
        OnPropertyChanged("IsLeadTeacher")
      End If
    End Set
    End Property 
    Private _isLeadTeacher As System.Boolean

    <DataMember()> _
    Public Overloads Property DisplayOnline As System.Boolean
    Get
        Return _displayOnline
    End Get
    Set(value As System.Boolean)
      If (Not Object.Equals(_displayOnline, value))
      
        ChangeTracker.RecordOriginalValue("DisplayOnline", _displayOnline)
        _displayOnline = value
        OnPropertyChanged("DisplayOnline")
      End If
    End Set
    End Property 
    Private _displayOnline As System.Boolean

    <DataMember()> _
    Public Overloads Property Role As System.String
    Get
        Return _role
    End Get
    Set(value As System.String)
      If (Not Object.Equals(_role, value))
      
        ChangeTracker.RecordOriginalValue("Role", _role)
        _role = value
        OnPropertyChanged("Role")
      End If
    End Set
    End Property 
    Private _role As System.String

    <DataMember()> _
    Public Overloads Property Duration As System.Int32
    Get
        Return _duration
    End Get
    Set(value As System.Int32)
      If (Not Object.Equals(_duration, value))
      
        ChangeTracker.RecordOriginalValue("Duration", _duration)
        _duration = value
        OnPropertyChanged("Duration")
      End If
    End Set
    End Property 
    Private _duration As System.Int32

    <DataMember()> _
    Public Overloads Property TaskResult As System.Nullable(Of System.Guid)
    Get
        Return _taskResult
    End Get
    Set(value As System.Nullable(Of System.Guid))
      If (Not Object.Equals(_taskResult, value))
      
        ChangeTracker.RecordOriginalValue("TaskResult", _taskResult)
        _taskResult = value
        OnPropertyChanged("TaskResult")
      End If
    End Set
    End Property 
    Private _taskResult As System.Nullable(Of System.Guid)

    #End Region

    #Region "Navigation Properties"


    <DataMember()> _
    Public Property tblEventSchedule As tblEventSchedule
        Get
          Return _tblEventSchedule
        End Get
        Set(value As tblEventSchedule)
            ' Uses reference comparison, so assigning the same instance does nothing, even if
            ' another instance has equal keys.
            If Not (_tblEventSchedule Is value) Then
                Dim previousValue As tblEventSchedule = _tblEventSchedule
                _tblEventSchedule = value
                ' The field is set before fixup because the Fixup methods read the new parent
                ' through the property.
                FixuptblEventSchedule(previousValue)
                ' Marks nothing Modified; any state change comes from the foreign-key setter that
                ' fixup calls.
                OnNavigationPropertyChanged("tblEventSchedule")
            End If
        End Set
    End Property
    Private _tblEventSchedule As tblEventSchedule
    <DataMember()> _
    Public Property tblTeacher As tblTeacher
        Get
          Return _tblTeacher
        End Get
        Set(value As tblTeacher)
            If Not (_tblTeacher Is value) Then
                Dim previousValue As tblTeacher = _tblTeacher
                _tblTeacher = value
                FixuptblTeacher(previousValue)
                OnNavigationPropertyChanged("tblTeacher")
            End If
        End Set
    End Property
    Private _tblTeacher As tblTeacher
    <DataMember()> _
    Public Property tblPayScale As tblPayScale
        Get
          Return _tblPayScale
        End Get
        Set(value As tblPayScale)
            If Not (_tblPayScale Is value) Then
                Dim previousValue As tblPayScale = _tblPayScale
                _tblPayScale = value
                ' Passing False means that setting tblPayScale to Nothing also clears the PayScale
                ' key, unlike the other two navigations.
                FixuptblPayScale(previousValue, False)
                OnNavigationPropertyChanged("tblPayScale")
            End If
        End Set
    End Property
    Private _tblPayScale As tblPayScale

    #End Region

    #Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As [String])
      ' Added and Deleted are kept as they are; any other state becomes Modified after a tracked
      ' scalar change.
      If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
          ChangeTracker.State = ObjectState.Modified
      End If
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()> _
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
      Get
        ' The tracker is created lazily on first access, and the state handler is attached at the
        ' same time.
        If _changeTracker Is Nothing Then
          _changeTracker = New ObjectChangeTracker()
          AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
        End If
        Return _changeTracker
      End Get
     Set(Value As ObjectChangeTracker)

          ' The handler is moved from the old tracker to the new one, so only the tracker
          ' currently assigned can trigger ClearNavigationProperties.
          If Not _changeTracker Is Nothing Then
              RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
          End If
          _changeTracker = Value
          If Not _changeTracker Is Nothing Then
              AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
          End If
      End Set
    End Property
    ''' <summary>
    ''' NonSerialized affects only formatter-based serialization, where the getter then creates a
    ''' fresh tracker; the DataContractSerializer goes through the DataMember property instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
      ' A move to Deleted detaches all three parents, so the entity drops out of their
      ' tblEventScheduleTeachers collections.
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
    ' Runs before any member is set, so every setter and fixup called during deserialization sees
    ' the flag.
    IsDeserializing = True
  End Sub

  <OnDeserialized()>
  Public Sub OnDeserializedMethod(context As StreamingContext)
    IsDeserializing = False
    ' Runs after all members are set, so a deserialized instance starts tracking even if the
    ' source had tracking off.
    ChangeTracker.ChangeTrackingEnabled = True
  End Sub

  Protected Overridable Sub ClearNavigationProperties()

        ' Each assignment goes through the navigation setter and its fixup; the tblPayScale one
        ' also clears PayScale, while EventSchedule and TeacherID keep their values.
        Me.tblEventSchedule = Nothing

        Me.tblTeacher = Nothing

        Me.tblPayScale = Nothing
  End Sub

  #End Region

    #Region "Association Fixup"

    Private Sub FixuptblEventSchedule(previousValue As tblEventSchedule)
      ' Fixup is skipped while deserializing because the parent's collection already arrives
      ' holding this entity.
      If (IsDeserializing) Then
          Return
      End If

    ' Removes the entity from the old parent's collection so that it is listed under only one
    ' schedule.
    If (Not previousValue Is Nothing AndAlso previousValue.tblEventScheduleTeachers.Contains(Me)) Then
        previousValue.tblEventScheduleTeachers.Remove(Me)
    End If
    If (Not Me.tblEventSchedule Is Nothing) Then
        ' Contains guards against adding the same entity to the collection twice.
        If (Not Me.tblEventSchedule.tblEventScheduleTeachers.Contains(Me)) Then
            Me.tblEventSchedule.tblEventScheduleTeachers.Add(Me)
        End If

        ' The parent's key is copied through the setter, which sees a matching navigation and so
        ' does not clear it.
        Me.EventSchedule = Me.tblEventSchedule.EventSchedule
    End If
      If (ChangeTracker.ChangeTrackingEnabled) Then
          ' If the stored original is the parent now assigned, the change has been undone, so the
          ' entry is dropped. For example, A to B records A, and then B back to A finds A and
          ' removes the entry.
          If (ChangeTracker.OriginalValues.ContainsKey("tblEventSchedule") AndAlso (ChangeTracker.OriginalValues("tblEventSchedule") Is Me.tblEventSchedule)) Then
              ChangeTracker.OriginalValues.Remove("tblEventSchedule")
          Else
              ChangeTracker.RecordOriginalValue("tblEventSchedule", previousValue)
          End If
          ' A parent attached to a tracked child is made to track as well, so its later changes
          ' are recorded.
          If (Not Me.tblEventSchedule Is Nothing AndAlso Not Me.tblEventSchedule.ChangeTracker.ChangeTrackingEnabled) Then
              Me.tblEventSchedule.StartTracking()
          End If
      End If
    End Sub

    Private Sub FixuptblTeacher(previousValue As tblTeacher)
      If (IsDeserializing) Then
          Return
      End If

    ' Follows the same steps as FixuptblEventSchedule for the teacher's collection and TeacherID.
    If (Not previousValue Is Nothing AndAlso previousValue.tblEventScheduleTeachers.Contains(Me)) Then
        previousValue.tblEventScheduleTeachers.Remove(Me)
    End If
    If (Not Me.tblTeacher Is Nothing) Then
        If (Not Me.tblTeacher.tblEventScheduleTeachers.Contains(Me)) Then
            Me.tblTeacher.tblEventScheduleTeachers.Add(Me)
        End If

        Me.TeacherID = Me.tblTeacher.TeacherID
    End If
      If (ChangeTracker.ChangeTrackingEnabled) Then
          If (ChangeTracker.OriginalValues.ContainsKey("tblTeacher") AndAlso (ChangeTracker.OriginalValues("tblTeacher") Is Me.tblTeacher)) Then
              ChangeTracker.OriginalValues.Remove("tblTeacher")
          Else
              ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
          End If
          If (Not Me.tblTeacher Is Nothing AndAlso Not Me.tblTeacher.ChangeTracker.ChangeTrackingEnabled) Then
              Me.tblTeacher.StartTracking()
          End If
      End If
    End Sub

    ''' <summary>
    ''' skipKeys True keeps PayScale when the navigation is cleared; the property setter always
    ''' passes False.
    ''' </summary>
    Private Sub FixuptblPayScale(previousValue As tblPayScale, Optional skipKeys as boolean = False)
      If (IsDeserializing) Then
          Return
      End If

    If (Not previousValue Is Nothing AndAlso previousValue.tblEventScheduleTeachers.Contains(Me)) Then
        previousValue.tblEventScheduleTeachers.Remove(Me)
    End If
    If (Not Me.tblPayScale Is Nothing) Then
        If (Not Me.tblPayScale.tblEventScheduleTeachers.Contains(Me)) Then
            Me.tblPayScale.tblEventScheduleTeachers.Add(Me)
        End If

        Me.PayScale = Me.tblPayScale.PayScale
    ElseIf Not skipKeys Then
        Me.PayScale = nothing
    End If
      If (ChangeTracker.ChangeTrackingEnabled) Then
          ' Handles an undone change the same way as the other fixups, comparing the stored
          ' original pay scale by reference.
          If (ChangeTracker.OriginalValues.ContainsKey("tblPayScale") AndAlso (ChangeTracker.OriginalValues("tblPayScale") Is Me.tblPayScale)) Then
              ChangeTracker.OriginalValues.Remove("tblPayScale")
          Else
              ChangeTracker.RecordOriginalValue("tblPayScale", previousValue)
          End If
          If (Not Me.tblPayScale Is Nothing AndAlso Not Me.tblPayScale.ChangeTracker.ChangeTrackingEnabled) Then
              Me.tblPayScale.StartTracking()
          End If
      End If
    End Sub

  
    #End Region

End Class
End Namespace
