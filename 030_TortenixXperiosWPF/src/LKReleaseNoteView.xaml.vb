Partial Public Class LKReleaseNoteView

#Region " Construction "

    ''' <summary>
    ''' Only this view's XAML adds ExtendedSearchArea, pushing lkListBox to row 3.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

End Class
