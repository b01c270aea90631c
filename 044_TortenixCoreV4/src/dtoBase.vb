''' <summary>
''' Holds change-tracking state for data transfer objects that are serialized both by data contract
''' and by Newtonsoft.Json, plus timestamps for modification and sync. The Mark methods set
''' ObjectState on one object, and the is* functions read it back. MarkAllAsDeleted and
''' AcceptAllChanges walk the object graph by reflection, updating children before the object
''' itself. The two walks differ in which property types they follow.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute()>
Public MustInherit Class dtoBase
    Implements System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' Order 200 makes the data contract serializer write these members after any members with a
    ''' lower or no Order.
    ''' </summary>
    <System.Runtime.Serialization.DataMember(Order:=200)>
    <Newtonsoft.Json.JsonProperty>
    Public Property AppModifiedDateTime As Date
    ''' <summary>
    ''' With no Order given, the data contract serializer writes this member before the Order 200
    ''' timestamps.
    ''' </summary>
    <System.Runtime.Serialization.DataMember>
    Public Property ObjectState As DataObject.Models.ObjectState


    Public Sub New()
    End Sub
    <System.Runtime.Serialization.DataMember(Order:=200)>
    <Newtonsoft.Json.JsonProperty>
    Public Property LastSyncDate As Date

    <System.Runtime.Serialization.DataMember(Order:=200)>
    <Newtonsoft.Json.JsonProperty>
    Public Property modifiedDate As Date


    Public Sub MarkAsDeleted()
        ObjectState = DataObject.Models.ObjectState.Deleted
    End Sub

    ''' <summary>
    ''' Starts a recursive walk at this object, so every reached child is marked Deleted along with
    ''' this object.
    ''' </summary>
    Public Sub MarkAllAsDeleted()
        Me.MarkAllChildChanges(Me)
    End Sub

    ''' <summary>
    ''' Only properties declared exactly as dtoBase pass the ReferenceEquals test, so properties
    ''' typed as a subclass or as a collection are not descended into. Null property values are
    ''' skipped.
    ''' </summary>
    Private Sub MarkAllChildChanges(ByVal dto As dtoBase)
        For Each p In dto.GetType().GetProperties
            If Object.ReferenceEquals(p.PropertyType, GetType(dtoBase)) Then
                Dim o = CType(p.GetValue(dto, Nothing), dtoBase)
                If o IsNot Nothing Then Me.MarkAllChildChanges(o)
            End If
        Next
        dto.ObjectState = DataObject.Models.ObjectState.Deleted
    End Sub

    Public Sub MarkAsModified()
        ObjectState = DataObject.Models.ObjectState.Modified
    End Sub

    Public Sub MarkAsAdded()
        ObjectState = DataObject.Models.ObjectState.Added
    End Sub

    Public Sub AcceptChanges()
        ObjectState = DataObject.Models.ObjectState.Unchanged
    End Sub

    Public Sub AcceptAllChanges()
        Me.AcceptAllChildChanges(Me)
    End Sub

    ''' <summary>
    ''' Unlike the delete walk, IsAssignableFrom also follows properties typed as any dtoBase
    ''' subclass. Elements of generic IList properties are visited too; TryCast skips elements that
    ''' are not dtoBase.
    ''' </summary>
    Private Sub AcceptAllChildChanges(ByVal dto As dtoBase)
        For Each p In dto.GetType().GetProperties
            If GetType(dtoBase).IsAssignableFrom(p.PropertyType) Then
                Dim o = CType(p.GetValue(dto, Nothing), dtoBase)
                If o IsNot Nothing Then Me.AcceptAllChildChanges(o)
            End If
            'This will allow for IList collections.
            If p.PropertyType.IsGenericType Then
                If GetType(System.Collections.IList).IsAssignableFrom(p.PropertyType) Then
                    Dim o = CType(p.GetValue(dto, Nothing), System.Collections.IList)
                    If o IsNot Nothing Then
                        For Each l In o
                            Dim ll = TryCast(l, dtoBase)
                            If ll IsNot Nothing Then Me.AcceptAllChildChanges(ll)
                        Next
                    End If
                End If
            End If
        Next
        ' Runs after all children, so the whole reached graph ends in Unchanged.
        dto.ObjectState = DataObject.Models.ObjectState.Unchanged
    End Sub

    Public Function isModified() As Boolean
        Return ObjectState = DataObject.Models.ObjectState.Modified
    End Function

    Public Function isUnchanged() As Boolean
        Return ObjectState = DataObject.Models.ObjectState.Unchanged
    End Function

    ''' <summary>
    ''' Returns True for Added, Modified, Deleted or any other state that is not Unchanged.
    ''' </summary>
    Public Function isNotUnchanged() As Boolean
        If ObjectState = DataObject.Models.ObjectState.Unchanged Then
            Return False
        End If
        Return True
    End Function

    Public Function isAdded() As Boolean
        Return ObjectState = DataObject.Models.ObjectState.Added
    End Function

    Public Function isAddedOrModified() As Boolean
        If ObjectState = DataObject.Models.ObjectState.Added Or ObjectState = DataObject.Models.ObjectState.Modified Then
            Return True
        End If
        Return False
    End Function

    Public Function isDeleted() As Boolean
        Return ObjectState = DataObject.Models.ObjectState.Deleted
    End Function

    Public Function isNotDeleted() As Boolean
        If ObjectState = DataObject.Models.ObjectState.Deleted Then
            Return False
        End If
        Return True
    End Function

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' An empty propertyName in PropertyChangedEventArgs conventionally tells listeners that all
    ''' properties changed.
    ''' </summary>
    Private Sub NotifyPropertyChanged(Optional ByVal propertyName As String = "")
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub


End Class
