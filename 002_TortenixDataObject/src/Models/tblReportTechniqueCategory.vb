' Holds one report technique category as a self-tracking entity: a Guid key, a description, an
' archive flag and the list of techniques that belong to it. Setters pass old values to an
' ObjectChangeTracker and raise PropertyChanged. The list's change handler keeps each technique's
' category reference in step with its membership. This is the parent side of the relation that
' tblReportTechnique mirrors through tblReportTechniqueCategory and its ReportTechniqueCategory
' foreign key. Fix-up pauses while deserializing, and tracking starts once it is done.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models

    ''' <summary>
    ''' tblReportTechnique is declared known because it is the one related type serialized through
    ''' tblReportTechniques.
    ''' </summary>
    <Serializable(), DataContract(IsReference:=True)>
    <KnownType(GetType(tblReportTechnique))>
    Public Class tblReportTechniqueCategory
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' The key and the empty description are set through their setters; Archive keeps its False
        ''' default.
        ''' </summary>
        Public Sub New()
            ReportTechniqueCategory = Guid.NewGuid()
            CategoryDsc = ""
        End Sub

#Region "Primitive Properties"

        <DataMember()>
        Public Property [ReportTechniqueCategory]() As System.Guid
            Get
                Return _reportTechniqueCategory
            End Get
            Set(value As System.Guid)
                ' With tracking on, the key may change only in the Added state. Techniques copy
                ' this Guid into their foreign key only when they are linked, so a later change
                ' here would not reach them.
                If Not Equals(_reportTechniqueCategory, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'ReportTechniqueCategory' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _reportTechniqueCategory = value
                    OnPropertyChanged("ReportTechniqueCategory")
                End If
            End Set
        End Property
        Private _reportTechniqueCategory As System.Guid

        <DataMember()>
        Public Property [CategoryDsc]() As System.String
            Get
                Return _categoryDsc
            End Get
            Set(value As System.String)
                ' Compared with the shared Equals, so going from Nothing to the empty string
                ' counts as a change. The old text is recorded before the field is overwritten.
                If Not Equals(_categoryDsc, value) Then
                    ChangeTracker.RecordOriginalValue("CategoryDsc", _categoryDsc)
                    _categoryDsc = value
                    OnPropertyChanged("CategoryDsc")
                End If
            End Set
        End Property
        Private _categoryDsc As System.String

        <DataMember()>
        Public Property [Archive]() As System.Boolean
            Get
                Return _archive
            End Get
            Set(value As System.Boolean)
                If Not Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As System.Boolean

#End Region

#Region "Navigation Properties"

        ''' <summary>
        ''' Created on first read with the fix-up handler already attached, so
        ''' ClearNavigationProperties and AddEntityToCollection can use the list without a null
        ''' check.
        ''' </summary>
        <DataMember()>
        Public Property tblReportTechniques() As TrackableCollection(Of tblReportTechnique)
            Get
                If _tblReportTechniques Is Nothing Then
                    _tblReportTechniques = New TrackableCollection(Of tblReportTechnique)()
                    AddHandler _tblReportTechniques.CollectionChanged, AddressOf FixuptblReportTechniques
                End If
                Return _tblReportTechniques
            End Get
            Set(value As TrackableCollection(Of tblReportTechnique))
                ' The list cannot be swapped while tracking is on. When a swap is allowed, the
                ' handler moves to the new list, so the old one no longer drives fix-up.
                If Not Object.ReferenceEquals(_tblReportTechniques, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblReportTechniques IsNot Nothing Then
                        RemoveHandler _tblReportTechniques.CollectionChanged, AddressOf FixuptblReportTechniques
                    End If
                    _tblReportTechniques = value
                    If _tblReportTechniques IsNot Nothing Then
                        AddHandler _tblReportTechniques.CollectionChanged, AddressOf FixuptblReportTechniques
                    End If
                    OnNavigationPropertyChanged("tblReportTechniques")
                End If
            End Set
        End Property
        Private _tblReportTechniques As TrackableCollection(Of tblReportTechnique)

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' A scalar edit marks the category Modified unless it is Added or Deleted, which are kept
        ''' as they are.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As [String])
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Lazily created; subscribing here ties the delete handling to whichever tracker the
        ''' entity holds.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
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
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Going to Deleted empties tblReportTechniques, so the category no longer lists any
        ''' technique.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Set before members are filled, so the handler ignores the list the serializer rebuilds.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' Clears the flag and turns tracking on, creating a tracker first if none came through
            ' serialization.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            tblReportTechniques.Clear()
        End Sub

