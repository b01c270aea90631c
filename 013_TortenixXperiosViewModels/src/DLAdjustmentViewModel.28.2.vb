Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' View model for a debtor ledger adjustment. It saves the adjustment, then mirrors additions,
''' changes and deletions to the master environment.
''' </summary>
Public Partial Class DLAdjustmentViewModel

#Region " Public Constructors "

	''' <summary>
	''' Constructor
	''' </summary>
	Public Sub New()

	End Sub

#End Region

#Region " Protected Overrides Methods "

#Region " BaseViewModel overrides "


#End Region

#End Region




#Region " IDataRecordViewModelLookupPopulation "

	''' <summary>
	''' Populates the Debtor Lookup in this DLAdjustmentViewModel.
	''' </summary>
    Public Async Function PopulateDebtor_DebtorLookupAsync() As Task

        ' A cached lookup whose ID matches Debtor is reused. A changed Debtor forces a reload.
        If Me.m_Debtor_DebtorLK IsNot Nothing Then

            ' Has the Debtor_DebtorLK already been selected?
            If Me.m_Debtor_DebtorLK.ID = Me.Debtor Then
                Exit Function
            End If

        End If

        Dim reply = Await New DebtorProxy(MyBase.UseMaster, False).DebtorLookupItemAsync(Debtor)

        ' On failure the previous lookup stays in place and no change notifications are raised.
        If Not reply.Success Then
            BaseViewModel.DisplayErrorMessage("Lookup Debtor", reply.ErrorContext, Nothing)
            Exit Function
        End If

        Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {
            .LKDebtorModel = reply.Model
            }

        ' Both properties depend on the lookup, so bindings to either must refresh.
        RaisePropertyChanged(NameOf(Debtor_DebtorLK))
        RaisePropertyChanged(NameOf(Debtor_DisplayName))

        LookupPopulated(NameOf(Debtor_DebtorLK))

    End Function

	''' <summary>
	''' Need to mimic the EnsureTransLineID_TransLineLKLoaded when Pupil 'Contact'
	''' is not populated as it's value was not used in a LookupTable to populate it.
	''' </summary>
	Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task

		' The pupil lookup loads first. The pupil contact is then fetched only when PupilID
		' has a value and no cached contact matches it.
		If Not Me.PupilID.HasValue Then Exit Function
		If Me.m_PupilID_PupilLK Is Nothing OrElse Me.m_PupilID_PupilLK.ID <> Me.PupilID.Value Then
			Dim PupilReply = Await New PupilProxy(MyBase.UseMaster, False).PupilLookupItemAsync(Me.PupilID.Value)
			If Not PupilReply.Success Then
				BaseViewModel.DisplayErrorMessage("Lookup Pupil", PupilReply.ErrorContext, Nothing)
				Exit Function
			End If
			Me.m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = PupilReply.Model}
			RaisePropertyChanged(NameOf(PupilID_PupilLK))
			RaisePropertyChanged(NameOf(PupilID_DisplayName))
			LookupPopulated(NameOf(PupilID_PupilLK))
		End If
		If LKPupilContactViewModel IsNot Nothing AndAlso LKPupilContactViewModel.ID = Me.PupilID Then Exit Function

		Dim Reply = Await New ContactProxy().ContactLookupItemAsync(Me.PupilID.Value)
		' On failure the previous LKPupilContactViewModel is kept.
		If Not Reply.Success Then
			BaseViewModel.DisplayErrorMessage("Get Pupil Details", Reply.ErrorContext, Nothing)
			Exit Function
		End If

		' Create a new ViewModel to contain the returned Model, so as to preserve any Expanded data
		LKPupilContactViewModel = New LKContactViewModel With {.LKContactModel = Reply.Model}

	End Function


#End Region



	''' <summary>
	''' Performs additional processing after the DL_Adjustment has been updated.
	''' </summary>
	''' <returns>A Task(of ServerReplyContext) object.</returns>
	Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)

#Region " Perform additional processing "

		' Any failure returned here stops the update before the ledger is synchronised.
		Return Await Task.FromResult(New ServerReplyContext())

#End Region

	End Function


End Class
