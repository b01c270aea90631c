' Derives from LKBaseViewModelCollection and keeps a private ObservableCollection field typed for
' LKErrorLogViewModel items.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Class LKErrorLogViewModelCollection : Inherits LKBaseViewModelCollection

#Region "Properties"

  Private m_vmLK As ObservableCollection(Of LKErrorLogViewModel)


#End Region

#Region "Methods"
#End Region

End Class
