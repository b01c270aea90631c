Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEvent
  Inherits Tortenix.Dashboard.frmRecordCardBase

  'Component overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If components IsNot Nothing Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  Friend WithEvents txtEventTitle As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents lblEventTitle As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents tcEvent As Infragistics.Win.UltraWinTabControl.UltraTabControl
  Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
  Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
  Friend WithEvents txtEventCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents lblEventCode As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents cbxEventPeriod As Infragistics.Win.UltraWinGrid.UltraCombo
  Friend WithEvents cbxEventType As Infragistics.Win.UltraWinGrid.UltraCombo
  Friend WithEvents cbxEventLevel As Infragistics.Win.UltraWinGrid.UltraCombo
  Friend WithEvents cbxEventSection As Infragistics.Win.UltraWinGrid.UltraCombo
  Friend WithEvents pbxImage As Infragistics.Win.UltraWinEditors.UltraPictureBox
  Friend WithEvents btnDeleteImage As Infragistics.Win.Misc.UltraButton
  Friend WithEvents btnAddImage As Infragistics.Win.Misc.UltraButton
  Friend WithEvents lblEventType As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblEventLevel As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblEventSection As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblEventPeriod As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
  Friend WithEvents txtEventShortDsc As Tortenix.CoreV4.TortenixHTML
  Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
  Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
  Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
  Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
  Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
  Friend WithEvents txtEventDsc As Tortenix.CoreV4.TortenixHTML
  Friend WithEvents txtEventAudience As Tortenix.CoreV4.TortenixHTML
  Friend WithEvents txtEventAims As Tortenix.CoreV4.TortenixHTML
  Friend WithEvents txtRequirements As Tortenix.CoreV4.TortenixHTML
  Friend WithEvents txtInstructions As Tortenix.CoreV4.TortenixHTML
  Friend WithEvents dgRelationships As Infragistics.Win.UltraWinGrid.UltraGrid
  Friend WithEvents bsRelationships As System.Windows.Forms.BindingSource
  Friend WithEvents cbxEventCategory As Infragistics.Win.UltraWinGrid.UltraCombo
  Friend WithEvents tbEvent As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
  Friend WithEvents optEventStatus As Infragistics.Win.UltraWinEditors.UltraOptionSet
  Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
  Friend WithEvents TortenixEventSchedule1 As Tortenix.Dashboard.TortenixEventSchedule
  Friend WithEvents lblLedgerCode As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents cbxLedgerCode As Infragistics.Win.UltraWinGrid.UltraCombo
  Friend WithEvents chkAllowOnlineEnrolment As Infragistics.Win.UltraWinEditors.UltraCheckEditor
  Friend WithEvents chkDisplayOnline As Infragistics.Win.UltraWinEditors.UltraCheckEditor
  Friend WithEvents UltraTabPageControl10 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
  Friend WithEvents pbxPartner1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
  Friend WithEvents btnPartner1DeleteImage As Infragistics.Win.Misc.UltraButton
  Friend WithEvents btnPartner1AddImage As Infragistics.Win.Misc.UltraButton
  Friend WithEvents gbxPartner1 As Infragistics.Win.Misc.UltraGroupBox
  Friend WithEvents gbxPartner2 As Infragistics.Win.Misc.UltraGroupBox
  Friend WithEvents txtPartner2Dsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents pbxPartner2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
  Friend WithEvents btnPartner2AddImage As Infragistics.Win.Misc.UltraButton
  Friend WithEvents btnPartner2DeleteImage As Infragistics.Win.Misc.UltraButton
  Friend WithEvents txtPartner1Dsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents chkGroupBookings As Infragistics.Win.UltraWinEditors.UltraCheckEditor
  Friend WithEvents chkAdultAndChildBooking As Infragistics.Win.UltraWinEditors.UltraCheckEditor

  Private m_tblEvent As tblEvent
  Private m_tblParameterEvent As tblParameterEvent
  Private m_EventImageHasChanged As Boolean
  Private m_Partner1ImageHasChanged As Boolean
  Private m_Partner2ImageHasChanged As Boolean
End Class
