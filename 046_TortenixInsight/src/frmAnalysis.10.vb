' Handles events raised by analysis data collections and their report designers for the analysis
' form. Designer events update the Undo/Redo and design tools and open context popups. Status bar
' handlers show mouse-over text, print progress and page changes. The data-read handler hands the
' grid's data, schema, and the workspace SQL and connection to each document tab, then runs the
' collection's InitialOperation. Handlers that change tools clear ProcessMenuTools and set it back
' afterwards, and the page handler does the same with SettingMenu before refreshing the report
' tools.
Option Explicit On
Option Strict On

Imports Infragistics.Win
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmAnalysis
    Inherits CoreV4.frmBase

#Region " Private Variables "

#End Region

#Region " Menu & Tools Events "

    ''' <summary>
    ''' Report tools are refreshed first, and then Undo and Redo visibility is set from the
    ''' designer's undo position. Sender must be an AnalysisDocument, because any other type makes
    ''' the cast throw.
    ''' </summary>
    Private Sub AnalysisDataCollection_DefinitionDesignModified(ByVal Sender As Object, ByVal e As System.EventArgs)
        SetReportMenuTools()

        With CType(Sender, AnalysisDocument).ReportDesigner
            ' Undo shows only when UndoPosition is above 1, so position 1 counts as nothing to
            ' undo. For example, position 3 in a list of 3 shows Undo but hides Redo.
            If .UndoPosition > 1 Then
                tbManager.Tools("Undo").SharedProps.Visible = True
            Else
                tbManager.Tools("Undo").SharedProps.Visible = False
            End If
            ' Redo shows while the position is below the list count. Position 2 of 5 shows it,
            ' while position 5 of 5 hides it.
            If .UndoPosition < .UndoList.Count Then
                tbManager.Tools("Redo").SharedProps.Visible = True
            Else
                tbManager.Tools("Redo").SharedProps.Visible = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' An empty selection does nothing, so the tools keep whatever state the previous selection
    ''' left.
    ''' </summary>
    Private Sub AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementSelected_EventArgs)
        If e.SelectedObjects.Count = 0 Then
        Else
            Try
                ' The Finally block restores ProcessMenuTools even when one of the enable calls
                ' throws.
                ProcessMenuTools = False
                ' Every design tool is disabled first, so only the set enabled below for the
                ' selection's common type stays available.
                DisableDesignTools(CType(Sender, ReportDesigner))

                ' The common class type picks the tool family. For display objects, the common
                ' display-object type then narrows it to shape, field or image tools, and
                ' unmatched display types get only the general display-object tools.
                If e.SelectedObjectsCommonClassType Is GetType(ReportDesignControls.DesignUIDisplayObject) Then
                    EnableDisplayObjectTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    If e.SelectedObjectsCommonDisplayObjectType Is GetType(LineShape) Then
                        EnableShapeTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    ElseIf e.SelectedObjectsCommonDisplayObjectType Is GetType(BasicShape) Then
                        EnableShapeTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    ElseIf e.SelectedObjectsCommonDisplayObjectType Is GetType(DataField) Then
                        EnableFieldTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    ElseIf e.SelectedObjectsCommonDisplayObjectType Is GetType(SummaryField) Then
                        EnableFieldTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    ElseIf e.SelectedObjectsCommonDisplayObjectType Is GetType(TextField) Then
                        EnableFieldTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    ElseIf e.SelectedObjectsCommonDisplayObjectType Is GetType(SpecialField) Then
                        EnableFieldTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    ElseIf e.SelectedObjectsCommonDisplayObjectType Is GetType(LocalField) Then
                        EnableFieldTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    ElseIf e.SelectedObjectsCommonDisplayObjectType Is GetType(FormulaField) Then
                        EnableFieldTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    ElseIf e.SelectedObjectsCommonDisplayObjectType Is GetType(BaseField) Then
                        EnableFieldTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    ElseIf e.SelectedObjectsCommonDisplayObjectType Is GetType(DataField) Then
                        EnableFieldTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    ElseIf e.SelectedObjectsCommonDisplayObjectType Is GetType(ImageDisplay) Then
                        EnableImageTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    ElseIf e.SelectedObjectsCommonDisplayObjectType Is GetType(BaseImage) Then
                        EnableImageTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    ElseIf e.SelectedObjectsCommonDisplayObjectType.BaseType Is GetType(BasicFormControl) Then
                        EnableFieldTools(CType(Sender, ReportDesigner), e.SelectedObjects)
                    End If

                ElseIf e.SelectedObjectsCommonClassType Is GetType(ReportDesignControls.DesignUISubArea) Then
                    EnableSubAreaTools(CType(Sender, ReportDesigner), e.SelectedObjects)

                ElseIf e.SelectedObjectsCommonClassType Is GetType(ReportDesignControls.DesignUIArea) Then
                    EnableAreaTools(CType(Sender, ReportDesigner), e.SelectedObjects)

                ElseIf e.SelectedObjectsCommonClassType Is GetType(ReportDesignControls.DesignUIBand) Then
                    EnableBandTools(CType(Sender, ReportDesigner), e.SelectedObjects)

                Else
                    ' Any selection that is not a display object, sub-area, area or band falls
                    ' through to the report element tools.
                    EnableReportElementTools(CType(Sender, ReportDesigner), e.SelectedObjects)

                End If

                ' When the selection comes with no mouse arguments, no popup is shown. On a right
                ' click, display objects get the field popup and sub-areas get the sub-area popup.
                ' Areas, bands and other elements get none.
                If e.MouseButtonEventArgs Is Nothing Then
                Else
                    If e.MouseButtonEventArgs.ChangedButton = System.Windows.Input.MouseButton.Right Then
                        If e.SelectedObjectsCommonClassType Is GetType(ReportDesignControls.DesignUIDisplayObject) Then
                            CType(tbManager.Tools("FieldPopup"), PopupMenuTool).ShowPopup()
                        ElseIf e.SelectedObjectsCommonClassType Is GetType(ReportDesignControls.DesignUISubArea) Then
                            CType(tbManager.Tools("SubAreaPopup"), PopupMenuTool).ShowPopup()
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Errors are reported with the handler's name as the caption, and the selection's
                ' tool changes made before the failure are kept.
                CoreFunctions.ShowErrorMessage(CoreFunctions.GetCompleteErrorText(ex), "AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged")
            Finally
                ProcessMenuTools = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Right clicks on local field, formula field and image toolbox items open their context
    ''' popups. Other buttons and other item types only toggle ProcessMenuTools or do nothing.
    ''' </summary>
    Private Sub AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected(ByVal Sender As Object, ByVal e As DesignUIToolBoxItemSelected_EventArgs)
        Try
            If e.DragElementType = ReportTypes.DragElementTypeEnum.LocalField Then
                ProcessMenuTools = False
                If e.MouseEventArgs.Button = Windows.Forms.MouseButtons.Right Then
                    ' An empty DragElementName hides Rename, Delete and Edit, leaving only the
                    ' popup's other tools. A named field shows all three.
                    If e.DragElementName = "" Then
                        CType(Me.tbManager.Tools("LocalFieldsPopup"), PopupMenuTool).Tools("RenameLocalField").InstanceProps.Visible = DefaultableBoolean.[False]
                        CType(Me.tbManager.Tools("LocalFieldsPopup"), PopupMenuTool).Tools("DeleteLocalField").InstanceProps.Visible = DefaultableBoolean.[False]
                        CType(Me.tbManager.Tools("LocalFieldsPopup"), PopupMenuTool).Tools("EditLocalField").InstanceProps.Visible = DefaultableBoolean.[False]
                    Else
                        CType(Me.tbManager.Tools("LocalFieldsPopup"), PopupMenuTool).Tools("RenameLocalField").InstanceProps.Visible = DefaultableBoolean.[True]
                        CType(Me.tbManager.Tools("LocalFieldsPopup"), PopupMenuTool).Tools("DeleteLocalField").InstanceProps.Visible = DefaultableBoolean.[True]
                        CType(Me.tbManager.Tools("LocalFieldsPopup"), PopupMenuTool).Tools("EditLocalField").InstanceProps.Visible = DefaultableBoolean.[True]
                    End If
                    CType(Me.tbManager.Tools("LocalFieldsPopup"), PopupMenuTool).ShowPopup()
                End If
                ProcessMenuTools = True
            ElseIf e.DragElementType = ReportTypes.DragElementTypeEnum.FormulaField Then
                ProcessMenuTools = False
                If e.MouseEventArgs.Button = Windows.Forms.MouseButtons.Right Then
                    ' This follows the same rule as local fields: with no formula name, the
                    ' item-specific Rename, Delete and Edit tools are hidden.
                    If e.DragElementName = "" Then
                        CType(Me.tbManager.Tools("FormulaFieldsPopup"), PopupMenuTool).Tools("RenameFormulaField").InstanceProps.Visible = DefaultableBoolean.[False]
                        CType(Me.tbManager.Tools("FormulaFieldsPopup"), PopupMenuTool).Tools("DeleteFormulaField").InstanceProps.Visible = DefaultableBoolean.[False]
                        CType(Me.tbManager.Tools("FormulaFieldsPopup"), PopupMenuTool).Tools("EditFormulaField").InstanceProps.Visible = DefaultableBoolean.[False]
                    Else
                        CType(Me.tbManager.Tools("FormulaFieldsPopup"), PopupMenuTool).Tools("RenameFormulaField").InstanceProps.Visible = DefaultableBoolean.[True]
                        CType(Me.tbManager.Tools("FormulaFieldsPopup"), PopupMenuTool).Tools("DeleteFormulaField").InstanceProps.Visible = DefaultableBoolean.[True]
                        CType(Me.tbManager.Tools("FormulaFieldsPopup"), PopupMenuTool).Tools("EditFormulaField").InstanceProps.Visible = DefaultableBoolean.[True]
                    End If
                    CType(Me.tbManager.Tools("FormulaFieldsPopup"), PopupMenuTool).ShowPopup()
                End If
                ProcessMenuTools = True
            ElseIf e.DragElementType = ReportTypes.DragElementTypeEnum.Image Then
                ProcessMenuTools = False
                If e.MouseEventArgs.Button = Windows.Forms.MouseButtons.Right Then
                    ' Image items have no name check, so the image popup always opens unchanged on
                    ' a right click.
                    CType(Me.tbManager.Tools("ImagePopup"), PopupMenuTool).ShowPopup()
                End If
                ProcessMenuTools = True
            End If
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(CoreFunctions.GetCompleteErrorText(ex), "AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected")
        End Try
    End Sub

    Private Sub AnalysisDataCollection_DefinitionDesignUIElementMouseOver(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementMouseOver_EventArgs)
        Try
            ' The description under the pointer goes into the Info panel, and any failure is
            ' silently ignored.
            StatusBar.Panels("Info").Text = e.MouseOverDescription

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' This runs when a collection finishes reading data. On success it distributes the data, runs
    ''' the initial operation and shows the form. On failure it shows the form and reports why. In
    ''' both cases it finishes by refreshing the selected document and hiding the console progress
    ''' bar.
    ''' </summary>
    Private Sub AnalysisDataCollection_DataRead(ByVal Sender As Object, ByVal e As ReadReportData_EventArgs)
        Dim MailMergeForm As frmWordMailMerge
        Dim DataCollection As AnalysisDataCollection
        Dim Workspace As AnalysisWorkspace

        LoadingCircle.Active = False

        DataCollection = CType(Sender, AnalysisDataCollection)
        With DataCollection
            If e.Success Then
                StatusBar.Panels("Process").Text = "Completed"
                ' The grid caption gets the row count appended. For example, a collection named
                ' Customers with 120 rows reads "Customers (120 records)".
                CType(.dgAnalysis, Control).Text = .Name & " (" & CType(.dgAnalysis, UltraGridBase).Rows.Count & " records)"

                'Process Data Collection TabControls
                Workspace = .ParentWorkspace
                With Workspace
                    'Set Data Collection Data Sources
                    For Each DataTab As UltraTab In DataCollection.tcDataCollection.Tabs
                        ' Only tabs whose first control is an AnalysisDocument receive the grid's
                        ' data source and schema. Report documents get the workspace SQL and
                        ' connection only when their design is a report, while label documents
                        ' always get them.
                        If TypeOf DataTab.TabPage.Controls(0) Is AnalysisDocument Then
                            With CType(DataTab.TabPage.Controls(0), AnalysisDocument)
                                .DataSource = CType(DataCollection.dgAnalysis, UltraGridBase).DataSource
                                .dsSchemaInfo = DataCollection.dsSchemaInfo

                                'Set Document's SQL Details
                                If TypeOf .TortenixDocument Is ReportDocument Then
                                    If CType(.TortenixDocument, ReportDocument).Design.isReport = True Then
                                        CType(.TortenixDocument, ReportDocument).Design.asReport.SQL = Workspace.SQL
                                        CType(.TortenixDocument, ReportDocument).Design.asReport.Connection = Workspace.Connection
                                    End If
                                ElseIf TypeOf .TortenixDocument Is LabelDocument Then
                                    CType(.TortenixDocument, LabelDocument).LabelDesign.SQL = Workspace.SQL
                                    CType(.TortenixDocument, LabelDocument).LabelDesign.Connection = Workspace.Connection
                                End If
                            End With
                        End If
                    Next

                    ' This reassigns DataCollection to the workspace's selected collection, which
                    ' need not be the sender. The outer With still refers to the sender, but the
                    ' nested block and the refresh check after the outer With use this reassigned
                    ' collection.
                    DataCollection = CType(.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)
                    With DataCollection

                        ' InitialOperation decides what is produced from the newly read data.
                        ' Values not listed here produce nothing.
                        Select Case .InitialOperation
                            Case TortenixInsightOptionEnum.Emails
                                'Create New Email Document
                                .NewEmails()

                            Case TortenixInsightOptionEnum.SMS
                                'Create New SMS Document
                                .NewSMS()

                            Case TortenixInsightOptionEnum.Labels
                                'Create New Labels Document
                                If .ProduceLabels("") Then
                                    SetReportMenuTools()
                                Else
                                    ' When labels cannot be produced and CloseInsightOnFail is
                                    ' set, the form closes and the method returns early. That
                                    ' early return skips the document refresh and the console
                                    ' progress bar cleanup at the end.
                                    If .CloseInsightOnFail Then
                                        Me.Close()
                                        Exit Sub
                                    End If
                                End If

                            Case TortenixInsightOptionEnum.Letters
                                'Create New Letters Document
                                .ProduceLetters("")
                                SetReportMenuTools()

                            Case TortenixInsightOptionEnum.MailMerge
                                'Open Word
                                MailMergeForm = New frmWordMailMerge
                                ' The merge uses the first table of a DataSet or the table under a
                                ' DataView. Any other data source type opens no Word form.
                                ' CommunicationList must hold at least one entry for the index to
                                ' succeed.
                                If TypeOf (.dgAnalysis.DataSource) Is DataSet Then
                                    MailMergeForm.Display(.CommunicationList(0), CType(.dgAnalysis.DataSource, DataSet).Tables(0), Nothing)
                                ElseIf TypeOf (.dgAnalysis.DataSource) Is DataView Then
                                    MailMergeForm.Display(.CommunicationList(0), CType(.dgAnalysis.DataSource, DataView).Table, Nothing)
                                End If

                            Case TortenixInsightOptionEnum.Reports
                                'Create New Report Document
                                Dim aDoc As AnalysisDocument = .DefineReport()
                                If aDoc IsNot Nothing Then
                                    aDoc.Display()
                                    If aDoc IsNot Nothing Then
                                        SetReportMenuTools()

                                        ' The navigation pane is shown only for documents built
                                        ' from individual sections.
                                        If aDoc.IndividualSections Then
                                            aDoc.ShowNavigation = True
                                        Else
                                            aDoc.ShowNavigation = False
                                        End If
                                    End If
                                End If


                            Case TortenixInsightOptionEnum.Other
                                'Buttons Read
                                Select Case .DynamicMenuItem.DynamicMenuType
                                    ' The SMS menu type runs a Word letter merge with the template
                                    ' named by DocumentName, an empty base template, the item's
                                    ' communication info and the workspace's extended properties.
                                    Case Tortenix.CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.SMS
                                        Dim MargeDoc As Tortenix.CoreV4.ManageWord
                                        MargeDoc = New ManageWord
                                        If TypeOf (.dgAnalysis.DataSource) Is DataSet Then
                                            MargeDoc.DataSource = CType(.dgAnalysis.DataSource, DataSet).Tables(0)
                                        ElseIf TypeOf (.dgAnalysis.DataSource) Is DataView Then
                                            MargeDoc.DataSource = CType(.dgAnalysis.DataSource, DataView).Table
                                        End If

                                        MargeDoc.TemplateLocation = .DynamicMenuItem.DocumentName
                                        MargeDoc.BaseTemplateLocation = ""
                                        MargeDoc.ComInfo = .DynamicMenuItem.CommunicationInfo
                                        MargeDoc.ExtendedProperties = Workspace.ExtendedProperties
                                        MargeDoc.MergeLetter()

                                    ' Grouped and combined letters and labels are both built from
                                    ' the menu item's stored document stream and name, and then
                                    ' the report tools are refreshed.
                                    Case Tortenix.CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.GroupedLetter, Tortenix.CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.CombinedLetter
                                        .ProduceLetters(.DynamicMenuItem.DocumentStream, .DynamicMenuItem.DocumentName)
                                        SetReportMenuTools()

                                    Case Tortenix.CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.GroupedLabels, Tortenix.CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.CombinedLabels
                                        'Create New Labels Document
                                        .ProduceLabels(.DynamicMenuItem.DocumentStream, .DynamicMenuItem.DocumentName)
                                        SetReportMenuTools()
                                End Select
                        End Select
                    End With

                End With
                ' On success, the form is shown only after the initial operation has run.
                Me.Show()
            Else
                Me.Show()
                ' An empty ErrorMessage is treated as a user abort, so only the status changes.
                ' Otherwise the error text is shown in a dialog.
                If e.ErrorMessage = "" Then
                    StatusBar.Panels("Process").Text = "Data Read Aborted"
                Else
                    StatusBar.Panels("Process").Text = "Completed with Errors"
                    CoreFunctions.ShowErrorMessage(e.ErrorMessage, "Data Read")
                End If
            End If
        End With

        ' If the chosen collection's selected tab holds a document flagged RefreshRequired, that
        ' document is redisplayed and the tools and navigation pane follow it. The tab page must
        ' contain at least one control.
        If TypeOf DataCollection.tcDataCollection.SelectedTab.TabPage.Controls(0) Is AnalysisDocument Then
            With CType(DataCollection.tcDataCollection.SelectedTab.TabPage.Controls(0), AnalysisDocument)
                If .RefreshRequired = True Then

                    .Display()

                    SetReportMenuTools()

                    If .IndividualSections Then
                        .ShowNavigation = True
                    Else
                        .ShowNavigation = False
                    End If
                End If
            End With
        End If

        ' The console's progress bar is reset to 1 and hidden, and the loading circle is turned
        ' off again.
        AnalysisBase.Console.StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = 1
        AnalysisBase.Console.StatusBar.Panels("ProgressBar").Visible = False
        LoadingCircle.Active = False
    End Sub

    ''' <summary>
    ''' Print progress is shown in the status bar, with the Process panel carrying the print name
    ''' and the Info panel hidden.
    ''' </summary>
    Private Sub AnalysisDataCollection_PrintProgress(ByVal Sender As Object, ByVal e As PrintDocument_EventArgs)
        Try
            StatusBar.Panels("Process").Visible = True
            StatusBar.Panels("ProgressBar").Visible = True
            StatusBar.Panels("Info").Visible = False

            StatusBar.Panels("Process").Text = e.DocumentPrintName
            StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = e.DocumentProgress

            ' A progress of 0 is taken as idle, so the bar is hidden and the circle stops. Any
            ' other value keeps the bar visible and the circle spinning.
            If e.DocumentProgress = 0 Then
                LoadingCircle.Active = False
                StatusBar.Panels("ProgressBar").Visible = False
            Else
                LoadingCircle.Active = True
            End If
            ' DoEvents processes pending window messages so the status bar changes are painted
            ' while printing continues. Any exception in this handler is ignored.
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The sender is ignored. The document is found through the selected tabs, from the analysis
    ''' tab to the workspace, then the collection, then the document.
    ''' </summary>
    Private Sub AnalysisDataCollection_CurrentPageChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' SettingMenu stays True while the PageNo tool value is written. It is cleared, and the
        ' report tools refreshed, even when the lookup throws, because the exception is swallowed.
        SettingMenu = True
        Try
            With CType(tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
                With CType(.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)
                    If TypeOf .tcDataCollection.SelectedTab.TabPage.Controls(0) Is AnalysisDocument Then
                        With CType(.tcDataCollection.SelectedTab.TabPage.Controls(0), AnalysisDocument)

                            ' The PageNo tool and the Process panel both show the document's
                            ' current page. For example, page 4 displays "Page 4".
                            CType(tbManager.Tools("PageNo"), MaskedEditTool).Value = .CurrentPage

                            StatusBar.Panels("Process").Visible = True
                            StatusBar.Panels("ProgressBar").Visible = False
                            StatusBar.Panels("Info").Visible = False

                            StatusBar.Panels("Process").Text = "Page " & CStr(.CurrentPage())

                            LoadingCircle.Active = False
                        End With
                    End If
                End With
            End With

        Catch ex As Exception

        End Try
        SettingMenu = False
        SetReportMenuTools()
    End Sub
#End Region

End Class
