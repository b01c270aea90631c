' Lets callers switch this hire/loan form between single- and multi-resource layouts, and gives
' the form its function key.
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Tortenix.AttendanceV4.ModuleCode
Imports Tortenix.ResourceV2
Imports Models = Zendevio.Models
Imports UltraWinGrid = Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject.TortenixObjects
Partial Public Class frmResourceHireLoan
    Inherits frmInputBase

    Public Property IsMultiResourceHire As Boolean
        Set(value As Boolean)
            m_IsMultiResourceHire = value
            ' The layout is redone on every set, even when the value is unchanged, after the new
            ' value is stored.
            DoSingleOrMultiResourceLayout()
        End Set
        Get
            Return m_IsMultiResourceHire
        End Get
    End Property

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ResourceHireLoan"
    End Sub
End Class
