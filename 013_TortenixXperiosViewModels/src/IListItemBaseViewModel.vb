' Declares a list row view model: selection, attachment and load state, a menu command,
' defaulting, and user-code hooks for visibility, labels and formatted values.
Imports Tortenix.Xperios.Core

Public Interface IListItemBaseViewModel
    Inherits IUpdateableViewModel


    ReadOnly Property ItemTypeTitle As String
    Property Attached As Boolean
    ReadOnly Property ItemLoadedAndNotDeleted As Boolean
    Property IsSelected As Boolean
    ReadOnly Property MenuBarButtonCommand As Object
    Property IncludeDependantsMask As Integer


    Sub ItemModified(PropertyName As String)
    Function SetDefaults() As Boolean
    Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
    ''' <summary>
    ''' FormattedValue is ByRef, so the text comes back through the caller's variable while the
    ''' Boolean is returned separately.
    ''' </summary>
    Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
    Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
    Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As IEnumerable(Of ListType)
    Sub ItemClicked()
End Interface
