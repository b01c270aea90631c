' Members of 013's UpdateableViewModel that name 013's CommunicationsViewModel; they can't stand in 043, so this piece is out of 043's build.
Imports Tortenix.Xperios.Core

Partial Public MustInherit Class UpdateableViewModel

#Region " COMMUNICATIONS COMMAND "
    Public Overridable Async Function SendMessageAsync(CommunicationMode As CommunicationsViewModel.CommunicationModeEnum) As Task

        ' The dialog receives the root for context and this view model as the originating
        ' screen.
        Dim x As New CommunicationsViewModel(Me.RootViewModel, Me, CommunicationMode)
        x.DefineStandardContactList()
        Dim vl As IViewLoader = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader)
        vl.ProcessCommunication(x)
        ' The work above is synchronous, and this await only satisfies the Async signature.
        Await Task.CompletedTask

    End Function
#End Region

End Class
