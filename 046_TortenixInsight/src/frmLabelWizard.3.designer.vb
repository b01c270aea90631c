Partial Class frmLabelWizard
    Inherits Tortenix.CoreV4.frmBase

End Class
