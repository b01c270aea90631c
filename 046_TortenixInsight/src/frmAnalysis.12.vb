' Partial form code that drives the ribbon and the analysis tabs. The Enable*Tools methods show or
' hide design tools based on what kind of report object is selected. BuildDefinitionMenu and
' LoadMenuFromDefinitions rebuild a popup menu from a folder tree of definition files under
' CommonApplicationData. CreateTemplate and AddTemplate place a new or file-loaded
' AnalysisTemplate on its own tab and wire its document's design events to this form's handlers. A
' size-change handler forces the current document's split container to lay out again.
Imports System.Data.SqlClient
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmAnalysis
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Shows the report design tab and hides object design. Paste tools appear for any non-empty
    ''' selection, and sub-area editing tools appear only when exactly one sub-area is selected.
    ''' This method only turns tools on, so any tool not shown here must already have been hidden by
    ''' the caller.
    ''' </summary>
    Private Sub EnableSubAreaTools(ReportDesigner As ReportDesigner, SelectedObjects As List(Of ReportDesignControls.DesignUIBase))

        Me.tbManager.Ribbon.Tabs("ObjectDesign").Visible = False
        Me.tbManager.Ribbon.SelectedTab = Me.tbManager.Ribbon.Tabs("ReportDesign")

        If SelectedObjects.Count <> 0 Then
            Me.tbManager.Tools("Paste").SharedProps.Visible = True
            Me.tbManager.Tools("FormatPaste").SharedProps.Visible = True
        End If

        If SelectedObjects.Count = 1 AndAlso TypeOf SelectedObjects(0) Is ReportDesignControls.DesignUISubArea Then
            Me.tbManager.Tools("InsertText").SharedProps.Visible = True
            Me.tbManager.Tools("SubAreaRemove").SharedProps.Visible = True
            Me.tbManager.Tools("SubAreaAdd").SharedProps.Visible = True
        End If

        Me.tbManager.Tools("Visible").SharedProps.Visible = True
        ' The button's checked state is the opposite of the visibility value that ReportDesigner
        ' computes for the whole selection. Its caption also comes from ReportDesigner, so both
        ' stay in step with the selection.
        CType(Me.tbManager.Tools("Visible"), StateButtonTool).Checked = Not ReportDesigner.GetVisibleValue(SelectedObjects)
        Me.tbManager.Tools("Visible").SharedProps.Caption = ReportDesigner.GetVisibleText(SelectedObjects)

    End Sub
    ''' <summary>
    ''' Bands and report elements have no object design tab and no Visible toggle, so both are
    ''' hidden.
    ''' </summary>
    Private Sub EnableBandTools(ReportDesigner As ReportDesigner, SelectedObjects As List(Of ReportDesignControls.DesignUIBase))

        Me.tbManager.Ribbon.Tabs("ObjectDesign").Visible = False
        Me.tbManager.Tools("Visible").SharedProps.Visible = False

    End Sub
    Private Sub EnableReportElementTools(ReportDesigner As ReportDesigner, SelectedObjects As List(Of ReportDesignControls.DesignUIBase))


        Me.tbManager.Ribbon.Tabs("ObjectDesign").Visible = False
        Me.tbManager.Tools("Visible").SharedProps.Visible = False

    End Sub

    Private Function CheckLicence() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' Event handler signatures in the usual (sender, e) form, one for each event-args type.
    ''' </summary>
    Delegate Sub ProcessReportObjectEventHandler(sender As Object, e As ProcessReportObject_EventArgs)
    Delegate Sub InsightGetPublishDataEventHandler(sender As Object, e As InsightGetPublishData_EventArgs)
    Delegate Sub ProgressEventHandler(sender As Object, e As ProgressReport_EventArgs)

    ''' <summary>
    ''' Any value other than "SavedDefinitions" is treated as the query menu, both for the ribbon
    ''' group (File rather than Documents) and for the folder name.
    ''' </summary>
    Private Sub BuildDefinitionMenu(ByVal DefinitionType As String)

        Dim menuDefinition As PopupMenuTool = Nothing

        If DefinitionType = "SavedDefinitions" Then
            menuDefinition = CType(Me.tbManager.Tools("DefDocumentMenu"), PopupMenuTool)
            ' The menu is taken off the ribbon group before it is rebuilt. It goes back on only if
            ' the folder yields at least one tool, so a missing or empty folder leaves no menu
            ' showing.
            If Me.tbManager.Ribbon.Tabs("Home").Groups("Documents").Tools.Exists("DefDocumentMenu") Then
                Me.tbManager.Ribbon.Tabs("Home").Groups("Documents").Tools.Remove(menuDefinition)
            End If
        Else
            menuDefinition = CType(Me.tbManager.Tools("DefQueryMenu"), PopupMenuTool)
            If Me.tbManager.Ribbon.Tabs("Home").Groups("File").Tools.Exists("DefQueryMenu") Then
                Me.tbManager.Ribbon.Tabs("Home").Groups("File").Tools.Remove(menuDefinition)
            End If

        End If
        ' Clearing the menu's instance list stops a rebuild from adding the same entries twice.
        ' The tool objects themselves stay in tbManager.Tools and are reused by key.
        menuDefinition.Tools.Clear()

        menuDefinition.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large
        menuDefinition.InstanceProps.IsFirstInGroup = True

        Dim path As String

        ' Stand-alone mode uses a fixed folder name. For example, with DefinitionType
        ' "SavedDefinitions": CommonApplicationData\Tortenix\Tortenix.Insight\SavedDefinitions\.
        If Not AnalysisBase.StandAloneMode Then
            path = _
               System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & _
                 "\Tortenix\" & Common.Product.Key & "\" & DefinitionType & "\"
        Else
            path = _
               System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & _
                 "\Tortenix\Tortenix.Insight\" & DefinitionType & "\"
        End If

        Dim dirInfo As New IO.DirectoryInfo(path)

        If dirInfo.Exists Then
            LoadMenuFromDefinitions(DefinitionType, dirInfo, menuDefinition)

            ' Count is converted implicitly to Boolean, so any non-zero count is True.
            If menuDefinition.Tools.Count Then
                If DefinitionType = "SavedDefinitions" Then
                    Me.tbManager.Ribbon.Tabs("Home").Groups("Documents").Tools.AddTool("DefDocumentMenu")
                Else
                    Me.tbManager.Ribbon.Tabs("Home").Groups("File").Tools.AddTool("DefQueryMenu")
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Walks the folder recursively. It adds a submenu for each subfolder first, then a button for
    ''' each file, so folders are listed above files at every level.
    ''' </summary>
    Private Sub LoadMenuFromDefinitions(ByVal DefinitionType As String, ByVal ParentDirInfo As IO.DirectoryInfo, ByVal ParentMenuTool As PopupMenuTool)

        Dim btnMnuDefinition As ButtonTool

        For Each subDirInfo As System.IO.DirectoryInfo In ParentDirInfo.GetDirectories

            ' A child key is its parent key plus "/" and the folder name, for example
            ' "DefDocumentMenu/Sales". Keys stay unique across the whole tree because
            ' tbManager.Tools needs unique keys.
            Dim key As String = ParentMenuTool.Key & "/" & subDirInfo.Name
            Dim menuFileItem As PopupMenuTool

            ' A submenu that already exists from an earlier build is reused and emptied rather
            ' than added again, because adding a duplicate key to tbManager.Tools would fail.
            If Me.tbManager.Tools.Exists(key) Then
                menuFileItem = CType(Me.tbManager.Tools(key), PopupMenuTool)
                menuFileItem.Tools.Clear()
            Else
                menuFileItem = New PopupMenuTool(key)
                Me.tbManager.Tools.Add(menuFileItem)
            End If

            menuFileItem.SharedProps.Caption = subDirInfo.Name
            menuFileItem.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Open16

            ParentMenuTool.Tools.AddTool(menuFileItem.Key)

            ' Filling the submenu after it is attached means deeper folders are handled
            ' depth-first, with each folder keyed under its parent.
            LoadMenuFromDefinitions(DefinitionType, subDirInfo, menuFileItem)

        Next

        If DefinitionType = "SavedDefinitions" Then
            For Each fileInfo As System.IO.FileInfo In ParentDirInfo.GetFiles
                ' File keys use "//" so they cannot clash with a subfolder key of the same name.
                ' For example, file "a.rptx" inside Sales becomes "DefDocumentMenu/Sales//a.rptx".
                Dim key As String = ParentMenuTool.Key & "//" & fileInfo.Name
                If Me.tbManager.Tools.Exists(key) Then
                    btnMnuDefinition = CType(Me.tbManager.Tools(key), ButtonTool)
                Else
                    btnMnuDefinition = New ButtonTool(key)
                    Me.tbManager.Tools.Add(btnMnuDefinition)
                End If

                ParentMenuTool.Tools.AddTool(btnMnuDefinition.Key)
                btnMnuDefinition.SharedProps.Caption = fileInfo.Name
                ' The file's full path is stored in the shared Tag, so the button carries the file
                ' it stands for.
                CType(btnMnuDefinition.SharedProps, SubObjectBase).Tag = fileInfo.FullName
                ' The extension is compared in lower case, so ".RPTX" gets the same icon. Unknown
                ' extensions still get a button, just without an image.
                Select Case fileInfo.Extension.ToLower
                    Case ".lblx"
                        btnMnuDefinition.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Labels16
                    Case ".rptx"
                        btnMnuDefinition.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Print16
                    Case ".ltrx"
                        btnMnuDefinition.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.OverdueLetter16
                End Select
            Next
        Else

            For Each fileInfo As System.IO.FileInfo In ParentDirInfo.GetFiles
                Dim key As String = ParentMenuTool.Key & "//" & fileInfo.Name
                If Me.tbManager.Tools.Exists(key) Then
                    btnMnuDefinition = CType(Me.tbManager.Tools(key), ButtonTool)
                Else
                    btnMnuDefinition = New ButtonTool(key)
                    Me.tbManager.Tools.Add(btnMnuDefinition)
                End If

                ParentMenuTool.Tools.AddTool(btnMnuDefinition.Key)
                btnMnuDefinition.SharedProps.Caption = fileInfo.Name
                CType(btnMnuDefinition.SharedProps, SubObjectBase).Tag = fileInfo.FullName

                ' In the query menu only ".defx" gets an icon. Every other file still appears as a
                ' plain button.
                Select Case fileInfo.Extension.ToLower
                    Case ".defx"
                        btnMnuDefinition.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Workspace16
                    Case Else

                End Select

            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds an empty template on a new, selected tab titled Title and returns it. The tab's Tag
    ''' holds the template, so code that starts from a tab can reach its template.
    ''' </summary>
    Private Function CreateTemplate(ByVal Title As String) As AnalysisTemplate

        Dim dsNewTemplate As AnalysisTemplate
        Dim tabNewTab As UltraTab
        Dim pgcNewPage As UltraTabPageControl

        dsNewTemplate = New AnalysisTemplate
        tabNewTab = New UltraTab
        pgcNewPage = New UltraTabPageControl

        ' BeginInit and SuspendLayout hold back layout while the page, tab and template are put
        ' together. The matching EndInit and ResumeLayout come before the template is initialised.
        CType(Me.tcAnalysis, ISupportInitialize).BeginInit()
        Me.tcAnalysis.SuspendLayout()
        Me.tcAnalysis.Controls.Add(pgcNewPage)



        tabNewTab.TabPage = pgcNewPage
        tabNewTab.Text = Title
        Me.tcAnalysis.Tabs.AddRange(New UltraTab() {tabNewTab})

        tabNewTab.Selected = True

        dsNewTemplate.Dock = DockStyle.Fill

        pgcNewPage.Controls.Add(dsNewTemplate)
        tabNewTab.Tag = dsNewTemplate

        Me.tcAnalysis.Style = UltraTabControlStyle.Default

        Me.tcAnalysis.ResumeLayout()
        CType(Me.tcAnalysis, ISupportInitialize).EndInit()

        dsNewTemplate.CreateTemplate()

        ' This assumes the template's first child control is an AnalysisDocument once
        ' CreateTemplate has run. If it is not, the cast throws. The handlers are attached after
        ' creation, so events raised while the template is being built do not reach this form.
        With CType(dsNewTemplate.Controls(0), AnalysisDocument)
            AddHandler .DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
            AddHandler .DefinitionDesignSelectionChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged

            AddHandler .DefinitionDesignToolboxItemSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected

            AddHandler .DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver

        End With

        Return dsNewTemplate

    End Function

    ''' <summary>
    ''' Same tab setup as CreateTemplate, but the content is loaded from FileName. The tab title is
    ''' taken from the loaded document's Name, not passed in by the caller.
    ''' </summary>
    Private Sub AddTemplate(ByVal FileName As String)

        Dim dsNewTemplate As AnalysisTemplate
        Dim tabNewTab As UltraTab
        Dim pgcNewPage As UltraTabPageControl


        dsNewTemplate = New AnalysisTemplate
        tabNewTab = New UltraTab
        pgcNewPage = New UltraTabPageControl

        CType(Me.tcAnalysis, ISupportInitialize).BeginInit()
        Me.tcAnalysis.SuspendLayout()
        Me.tcAnalysis.Controls.Add(pgcNewPage)

        tabNewTab.TabPage = pgcNewPage
        Me.tcAnalysis.Tabs.AddRange(New UltraTab() {tabNewTab})

        tabNewTab.Selected = True

        dsNewTemplate.Dock = DockStyle.Fill

        pgcNewPage.Controls.Add(dsNewTemplate)
        tabNewTab.Tag = dsNewTemplate

        Me.tcAnalysis.Style = UltraTabControlStyle.Default

        Me.tcAnalysis.ResumeLayout()
        CType(Me.tcAnalysis, ISupportInitialize).EndInit()

        ' The file is opened before the design handlers are attached, so events raised while
        ' loading are not handled here.
        dsNewTemplate.OpenTemplate(FileName)

        With CType(dsNewTemplate.Controls(0), AnalysisDocument)
            AddHandler .DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
            AddHandler .DefinitionDesignSelectionChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged

            AddHandler .DefinitionDesignToolboxItemSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected

            AddHandler .DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver

        End With

        tabNewTab.Text = CType(dsNewTemplate.Controls(0), AnalysisDocument).Name

        ' The report menu tools are refreshed after the new tab is selected and loaded, so they
        ' reflect the opened document.
        SetReportMenuTools()

    End Sub

    Private Sub frmAnalysis_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        Dim objReportDataSet As AnalysisDocument = Me.GetCurrentAnalysisDocument
        If objReportDataSet IsNot Nothing Then
            ' DoEvents lets pending window messages run first, so tcMode already has its new
            ' width.
            Application.DoEvents()
            ' Bumping the width by one and then setting it to tcMode's width makes sure the split
            ' container gets a real size change, even when the width was already equal. For
            ' example, 800 becomes 801 and then 800, which forces its layout to run again.
            objReportDataSet.SplitContainer1.Width += 1
            objReportDataSet.SplitContainer1.Width = objReportDataSet.tcMode.Width
        End If

    End Sub

End Class
