Imports System.Windows.Controls
Partial Public Class InsightView : Inherits System.Windows.Controls.UserControl

End Class
