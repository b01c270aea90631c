Imports Tortenix.DataObject
Imports System.ServiceModel
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.Manager.OracleDataAccess
Imports System.ComponentModel
Imports Tortenix.ManagerCommon
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TortenixResourceRequirement
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' A False disposing means the call came from the finalizer, where other managed
            ' objects must not be touched. Components stays Nothing when the designer adds nothing
            ' that needs disposal.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal sits in Finally so it still runs when disposing the component
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with Handles on these fields receive their events.
    ''' Assigning a new instance to a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents BSResourceRequirement As System.Windows.Forms.BindingSource
    Friend WithEvents dgResourceAssignment As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxResourceType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents SplitResourceRequirement As System.Windows.Forms.SplitContainer
    Friend WithEvents dgResourceRequirement As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents dgResourceHireLoanBillingPeriod As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents tbMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _TortenixResourceRequirement_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixResourceRequirement_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixResourceRequirement_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixResourceRequirement_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents splitBillingPeriods As System.Windows.Forms.SplitContainer
    Friend WithEvents cbxRemission As Infragistics.Win.UltraWinGrid.UltraCombo

    ' Basic tblResourceHireLoan record to be bound directly to control elements.
    Private m_tblResourceHireLoan As Tortenix.DataObject.Models.tblResourceHireLoan

    ' Used to update inherited toolbar items
    Private m_ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

    Private dtoBillingPeriodLookupList As List(Of Tortenix.DataObject.dtoBillingPeriodLookup)

    Public Event Modified As ModifiedEventHandler

    ' Manage mode changes (new or existing)
    Public Event DisplayModeChanged As DisplayModeChangedEventHandler

    Public Event LastReturnDueTextChanged As LastReturnDueTextChangedEventHandler

    ' Flag to indicate if we are dealing with a new hire,
    ' either from a dummy resource or a new allocation, loan or permanent hire.
    ' Controls required resource selection and date range.
    Private IsNewHire As Boolean
    Private m_ResourcesMadeNonAvailableInMemoryList As List(Of Guid)

    ''' <summary>
    ''' Dim at class level declares a Private field.
    ''' </summary>
    Dim listResourceType As List(Of Tortenix.DataObject.dtoResourceTypeLookup)

    Private m_IsMultiResourceHire As Boolean

    Private m_LastReturnDueText As String

End Class
