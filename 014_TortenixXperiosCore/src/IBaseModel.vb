''' <summary>
''' Declares change tracking for a model. It holds a current and a previous ObjectStateEnum along
''' with sync and modification timestamps. Mark and Accept methods set the state, and predicates
''' test it. The Is group reads the current ObjectState, while the Was group reads
''' PreviousObjectState, so Was results reflect whatever state was recorded before the latest
''' change.
''' </summary>
Public Interface IBaseModel

    Property ObjectState As DataEnums.ObjectStateEnum
    Property LastSyncDateTime As Date
    Property ModifiedDateTime As Date
    Property PreviousObjectState As DataEnums.ObjectStateEnum


#Region "Set Object State"

    Sub MarkAsDeleted()
    ''' <summary>
    ''' The All variants sit beside their single counterparts, as AcceptAllChanges does beside
    ''' AcceptChanges, and the interface leaves their exact scope to implementers.
    ''' </summary>
    Sub MarkAllAsDeleted()
    Sub MarkAsModified()
    Sub MarkAsAdded()
    Sub SetInitialState()
    Sub AcceptChanges()
    Sub AcceptAllChanges()


#End Region

#Region "Current object state"

    Function IsModified() As Boolean
    Function IsUnchanged() As Boolean
    Function IsNotUnchanged() As Boolean
    Function IsAdded() As Boolean
    Function IsAddedOrModified() As Boolean
    Function IsUnchangedAddedOrModified() As Boolean
    Function IsAddedOrModifiedOrDeleted() As Boolean
    Function IsModifiedOrDeleted() As Boolean
    Function IsAddedOrDeleted() As Boolean
    Function IsDeleted() As Boolean
    ''' <summary>
    ''' Unlike the other predicates, this one takes an ObjectStateActionEnum, so the answer can
    ''' depend on the requested action as well as on the state.
    ''' </summary>
    Function IsUpdateRequired(ObjectStateAction As DataEnums.ObjectStateActionEnum) As Boolean

#End Region

#Region "Previous object state"

    Function WasModified() As Boolean
    Function WasUnchanged() As Boolean
    Function WasNotUnchanged() As Boolean
    Function WasAdded() As Boolean
    Function WasAddedOrModified() As Boolean
    Function WasAddedOrModifiedOrDeleted() As Boolean
    Function WasDeleted() As Boolean

#End Region


End Interface
