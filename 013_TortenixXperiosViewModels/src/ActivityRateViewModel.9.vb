' Keeps the per-language description rows of an activity rate in step with its description in the
' current configuration's language, using machine translation. SyncTranslationsAsync fetches the
' language list, drops the current language, then uses the record's ObjectState to add translated
' rows, retranslate existing rows, or delete all rows through a save proxy. A failed server reply
' is returned at once, which skips the closing flags and refresh but keeps any rows already
' changed in memory. AreAdditionalLanguagesAsync reports whether any language besides the current
' one exists.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Culture
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Collection

Partial Public Class ActivityRateViewModel

#Region "Methods"

#Region "Safe Methods"

    Private Async Function SyncTranslationsAsync() As Task(Of ServerReplyContext)
        Dim mItemViewModel As ActivityRateLanguageViewModel = Nothing
        Dim mLanguageModel As LanguageModel = Nothing

        Dim mResultUnsafe As ServerModelListReplyContext(Of LanguageModel)
        Dim mTempList As New List(Of LanguageModel)
        Dim mLanguageFilteredList As New List(Of ActivityRateLanguageModel)

        Using mActivityRateDataProxy As New LanguageProxy

            ' The language list is requested from offset 0 with a page size of
            ' ZendevioSupportedLanguageList.Count.
            mResultUnsafe = Await mActivityRateDataProxy.GetLanguageModelListAsync(False, 0, Zendevio.Models.Culture.ZendevioSupportedLanguageList.Count)
            If Not mResultUnsafe.Success Then
                Return mResultUnsafe.ToServerReplyContext
            End If

            ' The current language is excluded because ActivityRateDsc is the source text in that
            ' language. mTempList is the set of target languages for both the create and the
            ' retranslate branches.
            mTempList = mResultUnsafe.ModelList.Where(Function(x) x.Language <> CurrentConfiguration.Language).ToList
        End Using

        ' Create adds one new row per other language, a stored record (Unchanged or Modified) re-translates the existing rows in
        ' place, and delete marks every row deleted and saves them in one call. Any other
        ' state changes no rows, but the flags below are still set.
        Select Case Me.ObjectState
            Case ObjectStateEnum.Create

                Using mProgress As New UnitOfScreenUpdate(Me, GetLanguageString("GeneratingTranslations_Label", "Generating Translations"), mTempList.Count, 100)

                    ' Each target language gets its own row and one progress step. For example,
                    ' four languages with one current gives three new rows and three steps.
                    For Each mLanguageModel In mTempList

                        'Add The Item ViemModel
                        mItemViewModel = Me.AddActivityRateLanguage()

                        Dim mActivityRateDsc As String = ""

                        Using mTranslationsDataProxy As New TranslatorProxy

                            Dim mResult1 As ServerObjectReplyContext(Of String) = Await mTranslationsDataProxy.TranslateTextAsync(mLanguageModel.LanguageCode, Me.ActivityRateDsc)
                            ' On failure the row added above stays in the collection with no
                            ' Language or description set, and earlier rows in this loop remain
                            ' added.
                            If Not mResult1.Success Then
                                Return mResult1.ToServerReplyContext
                            End If

                            mActivityRateDsc = mResult1.ReplyObject
                        End Using

                        mItemViewModel.Language = mLanguageModel.Language
                        mItemViewModel.ActivityRateDsc = mActivityRateDsc
                        ' New rows are marked Create so a later save inserts them rather than
                        ' updating them.
                        mItemViewModel.ObjectState = ObjectStateEnum.Create

                        mProgress.IncrementProgress(1)
                    Next

                End Using

            Case ObjectStateEnum.Unchanged, ObjectStateEnum.Modified

                Using mProgress As New UnitOfScreenUpdate(Me, GetLanguageString("GeneratingTranslations_Label", "Generating Translations"), Me.ActivityRateLanguageViewModelCollection.VmFilteredList.Count, 100)

                    For Each mItemViewModel In Me.ActivityRateLanguageViewModelCollection.VmFilteredList

                        Using mTranslationsDataProxy As New TranslatorProxy

                            ' A row whose language is not among the target languages, such as the
                            ' current language, is left untranslated but still counts as a
                            ' progress step.
                            mLanguageModel = mTempList.Where(Function(x) x.Language = mItemViewModel.Language).FirstOrDefault

                            If mLanguageModel IsNot Nothing Then
                                Dim mResult1 As ServerObjectReplyContext(Of String) = Await mTranslationsDataProxy.TranslateTextAsync(mLanguageModel.LanguageCode, Me.ActivityRateDsc)
                                If Not mResult1.Success Then
                                    Return mResult1.ToServerReplyContext
                                End If

                                mItemViewModel.ActivityRateDsc = mResult1.ReplyObject
                            End If
                        End Using

                        mProgress.IncrementProgress(1)

                    Next
                End Using

            Case ObjectStateEnum.delete

                'Save it
                Dim mResult As ServerReplyContext
                mLanguageFilteredList = New List(Of ActivityRateLanguageModel)

                For Each mItemViewModel In Me.ActivityRateLanguageViewModelCollection.VmFilteredList
                    ' The state is set on the underlying model rather than the view model, because
                    ' the list handed to the proxy holds ItemModel objects.
                    CType(mItemViewModel.ItemModel, ActivityRateLanguageModel).ObjectState = ObjectStateEnum.delete
                    mLanguageFilteredList.Add(mItemViewModel.ItemModel)
                Next

                Using mSaveProxy As New ActivityRateLanguageProxy


                    ' All deletions go in one call. If it fails, the models keep their delete
                    ' state and the method returns the server reply unchanged.
                    mResult = Await mSaveProxy.UpdateActivityRateLanguageModelListAsync(mLanguageFilteredList)
                    If Not mResult.Success Then
                        Return mResult
                    End If
                End Using

            Case Else
                'Do Nothing

        End Select

        ' These flags are reached after every branch, including Case Else, as long as no call
        ' failed.
        Me.HasSyncRun = True
        Me.Modified = True
        Me.HasActivityRateChanged = False

        'Finally we need to reload the collection so the new lanaguages are in the UI
        Me.RaisePropertyChanged("ActivityRateLanguageViewModelCollection")
        ' KeepCurrent keeps the selected row while the list is rebuilt to show added or removed
        ' languages.
        Me.ActivityRateLanguageViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)
        Return New ServerReplyContext
    End Function


#End Region

#End Region

#Region "Properties"

    Private Async Function AreAdditionalLanguagesAsync() As Task(Of Boolean)

        Dim mLanguageFilteredList As New List(Of LKLanguageModel)

        Using mDataProxy As New LanguageProxy

            Dim mResultUnsafe As ServerLKModelListReplyContext(Of LKLanguageModel)

            ' A failed lookup is not reported to the caller. The list stays empty, so the result
            ' is False.
            mResultUnsafe = Await mDataProxy.LanguageLookupAsync("")
            If mResultUnsafe.Success Then
                mLanguageFilteredList = mResultUnsafe.ModelList.Where(Function(x) x.Language <> CurrentConfiguration.Language).ToList
            End If
        End Using

        Return mLanguageFilteredList.Count > 0

    End Function

#End Region

End Class
