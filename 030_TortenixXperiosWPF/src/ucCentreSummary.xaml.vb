' A centre summary view that inherits from UserControlBaseView and adds no code.
Imports System.Windows.Controls

Public Class ucCentreSummary
    Inherits UserControlBaseView


End Class
