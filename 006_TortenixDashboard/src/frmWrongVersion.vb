''' <summary>
''' Shows the mismatch between the database version and the application version in a modal dialog,
''' then runs an update and reports its progress and result. Display writes the message and calls
''' ShowDialog, and the Shown event then starts ProcessUpdates. ProcessUpdates hooks this form's
''' handlers to the events of TortenixUpdateInstance and starts the update. Those events drive the
''' progress bar and label, and UpdateComplete records success in UpdateSucceeded. FormClosing
''' removes the handlers and turns that flag into OK or Cancel as the DialogResult.
''' </summary>
Public Class frmWrongVersion

    Inherits CoreV4.frmBase

    ''' <summary>
    ''' Only a successful UpdateComplete sets this, and FormClosing reads it to choose the dialog
    ''' result the caller gets.
    ''' </summary>
    Public UpdateSucceeded As Boolean = False

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "WrongVersion"
    End Sub

    Public Sub Display(ByVal AppMajor As Integer, ByVal AppMinor As Integer, ByVal AppRevision As Integer, ByVal dtoDatabaseVersion As DataObject.dtoDatabaseVersion)
        'This sub exists to display all of the version information

        Application.EnableVisualStyles()
        Application.VisualStyleState = System.Windows.Forms.VisualStyles.VisualStyleState.ClientAreaEnabled

        lblUpdate.Text = String.Format("The version of the database you are connected to is V4.{0}.{1}.{2} and this requires a few changes to be made as your application is running V4.{3}.{4}.{5}. Please wait while the system makes these changes.",
                                       dtoDatabaseVersion.DatabaseMajor,
                                       dtoDatabaseVersion.DatabaseMinor,
                                       dtoDatabaseVersion.DatabaseRevision,
                                       AppMajor,
                                       AppMinor,
                                       AppRevision)

        ' This call blocks until the form closes, and the Shown event fires during it to start the
        ' update.
        ShowDialog()

    End Sub

    Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Me.Close()
    End Sub

    Private Sub btnRetry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRetry.Click
        ' The button text holds the state: "Abort" once an update has been started, and "Retry"
        ' after one fails.
        If btnRetry.Text = "Abort" Then
            Close()
        Else
            ProcessUpdates()
        End If
    End Sub

    Private Sub frmWrongVersion_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ProcessUpdates()
    End Sub

    Private Sub frmWrongVersion_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        RemoveHandler TortenixUpdateInstance.UpdateComplete, AddressOf TortenixUpdate_UpdateComplete
        RemoveHandler TortenixUpdateInstance.UpdateStatus, AddressOf TortenixUpdate_UpdateStatus

        If UpdateSucceeded Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    Private Sub ProcessUpdates()

        ' With update type "N" both buttons are hidden and no update is started.
        If CoreV4.Common.CurrentCustomer.UpdateType = "N" Then

            lblStage.Text = "Automatic Updates are Disabled - Please shutdown the software and install manually"

            btnUpdate.Visible = False
            btnRetry.Visible = False

        Else

            lblStage.Text = "Attempting to connect to the Tortenix server"

            btnUpdate.Text = "Close"
            btnRetry.Text = "Abort"

            ' Close stays disabled until UpdateComplete enables it again.
            btnUpdate.Enabled = False
            btnRetry.Enabled = True

            ' Removing the handlers before adding them keeps one subscription each when Retry
            ' calls this again, so each event is handled only once.
            RemoveHandler TortenixUpdateInstance.UpdateComplete, AddressOf TortenixUpdate_UpdateComplete
            RemoveHandler TortenixUpdateInstance.UpdateStatus, AddressOf TortenixUpdate_UpdateStatus
            AddHandler TortenixUpdateInstance.UpdateComplete, AddressOf TortenixUpdate_UpdateComplete
            AddHandler TortenixUpdateInstance.UpdateStatus, AddressOf TortenixUpdate_UpdateStatus

            ' Lets the new label and button states paint before StartUpdate runs.
            Application.DoEvents()

            'Start the Update
            TortenixUpdateInstance.StartUpdate(False)

        End If

    End Sub

    Private Sub TortenixUpdate_UpdateComplete(ByVal success As Boolean, ByVal newUpdates As Boolean, ByVal Status As String)

        btnUpdate.Enabled = True

        If success Then

            lblStage.Text = Status
            UpdateSucceeded = True

            btnRetry.Enabled = False

        Else

            ' UpdateSucceeded is left unchanged here, so a failed run closes with Cancel.
            lblStage.Text = String.Format("Reconfiguration Failed - {0}", Status)

            btnRetry.Text = "Retry"
            btnUpdate.Text = "Quit"

        End If

    End Sub

    Private Sub TortenixUpdate_UpdateStatus(ByVal Percentage As Integer, ByVal Message As String)

        ' Percentage must lie within the bar's Minimum to Maximum range, because ProgressBar
        ' rejects values outside it.
        PBCheckForUpdates.Value = Percentage

        ' For example, a message naming "Core.dll" is shown as "Core".
        lblStage.Text = Message.Replace(".dll", "")

        Application.DoEvents()

    End Sub

End Class
