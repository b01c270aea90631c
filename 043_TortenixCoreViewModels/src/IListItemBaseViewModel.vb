' Contract for an updateable list item: selection, attachment and load state, a dependants mask,
' and user-code hooks that decide each property's visibility, label and formatted value, the two
' Boolean hooks handing text back through a ByRef argument. GetAvailableLK returns lookups of a
' requested type.
Partial Public Interface IListItemBaseViewModel
  Inherits IUpdateableViewModel

  ReadOnly Property ItemTypeTitle As String
  Property Attached As Boolean
  ReadOnly Property ItemLoadedAndNotDeleted As Boolean

  Property IsSelected As Boolean

  ReadOnly Property MenuBarButtonCommand As Object


  Property IncludeDependantsMask As Integer

  Sub ItemModified(ByVal PropertyName As String)

  Function SetDefaults() As Boolean

  Function UserCodeCheckVisibility(ByVal PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
  Function UserGetLabelDsc(ByVal PropertyName As String, ByRef FormattedValue As String) As Boolean
  Function UserGetFormattedValue(ByVal propertyName As String, ByRef FormattedValue As String) As Boolean

  Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As IEnumerable(Of ListType)
  Sub SetSelected(ByVal IsSelected As Boolean)
  Sub ItemClicked()


End Interface
