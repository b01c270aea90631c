' Designer-side part of a form deriving from frmBase. It releases the designer component container
' on dispose, and declares an end-date editor with a check box and an ActivityPlanAdded event. It
' also holds private state: owner details, academic year, plan and provision records, funding, a
' modified flag and Hashtable lookups.
Imports Infragistics.Win.UltraWinGrid
Imports Newtonsoft.Json
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Zendevio.Models

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmActivityPlan
  Inherits Tortenix.CoreV4.frmBase

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' Try/Finally makes the base Dispose run even if disposing the components throws.
    Try
      ' When disposing is False the call comes from finalization, so contained managed components
      ' are left alone.
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  Friend WithEvents dtpEndDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
  Friend WithEvents chkEndDate As Infragistics.Win.UltraWinEditors.UltraCheckEditor

  Event ActivityPlanAdded As ActivityPlanAddedEventHandler

#Region "Properties"

  Private m_ActivityType As Schedule.ActivityType
  Private m_ownerId As Guid
  Private m_ownerName As String
  Private m_ownerType As String
  Private m_ActivityRateChargeOverridable As Boolean

  Private m_AcademicYear As Integer
  Private m_tblActivityPlan As tblActivityPlan
  Private m_tblProvisionType As tblProvisionType
  Private m_funding As Guid
  Private m_Modified As Boolean

  Private m_tblActivityPlanList As List(Of tblActivityPlan)
  ''' <summary>
  ''' Hashtable keys and values are typed Object, so reads from these three tables need casts.
  ''' </summary>
  Private m_htDefaultSessions As Hashtable
  Private m_htDefaultMaxSessions As Hashtable
  Private htCalendarDate As Hashtable
  Private m_tblCourseModule As tblCourseModule

#End Region

End Class
