''' <summary>
''' A base form that adds itself to the shared CoreV4.Common.OpenForms list on load and removes
''' itself on closing. When a Product is set, it takes its icon and ribbon menu image from
''' StyleManager. Ribbon clicks go first to RibbonExtender.ProcessStandardmenu; only keys it
''' declines reach the local cases, where "Refresh" calls the overridable RefreshData and unknown
''' keys go to the overridable ToolBarClick. Status bar panel 1 holds status text and panel 2 a
''' progress bar, exposed as properties. Helpers add, find and show or hide ribbon tabs, groups and
''' tools by key on tbReadOnlyBase.
''' </summary>
Public Class frmReadOnlyBase
    Inherits CoreV4.frmBase

    Protected Friend UpdateContext As Tortenix.DataObject.UpdateContext

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' Any exception from setting the menu image is swallowed, so construction always
            ' completes even when the style lookup fails.
            If Not Tortenix.CoreV4.Common.Product Is Nothing Then tbReadOnlyBase.Ribbon.ApplicationMenuButtonImage = Tortenix.CoreV4.StyleManager.LogoMenu()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frm_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        CoreV4.Common.OpenForms.Remove(Me)
        ' The form is removed from the shared list before collection is requested, so that list no
        ' longer holds a reference to it.
        GC.Collect()
    End Sub

    Protected Friend Sub InitialiseFunction()
        ' Copies Text at the moment of the call; later changes to Text need another call to show
        ' in the ribbon caption.
        tbReadOnlyBase.Ribbon.Caption = Me.Text
    End Sub

    ''' <summary>
    ''' Empty by default; it is reached through the "Refresh" ribbon tool, so subclasses reload
    ''' their data by overriding it.
    ''' </summary>
    Protected Overridable Sub RefreshData()

    End Sub
    Private Sub frmBase_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        CoreV4.Common.OpenForms.Add(Me)
        If Not Tortenix.CoreV4.Common.Product Is Nothing Then Me.Icon = Tortenix.CoreV4.StyleManager.Icon()
    End Sub

#Region " UltraToolbar Manager Code "


    ''' <summary>
    ''' These signatures match setStatusText, setProgressMaximum and setProgressValue, so those
    ''' methods can be wrapped as delegates, for example for Control.Invoke.
    ''' </summary>
    Protected Delegate Sub dSetStatusText(ByVal value As String)
    Protected Delegate Sub dsetProgressMaximum(ByVal value As Integer)
    Protected Delegate Sub dsetProgressValue(ByVal value As Integer)

    Protected Sub setProgressValue(ByVal value As Integer)
        Me.ProgressValue = value
    End Sub
    Protected Sub setProgressMaximum(ByVal value As Integer)
        Me.ProgressMaximum = value
    End Sub
    Protected Sub setStatusText(ByVal value As String)
        Me.StatusText = value
    End Sub
    ''' <summary>
    ''' Application.DoEvents after each set lets the bar repaint while the caller keeps the UI
    ''' thread busy, but it also lets queued events such as clicks run before the setter returns.
    ''' </summary>
    Public Property ProgressMaximum() As Integer
        Get
            Return Me.StatusBar.Panels(2).ProgressBarInfo.Maximum
        End Get
        Set(ByVal value As Integer)
            StatusBar.Panels(2).ProgressBarInfo.Maximum = value
            Application.DoEvents()
        End Set
    End Property
    Public Property ProgressValue() As Integer
        Get
            Return Me.StatusBar.Panels(2).ProgressBarInfo.Value
        End Get
        Set(ByVal value As Integer)
            StatusBar.Panels(2).ProgressBarInfo.Value = value
            Application.DoEvents()
        End Set
    End Property

    Public Property StatusText() As String
        Get
            Return Me.StatusBar.Panels(1).Text
        End Get
        Set(ByVal value As String)
            ' Writing and pumping messages only on a change keeps repeated identical updates in a
            ' loop cheap.
            If StatusBar.Panels(1).Text <> value Then
                StatusBar.Panels(1).Text = value
                Application.DoEvents()
            End If
        End Set
    End Property


    Private Sub tbMain_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbReadOnlyBase.ToolClick
        If RibbonExtender.ProcessStandardmenu(e.Tool.Key) = False Then
            Select Case e.Tool.Key
                Case "AboutTortenix"
                    Dim frmA As New frmAbout
                    ' ShowDialog does not dispose the form, so it is disposed explicitly once the
                    ' modal dialog closes.
                    frmA.ShowDialog()
                    frmA.Dispose()
                Case "Close"
                    Me.Close()
                Case "Refresh"
                    RefreshData()
                Case Else
                    ' The Boolean result is ignored here; the base version returns False because
                    ' its body is empty.
                    ToolBarClick(e)
            End Select
        End If

    End Sub

    Public Overridable Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

    End Function

    ''' <summary>
    ''' Unknown keys show an error and return Nothing, so callers must check the result.
    ''' </summary>
    Public Function getRibbonTab(ByVal key As String) As Infragistics.Win.UltraWinToolbars.RibbonTab
        If tbReadOnlyBase.Ribbon.Tabs.Exists(key) Then
            Return tbReadOnlyBase.Ribbon.Tabs(key)
        Else
            CoreV4.CoreFunctions.ShowErrorMessage("GetRibbonTab - Tab " & key & " is not a member of this form", "GetRibbonTab")
            Return Nothing
        End If
    End Function

    Function AddRibbonTool(ByVal TabKey As String, ByVal GroupKey As String, ByVal ToolKey As String, ByVal ToolCaption As String) As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim btnNew As Infragistics.Win.UltraWinToolbars.ButtonTool

        btnNew = New Infragistics.Win.UltraWinToolbars.ButtonTool(ToolKey)
        btnNew.SharedProps.Caption = ToolCaption

        ' The tool goes into the manager's Tools collection before its key is added to the group,
        ' because AddTool refers to an already registered tool. An unknown TabKey or GroupKey
        ' raises an exception to the caller without a message.
        Me.tbReadOnlyBase.Tools.Add(btnNew)
        Me.tbReadOnlyBase.Ribbon.Tabs(TabKey).Groups(GroupKey).Tools.AddTool(ToolKey)
        Return btnNew
    End Function


    Protected Friend Function AddRibbonTab(Key As String, Description As String, Visible As Boolean) As Infragistics.Win.UltraWinToolbars.RibbonTab
        Dim tb As Infragistics.Win.UltraWinToolbars.RibbonTab
        ' An existing key returns the existing tab and ignores Description and Visible, so
        ' repeated calls do not duplicate tabs.
        If tbReadOnlyBase.Ribbon.Tabs.Exists(Key) Then
            Return tbReadOnlyBase.Ribbon.Tabs(Key)
        Else
            tb = New Infragistics.Win.UltraWinToolbars.RibbonTab(Key, Description)
            Me.tbReadOnlyBase.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {tb})
            tb.Visible = Visible
            Return tb
        End If
    End Function

    Public Sub SetToolCaption(ByVal ToolName As String, ByVal Caption As String)
        Try
            ' An unknown name throws here; any exception is reported with the same "not a member"
            ' message.
            tbReadOnlyBase.Tools.Item(ToolName).SharedProps.Caption = Caption
        Catch ex As Exception
            CoreV4.CoreFunctions.ShowErrorMessage("SetToolCaption - Tool " & ToolName & " is not a member of this form", "SetToolCaption")
        End Try
    End Sub

    Public Sub AddRibbonGroup(ByVal TabKey As String, ByVal GroupKey As String, ByVal GroupCaption As String)
        Dim g As Infragistics.Win.UltraWinToolbars.RibbonGroup
        g = New Infragistics.Win.UltraWinToolbars.RibbonGroup(GroupKey, GroupCaption)
        ' There is no existence check, so a missing TabKey throws to the caller.
        Me.tbReadOnlyBase.Ribbon.Tabs(TabKey).Groups.Add(g)
    End Sub
    Public Sub SetToolVisibility(ByVal ToolName As String, ByVal Visible As Boolean)
        Try
            tbReadOnlyBase.Tools.Item(ToolName).SharedProps.Visible = Visible
        Catch ex As Exception
            CoreV4.CoreFunctions.ShowErrorMessage("SetToolVisibility - Tool " & ToolName & " is not a member of this form", "SetToolVisibility")
        End Try
    End Sub
    Protected Friend Sub SetRibbonGroupVisibility(RibbonTabKey As String, RibbonGroupKey As String, Visible As Boolean)
        ' AndAlso looks the group up only after the tab is known to exist.
        If tbReadOnlyBase.Ribbon.Tabs.Exists(RibbonTabKey) AndAlso tbReadOnlyBase.Ribbon.Tabs(RibbonTabKey).Groups.Exists(RibbonGroupKey) Then
            tbReadOnlyBase.Ribbon.Tabs(RibbonTabKey).Groups(RibbonGroupKey).Visible = Visible
        Else
            CoreV4.CoreFunctions.ShowErrorMessage("SetRibbonGroupVisibility - Tab " & RibbonTabKey & " Group " & RibbonGroupKey & " is not a member of this form", "SetRibbonGroupVisibility")
        End If
    End Sub
#End Region

End Class
