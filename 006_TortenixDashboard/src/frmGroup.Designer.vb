Partial Class frmGroup
    Inherits Dashboard.frmRecordCardBase

    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblGroupName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtGroupName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents TabDetails As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabNotes As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabCorrespondence As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabCurrentMembers As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents DataView1 As System.Data.DataView
    Friend WithEvents cbxLeaveReason As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents TortenixCustomerNotes1 As Dashboard.TortenixContactActivity
    Friend WithEvents cbxSubject As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtNotes As Tortenix.CoreV4.TortenixRichTextEditor
End Class
