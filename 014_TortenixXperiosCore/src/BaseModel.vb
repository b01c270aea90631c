' Base class that tracks an object's change state for saving. Every new instance starts as Added,
' and the Mark methods move it between states. AcceptChanges copies the current state into
' PreviousObjectState and resets Added or Modified to Unchanged. Is queries test the current
' state, and Was queries test the state before the last accept. MarkAllAsDeleted and
' AcceptAllChanges use reflection to reach child models through properties, and accepting also
' drops Deleted items from generic list properties.
Imports System.Reflection
Imports System.Runtime.Serialization

<DataContract()> Public Class BaseModel
    Implements IBaseModel

#Region "propertys"
    Private _ObjectState As DataEnums.ObjectStateEnum
    <DataMember(Order:=2002)>
    Public Overridable Property ObjectState() As DataEnums.ObjectStateEnum Implements IBaseModel.ObjectState
        Get
            Return _ObjectState
        End Get
        Set(ByVal Value As DataEnums.ObjectStateEnum)
            _ObjectState = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class sets LastSyncDateTime or ModifiedDateTime; they are only carried and
    ''' serialized.
    ''' </summary>
    Private _LastSyncDateTime As Date
    <DataMember(Order:=2003)>
    Public Overridable Property LastSyncDateTime() As Date Implements IBaseModel.LastSyncDateTime
        Get
            Return _LastSyncDateTime
        End Get
        Set(ByVal Value As Date)
            _LastSyncDateTime = Value
        End Set
    End Property

    Private _ModifiedDateTime As Date
    <DataMember(Order:=2004)>
    Public Overridable Property ModifiedDateTime() As Date Implements IBaseModel.ModifiedDateTime
        Get
            Return _ModifiedDateTime
        End Get
        Set(ByVal Value As Date)
            _ModifiedDateTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Only AcceptChanges and SetInitialState write this, so it holds the state as it stood just
    ''' before the last accept.
    ''' </summary>
    Private _PreviousObjectState As DataEnums.ObjectStateEnum
    <DataMember(Order:=2005)>
    Public Overridable Property PreviousObjectState() As DataEnums.ObjectStateEnum Implements IBaseModel.PreviousObjectState
        Get
            Return _PreviousObjectState
        End Get
        Set(ByVal Value As DataEnums.ObjectStateEnum)
            _PreviousObjectState = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' An object stays Added until SetInitialState or AcceptChanges moves it, so one read back from
    ''' storage reads as Added until then.
    ''' </summary>
    Public Sub New()
        ObjectState = DataEnums.ObjectStateEnum.Added
    End Sub

