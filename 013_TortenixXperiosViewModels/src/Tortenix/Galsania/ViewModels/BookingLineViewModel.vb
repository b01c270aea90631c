' Exposes seven optional Guid references of a booking line (PaymentScheduleLine11, 12, 2, 3, 4, 5,
' 6 and 7) as bindable view-model properties, each with a companion label, checkbox flag,
' visibility flag and tooltip. Every value property reads from and writes through ItemModel. A
' write flags ItemModel, this view model and, when attached, the parent collection as modified,
' then reports the change through PropertyModified. The _Visible getters combine
' UserCodeCheckVisibility with ViewMode and the value's presence, and the value setters re-raise
' _Visible because that result depends on HasValue. Labels and tooltips prefer user-defined text
' and otherwise fall back to GalsaniaLanguage strings.
Imports Tortenix.Xperios.ViewModels
Imports System.Runtime.CompilerServices
Imports Tortenix.Galsania.Client
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class BookingLineViewModel
	Inherits ListModifyItemBaseViewModel

	''' <summary>
	''' The VSEditor attribute ties this property to the PaymentScheduleLine11 column of
	''' tblBookingLine; the same table and column pairing is repeated for each reference property
	''' below.
	''' </summary>
	<VSEditor("tblBookingLine", "PaymentScheduleLine11")>
	Public Property PaymentScheduleLine11 As Guid?
		Get
			' In design mode the getter returns a fixed parsed Guid and never reads ItemModel, so
			' a designer surface can bind without a loaded model.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' With no ItemModel the getter falls through to Nothing, so a detached or unloaded
			' line reads as "no reference" rather than throwing.
			If ItemModel IsNot Nothing Then
				If ItemModel.PaymentScheduleLine11.HasValue Then
					Return ItemModel.PaymentScheduleLine11
				Else
					Return Nothing
				End If
			End If
			' Reached only when ItemModel is Nothing; both branches above return the model's own
			' nullable value unchanged.
			Return Nothing
		End Get
		Set(ByVal value As Guid?) 
			' Setting the value while ItemModel is Nothing is silently ignored: no notification,
			' no modified flags and no PropertyModified call.
			If ItemModel IsNot Nothing Then
				' The previous value is captured before ChangePropertyValue runs so that
				' PropertyModified receives the value as it was before this set.
				Dim old As Guid? = ItemModel.PaymentScheduleLine11
				' Value and visibility notifications are raised only when ChangePropertyValue
				' returns True; _Visible is included because in Read mode its result depends on
				' whether a value is present.
				If ChangePropertyValue(ItemModel.PaymentScheduleLine11, value, "PaymentScheduleLine11") Then
					RaisePropertyChanged("PaymentScheduleLine11")
					RaisePropertyChanged("PaymentScheduleLine11_Visible")
				End If

				' The modified marks below run on every set with a loaded ItemModel, whether or
				' not ChangePropertyValue reported a change, so assigning the same value still
				' marks the line as modified.
				ItemModel.MarkAsModified()
				' ParentCollection is touched only while Attached is True, so a line that is not
				' in a collection marks only itself.
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True
				' The final argument True is passed on every call of PropertyModified in this
				' class, for both the value setters and the _IsChecked setters.
				PropertyModified(of Guid?)("PaymentScheduleLine11", old, True)
			End If
		End Set
	End Property

	''' <summary>
	''' Display label for the field; the user-defined description wins over the localized default.
	''' </summary>
	Public ReadOnly Property PaymentScheduleLine11_Label As String
		Get
			Dim label As String = ""
			If (Not (UserGetLabelDsc("PaymentScheduleLine11", label))) Then label = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine11", "Payment Schedule Line 1 1")
			Return label
		End Get
	End Property

	''' <summary>
	''' Checkbox view of the reference: the getter is True exactly when PaymentScheduleLine11 has a
	''' value, so it follows the value property, including the design-mode result.
	''' </summary>
	Public Property PaymentScheduleLine11_IsChecked As Boolean
		Get
			Return PaymentScheduleLine11 .HasValue
		End Get
		Set(ByVal value As Boolean) 
			' The old flag is taken from HasValue before either assignment, and it is what
			' PropertyModified later receives for the _IsChecked change.
			Dim old As Boolean = PaymentScheduleLine11.HasValue
			If Not value Then
				PaymentScheduleLine11 = Nothing
			Else
				PaymentScheduleLine11 = Nothing
			End If
			' These notifications are raised on every set of the flag. The assignment above goes
			' through the PaymentScheduleLine11 setter, so that setter's own notifications and
			' modified marks also run first.
			RaisePropertyChanged("PaymentScheduleLine11_IsChecked")
			RaisePropertyChanged("PaymentScheduleLine11_Visible")
			PropertyModified(of Boolean)("PaymentScheduleLine11_IsChecked", old, True)
		End Set
	End Property

	''' <summary>
	''' Decides whether the field is shown; user code may force the result and otherwise the view
	''' mode decides.
	''' </summary>
	Public ReadOnly Property PaymentScheduleLine11_Visible As Boolean
		Get
			' UserCodeCheckVisibility is queried with the field name on every read, so a change in
			' its answer shows only after a _Visible notification or a fresh binding read.
			Dim check As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentScheduleLine11")
			Select Case check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				' Example: with Notspecified and ViewMode = Read, an empty reference yields False
				' and a set one yields True; in any other view mode the field is shown even when
				' empty, so it can be filled in.
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = VIEW_MODE.Read Then
						Return PaymentScheduleLine11 .HasValue
					Else
						Return True
					End If
			End Select
			' Reached only for an enum value other than Hide, Show or Notspecified, which hides
			' the field.
			Return False
		End Get
	End Property

	''' <summary>
	''' Tooltip text, with the user-defined tooltip taking precedence.
	''' </summary>
	Public ReadOnly Property PaymentScheduleLine11_ToolTip As String
		Get
			Dim tooltip As String = UserDefinedToolTip("PaymentScheduleLine11")
			' The fallback applies when the user-defined tooltip compares equal to "", which in
			' Visual Basic string comparison also covers Nothing; the key carries a _ToolTip
			' suffix so it does not collide with the label key.
			If tooltip = "" Then tooltip = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine11_ToolTip", "Enter Payment Schedule Line 1 1")
			Return tooltip
		End Get
	End Property

	''' <summary>
	''' PaymentScheduleLine12 follows the same read-through and write-through pattern as
	''' PaymentScheduleLine11, against its own ItemModel member and tblBookingLine column.
	''' </summary>
	<VSEditor("tblBookingLine", "PaymentScheduleLine12")>
	Public Property PaymentScheduleLine12 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.PaymentScheduleLine12.HasValue Then
					Return ItemModel.PaymentScheduleLine12
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(ByVal value As Guid?) 
			' As with the other setters, nothing happens without a loaded ItemModel, and old is
			' read from ItemModel directly, not through this property's getter.
			If ItemModel IsNot Nothing Then
				Dim old As Guid? = ItemModel.PaymentScheduleLine12
				If ChangePropertyValue(ItemModel.PaymentScheduleLine12, value, "PaymentScheduleLine12") Then
					RaisePropertyChanged("PaymentScheduleLine12")
					RaisePropertyChanged("PaymentScheduleLine12_Visible")
				End If

				' Modified flags are raised even when the value did not change, so reassigning the
				' current Guid still marks the line, its model and any attached collection as
				' changed.
				ItemModel.MarkAsModified()
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True
				PropertyModified(of Guid?)("PaymentScheduleLine12", old, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine12_Label As String
		Get
			Dim label As String = ""
			' The label falls back to the "PaymentScheduleLine12" language key when no user
			' description is supplied.
			If (Not (UserGetLabelDsc("PaymentScheduleLine12", label))) Then label = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine12", "Payment Schedule Line 1 2")
			Return label
		End Get
	End Property

	''' <summary>
	''' Follows PaymentScheduleLine12.HasValue; its setter routes through the value property, so the
	''' model's modified marks come from there.
	''' </summary>
	Public Property PaymentScheduleLine12_IsChecked As Boolean
		Get
			Return PaymentScheduleLine12 .HasValue
		End Get
		Set(ByVal value As Boolean) 
			Dim old As Boolean = PaymentScheduleLine12.HasValue
			If Not value Then
				PaymentScheduleLine12 = Nothing
			Else
				PaymentScheduleLine12 = Nothing
			End If
			RaisePropertyChanged("PaymentScheduleLine12_IsChecked")
			RaisePropertyChanged("PaymentScheduleLine12_Visible")
			' PropertyModified is given the Boolean flag under the _IsChecked name, separate from
			' the Guid? change reported by the value setter.
			PropertyModified(of Boolean)("PaymentScheduleLine12_IsChecked", old, True)
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine12_Visible As Boolean
		Get
			Dim check As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentScheduleLine12")
			Select Case check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' In Read mode an empty PaymentScheduleLine12 is hidden when user code leaves
					' visibility unspecified; edit modes show it regardless.
					If ViewMode = VIEW_MODE.Read Then
						Return PaymentScheduleLine12 .HasValue
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PaymentScheduleLine12_ToolTip As String
		Get
			Dim tooltip As String = UserDefinedToolTip("PaymentScheduleLine12")
			' Uses the "PaymentScheduleLine12_ToolTip" key as the fallback when no user tooltip
			' text is returned.
			If tooltip = "" Then tooltip = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine12_ToolTip", "Enter Payment Schedule Line 1 2")
			Return tooltip
		End Get
	End Property

	''' <summary>
	''' PaymentScheduleLine2 is bound to its own tblBookingLine column through VSEditor and is
	''' stored in ItemModel.PaymentScheduleLine2.
	''' </summary>
	<VSEditor("tblBookingLine", "PaymentScheduleLine2")>
	Public Property PaymentScheduleLine2 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.PaymentScheduleLine2.HasValue Then
					Return ItemModel.PaymentScheduleLine2
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(ByVal value As Guid?) 
			If ItemModel IsNot Nothing Then
				Dim old As Guid? = ItemModel.PaymentScheduleLine2
				' Only a change accepted by ChangePropertyValue raises the PaymentScheduleLine2
				' and PaymentScheduleLine2_Visible notifications; the modified marks that follow
				' do not depend on that result.
				If ChangePropertyValue(ItemModel.PaymentScheduleLine2, value, "PaymentScheduleLine2") Then
					RaisePropertyChanged("PaymentScheduleLine2")
					RaisePropertyChanged("PaymentScheduleLine2_Visible")
				End If

				ItemModel.MarkAsModified()
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True
				PropertyModified(of Guid?)("PaymentScheduleLine2", old, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine2_Label As String
		Get
			Dim label As String = ""
			If (Not (UserGetLabelDsc("PaymentScheduleLine2", label))) Then label = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine2", "Payment Schedule Line 2")
			Return label
		End Get
	End Property

	Public Property PaymentScheduleLine2_IsChecked As Boolean
		Get
			Return PaymentScheduleLine2 .HasValue
		End Get
		Set(ByVal value As Boolean) 
			' The flag's old state is read through the value property, so in design mode it
			' reflects the getter's fixed Guid rather than ItemModel.
			Dim old As Boolean = PaymentScheduleLine2.HasValue
			If Not value Then
				PaymentScheduleLine2 = Nothing
			Else
				PaymentScheduleLine2 = Nothing
			End If
			RaisePropertyChanged("PaymentScheduleLine2_IsChecked")
			RaisePropertyChanged("PaymentScheduleLine2_Visible")
			PropertyModified(of Boolean)("PaymentScheduleLine2_IsChecked", old, True)
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine2_Visible As Boolean
		Get
			' Visibility follows the same precedence as the other fields: an explicit Hide or Show
			' from user code overrides the view-mode rule.
			Dim check As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentScheduleLine2")
			Select Case check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = VIEW_MODE.Read Then
						Return PaymentScheduleLine2 .HasValue
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PaymentScheduleLine2_ToolTip As String
		Get
			Dim tooltip As String = UserDefinedToolTip("PaymentScheduleLine2")
			If tooltip = "" Then tooltip = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine2_ToolTip", "Enter Payment Schedule Line 2")
			Return tooltip
		End Get
	End Property

	''' <summary>
	''' PaymentScheduleLine3 repeats the value, label, flag, visibility and tooltip set, keyed by
	''' the name "PaymentScheduleLine3" in every user-code and language lookup.
	''' </summary>
	<VSEditor("tblBookingLine", "PaymentScheduleLine3")>
	Public Property PaymentScheduleLine3 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.PaymentScheduleLine3.HasValue Then
					Return ItemModel.PaymentScheduleLine3
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(ByVal value As Guid?) 
			If ItemModel IsNot Nothing Then
				Dim old As Guid? = ItemModel.PaymentScheduleLine3
				If ChangePropertyValue(ItemModel.PaymentScheduleLine3, value, "PaymentScheduleLine3") Then
					RaisePropertyChanged("PaymentScheduleLine3")
					RaisePropertyChanged("PaymentScheduleLine3_Visible")
				End If

				ItemModel.MarkAsModified()
				If (Attached) Then
					' The parent collection is flagged only while this line is attached to it,
					' which keeps a standalone line from reaching ParentCollection.
					ParentCollection.Modified = True
				End If
				Modified = True
				PropertyModified(of Guid?)("PaymentScheduleLine3", old, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine3_Label As String
		Get
			Dim label As String = ""
			If (Not (UserGetLabelDsc("PaymentScheduleLine3", label))) Then label = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine3", "Payment Schedule Line 3")
			Return label
		End Get
	End Property

	Public Property PaymentScheduleLine3_IsChecked As Boolean
		Get
			Return PaymentScheduleLine3 .HasValue
		End Get
		Set(ByVal value As Boolean) 
			Dim old As Boolean = PaymentScheduleLine3.HasValue
			If Not value Then
				PaymentScheduleLine3 = Nothing
			Else
				PaymentScheduleLine3 = Nothing
			End If
			RaisePropertyChanged("PaymentScheduleLine3_IsChecked")
			RaisePropertyChanged("PaymentScheduleLine3_Visible")
			PropertyModified(of Boolean)("PaymentScheduleLine3_IsChecked", old, True)
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine3_Visible As Boolean
		Get
			Dim check As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentScheduleLine3")
			Select Case check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Example: in Read mode with a stored Guid and no user-code override, the
					' field is visible; clearing the value raises _Visible from the setter and the
					' field then reads as hidden.
					If ViewMode = VIEW_MODE.Read Then
						Return PaymentScheduleLine3 .HasValue
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PaymentScheduleLine3_ToolTip As String
		Get
			Dim tooltip As String = UserDefinedToolTip("PaymentScheduleLine3")
			If tooltip = "" Then tooltip = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine3_ToolTip", "Enter Payment Schedule Line 3")
			Return tooltip
		End Get
	End Property

	''' <summary>
	''' PaymentScheduleLine4 uses the same pattern, with its own tblBookingLine column and ItemModel
	''' member.
	''' </summary>
	<VSEditor("tblBookingLine", "PaymentScheduleLine4")>
	Public Property PaymentScheduleLine4 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.PaymentScheduleLine4.HasValue Then
					Return ItemModel.PaymentScheduleLine4
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(ByVal value As Guid?) 
			If ItemModel IsNot Nothing Then
				Dim old As Guid? = ItemModel.PaymentScheduleLine4
				If ChangePropertyValue(ItemModel.PaymentScheduleLine4, value, "PaymentScheduleLine4") Then
					RaisePropertyChanged("PaymentScheduleLine4")
					RaisePropertyChanged("PaymentScheduleLine4_Visible")
				End If

				ItemModel.MarkAsModified()
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True
				' The change log records the Guid? value that was held before this set, which may
				' be Nothing when the reference was empty.
				PropertyModified(of Guid?)("PaymentScheduleLine4", old, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine4_Label As String
		Get
			Dim label As String = ""
			If (Not (UserGetLabelDsc("PaymentScheduleLine4", label))) Then label = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine4", "Payment Schedule Line 4")
			Return label
		End Get
	End Property

	''' <summary>
	''' The checkbox mirrors whether PaymentScheduleLine4 holds a value; binding both the checkbox
	''' and the value keeps them consistent through the shared notifications.
	''' </summary>
	Public Property PaymentScheduleLine4_IsChecked As Boolean
		Get
			Return PaymentScheduleLine4 .HasValue
		End Get
		Set(ByVal value As Boolean) 
			Dim old As Boolean = PaymentScheduleLine4.HasValue
			If Not value Then
				PaymentScheduleLine4 = Nothing
			Else
				PaymentScheduleLine4 = Nothing
			End If
			RaisePropertyChanged("PaymentScheduleLine4_IsChecked")
			RaisePropertyChanged("PaymentScheduleLine4_Visible")
			PropertyModified(of Boolean)("PaymentScheduleLine4_IsChecked", old, True)
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine4_Visible As Boolean
		Get
			' The string passed to UserCodeCheckVisibility must match the property name, because
			' the same name keys the label, tooltip and VSEditor column.
			Dim check As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentScheduleLine4")
			Select Case check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = VIEW_MODE.Read Then
						Return PaymentScheduleLine4 .HasValue
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PaymentScheduleLine4_ToolTip As String
		Get
			Dim tooltip As String = UserDefinedToolTip("PaymentScheduleLine4")
			If tooltip = "" Then tooltip = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine4_ToolTip", "Enter Payment Schedule Line 4")
			Return tooltip
		End Get
	End Property

	''' <summary>
	''' PaymentScheduleLine5 follows the same read-through and write-through pattern against
	''' ItemModel.PaymentScheduleLine5.
	''' </summary>
	<VSEditor("tblBookingLine", "PaymentScheduleLine5")>
	Public Property PaymentScheduleLine5 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.PaymentScheduleLine5.HasValue Then
					Return ItemModel.PaymentScheduleLine5
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(ByVal value As Guid?) 
			If ItemModel IsNot Nothing Then
				Dim old As Guid? = ItemModel.PaymentScheduleLine5
				If ChangePropertyValue(ItemModel.PaymentScheduleLine5, value, "PaymentScheduleLine5") Then
					RaisePropertyChanged("PaymentScheduleLine5")
					RaisePropertyChanged("PaymentScheduleLine5_Visible")
				End If

				' MarkAsModified on the item model comes before the view-model flags, so the model
				' is flagged even if a later step throws.
				ItemModel.MarkAsModified()
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True
				PropertyModified(of Guid?)("PaymentScheduleLine5", old, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine5_Label As String
		Get
			Dim label As String = ""
			If (Not (UserGetLabelDsc("PaymentScheduleLine5", label))) Then label = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine5", "Payment Schedule Line 5")
			Return label
		End Get
	End Property

	Public Property PaymentScheduleLine5_IsChecked As Boolean
		Get
			Return PaymentScheduleLine5 .HasValue
		End Get
		Set(ByVal value As Boolean) 
			Dim old As Boolean = PaymentScheduleLine5.HasValue
			If Not value Then
				PaymentScheduleLine5 = Nothing
			Else
				PaymentScheduleLine5 = Nothing
			End If
			' Both the flag and the visibility notifications are raised because the visibility
			' result in Read mode depends on the same HasValue test.
			RaisePropertyChanged("PaymentScheduleLine5_IsChecked")
			RaisePropertyChanged("PaymentScheduleLine5_Visible")
			PropertyModified(of Boolean)("PaymentScheduleLine5_IsChecked", old, True)
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine5_Visible As Boolean
		Get
			Dim check As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentScheduleLine5")
			Select Case check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = VIEW_MODE.Read Then
						Return PaymentScheduleLine5 .HasValue
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PaymentScheduleLine5_ToolTip As String
		Get
			Dim tooltip As String = UserDefinedToolTip("PaymentScheduleLine5")
			' Falls back to the "PaymentScheduleLine5_ToolTip" language key when the user-defined
			' tooltip is empty.
			If tooltip = "" Then tooltip = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine5_ToolTip", "Enter Payment Schedule Line 5")
			Return tooltip
		End Get
	End Property

	''' <summary>
	''' PaymentScheduleLine6 is bound through VSEditor to its tblBookingLine column and stored in
	''' ItemModel.PaymentScheduleLine6.
	''' </summary>
	<VSEditor("tblBookingLine", "PaymentScheduleLine6")>
	Public Property PaymentScheduleLine6 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.PaymentScheduleLine6.HasValue Then
					Return ItemModel.PaymentScheduleLine6
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(ByVal value As Guid?) 
			If ItemModel IsNot Nothing Then
				Dim old As Guid? = ItemModel.PaymentScheduleLine6
				' The change goes through ChangePropertyValue with the property name, which
				' decides whether the notifications for PaymentScheduleLine6 fire.
				If ChangePropertyValue(ItemModel.PaymentScheduleLine6, value, "PaymentScheduleLine6") Then
					RaisePropertyChanged("PaymentScheduleLine6")
					RaisePropertyChanged("PaymentScheduleLine6_Visible")
				End If

				ItemModel.MarkAsModified()
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True
				PropertyModified(of Guid?)("PaymentScheduleLine6", old, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine6_Label As String
		Get
			Dim label As String = ""
			If (Not (UserGetLabelDsc("PaymentScheduleLine6", label))) Then label = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine6", "Payment Schedule Line 6")
			Return label
		End Get
	End Property

	Public Property PaymentScheduleLine6_IsChecked As Boolean
		Get
			Return PaymentScheduleLine6 .HasValue
		End Get
		Set(ByVal value As Boolean) 
			Dim old As Boolean = PaymentScheduleLine6.HasValue
			If Not value Then
				PaymentScheduleLine6 = Nothing
			Else
				PaymentScheduleLine6 = Nothing
			End If
			RaisePropertyChanged("PaymentScheduleLine6_IsChecked")
			RaisePropertyChanged("PaymentScheduleLine6_Visible")
			PropertyModified(of Boolean)("PaymentScheduleLine6_IsChecked", old, True)
		End Set
	End Property

	''' <summary>
	''' Returns False for Hide, True for Show, and for Notspecified returns HasValue in Read mode or
	''' True otherwise.
	''' </summary>
	Public ReadOnly Property PaymentScheduleLine6_Visible As Boolean
		Get
			Dim check As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentScheduleLine6")
			Select Case check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = VIEW_MODE.Read Then
						Return PaymentScheduleLine6 .HasValue
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PaymentScheduleLine6_ToolTip As String
		Get
			Dim tooltip As String = UserDefinedToolTip("PaymentScheduleLine6")
			If tooltip = "" Then tooltip = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine6_ToolTip", "Enter Payment Schedule Line 6")
			Return tooltip
		End Get
	End Property

	''' <summary>
	''' PaymentScheduleLine7 follows the same pattern, and the same name string keys its column,
	''' label, tooltip and visibility lookups.
	''' </summary>
	<VSEditor("tblBookingLine", "PaymentScheduleLine7")>
	Public Property PaymentScheduleLine7 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.PaymentScheduleLine7.HasValue Then
					Return ItemModel.PaymentScheduleLine7
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(ByVal value As Guid?) 
			If ItemModel IsNot Nothing Then
				Dim old As Guid? = ItemModel.PaymentScheduleLine7
				If ChangePropertyValue(ItemModel.PaymentScheduleLine7, value, "PaymentScheduleLine7") Then
					RaisePropertyChanged("PaymentScheduleLine7")
					RaisePropertyChanged("PaymentScheduleLine7_Visible")
				End If

				ItemModel.MarkAsModified()
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True
				' As with each value property here, the notifications, the modified flags and this
				' change report happen in that order, so listeners of PropertyModified see the
				' model already flagged.
				PropertyModified(of Guid?)("PaymentScheduleLine7", old, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine7_Label As String
		Get
			Dim label As String = ""
			If (Not (UserGetLabelDsc("PaymentScheduleLine7", label))) Then label = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine7", "Payment Schedule Line 7")
			Return label
		End Get
	End Property

	Public Property PaymentScheduleLine7_IsChecked As Boolean
		Get
			Return PaymentScheduleLine7 .HasValue
		End Get
		Set(ByVal value As Boolean) 
			Dim old As Boolean = PaymentScheduleLine7.HasValue
			If Not value Then
				PaymentScheduleLine7 = Nothing
			Else
				PaymentScheduleLine7 = Nothing
			End If
			RaisePropertyChanged("PaymentScheduleLine7_IsChecked")
			RaisePropertyChanged("PaymentScheduleLine7_Visible")
			PropertyModified(of Boolean)("PaymentScheduleLine7_IsChecked", old, True)
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine7_Visible As Boolean
		Get
			' Visibility for the last field is evaluated exactly like the others; a user-code
			' answer of Hide or Show ignores ViewMode and the stored value.
			Dim check As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentScheduleLine7")
			Select Case check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = VIEW_MODE.Read Then
						Return PaymentScheduleLine7 .HasValue
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PaymentScheduleLine7_ToolTip As String
		Get
			Dim tooltip As String = UserDefinedToolTip("PaymentScheduleLine7")
			If tooltip = "" Then tooltip = GalsaniaLanguage.GetLanguageString("PaymentScheduleLine7_ToolTip", "Enter Payment Schedule Line 7")
			Return tooltip
		End Get
	End Property

End Class
End Namespace
