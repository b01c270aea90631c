' Exam board entity that tracks its own changes and notifies listeners of them. Scalar setters
' ignore unchanged values, record the original value, mark the object Modified and raise
' PropertyChanged. The tblExams collection is wired to FixuptblExams, which keeps each exam's
' back-reference to this board and records additions and removals while tracking is on. The change
' tracker is created lazily and hooked so that moving to Deleted empties the exam collection.
' Deserialization callbacks switch fixup off while data loads and turn tracking on afterwards, and
' Clone relies on that round trip.
Imports Tortenix.Manager
Imports Tortenix.Manager.DataObject
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Namespace Models
<Serializable(),DataContract(IsReference:=true)>
<KnownType(GetType(tblExam))>   
Public Class tblExamBoard
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

    Public Sub New()
        ' Setting the key through its property reads ChangeTracker, which creates the tracker on
        ' first access; the setter throws only if tracking is already enabled and the state is not
        ' Added.
        ExamBoard = Guid.NewGuid()
        ExamBoardName = ""
    End Sub

    #Region "Primitive Properties"

    <DataMember()> _
    Public Property ExamBoard() As Guid 
        Get
            Return _examBoard
        End Get
        Set(ByVal value As Guid)
            ' Unlike the other scalars, no original value is recorded for the key, since it may
            ' only change before tracking starts or while the object is Added.
            If Not Object.Equals(_examBoard, value) Then
                 If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    throw new InvalidOperationException("The property 'ExamBoard' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                END IF
                _examBoard = value
                OnPropertyChanged("ExamBoard")
            End If
        End Set
    End Property
    Private _examBoard As Guid

    <DataMember()> _
    Public Property ExamBoardName() As String 
        Get
            Return _examBoardName
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_examBoardName, value) Then
                 ' The old value is captured before it is overwritten; changing "A" to "B" records
                 ' "A" as the original.
                 ChangeTracker.RecordOriginalValue("ExamBoardName", _examBoardName)
                _examBoardName = value
                OnPropertyChanged("ExamBoardName")
            End If
        End Set
    End Property
    Private _examBoardName As string

    <DataMember()> _
    Public Property Archive() As Boolean 
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            ' The equality check means assigning the current value again neither records an
            ' original nor marks the object Modified.
            If Not Object.Equals(_archive, value) Then
                 ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    #End Region

    #Region "Navigation Properties"

    <DataMember()> _
    Public Property tblExams() As TrackableCollection(Of tblExam)
        Get
            ' Created on first read with the fixup handler attached, so exams added through the
            ' getter are wired back to this board.
            if _tblExams is Nothing Then
                _tblExams = new TrackableCollection(Of tblExam)()
                AddHandler _tblExams.CollectionChanged, AddressOf FixuptblExams
            End If
            return _tblExams
        End Get
        Set(ByVal value As TrackableCollection(Of tblExam))
            ' Replacing the collection is allowed only while tracking is off, for example during
            ' deserialization. The handler moves from the old collection to the new one, and items
            ' already in the new collection get no fixup because no CollectionChanged fires for
            ' them.
            if Not Object.ReferenceEquals(_tblExams, value) Then
                if ChangeTracker.ChangeTrackingEnabled Then
                    throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End IF

                if _tblExams IsNot Nothing Then
                    RemoveHandler _tblExams.CollectionChanged, AddressOf FixuptblExams
                End If
                _tblExams = value
                If _tblExams IsNot Nothing Then
                    AddHandler _tblExams.CollectionChanged, AddressOf FixuptblExams
                End If
                ' A navigation change raises PropertyChanged but leaves the tracked state
                ' untouched.
                OnNavigationPropertyChanged("tblExams")
            End If
        End Set
    End Property
    Private _tblExams As TrackableCollection(Of tblExam)

    #End Region

    #Region "ChangeTracking"
        
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        ' Added and Deleted are preserved; any other state becomes Modified on a scalar change.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The field is excluded from binary serialization, while the DataMember property below carries
    ''' the tracker in data-contract serialization.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IRecordCard.ChangeTracker
        Get
            if _changeTracker is Nothing Then
               _changeTracker = new ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' The handler is moved to the new tracker so that only the current tracker's state
            ' changes clear the navigation collection.
            if(_changeTracker IsNot Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            if(_changeTracker IsNot Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
   
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' The exams collection is cleared when the new state is Deleted, before the transition
        ' finishes.
        if (e.NewState = ObjectState.Deleted) then
            ClearNavigationProperties()
        End If
    End Sub

    Private _isDeserializing As Boolean
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' While this flag is set, FixuptblExams returns at once, so exams restored from the stream
        ' are not re-recorded as additions.
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Tracking is switched on only after all members have been restored.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub
        
    ' GetParentEntityType
    ' Supports getting parent entities of certain types from the child navigation property
    Public Function GetParentEntityType(foreignKeyPropertyName as String) As Type Implements IRecordCard.GetParentEntityType
          Dim entity as Type
           ' Only Case Else exists, so every name yields Nothing; a Nothing argument throws on
           ' ToLower.
           Select Case foreignKeyPropertyName.ToLower()
                Case Else
                    entity = Nothing
           End Select
           Return entity
    End Function
    
    Public Function PluralEntityName() as String Implements IRecordCard.PluralEntityName
        return ""
    End Function
    
     
    Public Function AddEntityToCollection(entity as IObjectWithChangeTracker) as boolean Implements IRecordCard.AddEntityToCollection
        Dim entityType = entity.GetType()
        Dim returnValue As Boolean = false

        ' The exact-type test means a subtype of tblExam is not added and False is returned;
        ' adding triggers FixuptblExams.
        if(entityType Is GetType(tblExam)) then
               tblExams.Add(CType(entity, tblExam))
            returnValue = True
        End If       
                  
        return returnValue
    End Function
    
    Public Function RemoveEntityFromCollection(entity as IObjectWithChangeTracker) as boolean Implements IRecordCard.RemoveEntityFromCollection
        Dim entityType = entity.GetType()
        Dim returnValue As Boolean = false

        if (entityType Is GetType(tblExam)) then
                ' True is returned for any tblExam, even one not in the collection, because the
                ' result of Remove is ignored.
                tblExams.Remove(CType(entity, tblExam))
            returnValue = True
        End If
                  
        return returnValue
    End Function    
    Protected Overridable Sub ClearNavigationProperties()
            tblExams.Clear()
        End Sub

    Private Sub FixuptblExams(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        ' For each added exam, the back-reference is set and, when this board is tracked, the exam
        ' starts tracking and the addition is recorded.
        If e.NewItems IsNot Nothing Then
            For Each item As tblExam In e.NewItems
                item.tblExamBoard = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblExams", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblExam In e.OldItems
                ' The back-reference is cleared only if it still points here, so an exam already
                ' moved to another board keeps its new owner.
                If Object.ReferenceEquals(item.tblExamBoard, Me) Then
                    item.tblExamBoard = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblExams", item)
                End If
            Next
        End If
    End Sub

    'returns a copy of the entity made with the DataContractSerializer
    public  Function Clone() As IObjectWithChangeTracker  Implements IRecordCard.Clone
        ' Because the type is marked IsReference, shared references survive the round trip. The
        ' tracker is a DataMember, so the copy carries it, and OnDeserializedMethod turns tracking
        ' on in the copy.
        Dim dc As New Runtime.Serialization.DataContractSerializer(GetType(tblExamBoard))
        
        Using ms As New IO.MemoryStream()
            dc.WriteObject(ms, Me)
            ms.position = 0
            Return CType(dc.ReadObject(ms), tblExamBoard)
        End Using
    End Function
    #End Region
    
    #Region "Foreign Keys"
    
    #End Region

End Class
End namespace
