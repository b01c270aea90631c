Imports System.ComponentModel
Imports System.Windows.Forms.Form
Imports Infragistics
Imports Infragistics.Win
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject

Public Class frmSingleBase
    Inherits Tortenix.CoreV4.frmBase


    '******************************************************************************
    ' frmSingleBase
    '
    ' Purpose:  Base for all other forms to descend from
    '******************************************************************************

    Protected Delegate Sub dSetStatusText(ByVal value As String)
    ''' <summary>
    ''' These match the set* methods below, so those methods can be bound to them.
    ''' </summary>
    Protected Delegate Sub dsetProgressMaximum(ByVal value As Integer)
    Protected Delegate Sub dsetProgressValue(ByVal value As Integer)

    Protected Friend UpdateContext As UpdateContext

    Protected Sub setProgressValue(ByVal value As Integer)
        ProgressValue = value
    End Sub
    Protected Sub setProgressMaximum(ByVal value As Integer)
        ProgressMaximum = value
    End Sub
    Protected Sub setStatusText(ByVal value As String)
        StatusText = value
    End Sub
    Public Property ProgressMaximum() As Integer
        Get
            ' Panel 1 is the progress bar and panel 0 is the text panel, in designer order.
            ' Reordering the panels breaks these properties.
            Return StatusBar.Panels(1).ProgressBarInfo.Maximum
        End Get
        Set(ByVal Value As Integer)
            ' DoEvents runs even if the assignment fails. It processes every queued message, so
            ' clicks can re-enter handlers mid-operation.
            Try
                StatusBar.Panels(1).ProgressBarInfo.Maximum = Value
            Catch ex As Exception
                ' Catch any errors on loss of connection
            End Try

            ' Yield to other events to keep the screen redrawing
            Application.DoEvents()
        End Set
    End Property

    Public Property ProgressValue() As Integer
        Get
            Return StatusBar.Panels(1).ProgressBarInfo.Value
        End Get
        Set(ByVal Value As Integer)

            Try
                StatusBar.Panels(1).ProgressBarInfo.Value = Value
            Catch ex As Exception
                'Catch any errors caused by tha dashboard connection closing
            End Try

            ' Yield to other events to keep the screen redrawing
            Application.DoEvents()
        End Set

    End Property

    Public Property StatusText() As String
        Get
            Return StatusBar.Panels(0).Text
        End Get
        Set(ByVal Value As String)
            Try
                ' The screen only yields when the text actually changes.
                If StatusBar.Panels(0).Text <> Value Then
                    StatusBar.Panels(0).Text = Value
                    ' Yield to other events to keep the screen redrawing
                    Application.DoEvents()
                End If
            Catch ex As Exception
                'Catch any errors caused by tha dashboard connection closing
            End Try
        End Set
    End Property
    Public Sub SetToolVisibility(ByVal ToolName As String, ByVal Visible As Boolean)
        Try
            ' An unknown tool key is reported to the user instead of thrown.
            tbSingleBase.Tools(ToolName).SharedProps.Visible = Visible
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("SetToolVisibility - Tool " & ToolName & " is not a member of this form", "SetToolVisibility")
        End Try
    End Sub

    '******************************************************************************
    ' RibbonManager methods and properties
    '
    ' Purpose:  for handling events and setting flags required throughout the system
    '******************************************************************************

#Region "ProgressBarMethods"

    ''' <summary>
    ''' The setter calls SetMenu even when the value is unchanged. The Save and Close and Undo
    ''' buttons therefore track this flag only through this property.
    ''' </summary>
    Public Overridable Property Modified() As Boolean
        Get
            Return m_Modified
        End Get
        Set(ByVal Value As Boolean)
            ' The data has been modified.
            m_Modified = Value

            ' Set the menu options
            SetMenu()
        End Set
    End Property


    ''' <summary>
    ''' The base version does nothing. Undo ignores the result.
    ''' </summary>
    Public Overridable Function ClearForm() As Boolean

        Return False

    End Function


    ''' <summary>
    ''' The base version clears Modified, so the Closing handler then passes without asking.
    ''' Overrides should do the same or return False.
    ''' </summary>
    Public Overridable Function UpdateOK() As Boolean

        ' no longer modified
        Modified = False

        Return True

    End Function

    Public Overridable Sub UpdateData()

    End Sub

    Private m_Modified As Boolean

    ''' <summary>
    ''' This also replaces panel 0's text with "Changed" or "Unchanged", overwriting any progress
    ''' message.
    ''' </summary>
    Public Sub SetMenu()
        Const YES = True
        Const NO = False

        ' Set up menu options
        SuspendLayout()
        Select Case Modified
            Case NO
                ' Disable update stuff
                tbSingleBase.Tools("SaveAndClose").SharedProps.Enabled = False
                tbSingleBase.Tools("Undo").SharedProps.Enabled = False
            Case YES
                ' Enable update stuff
                tbSingleBase.Tools("SaveAndClose").SharedProps.Enabled = True
                tbSingleBase.Tools("Undo").SharedProps.Enabled = True
        End Select
        ' Save status text
        StatusBar.Panels(0).Text = IIf(Modified, "Changed", "Unchanged")
        ResumeLayout()

    End Sub
