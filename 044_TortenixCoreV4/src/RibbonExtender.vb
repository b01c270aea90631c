' Adds help, about, web-site and screen-capture buttons to the ribbon of an Infragistics
' UltraToolbarsManager, and runs the standard actions behind those buttons. Assigning
' ParentToolbarManager triggers whichever of the three Extend routines the flags ask for. Each
' routine builds its Help tab and groups through find-or-create helpers, so keys already present
' are reused rather than duplicated. ProcessStandardmenu takes a clicked tool key, runs the
' matching action and returns True when it handled it. The capture actions keep the last
' screenshot in a shared field that the print handler reads while printing.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' A designer component with no visual surface of its own; all its effect is on the ribbon of the
''' manager assigned to ParentToolbarManager.
''' </summary>
Public Class RibbonExtender
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Designer container for child components; it is disposed with this component when it is not
    ''' Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        Me.New()

        If (container IsNot Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                ' Removes the whole Help tab by key when the component is disposed, including
                ' groups and tools on it that other code may have added.
                If Not (ParentToolbarManager Is Nothing) AndAlso ParentToolbarManager.Ribbon.Tabs.Exists("Help") Then
                    ParentToolbarManager.Ribbon.Tabs.Remove(ParentToolbarManager.Ribbon.Tabs("Help"))
                End If
                If components IsNot Nothing Then components.Dispose()
            End If

        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        ' 
        ' RibbonExtender
        ' 
    End Sub

    ''' <summary>
    ''' Declared WithEvents, but no handlers for its events appear in this class.
    ''' </summary>
    Private WithEvents m_ParentToolbarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

    ''' <summary>
    ''' The most recent screenshot, shared between the capture cases and OnPrintScreen; each new
    ''' capture disposes the previous image before replacing it.
    ''' </summary>
    Private ImgScreen As System.Drawing.Image

    ''' <summary>
    ''' These three request flags are read only inside the ParentToolbarManager setter, so they must
    ''' already be True when the manager is assigned; setting one afterwards adds nothing until the
    ''' manager is assigned again.
    ''' </summary>
    Public Property ExtendCoreHelp As Boolean = False
    Public Property ExtendHelp As Boolean = False
    Public Property ExtendSupportTickets As Boolean = False

    ''' <summary>
    ''' Done flags that keep each Extend routine to one run per component. They are never reset, so
    ''' assigning a different manager later does not extend the new manager for a routine that
    ''' already ran.
    ''' </summary>
    Dim ExtendedCoreHelp As Boolean = False
    Dim ExtendedHelp As Boolean = False
    Dim ExtendedSupportTickets As Boolean = False


    ''' <summary>
    ''' Assigning a manager is what adds the tools; assigning Nothing leaves the current ribbon
    ''' unchanged.
    ''' </summary>
    Public Property ParentToolbarManager() As UltraToolbarsManager
        Get
            Return m_ParentToolbarManager
        End Get
        Set(ByVal Value As UltraToolbarsManager)
            m_ParentToolbarManager = Value
            If Not (ParentToolbarManager Is Nothing) Then
                ' Skips all ribbon changes when the host process is named devenv, so tools are
                ' added only at run time and are never written into the form by the designer.
                If Not System.Diagnostics.Process.GetCurrentProcess.ProcessName = "devenv" Then
                    ' The three routines can all run for one assignment; they share tool keys, so
                    ' later routines find the tools the earlier ones created and only add what is
                    ' still missing.
                    If Not ExtendedHelp AndAlso ExtendHelp Then ExtendHelpMenu()
                    If Not ExtendedSupportTickets AndAlso ExtendSupportTickets Then ExtendSupportMenu()
                    If Not ExtendedCoreHelp AndAlso ExtendCoreHelp Then ExtendCoreHelpMenu()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds the Assistance group on the Help tab with help, about, web-site and getting-started
    ''' buttons, without the capture group.
    ''' </summary>
    Private Sub ExtendCoreHelpMenu()
        Dim vHelpTab As RibbonTab = GetRibbonTab("Help", "Help")
        Dim vAssistanceGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup = Me.GetRibbonTabGroup(vHelpTab, "Assistance", "Assistance")

        Dim vHelpButtonTool As UltraWinToolbars.ButtonTool
        vHelpButtonTool = GetTool(vAssistanceGroup, "DisplayHelp", "Display Help", GetType(UltraWinToolbars.ButtonTool), "Display Help Menu", My.Resources.Help16, My.Resources.Help32)
        ' GetTool returns the instance placed in the group, and the shortcut is set through its
        ' shared properties, so F1 applies to every instance keyed DisplayHelp.
        vHelpButtonTool.SharedPropsInternal.Shortcut = Shortcut.F1
        ' Size on the ribbon is an instance property, so it affects only the copy in the
        ' Assistance group, not the footer or tab-bar copies.
        vHelpButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        ' Besides the group, the help button is also placed in the application menu footer and on
        ' the toolbar next to the ribbon tabs; each placement is guarded by key so repeated runs
        ' add it once.
        If Not ParentToolbarManager.Ribbon.ApplicationMenu.FooterToolbar.Tools.Exists("DisplayHelp") Then
            ParentToolbarManager.Ribbon.ApplicationMenu.FooterToolbar.Tools.Add(vHelpButtonTool)
        End If

        If Not ParentToolbarManager.Ribbon.TabItemToolbar.Tools.Exists("DisplayHelp") Then
            ' Adds the tool through the NonInheritedTools collection of the tab item toolbar, with
            ' an array of one tool.
            CType(ParentToolbarManager.Ribbon.TabItemToolbar, UltraWinToolbars.UltraToolbarBase).NonInheritedTools.AddRange(New ToolBase() {vHelpButtonTool})
        End If

        Dim vAboutButtonTool As UltraWinToolbars.ButtonTool
        vAboutButtonTool = GetTool(vAssistanceGroup, "AboutTortenix", "About Tortenix", GetType(UltraWinToolbars.ButtonTool), "Display Software Information", My.Resources.About16, My.Resources.About32)
        vAboutButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal

        Dim vOnTheWebButtonTool As UltraWinToolbars.ButtonTool
        vOnTheWebButtonTool = GetTool(vAssistanceGroup, "TortenixOnTheWeb", "Tortenix on the Web", GetType(UltraWinToolbars.ButtonTool), "Open Tortenix Web Site", My.Resources.Area16, My.Resources.Area16)
        vOnTheWebButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal

        Dim vGettingStartedButtonTool As UltraWinToolbars.ButtonTool
        vGettingStartedButtonTool = GetTool(vAssistanceGroup, "StartupHelp", "Getting Started", GetType(UltraWinToolbars.ButtonTool), "Getting Started", My.Resources.GettingStarted16, My.Resources.GettingStarted16)
        vGettingStartedButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal

        ' Marks the work done only after every tool is in place; if any step throws, the flag
        ' stays False and a later assignment tries again.
        ExtendedCoreHelp = True
    End Sub

    ''' <summary>
    ''' Builds the Capture group with three large capture buttons, together with the help button in
    ''' Assistance; it does not add about, web-site or getting-started buttons.
    ''' </summary>
    Private Sub ExtendHelpMenu()
        Dim vHelpTab As RibbonTab = GetRibbonTab("Help", "Help")
        Dim vAssistanceGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup = Me.GetRibbonTabGroup(vHelpTab, "Assistance", "Assistance")
        Dim vCaptureGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup = Me.GetRibbonTabGroup(vHelpTab, "Capture", "Capture")

        Dim vHelpButtonTool As UltraWinToolbars.ButtonTool
        vHelpButtonTool = GetTool(vAssistanceGroup, "DisplayHelp", "Display Help", GetType(UltraWinToolbars.ButtonTool), "Display Help Menu", My.Resources.Help16, My.Resources.Help32)
        vHelpButtonTool.SharedPropsInternal.Shortcut = Shortcut.F1
        vHelpButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        If Not ParentToolbarManager.Ribbon.ApplicationMenu.FooterToolbar.Tools.Exists("DisplayHelp") Then
            ParentToolbarManager.Ribbon.ApplicationMenu.FooterToolbar.Tools.Add(vHelpButtonTool)
        End If

        If Not ParentToolbarManager.Ribbon.TabItemToolbar.Tools.Exists("DisplayHelp") Then
            CType(ParentToolbarManager.Ribbon.TabItemToolbar, UltraWinToolbars.UltraToolbarBase).NonInheritedTools.AddRange(New ToolBase() {vHelpButtonTool})
        End If

        Dim vCaptureAndEmailButtonTool As UltraWinToolbars.ButtonTool
        vCaptureAndEmailButtonTool = GetTool(vCaptureGroup, "CaptureAndEmail", "Capture and Email", GetType(UltraWinToolbars.ButtonTool), "Capture Screen Shot and Email", My.Resources.CaptureAndEmail16, My.Resources.CaptureAndEmail32)
        vCaptureAndEmailButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        Dim vCAPPButtonTool As UltraWinToolbars.ButtonTool
        vCAPPButtonTool = GetTool(vCaptureGroup, "CaptureAndPrint", "Capture and Print", GetType(UltraWinToolbars.ButtonTool), "Capture Screen Shot and Print", My.Resources.CaptureAndPrint16, My.Resources.CaptureAndPrint32)
        vCAPPButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        Dim vCAPSButtonTool As UltraWinToolbars.ButtonTool
        vCAPSButtonTool = GetTool(vCaptureGroup, "CaptureAndSave", "Capture and Save", GetType(UltraWinToolbars.ButtonTool), "Capture Screen Shot and Save", My.Resources.CaptureAndSave16, My.Resources.CaptureAndSave32)
        vCAPSButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        ExtendedHelp = True
    End Sub

    ''' <summary>
    ''' Builds the fullest set: every Assistance button, the support button, and the capture
    ''' buttons. Capture and Save is placed in the Assistance group here, while Email and Print go
    ''' to the Capture group.
    ''' </summary>
    Private Sub ExtendSupportMenu()
        Dim vHelpTab As RibbonTab = GetRibbonTab("Help", "Help")
        Dim vAssistanceGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup = Me.GetRibbonTabGroup(vHelpTab, "Assistance", "Assistance")
        Dim vCaptureGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup = Me.GetRibbonTabGroup(vHelpTab, "Capture", "Capture")

        Dim vHelpButtonTool As UltraWinToolbars.ButtonTool
        vHelpButtonTool = GetTool(vAssistanceGroup, "DisplayHelp", "Display Help", GetType(UltraWinToolbars.ButtonTool), "Display Help Menu", My.Resources.Help16, My.Resources.Help32)
        vHelpButtonTool.SharedPropsInternal.Shortcut = Shortcut.F1
        vHelpButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        If Not ParentToolbarManager.Ribbon.ApplicationMenu.FooterToolbar.Tools.Exists("DisplayHelp") Then
            ParentToolbarManager.Ribbon.ApplicationMenu.FooterToolbar.Tools.Add(vHelpButtonTool)
        End If

        If Not ParentToolbarManager.Ribbon.TabItemToolbar.Tools.Exists("DisplayHelp") Then
            CType(ParentToolbarManager.Ribbon.TabItemToolbar, UltraWinToolbars.UltraToolbarBase).NonInheritedTools.AddRange(New ToolBase() {vHelpButtonTool})
        End If

        Dim vAboutButtonTool As UltraWinToolbars.ButtonTool
        vAboutButtonTool = GetTool(vAssistanceGroup, "AboutTortenix", "About Tortenix", GetType(UltraWinToolbars.ButtonTool), "Display Software Information", My.Resources.About16, My.Resources.About32)
        vAboutButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal

        Dim vOnTheWebButtonTool As UltraWinToolbars.ButtonTool
        vOnTheWebButtonTool = GetTool(vAssistanceGroup, "TortenixOnTheWeb", "Tortenix on the Web", GetType(UltraWinToolbars.ButtonTool), "Open Tortenix Web Site", My.Resources.Area16, My.Resources.Area16)
        vOnTheWebButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal

        Dim vGettingStartedButtonTool As UltraWinToolbars.ButtonTool
        vGettingStartedButtonTool = GetTool(vAssistanceGroup, "StartupHelp", "Getting Started", GetType(UltraWinToolbars.ButtonTool), "Getting Started", My.Resources.GettingStarted16, My.Resources.GettingStarted16)
        vGettingStartedButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal

        Dim vSupportTicketButtonTool As UltraWinToolbars.ButtonTool
        ' The small image of this button comes from a different resource than its large image.
        vSupportTicketButtonTool = GetTool(vAssistanceGroup, "SupportTicket", "Support Tickets", GetType(UltraWinToolbars.ButtonTool), "Support Tickets", My.Resources.Allowance32, My.Resources.SupportTicket32)
        vSupportTicketButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        Dim vCAPSButtonTool As UltraWinToolbars.ButtonTool
        vCAPSButtonTool = GetTool(vAssistanceGroup, "CaptureAndSave", "Capture and Save", GetType(UltraWinToolbars.ButtonTool), "Capture Screen Shot and Save", My.Resources.CaptureAndSave16, My.Resources.CaptureAndSave32)
        vCAPSButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        Dim vCaptureAndEmailButtonTool As UltraWinToolbars.ButtonTool
        vCaptureAndEmailButtonTool = GetTool(vCaptureGroup, "CaptureAndEmail", "Capture and Email", GetType(UltraWinToolbars.ButtonTool), "Capture Screen Shot and Email", My.Resources.CaptureAndEmail16, My.Resources.CaptureAndEmail32)
        vCaptureAndEmailButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        Dim vCAPPButtonTool As UltraWinToolbars.ButtonTool
        vCAPPButtonTool = GetTool(vCaptureGroup, "CaptureAndPrint", "Capture and Print", GetType(UltraWinToolbars.ButtonTool), "Capture Screen Shot and Print", My.Resources.CaptureAndPrint16, My.Resources.CaptureAndPrint32)
        vCAPPButtonTool.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        ExtendedSupportTickets = True
    End Sub

    ''' <summary>
    ''' Find-or-create by key: returns the existing tab if the ribbon has one under TabKey,
    ''' otherwise adds a new tab; Caption is used only when creating.
    ''' </summary>
    Private Function GetRibbonTab(ByVal TabKey As String, ByVal Caption As String) As UltraWinToolbars.RibbonTab
        Dim vReturn As UltraWinToolbars.RibbonTab = Nothing

        If ParentToolbarManager.Ribbon.Tabs.Exists(TabKey) Then
            vReturn = ParentToolbarManager.Ribbon.Tabs(TabKey)
        Else
            vReturn = New UltraWinToolbars.RibbonTab(TabKey, Caption)
            ParentToolbarManager.Ribbon.Tabs.Add(vReturn)
        End If

        Return vReturn
    End Function

    ''' <summary>
    ''' Same find-or-create rule as GetRibbonTab, applied to the groups of the given tab.
    ''' </summary>
    Private Function GetRibbonTabGroup(ByVal DestinationRibbonTab As UltraWinToolbars.RibbonTab, ByVal TabGroupKey As String, ByVal Caption As String) As UltraWinToolbars.RibbonGroup
        Dim vReturn As UltraWinToolbars.RibbonGroup = Nothing

        If DestinationRibbonTab.Groups.Exists(TabGroupKey) Then
            vReturn = DestinationRibbonTab.Groups(TabGroupKey)
        Else
            vReturn = New UltraWinToolbars.RibbonGroup(TabGroupKey, Caption)
            DestinationRibbonTab.Groups.Add(vReturn)
        End If

        Return vReturn
    End Function

    ''' <summary>
    ''' Works in two steps: it makes sure the manager holds a root tool under ToolKey, then makes
    ''' sure the group holds an instance of it. The returned value is the group instance, which
    ''' callers cast to ButtonTool. When the root tool already exists, the caption, tooltip and
    ''' images passed here are ignored.
    ''' </summary>
    Private Function GetTool(ByVal DestinationRibbonTabGroup As UltraWinToolbars.RibbonGroup, _
        ByVal ToolKey As String, ByVal Caption As String, ByVal ToolType As System.Type, _
        ByVal ToolTipText As String, ByVal SmallImage As System.Drawing.Bitmap, _
        ByVal LargeImage As System.Drawing.Bitmap) As UltraWinToolbars.ToolBase
        Dim vReturn As UltraWinToolbars.ToolBase = Nothing

        If ParentToolbarManager.Tools.Exists(ToolKey) Then
            vReturn = ParentToolbarManager.Tools(ToolKey)
        Else
            ' Creates the root tool with its shared caption, tooltip and images; it must be in the
            ' manager's Tools collection before the group can add an instance by key below.
            vReturn = AddTool(ToolKey, Caption, ToolType, ToolTipText, SmallImage, LargeImage)
            ParentToolbarManager.Tools.Add(vReturn)
        End If

        ' Reusing an existing group instance keeps repeated Extend runs from adding a second copy
        ' of the button to the group.
        If DestinationRibbonTabGroup.Tools.Exists(ToolKey) Then
            vReturn = DestinationRibbonTabGroup.Tools(ToolKey)
        Else
            vReturn = DestinationRibbonTabGroup.Tools.AddTool(ToolKey)
        End If

        Return vReturn
    End Function

    ''' <summary>
    ''' Builds an unattached root tool of one of four supported types with the same shared settings;
    ''' SmallImage and LargeImage become the small and large appearance images.
    ''' </summary>
    Private Function AddTool(ByVal ToolKey As String, ByVal Caption As String, ByVal ToolType As System.Type, ByVal ToolTipText As String, _
                        ByVal SmallImage As System.Drawing.Bitmap, ByVal LargeImage As System.Drawing.Bitmap) As Infragistics.Win.UltraWinToolbars.ToolBase

        If ToolType Is GetType(UltraWinToolbars.PopupMenuTool) Then
            Dim vPopMenu As New UltraWinToolbars.PopupMenuTool(ToolKey)
            vPopMenu.SharedProps.Caption = Caption
            vPopMenu.SharedProps.ToolTipText = ToolTipText
            vPopMenu.SharedProps.AppearancesLarge.Appearance.Image = LargeImage
            vPopMenu.SharedProps.AppearancesSmall.Appearance.Image = SmallImage
            Return vPopMenu
        ElseIf ToolType Is GetType(UltraWinToolbars.ButtonTool) Then

            Dim vTool As New UltraWinToolbars.ButtonTool(ToolKey)
            vTool.SharedProps.Caption = Caption
            vTool.SharedProps.ToolTipText = ToolTipText
            vTool.SharedProps.AppearancesLarge.Appearance.Image = LargeImage
            vTool.SharedProps.AppearancesSmall.Appearance.Image = SmallImage
            Return vTool

        ElseIf ToolType Is GetType(UltraWinToolbars.ControlContainerTool) Then
            Dim vContainer As New UltraWinToolbars.ControlContainerTool(ToolKey)
            vContainer.SharedProps.Caption = Caption
            vContainer.SharedProps.ToolTipText = ToolTipText
            vContainer.SharedProps.AppearancesLarge.Appearance.Image = LargeImage
            vContainer.SharedProps.AppearancesSmall.Appearance.Image = SmallImage
            Return vContainer
        ElseIf ToolType Is GetType(UltraWinToolbars.LabelTool) Then
            Dim vLabel As New UltraWinToolbars.LabelTool(ToolKey)
            vLabel.SharedProps.Caption = Caption
            vLabel.SharedProps.ToolTipText = ToolTipText
            vLabel.SharedProps.AppearancesLarge.Appearance.Image = LargeImage
            vLabel.SharedProps.AppearancesSmall.Appearance.Image = SmallImage
            Return vLabel
        Else
            ' Any other type gives Nothing.
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns True for keys it handled, so the caller can stop; returns False for every key when
    ''' ExtendHelp is False, even if the other flags added the buttons.
    ''' </summary>
    Public Function ProcessStandardmenu(ByVal Key As String) As Boolean

        If ExtendHelp Then
            Select Case Key
                Case "DisplayHelp"
                    ' Opens help through the shared help viewer with a fixed help address and the
                    ' current product's help name.
                    Common.HelpViewerInstance.LoadHelp("http://help.vendor.example", Common.Product.HelpName)
                    Return True

                Case "TortenixOnTheWeb"
                    ' Opens the web site through the shell, which uses the system's default
                    ' handler for the address.
                    System.Diagnostics.Process.Start("http://www.vendor.example")
                    Return True

                ' These three keys match a case but run nothing, so control leaves the Select and
                ' the function returns False, the same as for an unknown key.
                Case "AboutTortenix"

                Case "StartupHelp"
                Case "SupportTicket"

                Case "CaptureAndPrint"
                    Try

                        ' Plays the Camera sound resource asynchronously so the capture does not
                        ' wait for the sound to finish.
                        Dim ManifestStream As System.IO.UnmanagedMemoryStream = My.Resources.ResourceManager.GetStream("Camera")
                        My.Computer.Audio.Play(ManifestStream, AudioPlayMode.Background)

                        ' Alt+PrintScreen puts a picture of the active window on the clipboard.
                        ' The clipboard is cleared first and SendWait waits for the keystroke to be
                        ' processed before the clipboard is read. If the picture is still not there,
                        ' the clipboard holds no bitmap rather than older data.
                        Clipboard.Clear()
                        System.Windows.Forms.SendKeys.SendWait("%{PRTSC}")
                        Application.DoEvents()
                        Dim objImg As IDataObject = Clipboard.GetDataObject
                        Application.DoEvents()
                        ' Disposing the previous screenshot before the new one is read releases
                        ' its memory; ImgScreen then holds only the latest capture.
                        If ImgScreen IsNot Nothing Then ImgScreen.Dispose()
                        ImgScreen = objImg.GetData(DataFormats.Bitmap)
                        Dim pd As New System.Drawing.Printing.PrintDocument

                        ' The PrintPage handler draws from ImgScreen, so the field must still hold
                        ' this capture when Print runs.
                        AddHandler pd.PrintPage, AddressOf OnPrintScreen

                        ' A Nothing result means the clipboard held no bitmap after the keystroke,
                        ' so nothing is printed.
                        If ImgScreen Is Nothing Then
                            MsgBox("Screen Capture Error")
                        Else
                            ' Landscape is chosen before printing for images wider than tall;
                            ' OnPrintScreen sets the same orientation again on each page.
                            pd.DefaultPageSettings.Landscape = ImgScreen.Width > ImgScreen.Height
                            pd.Print()
                        End If

                    Catch ex As Exception
                        CoreFunctions.ShowErrorMessage("Failed to Capture and Print Screen due to the following issue - " & ex.Message, "Capture & Print")
                    End Try
                    ' Returns True even after a caught error, because the key was handled and the
                    ' error was already shown to the user.
                    Return True

                Case "CaptureAndSave"
                    Try
                        Dim ManifestStream As System.IO.UnmanagedMemoryStream = My.Resources.ResourceManager.GetStream("Camera")
                        My.Computer.Audio.Play(ManifestStream, AudioPlayMode.Background)
                        Clipboard.Clear()
                        System.Windows.Forms.SendKeys.SendWait("%{PRTSC}")

                        Application.DoEvents()

                        Dim objImg As IDataObject = Clipboard.GetDataObject
                        Application.DoEvents()
                        If ImgScreen IsNot Nothing Then ImgScreen.Dispose()
                        ImgScreen = objImg.GetData(DataFormats.Bitmap)
                        Application.DoEvents()

                        Dim FileDialog As New SaveFileDialog
                        ' Suggests Capture.bmp in a Temp folder under the user's application data
                        ' folder; the user can change the path in the dialog.
                        FileDialog.FileName = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Temp\Capture.bmp")
                        FileDialog.DefaultExt = ".bmp"
                        FileDialog.Filter = "*.bmp|*.bmp"
                        ' The image is written only when the user confirms with OK; cancelling
                        ' leaves the capture in ImgScreen without saving it.
                        Dim vResult As DialogResult = FileDialog.ShowDialog
                        If vResult = Windows.Forms.DialogResult.OK Then
                            ImgScreen.Save(FileDialog.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                            CoreFunctions.ShowMessage("Image Saved", "Capture")
                        End If

                    Catch ex As Exception
                        CoreFunctions.ShowErrorMessage("Failed to Capture and Save Screen due to the following issue - " & ex.Message, "Capture & Save")
                    End Try
                    Return True

                Case "CaptureAndEmail"
                    Try
                        Dim ManifestStream As System.IO.UnmanagedMemoryStream = My.Resources.ResourceManager.GetStream("Camera")
                        My.Computer.Audio.Play(ManifestStream, AudioPlayMode.Background)
                        Clipboard.Clear()
                        System.Windows.Forms.SendKeys.SendWait("%{PRTSC}")

                        Application.DoEvents()
                        Dim objImg As IDataObject = Clipboard.GetDataObject
                        Application.DoEvents()
                        If ImgScreen IsNot Nothing Then ImgScreen.Dispose()
                        ImgScreen = objImg.GetData(DataFormats.Bitmap)
                        Application.DoEvents()

                        ' Encodes the capture as JPEG into memory, which is then handed to the
                        ' email form as an attachment named Capture.jpg.
                        Dim vStream As New System.IO.MemoryStream
                        ImgScreen.Save(vStream, System.Drawing.Imaging.ImageFormat.Jpeg)

                        Dim Emailer As New frmEmail
                        ' The first argument is passed as Nothing; the stream and file name carry
                        ' the attachment.
                        Emailer.Display(Nothing, vStream, "Capture.jpg")

                    Catch ex As Exception
                        CoreFunctions.ShowErrorMessage("Failed to Capture and Email Screen due to the following issue - " & ex.Message, "Capture & Email")
                    End Try
                    Return True
            End Select
        End If
        ' Reached for unknown keys, for the three keys with empty cases, and for every key when
        ' ExtendHelp is False.
        Return False
    End Function

    ''' <summary>
    ''' This draws the captured image with a 40-unit margin at the left and top. It shrinks the
    ''' image to fit the page width and height less 80, and never enlarges it. Example: a page 850 wide and an
    ''' image 1920 wide give scale = (850 - 80) / 1920 ≈ 0.401, so the image is drawn about 770
    ''' wide.
    ''' </summary>
    Private Sub OnPrintScreen(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        ' Starts at 1 so an image that already fits is drawn at full size.
        Dim scale As Decimal = 1D
        If ImgScreen.Width > ImgScreen.Height Then
            ev.PageSettings.Landscape = True
        End If

        ' Width limit first, then height limit on the scaled height. Example: page 850 by 1100,
        ' image 1000 by 2000 gives 770 / 1000 = 0.77; 0.77 × 2000 = 1540 exceeds 1020, so scale
        ' becomes 1020 / 2000 = 0.51 and the image is drawn 510 by 1020.
        If ImgScreen.Width > (ev.PageBounds.Width - 80) Then
            scale = CDec((ev.PageBounds.Width - 80) / ImgScreen.Width)
        End If

        ' Comparing the already scaled height means this step can only lower the scale, so the
        ' image still fits the width after it.
        If scale * ImgScreen.Height > (ev.PageBounds.Height - 80) Then
            scale = CDec((ev.PageBounds.Height - 80) / ImgScreen.Height)
        End If

        ' The 40-unit offset at left and top, added to the 80 taken from each page dimension,
        ' leaves an equal 40-unit margin on the opposite sides when the image touches a limit.
        ev.Graphics.DrawImage(ImgScreen, Convert.ToSingle(40), Convert.ToSingle(40), Convert.ToSingle(scale * ImgScreen.Width), Convert.ToSingle(scale * ImgScreen.Height))

        ' The capture always prints on one page.
        ev.HasMorePages = False

    End Sub

End Class
