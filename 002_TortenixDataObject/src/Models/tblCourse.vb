' Holds a course record (long and short description, archive flag, auto-diarise default) as a
' self-tracking entity that owns a TrackableCollection of tblCourseModule and also exposes itself
' through IRecordCard. The primitive setters hand the old value to the tracker and go through
' OnPropertyChanged, which sets Modified. The module collection is created on first read with
' FixuptblCourseModules attached to CollectionChanged, so each add or remove sets or clears the
' module's tblCourse back-reference and is recorded on the tracker. IsDeserializing suppresses
' that fixup while the serializer fills the object, and a move to the Deleted state empties the
' module collection.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblCourseModule))>
Public Class tblCourse
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

    Public Sub New()
        ' The new key goes through the CourseId setter and its tracked-key check.
        ' AutoDiariseDefault = False changes nothing on a fresh instance because Boolean fields
        ' start False.
        CourseId = Guid.NewGuid()
        CourseShortDsc = ""
        CourseDsc = ""
        AutoDiariseDefault = False
    End Sub

    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAllAsDeleted()
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    ''' <summary>
    ''' Writes through the Archive property, so a real change records the old flag and marks the
    ''' course Modified, while the same value does nothing.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _courseId
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Course"
    End Function

    ''' <summary>
    ''' Lists the four editable fields; CourseId is not included.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

        Dim lstItems As New List(Of String)
        lstItems.Add("CourseDsc")
        lstItems.Add("CourseShortDsc")
        lstItems.Add("Archive")
        lstItems.Add("AutoDiariseDefault")

        Return lstItems

    End Function

    ''' <summary>
    ''' With no cases, every name yields Nothing, though a Nothing argument still throws at ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        Select Case ForeignKeyPropertyName.ToLower

        End Select

        Return Nothing

    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Dim EntityType As Type
        EntityType = Entity.GetType

        ' Select Case compares the runtime Type for equality, so only an exact tblCourseModule
        ' matches. Adding it raises CollectionChanged, which runs FixuptblCourseModules and points
        ' the module's tblCourse at this course.
        Select Case EntityType
            Case GetType(tblCourseModule)
                tblCourseModules.Add(CType(Entity, tblCourseModule))
                Return True
        End Select

        Return False

    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Dim EntityType As Type
        EntityType = Entity.GetType

        ' True means the type matched; the result of Remove is ignored, so True is returned even
        ' when the module was not in the collection.
        Select Case EntityType
            Case GetType(tblCourseModule)
                tblCourseModules.Remove(CType(Entity, tblCourseModule))
                Return True
        End Select

        Return False

    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' This is a DataContractSerializer round trip. With IsReference:=True, objects shared
        ' inside the graph stay shared in the copy, and tblCourseModules is written as a data
        ' member along with the scalar fields.
        Dim Serializer As New DataContractSerializer(GetType(tblCourse))
        Using memStream As New System.IO.MemoryStream()
            Serializer.WriteObject(memStream, Me)
            memStream.Position = 0
            Return CType(Serializer.ReadObject(memStream), tblCourse)
        End Using
    End Function
	
		#Region "Primitive Properties"

    <DataMember()> _
	Public Property CourseId() As System.Guid
		Get
			Return _courseId
		End Get
		Set(ByVal value As System.Guid)
			If (Not Object.Equals(_courseId, value)) Then
				' Once the entity is tracked, a key change is rejected unless the state is still
				' Added.
				If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
					Throw New InvalidOperationException("The property 'CourseId' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
				End If
			
				Me._courseId = value
				OnPropertyChanged("CourseId")
			End If
		End Set
	End Property
	Private _courseId As System.Guid

    ''' <summary>
    ''' The IRecordCard members map onto CourseDsc and CourseId, so they always read the current
    ''' tracked values.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
        Get
            Return CourseDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID() As Guid Implements IRecordCard.RecordCardID
        Get
            Return CourseId
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "Course"
        End Get
    End Property

    <DataMember()> _
	Public Property CourseDsc() As String
		Get
			Return _courseDsc
		End Get
		Set(ByVal value As String)
			' Object.Equals treats two Nothing values as equal, so assigning Nothing over Nothing
			' records nothing and raises no event.
			If (Not Object.Equals(_courseDsc, value)) Then
				ChangeTracker.RecordOriginalValue("CourseDsc", Me._courseDsc)
				Me._courseDsc = value
				OnPropertyChanged("CourseDsc")
			End If
		End Set
	End Property
	Private _courseDsc As String

    <DataMember()> _
	Public Property CourseShortDsc() As String
		Get
			Return _courseShortDsc
		End Get
		Set(ByVal value As String)
			If (Not Object.Equals(_courseShortDsc, value)) Then
				ChangeTracker.RecordOriginalValue("CourseShortDsc", Me._courseShortDsc)
				Me._courseShortDsc = value
				OnPropertyChanged("CourseShortDsc")
			End If
		End Set
	End Property
	Private _courseShortDsc As String

    <DataMember()> _
	Public Property Archive() As Boolean
		Get
			Return _archive
		End Get
		Set(ByVal value As Boolean)
			If (Not Object.Equals(_archive, value)) Then
				ChangeTracker.RecordOriginalValue("Archive", Me._archive)
				Me._archive = value
				OnPropertyChanged("Archive")
			End If
		End Set
	End Property
	Private _archive As Boolean

    <DataMember()> _
	Public Property AutoDiariseDefault() As Boolean
		Get
			Return _autoDiariseDefault
		End Get
		Set(ByVal value As Boolean)
			If (Not Object.Equals(_autoDiariseDefault, value)) Then
				ChangeTracker.RecordOriginalValue("AutoDiariseDefault", Me._autoDiariseDefault)
				Me._autoDiariseDefault = value
				OnPropertyChanged("AutoDiariseDefault")
			End If
		End Set
	End Property
	Private _autoDiariseDefault As Boolean

	#End Region
			
	#Region "Navigation Properties"

    <DataMember()> _
	Public Property tblCourseModules() As TrackableCollection(Of tblCourseModule)
		Get
			' The collection is created on first read with the fixup handler attached, so modules
			' added through the getter are always linked back.
			If _tblCourseModules Is Nothing Then
				_tblCourseModules = New TrackableCollection(Of tblCourseModule)()
				AddHandler _tblCourseModules.CollectionChanged, AddressOf FixuptblCourseModules
			End If
			Return _tblCourseModules
		End Get
		Set(ByVal value As TrackableCollection(Of tblCourseModule))
			If Not Object.ReferenceEquals(_tblCourseModules, value) Then
				' The whole collection can be replaced only while tracking is off; with tracking
				' on, any different reference throws.
				If Me.ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If
				
				' The handler moves to the new collection so the old one no longer runs fixups
				' against this course.
				If _tblCourseModules IsNot Nothing Then
					RemoveHandler _tblCourseModules.CollectionChanged, AddressOf FixuptblCourseModules
				End If
				_tblCourseModules = value
				If _tblCourseModules IsNot Nothing Then
					AddHandler _tblCourseModules.CollectionChanged, AddressOf FixuptblCourseModules
				End If
				OnNavigationPropertyChanged("tblCourseModules")
			End If
		End Set
	End Property
	Private _tblCourseModules As TrackableCollection(Of tblCourseModule)

	#End Region

	#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        ' Added and Deleted are kept; any other state becomes Modified.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	#End Region
			
	#Region "Change Tracking"

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker _
        Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first read and subscribed at once; the setter moves the
            ' subscription so only the current tracker can clear the modules.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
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
        ' A change to Deleted empties tblCourseModules through ClearNavigationProperties.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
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

	
	''' <summary>
    ''' This method is called when the object is deserializing.
    ''' </summary>
    ''' <param name="context"></param>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' Set before data members are assigned, so FixuptblCourseModules ignores the items the
        ' serializer adds.
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' This method is called after the object is done deserializing.  It is used
    ''' to reattach any entities in the object graph to the ChangeTracker.
    ''' </summary>
    ''' <param name="context"></param>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Tracking starts only after the flag is cleared.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
		Me.tblCourseModules.Clear()
    End Sub
			
	#End Region
			
	#Region "Associations"

    Private Sub FixuptblCourseModules(sender As Object, e As NotifyCollectionChangedEventArgs)

        ' During deserialization no back-reference is set and no addition or removal is recorded.
        If IsDeserializing Then
            Return
        End If
        

        If (e.NewItems IsNot Nothing) Then

            For Each Obj As tblCourseModule in e.NewItems
                ' Each added module is pointed at this course. If tracking is on, an untracked
                ' module is started and the addition is recorded under "tblCourseModules".
                Obj.tblCourse = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not Obj.ChangeTracker.ChangeTrackingEnabled) Then
                        Obj.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblCourseModules", Obj)
                End If

            Next

        End If

        If (e.OldItems IsNot Nothing) Then
            For Each Obj As tblCourseModule in e.OldItems
                ' The back-reference is cleared only if it still points here, so a module already
                ' moved to another course keeps its new parent; the removal is recorded either way
                ' when tracking is on.
                If ReferenceEquals(Obj.tblCourse, Me) Then
                    Obj.tblCourse = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCourseModules", Obj)
                End If
            Next
        End If

    End Sub

	#End Region

End Class
End Namespace
