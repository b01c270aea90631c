Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4

Partial Public Class frmCRMContact
    Inherits frmRecordCardBase

#Region "Events and Delegates"

#End Region

End Class
