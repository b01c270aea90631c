' Code-behind for the KB manager user control; it adds no members beyond what UserControlBaseView
' provides.
Imports System.Windows.Controls
Imports Infragistics.Windows.DataPresenter

Public Class KBManagerView
    Inherits UserControlBaseView


End Class
