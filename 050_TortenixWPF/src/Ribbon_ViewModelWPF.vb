Imports System.Windows.Controls

' The ribbons that five record card views (ResourceGroupView, SchoolCategoryView, SchoolTypeView,
' ResourceView, ResourceLocationView) place above their tabs. No ribbon of these names stands in the
' tree, nor do the view-model properties they bind (GroupView_ViewModel, Resource_ViewModel,
' Location_ViewModel, Ribbon_Visibility); each is a plain, empty bar.

''' <summary>
''' The group ribbon of the resource group, school category and school type views.
''' </summary>
Public Class Ribbon_GroupView_ViewModelWPF
    Inherits UserControl
End Class

''' <summary>
''' The ribbon of the resource location view.
''' </summary>
Public Class Ribbon_LocationView_ViewModelWPF
    Inherits UserControl
End Class

''' <summary>
''' The ribbon of the resource view.
''' </summary>
Public Class Ribbon_ResourceView_ViewModelWPF
    Inherits UserControl
End Class
