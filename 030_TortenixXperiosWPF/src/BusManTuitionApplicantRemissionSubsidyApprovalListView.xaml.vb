Partial Public Class BusManTuitionApplicantRemissionSubsidyApprovalListView

    ''' <summary>
    ''' InitializeComponent loads this view's XAML, so it must run before any element in the view is
    ''' used.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

End Class
