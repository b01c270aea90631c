' Defines a self-tracking entity for a report comment category: a Guid key, a description, an
' archive flag and a collection of tblReportComment children. Scalar setters skip equal values,
' log the prior value with the ObjectChangeTracker and call OnPropertyChanged, which moves the
' state to Modified unless it is Added or Deleted and raises PropertyChanged. The child collection
' is created lazily and wired to FixuptblReportComments, which keeps each comment's back-reference
' pointing here and logs additions and removals while tracking is on. Deserialization, including
' the round trip in Clone, suppresses fixup until OnDeserializedMethod turns tracking on. The same
' category is also exposed through the IRecordCard members.
Imports System.Data.Entity
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters

Namespace Models
''' <summary>
''' KnownType lets the DataContractSerializer accept tblReportComment instances found in the child
''' collection, and IsReference writes shared objects, such as the category-to-comment cycle, as
''' references instead of repeated copies.
''' </summary>
<KnownType(GetType(tblReportComment)), _
 DataContract([IsReference]:=True),
 Serializable> _
Public Class tblReportCommentCategory
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged


#Region "Primitive Properties"

    Private _reportCommentCategory As Global.System.Guid
    Private _categoryDsc As String
    Private _archive As Boolean

    ''' <summary>
    ''' Assigns through the setters rather than the fields, so each value passes the equality check:
    ''' the new Guid and the empty description differ from the field defaults and run the setter
    ''' logic, while Archive = False equals the default False and the setter does nothing.
    ''' </summary>
    Public Sub New()
        ReportCommentCategory = System.Guid.NewGuid
        CategoryDsc = ""
        Archive = False
    End Sub

    ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return CategoryDsc
        End Get
    End Property

    ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return ReportCommentCategory
        End Get
    End Property

    ''' <summary>
    ''' Returns the name of the key property as text, so renaming ReportCommentCategory needs this
    ''' string changed with it.
    ''' </summary>
    ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "ReportCommentCategory"
        End Get
    End Property

    ''' <summary>
    ''' Goes through the Archive property, so archiving is logged as an original-value change and
    ''' can mark the entity Modified like any other edit.
    ''' </summary>
    Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    Sub Delete() Implements IRecordCard.Delete
        Me.MarkAllAsDeleted()
    End Sub
