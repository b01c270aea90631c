' Loads the lookup data this applicant view model shows: a list of contact tags, and single lookup
' items for the pupil, debtor and booker keys. Each single-item loader keeps its result in a
' backing field and calls its proxy only when that field is empty or its ID no longer matches the
' current key, so changing the key makes the next call refetch. On success the returned model is
' wrapped in a lookup view model, change notifications are raised for the lookup and its display
' name, and LookupPopulated is called. On failure an error is displayed and the cached value is
' left untouched.
Imports System.ComponentModel.DataAnnotations
Imports System.Threading.Tasks
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Models.Enums
Imports Tortenix.Models.Extensions
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.Models.Attributes
Imports Zendevio.ViewModels

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "ContractTagLK - ListLookup"

    ''' <summary>
    ''' Only the ContactTag value is handled; any other enum value returns without doing anything.
    ''' Once the list has loaded it is kept, and later calls skip the proxy.
    ''' </summary>
    Public Async Function LoadListLookups(ListLookup As vmExamSessionApplicantListLookupEnum) As Task
        Select Case ListLookup
            Case vmExamSessionApplicantListLookupEnum.ContactTag
                If Me.ContactTagLK Is Nothing Then
                    Dim PO As New ContactTagProxy
                    Dim SRC = Await PO.ContactTagLookupAsync("", False)
                    If SRC.Success = False Then
                        DisplayErrorMessage("Error Loading ContactTag Lookup", SRC.ErrorContext.ToString)
                        ' ContactTagLK stays Nothing after a failure, so the next call tries the
                        ' load again.
                        Exit Function
                    Else
                        Me.ContactTagLK = New List(Of LKContactTagViewModel)
                        For Each M As LKContactTagModel In SRC.ModelList
                            Dim VM As New LKContactTagViewModel
                            VM.LKContactTagModel = M
                            Me.ContactTagLK.Add(VM)
                        Next
                        ' This is raised once, after the loop, so listeners that read ContactTagLK
                        ' see every item.
                        RaisePropertyChanged("ContactTagLK")
                    End If
                End If

        End Select
    End Function

#End Region

#Region "Lookup Load"
    Public Async Function EnsurePupilID_PupilLKLoaded() As Task
        ' For example, a cached pupil with ID 5 and PupilID 7 causes a refetch, while 5 and 5 does
        ' nothing.
        If Me.m_PupilID_PupilLK Is Nothing OrElse Me.m_PupilID_PupilLK.ID <> Me.PupilID Then
            Dim PO As New PupilProxy
            Dim SRC = Await PO.PupilLookupItemAsync(Me.PupilID, False)
            If SRC.Success = False Then
                ' The stale cached item is kept, and its ID still differs, so a later call
                ' retries.
                DisplayErrorMessage("Lookup Pupil", SRC.ErrorContext, Nothing)
            Else
                Me.m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = SRC.Model}
                RaisePropertyChanged("PupilID_PupilLK")
                RaisePropertyChanged("PupilID_DisplayName")
                LookupPopulated("PupilID_PupilLK")
            End If
        End If
    End Function

    Public Async Function EnsureDebtor_DebtorLKLoaded() As Task
        If Me.m_Debtor_DebtorLK Is Nothing OrElse Me.m_Debtor_DebtorLK.ID <> Me.Debtor Then
            Dim PO As New DebtorProxy
            Dim SRC = Await PO.DebtorLookupItemAsync(Me.Debtor, False)
            If SRC.Success = False Then
                DisplayErrorMessage("Lookup Debtor", SRC.ErrorContext, Nothing)
            Else
                m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = SRC.Model}
                RaisePropertyChanged("Debtor_DebtorLK")
                RaisePropertyChanged("Debtor_DisplayName")
                LookupPopulated("Debtor_DebtorLK")
            End If
        End If
    End Function

    ''' <summary>
    ''' Delegates to the ensure method, so the fetch is skipped when the cached debtor already
    ''' matches Debtor.
    ''' </summary>
    Public Async Function LoadDebtorAsync() As Task
        Await EnsureDebtor_DebtorLKLoaded()
    End Function

    ''' <summary>
    ''' Follows the same cache check as the pupil and debtor loaders, keyed on Booker.
    ''' </summary>
    Public Async Function EnsureBooker_ContactLKLoaded() As Task
        If Me.m_Booker_ContactLK Is Nothing OrElse Me.m_Booker_ContactLK.ID <> Me.Booker Then
            Dim PO As New ContactProxy
            Dim SRC = Await PO.ContactLookupItemAsync(Me.Booker, False)
            If SRC.Success = False Then
                DisplayErrorMessage("Lookup Contact", SRC.ErrorContext, Nothing)
            Else
                m_Booker_ContactLK = New LKContactViewModel With {.LKContactModel = SRC.Model}
                RaisePropertyChanged("Booker_ContactLK")
                RaisePropertyChanged("Booker_DisplayName")
                LookupPopulated("Booker_ContactLK")
            End If
        End If
    End Function
#End Region

End Class
