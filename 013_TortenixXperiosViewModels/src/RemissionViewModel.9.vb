' Loads the funding and service type lookup lists once per instance, blocks saving a new or
' changed remission that is available online but has no full description, and ticks the
' school-year restriction after an item loads. Each override adds its own step and then hands over
' to the base class implementation, except when the save check fails.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class RemissionViewModel

#Region "Lookup Methods"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' LookupsLoaded is set before the awaits, so a second call made while loading skips the
        ' fetch, but LoadLookupsCompletedAsync still runs on every call.
        If Not LookupsLoaded Then
            LookupsLoaded = True

            Dim _FundingPRX As New FundingProxy(UseMaster, False)
            ' ConfigureAwait(False) lets the rest of the method, including the
            ' RaisePropertyChanged calls, continue off the calling thread.
            Dim _FundingReply As ServerLKModelListReplyContext(Of LKFundingModel) = Await _FundingPRX.FundingLookupAsync("").ConfigureAwait(False)

            Dim _NewFundingVMs As New List(Of LKFundingViewModel)

            If _FundingReply.Success Then

                For Each _FundingItem As LKFundingModel In _FundingReply.ModelList

                    _NewFundingVMs.Add(New LKFundingViewModel() With {.LKFundingModel = _FundingItem})

                Next

                FundingLK = _NewFundingVMs

            Else

                ' A failed reply leaves an empty list rather than Nothing, and the error is not
                ' reported to the caller.
                FundingLK = New List(Of LKFundingViewModel)

            End If

            ' FundingLK has just been replaced, so the properties derived from it are notified.
            RaisePropertyChanged("AvailableFundingLK")
            RaisePropertyChanged("Funding_DisplayName")

            Dim _ServiceTypePRX As New ServiceTypeProxy(UseMaster, False)
            Dim _ServiceTypeReply As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await _ServiceTypePRX.ServiceTypeLookupAsync("").ConfigureAwait(False)

            Dim _NewServiceTypeVMs As New List(Of LKServiceTypeViewModel)

            If _ServiceTypeReply.Success Then

                For Each _ServiceTypeItem As LKServiceTypeModel In _ServiceTypeReply.ModelList

                    _NewServiceTypeVMs.Add(New LKServiceTypeViewModel() With {.LKServiceTypeModel = _ServiceTypeItem})

                Next

                ServiceTypeLK = _NewServiceTypeVMs

            Else

                ServiceTypeLK = New List(Of LKServiceTypeViewModel)

            End If

            RaisePropertyChanged("AvailableServiceTypeLK")
            RaisePropertyChanged("ServiceType_DisplayName")

        End If

        Await LoadLookupsCompletedAsync()
        Return True

    End Function

#End Region '/Lookup Methods

#Region "Save Methods"
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        Dim _Reply As New ServerReplyContext

        'Catch for the Remission Full being Empty
        If (ObjectState = DataEnums.ObjectStateEnum.Changed Or ObjectState = DataEnums.ObjectStateEnum.Added) _
            AndAlso RemissionFullDsc = "" _
            AndAlso AvailableOnline Then

            ' Only the Changed and Added states are checked, so a record with AvailableOnline
            ' False, or an unchanged record, passes even with an empty description.
            Return New ServerReplyContext With {
                .Success = False,
                .ErrorContext = New ErrorContext With {
                    .Message = XperiosLanguage.GetLanguageString("RemissionError_Label",
                                                                 "Remission Full cannot be empty if it is to be Available Online.")}}

        End If

        ' The base checks run only after this rule has passed.
        Return Await MyBase.OKToSaveAsync

    End Function

#End Region '/Save Methods

#Region "Load Records"
    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)

        ' Either bound alone is enough: a ToSchoolYear above zero with FromSchoolYear at 0 still
        ' ticks the box, which is never cleared here.
        If FromSchoolYear > 0 OrElse ToSchoolYear > 0 Then
            RestrictToSchoolYear_IsChecked = True
        End If
        Return Await MyBase.AfterGetItemAsync

    End Function

#End Region '/Load Records
End Class
