Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.CoreV4
Imports Tortenix.Connector

''' <summary>
''' The data collection's commands: reading its data, the grid's list tools and exports, and
''' the documents, charts and messages made from its data, each on a tab of its own.
''' </summary>
Partial Public Class AnalysisDataCollection
    Inherits System.Windows.Forms.UserControl

    Private m_GridPageSettings As PageSettings

#Region " Data "
    ''' <summary>
    ''' Reads the data afresh. Excel workbooks are read at once; other sources are read in the
    ''' background, and DataRead tells the outcome.
    ''' </summary>
    Public Sub Getdata()
        m_DataAvailable = False
        Select Case ParentWorkspace.Connection.ConnectionType
            Case Connection.ConnectionTypeEnum.Excel
                Try
                    LoadExcel()
                    m_DataAvailable = dgAnalysis.DataSource IsNot Nothing
                    RaiseEvent DataRead(Me, New ReadReportData_EventArgs(m_DataAvailable, If(m_DataAvailable, "", "The Excel Spreadsheet cannot be Read")))
                Catch ex As Exception
                    RaiseEvent DataRead(Me, New ReadReportData_EventArgs(False, CoreFunctions.GetCompleteErrorText(ex)))
                End Try

            Case Connection.ConnectionTypeEnum.SQLServer, Connection.ConnectionTypeEnum.AccessDatabase, Connection.ConnectionTypeEnum.DelimitedFile
                Dim Command As Object = Nothing
                Select Case ParentWorkspace.Connection.ConnectionType
                    Case Connection.ConnectionTypeEnum.SQLServer
                        Command = New SqlClient.SqlCommand(txtSQL.Text) With {.CommandTimeout = 0}
                    Case Connection.ConnectionTypeEnum.AccessDatabase
                        Command = New OleDb.OleDbCommand(txtSQL.Text)
                End Select

                AbortDataReads()
                ReadDataBGW = New BackgroundWorker With {.WorkerSupportsCancellation = True, .WorkerReportsProgress = True}
                If AnalysisBase.Console IsNot Nothing Then AnalysisBase.Console.LoadingCircle.Active = True
                ReadDataBGW.RunWorkerAsync(New Object() {ParentWorkspace.Connection.ConnectionType, Command})

            Case Else
                RaiseEvent DataRead(Me, New ReadReportData_EventArgs(False, "The connection " & ParentWorkspace.Connection.ConnectionName & " has no data to read"))
        End Select
    End Sub

    ''' <summary>
    ''' Opens the collection on its workspace's connection. A workbook is read before this returns
    ''' (False when it can't be); other sources start reading and report through DataRead.
    ''' </summary>
    Public Function OpenDataSource() As Boolean
        If ParentWorkspace.Connection.ConnectionType = Connection.ConnectionTypeEnum.Excel Then
            Try
                LoadExcel()
                m_DataAvailable = dgAnalysis.DataSource IsNot Nothing
                Return m_DataAvailable
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(CoreFunctions.GetCompleteErrorText(ex), "Open Data Source")
                Return False
            End Try
        End If
        Getdata()
        Return True
    End Function

    ''' <summary>
    ''' Opens the collection on data already read, such as a dataset derived from another
    ''' collection.
    ''' </summary>
    Public Function OpenDataSource(ByVal SourceAnalysisDataCollection As AnalysisDataCollection, ByVal Datasource As DataSet, ByVal Title As String, ByVal dsSchemaInfo As DataSet, ByVal ConnectionType As Connection.ConnectionTypeEnum) As Boolean
        If Datasource Is Nothing Then Return False
        Me.Name = Title
        Me.SourceAnalysisDataCollection = SourceAnalysisDataCollection
        Me.dsSchemaInfo = dsSchemaInfo
        dgAnalysis.DataSource = Datasource
        dgAnalysis.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.True
        m_DataAvailable = True
        Return True
    End Function

    ''' <summary>
    ''' Cancels a background read or export still running.
    ''' </summary>
    Public Sub AbortDataReads()
        If ReadDataBGW IsNot Nothing AndAlso ReadDataBGW.IsBusy Then ReadDataBGW.CancelAsync()
        If Exportbgw IsNot Nothing AndAlso Exportbgw.IsBusy AndAlso Exportbgw.WorkerSupportsCancellation Then Exportbgw.CancelAsync()
    End Sub

    Private Function GetDataView() As DataView
        Dim Source As Object = dgAnalysis.DataSource
        If TypeOf Source Is DataSet AndAlso DirectCast(Source, DataSet).Tables.Count <> 0 Then Return DirectCast(Source, DataSet).Tables(0).DefaultView
        If TypeOf Source Is DataTable Then Return DirectCast(Source, DataTable).DefaultView
        If TypeOf Source Is DataView Then Return DirectCast(Source, DataView)
        Return Nothing
    End Function

    Private Function GetSchemaTable() As DataTable
        If dsSchemaInfo Is Nothing OrElse dsSchemaInfo.Tables.Count = 0 Then Return Nothing
        Return dsSchemaInfo.Tables(0)
    End Function
#End Region

#Region " List Tools "
    ''' <summary>
    ''' Shows or hides the grid's filter row.
    ''' </summary>
    Public Sub FilterDataList()
        With dgAnalysis.DisplayLayout.Override
            If .AllowRowFiltering = DefaultableBoolean.True Then
                .AllowRowFiltering = DefaultableBoolean.False
            Else
                .AllowRowFiltering = DefaultableBoolean.True
                .FilterUIType = FilterUIType.FilterRow
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows or hides the group-by area and gives the grid's new view style.
    ''' </summary>
    Public Function GroupDataList() As ViewStyleBand
        With dgAnalysis.DisplayLayout
            If .ViewStyleBand = ViewStyleBand.OutlookGroupBy Then
                .ViewStyleBand = ViewStyleBand.Vertical
            Else
                .ViewStyleBand = ViewStyleBand.OutlookGroupBy
            End If
            Return .ViewStyleBand
        End With
    End Function

    ''' <summary>
    ''' Shows or hides the column chooser beside the grid.
    ''' </summary>
    Public Sub SelectColumns()
        dgColumnChooser.SourceGrid = dgAnalysis
        SplitContainer.Panel2Collapsed = Not SplitContainer.Panel2Collapsed
    End Sub
