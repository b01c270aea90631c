Imports Tortenix.Core.DataEnums

Public Interface IBaseModel

    ''' <summary>
    ''' The Is* queries below report on ObjectState.
    ''' </summary>
    Property ObjectState As DataEnums.ObjectStateEnum
    Property LastSyncDateTime As Date
    Property ModifiedDateTime As Date
    Property PreviousObjectState As DataEnums.ObjectStateEnum

    Sub MarkAsDeleted()

    Sub MarkAllAsDeleted()

    Sub MarkAsModified()

    Sub MarkAsAdded()

    Sub SetInitialState()

    Sub AcceptChanges()

    Sub AcceptAllChanges()

#Region "State Flow"

    ' core states in base class
    ' if modified, always remains modified until saved
    Function IsModified() As Boolean
    Function IsUnchanged() As Boolean
    Function IsNotUnchanged() As Boolean
    Function IsAdded() As Boolean

    ' Composite states (ANDS and ORs of core states)
    ' if Add and Deleted in one day and not saved than no need for save, unchanged
    Function IsAddedOrModified() As Boolean
    Function IsUnchangedAddedOrModified() As Boolean
    Function IsAddedOrModifiedOrDeleted() As Boolean
    Function IsModifiedOrDeleted() As Boolean
    Function IsAddedOrDeleted() As Boolean

    Function IsDeleted() As Boolean

    ''' <summary>
    ''' The answer depends on the ObjectStateAction passed in as well as on the record's state.
    ''' </summary>
    Function IsUpdateRequired(ObjectStateAction As DataEnums.ObjectStateActionEnum) As Boolean

#End Region

#Region "State History (tracked during sync to determine which stage record was at during last sync)"

    ''' <summary>
    ''' The Was* queries describe the stage the record was at during the last sync, while the Is*
    ''' queries describe its current state.
    ''' </summary>
    Function WasModified() As Boolean
    Function WasUnchanged() As Boolean
    Function WasNotUnchanged() As Boolean
    Function WasAdded() As Boolean

    Function WasAddedOrModified() As Boolean
    Function WasAddedOrModifiedOrDeleted() As Boolean

    Function WasDeleted() As Boolean

#End Region

End Interface
