' Implements a self-tracking entity for one item of a batch, holding a BatchID foreign key and a
' navigation reference to its owning batch. Scalar setters follow the same pattern as the batch:
' skip equal values, record the old value, and mark the item Modified unless it is Added or
' Deleted. Setting the batch reference runs FixuptblExternalSyncBatch, which moves the item from
' the old batch's collection to the new one, copies the new batch's key into BatchID and records
' or cancels the original reference. Setting BatchID to a value that differs from the referenced
' batch's key drops the reference instead. IsDeserializing stops both kinds of fixup while the
' serializer fills the object.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Runtime.CompilerServices

Namespace Models
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblExternalSyncBatch))>
Public Class tblExternalSyncBatchItem
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Nothing for a Guid is Guid.Empty, which is already the field's value, so the BatchID and
    ''' ItemTypeID assignments are no-ops and the item starts with no batch.
    ''' </summary>
    Public Sub New()
        BatchItemID = Guid.NewGuid()
        BatchID = Nothing
        ItemStatus = 0
        ItemType = 0
        ItemTypeID = Nothing
        ItemTypeNo = ""
        ItemTypeSubID = Nothing
        ExportError = ""
        ExportRetryCount = 0
    End Sub

#Region "Primitive Properties"

    <DataMember()>
    Public Property BatchItemID As Guid
        Get
            Return _batchItemID
        End Get
        Set(value As Guid)
            If Object.Equals(_batchItemID, value) = False Then
                ' As on the batch, the key can change only while untracked or Added, and its
                ' original value is not recorded.
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property '" + "BatchItemID" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _batchItemID = value
                OnPropertyChanged("BatchItemID")
            End If
        End Set
    End Property
    Private _batchItemID As Guid

    <DataMember()>
    Public Property BatchID As Guid
        Get
            Return _batchID
        End Get
        Set(value As Guid)
            If Object.Equals(_batchID, value) = False Then
                ' The old foreign key is recorded before any navigation clean-up, so the tracker
                ' keeps the value the item was loaded with.
                ChangeTracker.RecordOriginalValue("BatchID", _batchID)
                ' Skipped while deserializing, because the key and the reference arrive in no
                ' fixed order and must not clear each other.
                If Not IsDeserializing Then
                    ' Keeps the key and the reference consistent, e.g. an item under batch A given
                    ' batch B's ID has its reference set to Nothing, which removes it from A's
                    ' items; the field is then set to B's ID, and the item stays without a
                    ' reference.
                    If Me.tblExternalSyncBatch IsNot Nothing AndAlso Not Object.Equals(Me.tblExternalSyncBatch.BatchID, value) Then
                        Me.tblExternalSyncBatch = Nothing
                    End If
                End If
                _batchID = value
                OnPropertyChanged("BatchID")
            End If
        End Set
    End Property
    Private _batchID As Guid

    <DataMember()>
    Public Property ItemType As Short
        Get
            Return _itemType
        End Get
        Set(value As Short)
            If Object.Equals(_itemType, value) = False Then
                ChangeTracker.RecordOriginalValue("ItemType", _itemType)
                _itemType = value
                OnPropertyChanged("ItemType")
            End If
        End Set
    End Property
    Private _itemType As Short

    <DataMember()>
    Public Property ItemTypeSubID As Guid?
        Get
            Return _itemTypeSubID
        End Get
        Set(value As Guid?)
            If Object.Equals(_itemTypeSubID, value) = False Then
                ChangeTracker.RecordOriginalValue("ItemTypeSubID", _itemTypeSubID)
                _itemTypeSubID = value
                OnPropertyChanged("ItemTypeSubID")
            End If
        End Set
    End Property
    Private _itemTypeSubID As Guid?

    <DataMember()>
    Public Property ItemStatus As Byte
        Get
            Return _itemStatus
        End Get
        Set(value As Byte)
            If Object.Equals(_itemStatus, value) = False Then
                ChangeTracker.RecordOriginalValue("ItemStatus", _itemStatus)
                _itemStatus = value
                OnPropertyChanged("ItemStatus")
            End If
        End Set
    End Property
    Private _itemStatus As Byte

    <DataMember()>
    Public Property ItemTypeNo As String
        Get
            Return _itemTypeNo
        End Get
        Set(value As String)
            If Object.Equals(_itemTypeNo, value) = False Then
                ChangeTracker.RecordOriginalValue("ItemTypeNo", _itemTypeNo)
                _itemTypeNo = value
                OnPropertyChanged("ItemTypeNo")
            End If
        End Set
    End Property
    Private _itemTypeNo As String

    <DataMember()>
    Public Property ItemTypeID As Guid
        Get
            Return _itemTypeID
        End Get
        Set(value As Guid)
            If Object.Equals(_itemTypeID, value) = False Then
                ChangeTracker.RecordOriginalValue("ItemTypeID", _itemTypeID)
                _itemTypeID = value
                OnPropertyChanged("ItemTypeID")
            End If
        End Set
    End Property
    Private _itemTypeID As Guid

    <DataMember()>
    Public Property ExportError As String
        Get
            Return _exportError
        End Get
        Set(value As String)
            If Object.Equals(_exportError, value) = False Then
                ChangeTracker.RecordOriginalValue("ExportError", _exportError)
                _exportError = value
                OnPropertyChanged("ExportError")
            End If
        End Set
    End Property
    Private _exportError As String

    <DataMember()>
    Public Property ExportRetryCount As Integer
        Get
            Return _exportRetryCount
        End Get
        Set(value As Integer)
            If Object.Equals(_exportRetryCount, value) = False Then
                ChangeTracker.RecordOriginalValue("ExportRetryCount", _exportRetryCount)
                _exportRetryCount = value
                OnPropertyChanged("ExportRetryCount")
            End If
        End Set
    End Property
    Private _exportRetryCount As Integer

