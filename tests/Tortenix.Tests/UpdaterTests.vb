Imports System.ComponentModel
Imports Tortenix.Xperios.Updater
Imports Xunit

' The Xperios updater's window tells the user which channel it updates from: the staging channel
' (chosen by "test"/"staging" on the command line) says so, production does not.
Public Class UpdaterTests

    <Fact>
    Public Sub StagingUpdateSaysItComesFromStaging()
        Dim Updater As New MainWindowViewModel
        Dim Changed As New List(Of String)
        AddHandler Updater.PropertyChanged, Sub(sender As Object, e As PropertyChangedEventArgs) Changed.Add(e.PropertyName)

        Updater.DistributionType = MainWindowViewModel.DistributionTypeEnum.Staging

        Assert.Equal("Please wait while the configuration is updated from Staging", Updater.DistributionTypeDsc)
        Assert.Equal({"DistributionType"}, Changed)

        Updater.DistributionType = MainWindowViewModel.DistributionTypeEnum.Production

        Assert.Equal("Please wait while the configuration is updated", Updater.DistributionTypeDsc)
    End Sub

End Class