#Region "object state functions"
    ''' <summary>
    ''' MemberwiseClone is shallow: child models and lists are shared between the copy and the
    ''' original, and both state fields are copied as they are.
    ''' </summary>
    Public Overridable Function Clone() As IBaseModel
        Return DirectCast(MemberwiseClone(), IBaseModel)
    End Function

    Public Sub MarkAsDeleted() Implements IBaseModel.MarkAsDeleted
        ObjectState = DataEnums.ObjectStateEnum.Deleted
    End Sub

    Public Sub MarkAllAsDeleted() Implements IBaseModel.MarkAllAsDeleted
        MarkAllChildChanges(Me)
    End Sub

    ''' <summary>
    ''' Only properties whose declared type is exactly BaseModel are followed. Properties typed as a
    ''' subclass or interface, and list items, are not visited. Children are marked before their
    ''' parent, and a null child ends that branch.
    ''' </summary>
    Private Sub MarkAllChildChanges(Model As BaseModel)
        If Model Is Nothing Then Return
        For Each basePropertyInfo In Model.GetType().GetRuntimeProperties()
            If basePropertyInfo.PropertyType Is GetType(BaseModel) Then
                MarkAllChildChanges(DirectCast(basePropertyInfo.GetValue(Model, Nothing), BaseModel))
            End If
        Next
        Model.ObjectState = DataEnums.ObjectStateEnum.Deleted
    End Sub

    Public Sub MarkAsModified() Implements IBaseModel.MarkAsModified
        ' Only Unchanged becomes Modified. Added stays Added so the object is still treated as
        ' new, and Deleted stays Deleted.
        If ObjectState = DataEnums.ObjectStateEnum.Unchanged Then ObjectState = DataEnums.ObjectStateEnum.Modified
    End Sub

    Public Sub MarkAsAdded() Implements IBaseModel.MarkAsAdded
        ObjectState = DataEnums.ObjectStateEnum.Added
    End Sub

    Public Sub AcceptChanges() Implements IBaseModel.AcceptChanges
        ' For example, Added gives Previous=Added and Object=Unchanged, while Deleted gives
        ' Previous=Deleted and stays Deleted.
        PreviousObjectState = ObjectState
        If IsAddedOrModified() Then ObjectState = DataEnums.ObjectStateEnum.Unchanged
    End Sub

    Public Sub SetInitialState() Implements IBaseModel.SetInitialState
        PreviousObjectState = DataEnums.ObjectStateEnum.Unchanged
        ObjectState = DataEnums.ObjectStateEnum.Unchanged
    End Sub

    Public Sub AcceptAllChanges() Implements IBaseModel.AcceptAllChanges
        AcceptAllChildChanges(Me)
    End Sub

    ''' <summary>
    ''' Every property whose type is assignable to IBaseModel is recursed into. Its value has to
    ''' derive from BaseModel for the DirectCast to succeed, and Nothing is skipped by the guard.
    ''' </summary>
    Private Sub AcceptAllChildChanges(Model As BaseModel)
        If Model IsNot Nothing Then
            For Each basePropertyInfo In Model.GetType().GetRuntimeProperties()
                If GetType(IBaseModel).GetTypeInfo().IsAssignableFrom(basePropertyInfo.PropertyType.GetTypeInfo()) Then
                    AcceptAllChildChanges(DirectCast(basePropertyInfo.GetValue(Model, Nothing), BaseModel))
                End If

                ' Items are gathered first and removed only after the For Each, because removing
                ' during enumeration would invalidate it. For example, a list of [A Added, B
                ' Deleted] ends as [A Unchanged].
                If basePropertyInfo.PropertyType.GetTypeInfo().IsGenericType AndAlso GetType(IList).GetTypeInfo().IsAssignableFrom(basePropertyInfo.PropertyType.GetTypeInfo()) Then
                    Dim list = DirectCast(basePropertyInfo.GetValue(Model, Nothing), IList)
                    If list IsNot Nothing Then
                        Dim objectsToDelete = New List(Of Object)()
                        For Each obj In list
                            If GetType(IBaseModel).GetTypeInfo().IsAssignableFrom(obj.[GetType]()) Then
                                If DirectCast(obj, IBaseModel).ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                                    objectsToDelete.Add(obj)
                                End If
                                ' Deleted items are still walked before removal, so their own
                                ' children get accepted too.
                                AcceptAllChildChanges(DirectCast(obj, BaseModel))
                            End If
                        Next

                        For Each objectToDelete In objectsToDelete
                            list.Remove(objectToDelete)
                        Next
                    End If
                End If
            Next

            ' The parent is accepted last, after all of its children and lists.
            Model.AcceptChanges()
        End If
    End Sub

    Public Function IsModified() As Boolean Implements IBaseModel.IsModified
        Return (ObjectState = DataEnums.ObjectStateEnum.Modified)
    End Function

    Public Function IsUnchanged() As Boolean Implements IBaseModel.IsUnchanged
        Return (ObjectState = DataEnums.ObjectStateEnum.Unchanged)
    End Function

    Public Function IsNotUnchanged() As Boolean Implements IBaseModel.IsNotUnchanged
        Return (ObjectState <> DataEnums.ObjectStateEnum.Unchanged)
    End Function

    Public Function IsAdded() As Boolean Implements IBaseModel.IsAdded
        Return (ObjectState = DataEnums.ObjectStateEnum.Added)
    End Function

    Public Function IsAddedOrModified() As Boolean Implements IBaseModel.IsAddedOrModified
        Return If(ObjectState = DataEnums.ObjectStateEnum.Added Or ObjectState = DataEnums.ObjectStateEnum.Modified, True, False)
    End Function

    Public Function IsAddedOrModifiedOrDeleted() As Boolean Implements IBaseModel.IsAddedOrModifiedOrDeleted
        Return If(ObjectState = DataEnums.ObjectStateEnum.Added Or ObjectState = DataEnums.ObjectStateEnum.Modified Or ObjectState = DataEnums.ObjectStateEnum.Deleted, True, False)
    End Function

    Public Function IsModifiedOrDeleted() As Boolean Implements IBaseModel.IsModifiedOrDeleted
        Return If(ObjectState = DataEnums.ObjectStateEnum.Modified Or ObjectState = DataEnums.ObjectStateEnum.Deleted, True, False)
    End Function

    Public Function IsAddedOrDeleted() As Boolean Implements IBaseModel.IsAddedOrDeleted
        Return If(ObjectState = DataEnums.ObjectStateEnum.Added Or ObjectState = DataEnums.ObjectStateEnum.Deleted, True, False)
    End Function

    Public Function IsUnchangedAddedOrModified() As Boolean Implements IBaseModel.IsUnchangedAddedOrModified
        Return If(ObjectState = DataEnums.ObjectStateEnum.Added Or ObjectState = DataEnums.ObjectStateEnum.Modified Or ObjectState = DataEnums.ObjectStateEnum.Unchanged, True, False)
    End Function

    Public Function IsDeleted() As Boolean Implements IBaseModel.IsDeleted
        Return (ObjectState = DataEnums.ObjectStateEnum.Deleted)
    End Function

    Public Function WasModified() As Boolean Implements IBaseModel.WasModified
        Return (PreviousObjectState = DataEnums.ObjectStateEnum.Modified)
    End Function

    Public Function WasUnchanged() As Boolean Implements IBaseModel.WasUnchanged
        Return (PreviousObjectState = DataEnums.ObjectStateEnum.Unchanged)
    End Function

    Public Function WasNotUnchanged() As Boolean Implements IBaseModel.WasNotUnchanged
        Return (PreviousObjectState <> DataEnums.ObjectStateEnum.Unchanged)
    End Function

    Public Function WasAdded() As Boolean Implements IBaseModel.WasAdded
        Return (PreviousObjectState = DataEnums.ObjectStateEnum.Added)
    End Function

    Public Function WasAddedOrModified() As Boolean Implements IBaseModel.WasAddedOrModified
        Return If(PreviousObjectState = DataEnums.ObjectStateEnum.Added Or PreviousObjectState = DataEnums.ObjectStateEnum.Modified, True, False)
    End Function

    Public Function WasAddedOrModifiedOrDeleted() As Boolean Implements IBaseModel.WasAddedOrModifiedOrDeleted
        Return If(PreviousObjectState = DataEnums.ObjectStateEnum.Added Or PreviousObjectState = DataEnums.ObjectStateEnum.Modified Or PreviousObjectState = DataEnums.ObjectStateEnum.Deleted, True, False)
    End Function

    Public Function WasDeleted() As Boolean Implements IBaseModel.WasDeleted
        Return (PreviousObjectState = DataEnums.ObjectStateEnum.Deleted)
    End Function

    Public Function IsUpdateRequired(ObjectStateAction As DataEnums.ObjectStateActionEnum) As Boolean Implements IBaseModel.IsUpdateRequired
        ' Both enums are used as bit flags. The result is true when the state value and the action
        ' value share at least one set bit, so an action that combines several state bits matches
        ' any of those states.
        Return (CInt(ObjectState) And CInt(ObjectStateAction)) <> 0
    End Function

#End Region
End Class
