' Lookup item contract: read-only identity, archive flag, display and abbreviation texts, plus
' object state, lookup-change notification and click handling.
Partial Public Interface ILKBaseViewModel
  Inherits IBaseViewModel

  ReadOnly Property ID As Guid
  Property ModifyProperties As Boolean
  ReadOnly Property Archive As Boolean
  ReadOnly Property ShowItem As Boolean
  ReadOnly Property DisplayName As String

  ReadOnly Property AbbrvDsc As String

  Property ObjectState As DataEnums.ObjectStateEnum

  Sub LookupChanged(Optional ByVal PropertyName As String = "")

  Sub ItemClicked()

End Interface
