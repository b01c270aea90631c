' Hosts the contact activity component in a ribbon form. The constructor subscribes to its
' progress event, and Display builds a File ribbon tab through the component, shows the form, then
' gives the component a callback for popup menus. Ribbon clicks and tree selections are passed
' straight to the component.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinTree

Public Class frmContactActivityManager

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        AddHandler TortenixContactActivity.ProgressPercentage, AddressOf TortenixContactActivity_ProgressPercentage
    End Sub
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ContactActivityManager"
    End Sub

    Public Sub Display()
        Dim NewTab = AddRibbonTab("File", "File", True)
        TortenixContactActivity.BuildRibbon(NewTab)
        NewTab.Visible = True
        MyBase.Show()
        ' The form is shown before the component's Display runs, and the popup callback is wrapped
        ' in the private dShowPopupMenu delegate.
        TortenixContactActivity.Display(New dShowPopupMenu(AddressOf ShowPopupMenu))
    End Sub

    Private Delegate Sub dShowPopupMenu(ByVal Key As String)
    Public Overrides Function ToolBarClick(e As ToolClickEventArgs) As Boolean
        Return TortenixContactActivity.RibbonToolClick(e)
    End Function


    Private Sub tvOptions_AfterSelect(sender As Object, e As SelectEventArgs) Handles tvOptions.AfterSelect
        ' The key of the first newly selected tree node becomes the filter value.
        TortenixContactActivity.SetFilter(e.NewSelections(0).Key)
    End Sub

    ''' <summary>
    ''' Any percentage other than 100 sets the bar's range to 0–100 and shows the message, so
    ''' ("Loading", 40) shows 40 of 100. Exactly 100 resets the status text and the bar to zero.
    ''' </summary>
    Private Sub TortenixContactActivity_ProgressPercentage(msg As String, Percentage As Integer)
        If Percentage <> 100 Then
            Me.ProgressMaximum = 100
            Me.StatusText = msg
            Me.ProgressValue = Percentage

        Else
            StatusText = "Contact Activities"
            ProgressValue = 0
        End If

    End Sub

End Class
