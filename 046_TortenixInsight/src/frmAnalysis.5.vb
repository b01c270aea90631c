' Routes toolbar tool keys for report viewing, printing, publishing, emailing and report design to
' whichever analysis document is active. Each handler returns True when it acted on the key and
' False otherwise, so the caller can tell whether the key belonged to that group. The target is
' reached through nested tab controls: the selected tab of tcAnalysis holds an AnalysisWorkspace
' or AnalysisTemplate as its first control. A workspace's tcWorkspace holds an
' AnalysisDataCollection, and that collection's tcDataCollection holds the AnalysisDocument.
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinDock

Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.CoreV4

Partial Public Class frmAnalysis
    Inherits Tortenix.CoreV4.frmBase

#Region "Report Tools"
    ''' <summary>
    ''' Every recognised key acts on GetCurrentAnalysisDocument and then calls SetReportMenuTools,
    ''' so the toolbar reflects the new display mode, zoom or page.
    ''' </summary>
    Private Function Tools_PageControl(ByVal ToolKey As String) As Boolean

        Select Case ToolKey
            Case "Continuous", "RangeofPages" 'Page Display
                ' The tool key string is passed on unchanged, so renaming a toolbar key changes
                ' the value this call receives; the same holds for SetMouseAction and SetZoom
                ' below.
                Me.GetCurrentAnalysisDocument.SetPageDisplayMode(ToolKey)
                Me.SetReportMenuTools()
                Return True

            Case "ZoomOut", "ZoomIn", "HandTool", "PageCapture", "ZoomDynamic" 'Mouse Action
                Me.GetCurrentAnalysisDocument.SetMouseAction(ToolKey)
                Me.SetReportMenuTools()
                Return True

            Case "PageWidth", "WholePage", "MarginWidth" 'Zoom
                Me.GetCurrentAnalysisDocument.SetZoom(ToolKey)
                Me.SetReportMenuTools()
                Return True

            ' ZoomBigger and ZoomSmall step the zoom directly, unlike ZoomIn and ZoomOut above,
            ' which only select a mouse action.
            Case "ZoomBigger"
                Me.GetCurrentAnalysisDocument.ZoomIn()
                Me.SetReportMenuTools()
                Return True

            Case "ZoomSmall"
                Me.GetCurrentAnalysisDocument.ZoomOut()
                Me.SetReportMenuTools()
                Return True

            Case "FirstPage"
                Me.GetCurrentAnalysisDocument.FirstPage()
                Me.SetReportMenuTools()
                Return True

            Case "LastPage"
                Me.GetCurrentAnalysisDocument.LastPage()
                Me.SetReportMenuTools()
                Return True

            Case "PreviousPage"
                Me.GetCurrentAnalysisDocument.PrevPage()
                Me.SetReportMenuTools()
                Return True

            Case "NextPage"
                Me.GetCurrentAnalysisDocument.NextPage()
                Me.SetReportMenuTools()
                Return True


        End Select

        ' Unrecognised keys change nothing and skip the menu refresh.
        Return False

    End Function
#End Region

