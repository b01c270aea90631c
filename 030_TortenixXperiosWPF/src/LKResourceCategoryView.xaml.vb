Partial Public Class LKResourceCategoryView

    ''' <summary>
    ''' txtSearchText, AdditionalFilterArea and lkListBox are null until InitializeComponent has
    ''' run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
