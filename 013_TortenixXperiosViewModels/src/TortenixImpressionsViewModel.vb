' Manages a dialog for building an impression template as rows of columns, turning it into HTML,
' previewing it, opening it in a browser and saving it to a file. InitialiseDataloadAsync
' registers toolbar buttons whose visibility lambdas call ShowToolBarTool. ShowToolBarTool decides
' from DisplayOption and Modified. ProcessCommandAsync handles each button by changing
' DisplayOption, clearing or building the cached HTMLBody, and then refreshing the toolbar so that
' visibility is evaluated again. Every HTML build calls into ImpressionViewModel, so it must be
' set first, either by the AddTemplate command or through the property.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.TortenixImpressions

Public Class TortenixImpressionsViewModel
    Inherits DialogViewModel

#Region "Class Variables"

    ''' <summary>
    ''' The mode starts as Details, which none of the mode checks in ShowToolBarTool name. In this
    ''' mode AddTemplate shows while unmodified and SaveDetails shows once modified, while
    ''' EditTemplate, both previews, WEBBrowser, Export and SaveExport stay hidden.
    ''' </summary>
    Private m_DisplayOption As TortenixImpressions.DisplayOptionEnum = TortenixImpressions.DisplayOptionEnum.Details
    Private _TemplateList As List(Of Object)
    ''' <summary>
    ''' The setter does not clear HTMLBody, so whoever replaces the template must clear the cache,
    ''' as the AddTemplate command does before assigning.
    ''' </summary>
    Private _ImpressionViewModel As TortenixImpressions.ImpressionViewModel
    ''' <summary>
    ''' This is the cached HTML of the current template. Nothing means it has not been built since
    ''' the last clear, and the previews, export and browser view build it on demand.
    ''' </summary>
    Private m_HTMLBody As String

#End Region

#Region "Properites"

    Public Property DisplayOption As TortenixImpressions.DisplayOptionEnum
        Get
            Return m_DisplayOption
        End Get
        Set(value As TortenixImpressions.DisplayOptionEnum)
            ' Change notification is raised only when ChangePropertyValue reports a change, so
            ' setting the same mode again does not notify.
            If ChangePropertyValue(m_DisplayOption, value) Then
                RaisePropertyChanged("DisplayOption")
            End If
        End Set
    End Property

    Public ReadOnly Property TemplateList As List(Of Object)
        Get
            Return _TemplateList
        End Get
    End Property

    Public Property ImpressionViewModel As TortenixImpressions.ImpressionViewModel
        Get
            Return _ImpressionViewModel
        End Get
        Set(value As TortenixImpressions.ImpressionViewModel)
            _ImpressionViewModel = value
        End Set
    End Property

    Public Property HTMLBody As String
        Get
            Return m_HTMLBody
        End Get
        Set(value As String)
            If ChangePropertyValue(m_HTMLBody, value) Then
                RaisePropertyChanged("HTMLBody")
            End If
        End Set
    End Property


#End Region

#Region "Methods"

    ''' <summary>
    ''' Keys not listed here return True. For example, in HTMLDesktop mode, EditTemplate,
    ''' HTMLMobile, WEBBrowser and Export are True, while HTMLDesktop (the current mode) and
    ''' SaveExport are False.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        Select Case ToolBarItemKey
            Case "SaveAndCloseRecord"
                ' Save-and-close is never offered in this dialog, in any mode.
                Return False

            Case "SaveDetails"
                ' Pending modifications cannot be saved while in Export mode.
                Return Me.Modified AndAlso Me.DisplayOption <> TortenixImpressions.DisplayOptionEnum.Export

            Case "AddTemplate"
                ' A new template can only be started while nothing is modified.
                Return Not Me.Modified

            Case "EditTemplate"
                Return (Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLMobile OrElse Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLDesktop OrElse Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.Export)

            Case "HTMLMobile"
                Return (Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLEdit OrElse Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLDesktop OrElse Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.Export)

            Case "HTMLDesktop"
                Return (Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLEdit OrElse Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLMobile OrElse Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.Export)

            Case "WEBBrowser"
                ' The browser view is offered in every mode except Details.
                Return (Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLEdit OrElse Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLMobile OrElse Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLDesktop OrElse Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.Export)

            Case "Export"
                Return (Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLEdit OrElse Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLMobile OrElse Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLDesktop)

            Case "SaveExport"
                Return (Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.Export)
            Case Else
                Return True
        End Select

    End Function


    ''' <summary>
    ''' Builds the starter template on the current ImpressionViewModel. The first row gets two
    ''' columns and the second gets four, and each row's widths are evened after all its columns are
    ''' added, so the even split covers every column.
    ''' </summary>
    Private Sub AddDefaultLayout()

        'Add a standard row layout container & child column views
        Dim RVM As New RowViewModel(Me.ImpressionViewModel)
        RVM.AddColumnViewModel()
        RVM.AddColumnViewModel()
        RVM.EvenColumnWidths()
        Me.ImpressionViewModel.Rows.Add(RVM)

        'Add a view Model Container 
        Dim RVM2 As New RowViewModel(Me.ImpressionViewModel)
        RVM2.AddColumnViewModel()
        RVM2.AddColumnViewModel()
        RVM2.AddColumnViewModel()
        RVM2.AddColumnViewModel()
        RVM2.EvenColumnWidths()
        Me.ImpressionViewModel.Rows.Add(RVM2)

        Dim FourthColumnVM = RVM2.Columns.LastOrDefault

    End Sub

    Private Sub Export()
        Dim Filename As String

        ' An empty name from the save dialog is treated as a cancel, and nothing is written.
        Filename = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).SaveFileDialog("html|*.html", "", "")
        If Filename <> "" Then
            ' An existing cached HTMLBody is written as is, and it is built only when the cache is
            ' empty.
            If Me.HTMLBody Is Nothing Then
                Me.CreateHTML()
            End If
            ' An I/O failure is shown through DisplayErrorMessage instead of being propagated to
            ' the command handler.
            Try
                Using Output As New IO.StreamWriter(Filename)
                    Output.WriteLine(Me.HTMLBody)
                    Output.Flush()
                End Using
            Catch ex As Exception
                MyBase.DisplayErrorMessage("Save Export File", ex, True)
            End Try
        End If
    End Sub

    Private Sub OpenInWEBBrowser()

        Dim Filename As String
        ' GetTempFileName creates an empty .tmp file, and the html path is made from its name by
        ' swapping the extension text.
        Filename = IO.Path.GetTempFileName.Replace(".tmp", ".html")
        ' The empty .tmp file that GetTempFileName created is removed; only the .html copy is written.
        IO.File.Delete(IO.Path.ChangeExtension(Filename, ".tmp"))
        ' While editing the HTML is built fresh and not cached, as further edits may follow.
        If Me.HTMLBody Is Nothing AndAlso Me.DisplayOption <> TortenixImpressions.DisplayOptionEnum.HTMLEdit Then
            Me.CreateHTML()
        End If
        ' In HTMLEdit mode the HTML is generated straight from the template without storing it in
        ' HTMLBody. In the other modes the cached body is written.
        IO.File.WriteAllText(Filename, If(Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLEdit, Me.ImpressionViewModel.CreateHTML(), Me.HTMLBody))

        ' UseShellExecute lets the operating system open the .html file with its default handler
        ' instead of treating it as an executable.
        Process.Start(New ProcessStartInfo(Filename) With {.UseShellExecute = True})

    End Sub

    ''' <summary>
    ''' Assigning through the HTMLBody property, not the field, raises the change notification for
    ''' anything bound to the body.
    ''' </summary>
    Private Sub CreateHTML()
        Me.HTMLBody = Me.ImpressionViewModel.CreateHTML()
    End Sub

    ''' <summary>
    ''' Adds seven buttons after the standard menu toolbar. Each visibility lambda defers to
    ''' ShowToolBarTool, so visibility follows the current mode at every refresh. No server data is
    ''' loaded, and an empty reply is returned at once.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        Me.DefineMenuToolBar()
        Me.ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "AddTemplate",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddTemplate", "Add Template"),
                    .ButtonPath = "AddRecord",
                    .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("AddTemplate")
                    })

        Me.ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "EditTemplate",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("EditTemplate", "Edit Template"),
                    .ButtonPath = "EditRecord",
                    .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("EditTemplate")
                    })

        Me.ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "HTMLDesktop",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("HTMLDesktop", "View HTML on Desktop"),
                    .ButtonPath = "HTMLDesktop",
                    .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("HTMLDesktop")
                    })

        Me.ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "HTMLMobile",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("HTMLMobile", "View HTML on Mobile"),
                    .ButtonPath = "HTMLMobile",
                    .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("HTMLMobile")
                    })

        Me.ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "WEBBrowser",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("WEBBrowser", "View HTML on WEB Browser"),
                    .ButtonPath = "WEBBrowser",
                    .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("WEBBrowser")
                    })

        Me.ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "Export",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("Export", "Export"),
                    .ButtonPath = "Export",
                    .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Export")
                    })

        Me.ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "SaveExport",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("SaveExport", "Save Export File"),
                    .ButtonPath = "SaveRecord",
                    .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("SaveExport")
                    })

        ' This refresh applies the initial visibility for Details mode.
        Me.ToolbarCoordinator.RefreshToolbarOnce()

        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    ''' <summary>
    ''' Every case that changes DisplayOption refreshes the toolbar afterwards, because button
    ''' visibility depends on it. Unrecognised commands fall through to the base handler.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Select Case CStr(Param)
            Case "AddTemplate"
                ' The cache is cleared before the template is replaced, so no preview shows HTML
                ' from the previous template.
                Me.HTMLBody = Nothing
                Me.ImpressionViewModel = New TortenixImpressions.ImpressionViewModel()
                Me.AddDefaultLayout()
                Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLEdit
                Me.ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "HTMLDesktop"
                ' The HTML is built before the mode switch, so the preview already has a body when
                ' the mode changes. An existing cache is reused.
                If Me.HTMLBody Is Nothing Then Me.CreateHTML()
                Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLDesktop
                Me.ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "HTMLMobile"
                If Me.HTMLBody Is Nothing Then Me.CreateHTML()
                Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLMobile
                Me.ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "EditTemplate"
                ' Clearing the cache on entering edit mode means any later preview or export
                ' rebuilds from the edited template.
                Me.HTMLBody = Nothing
                Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.HTMLEdit
                Me.ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "Export"
                ' This only switches to Export mode. The file is written by the SaveExport
                ' command.
                Me.DisplayOption = TortenixImpressions.DisplayOptionEnum.Export
                Me.ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "SaveExport"
                ' Saving the export and opening the browser leave DisplayOption unchanged, so no
                ' toolbar refresh follows.
                Me.Export()
                Return New CommandReplyContext(True)

            Case "WEBBrowser"
                Me.OpenInWEBBrowser()
                Return New CommandReplyContext(True)

        End Select

        Return Await MyBase.ProcessCommandAsync(Param)

    End Function

#End Region

End Class
