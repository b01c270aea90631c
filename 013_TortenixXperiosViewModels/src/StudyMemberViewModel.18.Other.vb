Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Threading
Imports Zendevio.Models

Partial Public Class StudyMemberViewModel
		Set(ByVal Value As String)
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.LeaveRequestInfo = Value
		End Set
		Set(ByVal Value As Nullable(Of Guid))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.LeaveReason = Value
		End Set
		Set(ByVal Value As String)
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.LeaveReasonInfo = Value
		End Set
		Set(ByVal Value As Nullable(Of Date))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.FinishDate = Value
		End Set
		Set(ByVal Value As Nullable(Of Guid))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.InvoiceTransID = Value
		End Set
		Set(ByVal Value As Nullable(Of Guid))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			If Value Is Nothing = True Then
				Exit Property
			End If
			vm.VATCode = CType(Value, Guid)
		End Set
		Set(ByVal Value As Single)
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.VATRate = Value
		End Set
		Set(ByVal Value As Nullable(Of Date))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.OfferDate = Value
		End Set
		Set(ByVal Value As Nullable(Of Date))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.InviteDate = Value
		End Set
		Set(ByVal Value As Nullable(Of Date))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.AcceptDate = Value
		End Set
		Set(ByVal Value As String)
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.OfferInfo = Value
		End Set
		Set(ByVal Value As Nullable(Of Date))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.ChangeRequestDate = Value
		End Set
		Set(ByVal Value As String)
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.ChangeRequestInfo = Value
		End Set
		Set(ByVal Value As Nullable(Of Guid))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.PreviousStudyMember = Value
		End Set

End Class
