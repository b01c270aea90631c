' Hosts a ribbon-driven editor form for a chart setting. A caller passes a data source, a report
' design and a chart setting to Initialise, which stores them in the fields behind the read-only
' properties and clears the modified flag. The Modified property keeps the SaveAndClose ribbon
' tool's enabled state in step with that flag. The toolbar click handler sets DialogResult from
' the flag and the user's answer, then closes the form.
Imports System.Windows.Controls
Imports System.Windows.Media.Media3D
Imports Infragistics.Documents.Report
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars

Public Class frmChartSettingEditor

    Public ReadOnly Property Datasource As Object
        Get
            Return m_Datasource
        End Get
    End Property

    Public ReadOnly Property Design As InsightReportBase
        Get
            Return m_Design
        End Get
    End Property

    Public ReadOnly Property ChartSetting As Tortenix.Insight.Chart.ChartSetting
        Get
            Return m_ChartSetting
        End Get
    End Property

    Friend Enum NodeTypeEnum
        LocalField
        FormulaField
        DataField
        SummaryField
        TextField
    End Enum

#Region "Properties"

    Private Property Modified As Boolean
        Get
            Return m_Modified
        End Get
        Set

            m_Modified = Value

            ' Every assignment re-applies the SaveAndClose tool's enabled state, even when the
            ' value is unchanged, so that tool key must exist in tbManager whenever Modified is
            ' set.
            Select Case m_Modified
                Case True
                    tbManager.Tools("SaveAndClose").SharedProps.Enabled = True
                Case Else
                    tbManager.Tools("SaveAndClose").SharedProps.Enabled = False
            End Select
        End Set
    End Property

    Private m_Modified As Boolean
    Private m_Datasource As Object
    Private m_Design As InsightReportBase
    Private m_ChartSetting As Tortenix.Insight.Chart.ChartSetting

#End Region


#Region "Initialise"

    ''' <summary>
    ''' Call this before showing the form. Clearing Modified here also disables SaveAndClose through
    ''' the property setter.
    ''' </summary>
    Public Sub Initialise(ByVal Datasource As Object, ByVal Design As InsightReportBase, ByVal ChartSetting As Tortenix.Insight.Chart.ChartSetting)
        m_Datasource = Datasource
        m_Design = Design
        m_ChartSetting = ChartSetting

        Modified = False
    End Sub

    Private Sub frmFormulaEditor_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = Tortenix.CoreV4.StyleManager.LogoMenu()
        ' Load disables the tool directly and leaves m_Modified untouched, so the tool starts
        ' disabled whatever the flag holds.
        Me.tbManager.Tools("SaveAndClose").SharedProps.Enabled = False
    End Sub


#End Region

#Region "Toolbar Manager"

    Private Sub tbManager_ToolClick(sender As Object, e As ToolClickEventArgs) Handles tbManager.ToolClick

        Select Case e.Tool.Key
            Case "SaveandClose"
                '******************************************************************************************
                '*'*'*'*'*'* SAVE AND CLOSE
                '******************************************************************************************
                Modified = False
                DialogResult = Windows.Forms.DialogResult.OK
                Close()
            Case "Close"
                '******************************************************************************************
                '*'*'*'*'*'* FORM CLOSE
                '******************************************************************************************
                If Modified = True Then
                    ' Only a Yes answer marks the result OK. No or Cancel leave DialogResult as it
                    ' was before the form closes.
                    Dim Result As DialogResult = CoreV4.CoreFunctions.Prompt("Save Changes?", "Save Changes", MessageBoxButtons.YesNoCancel)
                    If Result = Windows.Forms.DialogResult.Yes Then DialogResult = Windows.Forms.DialogResult.OK

                Else
                    ' An unmodified form always closes with Cancel.
                    DialogResult = Windows.Forms.DialogResult.Cancel
                End If
                Close()
            Case Else

        End Select

    End Sub
#End Region


End Class
