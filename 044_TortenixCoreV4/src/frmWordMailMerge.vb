Imports System.ComponentModel
Imports System.Threading
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars

Public Class frmWordMailMerge

    Private m_dataSource As Object
    Dim m_ExtendedProperties As Dictionary(Of String, Object)
    Dim m_ComInfo As CommunicationInfo
    Private DataSourceFileName As String
    ''' <summary>
    ''' One ManageWord instance serves every option. Each click overwrites its properties, but
    ''' ComInfo is only set by the merge options, so it keeps its last value for later create or
    ''' edit runs.
    ''' </summary>
    Dim ManageWordInstance As New ManageWord()
    Private wrdVersion As Int32
    Private LastMenuKey As Int32 = 0

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32
        Me.Icon = StyleManager.Icon
        m_FunctionKey = "frmWordMailMerge"

        ' Determine version of word.
        wrdVersion = CoreFunctions.GetWordVersion

        ' These handlers are added once, here. They must be in place before any option starts a
        ' thread, or that run's result would never reach the status label.
        AddHandler ManageWordInstance.Failed, AddressOf Failed
        AddHandler ManageWordInstance.Completed, AddressOf Completed
    End Sub
    ''' <summary>
    ''' This is the only overload that builds the predefined letter menus. The others show just the
    ''' fixed ribbon buttons.
    ''' </summary>
    Public Overloads Sub Display(ComInfo As CommunicationInfo, DataTable As DataTable, DocList As List(Of String), ParentFunctionKey As String, Optional ExtendedProperties As Dictionary(Of String, Object) = Nothing)

        m_ComInfo = ComInfo
        m_ExtendedProperties = ExtendedProperties
        m_dataSource = DataTable
        ' Build defined list of reports for given function key.
        BuildUserMenus(ParentFunctionKey, DocList)
        ' BuildUserMenus must run before ShowDialog, because ShowDialog blocks until the form
        ' closes.
        Me.ShowDialog()

    End Sub
    Public Overloads Sub Display(ComInfo As CommunicationInfo, DataTable As DataTable, Optional ExtendedProperties As Dictionary(Of String, Object) = Nothing)

        m_ComInfo = ComInfo
        m_ExtendedProperties = ExtendedProperties
        m_dataSource = DataTable
        Me.ShowDialog()

    End Sub
    Public Overloads Sub Display(ComInfo As CommunicationInfo, dataSource As Object, Optional ExtendedProperties As Dictionary(Of String, Object) = Nothing)

        m_ComInfo = ComInfo
        m_ExtendedProperties = ExtendedProperties
        m_dataSource = dataSource
        Me.ShowDialog()

    End Sub
    Public Overloads Sub Display(ComInfo As CommunicationInfo, SQL As String, RootFolder As String, Optional ExtendedProperties As Dictionary(Of String, Object) = Nothing)

        m_ComInfo = ComInfo
        m_ExtendedProperties = ExtendedProperties
        Try
            ' Only the first table of the returned DataSet is merged. If the query fails, a
            ' message is shown and the dialog never opens.
            Dim DataSet As DataSet = CoreFunctions.GetDataFromSQLCommand(SQL)

            m_dataSource = DataSet.Tables(0)
        Catch ex As Exception
            MessageBox.Show("Problem getting the data to merge - " & ex.Message)

            Exit Sub
        End Try


        Me.ShowDialog()

    End Sub
    Private Sub tbManager_ToolClick(sender As Object, e As ToolClickEventArgs) Handles tbManager.ToolClick

        Dim Result As DialogResult
        Dim Template As Thread

        ' Keys other than the four fixed buttons fall through to Case Else, which treats them as
        ' predefined letters.
        Select Case e.Tool.Key
            Case "Close"
                Me.Close()

            Case "CreateNewDocument"
                ManageWordInstance.DataSource = m_dataSource
                ManageWordInstance.BaseTemplateLocation = "" '  The only difference between a new document and a new document created from a template is which object we assign to Base Template Location.
                ManageWordInstance.TemplateLocation = "" '  Set this to nothing.
                ManageWordInstance.ExtendedProperties = m_ExtendedProperties
                LoadingCircle1.Active = True
                Me.lblStatus.Text = "Create New Document"
                ' Run the create and merge as a thread which will allow me to update the status after the async thread completes.
                Template = New Thread(AddressOf ManageWordInstance.CreateTemplate)

                Template.Start()

            Case "CreateNewDocumentFromTemplate"

                Dim fd As New OpenFileDialog
                With fd
                    ' FilterIndex is 1-based. Word versions below 2007 preselect the first filter
                    ' (.dot), later ones the second (.dotx).
                    If wrdVersion < 2007 Then
                        .DefaultExt = ".dot"
                        .FilterIndex = 1
                    Else
                        .DefaultExt = ".dotx"
                        .FilterIndex = 2
                    End If

                    .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\WordTemplates"
                    .CheckFileExists = True
                    .Title = "Select Word Template"
                    .Filter = "doc template (*.dot)|*.dot|dotx files (*.dotx)|*.dotx|doc files (*.doc)|*.doc|docx files (*.docx)|*.docx"

                End With
                Result = fd.ShowDialog

                If Result <> Windows.Forms.DialogResult.OK Then Exit Sub

                ManageWordInstance.ExtendedProperties = m_ExtendedProperties
                ManageWordInstance.TemplateLocation = "" '  The only difference between a new document and a new document created from a template is whether we assign an object to Base Template Location.
                ManageWordInstance.DataSource = m_dataSource
                ManageWordInstance.BaseTemplateLocation = fd.FileName
                LoadingCircle1.Active = True
                Me.lblStatus.Text = "Create New Document from Template"
                ' Run the create and merge as a thread which will allow me to update the status after the async thread completes.
                Template = New Thread(AddressOf ManageWordInstance.CreateTemplate)

                Template.Start()
            Case "EditExistingDocument"

                Dim fd As New OpenFileDialog
                With fd
                    If wrdVersion < 2007 Then
                        .DefaultExt = ".doc"
                        .FilterIndex = 1
                    Else
                        .DefaultExt = ".docx"
                        .FilterIndex = 2

                    End If

                    .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\WordTemplates"
                    .CheckFileExists = True
                    .Title = "Edit Mail Merge Template"
                    .Filter = "doc files (*.doc)|*.doc|docx files (*.docx)|*.docx"
                End With
                Result = fd.ShowDialog

                If Result <> Windows.Forms.DialogResult.OK Then Exit Sub

                ManageWordInstance.ExtendedProperties = m_ExtendedProperties
                ManageWordInstance.DataSource = m_dataSource
                ManageWordInstance.TemplateLocation = fd.FileName
                ManageWordInstance.BaseTemplateLocation = ""
                ' Unlike the other options, editing starts no spinner and leaves the status text
                ' unchanged until Completed or Failed fires.
                Dim EditThread As New Thread(AddressOf ManageWordInstance.EditTemplate)

                EditThread.Start()
            Case "MergeExistingDocument"

                Dim fd As New OpenFileDialog
                With fd
                    If wrdVersion < 2007 Then
                        .DefaultExt = ".doc"
                        .FilterIndex = 1
                    Else
                        .DefaultExt = ".docx"
                        .FilterIndex = 2

                    End If

                    .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\WordTemplates"
                    .CheckFileExists = True
                    .Title = "Select Mail Merge Template"
                    .Filter = "doc files (*.doc)|*.doc|docx files (*.docx)|*.docx"
                End With
                Result = fd.ShowDialog

                If Result <> Windows.Forms.DialogResult.OK Then Exit Sub

                ManageWordInstance.ExtendedProperties = m_ExtendedProperties
                ManageWordInstance.DataSource = m_dataSource
                ManageWordInstance.TemplateLocation = fd.FileName
                ManageWordInstance.BaseTemplateLocation = ""
                '  Fill in Com Info so that campaign information is recorded

                ManageWordInstance.ComInfo = m_ComInfo
                '  and run the Thread in a way that will allow me to update the status when it completes.
                LoadingCircle1.Active = True
                Me.lblStatus.Text = "Merge Existing Document"
                Dim OldTemplate As New Thread(AddressOf ManageWordInstance.MergeLetter)

                OldTemplate.Start()
            Case Else
                ManageWordInstance.ExtendedProperties = m_ExtendedProperties
                ManageWordInstance.DataSource = m_dataSource
                ' The file path comes from the instance Tag set in BuildUserMenus, not from the
                ' tool's own Tag.
                ManageWordInstance.TemplateLocation = e.Tool.InstanceProps.Tag
                ManageWordInstance.BaseTemplateLocation = ""
                '  Fill in Com Info so that campaign information is recorded
                ManageWordInstance.ComInfo = m_ComInfo
                '  and run the Thread in a way that will allow me to update the status when it completes.
                LoadingCircle1.Active = True
                Me.lblStatus.Text = "Merge Existing Document"
                Dim OldTemplate As New Thread(AddressOf ManageWordInstance.MergeLetter)

                OldTemplate.Start()
        End Select

    End Sub

    Private Sub frmWordMailMerge_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '  Removing the DataTable will cause Word to not be able to Inetrop properly so in order to keep this form
        '  clean we will delete the file that contains the datatable at closing.
        Try
            ' Any error from Kill is ignored, so a missing or locked file never stops the form
            ' from closing.
            Kill(ManageWordInstance.DataSourceFileName)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub BuildUserMenus(FunctionKey As String, DocList As List(Of String))

        Dim Menu As ButtonTool
        Dim ButtonCollection As PopupMenuTool

        ' An empty list adds no "Defined ... Letters" menu at all.
        If DocList.Count = 0 Then Exit Sub

        ButtonCollection = Nothing

        ' LastMenuKey is shared by the popup and its buttons so every key stays unique within
        ' tbManager.Tools. For example, the first call with two letters creates "WordMerge_0",
        ' "UserDefined_1" and "UserDefined_2".
        ButtonCollection = New PopupMenuTool("WordMerge_" & LastMenuKey)
        LastMenuKey += 1
        ButtonCollection.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText

        ButtonCollection.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Word16
        ButtonCollection.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Word32

        ButtonCollection.SharedProps.Caption = "Defined " & FunctionKey & " Letters"
        ' A tool must exist in tbManager.Tools before an instance of it can be placed in a ribbon
        ' group.
        tbManager.Tools.Add(ButtonCollection)
        tbManager.Ribbon.Tabs("Home").Groups("File").Tools.Add(ButtonCollection)

        ' Size and grouping are instance settings, so they are set on the group's copy of the
        ' tool.
        tbManager.Ribbon.Tabs("Home").Groups("File").Tools(ButtonCollection.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large
        tbManager.Ribbon.Tabs("Home").Groups("File").Tools(ButtonCollection.Key).InstanceProps.IsFirstInGroup = True

        For Each ReportName As String In DocList

            Dim FI As New System.IO.FileInfo(ReportName)

            Menu = New Infragistics.Win.UltraWinToolbars.ButtonTool("UserDefined_" & LastMenuKey)
            'Set the name and caption. 
            Menu.SharedProps.Caption = FI.Name.Replace(FI.Extension, "")

            Menu.Tag = FI.FullName

            LastMenuKey += 1

            'Set the Properties for the menu. 
            Menu.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText

            Menu.SharedProps.AppearancesSmall.Appearance.Image = ButtonCollection.SharedProps.AppearancesSmall.Appearance.Image

            'Add the tools to the toolbars manager.
            tbManager.Tools.Add(Menu)
            ButtonCollection.Tools.Add(Menu)

            ' ToolClick reads InstanceProps.Tag, so the path must be stored on this menu instance
            ' for the click to find it.
            ButtonCollection.Tools(Menu.Key).InstanceProps.Tag = FI.FullName
            ButtonCollection.Tools(Menu.Key).InstanceProps.Visible = DefaultableBoolean.True
            ButtonCollection.Tools(Menu.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal

        Next
    End Sub

#Region "delegates for call backs to update the UI"

    Private Delegate Sub dCompleted()
    Private Delegate Sub dFailed(ByVal errMsg As String)

#End Region

#Region "Call backs from the ManageWord class"
    Private Sub Completed()
        ' Invoke runs the update on the thread that owns the form's controls, whichever thread
        ' raised the event, and waits until it finishes.
        Try
            Me.Invoke(New dCompleted(AddressOf DisplayCompleted))
        Catch ex As InvalidOperationException
            ' The form was closed while the thread was still working; there is nothing to update.
        End Try
    End Sub

    Private Sub Failed(ByVal errMsg As String)
        Try
            Me.Invoke(New dFailed(AddressOf DisplayFailed), errMsg)
        Catch ex As InvalidOperationException
            ' The form was closed while the thread was still working; there is nothing to update.
        End Try
    End Sub
#End Region

    Private Sub DisplayCompleted()

        Me.lblStatus.Text = "Completed"
        LoadingCircle1.Active = False
    End Sub


    Private Sub DisplayFailed(ByVal errMsg As String)

        ' The error text from ManageWord replaces the status so the user sees why the run stopped.
        Me.lblStatus.Text = errMsg
        LoadingCircle1.Active = False

    End Sub
End Class
