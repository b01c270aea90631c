' Puts the given text into the text box and the given title into the form caption, then turns off
' the Refresh tool found through the File ribbon tab.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinToolbars

Imports Tortenix.DataObject.Models

Public Class frmDisplayText

    Sub Display(ByVal title As String, ByVal text As String)

        txtMain.Text = text

        Me.Text = title

        Dim oTools As ToolsCollectionBase

        ' Refresh is switched off through SharedProps, so every instance of that tool is affected.
        oTools = Me.getRibbonTab("File").Ribbon.ToolbarsManager.Tools
        oTools("Refresh").SharedProps.Enabled = False

    End Sub

    Private Sub txtMain_BeforeEnterEditMode(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMain.BeforeEnterEditMode

    End Sub
End Class