#End Region

    '******************************************************************************
    ' RibbonManager methods and properties
    '
    ' Purpose:  for handling events and setting flags required throughout the system
    '******************************************************************************

#Region "DashboardManagers"

    Public Overridable Function RequestUpdate() As Boolean
        ' This sub is used by the toolbar to change and also to close the form currently displayed
        ' It will ask the user if they want to save and return true, false or cancel
        ' as appropriate

        If Modified Then
            ' Save information here
            Me.ProcessTabKey(True)
            ' Yes saves and closes only if UpdateOK succeeds. No closes without saving. Cancel, or
            ' any other result, keeps the form open.
            Select Case Tortenix.CoreV4.CoreFunctions.Prompt(m_FunctionKey, "Save Changes", MessageBoxButtons.YesNoCancel)
                Case DialogResult.Yes
                    UpdateData()
                    Return UpdateOK()
                Case DialogResult.No
                    Return True
                Case Else
                    Return False
            End Select
        Else
            Return True
        End If

    End Function
#End Region
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub frm_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Me.Close in the Quit and SaveAndClose paths raises this event, which runs RequestUpdate
        ' again. After a successful save the base UpdateOK has cleared Modified, so no second
        ' prompt appears.
        If Not RequestUpdate() Then
            e.Cancel = True
        Else
            ' Load adds the form to OpenForms. It is removed only when the close goes ahead, so a
            ' cancelled close leaves it listed.
            CoreV4.Common.OpenForms.Remove(Me)
            GC.Collect()
        End If
    End Sub

    Protected Friend Overridable Sub InitialiseFunction()
        ' The caption copies Text once. Later title changes do not reach the ribbon.
        tbSingleBase.Ribbon.Caption = Me.Text
    End Sub

    '******************************************************************************
    ' Form events raised by  methods and properties
    '
    '******************************************************************************

