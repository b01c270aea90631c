''' <summary>
''' The extended search panel of the leave type lookup (LKLeaveTypeView's ExtendedSearchArea, which
''' starts collapsed). Leave types are searched by their description alone, through the lookup's
''' search box, so the panel holds no further filters.
''' </summary>
Public Class EO_LeaveTypeSearchPanelView
    Inherits UserControlBaseView

End Class