#End Region

#Region " Export "
    Private Sub StartExport(ByVal Format As String, ByVal FileName As String)
        Exportbgw = New BackgroundWorker With {.WorkerReportsProgress = True}
        UpdateStatusPanel("Process", "Export to " & Format)
        If AnalysisBase.Console IsNot Nothing Then AnalysisBase.Console.LoadingCircle.Active = True
        ' Element 3 carries the error text back; empty means the export succeeded.
        Exportbgw.RunWorkerAsync(New Object() {Format, dgAnalysis, FileName, ""})
    End Sub

    Public Sub ExportToExcel()
        Using dlg As New SaveFileDialog()
            dlg.Filter = "Excel Workbook|*.xlsx|Excel 97-2003 Workbook|*.xls"
            dlg.FileName = Me.Name
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            StartExport("Excel", dlg.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Exports to a workbook in the temporary folder, which opens in Excel once written.
    ''' </summary>
    Public Sub OpenWithExcel()
        Dim FileName As String = IO.Path.Combine(IO.Path.GetTempPath(), Tortenix.DataObject.DataFunctions.ConvertToValidColumnName(Me.Name) & "_" & Now.ToString("yyyyMMddHHmmss") & ".xlsx")
        StartExport("Excel", FileName)
    End Sub

    Public Sub ExportToXML()
        Using dlg As New SaveFileDialog()
            dlg.Filter = "XML Files|*.xml"
            dlg.FileName = Me.Name
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            StartExport("XML", dlg.FileName)
        End Using
    End Sub
#End Region

#Region " Documents "
    ''' <summary>
    ''' The document on the selected tab, or Nothing while the data or a chart is shown.
    ''' </summary>
    Private Function SelectedDocument() As AnalysisDocument
        If tcDataCollection.SelectedTab Is Nothing OrElse tcDataCollection.SelectedTab.TabPage.Controls.Count = 0 Then Return Nothing
        Return TryCast(tcDataCollection.SelectedTab.TabPage.Controls(0), AnalysisDocument)
    End Function

    Private Function AddTab(ByVal Content As Control, ByVal Text As String) As UltraTab
        Dim Tab As UltraTab = tcDataCollection.Tabs.Add(Guid.NewGuid.ToString, Text)
        Content.Dock = DockStyle.Fill
        Tab.TabPage.Controls.Add(Content)
        Tab.Selected = True
        Return Tab
    End Function

    ''' <summary>
    ''' Shows a report or label document on a new tab, on this collection's data and filter, and
    ''' passes its events on.
    ''' </summary>
    Public Function AttachDocument(ByVal TortenixDocument As ITortenixDocument) As AnalysisDocument
        If TortenixDocument Is Nothing Then Return Nothing
        Dim Document As New AnalysisDocument(TortenixDocument.DocumentName)
        Document.TortenixDocument = TortenixDocument
        Document.DataSource = dgAnalysis.DataSource
        Document.dsSchemaInfo = dsSchemaInfo
        If dgAnalysis.DataSource IsNot Nothing Then
            Try
                Document.Filter = GetDataFilter()
            Catch ex As Exception
                Document.Filter = ""
            End Try
        End If

        AddHandler Document.DefinitionDesignModified, AddressOf AnalysisDocument_DefinitionDesignModified
        AddHandler Document.DefinitionDesignSelectionChanged, AddressOf AnalysisDocument_DefinitionDesignSelectionChanged
        AddHandler Document.DefinitionDesignToolboxItemSelected, AddressOf AnalysisDocument_DefinitionDesignFieldExplorerSelected
        AddHandler Document.DefinitionDesignUIElementMouseOver, AddressOf AnalysisDocument_DefinitionDesignUIElementMouseOver
        AddHandler Document.PrintProgress, AddressOf AnalysisDocument_PrintProgress
        AddHandler Document.CurrentPageChanged, AddressOf AnalysisDocument_CurrentPageChanged

        AddTab(Document, TortenixDocument.DocumentName)
        RaiseEvent TabTypeChanged(AnalysisBase.TabType.Document)
        Return Document
    End Function

    Private Sub DisplayDocument(ByVal Document As AnalysisDocument)
        If Document Is Nothing Then Exit Sub
        Document.Display()
        Document.ShowNavigation = Document.IndividualSections
    End Sub

    Public Function DefineReport() As AnalysisDocument
        Dim Wizard As New frmReportWizard
        If Wizard.NewReport(ParentWorkspace.Connection, GetSchemaTable(), GetDataView(), Me.Name, txtSQL.Text) <> DialogResult.OK Then Return Nothing
        Return AttachDocument(Wizard.ReportDocument)
    End Function

    Public Function DefineForm() As AnalysisDocument
        Dim Wizard As New frmFormWizard
        If Wizard.NewForm(Me.Name, ParentWorkspace.Connection) <> DialogResult.OK Then Return Nothing
        Return AttachDocument(Wizard.FormDocument)
    End Function

    Public Sub ProduceLetters(ByVal LetterName As String)
        Dim Wizard As New frmLetterWizard
        If Wizard.NewLetters(LetterName, ParentWorkspace.Connection, GetDataView(), GetSchemaTable(), txtSQL.Text) <> DialogResult.OK Then Exit Sub
        DisplayDocument(AttachDocument(Wizard.LetterDocument))
    End Sub

    ''' <summary>
    ''' Produces the letters of a saved letter definition (a menu's document) on this data.
    ''' </summary>
    Public Sub ProduceLetters(ByVal DocumentStream As IO.Stream, ByVal DocumentName As String)
        Dim Letter As New ReportDocument
        Letter.OpenDesign(DocumentStream)
        Letter.Design.Name = DocumentName
        If Letter.Design.isReport Then
            Letter.Design.asReport.SQL = txtSQL.Text
            Letter.Design.asReport.Connection = ParentWorkspace.Connection
        End If
        DisplayDocument(AttachDocument(Letter))
    End Sub

    ''' <summary>
    ''' Runs the label wizard (for the named label style when one is given); False when the
    ''' wizard is cancelled.
    ''' </summary>
    Public Function ProduceLabels(ByVal LabelName As String) As Boolean
        Dim Wizard As New frmLabelWizard
        If Wizard.NewLabels(ParentWorkspace.Connection, GetDataView(), GetSchemaTable(), txtSQL.Text, CommunicationList, LabelName <> "", LabelName) <> DialogResult.OK Then Return False
        DisplayDocument(AttachDocument(Wizard.LabelDocument))
        Return True
    End Function

    Public Function ProduceLabels(ByVal DocumentStream As IO.Stream, ByVal DocumentName As String) As Boolean
        Dim Labels As New LabelDocument(ParentWorkspace.Connection, txtSQL.Text)
        Labels.OpenDesign(DocumentStream)
        Labels.DocumentName = DocumentName
        DisplayDocument(AttachDocument(Labels))
        Return True
    End Function

    Public Sub EditLabels(ByVal Document As AnalysisDocument)
        Dim Wizard As New frmLabelWizard
        If Wizard.EditLabels(GetDataView(), GetSchemaTable(), CommunicationList, DirectCast(Document.TortenixDocument, LabelDocument)) = DialogResult.OK Then
            Document.ModifiedDesign = True
            Document.RefreshRequired = True
        End If
    End Sub

    Public Sub NewChart()
        Dim NewAnalysisChart As New Chart.AnalysisChart
        NewAnalysisChart.ChartControl.DataSource = GetDataView()
        NewAnalysisChart.ChartControl.DataBind()
        AddTab(NewAnalysisChart, "Chart " & tcDataCollection.Tabs.Count)
        RaiseEvent TabTypeChanged(AnalysisBase.TabType.Chart)
    End Sub

    Public Sub NewEmails()
        Dim EmailForm As New frmEmail
        EmailForm.Display(GetDataView(), GetSchemaTable(), If(CommunicationList, New List(Of CommunicationInfo)))
    End Sub

    ''' <summary>
    ''' Insight offers no SMS credit purchase, so the SMS window opens with it disabled.
    ''' </summary>
    Public Sub NewSMS()
        Dim SMSForm As New frmSendSMS
        SMSForm.Display(False, GetDataView(), GetSchemaTable(), If(CommunicationList, New List(Of CommunicationInfo)))
    End Sub
#End Region

#Region " Printing "
    Public Function GetPageSettings() As PageSettings
        Dim Document As AnalysisDocument = SelectedDocument()
        If Document IsNot Nothing Then Return Document.PageSettings
        If m_GridPageSettings Is Nothing Then m_GridPageSettings = New PageSettings()
        Return m_GridPageSettings
    End Function

    Public Sub UpdatePageSettings(ByVal PageSettings As PageSettings)
        Dim Document As AnalysisDocument = SelectedDocument()
        If Document IsNot Nothing Then
            Document.PageSettings = PageSettings
        Else
            m_GridPageSettings = PageSettings
        End If
    End Sub

    Private Function GetGridPrintDocument() As UltraGridPrintDocument
        If GridPrintDocument Is Nothing Then GridPrintDocument = New UltraGridPrintDocument(components)
        GridPrintDocument.Grid = dgAnalysis
        GridPrintDocument.DocumentName = Me.Name
        GridPrintDocument.DefaultPageSettings = GetPageSettings()
        Return GridPrintDocument
    End Function

    ''' <summary>
    ''' Prints the selected document's current section, or the grid's rows.
    ''' </summary>
    Public Sub Print()
        Dim Document As AnalysisDocument = SelectedDocument()
        If Document IsNot Nothing Then
            Document.PrintSection()
        Else
            PrintDialog.Document = GetGridPrintDocument()
            If PrintDialog.ShowDialog() = DialogResult.OK Then GridPrintDocument.Print()
        End If
    End Sub

    Public Sub PrintPreview()
        Dim Document As AnalysisDocument = SelectedDocument()
        If Document IsNot Nothing Then
            UltraPrintPreviewDialog.Document = Document.PrintPreviewControl.Document
        Else
            UltraPrintPreviewDialog.Document = GetGridPrintDocument()
        End If
        UltraPrintPreviewDialog.ShowDialog()
    End Sub

    Public Sub PrintAllSections()
        Dim Document As AnalysisDocument = SelectedDocument()
        If Document IsNot Nothing Then Document.PrintAllSections()
    End Sub

    ''' <summary>
    ''' Publishes the selected report's sections: the publish wizard asks for the message, then
    ''' each section is e-mailed to its contact or printed.
    ''' </summary>
    Public Sub Publish()
        Dim Document As AnalysisDocument = SelectedDocument()
        If Document Is Nothing OrElse Not TypeOf Document.TortenixDocument Is ReportDocument Then Exit Sub
        If Document.RefreshRequired Then Document.Display()

        Dim Wizard As New frmPublishWizard
        If Wizard.Display(GetDataView(), DirectCast(Document.TortenixDocument, ReportDocument)) <> DialogResult.OK Then Exit Sub

        For Each Section As AnalysisDocumentData In Document.AnalysisDocumentList
            If Wizard.txtDocumentDesc.Text <> "" Then Section.DocumentName = Wizard.txtDocumentDesc.Text
            Section.PublishStatus = AnalysisDocumentData.PublishStatusEnum.NotPublished
            Section.PublishMethod = If(String.IsNullOrEmpty(Section.PublishEmail), Common.PublishMethodEnum.Print, Common.PublishMethodEnum.Email)
        Next

        Dim PublishForm As New frmPublishDocuments
        PublishForm.Display(Document, Wizard.txtEmailSubject.Text, Wizard.TortenixHTML.HTMLFileLocation, Wizard.TortenixHTML.Html, Wizard.TortenixHTML.PlainText, Wizard.txtCCMail.Text, "", Wizard.GetAttachments())
    End Sub
#End Region

#Region " Tabs "
    ''' <summary>
    ''' Tells the workspace what kind of tab is now shown: the data, a chart or a document.
    ''' </summary>
    Private Sub tcDataCollection_SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs) Handles tcDataCollection.SelectedTabChanged
        If tcDataCollection.SelectedTab Is Nothing Then Exit Sub
        If tcDataCollection.SelectedTab.Key = "Data" Then
            RaiseEvent TabTypeChanged(AnalysisBase.TabType.DataGrid)
        ElseIf tcDataCollection.SelectedTab.TabPage.Controls.Count <> 0 Then
            If TypeOf tcDataCollection.SelectedTab.TabPage.Controls(0) Is Chart.AnalysisChart Then
                RaiseEvent TabTypeChanged(AnalysisBase.TabType.Chart)
            ElseIf TypeOf tcDataCollection.SelectedTab.TabPage.Controls(0) Is AnalysisDocument Then
                RaiseEvent TabTypeChanged(AnalysisBase.TabType.Document)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click on a tab other than the data's is passed on, as the workspace does for its own
    ''' tabs, so the console can offer to close or rename it.
    ''' </summary>
    Private Sub tcDataCollection_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tcDataCollection.MouseClick
        Dim pt As Point = Me.PointToClient(System.Windows.Forms.Cursor.Position)
        For Each tab As UltraTab In tcDataCollection.Tabs
            If tab.Key = "Data" Then Continue For
            Dim tabsRectangle As New Rectangle(tab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X, _
                                               tab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y, _
                                               tab.AccessibilityObject.Bounds.Width, _
                                               tab.AccessibilityObject.Bounds.Height)
            If tabsRectangle.Contains(pt.X, pt.Y) Then RaiseEvent MouseClicked(Me, e)
        Next
    End Sub
#End Region

End Class
