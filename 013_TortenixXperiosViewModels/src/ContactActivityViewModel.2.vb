' Exposes the columns of one contact-activity record to a bound UI, reading and writing each value
' through ItemModel. Each column gets a value property plus label, tooltip and visibility
' properties, and some also get a formatted-text or checkbox property. Setters pass the new value
' to ChangePropertyValue and raise change notifications only when it returns True. They then mark
' the item, this view model and, when attached, the parent collection as modified, and report the
' old value to PropertyModified. Label and tooltip getters try a user override first and otherwise
' fall back to an XperiosLanguage string with an English default. Visibility getters ask
' UserCodeCheckVisibility first; when it gives no answer, an empty field is hidden in Editing
' mode.
Imports System.ComponentModel
Imports Tortenix.Xperios.ViewModels.ContactActivity
Imports Tortenix.Xperios.ViewModels.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Converters

Partial Public Class ContactActivityViewModel


#Region "Model Item"

	''' <summary>
	''' Show and Notspecified both return True, so this contact-activity type option stays visible
	''' unless UserCodeCheckVisibility returns Hide; any other enum value hides it. Unlike the field
	''' visibility properties further down, neither ViewMode nor a stored value is consulted.
	''' </summary>
	Public ReadOnly Property ContactActivityType_EmailReceived_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactActivityType_EmailReceived")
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
	''' Same rule as the email-received option. The key "ContactActivityType_Textsent" is passed to
	''' the visibility check exactly as written, with its own casing.
	''' </summary>
	Public ReadOnly Property ContactActivityType_Textsent_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactActivityType_Textsent")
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
	''' Same Hide/Show/Notspecified rule, keyed on "ContactActivityType_TextReceived".
	''' </summary>
	Public ReadOnly Property ContactActivityType_TextReceived_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactActivityType_TextReceived")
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
	''' Same Hide/Show/Notspecified rule, keyed on "ContactActivityType_LetterSent".
	''' </summary>
	Public ReadOnly Property ContactActivityType_LetterSent_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactActivityType_LetterSent")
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
	''' Same Hide/Show/Notspecified rule, keyed on "ContactActivityType_LetterReceived".
	''' </summary>
	Public ReadOnly Property ContactActivityType_LetterReceived_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactActivityType_LetterReceived")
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
	''' An empty string from UserDefinedToolTip counts as no override, so the language lookup
	''' supplies the text, falling back to the English default given here.
	''' </summary>
	Public ReadOnly Property ContactActivityType_ToolTip() As String
		Get
			Dim strToolTip As String = UserDefinedToolTip("ContactActivityType")
			If strToolTip = "" Then
				strToolTip = XperiosLanguage.GetLanguageString("ContactActivityType_ToolTip", "Enter Contact Activity Type")
			End If
			Return strToolTip
		End Get
	End Property

	''' <summary>
	''' Formatted text for DateStamp, for display next to the raw Date value.
	''' </summary>
	Public ReadOnly Property DateStamp_Formatted As String
		Get
			Dim strVal As String = ""
			' UserGetFormattedValue fills strVal and returns True when a user-defined format
			' applies. Otherwise the date is formatted with the UI culture (not CurrentCulture) as
			' a two-digit day, the culture's abbreviated month name and a two-digit year. Because
			' DateStamp is a non-nullable Date, a record with no date formats the default Date
			' rather than yielding an empty string.
			If Not UserGetFormattedValue("DateStamp", strVal) Then
				strVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateStamp)
			End If
			Return strVal
		End Get
	End Property

	''' <summary>
	''' Reads and writes ItemModel.DateStamp. In design mode a fixed sample date converted from a
	''' string is returned without touching ItemModel. With no ItemModel the getter returns Nothing,
	''' which for Date is Date.MinValue; that is the value DateStamp_Visible treats as empty.
	''' </summary>
	<VSEditor("tblContactActivity", "DateStamp")>
	Public Property DateStamp As Date
		Get
			If Bootstrapper.IsDesignMode Then
				Return CType("01-Jan-2000", Date)
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.DateStamp
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal Value As Date)
			' With no ItemModel the assignment is dropped entirely: no notifications are raised
			' and no modified flags are set.
			If ItemModel IsNot Nothing Then
				' The previous value is captured before ChangePropertyValue runs, so
				' PropertyModified receives what was there before the assignment.
				Dim oldVal = ItemModel.DateStamp
				' Notifications are raised only when ChangePropertyValue returns True.
				' DateStamp_Formatted is notified too, since its text is derived from this value.
				If ChangePropertyValue(Of Date)(ItemModel.DateStamp, Value, "DateStamp") Then
					RaisePropertyChanged("DateStamp")
					RaisePropertyChanged("DateStamp_Formatted")
				End If
				' This bookkeeping runs whenever ItemModel exists, even when ChangePropertyValue
				' returns False. Assigning the current value again therefore still marks the item,
				' this view model and an attached parent collection as modified.
				ItemModel.MarkAsModified()
				' ParentCollection is touched only while Attached is True, so a detached item can
				' be edited without a parent.
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				PropertyModified("DateStamp", oldVal, True)
			End If
		End Set
	End Property

	''' <summary>
	''' UserGetLabelDsc fills strLabel and returns True when a caption override exists. Otherwise
	''' the language string keyed on the bare column name is used, with the English caption as its
	''' default.
	''' </summary>
	Public ReadOnly Property DateStamp_Label() As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("DateStamp", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("DateStamp", "Date Stamp")
			End If
			Return strLabel
		End Get
	End Property

	''' <summary>
	''' Hide and Show decide outright, and any unlisted enum value hides the field. When no rule is
	''' specified, the field is shown outside Editing mode. In Editing mode it is hidden while
	''' DateStamp equals Nothing, i.e. Date.MinValue, so a record without a date keeps the field
	''' hidden.
	''' </summary>
	Public ReadOnly Property DateStamp_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("DateStamp")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = CoreEnums.ModeEnum.Editing Then
						If DateStamp = Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same override-then-language fallback as the other tooltips, keyed on "DateStamp_ToolTip".
	''' </summary>
	Public ReadOnly Property DateStamp_ToolTip() As String
		Get
			Dim strToolTip As String = UserDefinedToolTip("DateStamp")
			If strToolTip = "" Then
				strToolTip = XperiosLanguage.GetLanguageString("DateStamp_ToolTip", "Enter Date Stamp")
			End If
			Return strToolTip
		End Get
	End Property

	''' <summary>
	''' Nullable Guid column. The getter returns the model value only when it HasValue and Nothing
	''' otherwise; in design mode it returns a fixed parsed Guid without reading ItemModel.
	''' </summary>
	<VSEditor("tblContactActivity", "EmailTemplate")>
	Public Property EmailTemplate As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					If ItemModel.EmailTemplate.HasValue Then
						Return ItemModel.EmailTemplate
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal Value As Guid?)
			If ItemModel IsNot Nothing Then
				Dim oldVal = ItemModel.EmailTemplate
				' EmailTemplate_Visible is notified as well, because in Editing mode its result
				' depends on whether a value is present.
				If ChangePropertyValue(Of Guid?)(ItemModel.EmailTemplate, Value, "EmailTemplate") Then
					RaisePropertyChanged("EmailTemplate")
					RaisePropertyChanged("EmailTemplate_Visible")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				PropertyModified("EmailTemplate", oldVal, True)
			End If
		End Set
	End Property

	''' <summary>
	''' Label falls back to the "EmailTemplate" language key with "Email Template" as the default
	''' caption.
	''' </summary>
	Public ReadOnly Property EmailTemplate_Label() As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("EmailTemplate", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("EmailTemplate", "Email Template")
			End If
			Return strLabel
		End Get
	End Property

	''' <summary>
	''' Checkbox view of whether EmailTemplate has a value. Unchecking clears the value, but
	''' checking creates no Guid. So if EmailTemplate was Nothing, the getter still returns False
	''' after being set to True, although the notifications below are still raised.
	''' </summary>
	Public Property EmailTemplate_IsChecked As Boolean
		Get
			If EmailTemplate Is Nothing Then
				Return False
			Else
				Return True
			End If
		End Get
		Set(value As Boolean)
			' oldVal holds the HasValue state before the change, so PropertyModified is given a
			' Boolean here rather than the Guid.
			Dim oldVal = EmailTemplate.HasValue
			If Not value Then
				' tmp1 is an unassigned Guid?, i.e. Nothing. Assigning it goes through the
				' EmailTemplate setter, which applies the usual change and modified handling.
				Dim tmp1 As Guid?
				EmailTemplate = tmp1
			End If
			RaisePropertyChanged("EmailTemplate_IsChecked")
			RaisePropertyChanged("EmailTemplate_Visible")
			Me.PropertyModified("EmailTemplate_IsChecked", oldVal, True)
		End Set
	End Property

	''' <summary>
	''' When no rule is specified and the view is in Editing mode, the field hides while
	''' EmailTemplate is Nothing. Both its setter and EmailTemplate_IsChecked notify this property
	''' so that bindings re-evaluate.
	''' </summary>
	Public ReadOnly Property EmailTemplate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("EmailTemplate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = CoreEnums.ModeEnum.Editing Then
						If EmailTemplate Is Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property EmailTemplate_ToolTip() As String
		Get
			Dim strToolTip As String = UserDefinedToolTip("EmailTemplate")
			If strToolTip = "" Then
				strToolTip = XperiosLanguage.GetLanguageString("EmailTemplate_ToolTip", "Enter Email Template")
			End If
			Return strToolTip
		End Get
	End Property

	''' <summary>
	''' Integer column. Design mode returns 1, and without an ItemModel the getter's Nothing
	''' converts to 0.
	''' </summary>
	<VSEditor("tblContactActivity", "EmailTemplateType")>
	Public Property EmailTemplateType As Integer
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.EmailTemplateType
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal Value As Integer)
			If ItemModel IsNot Nothing Then
				Dim oldVal = ItemModel.EmailTemplateType
				' Only EmailTemplateType itself is notified on a change; no derived property is
				' raised from this setter.
				If ChangePropertyValue(Of Integer)(ItemModel.EmailTemplateType, Value, "EmailTemplateType") Then
					RaisePropertyChanged("EmailTemplateType")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				PropertyModified("EmailTemplateType", oldVal, True)
			End If
		End Set
	End Property

	Public ReadOnly Property EmailTemplateType_Label() As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("EmailTemplateType", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("EmailTemplateType", "Email Template Type")
			End If
			Return strLabel
		End Get
	End Property

	''' <summary>
	''' Hide and Show decide outright; unspecified visibility depends on the mode and the value.
	''' </summary>
	Public ReadOnly Property EmailTemplateType_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("EmailTemplateType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = CoreEnums.ModeEnum.Editing Then
						' For an Integer, comparing with Nothing compares with 0. In Editing mode
						' a type of 0 therefore hides the field while a type of 1 shows it.
						If EmailTemplateType = Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property EmailTemplateType_ToolTip() As String
		Get
			Dim strToolTip As String = UserDefinedToolTip("EmailTemplateType")
			If strToolTip = "" Then
				strToolTip = XperiosLanguage.GetLanguageString("EmailTemplateType_ToolTip", "Enter Email Template Type")
			End If
			Return strToolTip
		End Get
	End Property

	''' <summary>
	''' String column with MaxLength 255 on the attribute; the setter itself does not check the
	''' length. The getter can return Nothing when the model holds none or when ItemModel is
	''' missing.
	''' </summary>
	<VSEditor("tblContactActivity", "FromAddress", MaxLength:=255)>
	Public Property FromAddress As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return CType("(FromAddress Value)", String)
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.FromAddress
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal Value As String)
			' Since Nothing is ignored, a caller clears this field by assigning an empty string
			' instead.
			If Value Is Nothing Then
				' this property is not nullable, so do nothing ! 
				Exit Property
			End If
			If ItemModel IsNot Nothing Then
				Dim oldVal = ItemModel.FromAddress
				If ChangePropertyValue(Of String)(ItemModel.FromAddress, Value, "FromAddress") Then
					RaisePropertyChanged("FromAddress")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				PropertyModified("FromAddress", oldVal, True)
			End If
		End Set
	End Property

	Public ReadOnly Property FromAddress_Label() As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("FromAddress", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("FromAddress", "From Address")
			End If
			Return strLabel
		End Get
	End Property

	Public ReadOnly Property FromAddress_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("FromAddress")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = CoreEnums.ModeEnum.Editing Then
						' VB's = operator treats a Nothing string as equal to "". In Editing mode
						' the field is therefore hidden when the address is either Nothing or
						' empty.
						If FromAddress = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property FromAddress_ToolTip() As String
		Get
			Dim strToolTip As String = UserDefinedToolTip("FromAddress")
			If strToolTip = "" Then
				strToolTip = XperiosLanguage.GetLanguageString("FromAddress_ToolTip", "Enter From Address")
			End If
			Return strToolTip
		End Get
	End Property

	''' <summary>
	''' String column with MaxLength 10000, following the same get, set and ignore-Nothing pattern
	''' as FromAddress.
	''' </summary>
	<VSEditor("tblContactActivity", "HTMLContent", MaxLength:=10000)>
	Public Property HTMLContent As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return CType("(HTMLContent Value)", String)
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.HTMLContent
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal Value As String)
			If Value Is Nothing Then
				' this property is not nullable, so do nothing ! 
				Exit Property
			End If
			If ItemModel IsNot Nothing Then
				Dim oldVal = ItemModel.HTMLContent
				If ChangePropertyValue(Of String)(ItemModel.HTMLContent, Value, "HTMLContent") Then
					RaisePropertyChanged("HTMLContent")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				PropertyModified("HTMLContent", oldVal, True)
			End If
		End Set
	End Property

	Public ReadOnly Property HTMLContent_Label() As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("HTMLContent", strLabel) Then
				' Both the language key and the default caption are the bare column name, so
				' without a translation the label reads "HTMLContent".
				strLabel = XperiosLanguage.GetLanguageString("HTMLContent", "HTMLContent")
			End If
			Return strLabel
		End Get
	End Property

	Public ReadOnly Property HTMLContent_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("HTMLContent")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = CoreEnums.ModeEnum.Editing Then
						' Nothing and "" both count as empty here, so in Editing mode an unset or
						' blank body hides the field.
						If HTMLContent = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property HTMLContent_ToolTip() As String
		Get
			Dim strToolTip As String = UserDefinedToolTip("HTMLContent")
			If strToolTip = "" Then
				strToolTip = XperiosLanguage.GetLanguageString("HTMLContent_ToolTip", "Enter HTMLContent")
			End If
			Return strToolTip
		End Get
	End Property

	''' <summary>
	''' Integer column. Design mode returns 1, and a missing ItemModel yields 0.
	''' </summary>
	<VSEditor("tblContactActivity", "NoOfMessageCredits")>
	Public Property NoOfMessageCredits As Integer
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.NoOfMessageCredits
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal Value As Integer)
			If ItemModel IsNot Nothing Then
				Dim oldVal = ItemModel.NoOfMessageCredits
				' Only NoOfMessageCredits is notified; the modified bookkeeping after this runs
				' even if the value is unchanged.
				If ChangePropertyValue(Of Integer)(ItemModel.NoOfMessageCredits, Value, "NoOfMessageCredits") Then
					RaisePropertyChanged("NoOfMessageCredits")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				PropertyModified("NoOfMessageCredits", oldVal, True)
			End If
		End Set
	End Property

	Public ReadOnly Property NoOfMessageCredits_Label() As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("NoOfMessageCredits", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("NoOfMessageCredits", "No Of Message Credits")
			End If
			Return strLabel
		End Get
	End Property

	Public ReadOnly Property NoOfMessageCredits_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("NoOfMessageCredits")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = CoreEnums.ModeEnum.Editing Then
						' Comparing with Nothing means comparing with 0. In Editing mode a count
						' of 0 hides the field and a count of 3 shows it.
						If NoOfMessageCredits = Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property NoOfMessageCredits_ToolTip() As String
		Get
			Dim strToolTip As String = UserDefinedToolTip("NoOfMessageCredits")
			If strToolTip = "" Then
				strToolTip = XperiosLanguage.GetLanguageString("NoOfMessageCredits_ToolTip", "Enter No Of Message Credits")
			End If
			Return strToolTip
		End Get
	End Property

	''' <summary>
	''' String column with MaxLength 10000; the getter, setter and visibility rules match
	''' HTMLContent.
	''' </summary>
	<VSEditor("tblContactActivity", "PlainContent", MaxLength:=10000)>
	Public Property PlainContent As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return CType("(PlainContent Value)", String)
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.PlainContent
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal Value As String)
			If Value Is Nothing Then
				' this property is not nullable, so do nothing ! 
				Exit Property
			End If
			If ItemModel IsNot Nothing Then
				Dim oldVal = ItemModel.PlainContent
				If ChangePropertyValue(Of String)(ItemModel.PlainContent, Value, "PlainContent") Then
					RaisePropertyChanged("PlainContent")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				PropertyModified("PlainContent", oldVal, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PlainContent_Label() As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("PlainContent", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("PlainContent", "Plain Content")
			End If
			Return strLabel
		End Get
	End Property

	Public ReadOnly Property PlainContent_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PlainContent")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = CoreEnums.ModeEnum.Editing Then
						' Nothing and "" both count as empty, so blank plain content is hidden in
						' Editing mode.
						If PlainContent = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property PlainContent_ToolTip() As String
		Get
			Dim strToolTip As String = UserDefinedToolTip("PlainContent")
			If strToolTip = "" Then
				strToolTip = XperiosLanguage.GetLanguageString("PlainContent_ToolTip", "Enter Plain Content")
			End If
			Return strToolTip
		End Get
	End Property

	''' <summary>
	''' String column with MaxLength 100. A Nothing assignment is ignored, as in the other string
	''' columns.
	''' </summary>
	<VSEditor("tblContactActivity", "ProviderMessageID", MaxLength:=100)>
	Public Property ProviderMessageID As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return CType("(ProviderMessageID Value)", String)
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.ProviderMessageID
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal Value As String)
			If Value Is Nothing Then
				' this property is not nullable, so do nothing ! 
				Exit Property
			End If
			If ItemModel IsNot Nothing Then
				Dim oldVal = ItemModel.ProviderMessageID
				If ChangePropertyValue(Of String)(ItemModel.ProviderMessageID, Value, "ProviderMessageID") Then
					RaisePropertyChanged("ProviderMessageID")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				PropertyModified("ProviderMessageID", oldVal, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ProviderMessageID_Label() As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("ProviderMessageID", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("ProviderMessageID", "Provider Message ID")
			End If
			Return strLabel
		End Get
	End Property

	Public ReadOnly Property ProviderMessageID_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProviderMessageID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = CoreEnums.ModeEnum.Editing Then
						' The field is hidden in Editing mode when the ID is Nothing or empty, and
						' shown otherwise.
						If ProviderMessageID = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ProviderMessageID_ToolTip() As String
		Get
			Dim strToolTip As String = UserDefinedToolTip("ProviderMessageID")
			If strToolTip = "" Then
				strToolTip = XperiosLanguage.GetLanguageString("ProviderMessageID_ToolTip", "Enter Provider Message ID")
			End If
			Return strToolTip
		End Get
	End Property

	''' <summary>
	''' Unlike DateStamp_Formatted, an empty ScheduledTime produces "" rather than a formatted
	''' default date, because formatting happens only when HasValue is True.
	''' </summary>
	Public ReadOnly Property ScheduledTime_Formatted As String
		Get
			Dim strVal As String = ""
			If Not UserGetFormattedValue("ScheduledTime", strVal) Then
				If ScheduledTime.HasValue Then
					' The same UI-culture day, abbreviated month and two-digit year pattern as
					' DateStamp_Formatted is applied to the nullable's value. Any time of day is
					' dropped from the text.
					strVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ScheduledTime)
				End If
			End If
			Return strVal
		End Get
	End Property

	''' <summary>
	''' Nullable Date column. Design mode returns a sample date converted from a string, and a
	''' missing value or a missing ItemModel yields Nothing.
	''' </summary>
	<VSEditor("tblContactActivity", "ScheduledTime")>
	Public Property ScheduledTime As Date?
		Get
			If Bootstrapper.IsDesignMode Then
				Return CType("01-Jan-2000", Date)
			Else
				If ItemModel IsNot Nothing Then
					If ItemModel.ScheduledTime.HasValue Then
						Return ItemModel.ScheduledTime
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal Value As Date?)
			If ItemModel IsNot Nothing Then
				Dim oldVal = ItemModel.ScheduledTime
				' The Formatted and Visible properties are notified as well, since both are
				' derived from this value.
				If ChangePropertyValue(Of Date?)(ItemModel.ScheduledTime, Value, "ScheduledTime") Then
					RaisePropertyChanged("ScheduledTime")
					RaisePropertyChanged("ScheduledTime_Formatted")
					RaisePropertyChanged("ScheduledTime_Visible")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				PropertyModified("ScheduledTime", oldVal, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ScheduledTime_Label() As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("ScheduledTime", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("ScheduledTime", "Scheduled Time")
			End If
			Return strLabel
		End Get
	End Property

	''' <summary>
	''' Checkbox view of whether ScheduledTime has a value. Unlike the Guid checkboxes, checking
	''' assigns today's date at midnight (Date.Now.Date) even when a value already exists. For
	''' example, a schedule at 14:30 becomes today at 00:00 when the box is set to True again.
	''' </summary>
	Public Property ScheduledTime_IsChecked As Boolean
		Get
			If ScheduledTime Is Nothing Then
				Return False
			Else
				Return True
			End If
		End Get
		Set(value As Boolean)
			' oldVal captures HasValue before the assignment, so PropertyModified gets the
			' previous checked state.
			Dim oldVal = ScheduledTime.HasValue
			If Not value Then
				' tmp1 is an unassigned Date?, i.e. Nothing. It is routed through the
				' ScheduledTime setter so the change is notified and the item is marked modified.
				Dim tmp1 As Date?
				ScheduledTime = tmp1
			Else
				Dim tmp1 As New Date?(Date.Now.Date)
				ScheduledTime = tmp1
			End If
			RaisePropertyChanged("ScheduledTime_IsChecked")
			RaisePropertyChanged("ScheduledTime_Visible")
			Me.PropertyModified("ScheduledTime_IsChecked", oldVal, True)
		End Set
	End Property

	''' <summary>
	''' When no rule is specified and the view is in Editing mode, the field hides while
	''' ScheduledTime is Nothing; outside Editing mode it is shown.
	''' </summary>
	Public ReadOnly Property ScheduledTime_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ScheduledTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = CoreEnums.ModeEnum.Editing Then
						If ScheduledTime Is Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ScheduledTime_ToolTip() As String
		Get
			Dim strToolTip As String = UserDefinedToolTip("ScheduledTime")
			If strToolTip = "" Then
				strToolTip = XperiosLanguage.GetLanguageString("ScheduledTime_ToolTip", "Enter Scheduled Time")
			End If
			Return strToolTip
		End Get
	End Property

	''' <summary>
	''' Nullable Guid column. The model value is returned only when it HasValue, and design mode
	''' returns a fixed parsed Guid without reading ItemModel.
	''' </summary>
	<VSEditor("tblContactActivity", "SecureMessageSenderID")>
	Public Property SecureMessageSenderID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					If ItemModel.SecureMessageSenderID.HasValue Then
						Return ItemModel.SecureMessageSenderID
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal Value As Guid?)
			If ItemModel IsNot Nothing Then
				Dim oldVal = ItemModel.SecureMessageSenderID
				' SecureMessageSenderID_Visible is notified along with the value whenever
				' ChangePropertyValue reports a change.
				If ChangePropertyValue(Of Guid?)(ItemModel.SecureMessageSenderID, Value, "SecureMessageSenderID") Then
					RaisePropertyChanged("SecureMessageSenderID")
					RaisePropertyChanged("SecureMessageSenderID_Visible")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				PropertyModified("SecureMessageSenderID", oldVal, True)
			End If
		End Set
	End Property

	Public ReadOnly Property SecureMessageSenderID_Label() As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("SecureMessageSenderID", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("SecureMessageSenderID", "Secure Message Sender ID")
			End If
			Return strLabel
		End Get
	End Property

	''' <summary>
	''' Same checkbox behaviour as EmailTemplate_IsChecked. Unchecking clears the ID through its
	''' setter, while checking leaves a missing ID missing, so the getter keeps returning False.
	''' </summary>
	Public Property SecureMessageSenderID_IsChecked As Boolean
		Get
			If SecureMessageSenderID Is Nothing Then
				Return False
			Else
				Return True
			End If
		End Get
		Set(value As Boolean)
			' The prior HasValue state is what PropertyModified receives as the old value.
			Dim oldVal = SecureMessageSenderID.HasValue
			If Not value Then
				Dim tmp1 As Guid?
				SecureMessageSenderID = tmp1
			End If
			RaisePropertyChanged("SecureMessageSenderID_IsChecked")
			RaisePropertyChanged("SecureMessageSenderID_Visible")
			Me.PropertyModified("SecureMessageSenderID_IsChecked", oldVal, True)
		End Set
	End Property


#End Region

End Class
