' Base edit form that keeps a modified flag, asks whether to save before closing, and routes
' ribbon clicks to handlers that subclasses override. Setting Modified calls SetMenu, which
' enables or disables the ApplyChanges and CancelChanges tools and updates the status text. On
' Load the form adds itself to Common.OpenForms and builds an UpdateContext. On Closing,
' RequestUpdate decides whether the form may close, and the form leaves Common.OpenForms only when
' it does. Saving is done in the overridable ApplyChanges, and ChangesApplied is raised straight
' after it.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Public Class frmEditBase
    Public Event ChangesApplied(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend UpdateContext As UpdateContext

    Public Sub New()
        InitializeComponent()
        ' Any exception while setting the menu logo is caught and ignored, so construction still
        ' completes.
        Try
            If Not Common.Product Is Nothing Then
                tbMain.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Property Modified() As Boolean
        Get
            Return m_modified
        End Get
        Set(ByVal value As Boolean)

            m_modified = value
            ' Refreshing the menu on every assignment keeps the tools and the status panel in step
            ' with the flag.
            SetMenu()

        End Set
    End Property

    Private m_modified As Boolean

    ''' <summary>
    ''' Updates the file menus to reflect the state of the data
    ''' </summary>
    ''' <remarks></remarks>
    Sub SetMenu()
        tbMain.Tools("ApplyChanges").SharedProps.Enabled = m_modified
        tbMain.Tools("CancelChanges").SharedProps.Enabled = m_modified
        Me.StatusBar.Panels(1).Text = IIf(m_modified, "Changed", "Unchanged")
    End Sub

    ''' <summary>
    ''' The checks to be done before closing the form
    ''' </summary>
    ''' <returns>Whether data has been saved, or the save aborts</returns>
    ''' <remarks></remarks>

    Public Overridable Function RequestUpdate() As Boolean
        Try
            ' An unmodified form closes without a prompt.
            If m_modified Then
                ' Yes saves and then closes, No closes without saving, and Cancel or any other
                ' result returns False, which keeps the form open.
                Select Case CoreFunctions.Prompt("Save Changes", "Save Changes", MessageBoxButtons.YesNoCancel)
                    Case Windows.Forms.DialogResult.Yes
                        ApplyChanges()
                        RaiseEvent ChangesApplied(Me, New EventArgs)
                        Return True
                    Case Windows.Forms.DialogResult.No
                        Return True
                    Case Else
                        Return False
                End Select
            Else
                Return True
            End If
        Catch ex As Exception
            ' An error here also returns False, so the form stays open instead of losing changes.
            CoreFunctions.ShowErrorMessage("RequestUpdate - " & ex.Message, "RequestUpdate")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Empty in the base class; a subclass puts its save logic here.
    ''' </summary>
    Public Overridable Sub ApplyChanges()

    End Sub

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This handler has no Handles clause, so it must be wired to controls with AddHandler.
        Me.Modified = True
    End Sub


    Private Sub tbMain_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbMain.ToolClick

        ' The form's own keys are handled only when ProcessStandardmenu returns False.
        If Not Me.RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then
            Select Case e.Tool.Key
                Case "AboutTortenix"
                    Dim aboutbox As New frmAbout
                    aboutbox.ShowDialog()
                    aboutbox.Dispose()
                Case "ApplyChanges"
                    ApplyChanges()
                    RaiseEvent ChangesApplied(Me, New EventArgs)
                Case "CancelChanges"
                    ' Clearing the flag first makes RequestUpdate return True during Closing, so
                    ' the form closes without asking to save.
                    Modified = False
                    Me.Close()
                Case "Close"
                    Me.Close()
                Case Else
                    ' Unknown keys go to the overridable ToolClick, and its return value is
                    ' ignored here.
                    ToolClick(e)
            End Select
        End If
    End Sub

    Private Sub frm_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If Not RequestUpdate() Then
            ' Cancelling the close keeps the form open after the user cancels the prompt or the
            ' prompt fails.
            e.Cancel = True
        Else
            Common.OpenForms.Remove(Me)
            GC.Collect()
        End If


    End Sub

    Protected Friend Overridable Sub InitialiseFunction()
        tbMain.Ribbon.Caption = Me.Text
    End Sub

    Private Sub frmBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This runs only at run time, so the form is not registered and has no UpdateContext in
        ' the designer.
        If Not Me.DesignMode Then
            Common.OpenForms.Add(Me)
            If Not Common.Product Is Nothing Then
                Me.Icon = StyleManager.Icon
            End If

            ' UpdateContext exists only after Load, so subclass code that uses it must run after
            ' this point.
            UpdateContext = New UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)

        End If
    End Sub


    ''' <summary>
    ''' Set each RibbonGroup visibilty
    ''' </summary>
    ''' <param name="RibbonTabKey">RibbonTab Key</param>
    ''' <param name="RibbonGroupKey">RibbonGroup Key</param>
    ''' <param name="Visible">Visibility</param>
    ''' <remarks></remarks>
    Protected Friend Sub SetRibbonGroupVisibility(ByVal RibbonTabKey As String, ByVal RibbonGroupKey As String, ByVal Visible As Boolean)

        If tbMain.Ribbon.Tabs.Exists(RibbonTabKey) Then
            If tbMain.Ribbon.Tabs(RibbonTabKey).Groups.Exists(RibbonGroupKey) Then
                tbMain.Ribbon.Tabs(RibbonTabKey).Groups(RibbonGroupKey).Visible = Visible
            Else
                ' Whether the tab or the group is missing, the same message is shown and the
                ' visibility stays as it was.
                CoreFunctions.ShowErrorMessage("SetRibbonGroupVisibility - Tab " & RibbonTabKey & " Group " & RibbonGroupKey & " is not a member of this form", "SetRibbonGroupVisibility")
            End If
        Else
            CoreFunctions.ShowErrorMessage("SetRibbonGroupVisibility - Tab " & RibbonTabKey & " Group " & RibbonGroupKey & " is not a member of this form", "SetRibbonGroupVisibility")
        End If
    End Sub

    ''' <summary>
    ''' Handles when a form level toolbar is pressed
    ''' </summary>
    ''' <param name="e">Toolevents from Infragistics</param>
    ''' <returns>True if the function has been handled</returns>
    ''' <remarks></remarks>
    Public Overridable Function ToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        ' Returning False means the key was not handled; subclasses override this to handle their
        ' own tools.
        Return False
    End Function

    ''' <summary>
    ''' Sets a tool to be visible or not
    ''' </summary>
    ''' <param name="ToolName">Key assigned to the tool</param>
    ''' <param name="Visible">Whether it is go to be visible</param>
    ''' <remarks></remarks>
    Public Sub SetToolVisibility(ByVal ToolName As String, ByVal Visible As Boolean)
        Try
            ' Any exception from the lookup or the assignment is reported as a tool that does not
            ' belong to this form.
            tbMain.Tools(ToolName).SharedProps.Visible = Visible
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("SetToolVisibility - Tool " & ToolName & " is not a member of this form", "SetToolVisibility")
        End Try

    End Sub


    Public Function GetRibbonTab(ByVal key As String) As Infragistics.Win.UltraWinToolbars.RibbonTab
        If tbMain.Ribbon.Tabs.Exists(key) Then
            Return tbMain.Ribbon.Tabs(key)
        Else
            ' After showing the error, Nothing is returned, so callers must check for it.
            CoreFunctions.ShowErrorMessage("GetRibbonTab - Tab " & key & " is not a member of this form", "GetRibbonTab")
            Return Nothing
        End If

    End Function
    Protected Friend Function AddRibbonTab(ByVal Key As String, ByVal Description As String, ByVal Visible As Boolean) As Infragistics.Win.UltraWinToolbars.RibbonTab

        If tbMain.Ribbon.Tabs.Exists(Key) Then
            ' If a tab with this key already exists, it is returned unchanged and the Visible
            ' argument is ignored.
            Return tbMain.Ribbon.Tabs(Key)
        Else
            Dim RibbonTab As New Infragistics.Win.UltraWinToolbars.RibbonTab(Key, Description)
            tbMain.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab})

            ' The new tab is positioned relative to the tab keyed Help, so the ribbon must contain
            ' a Help tab.
            tbMain.Ribbon.Tabs(RibbonTab.Key).Reposition(tbMain.Ribbon.Tabs("Help"), 0)
            RibbonTab.Visible = Visible
            Return RibbonTab
        End If
    End Function

End Class
