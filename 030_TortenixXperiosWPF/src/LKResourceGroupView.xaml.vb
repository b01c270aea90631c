Option Strict Off
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Xperios.Models

#Region "Views"
''' <summary>
''' Interaktionslogik für LKResourceGroupView.xaml
''' </summary>
Partial Public Class LKResourceGroupView
    Inherits LKBaseView

    ''' <summary>
    ''' InitializeComponent loads the matching XAML and creates txtSearchText, AdditionalFilterArea
    ''' and lkListBox. They stay Nothing until it returns, so any setup that touches them must come
    ''' after this call. The XAML root element must stay LKBaseView to match the Inherits clause.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class

''' <summary>
''' Interaktionslogik für LKResourceLocationView.xaml
''' </summary>
Partial Public Class LKResourceLocationView
    Inherits LKBaseView

    ''' <summary>
    ''' Uses the same element names and three-row layout as LKResourceGroupView.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class

''' <summary>
''' Interaktionslogik für LKResourceTypeView.xaml
''' </summary>
Partial Public Class LKResourceTypeView
    Inherits LKBaseView

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub
End Class

''' <summary>
''' Interaktionslogik für LKResourceView.xaml
''' </summary>
Partial Public Class LKResourceView
    Inherits LKBaseView

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class

''' <summary>
''' Interaktionslogik für LKSchoolCategoryView.xaml
''' </summary>
Partial Public Class LKSchoolCategoryView
    Inherits LKBaseView

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class

''' <summary>
''' Interaktionslogik für LKSchoolTypeView.xaml
''' </summary>
Partial Public Class LKSchoolTypeView
    Inherits LKBaseView

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class

''' <summary>
''' Interaktionslogik für LKSchoolView.xaml
''' </summary>
Partial Public Class LKSchoolView
    Inherits LKBaseView

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class
#End Region
