Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public MustInherit Class LKBaseViewModel
    Inherits BaseViewModel
    Implements ILKBaseViewModel
    Implements IDragAndDropViewModel

    ''' <summary>
    ''' Enums used when comparing values using the "doesValueComparsion" function and the FilterViewModel
    ''' </summary>

    ''' <summary>
    ''' Flag if this item is current -- Used to format drop-downs with icons to identify selected items
    ''' </summary>
    ''' <returns>True if the item is the currently "selected" item</returns>
    Public Overridable ReadOnly Property IsCurrent As Boolean Implements ILKBaseViewModel.IsCurrent
        Get
            ' Rows match the selection by ID, so any row sharing the selected ID also reports
            ' current. This is False when nothing is selected, and ParentCollection must be
            ' set before it is read.
            Return Me.ParentCollection.SelectedLKModel IsNot Nothing AndAlso Me.ID = Me.ParentCollection.SelectedLKModel.ID
        End Get
    End Property

    Public ReadOnly Property DropItemDescription As String Implements IDragAndDropViewModel.DropItemDescription
        Get
            ' The drag-and-drop text comes from GetDisplayName, not the DisplayName property,
            ' so subclasses must override GetDisplayName to label dragged items.
            Return GetDisplayName()
        End Get
    End Property

End Class
