' A base form for read-only screens that owns a ribbon toolbar manager (tbReadOnlyBase) and a
' status bar, exposing status text and a progress bar through properties that pump the message
' loop after each change. On load the form adds itself to Common.OpenForms, and it removes itself
' again when closing. Ribbon tool clicks go first to RibbonExtender.ProcessStandardmenu; keys it
' leaves unhandled are dealt with here for About, Close and Refresh, and all others go to the
' overridable ToolBarClick. The remaining helpers create or look up ribbon tabs, groups and tools
' and change their captions or visibility, several of them reporting unknown keys through
' CoreFunctions.ShowErrorMessage rather than throwing.
Imports Infragistics.Win.UltraWinToolbars
Imports System.ComponentModel

Public Class frmReadOnlyBase
    Inherits frmBase

    'Code for the Status Bar
#Region " Status Bar Delegates "
    ''' <summary>
    ''' These signatures match the setStatusText, setProgressMaximum and setProgressValue subs
    ''' below, so those subs can be wrapped in these delegates.
    ''' </summary>
    Protected Delegate Sub dSetStatusText(ByVal value As String)
    Protected Delegate Sub dsetProgressMaximum(ByVal value As Integer)
    Protected Delegate Sub dsetProgressValue(ByVal value As Integer)
#End Region
    ''' <summary>
    ''' Plain sub wrappers around the properties, giving the delegates above a method target.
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

    Public Property ProgressMaximum() As Integer
        Get
            ' Panel index 2 holds the progress bar, while panel 1 holds the status text.
            Return StatusBar.Panels(2).ProgressBarInfo.Maximum
        End Get
        Set(ByVal value As Integer)
            StatusBar.Panels(2).ProgressBarInfo.Maximum = value
            ' DoEvents lets the status bar repaint during long work on the UI thread, but it also
            ' runs any other pending messages, so other event handlers can execute inside this
            ' setter.
            Application.DoEvents()
        End Set
    End Property

    Public Property ProgressValue() As Integer
        Get
            Return StatusBar.Panels(2).ProgressBarInfo.Value
        End Get
        Set(ByVal value As Integer)
            StatusBar.Panels(2).ProgressBarInfo.Value = value
            Application.DoEvents()
        End Set
    End Property

    Public Property StatusText() As String
        Get
            Return StatusBar.Panels(1).Text
        End Get
        Set(ByVal value As String)
            ' Assigning and pumping messages only when the text actually differs keeps repeated
            ' identical updates in a loop cheap.
            If StatusBar.Panels(1).Text <> value Then
                StatusBar.Panels(1).Text = value
                Application.DoEvents()
            End If
        End Set
    End Property

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Try ' Main form causes this to throw error as common product has not been set
            ' The ribbon logo is set only once a product is configured. Any exception is swallowed
            ' so that construction finishes with the default image.
            If Common.Product IsNot Nothing Then tbReadOnlyBase.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
        Catch ex As Exception

        End Try

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Undoes the registration made in frmBase_Load, so the shared list holds only forms that
        ' are still open.
        Common.OpenForms.Remove(Me)
        GC.Collect()
    End Sub

    Protected Friend Sub InitialiseFunction()
        ' Copies the form's Text at the time of the call, so later changes to Text are not
        ' reflected unless this is called again.
        tbReadOnlyBase.Ribbon.Caption = Me.Text

    End Sub

    ' refreshs data displayed on form - called from toolbarClick function when refresh button is pressed
    Protected Overridable Sub RefreshData()
    End Sub

    Protected Friend UpdateContext As Tortenix.DataObject.UpdateContext

    Private Sub frmBase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Common.OpenForms.Add(Me)
        If Common.Product IsNot Nothing Then
            Me.Icon = StyleManager.Icon
        End If
    End Sub

    Private Sub tbMain_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbReadOnlyBase.ToolClick

        ' Check if this is one of the standard tools 
        Dim ExtenderResponse As Boolean
        ' Returns True when the extender handled the key. Only on False are the cases below
        ' considered, so a key the extender takes never reaches RefreshData or ToolBarClick.
        ExtenderResponse = RibbonExtender.ProcessStandardmenu(e.Tool.Key)
        ' Did the extender process the click
        If Not ExtenderResponse Then ' extender did not process the click
            ' PROCESS MAIN form tool click 
            Select Case e.Tool.Key

                Case "AboutTortenix"
                    ' The Using block disposes the modal About form once it has been closed.
                    Using oform As New frmAbout
                        oform.ShowDialog()
                    End Using

                Case "Close"
                    Me.Close()

                Case "Refresh"
                    RefreshData()

                Case Else
                    ' The Boolean returned by the override is ignored here.
                    ToolBarClick(e)

            End Select
        End If


    End Sub

    ' allows forms inheriting this to hook in code for processing toolbar options
    Overridable Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean ' return false if not handled
        ' The default handles nothing. Derived forms override this and return True for keys they
        ' process.
        Return False
    End Function

    ' GET A RIBBON TAB FROM THE FORM
    Function getRibbonTab(ByVal key As String) As Infragistics.Win.UltraWinToolbars.RibbonTab
        If tbReadOnlyBase.Ribbon.Tabs.Exists(key) Then
            Return tbReadOnlyBase.Ribbon.Tabs(key)
        Else
            CoreFunctions.ShowErrorMessage("GetRibbonTab - Tab " & key & " is not a member of this form", "GetRibbonTab")
            ' Callers receive Nothing after the error message and must check for it before use.
            Return Nothing
        End If
    End Function

    Public Function AddRibbonTool(ByVal TabKey As String, ByVal GroupKey As String, ByVal ToolKey As String, ByVal ToolCaption As String) As ButtonTool
        ' The tool is first registered in the manager's Tools collection, and an instance is then
        ' placed in the group by key. A missing TabKey or GroupKey makes the indexers throw.
        Dim cmdDisplayReport As New Infragistics.Win.UltraWinToolbars.ButtonTool(ToolKey)
        cmdDisplayReport.SharedProps.Caption = ToolCaption
        tbReadOnlyBase.Tools.Add(cmdDisplayReport)
        tbReadOnlyBase.Ribbon.Tabs(TabKey).Groups(GroupKey).Tools.AddTool(ToolKey)
        Return cmdDisplayReport
    End Function

    Protected Friend Function AddRibbonTab(ByVal Key As String, ByVal Description As String, ByVal Visible As Boolean) As RibbonTab

        If tbReadOnlyBase.Ribbon.Tabs.Exists(Key) Then
            ' For an existing tab, the Description and Visible arguments are not applied.
            Return tbReadOnlyBase.Ribbon.Tabs(Key)        ' IF TAB ALREADY EXISTS RETURN IT
        End If

        Dim NewTab As New Infragistics.Win.UltraWinToolbars.RibbonTab(Key, Description)
        tbReadOnlyBase.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {NewTab})
        ' Places the new tab just before the tab keyed "Help", so that tab must exist in the
        ' ribbon.
        tbReadOnlyBase.Ribbon.Tabs(NewTab.Key).Reposition(tbReadOnlyBase.Ribbon.Tabs("Help"), Infragistics.Win.RelativePosition.BeforeItem)
        NewTab.Visible = Visible
        Return NewTab
    End Function

    ' Sets the caption for a tool 
    Public Sub SetToolCaption(ByVal ToolName As String, ByVal Caption As String)
        Try
            ' An unknown tool name raises an exception from the indexer, which is caught and
            ' reported.
            tbReadOnlyBase.Tools(ToolName).SharedProps.Caption = Caption
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("SetToolCaption - Tool " & ToolName & " is not a member of this form", "SetToolCaption")
        End Try
    End Sub

    ' add a toolgroup to the ribbon bar
    Public Sub AddRibbonGroup(ByVal TabKey As String, ByVal GroupKey As String, ByVal GroupCaption As String)
        Dim cmdExceptionGroup As New Infragistics.Win.UltraWinToolbars.RibbonGroup(GroupKey, GroupCaption)
        ' Unlike SetRibbonGroupVisibility, this does not check that the tab exists first.
        tbReadOnlyBase.Ribbon.Tabs(TabKey).Groups.Add(cmdExceptionGroup)
    End Sub

    ' sets visibility of a tool 
    Public Sub SetToolVisibility(ByVal ToolName As String, ByVal Visible As Boolean)
        Try
            tbReadOnlyBase.Tools(ToolName).SharedProps.Visible = Visible
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("SetToolVisibility - Tool " & ToolName & " is not a member of this form", "SetToolVisibility")
        End Try
    End Sub

    Protected Friend Sub SetRibbonGroupVisibility(ByVal RibbonTabKey As String, ByVal RibbonGroupKey As String, ByVal Visible As Boolean)
        ' Both the tab and the group are checked before indexing, so a missing key leads to the
        ' message instead of an exception.
        If tbReadOnlyBase.Ribbon.Tabs.Exists(RibbonTabKey) AndAlso tbReadOnlyBase.Ribbon.Tabs(RibbonTabKey).Groups.Exists(RibbonGroupKey) Then
            tbReadOnlyBase.Ribbon.Tabs(RibbonTabKey).Groups(RibbonGroupKey).Visible = Visible
        Else
            CoreFunctions.ShowErrorMessage("SetRibbonGroupVisibility - Tab " & RibbonTabKey & " Group " & RibbonGroupKey & " is not a member of this form", "SetRibbonGroupVisibility")
        End If

    End Sub

    ' Shows the given popup menu item
    Protected Friend Sub ShowPopupMenu(ByVal key As String)
        Try
            ' Any exception from the manager, such as an unknown key, is caught and reported.
            tbReadOnlyBase.ShowPopup(key)
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("ShowPopupMenu - PopupMenu " & key & " is not a member of this form", "ShowPopupMenu")
        End Try
    End Sub
End Class
