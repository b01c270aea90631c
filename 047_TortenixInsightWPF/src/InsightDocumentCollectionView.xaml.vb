Imports System.Windows.Controls
Partial Public Class InsightDocumentCollectionView : Inherits System.Windows.Controls.UserControl


End Class
