''' <summary>
''' Carries the single report element whose change is being announced.
''' </summary>
Public Class DesignUICanvas_UIElementChanged_EventArgs
    Inherits EventArgs
    Public UIElement As ViewModels.ReportElement
    Public Sub New(ReportElement As ViewModels.ReportElement)
        Me.UIElement = ReportElement
    End Sub
End Class
