Imports System.Windows.Controls
Partial Public Class InsightWorkspaceView : Inherits System.Windows.Controls.UserControl
End Class
