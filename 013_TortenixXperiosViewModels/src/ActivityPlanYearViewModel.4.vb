' Exposes each term's cost, invoiced amount, session count and start date as bindable properties,
' each with a label, tooltip, visibility flag and, for money and dates, formatted text. Every
' value getter tries, in this order: a design-mode placeholder, the ItemModel record, the
' LKActivityPlanYearViewModel lookup, and finally the type's default. Setters write only to
' ItemModel, raise change notifications for the value and its derived members, and then mark the
' model, the owning collection and this view model as modified. Label, tooltip, visibility and
' formatted text each check a user-defined override first and fall back to built-in defaults.
Imports Tortenix.Xperios.Core

Partial Public Class ActivityPlanYearViewModel
	''' <summary>
	''' Visibility is decided in layers: an explicit Hide or Show from UserCodeCheckVisibility wins,
	''' and only Notspecified looks at the view mode and the field's value.
	''' </summary>
	Public ReadOnly Property Term4Invoiced_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term4Invoiced")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				' Comparing with Nothing tests for the type's default value, so for a numeric
				' field a zero amount counts as empty and hides the field in single-item view.
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ItemViewModeEnum.SingleItem Then
						If Me.Term4Invoiced = Nothing Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			' Reached only when UserCodeCheckVisibility returns a value other than the three
			' handled cases, which hides the field.
			Return False
		End Get
	End Property
	Public ReadOnly Property Term4Invoiced_ToolTip As String
		Get
			' In VB a String compared with "" is also equal when it is Nothing, so a missing user
			' tooltip falls through to the language lookup with its English default.
			Dim tpstr As String = UserDefinedToolTip("Term4Invoiced")
			If tpstr = "" Then tpstr = XperiosLanguage.GetLanguageString("Term4Invoiced_ToolTip", "Enter Term 4 Invoiced")
			Return tpstr
		End Get
	End Property
	''' <summary>
	''' Integer session count for term 4, stored on ItemModel; in design mode the getter returns 1,
	''' and with no model and no lookup source it returns 0.
	''' </summary>
	<VSEditor("tblActivityPlanYear", "Term4Sessions")>
	Public Property Term4Sessions As Integer
		Get
			If IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then Return ItemModel.Term4Sessions
			' Used when this view model has no ItemModel of its own; the value is fetched by
			' column name from the lookup view model.
			If LKActivityPlanYearViewModel IsNot Nothing Then Return LKActivityPlanYearViewModel.GetValue(Of Integer)("Term4Sessions")
			Return 0
		End Get
		Set(value As Integer)
			' Without a backing model the assignment is dropped: no notification is raised and no
			' modified flag is set.
			If ItemModel Is Nothing Then Return
			' The old value is read before ChangePropertyValue so that PropertyModified receives
			' the value as it was before the write.
			Dim oldvalue = ItemModel.Term4Sessions
			' PropertyChanged is raised only when ChangePropertyValue reports a change; a session
			' count has no derived members, so only this name is raised.
			If ChangePropertyValue(ItemModel.Term4Sessions, value, "Term4Sessions") Then
				RaisePropertyChanged("Term4Sessions")
			End If
			' These flags are set even when the new value equals the old one, so any assignment,
			' including the same value, marks the record and its collection as dirty.
			ItemModel.MarkAsModified()
			' ParentCollection is touched only while attached; a detached item records its change
			' on itself and on ItemModel alone.
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(Of Integer)("Term4Sessions", oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property Term4Sessions_Label As String
		Get
			Dim lblstr As String = ""
			' UserGetLabelDsc fills lblstr and returns True when a user label exists; otherwise
			' the localized default for the column name is used.
			If Not UserGetLabelDsc("Term4Sessions", lblstr) Then
				lblstr = XperiosLanguage.GetLanguageString("Term4Sessions", "Term 4 Sessions")
			End If
			Return lblstr

		End Get
	End Property
	Public ReadOnly Property Term4Sessions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term4Sessions")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ItemViewModeEnum.SingleItem Then
						' A session count of 0 hides the field in single-item view and a count of
						' 3 shows it; list views always show it.
						If Me.Term4Sessions = Nothing Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Term4Sessions_ToolTip As String
		Get
			Dim tpstr As String = UserDefinedToolTip("Term4Sessions")
			If tpstr = "" Then tpstr = XperiosLanguage.GetLanguageString("Term4Sessions_ToolTip", "Enter Term 4 Sessions")
			Return tpstr
		End Get
	End Property
	''' <summary>
	''' Returns the user-defined formatting when one exists; otherwise a null date yields an empty
	''' string rather than text.
	''' </summary>
	Public ReadOnly Property Term4StartDate_Formatted As String
		Get
			Dim fvalue As String = ""
			If Not Me.UserGetFormattedValue("Term4StartDate", fvalue) Then

				If Me.Term4StartDate IsNot Nothing Then
					' The dd-MMM-yy pattern gives a two-digit day, the month abbreviation of the
					' current UI culture and a two-digit year, separated by hyphens.
					fvalue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Term4StartDate)
				End If

			End If
			Return fvalue

		End Get
	End Property
	<VSEditor("tblActivityPlanYear", "Term4StartDate")>
	Public Property Term4StartDate As Date?
		Get
			' The design-mode placeholder is a string literal that VB's implicit conversion turns
			' into a Date? for the return.
			If IsDesignMode Then Return "01-Jan-2000"
			If ItemModel IsNot Nothing Then
                ' A null date on the model is returned as Nothing directly, so the lookup view
                ' model is never consulted once ItemModel exists.
                If ItemModel.Term4StartDate IsNot Nothing Then
                    Return ItemModel.Term4StartDate
                Else
                    Return Nothing
                End If
            End If
            ' GetValue is asked for Date? so that a missing lookup value can come back as Nothing
            ' instead of a default date.
            If LKActivityPlanYearViewModel IsNot Nothing Then Return LKActivityPlanYearViewModel.GetValue(Of Date?)("Term4StartDate")
			Return Nothing
		End Get
		Set(value As Date?)
			If ItemModel Is Nothing Then Return
			Dim oldvalue = ItemModel.Term4StartDate
			' The formatted text and the visibility both derive from the date, so bindings to them
			' are refreshed together with the value itself.
			If ChangePropertyValue(ItemModel.Term4StartDate, value, "Term4StartDate") Then
				RaisePropertyChanged("Term4StartDate")
				RaisePropertyChanged("Term4StartDate_Formatted")
				RaisePropertyChanged("Term4StartDate_Visible")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(Of Date?)("Term4StartDate", oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property Term4StartDate_Label As String
		Get
			Dim lblstr As String = ""

			If Not UserGetLabelDsc("Term4StartDate", lblstr) Then
				lblstr = XperiosLanguage.GetLanguageString("Term4StartDate", "Term 4 Start Date")
			End If
			Return lblstr
		End Get
	End Property
	''' <summary>
	''' Checkbox adapter over the nullable date: it is checked exactly when a date is present.
	''' </summary>
	Public Property Term4StartDate_IsChecked As Boolean
		Get
			Return Me.Term4StartDate IsNot Nothing
		End Get
		Set(value As Boolean)
			Dim oldvalue = (Me.Term4StartDate IsNot Nothing)
			If value Then
				' Checking the box stores today's date with the time part cut to midnight, and it
				' goes through the Term4StartDate setter so all of that setter's notifications and
				' flags apply.
				Me.Term4StartDate = System.DateTime.Now.Date
			Else
				Me.Term4StartDate = Nothing
			End If

			' These notifications are raised even when the inner setter dropped the write for lack
			' of ItemModel, so the checkbox is re-read and ends up showing the unchanged state.
			RaisePropertyChanged("Term4StartDate_IsChecked")
			Me.RaisePropertyChanged("Term4StartDate_Visible")
			' The old checked state is recorded under its own property name, separate from the
			' date change that the inner setter already records.
			PropertyModified(Of Boolean)("Term4StartDate_IsChecked", oldvalue, True)

		End Set
	End Property
	Public ReadOnly Property Term4StartDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term4StartDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ItemViewModeEnum.SingleItem Then
						' Date fields use Is Nothing rather than a value comparison, so in
						' single-item view only a missing date hides the field.
						If Me.Term4StartDate Is Nothing Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Term4StartDate_ToolTip As String
		Get
			Dim tpstr As String = UserDefinedToolTip("Term4StartDate")
			If tpstr = "" Then tpstr = XperiosLanguage.GetLanguageString("Term4StartDate_ToolTip", "Enter Term 4 Start Date")
			Return tpstr
		End Get
	End Property
	''' <summary>
	''' Currency text for term 5 cost, unless a user-defined format applies.
	''' </summary>
	Public ReadOnly Property Term5Cost_Formatted As String
		Get
			Dim fvalue As String = ""
			If Not Me.UserGetFormattedValue("Term5Cost", fvalue) Then
				' With no format provider, {0:c} uses the thread's current culture, not the UI
				' culture used for dates; under en-US, 1234.5 becomes "$1,234.50".
				fvalue = String.Format("{0:c}", Me.Term5Cost)
			End If
			Return fvalue

		End Get
	End Property
	<VSEditor("tblActivityPlanYear", "Term5Cost")>
	Public Property Term5Cost As Decimal
		Get
			If IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then Return ItemModel.Term5Cost
			If LKActivityPlanYearViewModel IsNot Nothing Then Return LKActivityPlanYearViewModel.GetValue(Of Decimal)("Term5Cost")
			' Returning Nothing from a Decimal property yields 0, so a missing source shows as a
			' zero amount.
			Return Nothing
		End Get
		Set(value As Decimal)
			If ItemModel Is Nothing Then Return
			Dim oldvalue = ItemModel.Term5Cost
			' Both the raw value and its currency text are refreshed, because Term5Cost_Formatted
			' is computed from this property.
			If ChangePropertyValue(ItemModel.Term5Cost, value, "Term5Cost") Then
				RaisePropertyChanged("Term5Cost")
				RaisePropertyChanged("Term5Cost_Formatted")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(Of Decimal)("Term5Cost", oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property Term5Cost_Label As String
		Get
			Dim lblstr As String = ""
			If Not UserGetLabelDsc("Term5Cost", lblstr) Then
				lblstr = XperiosLanguage.GetLanguageString("Term5Cost", "Term 5 Cost")
			End If
			Return lblstr

		End Get
	End Property
	Public ReadOnly Property Term5Cost_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5Cost")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ItemViewModeEnum.SingleItem Then
						' A cost of 0.00 equals Nothing for Decimal, so a zero cost hides the
						' field in single-item view while 12.50 shows it.
						If Me.Term5Cost = Nothing Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Term5Cost_ToolTip As String
		Get
			Dim tpstr As String = UserDefinedToolTip("Term5Cost")
			If tpstr = "" Then tpstr = XperiosLanguage.GetLanguageString("Term5Cost_ToolTip", "Enter Term 5 Cost")
			Return tpstr
		End Get
	End Property
	Public ReadOnly Property Term5Invoiced_Formatted As String
		Get
			Dim fvalue As String = ""
			If Not Me.UserGetFormattedValue("Term5Invoiced", fvalue) Then
				' Invoiced amounts are formatted as currency with the same current-culture rule as
				' the costs.
				fvalue = String.Format("{0:c}", Me.Term5Invoiced)
			End If
			Return fvalue

		End Get
	End Property
	<VSEditor("tblActivityPlanYear", "Term5Invoiced")>
	Public Property Term5Invoiced As Decimal
		Get
			If IsDesignMode Then Return 1
			' Read from ItemModel first; the lookup view model is consulted only when there is no
			' model.
			If ItemModel IsNot Nothing Then Return ItemModel.Term5Invoiced
			If LKActivityPlanYearViewModel IsNot Nothing Then Return LKActivityPlanYearViewModel.GetValue(Of Decimal)("Term5Invoiced")
			Return Nothing
		End Get
		Set(value As Decimal)
			If ItemModel Is Nothing Then Return
			Dim oldvalue = ItemModel.Term5Invoiced
			' The currency text is raised alongside the value, since it is derived from it.
			If ChangePropertyValue(ItemModel.Term5Invoiced, value, "Term5Invoiced") Then
				RaisePropertyChanged("Term5Invoiced")
				RaisePropertyChanged("Term5Invoiced_Formatted")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(Of Decimal)("Term5Invoiced", oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property Term5Invoiced_Label As String
		Get
			Dim lblstr As String = ""
			If Not UserGetLabelDsc("Term5Invoiced", lblstr) Then
				lblstr = XperiosLanguage.GetLanguageString("Term5Invoiced", "Term 5 Invoiced")
			End If
			Return lblstr

		End Get
	End Property
	Public ReadOnly Property Term5Invoiced_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5Invoiced")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ItemViewModeEnum.SingleItem Then
						' A zero invoiced amount hides the field in single-item view; an explicit
						' Show from user code overrides this.
						If Me.Term5Invoiced = Nothing Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Term5Invoiced_ToolTip As String
		Get
			Dim tpstr As String = UserDefinedToolTip("Term5Invoiced")
			If tpstr = "" Then tpstr = XperiosLanguage.GetLanguageString("Term5Invoiced_ToolTip", "Enter Term 5 Invoiced")
			Return tpstr
		End Get
	End Property
	<VSEditor("tblActivityPlanYear", "Term5Sessions")>
	Public Property Term5Sessions As Integer
		Get
			If IsDesignMode Then Return 1
			' Same lookup order as the other session counts: design placeholder, model, lookup
			' view model, then 0.
			If ItemModel IsNot Nothing Then Return ItemModel.Term5Sessions
			If LKActivityPlanYearViewModel IsNot Nothing Then Return LKActivityPlanYearViewModel.GetValue(Of Integer)("Term5Sessions")
			Return 0
		End Get
		Set(value As Integer)
			If ItemModel Is Nothing Then Return
			Dim oldvalue = ItemModel.Term5Sessions
			If ChangePropertyValue(ItemModel.Term5Sessions, value, "Term5Sessions") Then
				RaisePropertyChanged("Term5Sessions")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			' Recorded with the value held before the write, even when the assignment did not
			' change it.
			PropertyModified(Of Integer)("Term5Sessions", oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property Term5Sessions_Label As String
		Get
			Dim lblstr As String = ""
			If Not UserGetLabelDsc("Term5Sessions", lblstr) Then
				lblstr = XperiosLanguage.GetLanguageString("Term5Sessions", "Term 5 Sessions")
			End If
			Return lblstr

		End Get
	End Property
	Public ReadOnly Property Term5Sessions_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility("Term5Sessions")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ItemViewModeEnum.SingleItem Then
						' As for term 4, a zero count hides the field only in single-item view.
						If Me.Term5Sessions = Nothing Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Term5Sessions_ToolTip As String
		Get
			Dim tpstr As String = UserDefinedToolTip("Term5Sessions")
			If tpstr = "" Then tpstr = XperiosLanguage.GetLanguageString("Term5Sessions_ToolTip", "Enter Term 5 Sessions")
			Return tpstr
		End Get
	End Property
	Public ReadOnly Property Term5StartDate_Formatted As String
		Get
			Dim fvalue As String = ""
			If Not Me.UserGetFormattedValue("Term5StartDate", fvalue) Then

				If Me.Term5StartDate IsNot Nothing Then
					' Uses CurrentUICulture, so the month abbreviation follows the UI language
					' rather than the formatting culture used for currency.
					fvalue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Term5StartDate)
				End If

			End If
			Return fvalue

		End Get
	End Property
	<VSEditor("tblActivityPlanYear", "Term5StartDate")>
	Public Property Term5StartDate As Date?
		Get
			' The design-mode string is converted to Date? by VB's implicit conversion, as for
			' term 4.
			If IsDesignMode Then Return "01-Jan-2000"
			If ItemModel IsNot Nothing Then
                If ItemModel.Term5StartDate IsNot Nothing Then
                    Return ItemModel.Term5StartDate
                Else
                    Return Nothing
                End If
            End If
            If LKActivityPlanYearViewModel IsNot Nothing Then Return LKActivityPlanYearViewModel.GetValue(Of Date?)("Term5StartDate")
			Return Nothing
		End Get
		Set(value As Date?)
			If ItemModel Is Nothing Then Return
			Dim oldvalue = ItemModel.Term5StartDate
			' Visibility is raised here because, in single-item view, a date going to or from
			' Nothing switches whether the field is shown.
			If ChangePropertyValue(ItemModel.Term5StartDate, value, "Term5StartDate") Then
				RaisePropertyChanged("Term5StartDate")
				RaisePropertyChanged("Term5StartDate_Formatted")
				RaisePropertyChanged("Term5StartDate_Visible")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(Of Date?)("Term5StartDate", oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property Term5StartDate_Label As String
		Get
			Dim lblstr As String = ""

			If Not UserGetLabelDsc("Term5StartDate", lblstr) Then
				lblstr = XperiosLanguage.GetLanguageString("Term5StartDate", "Term 5 Start Date")
			End If
			Return lblstr
		End Get
	End Property
	Public Property Term5StartDate_IsChecked As Boolean
		Get
			' True exactly when a term 5 start date exists, whether it came from ItemModel or from
			' the lookup view model.
			Return Me.Term5StartDate IsNot Nothing
		End Get
		Set(value As Boolean)
			Dim oldvalue = (Me.Term5StartDate IsNot Nothing)
			If value Then
				' Writes today's date without the time of day; if ItemModel is absent the write
				' has no effect.
				Me.Term5StartDate = System.DateTime.Now.Date
			Else
				Me.Term5StartDate = Nothing
			End If

			RaisePropertyChanged("Term5StartDate_IsChecked")
			Me.RaisePropertyChanged("Term5StartDate_Visible")
			PropertyModified(Of Boolean)("Term5StartDate_IsChecked", oldvalue, True)

		End Set
	End Property
	Public ReadOnly Property Term5StartDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5StartDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ItemViewModeEnum.SingleItem Then
						' Only a missing date hides the field in single-item view; any stored
						' date, including the minimum date, shows it.
						If Me.Term5StartDate Is Nothing Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Term5StartDate_ToolTip As String
		Get
			Dim tpstr As String = UserDefinedToolTip("Term5StartDate")
			If tpstr = "" Then tpstr = XperiosLanguage.GetLanguageString("Term5StartDate_ToolTip", "Enter Term 5 Start Date")
			Return tpstr
		End Get
	End Property
	Public ReadOnly Property Term6Cost_Formatted As String
		Get
			Dim fvalue As String = ""
			If Not Me.UserGetFormattedValue("Term6Cost", fvalue) Then
				' Falls back to current-culture currency text, so a cost of 0 still renders as a
				' zero currency string and never as empty.
				fvalue = String.Format("{0:c}", Me.Term6Cost)
			End If
			Return fvalue

		End Get
	End Property
	<VSEditor("tblActivityPlanYear", "Term6Cost")>
	Public Property Term6Cost As Decimal
		Get
			If IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then Return ItemModel.Term6Cost
			If LKActivityPlanYearViewModel IsNot Nothing Then Return LKActivityPlanYearViewModel.GetValue(Of Decimal)("Term6Cost")
			' Design mode returns 1 so a designer shows a non-empty amount.
			Return Nothing
		End Get
		Set(value As Decimal)
			If ItemModel Is Nothing Then Return
			Dim oldvalue = ItemModel.Term6Cost
			' The notifications are skipped when ChangePropertyValue finds no change, but the
			' modified flags below are still set.
			If ChangePropertyValue(ItemModel.Term6Cost, value, "Term6Cost") Then
				RaisePropertyChanged("Term6Cost")
				RaisePropertyChanged("Term6Cost_Formatted")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(Of Decimal)("Term6Cost", oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property Term6Cost_Label As String
		Get
			Dim lblstr As String = ""
			If Not UserGetLabelDsc("Term6Cost", lblstr) Then
				lblstr = XperiosLanguage.GetLanguageString("Term6Cost", "Term 6 Cost")
			End If
			Return lblstr

		End Get
	End Property
	Public ReadOnly Property Term6Cost_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term6Cost")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ItemViewModeEnum.SingleItem Then
						' Compares the Decimal with its default, so only an exact zero hides the
						' field.
						If Me.Term6Cost = Nothing Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Term6Cost_ToolTip As String
		Get
			Dim tpstr As String = UserDefinedToolTip("Term6Cost")
			If tpstr = "" Then tpstr = XperiosLanguage.GetLanguageString("Term6Cost_ToolTip", "Enter Term 6 Cost")
			Return tpstr
		End Get
	End Property
	Public ReadOnly Property Term6Invoiced_Formatted As String
		Get
			Dim fvalue As String = ""
			If Not Me.UserGetFormattedValue("Term6Invoiced", fvalue) Then
				' Uses the same currency formatting as the term 6 cost.
				fvalue = String.Format("{0:c}", Me.Term6Invoiced)
			End If
			Return fvalue

		End Get
	End Property
	<VSEditor("tblActivityPlanYear", "Term6Invoiced")>
	Public Property Term6Invoiced As Decimal
		Get
			If IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then Return ItemModel.Term6Invoiced
			If LKActivityPlanYearViewModel IsNot Nothing Then Return LKActivityPlanYearViewModel.GetValue(Of Decimal)("Term6Invoiced")
			' No source available gives 0, so unsaved or unbound items show a zero invoiced
			' amount.
			Return Nothing
		End Get
		Set(value As Decimal)
			If ItemModel Is Nothing Then Return
			Dim oldvalue = ItemModel.Term6Invoiced
			If ChangePropertyValue(ItemModel.Term6Invoiced, value, "Term6Invoiced") Then
				RaisePropertyChanged("Term6Invoiced")
				RaisePropertyChanged("Term6Invoiced_Formatted")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(Of Decimal)("Term6Invoiced", oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property Term6Invoiced_Label As String
		Get
			Dim lblstr As String = ""
			If Not UserGetLabelDsc("Term6Invoiced", lblstr) Then
				lblstr = XperiosLanguage.GetLanguageString("Term6Invoiced", "Term 6 Invoiced")
			End If
			Return lblstr

		End Get
	End Property
	Public ReadOnly Property Term6Invoiced_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term6Invoiced")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ItemViewModeEnum.SingleItem Then
						' Zero hides the field in single-item view, any non-zero amount shows it,
						' and list views always show it.
						If Me.Term6Invoiced = Nothing Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Term6Invoiced_ToolTip As String
		Get
			Dim tpstr As String = UserDefinedToolTip("Term6Invoiced")
			If tpstr = "" Then tpstr = XperiosLanguage.GetLanguageString("Term6Invoiced_ToolTip", "Enter Term 6 Invoiced")
			Return tpstr
		End Get
	End Property
	<VSEditor("tblActivityPlanYear", "Term6Sessions")>
	Public Property Term6Sessions As Integer
		Get
			If IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then Return ItemModel.Term6Sessions
			If LKActivityPlanYearViewModel IsNot Nothing Then Return LKActivityPlanYearViewModel.GetValue(Of Integer)("Term6Sessions")
			' Returns 0 when neither ItemModel nor the lookup view model is available.
			Return 0
		End Get
		Set(value As Integer)
			If ItemModel Is Nothing Then Return
			Dim oldvalue = ItemModel.Term6Sessions
			If ChangePropertyValue(ItemModel.Term6Sessions, value, "Term6Sessions") Then
				RaisePropertyChanged("Term6Sessions")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			' The generic type argument matches the property's type so the old value passes
			' through without conversion.
			PropertyModified(Of Integer)("Term6Sessions", oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property Term6Sessions_Label As String
		Get
			Dim lblstr As String = ""
			If Not UserGetLabelDsc("Term6Sessions", lblstr) Then
				lblstr = XperiosLanguage.GetLanguageString("Term6Sessions", "Term 6 Sessions")
			End If
			Return lblstr

		End Get
	End Property
	Public ReadOnly Property Term6Sessions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term6Sessions")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ItemViewModeEnum.SingleItem Then
						' A count of 0 hides the field in single-item view, and a negative count
						' still shows it because only equality with zero is tested.
						If Me.Term6Sessions = Nothing Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Term6Sessions_ToolTip As String
		Get
			Dim tpstr As String = UserDefinedToolTip("Term6Sessions")
			If tpstr = "" Then tpstr = XperiosLanguage.GetLanguageString("Term6Sessions_ToolTip", "Enter Term 6 Sessions")
			Return tpstr
		End Get
	End Property
	Public ReadOnly Property Term6StartDate_Formatted As String
		Get
			Dim fvalue As String = ""
			' A user-defined format takes precedence; without one, a missing date leaves fvalue as
			' an empty string.
			If Not Me.UserGetFormattedValue("Term6StartDate", fvalue) Then

				If Me.Term6StartDate IsNot Nothing Then
					' Formats with the UI culture as the term 4 and term 5 dates do, so all start
					' dates read alike.
					fvalue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Term6StartDate)
				End If

			End If
			Return fvalue

		End Get
	End Property
End Class