#End Region
#Region "Navigation Properties"

    <DataMember()>
    Public Property tblExternalSyncBatch As tblExternalSyncBatch
        Get
            Return _tblExternalSyncBatch
        End Get
        Set(value As tblExternalSyncBatch)
            If Not Object.ReferenceEquals(_tblExternalSyncBatch, value) Then
                ' The field is assigned before the fixup runs, so FixuptblExternalSyncBatch reads
                ' the new batch through the property and gets the old one only as an argument.
                Dim previousValue As tblExternalSyncBatch = _tblExternalSyncBatch
                _tblExternalSyncBatch = value
                FixuptblExternalSyncBatch(previousValue)
                OnNavigationPropertyChanged("tblExternalSyncBatch")
            End If
        End Set
    End Property
    Private _tblExternalSyncBatch As tblExternalSyncBatch

#End Region
#Region "PropertyChanged"

    Protected Overridable Sub OnPropertyChanged(propertyName As [String])
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler _
        Implements INotifyPropertyChanged.PropertyChanged

#End Region
#Region "ChangeTracking"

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
    ''' <summary>
    ''' NonSerialized affects only the formatter-based serializers; DataContractSerializer still
    ''' writes the tracker through the DataMember property.
    ''' </summary>
    <NonSerialized()> Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Deleting the item clears its batch reference, and the fixup for that removes the item from
    ''' the batch's collection.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region
#Region "Complex Types"


#End Region
#Region "ObjectWithChangeTracker Interface"

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._batchItemID
    End Function

#Region "METHODS REQUIRED FOR HISTORY TRACKER"
    ''' <summary>
    ''' Note: This procedure was created to assist the history and translation manager. 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "External Sync Batch Item"
    End Function

    ''' <summary>
    ''' Note: This procedure was created to assist the history and translation manager. 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim lst As New List(Of String)
        lst.Add("BatchID")
        lst.Add("ItemType")
        lst.Add("ItemTypeSubID")
        lst.Add("ItemStatus")
        lst.Add("ItemTypeNo")
        lst.Add("ItemTypeID")
        lst.Add("ExportError")
        lst.Add("ExportRetryCount")
        Return lst
    End Function

    ''' <summary>
    ''' Note: This procedure was created to assist the history and translation manager. 
    ''' </summary>
    ''' <param name="ForeignKeyPropertyName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Lower-casing makes the match case-insensitive, so "BatchID" and "batchid" both give the
        ' batch type and any other name gives Nothing.
        Dim fkey As String = ForeignKeyPropertyName.ToLower
        Select Case fkey
            Case "batchid"
                Return GetType(Models.tblExternalSyncBatch)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Note: This procedure was created to assist the history and translation manager. 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblExternalSyncBatchItems"
    End Function

    ''' <summary>
    ''' Note: This function is used to facilitate the cloning of an entity collection.
    ''' It should return true when a entity was added and false when a collection isnt found.
    ''' </summary>
    ''' <param name="Entity"></param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        ' The item owns no child collections, so both collection helpers report False for any
        ' entity.
        Dim TypeCheck As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Note: This function is used to facilitate the cloning of an entity collection.
    ''' It should return true when a entity was removed and false when a collection isnt found.
    ''' </summary>
    ''' <param name="Entity"></param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim TypeCheck As Type = Entity.GetType()
        Return False
    End Function
#End Region
#Region "CLONE THIS ENTITY"
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' The batch reference is a data member and the batch in turn carries its items, so cloning
        ' one item copies its batch and that batch's other items as well.
        Dim serializer As DataContractSerializer = New DataContractSerializer(GetType(Models.tblExternalSyncBatchItem))
        Using stream As New MemoryStream
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return DirectCast(
                serializer.ReadObject(stream), Models.tblExternalSyncBatchItem)
        End Using
    End Function
#End Region
#End Region
#Region "On Serializing / On Deserialized Procedures for Change Tracker"

    Private _isDeserializing As Boolean
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Enabling tracking only after every member is read keeps the serializer's own assignments
        ' from being recorded as edits.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        Me.tblExternalSyncBatch = Nothing
    End Sub

#End Region
#Region "Association Fixup"

    Private Sub FixuptblExternalSyncBatch(previousValue As tblExternalSyncBatch)
        If IsDeserializing Then
            Return
        End If

        ' Removing the item from the previous batch raises that batch's fixup, which sees the item
        ' already points elsewhere and so leaves the new reference alone.
        If previousValue IsNot Nothing AndAlso previousValue.tblExternalSyncBatchItems.Contains(Me) Then
            previousValue.tblExternalSyncBatchItems.Remove(Me)
        End If

        If tblExternalSyncBatch IsNot Nothing Then
            ' The Contains guard stops a loop: adding raises the batch's fixup, which sets this
            ' reference to the same batch, and that setter does nothing because the reference is
            ' unchanged.
            If Not tblExternalSyncBatch.tblExternalSyncBatchItems.Contains(Me) Then
                tblExternalSyncBatch.tblExternalSyncBatchItems.Add(Me)
            End If
            ' Copying the key goes through the BatchID setter, which finds the value equal to the
            ' referenced batch's key and so keeps the reference.
            BatchID = tblExternalSyncBatch.BatchID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the recorded original reference is the batch now being set, the change has been
            ' undone and its entry is dropped, e.g. moving A to B records A and moving back to A
            ' removes that record.
            If ChangeTracker.OriginalValues.ContainsKey("tblExternalSyncBatch") AndAlso ChangeTracker.OriginalValues("tblExternalSyncBatch") Is Me.tblExternalSyncBatch Then
                ChangeTracker.OriginalValues.Remove("tblExternalSyncBatch")
            Else
                ChangeTracker.RecordOriginalValue("tblExternalSyncBatch", previousValue)
            End If
            ' The newly referenced batch is made to track too, so changes on both ends of the link
            ' are recorded together.
            If Me.tblExternalSyncBatch IsNot Nothing AndAlso Not Me.tblExternalSyncBatch.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblExternalSyncBatch.StartTracking()
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
