Imports Tortenix.Core.WPF

''' <summary>
''' Its markup declares no child content; only the base view type is set.
''' </summary>
Public Class BusManRemissionSubsidyApprovalListView
    Inherits Tortenix.Core.WPF.UserControlBaseView

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

End Class
