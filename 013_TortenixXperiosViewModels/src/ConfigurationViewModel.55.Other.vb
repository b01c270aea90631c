Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel
            ' Entering edit mode loads any language that has no ItemModel yet.
            For Each language As LanguageViewModel In LanguageViewModelCollection.VmList

                If language.ItemModel Is Nothing Then    'This will occur when there are no languages on the server
                    ' One background task is started per language and is not awaited.
                    ' ViewModeChanged returns before the items arrive, and InitCallback runs
                    ' on a thread pool thread.
                    Task.Run(Async Function()
                                 InitCallback(True, Await language.GetItem())

                             End Function)

                End If

            Next

End Class