#Region "Print"
    ''' <summary>
    ''' PageSetup, PrintPreview, PrintAllSections and PublishDocument cast without a type check, so
    ''' they need an AnalysisWorkspace in the selected top-level tab; any other control there raises
    ''' InvalidCastException.
    ''' </summary>
    Private Function Tools_Print(ByVal ToolKey As String) As Boolean

        Select Case ToolKey
            Case "PageSetup"
                Dim oWorkspace As AnalysisWorkspace
                Dim oDC As AnalysisDataCollection

                oWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
                oDC = CType(oWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)

                'Launch UI to configure pagesettings
                Dim psDialog As New PageSetupDialog
                ' The dialog edits the data collection's own page settings object.
                psDialog.PageSettings = oDC.GetPageSettings
                ' Printer settings are taken from those page settings, so the dialog shows the
                ' printer the pages already refer to.
                psDialog.PrinterSettings = psDialog.PageSettings.PrinterSettings

                Dim dlgResult As DialogResult = psDialog.ShowDialog()
                ' Only OK commits; on Cancel the collection's stored settings are left as they
                ' were.
                If dlgResult = Windows.Forms.DialogResult.OK Then
                    'Modify the pagesettingsCollection to store the changes on the DataboundDocument.
                    oDC.UpdatePageSettings(psDialog.PageSettings) 'Update the PageSettings Collection
                End If

                Return True

            Case "PrintPreview"
                Dim oWorkspace As AnalysisWorkspace
                Dim oDC As AnalysisDataCollection

                oWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
                oDC = CType(oWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)

                'Get the data ready to be printed, print preview to screen;
                oDC.PrintPreview()
                Return True

            Case "PrintSection"
                ' PrintSection is the only print branch that also works for a template, whose
                ' first control is the AnalysisDocument itself.
                If TypeOf Me.tcAnalysis.SelectedTab.TabPage.Controls(0) Is AnalysisWorkspace Then
                    Dim oWorkspace As AnalysisWorkspace
                    Dim oDC As AnalysisDataCollection

                    oWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
                    oDC = CType(oWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)

                    'Get the data ready to be printed, then send print directly to the printer (ie. Does not display on screen)
                    oDC.Print()
                Else
                    Dim oTemplate As AnalysisTemplate
                    Dim oAD As AnalysisDocument

                    oTemplate = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisTemplate)
                    oAD = CType(oTemplate.Controls(0), AnalysisDocument)
                    oAD.PrintSection()

                End If

                Return True

            Case "PrintAllSections"
                Dim oWorkspace As AnalysisWorkspace
                Dim oDC As AnalysisDataCollection

                oWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
                oDC = CType(oWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)

                'Get the data ready to be printed, then send print directly to the printer (ie. Does not display on screen)
                oDC.PrintAllSections()
                Return True

            Case "PublishDocument"
                Dim oWorkspace As AnalysisWorkspace
                Dim oDC As AnalysisDataCollection

                oWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
                oDC = CType(oWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)

                oDC.Publish()
                Return True

            ' The email branches get the document from GetCurrentAnalysisDocument instead of
            ' walking the tab hierarchy.
            Case "EmailSection"
                Dim oAD As AnalysisDocument
                oAD = Me.GetCurrentAnalysisDocument
                oAD.EmailSection()
                Return True

            Case "EmailAllSections"
                Dim oAD As AnalysisDocument
                oAD = Me.GetCurrentAnalysisDocument
                oAD.EmailAllSections()
                Return True


            Case Else
                Return False

        End Select

    End Function
#End Region

#Region "Design Tools"

    ''' <summary>
    ''' Forwards the tool event to the report designer, casting e to ToolEventArgs, only when a
    ''' designer can be the target. When no branch reaches a Return, the function gives back False,
    ''' the Boolean default.
    ''' </summary>
    Private Function Tools_Design(e As Object) As Boolean

        Dim bResult As Boolean
        'Process Design Tool
        Try

            ' The Tabs.Count test comes first and AndAlso short-circuits, so SelectedTab is never
            ' read while no tab is open.
            If Me.tcAnalysis.Tabs.Count <> 0 AndAlso TypeOf Me.tcAnalysis.SelectedTab.TabPage.Controls(0) Is AnalysisWorkspace Then
                Dim oWorkspace As AnalysisWorkspace
                Dim oDC As AnalysisDataCollection

                oWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
                oDC = CType(oWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)
                If TypeOf oDC.tcDataCollection.SelectedTab.TabPage.Controls(0) Is AnalysisDocument Then
                    Dim oAD As AnalysisDocument

                    oAD = DirectCast(oDC.tcDataCollection.SelectedTab.TabPage.Controls(0), AnalysisDocument)
                    ' A non-report document, or a report not showing its ReportDefinitionDesign
                    ' mode tab, falls through and yields False.
                    If oAD.TortenixDocument.TortenixDocumentType = ITortenixDocument.TortenixDocumentTypeEnum.Report Then
                        If oAD.tcMode.Tabs("ReportDefinitionDesign").Selected Then
                            bResult = oAD.ReportDesigner.ProcessMenuTool(DirectCast(e, ToolEventArgs))
                            Return bResult
                        End If
                    End If
                End If

            ElseIf Me.tcAnalysis.Tabs.Count <> 0 AndAlso TypeOf Me.tcAnalysis.SelectedTab.TabPage.Controls(0) Is AnalysisTemplate Then
                Dim oTemplate As AnalysisTemplate
                Dim oAD As AnalysisDocument

                oTemplate = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisTemplate)
                ' For a template, the event goes to the designer without checking document type or
                ' mode.
                oAD = DirectCast(oTemplate.Controls(0), AnalysisDocument)

                bResult = oAD.ReportDesigner.ProcessMenuTool(DirectCast(e, ToolEventArgs))
                Return bResult

            Else
                Return False
            End If

        Catch ex As Exception
            ' After the message, the function returns False, so a failed cast or designer error
            ' reads as an unhandled tool.
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Process Design Tool")
        End Try
    End Function

#End Region

End Class
