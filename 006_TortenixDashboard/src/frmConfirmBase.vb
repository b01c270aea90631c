' A base window for editing a record that must be confirmed or discarded. The Modified flag drives
' the status bar text. Ribbon tools and the form's Closing event both go through Confirm or a
' Yes/No/Cancel prompt before the window closes. Load adds the form to Common.OpenForms and a
' completed Closing removes it.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4


Public Class frmConfirmBase
#Region "Constructor"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Any exception while applying the logo is swallowed, so a styling failure cannot stop the
        ' form from being constructed.
        Try
            If Common.Product IsNot Nothing Then
                tbMain.Ribbon.ApplicationMenuButtonImage = CoreV4.StyleManager.LogoMenu
            End If
        Catch ex As Exception

        End Try

        'Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Properties"
    Private m_Modified As Boolean
    Public Property Modified As Boolean
        Get
            Return m_Modified
        End Get
        Set(value As Boolean)
            m_Modified = value

            ' Panel lookups are by key, so the designer's status bar must contain a "RecordState"
            ' panel.
            If value = True Then
                StatusBar.Panels("RecordState").Text = "Modified"
            Else
                StatusBar.Panels("RecordState").Text = "Un-modified"
            End If
        End Set
    End Property
#End Region

#Region "Methods"
    Public Overridable Sub Confirm()

        ' An override that skips this base call leaves Modified set, so a later close prompts
        ' again.
        Modified = False

    End Sub
#End Region

#Region "EventHandlers"
    Private Sub tbMain_ToolClick(sender As Object,
                                 e As ToolClickEventArgs) Handles tbMain.ToolClick

        ' Standard menu keys handled by RibbonExtender take priority, and when it returns True
        ' none of the form-specific cases run.
        If RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then
            Return
        End If

        Select Case e.Tool.Key
            Case "AboutTortenix"
                Dim frm As New frmAbout
                frm.ShowDialog()
                frm.Dispose()

            Case "Confirm"
                Confirm()

            Case "Cancel"

                ' Clearing the flag before Close means frm_Closing sees no pending changes, so the
                ' edits are discarded without a second prompt.
                Modified = False
                Me.Close()

            Case "Close"

                ' Yes and No both clear Modified before Me.Close, so frm_Closing does not prompt a
                ' second time. Cancel returns and leaves the form open.
                If Modified = True Then
                    Select Case CoreFunctions.Prompt("Confirm Changes", "Confirm Changes", MessageBoxButtons.YesNoCancel)
                        Case DialogResult.Yes
                            Confirm()
                        Case DialogResult.No
                            Modified = False
                        Case DialogResult.Cancel
                            Return
                    End Select
                End If
                Me.Close()

        End Select

    End Sub

    Private Sub frm_Closing(sender As Object,
                            e As CancelEventArgs) Handles Me.Closing

        ' This also covers closes that do not come through the ribbon. Answering No keeps Modified
        ' True but still lets the close go ahead.
        If Modified = True Then
            Select Case CoreFunctions.Prompt("Confirm Changes", "Confirm Changes", MessageBoxButtons.YesNoCancel)
                Case DialogResult.Yes
                    Confirm()
                Case DialogResult.Cancel
                    ' Returning here skips the removal below, so a cancelled close keeps the form
                    ' registered in Common.OpenForms.
                    e.Cancel = True
                    Return
            End Select
        End If

        Common.OpenForms.Remove(Me)
        GC.Collect()
    End Sub

    Protected Friend Overridable Sub InitialiseFunction()
        ' Copies the current Text, so it should run after the form's title is set.
        tbMain.Ribbon.Caption = Text
    End Sub

    Private Sub frmBase_Load(sender As Object,
                             e As EventArgs) Handles Me.Load

        Common.OpenForms.Add(Me)


        If Common.Product IsNot Nothing Then
            Me.Icon = CoreV4.StyleManager.Icon
        End If
    End Sub
#End Region

    Public WriteOnly Property LoadingCircleActive As Boolean
        Set(value As Boolean)
            LoadingCircle.Active = value
        End Set
    End Property

    Public WriteOnly Property RecordStatusText As String
        Set(value As String)
            StatusBar.Panels("RecordStatus").Text = value
            ' An empty string hides the panel, and any other text shows it.
            If value = "" Then
                StatusBar.Panels("RecordStatus").Visible = False
            Else
                StatusBar.Panels("RecordStatus").Visible = True
            End If
        End Set
    End Property
    Public WriteOnly Property ProgressPercentageValue As Int16
        Set(value As Int16)
            StatusBar.Panels("Progress").ProgressBarInfo.Value = value

            ' Zero hides the progress panel, and any other value, including a negative one, shows
            ' it.
            If value = 0 Then
                StatusBar.Panels("Progress").Visible = False
            Else
                StatusBar.Panels("Progress").Visible = True
            End If
        End Set
    End Property

    Public Sub RefreshFormIcon()
        ' Re-applies the constructor's logo without its Try, so a styling exception propagates to
        ' the caller.
        If Common.Product IsNot Nothing Then
            Me.tbMain.Ribbon.ApplicationMenuButtonImage = CoreV4.StyleManager.LogoMenu
        End If
    End Sub
End Class
