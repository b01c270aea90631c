' Exposes the debtor record's direct-debit, Gift Aid and archive fields to a data-bound view. Each
' field is a value property with label, visibility and tooltip companions, and some also have
' formatted-text and tick-box companions. Getters read from ItemModel when one is loaded, fall
' back to the lookup view model otherwise, and return placeholders in design mode. Setters write
' into ItemModel, raise change notifications for the value and any text derived from it, and then
' report the edit through PropertyModified. Labels, tooltips, formats and visibility each ask a
' user hook first and fall back to built-in text or rules, while the rest of the class supplies
' display-name and abbreviation fallbacks, default form size, filtered lookup lists and a
' design-time instance.
Option Explicit On
Option Infer Off
Imports Zendevio.ViewModels
Imports System.CodeDom
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class DebtorViewModel
	Inherits RecordCardBaseViewModel(Of DebtorModel)
	Implements IContactTypeViewModel
#Region " Everything else "

	''' <summary>
	''' The getter tries three sources in order: a design-mode placeholder, the loaded ItemModel,
	''' then the lookup view model. It returns Nothing only when neither model is available.
	''' </summary>
	<VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
	Public Property DDAccountName As String
		Get
			' Designers get fixed placeholder text so bound controls show something without a
			' loaded record.
			If Bootstrapper.isDesignMode Then
				Return "(DDAccountName Value)"
			End If

			If Not (ItemModel Is Nothing) Then
				' return the Model property in we have an item
				Return ItemModel.DDAccountName
			ElseIf Not (LKDebtorViewModel Is Nothing)
				' when no item, e.g. we are adding new record, the return the LK value
				Return LKDebtorViewModel.GetValue(Of String)("DDAccountName")
			End If

			Return Nothing
		End Get
		Set(oValue As String)
			' Assigning Nothing is ignored entirely, so neither the model nor the modification
			' record changes and the field cannot be set to Nothing through this setter.
			If Not (oValue Is Nothing) Then
				' The old value is captured before ChangePropertyValue overwrites the model field,
				' so PropertyModified receives the pre-edit value. PropertyModified is called even
				' when ChangePropertyValue reports no change. The setter writes straight into
				' ItemModel, so an item must be loaded before assignment.
				Dim orgValue As String = ItemModel.DDAccountName
				If ChangePropertyValue(ItemModel.DDAccountName, oValue, "DDAccountName") Then
					RaisePropertyChanged("DDAccountName")
				End If
				PropertyModified("DDAccountName", orgValue)
			End If
		End Set
	End Property
	Public ReadOnly Property DDAccountName_Label As String
		Get
			Dim retVal As String = ""
			' UserGetLabelDsc fills retVal and returns True when a user-defined label exists. Only
			' on False is the stored text looked up under the field key, with the second argument
			' as the default caption.
			Dim templateRetVal As Boolean = UserGetLabelDsc("DDAccountName", retVal)
			If templateRetVal = False Then
				retVal = GetTextString("DDAccountName", "DDAccount Name")
			End If
			Return retVal
		End Get
	End Property
	Public ReadOnly Property DDAccountName_Visible() As Boolean
		Get
			' The user hook decides first. Only when it returns NotSet does the view mode matter.
			Select Case UserCodeCheckVisibility("DDAccountName")
				Case CheckVisibilityEnum.InVisible
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.NotSet
					' In VB a Nothing string compares equal to "", so in display mode the field is
					' hidden both when it is empty and when neither model supplied a value.
					If ViewMode = ViewModeEnum.DisplayMode Then
						' Hides unset other values when reading data 
						If DDAccountName = "" Then
							Return False
						Else
							Return True
						End If
					Else
						' when editing data always set visible for all input fields
						Return True
					End If
			End Select
		End Get
	End Property
	Public ReadOnly Property DDAccountName_ToolTip As String
		Get
			' An empty result from the user hook means no custom tooltip, so the generic prompt is
			' used.
			Dim retVal As String = UserDefinedToolTip("DDAccountName")
			If retVal = "" Then
				retVal = "Enter DDAccountName"
			End If
			Return retVal
		End Get
	End Property

	Public ReadOnly Property DDAmount_Formatted As String
		Get
			Dim retVal As String = ""
			Dim templateRetVal As Boolean = UserGetFormattedValue("DDAmount", retVal)
			If templateRetVal = False Then
				' The "c" format uses the current culture's currency symbol and decimals, so under
				' a UK culture 1234.5 becomes "£1,234.50".
				retVal = String.Format("{0:c}", DDAmount)
			End If
			Return retVal
		End Get
	End Property
	<VSEditor("tblDebtor", "DDAmount")>
	Public Property DDAmount As Decimal
		Get
			If Bootstrapper.isDesignMode Then
				' Design mode returns 1 rather than 0 so the amount stays visible in the designer,
				' since DDAmount_Visible hides zero in display mode.
				Return 1D
			End If

			If Not (ItemModel Is Nothing) Then
				' return the Model property in we have an item
				Return ItemModel.DDAmount
			ElseIf Not (LKDebtorViewModel Is Nothing)
				' when no item, e.g. we are adding new record, the return the LK value
				Return LKDebtorViewModel.GetValue(Of Decimal)("DDAmount")
			End If

			' With neither an item nor a lookup, zero is returned, and DDAmount_Visible treats
			' that as unset and hides it in display mode.
			Return 0D
		End Get
		Set(oValue As Decimal)
			' Unlike the string setters there is no Nothing guard. DDAmount_Formatted is notified
			' as well because its text derives from this value.
			Dim orgValue As Decimal = ItemModel.DDAmount
			If ChangePropertyValue(ItemModel.DDAmount, oValue, "DDAmount") Then
				RaisePropertyChanged("DDAmount")
				RaisePropertyChanged("DDAmount_Formatted")
			End If
			PropertyModified("DDAmount", orgValue)
		End Set
	End Property
	Public ReadOnly Property DDAmount_Label As String
		Get
			Dim retVal As String = ""
			Dim templateRetVal As Boolean = UserGetLabelDsc("DDAmount", retVal)
			If templateRetVal = False Then
				retVal = GetTextString("DDAmount", "DDAmount")
			End If
			Return retVal
		End Get
	End Property
	Public ReadOnly Property DDAmount_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("DDAmount")
				Case CheckVisibilityEnum.InVisible
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.NotSet
					If ViewMode = ViewModeEnum.DisplayMode Then
						' Hides unset other values when reading data 
						If DDAmount = 0D Then
							Return False
						Else
							Return True
						End If
					Else
						' when editing data always set visible for all input fields
						Return True
					End If
			End Select
		End Get
	End Property
	Public ReadOnly Property DDAmount_ToolTip As String
		Get
			Dim retVal As String = UserDefinedToolTip("DDAmount")
			If retVal = "" Then
				retVal = "Enter DDAmount"
			End If
			Return retVal
		End Get
	End Property

	<VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
	Public Property DDRef As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(DDRef Value)"
			End If

			If Not (ItemModel Is Nothing) Then
				' return the Model property in we have an item
				Return ItemModel.DDRef
			ElseIf Not (LKDebtorViewModel Is Nothing)
				' when no item, e.g. we are adding new record, the return the LK value
				Return LKDebtorViewModel.GetValue(Of String)("DDRef")
			End If

			Return Nothing
		End Get
		Set(oValue As String)
			' As with DDAccountName, a Nothing value is ignored and only non-Nothing strings reach
			' the model and PropertyModified.
			If Not (oValue Is Nothing) Then
				Dim orgValue As String = ItemModel.DDRef
				If ChangePropertyValue(ItemModel.DDRef, oValue, "DDRef") Then
					RaisePropertyChanged("DDRef")
				End If
				PropertyModified("DDRef", orgValue)
			End If
		End Set
	End Property
	Public ReadOnly Property DDRef_Label As String
		Get
			Dim retVal As String = ""
			Dim templateRetVal As Boolean = UserGetLabelDsc("DDRef", retVal)
			If templateRetVal = False Then
				retVal = GetTextString("DDRef", "DDRef")
			End If
			Return retVal
		End Get
	End Property
	Public ReadOnly Property DDRef_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("DDRef")
				Case CheckVisibilityEnum.InVisible
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.NotSet
					If ViewMode = ViewModeEnum.DisplayMode Then
						' Hides unset other values when reading data 
						If DDRef = "" Then
							Return False
						Else
							Return True
						End If
					Else
						' when editing data always set visible for all input fields
						Return True
					End If
			End Select
		End Get
	End Property
	Public ReadOnly Property DDRef_ToolTip As String
		Get
			Dim retVal As String = UserDefinedToolTip("DDRef")
			If retVal = "" Then
				retVal = "Enter DDRef"
			End If
			Return retVal
		End Get
	End Property

	' GiftAidAgreementDate
	Public ReadOnly Property GiftAidAgreementDate_Formatted As String
		Get
			Dim retVal As String = ""
			' The user hook can supply its own text. Otherwise an unset date yields "" and a set
			' date is rendered with the UI culture as two-digit day, abbreviated month name and
			' two-digit year.
			If UserGetFormattedValue("GiftAidAgreementDate", retVal) = False Then
				If GiftAidAgreementDate.HasValue Then
					retVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GiftAidAgreementDate)
				End If
			End If
			Return retVal
		End Get
	End Property
	<VSEditor("tblDebtor", "GiftAidAgreementDate")>
	Public Property GiftAidAgreementDate As Nullable(Of Date)
		Get
			If Bootstrapper.isDesignMode Then
				' The string literal is converted implicitly to a Date to give designers a fixed
				' placeholder.
				Return "01-Jan-2000"
			End If

			If Not ItemModel Is Nothing Then
				' return the Model property in we have an item
				If ItemModel.GiftAidAgreementDate.HasValue Then
					Return ItemModel.GiftAidAgreementDate
				Else
					Return Nothing
				End If
			ElseIf Not (LKDebtorViewModel Is Nothing)
				' when no item, e.g. we are adding new record, the return the LK value
				Return LKDebtorViewModel.GetValue(Of Nullable(Of Date))("GiftAidAgreementDate")
			End If

			Return Nothing
		End Get
		Set(oValue As Nullable(Of Date))
			' Both value and formatted text are notified on a real change. The original nullable
			' value, possibly empty, goes to PropertyModified.
			Dim orgValue As Nullable(Of Date) = ItemModel.GiftAidAgreementDate
			If ChangePropertyValue(ItemModel.GiftAidAgreementDate, oValue, "GiftAidAgreementDate") Then
				RaisePropertyChanged("GiftAidAgreementDate")
				RaisePropertyChanged("GiftAidAgreementDate_Formatted")
			End If
			PropertyModified("GiftAidAgreementDate", orgValue)
		End Set
	End Property
	Public ReadOnly Property GiftAidAgreementDate_Label As String
		Get
			Dim retVal As String = ""
			If UserGetLabelDsc("GiftAidAgreementDate", retVal) = False Then
				retVal = GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
			End If
			Return retVal
		End Get
	End Property
	Public Property GiftAidAgreementDate_IsChecked As Boolean
		Get
			' The tick box has no stored state of its own and is checked exactly when the date has
			' a value.
			Return GiftAidAgreementDate.HasValue
		End Get
		Set(value As Boolean)
			Dim orgValue As Boolean = GiftAidAgreementDate.HasValue
			' Unticking clears the date. Ticking sets it to today with the time part dropped, and
			' ticking again while already checked replaces any existing date with today.
			If Not (value) Then
				GiftAidAgreementDate = Nothing
			Else
				GiftAidAgreementDate = Date.Now.Date
			End If
			' Assigning through the GiftAidAgreementDate property already raises the value and
			' formatted notifications. These add the tick box and visibility, which also depend on
			' whether a date is present.
			RaisePropertyChanged("GiftAidAgreementDate_IsChecked")
			RaisePropertyChanged("GiftAidAgreementDate_Visible")
			' The recorded original is the previous checked state, not the previous date.
			PropertyModified("GiftAidAgreementDate_IsChecked", orgValue)
		End Set
	End Property
	Public ReadOnly Property GiftAidAgreementDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("GiftAidAgreementDate")
				Case CheckVisibilityEnum.InVisible
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.NotSet
					' For dates, "unset" means no value rather than an empty string.
					If ViewMode = ViewModeEnum.DisplayMode Then
						' Hides unset date values when reading data 
						If GiftAidAgreementDate.HasValue = False Then
							Return False
						Else
							Return True
						End If
					Else
						' when editing data always set visible for all input fields
						Return True
					End If
			End Select
		End Get
	End Property
	Public ReadOnly Property GiftAidAgreementDate_ToolTip As String
		Get
			Dim retVal As String = UserDefinedToolTip("GiftAidAgreementDate")
			If retVal = "" Then
				retVal = "Tick and enter the date this debtor agreed to Gift Aid"
			End If
			Return retVal
		End Get
	End Property
	' ArchivedDate
	Public ReadOnly Property ArchivedDate_Formatted As String
		Get
			Dim retVal As String = ""
			If UserGetFormattedValue("ArchivedDate", retVal) = False Then
				If ArchivedDate.HasValue Then
					' Same rendering as the Gift Aid date: the user hook first, then blank for no
					' date or the UI-culture short date pattern.
					retVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ArchivedDate)
				End If
			End If
			Return retVal
		End Get
	End Property
	<VSEditor("tblDebtor", "ArchivedDate")>
	Public Property ArchivedDate As Nullable(Of Date)
		Get
			If Bootstrapper.isDesignMode Then
				Return "01-Jan-2000"
			End If

			If Not ItemModel Is Nothing Then
				' return the Model property in we have an item
				If ItemModel.ArchivedDate.HasValue Then
					Return ItemModel.ArchivedDate
				Else
					Return Nothing
				End If
			ElseIf Not (LKDebtorViewModel Is Nothing)
				' when no item, e.g. we are adding new record, the return the LK value
				Return LKDebtorViewModel.GetValue(Of Nullable(Of Date))("ArchivedDate")
			End If

			Return Nothing
		End Get
		Set(oValue As Nullable(Of Date))
			' The setter mirrors GiftAidAgreementDate, so ItemModel must be loaded and
			' PropertyModified runs whether or not the value changed.
			Dim orgValue As Nullable(Of Date) = ItemModel.ArchivedDate
			If ChangePropertyValue(ItemModel.ArchivedDate, oValue, "ArchivedDate") Then
				RaisePropertyChanged("ArchivedDate")
				RaisePropertyChanged("ArchivedDate_Formatted")
			End If
			PropertyModified("ArchivedDate", orgValue)
		End Set
	End Property
	Public ReadOnly Property ArchivedDate_Label As String
		Get
			Dim retVal As String = ""
			If UserGetLabelDsc("ArchivedDate", retVal) = False Then
				retVal = GetTextString("ArchivedDate", "Archived Date")
			End If
			Return retVal
		End Get
	End Property
	Public Property ArchivedDate_IsChecked As Boolean
		Get
			Return ArchivedDate.HasValue
		End Get
		Set(value As Boolean)
			Dim orgValue As Boolean = ArchivedDate.HasValue
			If Not (value) Then
				' Unticking removes the archived date and ticking stamps today's date. The setter
				' below then refreshes the tick box and visibility bindings.
				ArchivedDate = Nothing
			Else
				ArchivedDate = Date.Now.Date
			End If
			RaisePropertyChanged("ArchivedDate_IsChecked")
			RaisePropertyChanged("ArchivedDate_Visible")
			PropertyModified("ArchivedDate_IsChecked", orgValue)
		End Set
	End Property
	Public ReadOnly Property ArchivedDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ArchivedDate")
				Case CheckVisibilityEnum.InVisible
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.NotSet
					If ViewMode = ViewModeEnum.DisplayMode Then
						' Hides unset date values when reading data 
						If ArchivedDate.HasValue = False Then
							Return False
						Else
							Return True
						End If
					Else
						' when editing data always set visible for all input fields
						Return True
					End If
			End Select
		End Get
	End Property
	Public ReadOnly Property ArchivedDate_ToolTip As String
		Get
			Dim retVal As String = UserDefinedToolTip("ArchivedDate")
			If retVal = "" Then
				retVal = "Enter ArchivedDate"
			End If
			Return retVal
		End Get
	End Property

