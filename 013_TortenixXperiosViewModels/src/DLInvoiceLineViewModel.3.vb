' Supplies the Remission, RemissionAmt, ServiceType, SiblingDiscount, SourceID and SourceType
' fields of an invoice line view model, each with its value, label, tooltip, visibility flag and,
' for some fields, formatted text. Getters read from ItemModel when it exists and otherwise from
' LKDLInvoiceLineViewModel through GetValue; setters write only to ItemModel and then flag the
' line, its parent collection and the change log as modified. Labels, tooltips, formatting and
' visibility all ask the user-code hooks (UserGetLabelDsc, UserDefinedToolTip,
' UserGetFormattedValue, UserCodeCheckVisibility) first and fall back to built-in rules or
' XperiosLanguage strings only when the hook gives nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Partial Class DLInvoiceLineViewModel


#Region "Generated Methods: Remission"


	Public ReadOnly Property Remission_Label() As String
		Get
			' UserGetLabelDsc fills WordLabel by reference and returns True when a user-defined
			' label exists; only on False is the text taken from XperiosLanguage.GetLanguageString
			' instead.
			Dim WordLabel As String = ""
			If UserGetLabelDsc("Remission", WordLabel) = False Then
				WordLabel = XperiosLanguage.GetLanguageString("Remission", "Remission")
			End If
			Return WordLabel
		End Get
	End Property
	''' <summary>
	''' Checked state is derived from whether Remission holds a value, so a checkbox bound here
	''' controls whether the line has a remission at all.
	''' </summary>
	Public Property Remission_IsChecked As Boolean
		Get
			Return Remission.HasValue
		End Get
		Set(value As Boolean)
			Dim oldvalue As Boolean = Remission.HasValue
			' Unchecking clears Remission. Checking assigns the first entry of
			' AvailableRemissionLK so the field gets a concrete value; with an empty list a
			' message is shown and Remission keeps its previous state.
			If value = False Then
				Remission = Nothing
			Else
				If Me.AvailableRemissionLK.Count = 0 Then
					DisplayMessage("Select " + Remission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
				Else
					Remission_RemissionLK = AvailableRemissionLK(0)
					RaisePropertyChanged("Remission_RemissionLK")
				End If

			End If
			' These notifications fire on every set, including the empty-list case, so a bound
			' checkbox rereads the real, possibly unchanged, state; Remission_Visible is included
			' because Normal-mode visibility depends on Remission having a value.
			RaisePropertyChanged("Remission_IsChecked")
			RaisePropertyChanged("Remission_Visible")
			' The previous HasValue state is logged as the old value even when nothing actually
			' changed.
			PropertyModified("Remission_IsChecked", oldvalue, True)
		End Set
	End Property
	''' <summary>
	''' Indicates if field 'Remission' should be visible on screen
	''' </summary>
	Public ReadOnly Property Remission_Visible As Boolean
		Get
			' User code decides first, and Hide or Show is final. With Notspecified, any view mode
			' other than Normal shows the field, while Normal mode shows it only when Remission
			' has a value. Any other result hides it.
			Select Case UserCodeCheckVisibility("Remission")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosViewModeEnum.Normal Then Return True
					If Remission Is Nothing Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Returns a tooltiptext for Remission
	''' </summary>
	Public ReadOnly Property Remission_ToolTip As String
		Get
			' An empty user tooltip counts as absent; a Nothing result also compares equal to ""
			' in Visual Basic, so both trigger the language lookup.
			Dim TextValue As String = UserDefinedToolTip("Remission")
			If TextValue = "" Then TextValue = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
			Return TextValue
		End Get
	End Property
	Public ReadOnly Property RemissionAmt_Formatted As String
		Get
			Dim formatted As String = ""
			' A user formatting hook wins; otherwise the "c" specifier formats the amount as
			' currency for the current culture, e.g. 12.5 becomes £12.50 under en-GB.
			If UserGetFormattedValue("RemissionAmt", formatted) Then Return formatted

			Return String.Format("{0:c}", RemissionAmt)

		End Get
	End Property
	''' <summary>
	''' Gets or sets the RemissionAmt column.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "RemissionAmt")>
	Public Property RemissionAmt As Decimal
		Get
			' Design mode returns the fixed value 1 without touching any model. Otherwise
			' ItemModel is preferred, then LKDLInvoiceLineViewModel; with neither, Nothing
			' converts to 0D.
			If Bootstrapper.IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then
				Return ItemModel.RemissionAmt
			ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
				Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("RemissionAmt")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Decimal)
			Dim PropertyName As String = "RemissionAmt"
			Dim oldvalue As Decimal
			' Without an ItemModel the setter does nothing, so values that come only from
			' LKDLInvoiceLineViewModel cannot be changed here.
			If ItemModel Is Nothing Then Return
			oldvalue = ItemModel.RemissionAmt
			' Only when ChangePropertyValue reports a change are the value and its _Formatted text
			' announced; the modified flags below are set even when the same value is assigned
			' again.
			If ChangePropertyValue(ItemModel.RemissionAmt, Value, PropertyName) Then
				RaisePropertyChanged(PropertyName)
				RaisePropertyChanged(PropertyName + "_Formatted")
			End If
			ItemModel.MarkAsModified()
			' The parent collection is flagged only while this line is Attached to it.
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyName, oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property RemissionAmt_Label() As String
		Get
			Dim WordLabel As String = ""
			If UserGetLabelDsc("RemissionAmt", WordLabel) = False Then
				WordLabel = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
			End If
			Return WordLabel
		End Get
	End Property
	''' <summary>
	''' Indicates if field 'RemissionAmt' should be visible on screen
	''' </summary>
	Public ReadOnly Property RemissionAmt_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RemissionAmt")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosViewModeEnum.Normal Then Return True
					' Comparing a Decimal with Nothing compares it with 0, so in Normal mode a
					' zero amount hides the field.
					If RemissionAmt = Nothing Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Returns a tooltiptext for RemissionAmt
	''' </summary>
	Public ReadOnly Property RemissionAmt_ToolTip As String
		Get
			Dim TextValue As String = UserDefinedToolTip("RemissionAmt")
			If TextValue = "" Then TextValue = XperiosLanguage.GetLanguageString("RemissionAmt_ToolTip", "Enter Remission Amt")
			Return TextValue
		End Get
	End Property
	''' <summary>
	''' Gets or sets the ServiceType column.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "ServiceType")>
	Public Property ServiceType As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return ItemModel.ServiceType
			ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
				Return LKDLInvoiceLineViewModel.GetValue(Of Guid)("ServiceType")
			Else
				' With no model available, Nothing becomes the default Guid for this non-nullable
				' property.
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Guid)
			Dim PropertyName As String = "ServiceType"
			Dim oldvalue As Guid
			If ItemModel Is Nothing Then Return
			oldvalue = ItemModel.ServiceType
			If ChangePropertyValue(ItemModel.ServiceType, Value, PropertyName) Then
				RaisePropertyChanged(PropertyName)
				' The concatenation announces "ServiceType_ServiceTypeLK", so whatever is bound to
				' that name refreshes together with the raw value.
				RaisePropertyChanged(PropertyName + "_ServiceTypeLK")
			End If
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyName, oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property ServiceType_Label() As String
		Get
			Dim WordLabel As String = ""
			If UserGetLabelDsc("ServiceType", WordLabel) = False Then
				WordLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			End If
			Return WordLabel
		End Get
	End Property
	''' <summary>
	''' Indicates if field 'ServiceType' should be visible on screen
	''' </summary>
	Public ReadOnly Property ServiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Both branches return True, so ServiceType is shown in every view mode unless
					' user code hides it.
					If ViewMode = XperiosViewModeEnum.Normal Then Return True
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Returns a tooltiptext for ServiceType
	''' </summary>
	Public ReadOnly Property ServiceType_ToolTip As String
		Get
			Dim TextValue As String = UserDefinedToolTip("ServiceType")
			If TextValue = "" Then TextValue = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
			Return TextValue
		End Get
	End Property
	Public ReadOnly Property SiblingDiscount_Formatted As String
		Get
			Dim formatted As String = ""
			If UserGetFormattedValue("SiblingDiscount", formatted) Then Return formatted

			Return String.Format("{0:c}", SiblingDiscount)

		End Get
	End Property
	''' <summary>
	''' Gets or sets the SiblingDiscount column.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
	Public Property SiblingDiscount As Decimal
		Get
			' Same read order as RemissionAmt: design-mode value 1, then ItemModel, then
			' LKDLInvoiceLineViewModel, else 0D.
			If Bootstrapper.IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then
				Return ItemModel.SiblingDiscount
			ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
				Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("SiblingDiscount")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Decimal)
			Dim PropertyName As String = "SiblingDiscount"
			Dim oldvalue As Decimal
			If ItemModel Is Nothing Then Return
			oldvalue = ItemModel.SiblingDiscount
			' As with the other setters, the modified flags and PropertyModified run whether or
			' not ChangePropertyValue saw a real change.
			If ChangePropertyValue(ItemModel.SiblingDiscount, Value, PropertyName) Then
				RaisePropertyChanged(PropertyName)
				RaisePropertyChanged(PropertyName + "_Formatted")
			End If
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyName, oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property SiblingDiscount_Label() As String
		Get
			Dim WordLabel As String = ""
			If UserGetLabelDsc("SiblingDiscount", WordLabel) = False Then
				WordLabel = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
			End If
			Return WordLabel
		End Get
	End Property
	''' <summary>
	''' Indicates if field 'SiblingDiscount' should be visible on screen
	''' </summary>
	Public ReadOnly Property SiblingDiscount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SiblingDiscount")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosViewModeEnum.Normal Then Return True
					' A zero discount equals Nothing here, so in Normal mode the field is hidden
					' until a non-zero discount exists.
					If SiblingDiscount = Nothing Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Returns a tooltiptext for SiblingDiscount
	''' </summary>
	Public ReadOnly Property SiblingDiscount_ToolTip As String
		Get
			Dim TextValue As String = UserDefinedToolTip("SiblingDiscount")
			If TextValue = "" Then TextValue = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")
			Return TextValue
		End Get
	End Property
	''' <summary>
	''' Gets or sets the SourceID column.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "SourceID")>
	Public Property SourceID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				' A set SourceID is passed through, and an empty one comes back as Nothing rather
				' than as a default Guid.
				If ItemModel.SourceID.HasValue Then
					Return ItemModel.SourceID
				Else
					Return Nothing
				End If
			ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
				Return LKDLInvoiceLineViewModel.GetValue(Of Guid?)("SourceID")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Guid?)
			Dim PropertyName As String = "SourceID"
			Dim oldvalue As Guid?
			If ItemModel Is Nothing Then Return
			oldvalue = ItemModel.SourceID
			If ChangePropertyValue(ItemModel.SourceID, Value, PropertyName) Then
				RaisePropertyChanged(PropertyName)
				' SourceID_Visible is announced because its Normal-mode result depends on whether
				' SourceID has a value.
				RaisePropertyChanged(PropertyName + "_Visible")
			End If
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyName, oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property SourceID_Label() As String
		Get
			Dim WordLabel As String = ""
			If UserGetLabelDsc("SourceID", WordLabel) = False Then
				WordLabel = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
			End If
			Return WordLabel
		End Get
	End Property
	Public Property SourceID_IsChecked As Boolean
		Get
			Return SourceID.HasValue
		End Get
		Set(value As Boolean)
			Dim oldvalue As Boolean = SourceID.HasValue
			' Unchecking clears SourceID through its setter, so ItemModel is marked modified.
			' Checking assigns nothing, so SourceID_IsChecked stays False until a SourceID is
			' assigned some other way.
			If value = False Then
				SourceID = Nothing
			End If
			RaisePropertyChanged("SourceID_IsChecked")
			RaisePropertyChanged("SourceID_Visible")
			PropertyModified("SourceID_IsChecked", oldvalue, True)
		End Set
	End Property
	''' <summary>
	''' Indicates if field 'SourceID' should be visible on screen
	''' </summary>
	Public ReadOnly Property SourceID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SourceID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosViewModeEnum.Normal Then Return True
					If SourceID Is Nothing Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Returns a tooltiptext for SourceID
	''' </summary>
	Public ReadOnly Property SourceID_ToolTip As String
		Get
			Dim TextValue As String = UserDefinedToolTip("SourceID")
			If TextValue = "" Then TextValue = XperiosLanguage.GetLanguageString("SourceID_ToolTip", "Enter Source ID")
			Return TextValue
		End Get
	End Property
	Public ReadOnly Property SourceType_Formatted As String
		Get
			Dim formatted As String = ""
			If UserGetFormattedValue("SourceType", formatted) Then Return formatted
			' Maps the stored byte to display text through DLInvoiceLineModel.SourceTypeEnum; a
			' missing or unlisted value falls to Case Else and yields an empty string.
			Select Case SourceType
				Case DLInvoiceLineModel.SourceTypeEnum.Manual
					Return "Manual"
				Case DLInvoiceLineModel.SourceTypeEnum.TuitionCharge
					Return "Tuition Charge"
				Case DLInvoiceLineModel.SourceTypeEnum.Audition
					Return "Audition"
				Case DLInvoiceLineModel.SourceTypeEnum.EventCharge
					Return "Event Charge"
				Case DLInvoiceLineModel.SourceTypeEnum.StudyCharge
					Return "Study Charge"
				Case DLInvoiceLineModel.SourceTypeEnum.ExamSessionCharge
					Return "Exam Session Charge"
				Case DLInvoiceLineModel.SourceTypeEnum.GroupMembershipExtra
					Return "Group Membership Extra"
				Case DLInvoiceLineModel.SourceTypeEnum.EventExtra
					Return "Event Extra"
				Case DLInvoiceLineModel.SourceTypeEnum.ExamSessionAccompanist
					Return "Exam Session Accompanist"
				Case DLInvoiceLineModel.SourceTypeEnum.DeliveryCharge
					Return "Delivery Charge"
				Case DLInvoiceLineModel.SourceTypeEnum.GroupMembershipInvoice
					Return "Group Membership"
				Case DLInvoiceLineModel.SourceTypeEnum.ExamCertificateCost
					Return "Exam Certificate Cost"
				Case DLInvoiceLineModel.SourceTypeEnum.ResourcePurchase
					Return "Resource Purchase"
				' Display text does not always follow the member name: SchoolHireInvoice shows
				' "Hire Charge", SchoolSubsidy "Tuition Subsidy" and GroupMembershipInvoice "Group
				' Membership".
				Case DLInvoiceLineModel.SourceTypeEnum.SchoolHireInvoice
					Return "Hire Charge"
				Case DLInvoiceLineModel.SourceTypeEnum.SchoolContract
					Return "School Contract"
				Case DLInvoiceLineModel.SourceTypeEnum.SchoolSubsidy
					Return "Tuition Subsidy"
				Case DLInvoiceLineModel.SourceTypeEnum.HireSubsidy
					Return "Hire Subsidy"
				Case Else
					Return ""
			End Select
		End Get
	End Property
	''' <summary>
	''' Gets or sets the SourceType column.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "SourceType")>
	Public Property SourceType As Byte?
		Get
			' Design mode returns 0 without touching any model; otherwise ItemModel is read first,
			' then LKDLInvoiceLineViewModel.
			If Bootstrapper.IsDesignMode Then Return 0
			If ItemModel IsNot Nothing Then
				Return ItemModel.SourceType
			ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
				Return LKDLInvoiceLineViewModel.GetValue(Of Byte?)("SourceType")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Byte?)
			Dim PropertyName As String = "SourceType"
			Dim oldvalue As Byte?
			' Assigning Nothing is ignored without any notification or modified flag, so
			' SourceType cannot be cleared through this setter; only Value.Value reaches the
			' model.
			If Value Is Nothing Then Return
			If ItemModel Is Nothing Then Return
			oldvalue = ItemModel.SourceType
			If ChangePropertyValue(ItemModel.SourceType, Value.Value, PropertyName) Then
				RaisePropertyChanged(PropertyName)
				' SourceType_Formatted is announced because its text is derived from this value.
				RaisePropertyChanged(PropertyName + "_Formatted")
			End If
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyName, oldvalue, True)
		End Set
	End Property
	Public ReadOnly Property SourceType_Label() As String
		Get
			Dim WordLabel As String = ""
			If UserGetLabelDsc("SourceType", WordLabel) = False Then
				WordLabel = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
			End If
			Return WordLabel
		End Get
	End Property
	''' <summary>
	''' Indicates if field 'SourceType' should be visible on screen
	''' </summary>
	Public ReadOnly Property SourceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SourceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Both branches return True, so SourceType is shown in every view mode unless
					' user code hides it.
					If ViewMode = XperiosViewModeEnum.Normal Then Return True
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Each enum option has its own visibility key of the form "SourceType_&lt;member&gt;", letting
	''' user code hide individual choices; without a decision the option is shown.
	''' </summary>
	Public ReadOnly Property SourceType_Manual_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SourceType_Manual")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same rule for the TuitionCharge option under its own key.
	''' </summary>
	Public ReadOnly Property SourceType_TuitionCharge_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SourceType_TuitionCharge")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same rule for the Audition option under its own key.
	''' </summary>
	Public ReadOnly Property SourceType_Audition_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SourceType_Audition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same rule for the EventCharge option under its own key.
	''' </summary>
	Public ReadOnly Property SourceType_EventCharge_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SourceType_EventCharge")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same rule for the StudyCharge option; it is shown unless user code returns Hide or an
	''' unlisted result.
	''' </summary>
	Public ReadOnly Property SourceType_StudyCharge_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SourceType_StudyCharge")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

End Class
