' Carries one optional integer result, and the constructor leaves it as Nothing.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class MarketingList_SelectDataPointValueModel
  Inherits ListBaseModel

  <DataMember()> _
  Public Property Result As System.Nullable(Of Integer)


  Public Sub New()
    Me.Result = Nothing
  End Sub

End Class
