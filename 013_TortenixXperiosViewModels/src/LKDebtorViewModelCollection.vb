' Provides the debtor lookup list: a filter string decides what is fetched from the debtor proxy
' and which loaded rows are shown. Reading VMFilteredLK while nothing is loaded starts a
' background load and returns Nothing at once. When the load finishes it replaces VMLK and raises
' a change notification for VMFilteredLK, so bindings read the property again and get rows
' filtered in memory by GetFilteredLKList. FilterChanged clears VMLK, so the next read reloads
' with the new filter.
Option Explicit On
Option Infer Off

Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKDebtorViewModelCollection
	Inherits LKBaseViewModelCollection

	Public Sub New()

	End Sub

	Private m_vmLK As ObservableCollection(Of LKDebtorViewModel)

#Region "Lookup"
	''' <summary>
	''' Callers must allow for Nothing, both while data is loading and when filtering throws.
	''' </summary>
	Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDebtorViewModel)
		Get
			Try
				If VMLK Is Nothing Then
					If GettingData Then
                        Return Nothing
					Else
						Task.Run(Async Function()
									 ' A 36-character filter with a dash at index 8 is taken as a
									 ' debtor ID and matched exactly. Any other filter of three or
									 ' more characters is used as an account-number prefix when
									 ' LoadLargeTableLKRecordsAsync returns False.
									 If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
										 ' Doubling single quotes keeps the filter inside the SQL
										 ' literal, e.g. ab'c becomes 'ab''c'.
										 Await LoadLookupItemsAsync("Debtor = '" & LKFilter.ToLower.Replace("'", "''") & "'")
									 Else
										 If Not Await LoadLargeTableLKRecordsAsync() AndAlso LKFilter.Length >= 3 Then
											 Await LoadLookupItemsAsync("AccountNo like '" & LKFilter.Replace("'", "''") & "%'")
										 End If
										 GettingData = False
									 End If
								 End Function)
                        Return Nothing
					End If
				End If
				Dim vmList As IEnumerable(Of LKContactViewModel) = GetFilteredLKList()
				If vmList IsNot Nothing Then
                    Return vmList
                Else
					' Archived rows are shown only when IncludeArchive is set. Both paths are
					' capped at LookupTakeNo rows.
					If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If

			Catch ex As Exception
                Return Nothing
            End Try
		End Get
	End Property

	Public Property VMLK As ObservableCollection(Of LKDebtorViewModel)
		Get
			Return m_vmLK
		End Get
		Set(value As ObservableCollection(Of LKDebtorViewModel))
			' The handler moves from the old collection to the new one, so a replaced list no
			' longer reaches ListChanged.
			If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			m_vmLK = value
			If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			RaisePropertyChanged("VMLK")
		End Set
	End Property

	Private Sub ListChanged(sender As Object, e As EventArgs)

	End Sub

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The ?. operator means nothing happens if no list has been loaded yet.
        Dim vm As LKDebtorViewModel = VMLK?.Where(Function(x) x.LKDebtorModel.ID = ID).FirstOrDefault
        If vm IsNot Nothing Then vm.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
		' Clearing the list makes the next read of VMFilteredLK start a new server load.
		VMLK = Nothing
	End Sub

	Private m_FilterByGuid As Guid
	Public Property FilterByGuid As Guid
		Get
			Return m_FilterByGuid
		End Get
		Set(value As Guid)
			If ChangePropertyValue(m_FilterByGuid, value) Then
				RaisePropertyChanged("FilterByGuid")
				RaisePropertyChanged("vmFilteredLK")
			End If
		End Set
	End Property

	Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
		Dim vmList As IEnumerable(Of LKBaseViewModel)
		'-------------------------------------- If a specific Debtor selected
		If LKFilter = "" AndAlso FilterByGuid <> Nothing Then
			vmList = VMLK.Where(Function(x) x.LKDebtorModel.ID = FilterByGuid)
			Return vmList
		End If

		If LKFilter.Contains(" ") Then
			' For example, "jo sm" gives firstname "jo" and lastname "sm". Organisations are
			' checked against the first and second words of ContactName, and the whole filter is
			' also tried as a postcode prefix.
			Dim firstname As String = LKFilter.Substring(0, LKFilter.IndexOf(" ")).ToLower
			Dim lastname As String = LKFilter.Substring(LKFilter.IndexOf(" ") + 1).ToLower
			vmList = VMLK.Where(Function(x) If(x.Individual, x.FirstName.ToLower.StartsWith(firstname) And x.LastName.ToLower.StartsWith(lastname), x.ContactName.ToLower.StartsWith(firstname) And
																																(x.ContactName.Contains(" ") AndAlso x.ContactName.Split(" ")(1).ToLower.StartsWith(lastname))) _
																				   OrElse x.PostCode.ToLower.StartsWith(LKFilter.ToLower)).OrderBy(Function(x) (x.SortName)).Take(XperiosViewModel.LookupTakeNo)
			Return vmList
		ElseIf LKFilter.Contains("@") Then
			vmList = VMLK.Where(Function(x) x.Email.ToLower.Equals(LKFilter.ToLower)).OrderBy(Function(x) (x.SortName)).Take(XperiosViewModel.LookupTakeNo)
			Return vmList
		ElseIf Char.IsNumber(LKFilter.First) Then
			' Spaces and brackets are removed before comparing, so "(02) 9555 1234" matches the
			' filter 0295551234.
			vmList = VMLK.Where(Function(x) (x.LandLine1.Replace(" ", "").Replace("(", "").Replace(")", "").Equals(LKFilter) = True _
												 Or x.Mobile1.Replace(" ", "").Replace("(", "").Replace(")", "").Equals(LKFilter) = True _
												Or x.LandLine1.Replace(" ", "").Replace("(", "").Replace(")", "").Equals(LKFilter) = True _
												Or x.LandLine1.Replace(" ", "").Replace("(", "").Replace(")", "").Equals(LKFilter) = True)).OrderBy(Function(x) (x.SortName)).Take(XperiosViewModel.LookupTakeNo)
			Return vmList
		Else
			' A single word matches an individual's last name, either of the first two words of an
			' organisation's name, a postcode or an account number, each by prefix.
			vmList = VMLK.Where(Function(x) (x.Individual AndAlso x.LastName.ToLower.StartsWith(LKFilter.ToLower) = True) Or
											  (Not x.Individual And (x.ContactName.ToLower.StartsWith(LKFilter.ToLower) Or
																		(x.ContactName.Contains(" ") AndAlso x.ContactName.Contains(" ") AndAlso x.ContactName.Split(" ")(1).ToLower.StartsWith(LKFilter.ToLower)))) Or
											   x.PostCode.ToLower.StartsWith(LKFilter.ToLower.ToLower) = True Or
											   x.AccountNo.ToLower.StartsWith(LKFilter.ToLower.ToLower) = True).OrderBy(Function(x) (x.SortName)).Take(XperiosViewModel.LookupTakeNo)
			Return vmList
		End If
	End Function

	''' <summary>
	''' ControlName is ignored, so every control gets the same text.
	''' </summary>
	Public Overrides Function GetHelpText(ControlName As String) As String
		Return "To find a debtor enter the Last Name or the start of First and Last name separated by a space or the Email or Tel. Number or Post Code or Account No"
	End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' No data is loaded here; the lookup loads lazily through VMFilteredLK.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
		Dim sRC As ServerLKModelListReplyContext(Of LKDebtorModel) = Await (New DebtorProxy).DebtorLookupAsync(Predicate)
		If sRC.Success = False Then
			' A failed call still leaves an empty list, so VMLK is not Nothing and reads do not
			' start another load.
			VMLK = New ObservableCollection(Of LKDebtorViewModel)
		Else
			VMLK = New ObservableCollection(Of LKDebtorViewModel)
			For Each lkM As LKDebtorModel In sRC.ModelList
				' Each row gets a reference back to this collection through ParentCollection.
				VMLK.Add(New LKDebtorViewModel With {.LKDebtorModel = lkM, .ParentCollection = Me})
			Next
		End If
		' With AutoSelect on, the first matching row is selected. Otherwise bindings are told to
		' read VMFilteredLK again.
		If AutoSelect = True AndAlso VMLK.Count > 0 Then
			Await (SetSelectedAsync(-1))
		Else
			RaisePropertyChanged("VMFilteredLK")
		End If
		Return sRC
	End Function

	Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
		If Index = -1 Then
            ' Index -1 picks the first filtered row that is not archived, or Nothing if there is
            ' none.
            Await Me.SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) Not x.LKDebtorModel.Archive = True).FirstOrDefault)
        Else
			Await Me.SetCurrentLKViewModelAsync(VMFilteredLK(Index))
		End If
	End Function

#End Region

End Class
