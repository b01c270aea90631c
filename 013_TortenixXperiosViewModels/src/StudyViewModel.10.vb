' Loads the reference lists a study screen binds to, wrapping each returned model in its matching
' lookup view model. LoadLookupsAsync fetches four lists once per instance, guarded by
' LookupsLoaded, and then awaits LoadLookupsCompletedAsync on every call. LoadListLookupsAsync
' fetches one of three further lists on demand, chosen by the enum, and skips a list that is
' already loaded. The two methods handle failure differently: the first assigns an empty list
' without telling the user, while the second shows an error and leaves the list Nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class StudyViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel


#Region " Lookup File Loaders  -  Load Lookup Methods"

    ''' <summary>Loads the Lookups required by this ViewModel.</summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not LookupsLoaded Then
            ' The flag is set before any await, so a call that arrives while the first is still
            ' fetching does not start a second fetch.
            LookupsLoaded = True

            'Load the AcademicYear Lookup file.
            Dim AcademicYearReply = Await (New AcademicYearProxy(UseMaster, False)).AcademicYearLookupAsync("").ConfigureAwait(False)
            Dim AcademicYearVMList As New List(Of LKAcademicYearViewModel)
            If AcademicYearReply.Success Then
                For Each Model In AcademicYearReply.ModelList
                    AcademicYearVMList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = Model})
                Next
                Me.AcademicYearLK = AcademicYearVMList
            Else
                ' On failure an empty list is assigned, so bindings see no entries rather than
                ' Nothing, and no error is shown.
                Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If
            ' The notifications name the dependent properties, not AcademicYearLK itself.
            RaisePropertyChanged("AvailableAcademicYearLK")
            RaisePropertyChanged("AcademicYear_DisplayName")

            'Load the LedgerCode Lookup file.
            Dim LedgerCodeReply = Await (New LedgerCodeProxy(UseMaster, False)).LedgerCodeLookupAsync("").ConfigureAwait(False)
            Dim LedgerCodeVMList As New List(Of LKLedgerCodeViewModel)
            If LedgerCodeReply.Success Then
                For Each Model In LedgerCodeReply.ModelList
                    LedgerCodeVMList.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = Model})
                Next
                Me.LedgerCodeLK = LedgerCodeVMList
            Else
                Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
            End If
            ' For LedgerCode only the Available property is notified, with no display-name
            ' property as there is for the other three lists.
            RaisePropertyChanged("AvailableLedgerCodeLK")

            'Load the ServiceType Lookup file.
            Dim ServiceTypeReply = Await (New ServiceTypeProxy(UseMaster, False)).ServiceTypeLookupAsync("").ConfigureAwait(False)
            Dim ServiceTypeVMList As New List(Of LKServiceTypeViewModel)
            If ServiceTypeReply.Success Then
                For Each Model In ServiceTypeReply.ModelList
                    ServiceTypeVMList.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = Model})
                Next
                Me.ServiceTypeLK = ServiceTypeVMList
            Else
                Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If
            RaisePropertyChanged("AvailableServiceTypeLK")
            RaisePropertyChanged("ServiceType_DisplayName")

            'Load the VATCode Lookup file.
            Dim VATCodeReply = Await (New VATCodeProxy(UseMaster, False)).VATCodeLookupAsync("").ConfigureAwait(False)
            Dim VATCodeVMList As New List(Of LKVATCodeViewModel)
            If VATCodeReply.Success Then
                For Each Model In VATCodeReply.ModelList
                    VATCodeVMList.Add(New LKVATCodeViewModel With {.LKVATCodeModel = Model})
                Next
                Me.VATCodeLK = VATCodeVMList
            Else
                Me.VATCodeLK = New List(Of LKVATCodeViewModel)
            End If
            RaisePropertyChanged("AvailableVATCodeLK")
            RaisePropertyChanged("VATCode_DisplayName")
        End If

        ' This runs even when the lookups were already loaded, and the function returns True
        ' whether or not any fetch succeeded.
        Await LoadLookupsCompletedAsync()

        Return True

    End Function

    '''<summary>Loads Study List Lookups, as per enumeration.</summary>
    Public Async Function LoadListLookupsAsync(ListLookup As VMStudyListLookupEnum) As Task

        ' An enum value with no Case here does nothing.
        Select Case ListLookup
            Case VMStudyListLookupEnum.DiscountCode 'Load the DiscountCode Lookup file.
                ' A non-Nothing list counts as loaded. A failed fetch leaves the list Nothing, so
                ' a later call with the same value tries again.
                If DiscountCodeLK IsNot Nothing Then Exit Function
                ' Without ConfigureAwait(False), the code after this await resumes on the captured
                ' context.
                Dim DiscountCodeReply = Await (New DiscountCodeProxy(UseMaster, False)).DiscountCodeLookupAsync("")
                If DiscountCodeReply.Success = False Then
                    ' The error context text becomes the message detail, and the method exits
                    ' before the list is created.
                    BaseViewModel.DisplayErrorMessage("Error Loading DiscountCode Lookup", DiscountCodeReply.ErrorContext.ToString, True)
                    Exit Function
                End If
                ' The list is created only after a successful reply and is filled in place. The
                ' property itself is then notified, unlike in LoadLookupsAsync.
                DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
                For Each Model In DiscountCodeReply.ModelList
                    DiscountCodeLK.Add(New LKDiscountCodeViewModel With {.LKDiscountCodeModel = Model})
                Next
                RaisePropertyChanged("DiscountCodeLK")

            Case VMStudyListLookupEnum.LeaveReason 'Load the LeaveReason Lookup file.
                ' Same pattern as DiscountCode: an existing list is kept, and a failure shows an
                ' error and leaves the list Nothing.
                If LeaveReasonLK IsNot Nothing Then Exit Function
                Dim LeaveReasonReply = Await (New LeaveReasonProxy(UseMaster, False)).LeaveReasonLookupAsync("")
                If LeaveReasonReply.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Error Loading LeaveReason Lookup", LeaveReasonReply.ErrorContext.ToString, True)
                    Exit Function
                End If
                LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
                For Each Model In LeaveReasonReply.ModelList
                    LeaveReasonLK.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = Model})
                Next
                RaisePropertyChanged("LeaveReasonLK")

            Case VMStudyListLookupEnum.EthnicGroup 'Load the EthnicGroup Lookup file.
                ' Same pattern again, keyed on EthnicGroupLK being Nothing.
                If EthnicGroupLK IsNot Nothing Then Exit Function
                Dim EthnicGroupReply = Await (New EthnicGroupProxy(UseMaster, False)).EthnicGroupLookupAsync("")
                If EthnicGroupReply.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Error Loading EthnicGroup Lookup", EthnicGroupReply.ErrorContext.ToString, True)
                    Exit Function
                End If
                EthnicGroupLK = New List(Of LKEthnicGroupViewModel)
                For Each Model In EthnicGroupReply.ModelList
                    EthnicGroupLK.Add(New LKEthnicGroupViewModel With {.LKEthnicGroupModel = Model})
                Next
                RaisePropertyChanged("EthnicGroupLK")

        End Select

    End Function

#End Region

End Class
