' A base form for data-entry screens that turns ribbon tool clicks into a New, Save, Undo and Quit
' workflow. Derived forms supply the real work by overriding ClearForm, UpdateData, UpdateOK and
' ToolBarClick. The Modified flag drives SetMenu, which shows or hides the save-related tools and
' sets the status text. Tools switched off with SetToolDisabled are kept in a list, so later
' visibility changes leave them hidden until SetToolEnabled is called. RequestUpdate asks the user
' about unsaved changes before New, Quit or closing the form lets them be lost.
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Public Class frmInputBase
    Inherits CoreV4.frmBase


    ''' <summary>
    ''' Raised only for tool keys that are not handled by RibbonExtender, by this form's own cases
    ''' or by a derived ToolBarClick override.
    ''' </summary>
    Public Event ToolClick(ByVal toolKey As String)


    Private m_Modified As Boolean ' Used to indicate that the data has been changed.
    ''' <summary>
    ''' Holds the names of tools turned off by SetToolDisabled. SetToolVisibility and SetToolVisible
    ''' skip any name in this list, so a change to Modified cannot bring these tools back.
    ''' </summary>
    Private ListOfDisabledTools As New List(Of String)

    ''' <summary>
    ''' These three signatures match setStatusText, setProgressMaximum and setProgressValue further
    ''' down.
    ''' </summary>
    Protected Delegate Sub dSetStatusText(ByVal value As String)
    Protected Delegate Sub dsetProgressMaximum(ByVal value As Integer)
    Protected Delegate Sub dsetProgressValue(ByVal value As Integer)
    ''' <summary>
    ''' Replaced by a new instance, built from the current user's ID and m_FunctionKey, on every
    ''' New, Save, SaveAndNew, SaveAndClose and Undo click.
    ''' </summary>
    Protected Friend UpdateContext As DataObject.UpdateContext

    ''' <summary>
    ''' The progress bar lives in status bar panel 1 and the status text in panel 0. DoEvents
    ''' repaints the bar during long work on the UI thread, but it also lets any queued clicks run
    ''' inside this setter.
    ''' </summary>
    Public Property ProgressMaximum As Integer
        Get
            Return StatusBar.Panels(1).ProgressBarInfo.Maximum
        End Get
        Set(ByVal value As Integer)
            StatusBar.Panels(1).ProgressBarInfo.Maximum = value
            Application.DoEvents()
        End Set
    End Property
    Public Property ProgressValue As Integer
        Get
            Return StatusBar.Panels(1).ProgressBarInfo.Value
        End Get
        Set(ByVal value As Integer)
            StatusBar.Panels(1).ProgressBarInfo.Value = value
            Application.DoEvents()
        End Set
    End Property
    Public Property StatusText As String
        Get
            Return StatusBar.Panels(0).Text
        End Get
        Set(ByVal value As String)
            ' Skips both the assignment and DoEvents when the text is unchanged, so repeated
            ' identical messages cost nothing.
            If StatusBar.Panels(0).Text <> value Then
                StatusBar.Panels(0).Text = value
                Application.DoEvents()
            End If

        End Set
    End Property

    ''' <summary>
    ''' TabKey must name a tab that already exists on the ribbon, for example one created by
    ''' AddRibbonTab.
    ''' </summary>
    Public Sub AddRibbonGroup(ByVal TabKey As String, ByVal GroupKey As String, ByVal GroupCaption As String)
        Dim ribbonGroupTotals As New RibbonGroup(GroupKey, GroupCaption)
        tbInputBase.Ribbon.Tabs(TabKey).Groups.Add(ribbonGroupTotals)

    End Sub
    ''' <summary>
    ''' The tool is first registered by key in the toolbar manager's Tools collection, and then the
    ''' group refers to it by that key, so the order of these two steps matters.
    ''' </summary>
    Public Sub AddRibbonTool(ByVal TabKey As String, ByVal GroupKey As String, ByVal ToolKey As String, ByVal ToolCaption As String)

        Dim buttonAddTotalColumn As New ButtonTool(ToolKey)
        buttonAddTotalColumn.SharedProps.Caption = ToolCaption

        tbInputBase.Tools.Add(buttonAddTotalColumn)
        tbInputBase.Ribbon.Tabs(TabKey).Groups(GroupKey).Tools.AddTool(ToolKey)
    End Sub
    ''' <summary>
    ''' Does the same as AddRibbonTool but returns the new ButtonTool, so the caller can set further
    ''' properties on it.
    ''' </summary>
    Public Function AddRibbonButtonTool(ByVal TabKey As String, ByVal GroupKey As String, ByVal ToolKey As String, ByVal ToolCaption As String) As ButtonTool

        Dim buttonAddTotalColumn As New ButtonTool(ToolKey)
        buttonAddTotalColumn.SharedProps.Caption = ToolCaption

        tbInputBase.Tools.Add(buttonAddTotalColumn)
        tbInputBase.Ribbon.Tabs(TabKey).Groups(GroupKey).Tools.AddTool(ToolKey)
        Return buttonAddTotalColumn
    End Function


    ''' <summary>
    ''' A key that is not on the form is reported in a message box instead of being thrown to the
    ''' caller.
    ''' </summary>
    Public Sub SetToolVisibility(ByVal ToolName As String, ByVal Visible As Boolean)
        Try
            If Not ListOfDisabledTools.Contains(ToolName) Then
                tbInputBase.Tools(ToolName).SharedProps.Visible = Visible
            End If
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("SetToolVisibility - Tool " & ToolName & " is not a member of this form", "SetToolVisibility")
        End Try
    End Sub
    Public Sub SetToolDisabled(ByVal ToolName As String)
        Try
            tbInputBase.Tools(ToolName).SharedProps.Enabled = False
            tbInputBase.Tools(ToolName).SharedProps.Visible = False
            If Not ListOfDisabledTools.Contains(ToolName) Then
                ListOfDisabledTools.Add(ToolName)
            End If
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("DisableToolVisibility - Tool " & ToolName & " is not a member of this form", "DisableToolVisibility")
        End Try
    End Sub
    ''' <summary>
    ''' The tool becomes visible whatever Modified is. For example, enabling "Save" on an unchanged
    ''' form shows it until the next SetMenu call hides it again.
    ''' </summary>
    Public Sub SetToolEnabled(ByVal ToolName As String)
        Try
            tbInputBase.Tools(ToolName).SharedProps.Enabled = True
            tbInputBase.Tools(ToolName).SharedProps.Visible = True
            If ListOfDisabledTools.Contains(ToolName) Then
                ListOfDisabledTools.Remove(ToolName)
            End If
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("EnableToolVisibility - Tool " & ToolName & " is not a member of this form", "EnableToolVisibility")
        End Try
    End Sub

    ''' <summary>
    ''' Every assignment calls SetMenu, even when the value is the same.
    ''' </summary>
    Public Property Modified() As Boolean

        Get
            Return m_Modified
        End Get
        Set(ByVal Value As Boolean)

            m_Modified = Value
            ' We have an updated situation so Show the Save button and the Undo Button.
            ' Unless there is no change to the data that we are editing.
            ' Any Change in data sets Modified to true.
            SetMenu()
        End Set
    End Property

    ''' <summary>
    ''' These overridable hooks have empty bodies, so in the base class the functions return False.
    ''' As a result, SaveAndClose never closes the form and answering Yes in RequestUpdate returns
    ''' False unless a derived form overrides UpdateOK.
    ''' </summary>
    Public Overridable Function ClearForm() As Boolean


    End Function
    Public Overridable Function UpdateOK() As Boolean


    End Function
    Public Overridable Sub UpdateData()

    End Sub

    ''' <summary>
    ''' With Modified True, the Save, SaveAndClose, SaveAndNew and Undo tools are shown and the
    ''' status reads "Changed". With it False, they are hidden and the status reads "Unchanged".
    ''' SuspendLayout and ResumeLayout batch the four visibility changes into one layout pass.
    ''' </summary>
    Public Sub SetMenu()
        SuspendLayout()
        SetToolVisible("Save", Modified)
        SetToolVisible("SaveAndClose", Modified)
        SetToolVisible("SaveAndNew", Modified)
        SetToolVisible("Undo", Modified)
        If Not StatusBar.IsDisposed Then
            StatusBar.Panels(0).Text = IIf(Modified = True, "Changed", "Unchanged")
        End If
        ResumeLayout()
    End Sub
    ''' <summary>
    ''' Unlike SetToolVisibility this has no Try, so each of the four keys SetMenu passes must exist
    ''' in tbInputBase.Tools.
    ''' </summary>
    Private Sub SetToolVisible(ByVal ToolName As String, ByVal Visible As Boolean)
        If Not ListOfDisabledTools.Contains(ToolName) Then
            tbInputBase.Tools(ToolName).SharedProps.Visible = Visible
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the caller may go on. That means the form is unmodified, the user chose No
    ''' (discarding changes), or the user chose Yes and UpdateOK returned True. Cancel returns
    ''' False. ProcessTabKey moves focus off the active control first, so its pending edit is
    ''' applied before the prompt.
    ''' </summary>
    Public Overridable Function RequestUpdate() As Boolean


        If Modified = True Then
            ProcessTabKey(True)
            Select Case CoreFunctions.Prompt("Save Changes", "Save Changes", MessageBoxButtons.YesNoCancel)
                Case DialogResult.Yes
                    UpdateData()
                    Return UpdateOK()
                Case DialogResult.No
                    Return True
                Case Else
                    Return False
            End Select
        End If

        Return True
    End Function

    Private Sub Ribbon_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbInputBase.ToolClick
        ' Standard menu keys handled by RibbonExtender stop here and never reach the cases below.
        If RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then
            Return
        End If

        Select Case e.Tool.Key

            Case "AboutTortenix"
                Dim frmA As New frmAbout
                frmA.ShowDialog()
                frmA.Dispose()

            Case "New"
                ' The form is cleared only if RequestUpdate allows it. Modified is then reset so
                ' the save tools hide again.
                If RequestUpdate() Then
                    ClearForm()
                    UpdateContext = New UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)
                    Modified = False
                End If

            ' Save ignores the result of UpdateOK and does not reset Modified here.
            Case "Save"
                ProcessTabKey(True)
                UpdateContext = New UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)
                UpdateData()
                UpdateOK()
            Case "SaveAndNew"
                ProcessTabKey(True)
                UpdateContext = New UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)
                UpdateData()
                If UpdateOK() Then
                    ClearForm()
                End If

            Case "SaveAndClose"
                ProcessTabKey(True)
                UpdateContext = New UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)
                UpdateData()
                If UpdateOK() Then
                    Close()
                End If

            ' Setting Modified to False before Close makes the Closing handler's RequestUpdate
            ' return True without asking the user a second time.
            Case "Quit"
                ProcessTabKey(True)
                If RequestUpdate() Then
                    Modified = False
                    Close()
                End If
            ' Undo discards edits by calling ClearForm with no prompt.
            Case "Undo"
                ClearForm()
                UpdateContext = New UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)
                Modified = False
            Case Else
                ' A derived ToolBarClick returns True when it handled the key. Otherwise the key
                ' goes out through the ToolClick event. Since the base version returns False,
                ' every remaining key is raised unless it is overridden.
                If ToolBarClick(e) Then

                Else
                    RaiseEvent ToolClick(e.Tool.Key)
                End If

        End Select

    End Sub
    ''' <summary>
    ''' When the key already exists, the existing tab is returned and the Visible argument is
    ''' ignored. New tabs are placed just before the "Help" tab.
    ''' </summary>
    Protected Friend Function AddRibbonTab(ByVal Key As String, ByVal Description As String, ByVal Visible As Boolean) As RibbonTab
        If tbInputBase.Ribbon.Tabs.Exists(Key) Then
            Return tbInputBase.Ribbon.Tabs(Key)
        End If

        Dim ribbonTab As New Infragistics.Win.UltraWinToolbars.RibbonTab(Key, Description)
        tbInputBase.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {ribbonTab})
        tbInputBase.Ribbon.Tabs(ribbonTab.Key).Reposition(tbInputBase.Ribbon.Tabs("Help"), Infragistics.Win.RelativePosition.Before)
        ribbonTab.Visible = Visible
        Return ribbonTab
    End Function

    Protected Friend Sub SwitchRibbonTab(ByVal Key As String)

        If tbInputBase.Ribbon.Tabs.Exists(Key) Then

            ' SelectedTab is assigned only when it actually changes.
            If tbInputBase.Ribbon.SelectedTab.Key <> Key Then
                tbInputBase.Ribbon.SelectedTab = tbInputBase.Ribbon.Tabs(Key)
            End If
        Else
            CoreFunctions.ShowErrorMessage("Cannot switch to Ribbon Tab " & Key & " it does not exist", "SwitchRibbonTab")
        End If
    End Sub
    Protected Friend Sub HideRibbonTab(ByVal Key As String, ByVal NewRibbonTabKey As String)

        If tbInputBase.Ribbon.Tabs.Exists(Key) Then
            tbInputBase.Ribbon.Tabs(Key).Visible = False
            ' The other tab is selected only if it exists. Otherwise the current selection is left
            ' as it is.
            If tbInputBase.Ribbon.Tabs.Exists(NewRibbonTabKey) Then
                tbInputBase.Ribbon.SelectedTab = tbInputBase.Ribbon.Tabs(NewRibbonTabKey)
            End If

        Else
            CoreFunctions.ShowErrorMessage("Cannot hide to Ribbon Tab " & Key & " it does not exist", "SwitchRibbonTab")
        End If
    End Sub

    Protected Friend Sub ShowRibbonTab(ByVal Key As String, ByVal SelectTab As Boolean)

        If tbInputBase.Ribbon.Tabs.Exists(Key) Then

            tbInputBase.Ribbon.Tabs(Key).Visible = True
            If SelectTab Then
                tbInputBase.Ribbon.SelectedTab = tbInputBase.Ribbon.Tabs(Key)
            End If
        Else
            CoreFunctions.ShowErrorMessage("Cannot hide to Ribbon Tab " & Key & " it does not exist", "SwitchRibbonTab")
        End If
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' If the logo cannot be loaded, the error is swallowed and the application menu button
            ' keeps its default image.
            tbInputBase.Ribbon.ApplicationMenuButtonImage = CoreV4.StyleManager.LogoMenu
        Catch ex As Exception

        End Try

    End Sub




    ''' <summary>
    ''' If RequestUpdate refuses, closing is cancelled. Otherwise the form is removed from
    ''' Common.OpenForms, matching the Add call in the Load handler.
    ''' </summary>
    Private Sub frmRecordCardBase_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Not RequestUpdate() Then
            e.Cancel = True 'User does not want to save (or cancel) so stop form closing
        Else
            Common.OpenForms.Remove(Me)
            GC.Collect()
        End If
    End Sub

    Public Sub ShowPopupMenu(ByVal key As String)
        Try
            tbInputBase.ShowPopup(key)

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("ShowPopupMenu - PopupMenu " & key & " is not a member of this form", "ShowPopupMenu")

        End Try

    End Sub

    Protected Friend Overridable Sub InitialiseFunction()
        tbInputBase.Ribbon.Caption = Text
    End Sub

    Public Overridable Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

    End Function

    Private Sub frmBase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Common.OpenForms.Add(Me)
        ' The style icon is applied only when Common.Product is set.
        If Not Common.Product Is Nothing Then
            Icon = CoreV4.StyleManager.Icon
        End If
    End Sub

    ''' <summary>
    ''' These wrappers forward to the properties above, so each status update still goes through its
    ''' DoEvents call.
    ''' </summary>
    Protected Sub setProgressValue(ByVal value As Integer)
        ProgressValue = value
    End Sub

    Protected Sub setProgressMaximum(ByVal value As Integer)
        ProgressMaximum = value
    End Sub

    Protected Sub setStatusText(ByVal value As String)
        StatusText = value
    End Sub

End Class
