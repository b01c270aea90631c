' Exposes a library item over a settable LKLibraryItemModel, with text fields, two URI strings,
' Integer category codes and Boolean display flags.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the LibraryItem Type View Model
''' </summary>
Public Interface ILKLibraryItemViewModel
    Inherits ILKBaseViewModel

    Property LKLibraryItemModel As LKLibraryItemModel

    ReadOnly Property Title As String

    ReadOnly Property Description As String

    ReadOnly Property Library As String

    ReadOnly Property Category As String

    ReadOnly Property Section As String

    ReadOnly Property URI As String

    ReadOnly Property URI2 As String

    ReadOnly Property MediaType As String

    ReadOnly Property Tags As String

    ReadOnly Property ContactCategory As Integer

    ReadOnly Property LibraryItemType As Integer

    ReadOnly Property TrainingContent As Boolean

    ReadOnly Property Publish As Boolean

    ReadOnly Property ShowAsNew As Boolean

    ReadOnly Property ShowAsUpdated As Boolean

    ''' <summary>
    ''' Rating is a Single, which is binary floating point, so a value like 4.1 is stored only
    ''' approximately. Compare it with a tolerance rather than by exact equality.
    ''' </summary>
    ReadOnly Property Rating As Single

    ReadOnly Property SharedItem As Boolean
End Interface
