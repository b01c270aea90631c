' Sends every external pupil ID to the sync call in batches of 100 and shows progress on the form
' after each batch. StartProcess reads the ID list once and passes the same timestamp and update
' context with each batch. ProcessComplete then shows a success or failure message based on the
' result it receives.
Imports System.ServiceModel
Imports Tortenix
Imports Tortenix.Insight
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinToolbars
Public Class frmSyncExternalPupil

    Public Sub New()
        ' This call is required by designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Overrides Function StartProcess() As Boolean

        Using pupil As New Pupil(Tortenix.CoreV4.Common.ConnectionKey)
            Dim pupilIDList = pupil.GetExternalPupilIDs()
            ' Taken once before the loop so that every batch carries the same sync time.
            Dim syncTime As DateTime = Now()
            Dim syncBatchSize As Integer = 100
            Dim syncCount As Integer = 0
            Me.setProgressMaximum(pupilIDList.Count)

            ' The loop steps by the batch size. For 250 IDs the starts are 0, 100 and 200, and
            ' Skip/Take gives batches of 100, 100 and 50.
            For syncCount = 0 To pupilIDList.Count - 1 Step syncBatchSize
                pupil.SyncExternalPupilIDs(UpdateContext, syncTime, pupilIDList.Skip(syncCount).Take(syncBatchSize).ToList)
                Me.setProgressValue(syncCount)
                Me.setStatusText($"Syncing External Pupils {syncCount}/{pupilIDList.Count}")
                ' Lets the form repaint the progress between batches.
                Application.DoEvents()
            Next

            ' syncCount now holds the first start past the end, for example 300 for 250 IDs, so
            ' the final status uses the list count.
            Me.setProgressValue(pupilIDList.Count)
            Me.setStatusText($"Syncing External Pupils {pupilIDList.Count}/{pupilIDList.Count}")
            Application.DoEvents()

        End Using
        ' True is the only value returned here.
        Return True
    End Function


    Public Overrides Sub ProcessComplete(result As Boolean)

        If result Then
            CoreV4.CoreFunctions.ShowMessage("Sync Successful", "Sync External Pupils")
        Else
            CoreV4.CoreFunctions.ShowMessage("Sync Failed", "Sync External Pupils")
        End If
    End Sub

End Class
