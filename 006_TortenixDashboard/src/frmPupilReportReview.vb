Public Class frmPupilReportReview

    Public Sub Display()
        ' Provide the parent with our FunctionKey
        TortenixPupilReportReview1.Display(m_FunctionKey)
        ' -----------------------------------------------
        ' Add any menus to the ribbon for this form
        Dim rt As Infragistics.Win.UltraWinToolbars.RibbonTab
        rt = Me.getRibbonTab("File")
        TortenixPupilReportReview1.BuildRibbon(rt)
        ' Shown only after the panel has its key and ribbon tools.
        Me.Show()
    End Sub

    Protected Overrides Sub RefreshData()
        TortenixPupilReportReview1.RefreshData()
    End Sub

    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        ' True only when the panel handled the click; otherwise it stays unhandled here.
        If TortenixPupilReportReview1.RibbonToolClick(e) = True Then Return True
        Return False
    End Function
End Class