#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Stays Nothing until the tblReportComments getter first runs and creates it.
    ''' </summary>
    Private _tblReportComments As TrackableCollection(Of tblReportComment)

#End Region

    ' EntityKey
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _reportCommentCategory
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Report Comment Category"
    End Function

    ''' <summary>
    ''' Lists only the editable scalars; the key ReportCommentCategory and the child collection are
    ''' left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim RetVal As New List(Of String)
        RetVal.Add("CategoryDsc")
        RetVal.Add("Archive")
        Return RetVal
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' No foreign-key names are mapped for this entity, so the Select has no cases and every
        ' call falls through to Nothing.
        Select Case ForeignKeyPropertyName.ToLower
        End Select

        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Matches the exact runtime type, so only a tblReportComment is accepted; adding it fires
    ''' FixuptblReportComments, which sets its back-reference. Any other type leaves the collection
    ''' untouched and returns False.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Select Case Entity.GetType()
            Case GetType(tblReportComment)
                tblReportComments.Add(Entity)
                Return True
        End Select

        Return False

    End Function

    ''' <summary>
    ''' Returns True for any tblReportComment, whether or not it was in the collection; removing an
    ''' item that is present fires the fixup that clears its back-reference.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Select Case Entity.GetType()
            Case GetType(tblReportComment)
                tblReportComments.Remove(Entity)
                Return True
        End Select

        Return False

    End Function

    ' Clone
    Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        ' Deep-copies by writing to memory and reading back; the copy carries the reachable graph
        ' of comments and the ChangeTracker, and its OnDeserialized callback turns tracking on in
        ' the clone.
        Dim x As New DataContractSerializer(GetType(tblReportCommentCategory))

        Using s As New System.IO.MemoryStream
            x.WriteObject(s, Me)
            ' Rewinds the stream so ReadObject starts at the first byte written.
            s.Position = 0
            Return CType(x.ReadObject(s), tblReportCommentCategory)
        End Using

    End Function

#Region "Primitive Properties"

    <DataMember()>
    Public Property ReportCommentCategory() As Global.System.Guid
        Get
            Return _reportCommentCategory
        End Get
        Set(ByVal value As Global.System.Guid)
            If Not Object.Equals(_reportCommentCategory, value) Then
                ' A tracked entity may only change its key while Added: a tracked record in
                ' Unchanged or Modified state throws here, while a new Added one can take a
                ' different Guid.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ReportCommentCategory' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _reportCommentCategory = value
                OnPropertyChanged("ReportCommentCategory")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property CategoryDsc() As String
        Get
            Return _categoryDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_categoryDsc, value) Then
                ' Logged before the field is overwritten, so the tracker receives the value as it
                ' was before this edit.
                ChangeTracker.RecordOriginalValue("CategoryDsc", _categoryDsc)
                _categoryDsc = value
                OnPropertyChanged("CategoryDsc")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblReportComments() As TrackableCollection(Of tblReportComment)
        Get
            ' Created on first read and hooked to FixuptblReportComments, so reading the property
            ' never returns Nothing.
            If _tblReportComments Is Nothing Then
                _tblReportComments = New TrackableCollection(Of tblReportComment)()
                AddHandler _tblReportComments.CollectionChanged, AddressOf FixuptblReportComments
            End If
            Return _tblReportComments
        End Get
        Set(ByVal value As TrackableCollection(Of tblReportComment))
            ' Replacing the whole collection is allowed only while tracking is off; the handler
            ' moves from the old collection to the new one, so edits to the detached collection no
            ' longer affect this entity.
            If Not Object.ReferenceEquals(_tblReportComments, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblReportComments IsNot Nothing Then
                    RemoveHandler _tblReportComments.CollectionChanged, AddressOf FixuptblReportComments
                End If
                _tblReportComments = value
                If _tblReportComments IsNot Nothing Then
                    AddHandler _tblReportComments.CollectionChanged, AddressOf FixuptblReportComments
                End If
                ' Navigation changes raise PropertyChanged without touching the tracker state.
                OnNavigationPropertyChanged("tblReportComments")
            End If
        End Set
    End Property

#End Region

#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        ' Added and Deleted take precedence over Modified: editing a new entity keeps it Added,
        ' and editing a deleted one keeps it Deleted.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Excluded from binary serialization; DataContract serialization reaches the tracker through
    ''' the ChangeTracker property instead.
    ''' </summary>
    <NonSerialized>
    Dim _changeTracker As ObjectChangeTracker
    <DataMemberAttribute()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created lazily and subscribed to ObjectStateChanging, so the delete hook is in place
            ' however the tracker is first reached.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Moves the subscription when a tracker is swapped in, so the old tracker can no
            ' longer trigger ClearNavigationProperties on this entity.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' On a move to Deleted, the child comments are detached from the category.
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
    ''' While the flag is set, FixuptblReportComments returns early, so the serializer can fill the
    ''' collection without rewriting back-references or logging additions.
    ''' </summary>
    <OnDeserializing>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Once the graph is rebuilt, fixup resumes and tracking is switched on, so a deserialized or
    ''' cloned category records later edits, and from then on setting tblReportComments throws.
    ''' </summary>
    <OnDeserialized>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblReportComments.Clear()
    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblReportComments(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newItem As tblReportComment In e.NewItems
                ' Keeps the comment's end of the association in step with the collection it was
                ' added to.
                newItem.tblReportCommentCategory = Me

                ' With tracking on, the added comment is made to track as well, and the addition
                ' is logged under the name tblReportComments, which must match the navigation
                ' property.
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblReportComments", newItem)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldItem As tblReportComment In e.OldItems
                ' Clears the back-reference only if it still points here, so a comment already
                ' moved to another category keeps its new parent.
                If ReferenceEquals(oldItem.tblReportCommentCategory, Me) Then
                    oldItem.tblReportCommentCategory = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblReportComments", oldItem)
                End If
            Next
        End If
    End Sub

#End Region

End Class
End Namespace
