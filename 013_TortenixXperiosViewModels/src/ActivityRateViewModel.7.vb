' Keeps an activity-rate view model's data in step with the server and its lookups.
' UpdateLKDataAsync checks the current item's state and sends either an update built from the view
' model's own values or a delete by key through an ActivityRateProxy. LoadLookupsAsync fills the
' academic-year and language lookup lists once per instance, guarded by LookupsLoaded. The other
' overrides wrap their base versions to mark a full load, set add-mode defaults and sync
' translations before an add is saved.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class ActivityRateViewModel



    ''' <summary>
    ''' Update lookups referenced directly in the model from LKData
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal ActivityRateProxy As ActivityRateProxy) As Task

        'Validate if item you made changes to is saved or not 
        If ItemModel.WasAddedOrModified() Then

            'if it is save it in update mode 
            Dim ActivityRateUpdateModel = New ActivityRateModel With {
                    .ActivityRate = Me.ActivityRate,
                    .ActivityRateDsc = Me.ActivityRateDsc,
                    .ActivityRateType = Me.ActivityRateType,
                    .ActivityRateChargeBasis = Me.ActivityRateChargeBasis,
                    .ActivityPlanType = Me.ActivityPlanType,
                    .Duration = Me.Duration,
                    .BandTimeEquivType = Me.BandTimeEquivType,
                    .ContactTimeEquiv = Me.ContactTimeEquiv,
                    .ContactTimeBand1Pupils = Me.ContactTimeBand1Pupils,
                    .ContactTimeBand1Duration = Me.ContactTimeBand1Duration,
                    .ContactTimeBand2Duration = Me.ContactTimeBand2Duration,
                    .OfferInstallments = Me.OfferInstallments,
                    .FreePeriods = Me.FreePeriods,
                    .OfferTermBreakStart = Me.OfferTermBreakStart,
                    .OfferDelivery = Me.OfferDelivery,
                    .RequestDeposit = Me.RequestDeposit,
                    .DiscountIfPupilInCentreTuition = Me.DiscountIfPupilInCentreTuition,
                    .DiscountIfPupilInDirectSchoolTuition = Me.DiscountIfPupilInDirectSchoolTuition,
                    .DiscountIfPupilInIndirectSchoolTuition = Me.DiscountIfPupilInIndirectSchoolTuition,
                    .DiscountIfPupilInGroup = Me.DiscountIfPupilInGroup,
                    .BillingMethod = Me.BillingMethod,
                    .Archive = Me.Archive
                }
            ' The update model is built field by field from the view model's current values, so a
            ' new field on the model is not sent unless it is added to this list.
            Await ActivityRateProxy.UpdateActivityRateToSyncAsync(True, ActivityRateUpdateModel)
        ElseIf ItemModel.WasDeleted() Then
            ' A delete sends only the ActivityRate key. When the item is neither added, modified
            ' nor deleted, nothing is sent.
            Await ActivityRateProxy.DeleteActivityRateToSyncAsync(True, Me.ActivityRate)
        End If
    End Function

    ''' <summary>
    ''' Load all the lookups for the object 
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Try

            ' The flag is set before the first await, so a second call made while loading is in
            ' progress skips the fetch. If a fetch throws, the flag stays True and later calls do
            ' not retry.
            If Not LookupsLoaded Then
                LookupsLoaded = True

                ' ConfigureAwait(False) lets the rest of the method, including the property-change
                ' notices, run on a thread other than the caller's.
                Dim AcademicYearServerContext = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync("").ConfigureAwait(False)
                Dim sLK As ServerLKModelListReplyContext(Of LKAcademicYearModel) = AcademicYearServerContext
                Dim CPSList As New List(Of LKAcademicYearViewModel)
                ' On a failed reply the lookup is set to an empty list rather than left Nothing,
                ' so anything bound to it still gets a usable list.
                If sLK.Success Then
                    For Each m As LKAcademicYearModel In sLK.ModelList

                        CPSList.Add(New LKAcademicYearViewModel With {
                        .LKAcademicYearModel = m
                    })
                    Next
                    AcademicYearLK = CPSList
                Else
                    AcademicYearLK = New List(Of LKAcademicYearViewModel)()
                End If
                ' The notice uses the name AvailableAcademicYearLK, not the field name, so only
                ' listeners bound to that name refresh.
                RaisePropertyChanged("AvailableAcademicYearLK")

                Dim LanguageServerContext = Await New LanguageProxy(UseMaster, False).LanguageLookupAsync("").ConfigureAwait(False)
                Dim sLKLanguage As ServerLKModelListReplyContext(Of LKLanguageModel) = LanguageServerContext
                Dim LanguageList As New List(Of LKLanguageViewModel)
                If sLKLanguage.Success Then
                    For Each m As LKLanguageModel In sLKLanguage.ModelList

                        LanguageList.Add(New LKLanguageViewModel With {
                        .LKLanguageModel = m
                    })
                    Next
                    LanguageLK = LanguageList
                Else
                    LanguageLK = New List(Of LKLanguageViewModel)()
                End If
                RaisePropertyChanged("AvailableLanguageLK")

            End If

            ' Runs on every call, even when the lookups were already loaded earlier.
            Await LoadLookupsCompletedAsync()

            Return True
        Catch ex As Exception
            ' The exception is rethrown unchanged, so True is returned only when every step
            ' completes.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Any initial work we need to do before the data is initally loaded, override in child object if it is needed 
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of Core.ServerReplyContext)
        Dim result = Await MyBase.InitialiseDataloadAsync()

        ' Runs after the base initialisation, so these values win over anything the base set.
        OverrideTranslation = False

        HasSyncRun = True 'this is a full load so mark that this end point has run  
        ' The language field is shown only when AreAdditionalLanguagesAsync reports extra
        ' languages.
        ActivityRateLanguage_Visible = Await AreAdditionalLanguagesAsync()

        Return result

    End Function
    ''' <summary>
    ''' Set the defaults if we are in add mode 
    ''' </summary>
    Public Overrides Async Function SetDefaultsAsync() As Task(Of Boolean)
        ActivityRateChargeBasis = "S" 'Proportion=P;Set=S  Default it to set
        BillingMethod = "S"
        ActivityRateType = "D"
        ' The fields are assigned before the base defaults run, and the base's Boolean is returned
        ' as is.
        Return Await MyBase.SetDefaultsAsync()

    End Function
    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of Core.ServerReplyContext)
        Dim result = Await MyBase.BeforeUpdateUserCodeAsync()

        If result.Success Then
            ' Translations are synced only for a new item whose base checks passed. Their reply
            ' replaces the base result, so a failed sync is what the caller sees. In Edit state
            ' the base result is returned untouched.
            If ObjectState = Core.DataEnums.ObjectStateEnum.Add Then
                result = Await (SyncTranslationsAsync)
            End If
        End If

        Return result
    End Function
End Class
