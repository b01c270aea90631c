' Loads a tuition applicant's details and its remission evidence on demand, skipping work already
' done. EnsureItemLoadedAsync calls the base loader only while ItemModel is Nothing, then loads
' the parent collection's lookups and refreshes the formatted XML property.
' EnsureRemissionEvidenceLoadedAsync builds the evidence collection once and fills it by
' TuitionApplicant. Both show failures through DisplayErrorMessage and return the reply context.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel


    Public Overrides Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            ' Details not loaded
            Dim pSRC As ServerReplyContext = Await MyBase.EnsureItemLoadedAsync()
            If pSRC.Success Then
                ' The parent's lookups are loaded only on the first successful load of the
                ' details.
                Await ParentCollection.LoadLookupsAsync()
                RaisePropertyChanged("AdditionalInformationXML_Formatted")
            Else
                DisplayErrorMessage("LoadAsync Tuition Member", pSRC.ErrorContext)
            End If
            Return pSRC
        Else
            ' Details loaded
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function EnsureRemissionEvidenceLoadedAsync() As Task(Of ServerReplyContext)

        ' A fresh context is what callers get when the evidence collection already exists.
        Dim retSRC As New ServerReplyContext

        If RemissionEvidenceViewModelCollection Is Nothing Then
            ' Details not loaded
            RemissionEvidenceViewModelCollection = New RemissionEvidenceViewModelCollection
            RemissionEvidenceViewModelCollection.InitialiseViewModel()
            Dim pSRC As ServerModelListReplyContext(Of RemissionEvidenceModel) = Await RemissionEvidenceViewModelCollection.GetItemsByTuitionApplicantAsync(TuitionApplicant)
            retSRC = pSRC
            If retSRC.Success Then
                RaisePropertyChanged("RemissionEvidenceViewModelCollection")
            Else
                DisplayErrorMessage(XperiosLanguage.GetLanguageString("LoadRemissionEvidence", "LoadAsync Remission Evidence"), retSRC.ErrorContext)
            End If
        End If

        Return retSRC
    End Function


End Class