#Region " GetContactName "
#End Region

#Region " Print Friendly Values "
#End Region

#End Region
	''' <summary>
	''' Contact Details
	''' </summary>
	''' <returns></returns>
	Public Property ContactViewModel As ContactViewModel

	''' <summary>
	''' The result is resolved in order: the design-mode "AB", then GetAbbrv, then the lookup view
	''' model's abbreviation, then an abbreviation computed from DisplayName. An empty string at any
	''' step passes to the next.
	''' </summary>
	Public ReadOnly Property AbbrvDsc As String
		Get
			If Bootstrapper.isDesignMode = True Then
				Return "AB"
			End If
			Dim retVal As String
			retVal = GetAbbrv()
			If retVal = "" Then
				If LKViewModel Is Nothing Then
					' Without a lookup row the abbreviation is built from DisplayName, which
					' itself may fall back to the contact name or "Adding New Record".
					retVal = CoreFunctions.GetAbbreviation(DisplayName)
				Else
					retVal = LKViewModel.AbbrvDsc
				End If
			End If
			Return retVal
		End Get
	End Property
	''' <summary>
	''' GetDisplayName is tried first. Only if it returns "" does the name come from the contact
	''' when there is no lookup row, or from the lookup row otherwise.
	''' </summary>
	Public ReadOnly Property DisplayName As String
		Get
			Dim retVal As String
			retVal = GetDisplayName()
			If retVal = "" Then
				If LKViewModel Is Nothing Then
					' The constructor creates ContactViewModel only when IncludeContact is True. A
					' missing contact or a Nothing contact name becomes an empty string.
					retVal = If(ContactViewModel Is Nothing OrElse ContactViewModel.ContactName Is Nothing, "", ContactViewModel.ContactName)
					' Fallback when ReferenceTypeForeignKey = "" 
					If retVal = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
						' A new record that has no contact name yet still shows a caption instead
						' of a blank title.
						retVal = "Adding New Record"
					End If
				Else
					retVal = LKViewModel.DisplayName
				End If
			End If
			Return retVal
		End Get
	End Property
	''' <summary>
	''' Used to determine what sort of contact control to include Debtor/Student/Contact/Security ) the
	''' End result is a reference to Debtor_ContactId, Parent_PupilId, Contact_ContactId, Student_StudentId
	''' in the view model when IncludeContact is false ODEdit01 or ODView01 for others
	''' </summary>
	''' <returns></returns>
	Public Property IncludeContact As Boolean
	Public ReadOnly Property FormWidth As Integer 
		Get
			' A positive user-defined width overrides the default. Zero or negative means none was
			' set, so 800 is used, and the hook is called twice when it wins.
			If UserGetFormWidth() > 0 Then
				Return UserGetFormWidth()
			Else
				Return 800
			End If
		End Get
	End Property
	Public ReadOnly Property FormHeight As Integer
		Get
			' The same rule applies as for the width: a positive user value, otherwise a default
			' height of 650.
			If UserGetFormHeight() > 0 Then
				Return UserGetFormHeight()
			Else
				Return 650
			End If
		End Get
	End Property
#Region " Add Form"
	Private Property vmLK As ObservableCollection(Of ILKDebtorViewModel)
	''' <summary>
	''' This typed alias over LKViewModel is what the field getters consult when no ItemModel is
	''' loaded.
	''' </summary>
	Public ReadOnly Property LKDebtorViewModel As LKDebtorViewModel
		Get
			Return LKViewModel
		End Get
	End Property
	Public Sub New()
	End Sub
	''' <summary>
	''' The parent view model defaults to the record-card parent unless an explicit view model is
	''' passed. A contact view model is created only when IncludeContact is True, which DisplayName
	''' relies on.
	''' </summary>
	Public Sub New(IncludeContact As Boolean, ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel

		' see the noteOODataGridItemModel in BaseViewModel.vb
		If ViewModel Is Nothing Then
			' With no separate view model supplied, the record-card parent also acts as the
			' general parent view model.
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ViewModel
		End If


		Me.IncludeContact = IncludeContact
		If IncludeContact Then
			' The contact receives the raw ViewModel argument, which may be Nothing, rather than
			' the resolved ParentViewModel.
			Me.ContactViewModel = New ContactViewModel(ParentRecordCardViewModel, ParentContainerViewModel, ViewModel)
		End If
	End Sub
	''' <summary>
	''' No lookups need loading for this record, so the override simply reports success.
	''' </summary>
	Protected Overrides Function SetLookupValues() As Boolean
		Dim retVal As Boolean = True
		Return retVal
	End Function

	Protected Overrides Sub ClearDependencyLists()
	End Sub
	Protected Overrides Sub LoadLinkedTables()
	End Sub
	''' <summary>
	''' The record identifier passed in by the base class is stored in the Debtor property.
	''' </summary>
	Public Overrides Sub SetRecordID(ID As Guid)
		Me.Debtor = ID
	End Sub

#End Region
#Region " Lookups "
	Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
	Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
		Get
			' Each read builds a new list holding only entries not archived. Nothing means the
			' lookup was never assigned, while an empty list means no current entries.
			If ExamBoardLK IsNot Nothing Then
				' Each read builds a new list holding only entries that are not archived. Nothing
				' means the lookup was never assigned, while an empty list means it has no current
				' entries.
				Return (From item In ExamBoardLK Where Not item.Archive).ToList
			End If
			Return Nothing
		End Get
	End Property
	Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
	Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
		Get
			If LeaveReasonLK IsNot Nothing Then
				' The same filter applies to every lookup below, so binding to these properties
				' hides archived choices while the underlying lists keep them.
				Return (From item In LeaveReasonLK Where Not item.Archive).ToList
			End If
			Return Nothing
		End Get
	End Property
	Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
	Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
		Get
			If DiscountCodeLK IsNot Nothing Then
				Return (From item In DiscountCodeLK Where Not item.Archive).ToList
			End If
			Return Nothing
		End Get
	End Property
	Public Property LearningDurationLK As List(Of LKLearningDurationViewModel)
	Public ReadOnly Property AvailableLearningDurationLK As List(Of LKLearningDurationViewModel)
		Get
			If LearningDurationLK IsNot Nothing Then
				Return (From item In LearningDurationLK Where Not item.Archive).ToList
			End If
			Return Nothing
		End Get
	End Property
	Public Property GenreLK As List(Of LKGenreViewModel)
	Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
		Get
			If GenreLK IsNot Nothing Then
				Return (From item In GenreLK Where Not item.Archive).ToList
			End If
			Return Nothing
		End Get
	End Property
	Public Property SubjectLK As List(Of LKSubjectViewModel)
	Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
		Get
			If SubjectLK IsNot Nothing Then
				Return (From item In SubjectLK Where Not item.Archive).ToList
			End If
			Return Nothing
		End Get
	End Property
	Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
	Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
		Get
			If LedgerCodeLK IsNot Nothing Then
				Return (From item In LedgerCodeLK Where Not item.Archive).ToList
			End If
			Return Nothing
		End Get
	End Property
	Public Property VATCodeLK As List(Of LKVATCodeViewModel)
	Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
		Get
			If VATCodeLK IsNot Nothing Then
				Return (From item In VATCodeLK Where Not item.Archive).ToList
			End If
			Return Nothing
		End Get
	End Property
	Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
	Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
		Get
			If ServiceTypeLK IsNot Nothing Then
				Return (From item In ServiceTypeLK Where Not item.Archive).ToList
			End If
			Return Nothing
		End Get
	End Property

#End Region

#Region " DesignMode Property"
	''' <summary>
	''' Used to set the view at design time
	''' </summary>
	Public Shared ReadOnly Property DebtorViewModel_DesignMode As DebtorViewModel
		Get
			' Empty models are attached so that the ItemModel and lookup branches in the getters
			' have objects to bind against at design time.
			Dim retVal As New DebtorViewModel
			Dim Model As New DebtorModel
			retVal.ItemModel = Model
			Dim LKModel As New LKDebtorModel
			Dim LKViewModel As New LKDebtorViewModel
			LKViewModel.LKDebtorModel = LKModel
			retVal.LKViewModel = LKViewModel

			Return retVal
		End Get
	End Property
#End Region
#Region " Detail UI Functions "


	'=======================================================
	'Read Functions
	'=======================================================

	Public ReadOnly Property ContactCategory As TortenixEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
		Get
			' The category is fixed for this type, letting shared contact code tell a debtor apart
			' from other contact kinds.
			Return TortenixEnums.ContactCategoryEnum.ContactCategoryDebtor
		End Get
	End Property

#End Region
#Region " Debtor_SelectLedgerViewModelCollection Property"
	Public Property Debtor_SelectLedgerViewModelCollection As Debtor_SelectLedgerViewModelCollection
		Get
			Return m_Debtor_SelectLedgerViewModelCollection
		End Get
		Set(value As Debtor_SelectLedgerViewModelCollection)
			' ChangePropertyValue is given an empty property name, so the named notification is
			' raised explicitly when the value actually changes.
			If ChangePropertyValue(m_Debtor_SelectLedgerViewModelCollection, value, "") Then
				RaisePropertyChanged("Debtor_SelectLedgerViewModelCollection")
			End If
		End Set
	End Property
#End Region
End Class
