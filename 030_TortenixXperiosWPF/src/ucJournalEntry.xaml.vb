Public Class ucJournalEntry
    Inherits UserControlBaseView

    ''' <summary>
    ''' Named XAML elements stay Nothing until InitializeComponent has run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub


End Class
