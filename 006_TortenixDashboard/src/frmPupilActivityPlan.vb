' Declares the controls of the pupil activity plan form and the form-level state its methods
' share. The controls cover toolbars, a provision grid, lookup combos with paired check editors,
' payer and pupil fields, frequency radio buttons and a venue tab control. The fields hold the
' plan being edited, related tuition and venue lists, owner and pupil identity, debtor details and
' a change flag. Dispose releases the designer's component container before handing cleanup to the
' base form.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Tortenix.DataObject.Models
Imports Zendevio.DataProxy
Imports Zendevio.Repository
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinSchedule
Imports Tortenix.Core
Imports Tortenix.Manager.DataObject
Imports Tortenix.Manager.DataProxy
Imports Tortenix.Connector
Imports Tortenix.DataObject
Imports Tortenix.Insight
Imports Tortenix.IDataAccess
Imports Zendevio.Utility

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmPupilActivityPlan
    Inherits Tortenix.CoreV4.frmBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's Dispose still runs even if releasing the
        ' component container throws.
        Try
            ' When disposing is False, the call comes from finalization and managed components
            ' must not be touched. The container can also be Nothing if no component needing it
            ' was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base form's cleanup comes last so that its own resources outlive the components
            ' released above.
            MyBase.Dispose(disposing)
        End Try
    End Sub
    ''' <summary>
    ''' Declaring the controls WithEvents lets the form's handlers attach to their events through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents bsProvision As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' The toolbars manager works together with the four dock areas declared next, which host its
    ''' toolbars on each edge of the form.
    ''' </summary>
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmActivityPlan_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmActivityPlan_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmActivityPlan_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmActivityPlan_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents frmBase_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents dgProvision As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents pnlActivity As System.Windows.Forms.Panel
    Friend WithEvents rdoDaily As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMonthly As System.Windows.Forms.RadioButton
    Friend WithEvents rdoWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents rdoBiWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxActivity As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblProvisionType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProvisionType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents gbxFrequency As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel1 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents TortenixVenue1 As TortenixVenue
    Friend WithEvents pnlPayer As System.Windows.Forms.Panel
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtPayerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPayerAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnFindPupil As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtPupilAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TortenixCoachRoute1 As TortenixCoachRoute
    Friend WithEvents btnNewDirectDebit As Infragistics.Win.Misc.UltraButton
    ''' <summary>
    ''' Direct debit, tuition remission and subsidy each pair a combo with a check editor. Code that
    ''' reads one of these values has to consult both controls of the pair.
    ''' </summary>
    Friend WithEvents cbxDirectDebit As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkDirectDebit As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxTuitionRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkTuitionRemission As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxSubsidy As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkSubsidy As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblActivityRate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblAssessment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxAssessment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dtpStartDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblStartDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxSubject As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents BorderLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxVenue As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tcVenue As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cbxCentreRoom As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents ChkCentreRoom As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkAutoDiarise As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    ''' <summary>
    ''' Holds the activity type as a Schedule.ActivityType value. Being an Integer-backed enum, it
    ''' is zero until assigned.
    ''' </summary>
    Dim m_ActivityType As Schedule.ActivityType
    ''' <summary>
    ''' These lists stay Nothing until assigned, so code reading them must check for Nothing before
    ''' iterating.
    ''' </summary>
    Dim m_tblActivityPlanList As List(Of tblActivityPlan)
    Dim m_tblPupilTuitionList As List(Of tblPupilTuition)
    Dim m_tblDiaryVenueList As List(Of tblDiaryVenue)
    ''' <summary>
    ''' Guid fields default to Guid.Empty when unset, so an empty owner, pupil or debtor Guid means
    ''' no selection has been made yet.
    ''' </summary>
    Dim m_ownerId As Guid
    Dim m_ownerName As String
    Dim m_ownerType As String
    Dim m_ActivityRateChargeOverridable As Boolean
    Dim m_AcademicYear As Integer
    ''' <summary>
    ''' The plan record currently being edited. It works alongside m_Modified, which records whether
    ''' the record has unsaved changes.
    ''' </summary>
    Dim m_tblActivityPlan As tblActivityPlan
    Dim m_Modified As Boolean
    Dim m_tblProvisionType As tblProvisionType
    ''' <summary>
    ''' Hashtables store keys and values as Object, so every read must cast to the expected type. A
    ''' lookup of a missing key returns Nothing rather than throwing.
    ''' </summary>
    Dim m_htDefaultSessions As Hashtable
    Dim m_htDefaultMaxSessions As Hashtable
    Dim htCalendarDate As Hashtable
    ''' <summary>
    ''' The debtor record is kept alongside m_Debtor and m_PayerName below. These values need to be
    ''' kept in step when the payer changes.
    ''' </summary>
    Dim m_tblDebtor As tblDebtor
    Dim m_PupilId As Guid
    Dim m_PupilFirstName As String
    Dim m_PupilLastName As String
    Dim m_Debtor As Guid
    Dim m_PayerName As String
    ''' <summary>
    ''' Because the field is typed as System.Delegate, it must be cast to a concrete delegate type
    ''' or called through DynamicInvoke. It is Nothing until assigned, so it must be checked before
    ''' any call.
    ''' </summary>
    Dim m_dTuitionUpdated As System.Delegate

End Class
