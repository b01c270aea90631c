Partial Public Class DesignUIReport
    Inherits System.Windows.Controls.UserControl

End Class
