' Posts the edited database wizard model to the server's registration-update route and, on a
' successful reply, commits the model's pending changes.
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class DatabaseManagerProxy

    Inherits TortenixBaseProxy

    Public Shared Property UserLocalCache As Boolean = True


    Public Async Function UpdateDatabaseRegistrationAsync(ByVal DatabaseWizardRegistrationModel As DatabaseWizardDataModel,
                                                          Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        ' The query string is empty, and ConfigureAwait(False) resumes without the caller's
        ' synchronization context.
        Dim UpdatedDatabaseWizardRegistrationModel = Await PostModelAsync(Of DatabaseWizardDataModel)(
                                                                                                    "DatabaseManager/UpdateDatabaseRegistration",
                                                                                                               "",
                                                                                                    DatabaseWizardRegistrationModel).ConfigureAwait(False)

        ' Only a successful reply accepts the changes, so after a failure the model keeps them
        ' pending.
        If UpdatedDatabaseWizardRegistrationModel.Success Then
            DatabaseWizardRegistrationModel.AcceptAllChanges()

        End If

        ' The reply is returned whether or not it succeeded.
        Return UpdatedDatabaseWizardRegistrationModel
    End Function
End Class
