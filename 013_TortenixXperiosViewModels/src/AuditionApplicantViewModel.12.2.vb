' Keeps a cached lookup view model in step with the Debtor key and derives a display name and two
' visibility flags from it. Reading Debtor_DebtorLK starts a background load when the cache is
' empty or holds a different ID, then returns whatever is cached at that moment. Assigning it
' writes the lookup's ID back into Debtor and flags the change.
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Public Property Debtor_DebtorLK() As LKDebtorViewModel
        Get
            If Debtor IsNot Nothing Then
                If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
                    ' The load is not awaited, so the first read after Debtor changes can return
                    ' Nothing or the previous lookup; a later read sees the loaded one.
                    Threading.Tasks.Task.Run(Async Function()
                                                 Await EnsureDebtor_DebtorLKLoadedAsync()
                                             End Function)
                End If
            Else
                ' With no Debtor key the cache is cleared, so a lookup for an earlier key is never
                ' returned.
                m_Debtor_DebtorLK = Nothing
            End If
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            m_Debtor_DebtorLK = value
            If m_Debtor_DebtorLK IsNot Nothing Then
                ' AndAlso binds tighter than OrElse, so this is (Debtor set and different) or
                ' Debtor unset. An equal ID leaves the modified flags untouched, and assigning
                ' Nothing clears the cache without changing Debtor.
                If Debtor IsNot Nothing AndAlso Debtor <> m_Debtor_DebtorLK.ID OrElse Debtor Is Nothing Then
                    Debtor = m_Debtor_DebtorLK.ID
                    ' An attached item flags the change on its ParentCollection instead of on
                    ' itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Debtor_DisplayName() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Debtor_DebtorLK?.DisplayName
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible() As Boolean
        Get
            ' Conditional counts as visible, and any value other than the three named ones hides
            ' the field.
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
