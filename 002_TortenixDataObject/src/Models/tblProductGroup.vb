' Holds one product-group record as a change-tracked entity: a Guid key, a description, an archive
' flag and the products that belong to the group. The scalar setters pass the previous value to
' the shared ObjectChangeTracker, mark the record Modified unless it is Added or Deleted, and
' raise PropertyChanged. Changes to tblProducts are routed through FixuptblProducts, which sets or
' clears each product's tblProductGroup and logs the change when tracking is on. A deserialization
' flag turns that fixup off while the DataContractSerializer rebuilds an object, which Clone
' relies on. The IRecordCard members give a generic editing form the key, description, archive
' flag and child-collection access.
Imports System.ComponentModel

Namespace Models

''' <summary>
''' IsReference writes an object that appears more than once in the graph a single time and
''' references it afterwards; KnownType lets tblProduct items in tblProducts be read back.
''' </summary>
<Serializable()>
<System.Runtime.Serialization.DataContract(IsReference:=True)>
<System.Runtime.Serialization.KnownType(GetType(tblProduct))>
Public Class tblProductGroup
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

    Private _productGroup As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property ProductGroup() As Guid
        Get
            Return _productGroup
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_productGroup, value) Then
                ' The key is locked once tracking is on and the record is no longer Added: a
                ' different Guid then throws and leaves _productGroup unchanged. Assigning the
                ' current value is ignored by the Equals check.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ProductGroup' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _productGroup = value
                OnPropertyChanged("ProductGroup")
            End If
        End Set
    End Property

    Private _productGroupDsc As String
    <System.Runtime.Serialization.DataMember()>
    Public Property ProductGroupDsc() As String
        Get
            Return _productGroupDsc
        End Get
        Set(ByVal value As String)
            ' Object.Equals copes with a Nothing field, so comparing against the initial Nothing
            ' works without a null check.
            If Not Object.Equals(_productGroupDsc, value) Then
                ' The tracker receives the value being replaced; this must happen before the
                ' assignment on the next line.
                ChangeTracker.RecordOriginalValue("ProductGroupDsc", _productGroupDsc)
                _productGroupDsc = value
                OnPropertyChanged("ProductGroupDsc")
            End If
        End Set
    End Property

    Private _archive As Boolean
    <System.Runtime.Serialization.DataMember()>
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

    Private _tblProducts As Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblProduct)
    <System.Runtime.Serialization.DataMember()>
    Public Property tblProducts() As Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblProduct)
        Get
            ' The collection is built on first access, so callers never see Nothing, and
            ' FixuptblProducts is attached immediately so every change to it is fixed up.
            If _tblProducts Is Nothing Then
                _tblProducts = New Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblProduct)()
                AddHandler _tblProducts.CollectionChanged, AddressOf FixuptblProducts
            End If
            Return _tblProducts
        End Get
        Set(ByVal value As Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblProduct))
            ' A new collection is accepted only while tracking is off. The handler is detached
            ' from the old instance and attached to the new one, so at most one collection drives
            ' fixup.
            If Not Object.ReferenceEquals(_tblProducts, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblProducts IsNot Nothing Then
                    RemoveHandler _tblProducts.CollectionChanged, AddressOf FixuptblProducts
                End If
                _tblProducts = value
                If _tblProducts IsNot Nothing Then
                    AddHandler _tblProducts.CollectionChanged, AddressOf FixuptblProducts
                End If
                ' The collection swap only notifies listeners; the tracker state is left as it
                ' was.
                OnNavigationPropertyChanged("tblProducts")
            End If
        End Set
    End Property

#End Region
#Region "Change Tracking"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Only an Unchanged or Modified record moves to Modified. Example: renaming a Deleted
        ' group keeps it Deleted, and renaming an Unchanged one makes it Modified.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private with Implements, so only this class raises it while binding code still
    ''' subscribes through INotifyPropertyChanged.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' NonSerialized applies to field-based formatters; DataContractSerializer reads and writes the
    ''' DataMember ChangeTracker property instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    <System.Runtime.Serialization.DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IRecordCard.ChangeTracker
        Get
            ' The tracker is created lazily and subscribed at once, so the Deleted handling is in
            ' place from the first access.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' The old tracker is unsubscribed before the new one is stored, so only the current
            ' tracker can trigger ClearNavigationProperties.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Moving to Deleted detaches all products from the group; other state changes are ignored.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Only the two serialization callbacks set this flag; subclasses can read it but cannot write
    ''' it.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = Value
        End Set
    End Property

    <System.Runtime.Serialization.OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Set before the serializer assigns any member, so filling tblProducts during a read skips
        ' the fixup.
        IsDeserializing = True
    End Sub

    <System.Runtime.Serialization.OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As System.Runtime.Serialization.StreamingContext)
        IsDeserializing = False
        ' Tracking is enabled only after the flag is cleared, so a deserialized group records
        ' edits from then on.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        ' The clear goes through the tracked collection, so its change notification reaches
        ' FixuptblProducts.
        tblProducts.Clear()

    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblProducts(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' While a copy is being read, products are neither re-parented nor logged.
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            ' Each new product is pointed at this group. If the group is tracked, a product that
            ' is not yet tracked is started first, and the addition is then logged under
            ' "tblProducts".
            For Each item As tblProduct In e.NewItems
                item.tblProductGroup = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblProducts", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblProduct In e.OldItems
                ' A product is un-parented only if it still points at this group. Example: product
                ' P already reassigned to group G2 keeps G2 when the removal fixup of G1 runs.
                If ReferenceEquals(item.tblProductGroup, Me) Then
                    item.tblProductGroup = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblProducts", item)
                End If
            Next
        End If
    End Sub

#End Region

#Region "Implement INotifyPropertyChangedEvents"
#End Region
#Region "Implements IRecordCard contents... allows common update form to manipulate records in this table"
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return Me.ProductGroupDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            ' RecordCardID and RecordCardDsc return ProductGroup and ProductGroupDsc, so a generic
            ' form can show and locate the record.
            Return Me.ProductGroup
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "ProductGroup"
        End Get
    End Property

    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        ' Goes through the Archive setter, so archiving records the old flag and marks the record
        ' Modified like any other edit.
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function
#End Region
#Region "Contructor - Populates the defaults.  Relies on the NotMapped attributes in the model for the Metadata "

    Sub New()
        ' Each new group draws its own Guid; deserialized copies skip this constructor and keep
        ' their serialized key. Every assignment here passes through a setter and so through the
        ' change tracker.
        Me.ProductGroup = System.Guid.NewGuid()

        ' Because _productGroupDsc starts as Nothing, Equals(Nothing, "") is False and this
        ' assignment reaches the tracker with Nothing as the original value.
        Me.ProductGroupDsc = ""

        ' Equal to the default False, so the setter returns without recording anything.
        Me.Archive = False

    End Sub
#End Region
#Region "IObjectWithChangeTracker Clone - expected by the DAL when adding items to the database - also used by the view when editing items "


    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    ''' <summary>
    ''' returns the object key - generally a GUID but can be anything.
    ''' </summary>
    ''' <returns>returns the value to uniquely identify this object - probably a GUID but can be any type</returns>
    ''' <remarks>provides a means for the DAL to uniquely identify the object to update</remarks>
    Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
        ' Reads the field directly; the result is the same Guid as ProductGroup and RecordCardID.
        Return Me._productGroup
    End Function

    ''' <summary>
    ''' returns the display name of this kind of record
    ''' </summary>
    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
        Return "Product Group"
    End Function


    ''' <summary>
    ''' returns a list of table field (property) names where the field has a data binding annotation
    ''' </summary>
    Public Function GetDataboundProperties() As Generic.List(Of String) Implements IRecordCard.GetDataboundProperties
        ' Builds a new list on each call; neither the key ProductGroup nor tblProducts is
        ' included.
        Dim PropertyList As New List(Of String)
        PropertyList.Add("ProductGroupDsc")
        PropertyList.Add("Archive")
        Return PropertyList
    End Function

    ''' <summary>
    ''' Returns the entity type of the parent record of the specified property.  
    ''' If the Property does not represent a Foreign Key relationship or it is has no parent then it returns nothing
    ''' </summary>
    ''' <param name="ForeignKeyPropertyName">name of the property that is a possible foreign key</param>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
        ' Only Case Else exists, so any property name yields Nothing; a Nothing argument throws at
        ' ToLower.
        Dim propertyName As String = ForeignKeyPropertyName.ToLower
        Select Case propertyName
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Returns the Plural of the entity name - typically by adding an 's' at the end
    ''' </summary>
    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' adds the specified entity to the appropriate collection depending on the type submitted.  
    ''' Returns false if the entity was not added.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection
        Dim EntityType As Type = Entity.GetType
        ' The type must be exactly tblProduct: a derived type or any other type returns False, and
        ' a Nothing entity throws on GetType. The Add runs FixuptblProducts.
        If EntityType = GetType(tblProduct) Then
            Me.tblProducts.Add(DirectCast(Entity, tblProduct))
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' removes the specified entity to the appropriate collection depending on the type submitted.  
    ''' Returns false if the entity was not removed.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection
        Dim EntityType As Type = Entity.GetType
        If EntityType = GetType(tblProduct) Then
            ' Remove's own result is ignored, so True is returned whenever the type matches, even
            ' for a product that was not in the group.
            Me.tblProducts.Remove(DirectCast(Entity, tblProduct))
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' clones the object and returns a copy without the change tracker and all tracking and removes the unneccesary parent associations
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone
        ' Round-trips this group and its tblProducts through an in-memory stream. Reading calls
        ' OnDeserializingMethod and then OnDeserializedMethod, so fixup is skipped during the read
        ' and the copy, with the same key, ends with tracking enabled.
        Dim Serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblProductGroup))
        Using xMem As New System.IO.MemoryStream()
            Serializer.WriteObject(xMem, Me)
            ' Rewinds to the start; ReadObject would otherwise begin reading at the end of the
            ' data just written.
            xMem.Position = 0
            Return DirectCast(Serializer.ReadObject(xMem), tblProductGroup)
        End Using

    End Function

#End Region
End Class

End Namespace
