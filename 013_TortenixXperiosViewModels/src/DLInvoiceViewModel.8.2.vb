' Resolves the user who created this ledger record into a lookup view model and a display name.
' The CreatedBy_UserLK getter picks one source: the parent UserViewModel's own LKUserViewModel, or
' else a search by ID through either the parent collection's UserLK list or this record's own
' UserLK list. The search result is cached in m_CreatedBy_UserLK until CreatedBy changes. The
' setter writes the chosen user's ID back into CreatedBy and raises a modified flag.
' CreatedBy_DisplayName reads through the getter.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

#Region "Payment Schedule.."

#Region "PaymentSchedule Visible.. PaymentSchedule_InstallmentOption Visible"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_InstallmentOption_Monthly Visible"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_InstallmentOption_Termly Visible"
#End Region

#Region "PaymentSchedule_Status Property"
#End Region

#Region "PaymentSchedule_Status Formatted Property"
#End Region

#Region "PaymentSchedule_Status Label Property"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status Visible"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_Active Visible"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_Cancelled Visible"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_EndOfSchedule Visible"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_Hold Visible"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_ModifiedSchedule Visible"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_NewSchedule Visible"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_Processing Visible"
#End Region

#Region "PaymentSchedule_AcademicYear Property"
#End Region

#Region "PaymentSchedule_AcademicYear Label Property"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_AcademicYear Visible"
#End Region

#Region "PaymentSchedule_AcademicYearTerm Property"
#End Region

#Region "PaymentSchedule_AcademicYearTerm Label Property"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_AcademicYearTerm Visible"
#End Region

#Region "PaymentSchedule_CardAttached Property"
#End Region

#Region "PaymentSchedule_CardAttached Label Property"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_CardAttached Visible"
#End Region

#Region "PaymentSchedule_CustomerRef Property"
#End Region

#Region "PaymentSchedule_CustomerRef Label Property"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_CustomerRef Visible"
#End Region

#Region "PaymentSchedule_CardTransRef Property"
#End Region

#Region "PaymentSchedule_CardTransRef Label Property"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_CardTransRef Visible"
#End Region

#Region "PaymentSchedule_Last4Digits Property"
#End Region

#Region "PaymentSchedule_Last4Digits Label Property"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Last4Digits Visible"
#End Region

#Region "PaymentSchedule_CardType Property"
#End Region

#Region "PaymentSchedule_CardType Label Property"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_CardType Visible"
#End Region

#Region "PaymentSchedule_Expires Property"
#End Region

#Region "PaymentSchedule_Expires Label Property"
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Expires Visible"
#End Region

#End Region

    Public Property CreatedBy_UserLK As LKUserViewModel
        Get
            ' The type test is exact, so an instance of a class derived from UserViewModel does
            ' not take this branch and falls through to the list search.
            If ParentCollection IsNot Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel.GetType Is GetType(UserViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, UserViewModel).LKUserViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso
                ParentCollection.UserLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso
                UserLK Is Nothing Then
                Return Nothing
            Else
                ' The cache is reused only while its ID still equals CreatedBy. For example, if
                ' CreatedBy changes from 5 to 7, the cached user 5 is dropped and the list is
                ' searched for 7.
                If m_CreatedBy_UserLK Is Nothing OrElse m_CreatedBy_UserLK.ID <> Me.CreatedBy Then
                    ' Clearing first means a failed search returns Nothing rather than the
                    ' previous user.
                    m_CreatedBy_UserLK = Nothing
                    If Me.ParentCollection IsNot Nothing Then
                        For Each item In ParentCollection.UserLK
                            If item.ID = Me.CreatedBy Then
                                ' If the list holds duplicate IDs, the first match wins.
                                m_CreatedBy_UserLK = item : Exit For
                            End If
                        Next
                    Else
                        For Each item In UserLK
                            If item.ID = Me.CreatedBy Then
                                m_CreatedBy_UserLK = item : Exit For
                            End If
                        Next
                    End If
                End If
                Return m_CreatedBy_UserLK
            End If
        End Get
        Set(value As LKUserViewModel)
            ' Nothing is stored as given and leaves CreatedBy untouched. Likewise, a user whose ID
            ' already equals CreatedBy raises no modified flag.
            m_CreatedBy_UserLK = value
            If m_CreatedBy_UserLK IsNot Nothing AndAlso Me.CreatedBy <> m_CreatedBy_UserLK.ID Then
                Me.CreatedBy = m_CreatedBy_UserLK.ID
                ' An attached record marks its parent collection as modified rather than itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CreatedBy_DisplayName As String
        Get
            ' Design mode gets a fixed placeholder, so the lookup is never touched there.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Any exception returns Nothing instead of propagating. This includes dereferencing a
            ' Nothing result from CreatedBy_UserLK.
            Try
                Return CreatedBy_UserLK.DisplayName
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property







End Class
