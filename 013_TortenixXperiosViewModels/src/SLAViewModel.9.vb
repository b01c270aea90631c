' Saves the SLA item through a proxy, mirrors the saved change to a sync target, and loads the
' lookup lists the view binds to. SaveDataAsync runs the before-update hook, the proxy update and
' the after-update hook in that order, and returns the first reply that fails. Only when all three
' succeed is Modified cleared and UpdateLKDataAsync called with the same proxy. The academic-year
' lookup loads once per instance, while the term lookup loads on request.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SLAViewModel

#Region " Save Database Calls "

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim _ReplyContext As ServerReplyContext
        'before we do anything, call the developer if they have server specific changes.
        _ReplyContext = Await BeforeUpdateUserCodeAsync()
        If Not _ReplyContext.Success Then Return _ReplyContext
        Dim _proxy As SLAProxy = New SLAProxy(UseMaster, False)

        _ReplyContext = Await _proxy.UpdateSLAModelAsync(ItemModel)
        If Not _ReplyContext.Success Then Return _ReplyContext
        _ReplyContext = Await AfterUpdateUserCodeAsync()
        If Not _ReplyContext.Success Then Return _ReplyContext
        'if we got here, we had no errors. 
        'The changes have been saved so mark modified as false.
        Me.Modified = False

        'if we are a new record -or- if we were a child record(which always needs to save to the Master Table)
        Await UpdateLKDataAsync(_proxy)

        ' Returns the after-update hook's reply, because a failed sync step does not change the
        ' result.
        Return _ReplyContext
    End Function
    ''' <summary>
    ''' Builds a fresh SLAModel from this view model's current property values rather than passing
    ''' ItemModel. An added or modified item sends an update, and a deleted one sends a delete by
    ''' SLA key. Otherwise nothing is sent. The proxy calls' results are not inspected.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(SLAProxy As SLAProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim _SLAModel As SLAModel = New SLAModel

            _SLAModel.SLA = SLA
            _SLAModel.ContactID = ContactID
            _SLAModel.AcademicYear = AcademicYear
            _SLAModel.AgreementDate = AgreementDate
            _SLAModel.AgreementSigned = AgreementSigned
            _SLAModel.SignedBy = SignedBy
            _SLAModel.PONumber = PONumber
            _SLAModel.Status = Status
            _SLAModel.LastEmailNotification = LastEmailNotification
            _SLAModel.Archive = Archive
            Await SLAProxy.UpdateSLAToSyncAsync(True, _SLAModel)

        ElseIf ItemModel.WasDeleted Then
            Await SLAProxy.DeleteSLAToSyncAsync(True, SLA)
        End If
    End Function
#End Region


#Region " Load Lookups "
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Me.LookupsLoaded Then Return (True)

        ' The flag is set before the await, so a call made during loading, or after a failed load,
        ' returns True without reloading.
        Me.LookupsLoaded = True

        'replace this with your list...for each view model
        Dim _ReplyContext As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await (New AcademicYearProxy(UseMaster, False)).AcademicYearLookupAsync("").ConfigureAwait(False)
        Dim _VModelList As List(Of LKAcademicYearViewModel) = New List(Of LKAcademicYearViewModel)
        If _ReplyContext.Success Then
            For Each _modelItem In _ReplyContext.ModelList
                _VModelList.Add(New LKAcademicYearViewModel With {
                                    .LKAcademicYearModel = _modelItem})
            Next
            Me.AcademicYearLK = _VModelList
        Else
            ' A failed load leaves an empty list and shows no error, unlike the term lookup below.
            Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
        End If
        ' The property names raised here are the ones whose values depend on AcademicYearLK, so
        ' the bindings read the new list.
        Me.RaisePropertyChanged("AvailableAcademicYearLK")
        Me.RaisePropertyChanged("AcademicYear_DisplayName")
        Await LoadLookupsCompletedAsync()
        Return (True)
    End Function


    Public Async Function LoadListLookupsAsync(ListLookup As VMSLAListLookupEnum) As Task
        Select Case ListLookup
            Case VMSLAListLookupEnum.AcademicYearTermLK
                ' A failed load leaves the list as Nothing, so the next request tries again.
                If AcademicYearTermLK IsNot Nothing Then Exit Function
                Dim _ReplyContext As ServerLKModelListReplyContext(Of LKAcademicYearTermModel) = Await (New AcademicYearTermProxy(UseMaster, False)).AcademicYearTermLookupAsync("")
                If Not _ReplyContext.Success Then
                    DisplayErrorMessage("Error Loading AcademicYearTerm Lookup", _ReplyContext.ErrorContext.ToString, True)
                Else
                    Me.AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
                    For Each _Model In _ReplyContext.ModelList
                        Me.AcademicYearTermLK.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = _Model})
                    Next
                    Me.RaisePropertyChanged("AcademicYearTermLK")
                End If
        End Select
    End Function

#End Region

End Class
