' Exposes a journal entry's fields to data binding. Each field is read from the loaded
' DLJournalModel when one is present, and otherwise from the lookup row held by
' LKDLJournalViewModel. Each field setter writes into the model and raises change notifications
' for the field and for the display properties that depend on it. It then flags the model and the
' view model as modified, and the parent collection too when the entry is attached. Companion
' properties give each field a label, a tooltip and often a visibility rule, using user overrides
' first and language strings otherwise. GetItemAsync fetches an entry by ID through
' DLJournalProxy, and after a save UpdateLKDataAsync refreshes the lookup row and re-raises every
' field.
Imports System.ComponentModel.DataAnnotations
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLJournalViewModel
	Inherits ContactLedgerViewModel

	''' <summary>
	''' A typed view of the base class's ItemModelBase slot, so the journal model and the base share
	''' one storage; the constructor fills it from its ItemModel argument.
	''' </summary>
	Public Overloads Property ItemModel As DLJournalModel
		Get
			Return MyBase.ItemModelBase
		End Get
		Set(ByVal value As DLJournalModel)
			MyBase.ItemModelBase = value
		End Set
	End Property


	''' <summary>
	''' Nullable, so an entry can have no academic year; AcademicYear_IsChecked and
	''' AcademicYear_Visible both depend on HasValue.
	''' </summary>
	<VSEditor("tblDLJournal", "AcademicYear")>
	Public Property AcademicYear As Nullable(Of Guid)
		Get

			' Design mode returns a fixed placeholder before any model or lookup access, so the
			' designer shows a value with nothing loaded.
			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			' A loaded model takes precedence over the lookup row; with neither present the result
			' is Nothing.
			If ItemModel IsNot Nothing Then
				If ItemModel.AcademicYear.HasValue Then
					Return ItemModel.AcademicYear
				Else
					Return Nothing
				End If
			ElseIf LKDLJournalViewModel IsNot Nothing Then
				' Without a model, the value is read from the lookup row by the property's own
				' name.
				Return LKDLJournalViewModel.GetValue(Of Nullable(Of Guid))(NameOf(AcademicYear))
			End If

			Return Nothing
		End Get
		Set(ByVal value As Nullable(Of Guid))
			' Without a model the assignment is dropped: no notification and no modified flag.
			If ItemModel Is Nothing Then Return

			' Captured before ChangePropertyValue receives the new value, so PropertyModified gets
			' the previous one.
			Dim OldValue = ItemModel.AcademicYear

			' Only when ChangePropertyValue reports a change are the field, its visibility and its
			' lookup selection re-raised; visibility is included because the list-mode rule reads
			' HasValue.
			If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.AcademicYear, value, "AcademicYear") Then
				RaisePropertyChanged("AcademicYear")
				RaisePropertyChanged("AcademicYear_Visible")
				RaisePropertyChanged("AcademicYear_AcademicYearLK")
			End If

			' These steps run whether or not the value changed, so assigning the same value still
			' marks the model and this view model modified.
			ItemModel.MarkAsModified()
			' Only an attached entry was added to ParentCollection's VmList by the constructor, so
			' only then is the collection flagged.
			If Me.Attached Then
				ParentCollection.Modified = True
				'notify parent collection 
			End If
			Modified = True
			PropertyModified(Of Nullable(Of Guid))(NameOf(AcademicYear), OldValue, True)
		End Set
	End Property

	''' <summary>
	''' A user-defined label returned in LabelStr takes precedence; otherwise the language string
	''' keyed "AcademicYear" is used, with "Academic Year" as its default text.
	''' </summary>
	Public ReadOnly Property AcademicYear_Label As String
		Get
			Dim LabelStr As String = ""
			If UserGetLabelDsc(NameOf(Me.AcademicYear), LabelStr) = False Then
				Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			Else
				Return LabelStr
			End If
		End Get
	End Property


	Public Property AcademicYear_IsChecked As Boolean
		Get
			Return AcademicYear.HasValue
		End Get
		Set(ByVal bIsChecked As Boolean)
			Dim OldValue As Boolean
			' Read through the AcademicYear getter, so without a model OldValue reflects the
			' lookup row.
			Dim Value As Nullable(Of Guid) = AcademicYear
			OldValue = Value.HasValue
			If bIsChecked = False Then
				Value = Nothing
				' Clearing goes through the AcademicYear setter, so its notifications and modified
				' flags apply as usual.
				AcademicYear = Value
			Else
				' Ticking cannot invent a value. With no academic years available, a message is
				' shown and AcademicYear stays empty, so the getter still reports unchecked after
				' the re-raise below.
				If AvailableAcademicYearLK.Count = 0 Then
					BaseViewModel.DisplayMessage("Select " & AcademicYear_Label, "No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")
				Else
					' The first entry of AvailableAcademicYearLK becomes the default selection;
					' with three years listed, index 0 is taken.
					AcademicYear_AcademicYearLK = AvailableAcademicYearLK(0)
					RaisePropertyChanged("AcademicYear_AcademicYearLK")
				End If
			End If
			' Raised on every path, including the no-data message, so a box the user ticked shows
			' the real state again.
			RaisePropertyChanged("AcademicYear_IsChecked")
			RaisePropertyChanged("AcademicYear_Visible")
			' Records the previous checked state, not the previous Guid.
			PropertyModified(Of Boolean)(NameOf(AcademicYear_IsChecked), OldValue, True)
		End Set
	End Property


	Public ReadOnly Property AcademicYear_Visible As Boolean
		Get
			' A user-code decision of Hide or Show overrides the default rule; any other result
			' falls through to False.
			Select Case UserCodeCheckVisibility("AcademicYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' By default an empty field is hidden in list mode. For example, list mode
					' with no academic year gives False, while any other view mode gives True.
					If (ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode) Then
						If AcademicYear.HasValue = False Then Return False
					End If
					Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property AcademicYear_ToolTip As String
		Get
			' An empty custom tooltip means none is defined, so the language string with its
			' English default is used.
			Dim CustString = UserDefinedToolTip("AcademicYear")
			If CustString = "" Then
				Return XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
			Else
				Return CustString
			End If
		End Get
	End Property


	''' <summary>
	''' Follows the same rules as AcademicYear: nullable, cleared or defaulted through
	''' AcademicYearTerm_IsChecked, and hidden in list mode when empty.
	''' </summary>
	<VSEditor("tblDLJournal", "AcademicYearTerm")>
	Public Property AcademicYearTerm As Nullable(Of Guid)
		Get

			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			If ItemModel IsNot Nothing Then
				If ItemModel.AcademicYearTerm.HasValue Then
					Return ItemModel.AcademicYearTerm
				Else
					Return Nothing
				End If
			ElseIf LKDLJournalViewModel IsNot Nothing Then
				Return LKDLJournalViewModel.GetValue(Of Nullable(Of Guid))(NameOf(AcademicYearTerm))
			End If

			Return Nothing
		End Get
		Set(ByVal value As Nullable(Of Guid))
			If ItemModel Is Nothing Then Return

			Dim OldValue = ItemModel.AcademicYearTerm

			' AcademicYearTerm_Visible is re-raised with the field because its list-mode rule
			' hinges on HasValue.
			If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
				RaisePropertyChanged("AcademicYearTerm")
				RaisePropertyChanged("AcademicYearTerm_Visible")
				RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
			End If

			ItemModel.MarkAsModified()
			If Me.Attached Then
				ParentCollection.Modified = True
				'notify parent collection 
			End If
			Modified = True
			PropertyModified(Of Nullable(Of Guid))(NameOf(AcademicYearTerm), OldValue, True)
		End Set
	End Property

	Public ReadOnly Property AcademicYearTerm_Label As String
		Get
			Dim LabelStr As String = ""
			If UserGetLabelDsc(NameOf(Me.AcademicYearTerm), LabelStr) = False Then
				Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
			Else
				Return LabelStr
			End If
		End Get
	End Property


	Public Property AcademicYearTerm_IsChecked As Boolean
		Get
			Return AcademicYearTerm.HasValue
		End Get
		Set(ByVal bIsChecked As Boolean)
			Dim OldValue As Boolean
			Dim Value As Nullable(Of Guid) = AcademicYearTerm
			' The previous checked state is taken before any change, for PropertyModified at the
			' end.
			OldValue = Value.HasValue
			If bIsChecked = False Then
				Value = Nothing
				AcademicYearTerm = Value
			Else
				' With no terms to choose from, the message is shown and the term stays empty.
				If AvailableAcademicYearTermLK.Count = 0 Then
					BaseViewModel.DisplayMessage("Select " & AcademicYearTerm_Label, "No 'Academic Year Terms' found. Please close this form and define at least one 'Academic Year Term' in order to select this option")
				Else
					' The first available term is selected as the default.
					AcademicYearTerm_AcademicYearTermLK = AvailableAcademicYearTermLK(0)
					RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
				End If
			End If
			RaisePropertyChanged("AcademicYearTerm_IsChecked")
			RaisePropertyChanged("AcademicYearTerm_Visible")
			PropertyModified(Of Boolean)(NameOf(AcademicYearTerm_IsChecked), OldValue, True)
		End Set
	End Property


	Public ReadOnly Property AcademicYearTerm_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYearTerm")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' In list mode an entry without a term hides the field; elsewhere it is shown
					' unless user code says otherwise.
					If (ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode) Then
						If AcademicYearTerm.HasValue = False Then Return False
					End If
					Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property AcademicYearTerm_ToolTip As String
		Get
			Dim CustString = UserDefinedToolTip("AcademicYearTerm")
			If CustString = "" Then
				Return XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
			Else
				Return CustString
			End If
		End Get
	End Property


	''' <summary>
	''' Non-nullable, unlike the academic-year fields, so there is no check-box companion; without a
	''' model or lookup row the getter falls back to Nothing.
	''' </summary>
	Public Overrides Property Debtor As Guid
		Get

			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			If ItemModel IsNot Nothing Then
				Return ItemModel.Debtor
			ElseIf LKDLJournalViewModel IsNot Nothing Then
				Return LKDLJournalViewModel.GetValue(Of Guid)(NameOf(Debtor))
			End If

			Return Nothing
		End Get
		Set(ByVal value As Guid)


			If ItemModel Is Nothing Then Return

			Dim OldValue = ItemModel.Debtor

			' Only the field and its Debtor_DebtorLK selection are re-raised; Debtor_Visible has
			' no value-based rule, so it does not need to be.
			If ChangePropertyValue(Of Guid)(ItemModel.Debtor, value, "Debtor") Then
				RaisePropertyChanged("Debtor")
				RaisePropertyChanged("Debtor_DebtorLK")
			End If

			ItemModel.MarkAsModified()
			If Me.Attached Then
				ParentCollection.Modified = True
				'notify parent collection 
			End If
			Modified = True
			PropertyModified(Of Guid)(NameOf(Debtor), OldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property Debtor_Label As String
		Get
			Dim LabelStr As String = ""
			If UserGetLabelDsc(NameOf(Me.Debtor), LabelStr) = False Then
				Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
			Else
				Return LabelStr
			End If
		End Get
	End Property


	Public Overrides ReadOnly Property Debtor_Visible As Boolean
		Get
			' There is no list-mode rule here: unless user code hides it, the debtor is shown.
			Select Case UserCodeCheckVisibility("Debtor")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property


	Public Overrides ReadOnly Property Debtor_ToolTip As String
		Get
			Dim CustString = UserDefinedToolTip("Debtor")
			If CustString = "" Then
				Return XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
			Else
				Return CustString
			End If
		End Get
	End Property


	Public Overrides Property InvoiceTransID As Guid
		Get

			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			If ItemModel IsNot Nothing Then
				Return ItemModel.InvoiceTransID
			ElseIf LKDLJournalViewModel IsNot Nothing Then
				Return LKDLJournalViewModel.GetValue(Of Guid)(NameOf(InvoiceTransID))
			End If

			Return Nothing
		End Get
		Set(ByVal value As Guid)


			If ItemModel Is Nothing Then Return

			Dim OldValue = ItemModel.InvoiceTransID

			' Re-raises the field and its InvoiceTransID_InvoiceTransIDLK selection together, so a
			' bound picker follows the new key.
			If ChangePropertyValue(Of Guid)(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
				RaisePropertyChanged("InvoiceTransID")
				RaisePropertyChanged("InvoiceTransID_InvoiceTransIDLK")
			End If

			ItemModel.MarkAsModified()
			If Me.Attached Then
				ParentCollection.Modified = True
				'notify parent collection 
			End If
			Modified = True
			PropertyModified(Of Guid)(NameOf(InvoiceTransID), OldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property InvoiceTransID_Label As String
		Get
			Dim LabelStr As String = ""
			If UserGetLabelDsc(NameOf(Me.InvoiceTransID), LabelStr) = False Then
				Return XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
			Else
				Return LabelStr
			End If
		End Get
	End Property


	Public Overrides ReadOnly Property InvoiceTransID_Visible As Boolean
		Get
			' Shown by default in every view mode, unlike AcademicYear and AcademicYearTerm.
			Select Case UserCodeCheckVisibility("InvoiceTransID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property


	Public Overrides ReadOnly Property InvoiceTransID_ToolTip As String
		Get
			Dim CustString = UserDefinedToolTip("InvoiceTransID")
			If CustString = "" Then
				Return XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")
			Else
				Return CustString
			End If
		End Get
	End Property


	Public Overrides Property Narrative As String
		Get
			' Design mode shows placeholder text instead of reading a model.
			If IsDesignMode Then Return "(Narrative Value)"

			If ItemModel IsNot Nothing Then
				Return ItemModel.Narrative
			ElseIf LKDLJournalViewModel IsNot Nothing Then
				Return LKDLJournalViewModel.GetValue(Of String)(NameOf(Narrative))
			End If

			Return Nothing
		End Get
		Set(ByVal value As String)
			' Nothing is ignored, so Narrative cannot be cleared to Nothing through binding; an
			' empty string is accepted and stored.
			If value Is Nothing Then Return
			If ItemModel Is Nothing Then Return

			Dim OldValue = ItemModel.Narrative

			' Narrative has no dependent display property, so only the field itself is re-raised.
			If ChangePropertyValue(Of String)(ItemModel.Narrative, value, "Narrative") Then
				RaisePropertyChanged("Narrative")
			End If

			ItemModel.MarkAsModified()
			If Me.Attached Then
				ParentCollection.Modified = True
				'notify parent collection 
			End If
			Modified = True
			PropertyModified(Of String)(NameOf(Narrative), OldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property Narrative_Label As String
		Get
			Dim LabelStr As String = ""
			If UserGetLabelDsc(NameOf(Me.Narrative), LabelStr) = False Then
				Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
			Else
				Return LabelStr
			End If
		End Get
	End Property


	Public Overrides ReadOnly Property Narrative_ToolTip As String
		Get
			Dim CustString = UserDefinedToolTip("Narrative")
			If CustString = "" Then
				Return XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
			Else
				Return CustString
			End If
		End Get
	End Property


	Public Overrides Property TransDate As Date
		Get
			If IsDesignMode Then Return "01-Jan-2000"

			If ItemModel IsNot Nothing Then
				Return ItemModel.TransDate
			ElseIf LKDLJournalViewModel IsNot Nothing Then
				Return LKDLJournalViewModel.GetValue(Of Date)(NameOf(TransDate))
			End If

			Return Nothing
		End Get
		Set(ByVal value As Date)


			If ItemModel Is Nothing Then Return

			Dim OldValue = ItemModel.TransDate

			' TransDate_Formatted is re-raised with the field so a formatted display follows the
			' new date.
			If ChangePropertyValue(Of Date)(ItemModel.TransDate, value, "TransDate") Then
				RaisePropertyChanged("TransDate")
				RaisePropertyChanged("TransDate_Formatted")
			End If

			ItemModel.MarkAsModified()
			If Me.Attached Then
				ParentCollection.Modified = True
				'notify parent collection 
			End If
			Modified = True
			PropertyModified(Of Date)(NameOf(TransDate), OldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property TransDate_Label As String
		Get
			Dim LabelStr As String = ""
			If UserGetLabelDsc(NameOf(Me.TransDate), LabelStr) = False Then
				Return XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
			Else
				Return LabelStr
			End If
		End Get
	End Property


	Public Overrides ReadOnly Property TransDate_ToolTip As String
		Get
			Dim CustString = UserDefinedToolTip("TransDate")
			If CustString = "" Then
				Return XperiosLanguage.GetLanguageString("TransDate_ToolTip", "Enter Trans Date")
			Else
				Return CustString
			End If
		End Get
	End Property


	''' <summary>
	''' The attribute names the column after the inherited ContactLedgerViewModel.TransID member.
	''' </summary>
	<VSEditor("tblDLJournal", NameOf(Tortenix.Xperios.ViewModels.ContactLedgerViewModel.TransID))>
	Public Overrides Property TransID As Guid
		Get

			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			If ItemModel IsNot Nothing Then
				Return ItemModel.TransID
			ElseIf LKDLJournalViewModel IsNot Nothing Then
				' The lookup row exposes this key under "ID" rather than "TransID", unlike the
				' other fields read by name.
				Return LKDLJournalViewModel.GetValue(Of Guid)("ID")
			End If

			Return Nothing
		End Get
		Set(ByVal value As Guid)


			If ItemModel Is Nothing Then Return

			Dim OldValue = ItemModel.TransID

			If ChangePropertyValue(Of Guid)(ItemModel.TransID, value, "TransID") Then
				RaisePropertyChanged("TransID")
			End If

			ItemModel.MarkAsModified()
			If Me.Attached Then
				ParentCollection.Modified = True
				'notify parent collection 
			End If
			Modified = True
			PropertyModified(Of Guid)(NameOf(TransID), OldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property TransID_Label As String
		Get
			Dim LabelStr As String = ""
			If UserGetLabelDsc(NameOf(Me.TransID), LabelStr) = False Then
				Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
			Else
				Return LabelStr
			End If
		End Get
	End Property


	Public Overrides ReadOnly Property TransID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property


	Public Overrides ReadOnly Property TransID_ToolTip As String
		Get
			Dim CustString = UserDefinedToolTip("TransID")
			If CustString = "" Then
				Return XperiosLanguage.GetLanguageString("TransID_ToolTip", "Enter Trans ID")
			Else
				Return CustString
			End If
		End Get
	End Property

	Public Overrides Property TransNo As Integer
		Get
			If IsDesignMode Then Return 1

			If ItemModel IsNot Nothing Then
				Return ItemModel.TransNo
			ElseIf LKDLJournalViewModel IsNot Nothing Then
				Return LKDLJournalViewModel.GetValue(Of Integer)(NameOf(TransNo))
			End If

			Return Nothing
		End Get
		Set(ByVal value As Integer)


			If ItemModel Is Nothing Then Return

			Dim OldValue = ItemModel.TransNo

			' Only TransNo is re-raised; no formatted or lookup companion depends on it here.
			If ChangePropertyValue(Of Integer)(ItemModel.TransNo, value, "TransNo") Then
				RaisePropertyChanged("TransNo")
			End If

			ItemModel.MarkAsModified()
			If Me.Attached Then
				ParentCollection.Modified = True
				'notify parent collection 
			End If
			Modified = True
			PropertyModified(Of Integer)(NameOf(TransNo), OldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property TransNo_Label As String
		Get
			Dim LabelStr As String = ""
			If UserGetLabelDsc(NameOf(Me.TransNo), LabelStr) = False Then
				Return XperiosLanguage.GetLanguageString("TransNo", "Trans No")
			Else
				Return LabelStr
			End If
		End Get
	End Property


	Public Overrides ReadOnly Property TransNo_ToolTip As String
		Get
			Dim CustString = UserDefinedToolTip("TransNo")
			If CustString = "" Then
				Return XperiosLanguage.GetLanguageString("TransNo_ToolTip", "Enter Trans No")
			Else
				Return CustString
			End If
		End Get
	End Property

	Public Overrides Property TransValue As Decimal
		Get
			If IsDesignMode Then Return 1

			If ItemModel IsNot Nothing Then
				Return ItemModel.TransValue
			ElseIf LKDLJournalViewModel IsNot Nothing Then
				Return LKDLJournalViewModel.GetValue(Of Decimal)(NameOf(TransValue))
			End If

			Return Nothing
		End Get
		Set(ByVal value As Decimal)


			If ItemModel Is Nothing Then Return

			Dim OldValue = ItemModel.TransValue

			' TransValue_Formatted is re-raised alongside so a formatted amount stays in step with
			' the value.
			If ChangePropertyValue(Of Decimal)(ItemModel.TransValue, value, "TransValue") Then
				RaisePropertyChanged("TransValue")
				RaisePropertyChanged("TransValue_Formatted")
			End If

			ItemModel.MarkAsModified()
			If Me.Attached Then
				ParentCollection.Modified = True
				'notify parent collection 
			End If
			Modified = True
			PropertyModified(Of Decimal)(NameOf(TransValue), OldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property TransValue_Label As String
		Get
			Dim LabelStr As String = ""
			If UserGetLabelDsc(NameOf(Me.TransValue), LabelStr) = False Then
				Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
			Else
				Return LabelStr
			End If
		End Get
	End Property


	Public Overrides ReadOnly Property TransValue_ToolTip As String
		Get
			Dim CustString = UserDefinedToolTip("TransValue")
			If CustString = "" Then
				Return XperiosLanguage.GetLanguageString("TransValue_ToolTip", "Enter Trans Value")
			Else
				Return CustString
			End If
		End Get
	End Property


#Region "- - -   End model model property   - - -"

	''' <summary>
	''' DirectCast throws if LKViewModel holds another lookup type; while it is Nothing this returns
	''' Nothing, and the getters above test for that.
	''' </summary>
	Public ReadOnly Property LKDLJournalViewModel As LKDLJournalViewModel
		Get
			Return DirectCast(LKViewModel, LKDLJournalViewModel)
		End Get
	End Property


	''' <summary>
	''' All fields are assigned before InitialiseViewModel runs last, so it sees the model, lookup,
	''' parent and attach state. ParentViewModel accepts a Nothing collection through ?., but Attach
	''' = True needs a collection because the entry is added to its VmList.
	''' </summary>
	Public Sub New(ByVal ParentCollection As ContactLedgerViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
		MyBase.New()
		MyBase.ParentListCollection = ParentCollection
		MyBase.ParentViewModel = ParentCollection?.ParentViewModel
		MyBase.ItemModelBase = ItemModel
		Me.LKViewModel = LKViewModel
		Me.Attached = Attach
		MyBase.ComplexViewModel = ComplexViewModel
		If Attach Then Me.ParentCollection.VmList.Add(Me)
		MyBase.ItemTypeDsc = "DLJournals"
		MyBase.InitialiseViewModel()
	End Sub




	''' <summary>
	''' With a model loaded and a non-zero dependants mask, loading is delegated to the lookup view
	''' model. A zero mask, or no model at all, goes through LoadDataAsync whatever the mask.
	''' </summary>
	Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

		If (ItemModel IsNot Nothing) Then
			If IncludeDependantsMask = 0 Then Return Await LoadDataAsync()
			Return Await LKDLJournalViewModel.GetItemAsync(IncludeDependantsMask)
		End If
		Return Await LoadDataAsync()


	End Function


	Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' Stored first so the later loading steps can read the requested mask.
		Me.IncludeDependantsMask = IncludeDependantsMask
		' A Cancel on the save-changes question stops the reload, and nothing is fetched.
		If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
		' Lookups load only when the entry has no ParentCollection.
		If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()

		' BeforeGetItem runs ahead of the fetch, whereas AfterGetItemAsync runs only after a
		' successful fetch that returned a model.
		BeforeGetItem()
		Dim Reply = Await New DLJournalProxy(UseMaster, False).GetDLJournalModelAsync(ID)
		' On a failed reply the current model is kept and the reply is passed on unchanged.
		If Reply.Success Then
			' A successful fetch with no entry is reported as a failure, and the current entry is kept.
			If Reply.Model Is Nothing Then
				Reply.ResultInformation = ""
				Reply.Success = False
				Reply.ErrorContext = New ErrorContext($"DLJournal with ID {ID} not found")
				Return Reply.ToServerReplyContext
			End If
			' The new model is in place before the linked tables and the after-hook run, so both
			' see it.
			ItemModel = Reply.Model
			Await LoadLinkedTablesAsync()
			Await AfterGetItemAsync()
			' Cleared last, so a freshly loaded entry reads as unmodified even if the preceding
			' steps set the flag.
			Modified = False
		End If
		Return Reply.ToServerReplyContext
	End Function


	''' <summary>
	''' Journals have no linked tables here, so this reports success at once.
	''' </summary>
	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
		Return New ServerReplyContext() With {.Success = True}
	End Function


	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
		' Saving goes through UpdateItemAsync, which also refreshes the lookup row.
		Return Await UpdateItemAsync()
	End Function

	''' <summary>
	''' After a save through DLJournalProxy: the lookup row is read again through it and the
	''' record card's caption and fields are shown again. The record stays the journal's own
	''' (DLJournalModel).
	''' </summary>
	Public Async Function UpdateLKDataAsync(ByVal DLJournalProxy As DLJournalProxy) As Task
		' The lookup view model is created on demand, so the cast and UpdateDataAsync below have
		' an instance to work on.
		If LKViewModel Is Nothing Then InitLookupViewModel()
		' The caption is set before the lookup update and announced to the complex view-model list
		' after it.
		PaginationCaption = ItemProgressCaption

		Await LKDLJournalViewModel.UpdateDataAsync(DLJournalProxy)

		ComplexVmListNotify("PaginationCaption")
		Modified = False
		' The lookup row is another type than the journal's record, so the record does not take its
		' place; a row that does not hold this journal yet (a new entry's) is read for its key.
		If LKDLJournalViewModel.LKDLJournalModel Is Nothing OrElse LKDLJournalViewModel.LKDLJournalModel.TransID <> TransID Then
			' Read by this entry's TransID. For example, a new entry whose lookup row still holds
			' another TransID is read again; on failure or an empty reply the row stays as
			' UpdateDataAsync left it.
			Dim Reply = Await DLJournalProxy.DLJournalLookupItemAsync(TransID)
			If Reply.Success AndAlso Reply.Model IsNot Nothing Then LKDLJournalViewModel.LKDLJournalModel = Reply.Model
		End If

		' The whole model was refreshed, so every field is re-raised for bindings to reread.
		' Labels, visibility and formatted values are not re-raised here.
		RaisePropertyChanged("AcademicYear")
		RaisePropertyChanged("AcademicYearTerm")
		RaisePropertyChanged("TransDate")
		RaisePropertyChanged("TransNo")
		RaisePropertyChanged("TransID")
		RaisePropertyChanged("Debtor")
		RaisePropertyChanged("Narrative")
		RaisePropertyChanged("TransValue")
		RaisePropertyChanged("InvoiceTransID")

	End Function

	''' <summary>
	''' Starts the lookup with an empty LKDLJournalModel, so LKDLJournalViewModel resolves to this
	''' instance and its model is not Nothing right after creation.
	''' </summary>
	Protected Overrides Sub InitLookupViewModel()
		Dim LKDLJournalVM = New LKDLJournalViewModel With {.LKDLJournalModel = New LKDLJournalModel()}
		MyBase.LKViewModel = LKDLJournalVM


	End Sub


#End Region

End Class
