' Lets the user pick a colour style from the .isl files in the Styles folder and set two other
' preferences. Load fills the style list and controls from Common.CurrenttblUser, and the change
' handlers mark the form Modified. Confirm copies the two flags onto the current user and, if a
' different style is selected, starts BackgroundWorker1 with that file name. DoWork loads the
' style and derives the short theme name into NewTheme. RunWorkerCompleted then reads NewTheme,
' refreshes images on the console and on open forms, and saves the user with that theme.
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinListView
Imports System.IO
Imports System.ComponentModel

Public Class frmPreferences
    Inherits frmConfirmBase

    Private Loaded As Boolean = False
    ''' <summary>
    ''' Written by DoWork and read by RunWorkerCompleted, so it only holds a value once a style
    ''' switch has run.
    ''' </summary>
    Dim NewTheme As String

    Protected Overrides Sub SetFunctionKey()
        ' Passed as the function key to the UpdateContext built when the new theme is saved.
        Me.m_FunctionKey = "Preferences"
    End Sub

    Private Sub frmPreferences_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while a style switch is running, so the completion handler still has
        ' this form to update.
        If BackgroundWorker1.IsBusy Then
            CoreFunctions.ShowMessage("The system is currently switching colours - Please wait", "Close Form")
            e.Cancel = True
        End If
    End Sub
    Private Sub frmPreferences_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim sm As New StyleManager
        Me.LoadingCircleActive = False

        Me.Icon = StyleManager.Icon

        Dim MyDirectory As New DirectoryInfo(Application.StartupPath & "\Styles")

        For Each File As FileInfo In MyDirectory.GetFiles("*.isl")
            ' The key is the full file name, which Confirm hands to the worker; the text shown is
            ' the name from its eighth character on.
            Dim item As UltraListViewItem = Me.lstStyles.Items.Add(File.Name, Mid(File.Name, 8))

            item.Appearance.Image = StyleManager.GetTortenixImage(System.IO.Path.GetFileNameWithoutExtension(File.FullName))
            ' The stored theme may be either the full file name or the short name, so both forms
            ' are matched.
            If Common.CurrenttblUser.Theme = File.Name OrElse "Tortenix" & Common.CurrenttblUser.Theme & ".isl" = File.Name Then Me.lstStyles.SelectedItems.Add(item)
        Next

        rdoShowSoftwareUpdate.Checked = Common.CurrenttblUser.ShowSoftwareUpdateMessage


        Me.chkCheckSpellingOnNotesLeave.Checked = Common.CurrenttblUser.CheckSpellingOnNotes


        Me.Loaded = True
        ' Selecting the item and setting the checkboxes above fire the change handlers, which set
        ' Modified, so it is reset here.
        Me.Modified = False
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim styleKey As String = CStr(e.Argument)
        ' This runs on the worker thread; the path is the Styles folder plus the selected file
        ' name.
        Infragistics.Win.AppStyling.StyleManager.Load(Application.StartupPath & "\Styles\" & styleKey)
        ' Mid is 1-based and IndexOf 0-based, so this takes from the ninth character up to the
        ' dot. Example: "TortenixBlue.isl" has its dot at index 12, giving length 4 and "Blue",
        ' the name the console loads as "Tortenix" & Theme & ".isl".
        NewTheme = Mid(styleKey, 9, styleKey.IndexOf(".") - 8)
    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' This runs back on the UI thread after DoWork, clearing the busy state set in Confirm.
        Me.LoadingCircleActive = False
        Me.RecordStatusText = "Process complete"
        Me.RefreshFormIcon()
        CType(Common.DashboardConsole, frmConsole).MenuDockingManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
        CType(Common.DashboardConsole, frmConsole).MenuDockingManager.Tools("TortenixToday").SharedProps.AppearancesLarge.Appearance.Image = StyleManager.Logo32
        CType(Common.DashboardConsole, frmConsole).MenuDockingManager.Tools("TortenixToday").SharedProps.AppearancesSmall.Appearance.Image = StyleManager.Logo16
        CType(Common.DashboardConsole, frmConsole).cboRecordList.DisplayLayout.Override.RowAlternateAppearance.BackColor = StyleManager.RowAlternateBackColor

        Try
            ' Only each open form's direct Controls are checked for a toolbars manager.
            For Each Frm As Form In Common.OpenForms
                For Each Item As Object In Frm.Controls
                    If TypeOf Item Is Infragistics.Win.UltraWinToolbars.UltraToolbarsManager Then
                        CType(Item, Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
                    End If
                Next
            Next

            Using user As New User(Common.ConnectionKey)

                Dim updateContext As New DataObject.UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)

                Dim updateUser As DataObject.Models.tblUser = Common.CurrenttblUser
                ' The short name is stored, which Load and Confirm match through the "Tortenix" &
                ' Theme & ".isl" form.
                updateUser.Theme = NewTheme
                user.UpdateUserSettings(updateContext, updateUser)

            End Using
        Catch ex As Exception
            ' A failure while updating forms or saving is only reported; the style loaded in
            ' DoWork stays applied.
            CoreFunctions.ShowMessage("Your settings could not be saved - " & ex.Message, "Change Style")
        End Try

    End Sub


    Public Overrides Sub Confirm()
        MyBase.Confirm()
        If BackgroundWorker1.IsBusy Then
            ' While a switch is running, nothing from the form is applied, not even the two flags.
            CoreFunctions.ShowMessage("The system is currently converting images to your previously selected style - Please wait for this to complete before selecting a new style", "Change Style")
        Else
            Common.CurrenttblUser.ShowSoftwareUpdateMessage = rdoShowSoftwareUpdate.Checked
            Common.CurrenttblUser.CheckSpellingOnNotes = Me.chkCheckSpellingOnNotesLeave.Checked

            ' DoWork is given the first selected item's key, so the worker starts only when a style is
            ' selected and it differs from the stored theme.
            If Me.lstStyles.SelectedItems.Count > 0 Then
                If Common.CurrenttblUser.Theme <> Me.lstStyles.SelectedItems(0).Key AndAlso "Tortenix" & Common.CurrenttblUser.Theme & ".isl" <> Me.lstStyles.SelectedItems(0).Key Then
                    Me.LoadingCircleActive = True
                    Me.RecordStatusText = "Loading selected colours - Please wait..........."
                    BackgroundWorker1.RunWorkerAsync(Me.lstStyles.SelectedItems(0).Key)
                End If
            End If
        End If
    End Sub

    Private Sub lstStyles_ItemSelectionChanged(sender As System.Object, e As Infragistics.Win.UltraWinListView.ItemSelectionChangedEventArgs) Handles lstStyles.ItemSelectionChanged
        Me.Modified = True
    End Sub
    ''' <summary>
    ''' Both radio buttons share this handler, so switching either one marks the form changed.
    ''' </summary>
    Private Sub rdoShowSoftwareUpdate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoHideSoftwareUpdate.CheckedChanged, rdoShowSoftwareUpdate.CheckedChanged
        Modified = True
    End Sub

    Private Sub chkCheckSpellingOnNotesLeave_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckSpellingOnNotesLeave.CheckedChanged
        Modified = True
    End Sub

    Private Sub optDiaryStyle_ValueChanged(sender As Object, e As EventArgs)
        Modified = True
    End Sub

End Class
