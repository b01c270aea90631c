Partial Public Class ucSchoolSchedule
    Inherits UserControlBaseView

    ''' <summary>
    ''' Named fields such as Diary1CKB stay Nothing until InitializeComponent runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
