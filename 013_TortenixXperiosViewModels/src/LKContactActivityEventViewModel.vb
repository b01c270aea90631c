' Presents one contact activity event record to a UI as read-only bindable values, all read on
' demand from the model held in the base class's LKBaseModel slot. Each field comes with companion
' properties: a label from a user-code hook or the language table, a visibility flag from a
' user-code hook with a data-based fallback, and, for the event type and date, a formatted text.
' Until a model is assigned through LKContactActivityEventModel, or while
' Bootstrapper.IsDesignMode is set, every field getter returns a fixed placeholder instead of
' touching the model. The user-code hooks are always consulted before any built-in label, format
' or visibility rule, so they can override each one.
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds no field state of its own: every value is re-read from LKBaseModel on each get, so
''' assigning a different model changes every getter's result at once.
''' </summary>
Public Class LKContactActivityEventViewModel
	Inherits LKBaseViewModel
	Implements ILKContactActivityEventViewModel

	''' <summary>
	''' Attaches no model, so the field getters return placeholders until
	''' LKContactActivityEventModel is set.
	''' </summary>
	Public Sub New()

	End Sub
	''' <summary>
	''' Typed view of the shared base-class model slot: the getter casts LKBaseModel with CType and
	''' the setter stores straight into it, so this property and the base class always see the same
	''' object.
	''' </summary>
	Public Property LKContactActivityEventModel As LKContactActivityEventModel Implements ILKContactActivityEventViewModel.LKContactActivityEventModel
		Get
			Return CType(LKBaseModel, LKContactActivityEventModel)
		End Get
		Set(value As LKContactActivityEventModel)
			LKBaseModel = value
			' Only this property name is announced here; the field properties such as EventType
			' raise no notification of their own in this class.
			RaisePropertyChanged("LKContactActivityEventModel")
		End Set
	End Property

	''' <summary>
	''' Overrides the base identity with the model's ID, falling back to a fixed GUID when there is
	''' nothing to read.
	''' </summary>
	Public Overrides ReadOnly Property ID As Guid
		Get
			' Same guard as every field getter below: design mode or a missing model returns a
			' placeholder, which also keeps the getter from dereferencing Nothing.
			If (Bootstrapper.IsDesignMode) OrElse (LKContactActivityEventModel Is Nothing) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			Return LKContactActivityEventModel.ID
		End Get
	End Property
	''' <summary>
	''' Label lookup pattern shared by all _Label properties: the user hook may supply text,
	''' otherwise the language table is asked for the key with an English fallback.
	''' </summary>
	Public ReadOnly Property ContactActivityEvent_Label As String
		Get
			'-- User Code: could return an alternative Label Desc

			Dim AlternativeLabelDsc As String = ""
			' When the hook returns True, whatever is left in AlternativeLabelDsc is returned,
			' even if it is still the empty string it started as.
			If UserGetLabelDsc("ContactActivityEvent", AlternativeLabelDsc) = True Then
				Return AlternativeLabelDsc
			End If

			'-- Use the language label

			Return XperiosLanguage.GetLanguageString("ContactActivityEvent", "Contact Activity Event")
		End Get
	End Property
	''' <summary>
	''' Unlike most field flags, the Notspecified case here shows the element without checking any
	''' data.
	''' </summary>
	Public ReadOnly Property ContactActivityEvent_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactActivityEvent")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return (True)
				Case Else
					Return (False)
			End Select
		End Get
	End Property

	''' <summary>
	''' Holds a one-letter event code; the design-mode placeholder "B" makes EventType_Formatted
	''' show "Bounce" in a designer.
	''' </summary>
	Public ReadOnly Property EventType As String Implements ILKContactActivityEventViewModel.EventType
		Get
			If (Bootstrapper.IsDesignMode) OrElse (LKContactActivityEventModel Is Nothing) Then
				Return "B"
			End If
			Return LKContactActivityEventModel.EventType
		End Get
	End Property
	''' <summary>
	''' Turns the one-letter event code into display text, unless a user hook supplies its own.
	''' </summary>
	Public ReadOnly Property EventType_Formatted As String
		Get
			'-- User code: could return the Formatted value

			Dim UserFormattedValue As String = ""
			' A hook returning True wins even over a recognised code, so it can rename or localise
			' any of the words below.
			If UserGetFormattedValue("EventType", UserFormattedValue) = True Then
				Return UserFormattedValue
			End If

			' A missing code yields an empty string; the Case Else below would give the same
			' result, so this only returns earlier.
			If (EventType Is Nothing) Then
				Return ("")
			End If
			' Match is exact and case-sensitive under default VB comparison: "O" gives "Open",
			' while "o" falls through to Case Else.
			Select Case EventType
				Case "B"
					Return ("Bounce")
				Case "C"
					Return ("Click")
				Case "D"
					Return ("Delivered")
				Case "G"
					Return ("GroupUnsubscribed")
				Case "O"
					Return ("Open")
				Case "P"
					Return ("Processed")
				Case "S"
					Return ("Spam Report")
				Case "U"
					Return ("Unsubscribed")
				Case "W"
					Return ("Deferred")
				Case "X"
					Return ("Dropped")
				Case "Z"
					Return ("Unknown")
				' Any code outside the eleven listed, including "", produces an empty string
				' rather than an error.
				Case Else
					Return ("")
			End Select
		End Get
	End Property
	Public ReadOnly Property EventType_Label As String
		Get
			'-- User Code: could return an alternative Label Desc

			Dim AlternativeLabelDsc As String = ""
			If UserGetLabelDsc("EventType", AlternativeLabelDsc) = True Then
				Return AlternativeLabelDsc
			End If

			'-- Use the language label

			Return XperiosLanguage.GetLanguageString("EventType", "Event Type")
		End Get
	End Property
	''' <summary>
	''' With no user decision, the event type is shown only when it has a value.
	''' </summary>
	Public ReadOnly Property EventType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' VB string equality treats Nothing as equal to "", so a null code hides the
					' element as well as an empty one.
					If EventType = "" Then
						Return (False)
					Else
						Return (True)
					End If
				Case Else
					Return (False)
			End Select
		End Get
	End Property
	''' <summary>
	''' The per-type flags below each consult their own hook key and never look at the current
	''' EventType, so all of them are True unless user code returns Hide or a value outside the
	''' three handled cases.
	''' </summary>
	Public ReadOnly Property EventType_Bounce_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType_Bounce")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return (True)
				Case Else
					Return (False)
			End Select
		End Get
	End Property
	Public ReadOnly Property EventType_Click_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType_Click")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return (True)
				Case Else
					Return (False)
			End Select
		End Get
	End Property
	Public ReadOnly Property EventType_Delivered_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType_Delivered")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return (True)
				Case Else
					Return (False)
			End Select
		End Get
	End Property
	Public ReadOnly Property EventType_GroupUnsubscribed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType_GroupUnsubscribed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return (True)
				Case Else
					Return (False)
			End Select
		End Get
	End Property
	Public ReadOnly Property EventType_Open_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType_Open")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return (True)
				Case Else
					Return (False)
			End Select
		End Get
	End Property
	Public ReadOnly Property EventType_Processed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType_Processed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return (True)
				Case Else
					Return (False)
			End Select
		End Get
	End Property
	''' <summary>
	''' The hook key has no space even though the formatted text for "S" is "Spam Report".
	''' </summary>
	Public ReadOnly Property EventType_SpamReport_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType_SpamReport")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return (True)
				Case Else
					Return (False)
			End Select
		End Get
	End Property
	Public ReadOnly Property EventType_Unsubscribed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType_Unsubscribed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return (True)
				Case Else
					Return (False)
			End Select
		End Get
	End Property
	Public ReadOnly Property EventType_Deferred_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType_Deferred")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return (True)
				Case Else
					Return (False)
			End Select
		End Get
	End Property
	Public ReadOnly Property EventType_Dropped_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType_Dropped")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return (True)
				Case Else
					Return (False)
			End Select
		End Get
	End Property
	Public ReadOnly Property EventType_Unknown_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType_Unknown")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return (True)
				Case Else
					Return (False)
			End Select
		End Get
	End Property

	''' <summary>
	''' The design-mode placeholder is parsed from text by CDate, so the parse depends on the
	''' current culture accepting that form.
	''' </summary>
	Public ReadOnly Property EventDateTime As Date Implements ILKContactActivityEventViewModel.EventDateTime
		Get
			If (Bootstrapper.IsDesignMode) OrElse (LKContactActivityEventModel Is Nothing) Then
				Return CDate("01-Jan-2000")
			End If
			Return LKContactActivityEventModel.EventDateTime
		End Get
	End Property
	''' <summary>
	''' Without a hook result, the date is written as two-digit day, abbreviated month name and
	''' two-digit year in the current UI culture, e.g. the design-mode value becomes "01-Jan-00"
	''' under an English UI culture; the time part is dropped.
	''' </summary>
	Public ReadOnly Property EventDateTime_Formatted As String
		Get
			'-- User code: could return the Formatted value

			Dim UserFormattedValue As String = ""
			If UserGetFormattedValue("EventDateTime", UserFormattedValue) = True Then
				Return UserFormattedValue
			End If

			Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDateTime)
		End Get
	End Property
	Public ReadOnly Property EventDateTime_Label As String
		Get
			'-- User Code: could return an alternative Label Desc

			Dim AlternativeLabelDsc As String = ""
			If UserGetLabelDsc("EventDateTime", AlternativeLabelDsc) = True Then
				Return AlternativeLabelDsc
			End If

			'-- Use the language label

			Return XperiosLanguage.GetLanguageString("EventDateTime", "Event Date Time")
		End Get
	End Property
	Public ReadOnly Property EventDateTime_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventDateTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' CDate(Nothing) is the default Date value, so a model whose date was never
					' set hides the element when no user decision exists.
					If EventDateTime = CDate(Nothing) Then
						Return (False)
					Else
						Return (True)
					End If
				Case Else
					Return (False)
			End Select
		End Get
	End Property

	''' <summary>
	''' Placeholders for string fields are non-empty, so in design mode their _Visible fallbacks
	''' report True.
	''' </summary>
	Public ReadOnly Property Email As String Implements ILKContactActivityEventViewModel.Email
		Get
			If (Bootstrapper.IsDesignMode) OrElse (LKContactActivityEventModel Is Nothing) Then
				Return "(Email Value)"
			End If
			Return LKContactActivityEventModel.Email
		End Get
	End Property
	Public ReadOnly Property Email_Label As String
		Get
			'-- User Code: could return an alternative Label Desc

			Dim AlternativeLabelDsc As String = ""
			If UserGetLabelDsc("Email", AlternativeLabelDsc) = True Then
				Return AlternativeLabelDsc
			End If

			'-- Use the language label

			Return XperiosLanguage.GetLanguageString("Email", "Email")
		End Get
	End Property
	''' <summary>
	''' Same rule as the other string fields: Notspecified shows the element only when Email is
	''' neither Nothing nor "".
	''' </summary>
	Public ReadOnly Property Email_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Email = "" Then
						Return (False)
					Else
						Return (True)
					End If
				Case Else
					Return (False)
			End Select
		End Get
	End Property

	''' <summary>
	''' Read straight from the model with no trimming, so a value of spaces counts as non-empty for
	''' AdditionalInfo_Visible.
	''' </summary>
	Public ReadOnly Property AdditionalInfo As String Implements ILKContactActivityEventViewModel.AdditionalInfo
		Get
			If (Bootstrapper.IsDesignMode) OrElse (LKContactActivityEventModel Is Nothing) Then
				Return "(AdditionalInfo Value)"
			End If
			Return LKContactActivityEventModel.AdditionalInfo
		End Get
	End Property
	Public ReadOnly Property AdditionalInfo_Label As String
		Get
			'-- User Code: could return an alternative Label Desc

			Dim AlternativeLabelDsc As String = ""
			If UserGetLabelDsc("AdditionalInfo", AlternativeLabelDsc) = True Then
				Return AlternativeLabelDsc
			End If

			'-- Use the language label

			Return XperiosLanguage.GetLanguageString("AdditionalInfo", "Additional Info")
		End Get
	End Property
	Public ReadOnly Property AdditionalInfo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AdditionalInfo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Nothing and "" both compare equal to "" here, so either hides the element by
					' default.
					If AdditionalInfo = "" Then
						Return (False)
					Else
						Return (True)
					End If
				Case Else
					Return (False)
			End Select
		End Get
	End Property

	''' <summary>
	''' Returned unparsed; no format check is made on the stored text.
	''' </summary>
	Public ReadOnly Property IPAddress As String Implements ILKContactActivityEventViewModel.IPAddress
		Get
			If (Bootstrapper.IsDesignMode) OrElse (LKContactActivityEventModel Is Nothing) Then
				Return "(IPAddress Value)"
			End If
			Return LKContactActivityEventModel.IPAddress
		End Get
	End Property
	Public ReadOnly Property IPAddress_Label As String
		Get
			'-- User Code: could return an alternative Label Desc

			Dim AlternativeLabelDsc As String = ""
			If UserGetLabelDsc("IPAddress", AlternativeLabelDsc) = True Then
				Return AlternativeLabelDsc
			End If

			'-- Use the language label

			Return XperiosLanguage.GetLanguageString("IPAddress", "IPAddress")
		End Get
	End Property
	Public ReadOnly Property IPAddress_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("IPAddress")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden by default when the stored address is Nothing or empty.
					If IPAddress = "" Then
						Return (False)
					Else
						Return (True)
					End If
				Case Else
					Return (False)
			End Select
		End Get
	End Property

	''' <summary>
	''' Free text from the model; no mapping like the event type code is applied.
	''' </summary>
	Public ReadOnly Property DeviceType As String Implements ILKContactActivityEventViewModel.DeviceType
		Get
			If (Bootstrapper.IsDesignMode) OrElse (LKContactActivityEventModel Is Nothing) Then
				Return "(DeviceType Value)"
			End If
			Return LKContactActivityEventModel.DeviceType
		End Get
	End Property
	Public ReadOnly Property DeviceType_Label As String
		Get
			'-- User Code: could return an alternative Label Desc

			Dim AlternativeLabelDsc As String = ""
			If UserGetLabelDsc("DeviceType", AlternativeLabelDsc) = True Then
				Return AlternativeLabelDsc
			End If

			'-- Use the language label

			Return XperiosLanguage.GetLanguageString("DeviceType", "Device Type")
		End Get
	End Property
	Public ReadOnly Property DeviceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DeviceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Same emptiness rule as the other string fields: Nothing or "" hides the
					' element when user code leaves the decision open.
					If DeviceType = "" Then
						Return (False)
					Else
						Return (True)
					End If
				Case Else
					Return (False)
			End Select
		End Get
	End Property

	''' <summary>
	''' Link to the related contact activity item; returns the same fixed GUID placeholder as ID
	''' when no model is attached.
	''' </summary>
	Public ReadOnly Property ContactActivityItem As Guid Implements ILKContactActivityEventViewModel.ContactActivityItem
		Get
			If (Bootstrapper.IsDesignMode) OrElse (LKContactActivityEventModel Is Nothing) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			Return LKContactActivityEventModel.ContactActivityItem
		End Get
	End Property
	Public ReadOnly Property ContactActivityItem_Label As String
		Get
			'-- User Code: could return an alternative Label Desc

			Dim AlternativeLabelDsc As String = ""
			If UserGetLabelDsc("ContactActivityItem", AlternativeLabelDsc) = True Then
				Return AlternativeLabelDsc
			End If

			'-- Use the language label

			Return XperiosLanguage.GetLanguageString("ContactActivityItem", "Contact Activity Item")
		End Get
	End Property
	''' <summary>
	''' No emptiness test is made for this GUID, so with Notspecified it is shown even when it holds
	''' the fixed placeholder value.
	''' </summary>
	Public ReadOnly Property ContactActivityItem_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactActivityItem")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return (True)
				Case Else
					Return (False)
			End Select
		End Get
	End Property

	''' <summary>
	''' Falls back to the raw event code, not the formatted text, when the base class gives no name:
	''' with code "C" the display name is "C", not "Click".
	''' </summary>
	Public Overrides ReadOnly Property DisplayName As String
		Get
			Dim DefaultName As String = MyBase.DisplayName
			' VB comparison makes this true for both Nothing and "", so a base name of Nothing
			' also triggers the fallback.
			If DefaultName = "" Then
				Return (EventType)
			End If
			Return (DefaultName)
		End Get
	End Property

End Class