#Region "FormEvents"

    Private Sub frmBase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        OpenForms.Add(Me)

        If Not Me.DesignMode Then
            ' This runs only at run time. In the designer, UpdateContext stays Nothing.
            UpdateContext = New UpdateContext(CurrenttblUser.UserID, m_FunctionKey)

            If Common.Product IsNot Nothing Then
                Me.Icon = StyleManager.Icon()
                tbSingleBase.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
            End If
        End If
    End Sub

    Private Sub Ribbon_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbSingleBase.ToolClick
        ' Process anything that is in the base class

        If Not RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then
            ' Only keys the RibbonExtender did not handle arrive here. Unlisted keys go to the
            ' overridable ToolClick.
            Select Case e.Tool.Key
                Case "AboutTortenix"
                    Dim frm As New frmAbout()
                    frm.ShowDialog()
                    frm.Dispose()
                Case "SaveAndClose"
                    'This is set in the form to be as follows:
                    ' at the end either
                    '   1. If OK to update - save and close
                    Me.ProcessTabKey(True)
                    UpdateData()
                    ' UpdateData always runs before UpdateOK. An override that returns False keeps
                    ' the window open.
                    If UpdateOK() Then Me.Close()
                Case "Quit"
                    Me.ProcessTabKey(True)
                    If RequestUpdate() Then
                        Modified = False
                        Me.Close()
                    End If
                Case "Undo"
                    ClearForm()

                    ' A fresh context is created for the same user and function key, as on load.
                    UpdateContext = New UpdateContext(CurrenttblUser.UserID, m_FunctionKey)

                Case Else
                    ToolClick(e)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The caller ignores the return value.
    ''' </summary>
    Public Overridable Function ToolClick(e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean


    End Function
#End Region

#Region "RibbonControl"
    Public Function getRibbonTab(ByVal key As String) As Infragistics.Win.UltraWinToolbars.RibbonTab

        If tbSingleBase.Ribbon.Tabs.Exists(key) Then
            Return tbSingleBase.Ribbon.Tabs(key)
        Else
            ' The caller gets Nothing after the message and must check for it.
            CoreFunctions.ShowErrorMessage("GetRibbonTab - Tab " & key & " is not a member of this form", "GetRibbonTab")
            Return Nothing
        End If

    End Function

    Protected Friend Sub SetRibbonGroupVisibility(ByVal RibbonTabKey As String, ByVal RibbonGroupKey As String, ByVal Visible As Boolean)

        If Me.tbSingleBase.Ribbon.Tabs.Exists(RibbonTabKey) AndAlso Me.tbSingleBase.Ribbon.Tabs(RibbonTabKey).Groups.Exists(RibbonGroupKey) Then
            Me.tbSingleBase.Ribbon.Tabs(RibbonTabKey).Groups(RibbonGroupKey).Visible = Visible
        Else
            CoreFunctions.ShowErrorMessage("SetRibbonGroupVisibility - Tab " & RibbonTabKey & " Group " & RibbonGroupKey & " is not a member of this form", "SetRibbonGroupVisibility")
        End If

    End Sub


    Protected Friend Function AddRibbonTab(ByVal Key As String, ByVal Description As String, ByVal Visible As Boolean) As Infragistics.Win.UltraWinToolbars.RibbonTab
        ' For an existing key, the existing tab is returned and Description and Visible are
        ' ignored.
        If Me.tbSingleBase.Ribbon.Tabs.Exists(Key) Then
            Return Me.tbSingleBase.Ribbon.Tabs(Key)
        Else
            Dim RibbonTab As New Infragistics.Win.UltraWinToolbars.RibbonTab(Key, Description)
            Me.tbSingleBase.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab})

            RibbonTab.Visible = Visible
            Return RibbonTab
        End If

    End Function
    Public Function AddRibbonTool(ByVal TabKey As String, ByVal GroupKey As String, ByVal ToolKey As String, ByVal ToolCaption As String) As Win.UltraWinToolbars.ButtonTool

        Dim Tool As New Win.UltraWinToolbars.ButtonTool(ToolKey)

        Tool.SharedProps.Caption = ToolCaption
        tbSingleBase.Tools.Add(Tool)
        ' The tool must be in the manager's Tools collection before a group can add it by key. The
        ' tab and group must already exist.
        tbSingleBase.Ribbon.Tabs(TabKey).Groups(GroupKey).Tools.AddTool(ToolKey)
        Return Tool

    End Function

    Public Sub AddRibbonGroup(ByVal TabKey As String, ByVal GroupKey As String, ByVal GroupCaption As String)

        Dim Group As New Win.UltraWinToolbars.RibbonGroup(GroupKey, GroupCaption)

        ' The tab is not checked first, unlike in AddRibbonTab.
        tbSingleBase.Ribbon.Tabs(TabKey).Groups.Add(Group)


    End Sub

#End Region

End Class