#End Region

#Region "Association Fixup"

        ''' <summary>
        ''' Parent-side fix-up. Each added technique gets this category as its reference. The
        ''' technique's fixup then copies this key into its foreign key and tries to add itself here
        ''' again, and its Contains check stops the repeat.
        ''' </summary>
        Private Sub FixuptblReportTechniques(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblReportTechnique In e.NewItems
                    item.tblReportTechniqueCategory = Me

                    ' With tracking on, StartTracking is called on an untracked technique before
                    ' the addition is logged under tblReportTechniques.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblReportTechniques", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblReportTechnique In e.OldItems
                    ' A technique that was moved by setting its reference to another category has
                    ' already left this list and keeps the new reference. Only one still pointing
                    ' here is released, and its own fixup then finds nothing left to remove here.
                    If Object.ReferenceEquals(item.tblReportTechniqueCategory, Me) Then
                        item.tblReportTechniqueCategory = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblReportTechniques", item)
                    End If
                Next
            End If
        End Sub

#End Region

#Region "Public Interface"
        ''' <summary>
        ''' The record card's description and key come from CategoryDsc and the category Guid.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return CategoryDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return ReportTechniqueCategory
            End Get
        End Property
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "ReportTechniqueCategory"
            End Get
        End Property
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Archive
        End Function

        ''' <summary>
        ''' Deletion uses the MarkAsDeleted extension here, where tblReportTechnique.Delete uses
        ''' MarkAllAsDeleted.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _reportTechniqueCategory
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Report Technique Category"
        End Function

        ''' <summary>
        ''' Editable columns only; the key ReportTechniqueCategory is left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim FinalList As New List(Of String)

            FinalList.Add("CategoryDsc")
            FinalList.Add("Archive")

            Return FinalList
        End Function

        ''' <summary>
        ''' A category has no foreign-key property, so every name returns Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' Add an entity to its specific parent collection - The parent collections are wrapper for implementing the Add/Remove ChangeTracking.
        ''' </summary>
        ''' <param name="Entity">Entity to add to collection</param>
        ''' <returns>True if entity was added, False if entity is not handled</returns>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' Only exact tblReportTechnique instances are accepted. Adding through the list lets
            ' the fix-up handler set the technique's category and its foreign key.
            Dim objEntityType = Entity.GetType()
            If objEntityType = GetType(tblReportTechnique) Then
                tblReportTechniques.Add(Entity)
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Remove an entity from its specific parent collection - The parent collections are wrapper for implementing the Add/Remove ChangeTracking.
        ''' </summary>
        ''' <param name="Entity">Entity to remove from collection</param>
        ''' <returns>True if entity was removed, False if entity is not handled</returns>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            ' Returns True for any technique, even one that was not in the list.
            Dim objEntityType = Entity.GetType()
            If objEntityType = GetType(tblReportTechnique) Then
                tblReportTechniques.Remove(Entity)
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Round trip through DataContractSerializer. The copy includes the techniques in
        ''' tblReportTechniques and what they reference, and it comes back with tracking on.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim ser As New DataContractSerializer(GetType(tblReportTechniqueCategory))
            Using stream As New MemoryStream()
                ser.WriteObject(stream, Me)
                stream.Position = 0
                Return DirectCast(ser.ReadObject(stream), tblReportTechniqueCategory)
            End Using
        End Function
#End Region

    End Class
End Namespace
