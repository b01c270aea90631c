' Saves the configuration record through a chain of user-code hooks, loads the language,
' service-type and VAT-code lookup lists once, and registers two image managers before loading
' images. SaveDataAsync stops at the first hook or proxy call whose reply is unsuccessful and
' returns that reply. LoadLookupsAsync sets LookupsLoaded before its awaits, so later calls skip
' the fetches but still run LoadLookupsCompletedAsync. A failed lookup leaves an empty list rather
' than null.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

#Region "Data loading"

    ''' <summary>
    ''' The returned reply comes from the last step that ran. When the model is unchanged, only the
    ''' two process-level hooks run. Modified is cleared only when both the proxy update and the
    ''' after-update hook succeed.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim rtn As ServerReplyContext = Nothing

        rtn = Await BeforeUpdateProcessUserCodeAsync()

        If rtn.Success Then

            Dim proxy As New ConfigurationProxy(Me.UseMaster)

            If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                rtn = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages is incremented before the hook's result is checked. UpdateProgress
                ' advances only when the proxy call is made.
                Me.UpdateStages += 1

                If rtn.Success Then
                    rtn = Await proxy.UpdateConfigurationModelAsync(Me.ItemModel)
                    Me.UpdateProgress += 1
                End If

                If rtn.Success Then
                    rtn = Await AfterUpdateUserCodeAsync()
                    If rtn.Success Then
                        Me.Modified = False
                    End If
                End If

            End If

        End If

        ' This hook also runs when nothing was changed, as long as the earlier steps succeeded.
        If rtn.Success Then

            rtn = Await AfterUpdateProcessUserCodeAsync()

        End If

        Return rtn

    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not Me.LookupsLoaded Then

            ' The flag is set before the first await, so a second call made while the fetches are
            ' still running skips them too.
            Me.LookupsLoaded = True

            Dim lang_data = Await New LanguageProxy(Me.UseMaster).LanguageLookupAsync("").ConfigureAwait(False)

            Dim l1 As New List(Of LKLanguageViewModel)
            If lang_data.Success Then
                For Each lang As LKLanguageModel In lang_data.ModelList
                    l1.Add(New LKLanguageViewModel With {.LKLanguageModel = lang})
                Next
                Me.LanguageLK = l1

            Else
                Me.LanguageLK = New List(Of LKLanguageViewModel)
            End If
            ' These notifications are raised on success and on failure, so bindings re-read the
            ' replaced list and the display names resolved from it.
            Me.RaisePropertyChanged("AvailableLanguageLK")
            Me.RaisePropertyChanged("Language_DisplayName")


            Dim servicetype_data = Await New ServiceTypeProxy(Me.UseMaster).ServiceTypeLookupAsync("").ConfigureAwait(False)

            Dim l2 As New List(Of LKServiceTypeViewModel)
            If servicetype_data.Success Then
                For Each servicetype As LKServiceTypeModel In servicetype_data.ModelList
                    l2.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = servicetype})
                Next
                Me.ServiceTypeLK = l2

            Else
                Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableServiceTypeLK")

            ' The six consent display names all resolve against the service-type list.
            Me.RaisePropertyChanged("PupilConsent1ServiceType_DisplayName")
            Me.RaisePropertyChanged("PupilConsent2ServiceType_DisplayName")
            Me.RaisePropertyChanged("PupilConsent3ServiceType_DisplayName")
            Me.RaisePropertyChanged("PupilConsent4ServiceType_DisplayName")
            Me.RaisePropertyChanged("PupilConsent5ServiceType_DisplayName")
            Me.RaisePropertyChanged("PupilConsent6ServiceType_DisplayName")


            Dim vatcode_data = Await New VATCodeProxy(Me.UseMaster).VATCodeLookupAsync("").ConfigureAwait(False)

            Dim l3 As New List(Of LKVATCodeViewModel)
            If vatcode_data.Success Then
                For Each vatcode As LKVATCodeModel In vatcode_data.ModelList
                    l3.Add(New LKVATCodeViewModel With {.LKVATCodeModel = vatcode})
                Next
                Me.VATCodeLK = l3

            Else
                Me.VATCodeLK = New List(Of LKVATCodeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableVATCodeLK")

            Me.RaisePropertyChanged("ExemptVATCode_DisplayName")

        End If

        ' This runs on every call, even when the lookups were already loaded, and the method
        ' returns True whatever the lookup replies were.
        Await Me.LoadLookupsCompletedAsync()

        Return True

    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        ' Both managers must be registered before InitialiseImagesAsync runs, and its reply
        ' becomes this method's result.
        AddImageManager(DefaultImageModel.DefaultImageTypeEnum.Logo, "Logo", "Media", "Logo", -1, 2, 600)

        AddImageManager(DefaultImageModel.DefaultImageTypeEnum.Logo, "EmailTemplateHeaderImage", "Media", "EmailTemplateHeaderImage", -1, 2, 600)

        Dim rtn = Await InitialiseImagesAsync()

        Return rtn

    End Function

#End Region

End Class
