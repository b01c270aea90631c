' Holds one item of an update log batch: a Guid key, the Guid of its batch, a command number and
' the command text. This class holds the batch only as a Guid column, with no batch object
' reference or collection to keep in step. Setters skip unchanged writes, hand old values to the
' ObjectChangeTracker and call OnPropertyChanged, which promotes Unchanged to Modified before
' raising PropertyChanged. The tracker is created on first access, and deserialization, including
' Clone's round trip, ends with tracking enabled.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' IsReference:=True makes DataContractSerializer write references rather than copies, so an
    ''' instance reached twice in a graph is rebuilt as one object.
    ''' </summary>
    <DataContract(IsReference:=True)>
    <Serializable()>
    Public Class tblUpdateLogBatchItem
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

#Region "Primitive Properties"

        <DataMember()>
        Public Property UpdateLogBatchItemID() As Guid
            Get
                Return _updateLogBatchItemID
            End Get
            Set(ByVal value As Guid)
                If Not Equals(_updateLogBatchItemID, value) Then
                    ' Once tracking is on, any state other than Added rejects a new key, Deleted
                    ' included. An item in Unchanged or Modified cannot be re-keyed, but one still
                    ' Added can. With tracking off, the key can be set in any state.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'UpdateLogBatchItemID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _updateLogBatchItemID = value
                    OnPropertyChanged("UpdateLogBatchItemID")
                End If
            End Set
        End Property
        Private _updateLogBatchItemID As Guid

        <DataMember()>
        Public Property UpdateLogBatchID() As Guid
            Get
                Return _updateLogBatchID
            End Get
            Set(ByVal value As Guid)
                If Not Equals(_updateLogBatchID, value) Then
                    ' The batch Guid is an ordinary column: it can change in any state, and its
                    ' prior value goes to the tracker before the field is overwritten.
                    ChangeTracker.RecordOriginalValue("UpdateLogBatchID", _updateLogBatchID)
                    _updateLogBatchID = value
                    OnPropertyChanged("UpdateLogBatchID")
                End If
            End Set
        End Property
        Private _updateLogBatchID As Guid

        <DataMember()>
        Public Property CommandNo() As Integer
            Get
                Return _commandNo
            End Get
            Set(ByVal value As Integer)
                ' Integers compare by value, so writing 0 to a fresh item whose CommandNo is
                ' already 0 raises no event and leaves the state as it is.
                If Not Equals(_commandNo, value) Then
                    ChangeTracker.RecordOriginalValue("CommandNo", _commandNo)
                    _commandNo = value
                    OnPropertyChanged("CommandNo")
                End If
            End Set
        End Property
        Private _commandNo As Integer

        <DataMember()>
        Public Property CommandText() As [String]
            Get
                Return _commandText
            End Get
            Set(ByVal value As [String])
                ' String comparison is by content and is case-sensitive: "abc" over "ABC" counts
                ' as a change, while Nothing over Nothing does not.
                If Not Equals(_commandText, value) Then
                    ChangeTracker.RecordOriginalValue("CommandText", _commandText)
                    _commandText = value
                    OnPropertyChanged("CommandText")
                End If
            End Set
        End Property
        Private _commandText As [String]

#End Region

#Region "Change Tracking"

        ''' <summary>
        ''' Example: an item in Unchanged whose CommandText is edited becomes Modified. An item
        ''' still Added stays Added, so it remains an insert. A Deleted item stays Deleted even if a
        ''' column is edited afterwards.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Private, yet subscribers reach it through the INotifyPropertyChanged interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Lazily creates and hooks a tracker. Assigning a new one first unhooks
        ''' HandleObjectStateChanging from the old tracker, so only the current tracker can trigger
        ''' it. Assigning Nothing leaves the field empty until the next read creates a fresh
        ''' tracker.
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
            Set(ByVal value As ObjectChangeTracker)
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
        ''' Excluded from binary serialization only; DataContractSerializer carries the tracker
        ''' through the ChangeTracker DataMember.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' On a move to Deleted, the overridable ClearNavigationProperties runs, letting a derived
        ''' class drop references it holds.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region

#Region "Association Fixup"

#End Region

#Region "Methods"

        ''' <summary>
        ''' Returns the item's own key, not the batch Guid.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me.UpdateLogBatchItemID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Update Log Batch Item"
        End Function

        ''' <summary>
        ''' Lists the columns other than the key, starting with the batch Guid; each call builds a
        ''' fresh list.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim ValidProperties As New List(Of String)
            ValidProperties.Add("UpdateLogBatchID")
            ValidProperties.Add("CommandNo")
            ValidProperties.Add("CommandText")
            Return ValidProperties
        End Function

        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim PropName As String = ForeignKeyPropertyName.ToLower

            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim ParentEntityName As Type = Entity.GetType


            Return False
        End Function

        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim ParentEntityName As Type = Entity.GetType


            Return False
        End Function

#End Region

        ''' <summary>
        ''' Serializes this item into memory and reads it back as a separate instance. Position must
        ''' go back to 0 before ReadObject, because WriteObject leaves it at the end. The copy goes
        ''' through the deserialization callbacks, so it comes back with tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim Serializer As New Runtime.Serialization.DataContractSerializer(GetType(tblUpdateLogBatchItem))

            Using Stream As New System.IO.MemoryStream
                Serializer.WriteObject(Stream, Me)
                Stream.Position = 0
                Return DirectCast(Serializer.ReadObject(Stream), tblUpdateLogBatchItem)
            End Using

        End Function

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks.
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

        <System.Runtime.Serialization.OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <System.Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' The flag is cleared before tracking is enabled, so the instance leaves
            ' deserialization fully tracked and no longer marked as loading.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()

        End Sub

    End Class

End Namespace
