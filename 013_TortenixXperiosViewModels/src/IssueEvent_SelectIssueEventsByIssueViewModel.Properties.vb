' Exposes each column of an IssueEvent_SelectIssueEventsByIssueModel row to the UI as a bindable
' property that reads from and writes to the model held in ItemModel. Every value setter follows
' the same sequence. It does nothing when there is no model, remembers the old value, and stores
' the new one through ChangePropertyValue. It raises change notifications only when that call
' reports a change, and then flags the model, the parent collection when attached, and this view
' model as modified before reporting the edit to PropertyModified. Read-only companions surround
' each value: _Label and _ToolTip consult a user hook before a default text, _Visible combines
' UserCodeCheckVisibility with ViewMode, and date columns add a _Formatted text. Nullable columns
' also carry an _IsChecked flag that reports whether a value is present.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class IssueEvent_SelectIssueEventsByIssueViewModel

	''' <summary>
	''' Sets the AllocatedToContactID value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssue", "AllocatedToContactID")>
	Public Property AllocatedToContactID As Guid?
		Get
			' In design mode the getter returns a fixed Guid without touching ItemModel, so a
			' designer surface can render the field when no model is loaded.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			' With no model attached, the getter yields a null Guid? instead of throwing, so
			' bindings and the _IsChecked and _Visible companions read the field as having no
			' value.
			If OurModel Is Nothing Then Return Nothing
			If Not OurModel.AllocatedToContactID.HasValue Then Return Nothing
			Return OurModel.AllocatedToContactID
		End Get
		Set(value As Guid?)
			' The setter writes straight into the model; if ItemModel is Nothing, the assignment
			' is dropped silently and none of the modified flags further down are touched.
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As Guid?
			' OriginalValue is read before ChangePropertyValue runs because PropertyModified at
			' the end needs the pre-edit value; reading the model afterwards could already return
			' the new one.
			OriginalValue = OurModel.AllocatedToContactID

			Dim ChangesMade As Boolean
			' ChangePropertyValue is given the model's field, the incoming value and the property
			' name, and its Boolean result alone decides whether the two notifications below are
			' raised.
			ChangesMade = ChangePropertyValue(Of Guid?)(OurModel.AllocatedToContactID, value, "AllocatedToContactID")
			If ChangesMade Then
				RaisePropertyChanged("AllocatedToContactID")
				' AllocatedToContactID_Visible is re-announced because its Browse rule depends on
				' whether this Guid has a value, so moving between null and a value can flip the
				' field's visibility.
				RaisePropertyChanged("AllocatedToContactID_Visible")
			End If
			' This step and everything after it run whether or not ChangesMade was True, so
			' assigning an unchanged value still marks the model, the collection and this view
			' model as modified.
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			' The view model's own Modified flag is set after the model and collection flags.
			' PropertyModified is called last with the property name and the captured old value,
			' so anything it triggers sees all three flags already set.
			Modified = True
			PropertyModified("AllocatedToContactID", OriginalValue, True)
		End Set
	End Property
	''' <summary>
	''' UserGetLabelDsc gets first say: when it returns True, it has filled Value through its second
	''' argument and that text is used. Otherwise XperiosLanguage looks up the key
	''' AllocatedToContactID, falling back to the English text given here.
	''' </summary>
	Public ReadOnly Property AllocatedToContactID_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("AllocatedToContactID", Value) Then Return Value
			Return XperiosLanguage.GetLanguageString("AllocatedToContactID", "Allocated To Contact ID")
		End Get 
	End Property

	''' <summary>
	''' CheckBox Property, Magic Checkbox Field
	''' </summary>
	Public Property AllocatedToContactID_IsChecked As Boolean
		Get
			' The checkbox state is derived rather than stored: it is True exactly when
			' AllocatedToContactID holds a Guid, and False whenever the getter yields Nothing,
			' including when ItemModel is missing.
			Return AllocatedToContactID.HasValue
		End Get
		Set(value As Boolean)
			' OriginalValue records whether a value was present before the assignment, and it is
			' that previous HasValue state that PropertyModified receives below.
			Dim OriginalValue As Boolean
			OriginalValue = AllocatedToContactID.HasValue
			Select Case value
				Case True
					AllocatedToContactID = Nothing
				Case False
					AllocatedToContactID = Nothing
			End Select
			' Both the checkbox and the visibility companion are re-announced unconditionally
			' after the assignment, independent of whether the underlying value actually changed.
			RaisePropertyChanged("AllocatedToContactID_IsChecked")
			RaisePropertyChanged("AllocatedToContactID_Visible")

			PropertyModified("AllocatedToContactID_IsChecked", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property AllocatedToContactID_Visible As Boolean
		Get
			' UserCodeCheckVisibility lets user code force the field hidden or shown outright.
			' Only the XMLandUser answer falls through to the ViewMode rules below, and any other
			' answer hides the field.
			Select Case MyBase.UserCodeCheckVisibility("AllocatedToContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' In Browse mode the field is hidden while AllocatedToContactID is
							' null and shown once it holds a Guid; Edit, Filter and any other mode
							' show it regardless of the value.
							If Not AllocatedToContactID.HasValue Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property AllocatedToContactID_ToolTip As String
		Get
			Dim Value As String
			' UserDefinedToolTip supplies the tooltip when it returns real text. Both Nothing and
			' an empty string fall back to the fixed prompt built from the property name.
			Value = UserDefinedToolTip("AllocatedToContactID")
			If Value = Nothing Or Value = "" Then Value = "Enter AllocatedToContactID"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the AllocatedToDsc value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("", "AllocatedToDsc", MaxLength:=61)>
	Public Property AllocatedToDsc As String
		Get
			' Design mode returns literal text built from the property name in parentheses, so the
			' field shows readable content without a model.
			If Bootstrapper.IsDesignMode Then Return "(AllocatedToDsc Value)"
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.AllocatedToDsc
		End Get
		Set(value As String)
			' String setters return before looking at the model when given Nothing, so a binding
			' that pushes null leaves the stored text and every modified flag unchanged. An empty
			' string still goes through the full sequence.
			If value Is Nothing Then Exit Property
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As String
			OriginalValue = OurModel.AllocatedToDsc

			Dim ChangesMade As Boolean
			' MaxLength:=61 appears only on the VSEditor attribute; this setter hands the text to
			' ChangePropertyValue without trimming it or checking its length.
			ChangesMade = ChangePropertyValue(Of String)(OurModel.AllocatedToDsc, value, "AllocatedToDsc")
			If ChangesMade Then
				RaisePropertyChanged("AllocatedToDsc")
				' AllocatedToDsc_Visible is re-announced with the value because its Browse rule
				' hides an empty description, so clearing or filling the text can change
				' visibility.
				RaisePropertyChanged("AllocatedToDsc_Visible")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("AllocatedToDsc", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property AllocatedToDsc_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("AllocatedToDsc", Value) Then Return Value
			' The default label here is Allocated To, without the ID suffix used by
			' AllocatedToContactID_Label, so the two columns get different captions unless a user
			' hook overrides them.
			Return XperiosLanguage.GetLanguageString("AllocatedToDsc", "Allocated To")
		End Get 
	End Property
	Public ReadOnly Property AllocatedToDsc_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("AllocatedToDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' Comparing to an empty string uses Visual Basic string equality,
							' under which Nothing also counts as empty, so a null description and
							' an empty one both hide the field in Browse mode.
							If AllocatedToDsc = "" Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property AllocatedToDsc_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("AllocatedToDsc")
			' The fallback prompt names the property as written, Enter AllocatedToDsc, rather than
			' the friendlier label text.
			If Value = Nothing Or Value = "" Then Value = "Enter AllocatedToDsc"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the AttachmentID value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssueEventAttachment", "AttachmentID")>
	Public Property AttachmentID As Guid?
		Get
			' As with the other Guid columns, design mode returns a fixed Guid before ItemModel is
			' consulted.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			' A null AttachmentID on the model is passed back as Nothing, while a stored Guid is
			' returned unchanged.
			If Not OurModel.AttachmentID.HasValue Then Return Nothing
			Return OurModel.AttachmentID
		End Get
		Set(value As Guid?)
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			' Without a model the assignment is ignored, which also means no modified flag is
			' raised for a detached item with no data.
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As Guid?
			OriginalValue = OurModel.AttachmentID

			Dim ChangesMade As Boolean
			' The change is routed through ChangePropertyValue like every other column, so
			' AttachmentID follows the same change-detection rule as the rest of the row.
			ChangesMade = ChangePropertyValue(Of Guid?)(OurModel.AttachmentID, value, "AttachmentID")
			If ChangesMade Then
				RaisePropertyChanged("AttachmentID")
				' AttachmentID_Visible depends on HasValue in Browse mode, so it is re-announced
				' together with the value.
				RaisePropertyChanged("AttachmentID_Visible")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			' PropertyModified receives the Guid? that was on the model before the edit, which may
			' be Nothing when no attachment was linked.
			PropertyModified("AttachmentID", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property AttachmentID_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("AttachmentID", Value) Then Return Value
			' Label lookup order is the user hook first, then the language table keyed by
			' AttachmentID, and finally the default text given here.
			Return XperiosLanguage.GetLanguageString("AttachmentID", "Attachment ID")
		End Get 
	End Property

	''' <summary>
	''' CheckBox Property, Magic Checkbox Field
	''' </summary>
	Public Property AttachmentID_IsChecked As Boolean
		Get
			' The checkbox reports whether an attachment Guid is present, reading through the
			' AttachmentID getter and so also honouring design mode and a missing model.
			Return AttachmentID.HasValue
		End Get
		Set(value As Boolean)
			Dim OriginalValue As Boolean
			OriginalValue = AttachmentID.HasValue
			Select Case value
				Case True
					AttachmentID = Nothing
				Case False
					AttachmentID = Nothing
			End Select
			' The checkbox and visibility notifications fire after every assignment to this
			' property, and PropertyModified then records the previous checked state.
			RaisePropertyChanged("AttachmentID_IsChecked")
			RaisePropertyChanged("AttachmentID_Visible")

			PropertyModified("AttachmentID_IsChecked", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property AttachmentID_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("AttachmentID")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' Browse mode hides the attachment field until a Guid is present; in
							' the editing and filtering modes it stays visible so a value can be
							' set or searched on.
							If Not AttachmentID.HasValue Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property AttachmentID_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("AttachmentID")
			' Any non-empty text from UserDefinedToolTip replaces the default Enter AttachmentID
			' prompt.
			If Value = Nothing Or Value = "" Then Value = "Enter AttachmentID"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the EventRaisedBy value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("", "EventRaisedBy", MaxLength:=61)>
	Public Property EventRaisedBy As String
		Get
			' The design-mode getter returns literal text and never reaches the model.
			If Bootstrapper.IsDesignMode Then Return "(EventRaisedBy Value)"
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.EventRaisedBy
		End Get
		Set(value As String)
			' A Nothing assignment is ignored before the model is even fetched, so existing raiser
			' text cannot be nulled through this property.
			If value Is Nothing Then Exit Property
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As String
			OriginalValue = OurModel.EventRaisedBy

			Dim ChangesMade As Boolean
			' When ChangePropertyValue reports a change, only EventRaisedBy itself is announced
			' here; EventRaisedBy_Visible is computed fresh each time it is read.
			ChangesMade = ChangePropertyValue(Of String)(OurModel.EventRaisedBy, value, "EventRaisedBy")
			If ChangesMade Then
				RaisePropertyChanged("EventRaisedBy")
			End If
			' The row is marked modified on the model even when the text was unchanged, because
			' this call sits outside the ChangesMade test.
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("EventRaisedBy", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property EventRaisedBy_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("EventRaisedBy", Value) Then Return Value
			' The default caption Event Raised By is used only when neither the user label hook
			' nor the language table supplies text for the key EventRaisedBy.
			Return XperiosLanguage.GetLanguageString("EventRaisedBy", "Event Raised By")
		End Get 
	End Property
	Public ReadOnly Property EventRaisedBy_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("EventRaisedBy")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' In Browse mode, an empty or null raiser name hides the field; in
							' every other view mode it stays visible under the XMLandUser rule.
							If EventRaisedBy = "" Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property EventRaisedBy_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("EventRaisedBy")
			' The fallback tooltip is the fixed text Enter EventRaisedBy.
			If Value = Nothing Or Value = "" Then Value = "Enter EventRaisedBy"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the EventType value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssueEvent", "EventType", MaxLength:=1)>
	Public Property EventType As String
		Get
			' Design mode returns literal text for EventType without consulting the model.
			If Bootstrapper.IsDesignMode Then Return "(EventType Value)"
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.EventType
		End Get
		Set(value As String)
			' Null input is rejected up front, so the stored event type can only be replaced by
			' another string, possibly an empty one.
			If value Is Nothing Then Exit Property
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As String
			OriginalValue = OurModel.EventType

			Dim ChangesMade As Boolean
			' The VSEditor attribute on EventType names MaxLength:=1, but this setter applies no
			' length rule of its own before calling ChangePropertyValue.
			ChangesMade = ChangePropertyValue(Of String)(OurModel.EventType, value, "EventType")
			If ChangesMade Then
				RaisePropertyChanged("EventType")
			End If
			' Marking the model modified is unconditional, so a rebinding that writes back the
			' same code still flags the row.
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("EventType", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property EventType_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("EventType", Value) Then Return Value
			' The key EventType is looked up in XperiosLanguage with Event Type as the default
			' caption.
			Return XperiosLanguage.GetLanguageString("EventType", "Event Type")
		End Get 
	End Property
	Public ReadOnly Property EventType_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("EventType")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' Browse mode shows EventType only when the code is non-empty under
							' Visual Basic string comparison, where Nothing counts as empty.
							If EventType = "" Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property EventType_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("EventType")
			' An empty or missing user tooltip falls back to Enter EventType.
			If Value = Nothing Or Value = "" Then Value = "Enter EventType"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueArea value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssue", "IssueArea")>
	Public Property IssueArea As Guid
		Get
			' IssueArea is a non-nullable Guid, so design mode and a loaded model both always
			' return a Guid, and no _IsChecked companion is paired with it.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			' Return Nothing in a Guid getter yields the Guid type's default value rather than a
			' null, because Visual Basic converts Nothing to the default of a value type.
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueArea
		End Get
		Set(value As Guid)
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As Guid
			OriginalValue = OurModel.IssueArea

			Dim ChangesMade As Boolean
			' ChangePropertyValue is called with Of Guid here, matching the non-nullable type, so
			' the old and new values are compared as plain Guids.
			ChangesMade = ChangePropertyValue(Of Guid)(OurModel.IssueArea, value, "IssueArea")
			If ChangesMade Then
				' Only IssueArea is announced on change; IssueArea_Visible does not depend on the
				' value, so there is nothing else to refresh.
				RaisePropertyChanged("IssueArea")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueArea", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueArea_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueArea", Value) Then Return Value
			' The caption falls back to Issue Area, the same default text that IssueAreaDsc_Label
			' uses.
			Return XperiosLanguage.GetLanguageString("IssueArea", "Issue Area")
		End Get 
	End Property
	Public ReadOnly Property IssueArea_Visible As Boolean
		Get
			' With no null or empty test in any branch, XMLandUser shows IssueArea in every view
			' mode, so only UserCodeCheckVisibility can hide it.
			Select Case MyBase.UserCodeCheckVisibility("IssueArea")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse : Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueArea_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueArea")
			' With no user tooltip, IssueArea shows the fixed Enter IssueArea prompt.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueArea"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueAreaDsc value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssueArea", "IssueAreaDsc", MaxLength:=30)>
	Public Property IssueAreaDsc As String
		Get
			' Design mode returns literal text for the area description.
			If Bootstrapper.IsDesignMode Then Return "(IssueAreaDsc Value)"
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueAreaDsc
		End Get
		Set(value As String)
			' A null description is ignored before any model access, so the stored text and the
			' modified flags stay as they were.
			If value Is Nothing Then Exit Property
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As String
			OriginalValue = OurModel.IssueAreaDsc

			Dim ChangesMade As Boolean
			' MaxLength:=30 on the attribute is not applied here; the text goes to
			' ChangePropertyValue exactly as given.
			ChangesMade = ChangePropertyValue(Of String)(OurModel.IssueAreaDsc, value, "IssueAreaDsc")
			If ChangesMade Then
				RaisePropertyChanged("IssueAreaDsc")
				' IssueAreaDsc_Visible is re-announced because in Browse mode it hides an empty
				' description, so changing the text can show or hide the field.
				RaisePropertyChanged("IssueAreaDsc_Visible")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueAreaDsc", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueAreaDsc_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueAreaDsc", Value) Then Return Value
			' The default caption Issue Area is identical to IssueArea_Label's default, so when
			' both columns are displayed, only a UserGetLabelDsc override or a language entry
			' distinguishes them.
			Return XperiosLanguage.GetLanguageString("IssueAreaDsc", "Issue Area")
		End Get 
	End Property
	Public ReadOnly Property IssueAreaDsc_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueAreaDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' An empty or null area description hides the field in Browse mode;
							' the other modes show it regardless of the text.
							If IssueAreaDsc = "" Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueAreaDsc_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueAreaDsc")
			' The fallback tooltip reads Enter IssueAreaDsc.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueAreaDsc"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueClassification value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssue", "IssueClassification")>
	Public Property IssueClassification As Guid?
		Get
			' The classification Guid is nullable, so unlike IssueArea it can report no value,
			' which drives both the _IsChecked and _Visible companions.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			' When the model holds no classification, the getter returns Nothing, giving a null
			' Guid? to bindings.
			If Not OurModel.IssueClassification.HasValue Then Return Nothing
			Return OurModel.IssueClassification
		End Get
		Set(value As Guid?)
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As Guid?
			OriginalValue = OurModel.IssueClassification

			Dim ChangesMade As Boolean
			' ChangePropertyValue compares nullable Guids here, so moving between Nothing and a
			' Guid is handled by the same call as changing one Guid to another.
			ChangesMade = ChangePropertyValue(Of Guid?)(OurModel.IssueClassification, value, "IssueClassification")
			If ChangesMade Then
				RaisePropertyChanged("IssueClassification")
				' IssueClassification_Visible is refreshed because Browse visibility flips with
				' HasValue.
				RaisePropertyChanged("IssueClassification_Visible")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			' PropertyModified always receives the pre-edit Guid?, even when the setter was called
			' with the value already stored.
			PropertyModified("IssueClassification", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueClassification_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueClassification", Value) Then Return Value
			' The default caption is Issue Classification, the same text that
			' IssueClassificationDsc_Label falls back to.
			Return XperiosLanguage.GetLanguageString("IssueClassification", "Issue Classification")
		End Get 
	End Property

	''' <summary>
	''' CheckBox Property, Magic Checkbox Field
	''' </summary>
	Public Property IssueClassification_IsChecked As Boolean
		Get
			' The checked state simply mirrors whether a classification Guid is currently present.
			Return IssueClassification.HasValue
		End Get
		Set(value As Boolean)
			Dim OriginalValue As Boolean
			' The previous presence of a classification is captured for PropertyModified before
			' the assignment below.
			OriginalValue = IssueClassification.HasValue
			Select Case value
				Case True
					IssueClassification = Nothing
				Case False
					IssueClassification = Nothing
			End Select
			' Both the checkbox and the visibility notifications fire after every assignment, not
			' only when HasValue flips.
			RaisePropertyChanged("IssueClassification_IsChecked")
			RaisePropertyChanged("IssueClassification_Visible")

			PropertyModified("IssueClassification_IsChecked", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueClassification_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueClassification")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' A missing classification hides the field in Browse mode; Edit,
							' Filter and other modes keep it visible.
							If Not IssueClassification.HasValue Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueClassification_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueClassification")
			' With no user tooltip, the prompt Enter IssueClassification is shown.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueClassification"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueClassificationDsc value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssueClassification", "IssueClassificationDsc", MaxLength:=30)>
	Public Property IssueClassificationDsc As String
		Get
			' Design mode returns literal text for the classification description.
			If Bootstrapper.IsDesignMode Then Return "(IssueClassificationDsc Value)"
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueClassificationDsc
		End Get
		Set(value As String)
			' A null description is dropped before the model is fetched.
			If value Is Nothing Then Exit Property
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As String
			OriginalValue = OurModel.IssueClassificationDsc

			Dim ChangesMade As Boolean
			' The attribute's MaxLength:=30 is not checked by this setter.
			ChangesMade = ChangePropertyValue(Of String)(OurModel.IssueClassificationDsc, value, "IssueClassificationDsc")
			If ChangesMade Then
				RaisePropertyChanged("IssueClassificationDsc")
				' IssueClassificationDsc_Visible is re-announced because its Browse rule tests the
				' text for emptiness.
				RaisePropertyChanged("IssueClassificationDsc_Visible")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueClassificationDsc", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueClassificationDsc_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueClassificationDsc", Value) Then Return Value
			' The default caption Issue Classification is shared with IssueClassification_Label,
			' so only an override or a language entry tells the two apart.
			Return XperiosLanguage.GetLanguageString("IssueClassificationDsc", "Issue Classification")
		End Get 
	End Property
	Public ReadOnly Property IssueClassificationDsc_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueClassificationDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' Browse hides an empty or null classification description; all other
							' modes show it.
							If IssueClassificationDsc = "" Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueClassificationDsc_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueClassificationDsc")
			' The fallback tooltip is Enter IssueClassificationDsc.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueClassificationDsc"
			Return Value
		End Get
	End Property

	''' <summary>
	''' The formatted text is recomputed on every read. UserGetFormattedValue may supply it;
	''' otherwise the date is rendered with the dd-MMM-yy pattern under the current thread's UI
	''' culture, giving a two-digit day, that culture's abbreviated month name and a two-digit year,
	''' separated by hyphens.
	''' </summary>
	Public ReadOnly Property IssueDateTime_Formatted As String
		Get
			Dim Value As String = ""
			If UserGetFormattedValue("IssueDateTime", Value) Then Return Value
			Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueDateTime)
		End Get
	End Property
	''' <summary>
	''' Sets the IssueDateTime value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssue", "IssueDateTime")>
	Public Property IssueDateTime As Date
		Get
			' Design mode returns a Date parsed by CDate from fixed text, so both this getter and
			' IssueDateTime_Formatted have something to show in the designer.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			' Return Nothing in a Date getter gives Date's default value, which
			' IssueDateTime_Visible then treats as empty in Browse mode.
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueDateTime
		End Get
		Set(value As Date)
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As Date
			OriginalValue = OurModel.IssueDateTime

			Dim ChangesMade As Boolean
			' ChangePropertyValue compares non-nullable Dates, so any change in the time of day
			' also counts as a change even though the formatted text shows only the date.
			ChangesMade = ChangePropertyValue(Of Date)(OurModel.IssueDateTime, value, "IssueDateTime")
			If ChangesMade Then
				RaisePropertyChanged("IssueDateTime")
				' IssueDateTime_Formatted has no setter of its own, so it is re-announced here
				' whenever the underlying date changes.
				RaisePropertyChanged("IssueDateTime_Formatted")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueDateTime", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueDateTime_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueDateTime", Value) Then Return Value
			' The caption defaults to Issue Date Time unless the user hook or the language table
			' supplies one.
			Return XperiosLanguage.GetLanguageString("IssueDateTime", "Issue Date Time")
		End Get 
	End Property
	Public ReadOnly Property IssueDateTime_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueDateTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' Comparing a Date to Nothing in Visual Basic tests for the type's
							' default value, so an unset date or a missing model hides the field
							' in Browse mode.
							If IssueDateTime = Nothing Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueDateTime_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueDateTime")
			' A blank user tooltip falls back to Enter IssueDateTime.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueDateTime"
			Return Value
		End Get
	End Property

	''' <summary>
	''' IssueEventDateTime is formatted the same way as IssueDateTime: a user-supplied format wins,
	''' otherwise dd-MMM-yy under the current UI culture, which drops the time of day.
	''' </summary>
	Public ReadOnly Property IssueEventDateTime_Formatted As String
		Get
			Dim Value As String = ""
			If UserGetFormattedValue("IssueEventDateTime", Value) Then Return Value
			Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueEventDateTime)
		End Get
	End Property
	''' <summary>
	''' Sets the IssueEventDateTime value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssueEvent", "IssueEventDateTime")>
	Public Property IssueEventDateTime As Date
		Get
			' Design mode returns a CDate-parsed Date instead of reading the model.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			' Without a model, the getter gives Date's default value, which the Browse visibility
			' rule treats as no date.
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueEventDateTime
		End Get
		Set(value As Date)
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As Date
			OriginalValue = OurModel.IssueEventDateTime

			Dim ChangesMade As Boolean
			' A change of the time part alone makes ChangePropertyValue see a new value, even
			' though the formatted text may not change.
			ChangesMade = ChangePropertyValue(Of Date)(OurModel.IssueEventDateTime, value, "IssueEventDateTime")
			If ChangesMade Then
				RaisePropertyChanged("IssueEventDateTime")
				' The formatted companion is refreshed alongside the raw date because it is
				' derived from it on each read.
				RaisePropertyChanged("IssueEventDateTime_Formatted")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueEventDateTime", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueEventDateTime_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueEventDateTime", Value) Then Return Value
			' The default caption is Issue Event Date Time, used only when no override text is
			' found.
			Return XperiosLanguage.GetLanguageString("IssueEventDateTime", "Issue Event Date Time")
		End Get 
	End Property
	Public ReadOnly Property IssueEventDateTime_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueEventDateTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' In Browse mode, the event date is hidden when it equals Date's
							' default value and shown otherwise.
							If IssueEventDateTime = Nothing Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueEventDateTime_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueEventDateTime")
			' The fallback prompt is Enter IssueEventDateTime.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueEventDateTime"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueEventDetail value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssueEvent", "IssueEventDetail", MaxLength:=4000)>
	Public Property IssueEventDetail As String
		Get
			' Design mode returns literal text for the event detail.
			If Bootstrapper.IsDesignMode Then Return "(IssueEventDetail Value)"
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueEventDetail
		End Get
		Set(value As String)
			' The detail text cannot be set to Nothing through this property; such assignments
			' return immediately.
			If value Is Nothing Then Exit Property
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As String
			OriginalValue = OurModel.IssueEventDetail

			Dim ChangesMade As Boolean
			' MaxLength:=4000 is declared only on the attribute, and text of any length is passed
			' to ChangePropertyValue unchanged.
			ChangesMade = ChangePropertyValue(Of String)(OurModel.IssueEventDetail, value, "IssueEventDetail")
			If ChangesMade Then
				' Only the value is announced on change; IssueEventDetail_Visible is evaluated
				' afresh whenever it is read.
				RaisePropertyChanged("IssueEventDetail")
			End If
			' The row is marked modified whether or not the detail actually changed.
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueEventDetail", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueEventDetail_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueEventDetail", Value) Then Return Value
			' The caption defaults to Issue Event Detail.
			Return XperiosLanguage.GetLanguageString("IssueEventDetail", "Issue Event Detail")
		End Get 
	End Property
	Public ReadOnly Property IssueEventDetail_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueEventDetail")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' Browse mode hides an empty or null detail; the remaining modes
							' always show it.
							If IssueEventDetail = "" Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueEventDetail_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueEventDetail")
			' With no user tooltip, the text Enter IssueEventDetail is shown.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueEventDetail"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueEventID value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssueEvent", "IssueEventID")>
	Public Property IssueEventID As Guid
		Get
			' IssueEventID is a non-nullable Guid, so the getter always produces a Guid, with the
			' type's default value when ItemModel is missing.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueEventID
		End Get
		Set(value As Guid)
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As Guid
			OriginalValue = OurModel.IssueEventID

			Dim ChangesMade As Boolean
			' Even an identifier column goes through ChangePropertyValue and the full
			' modified-flag sequence, so writing it from the UI marks the row as edited.
			ChangesMade = ChangePropertyValue(Of Guid)(OurModel.IssueEventID, value, "IssueEventID")
			If ChangesMade Then
				' IssueEventID_Visible does not depend on the value, so only IssueEventID itself
				' is announced.
				RaisePropertyChanged("IssueEventID")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueEventID", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueEventID_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueEventID", Value) Then Return Value
			' The caption defaults to Issue Event ID.
			Return XperiosLanguage.GetLanguageString("IssueEventID", "Issue Event ID")
		End Get 
	End Property
	Public ReadOnly Property IssueEventID_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueEventID")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						' Under XMLandUser, IssueEventID is visible in every view mode; only a
						' user forcing it hidden, or an unrecognised answer from
						' UserCodeCheckVisibility, hides it.
						Case TortenixCoreEnums.ViewModeEnum.Browse : Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueEventID_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueEventID")
			' The fallback prompt is Enter IssueEventID.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueEventID"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueID value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssue", "IssueID")>
	Public Property IssueID As Guid
		Get
			' IssueID follows the same non-nullable Guid pattern as IssueEventID, returning the
			' Guid default when no model is loaded.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueID
		End Get
		Set(value As Guid)
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As Guid
			OriginalValue = OurModel.IssueID

			Dim ChangesMade As Boolean
			' Writing IssueID stores a new Guid on the model and, like any other column, marks the
			' model, the collection and this view model as modified.
			ChangesMade = ChangePropertyValue(Of Guid)(OurModel.IssueID, value, "IssueID")
			If ChangesMade Then
				' IssueID_Visible is fixed by mode and user code alone, so no visibility
				' notification accompanies the value.
				RaisePropertyChanged("IssueID")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueID", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueID_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueID", Value) Then Return Value
			' The caption defaults to Issue ID.
			Return XperiosLanguage.GetLanguageString("IssueID", "Issue ID")
		End Get 
	End Property
	Public ReadOnly Property IssueID_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueID")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						' Browse, Edit, Filter and any other mode all show IssueID under
						' XMLandUser, so its value never affects visibility.
						Case TortenixCoreEnums.ViewModeEnum.Browse : Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueID_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueID")
			' The fallback prompt is Enter IssueID.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueID"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueNo value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssue", "IssueNo")>
	Public Property IssueNo As Integer
		Get
			' Design mode returns the Integer 1 instead of reading the model.
			If Bootstrapper.IsDesignMode Then Return 1
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			' Return Nothing in an Integer getter yields 0, so a missing model reads as issue
			' number 0.
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueNo
		End Get
		Set(value As Integer)
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As Integer
			OriginalValue = OurModel.IssueNo

			Dim ChangesMade As Boolean
			' ChangePropertyValue compares plain Integers here; for example, writing 7 over a
			' stored 7 gives no notification but still runs the modified steps below.
			ChangesMade = ChangePropertyValue(Of Integer)(OurModel.IssueNo, value, "IssueNo")
			If ChangesMade Then
				' IssueNo_Visible is not re-announced, so a binding sees a visibility change only
				' when it next reads that property.
				RaisePropertyChanged("IssueNo")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			' PropertyModified receives the previous Integer, which is 0 for a row whose model
			' held no number.
			PropertyModified("IssueNo", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueNo_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueNo", Value) Then Return Value
			' The caption defaults to Issue No.
			Return XperiosLanguage.GetLanguageString("IssueNo", "Issue No")
		End Get 
	End Property
	Public ReadOnly Property IssueNo_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' Comparing an Integer to Nothing tests for 0, so in Browse mode issue
							' number 0 is hidden while, for example, 7 is shown.
							If IssueNo = Nothing Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueNo_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueNo")
			' The fallback prompt is Enter IssueNo.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueNo"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueRaisedBy value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("", "IssueRaisedBy", MaxLength:=61)>
	Public Property IssueRaisedBy As String
		Get
			' Design mode returns literal text for the issue raiser.
			If Bootstrapper.IsDesignMode Then Return "(IssueRaisedBy Value)"
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueRaisedBy
		End Get
		Set(value As String)
			' Null text is rejected before the model is touched, so IssueRaisedBy can be cleared
			' only by assigning an empty string.
			If value Is Nothing Then Exit Property
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As String
			OriginalValue = OurModel.IssueRaisedBy

			Dim ChangesMade As Boolean
			' The attribute's MaxLength:=61 is not enforced in this setter.
			ChangesMade = ChangePropertyValue(Of String)(OurModel.IssueRaisedBy, value, "IssueRaisedBy")
			If ChangesMade Then
				RaisePropertyChanged("IssueRaisedBy")
			End If
			' The model is flagged as modified even when ChangePropertyValue reported no change.
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueRaisedBy", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueRaisedBy_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueRaisedBy", Value) Then Return Value
			' The caption defaults to Issue Raised By.
			Return XperiosLanguage.GetLanguageString("IssueRaisedBy", "Issue Raised By")
		End Get 
	End Property
	Public ReadOnly Property IssueRaisedBy_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueRaisedBy")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' An empty or null raiser hides the field only in Browse mode.
							If IssueRaisedBy = "" Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueRaisedBy_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueRaisedBy")
			' The fallback prompt is Enter IssueRaisedBy.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueRaisedBy"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueSeverity value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssue", "IssueSeverity")>
	Public Property IssueSeverity As Guid
		Get
			' IssueSeverity is a non-nullable Guid, so it has no _IsChecked companion, and a
			' missing model reads as the Guid default.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueSeverity
		End Get
		Set(value As Guid)
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As Guid
			OriginalValue = OurModel.IssueSeverity

			Dim ChangesMade As Boolean
			' The new severity Guid goes through ChangePropertyValue and then the unconditional
			' modified-flag sequence.
			ChangesMade = ChangePropertyValue(Of Guid)(OurModel.IssueSeverity, value, "IssueSeverity")
			If ChangesMade Then
				' Only the value is announced, since IssueSeverity_Visible does not test the Guid.
				RaisePropertyChanged("IssueSeverity")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueSeverity", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueSeverity_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueSeverity", Value) Then Return Value
			' The caption defaults to Issue Severity, the same text used by
			' IssueSeverityDsc_Label.
			Return XperiosLanguage.GetLanguageString("IssueSeverity", "Issue Severity")
		End Get 
	End Property
	Public ReadOnly Property IssueSeverity_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueSeverity")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						' Under XMLandUser the severity Guid is shown in all view modes.
						Case TortenixCoreEnums.ViewModeEnum.Browse : Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueSeverity_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueSeverity")
			' The fallback prompt is Enter IssueSeverity.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueSeverity"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueSeverityDsc value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssueSeverity", "IssueSeverityDsc", MaxLength:=50)>
	Public Property IssueSeverityDsc As String
		Get
			' Design mode returns literal text for the severity description.
			If Bootstrapper.IsDesignMode Then Return "(IssueSeverityDsc Value)"
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueSeverityDsc
		End Get
		Set(value As String)
			' A null severity description is ignored before the model is read.
			If value Is Nothing Then Exit Property
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As String
			OriginalValue = OurModel.IssueSeverityDsc

			Dim ChangesMade As Boolean
			' MaxLength:=50 is declared on the attribute only, and the text is stored as given.
			ChangesMade = ChangePropertyValue(Of String)(OurModel.IssueSeverityDsc, value, "IssueSeverityDsc")
			If ChangesMade Then
				RaisePropertyChanged("IssueSeverityDsc")
				' IssueSeverityDsc_Visible is re-announced because its Browse rule tests the
				' description for emptiness.
				RaisePropertyChanged("IssueSeverityDsc_Visible")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueSeverityDsc", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueSeverityDsc_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueSeverityDsc", Value) Then Return Value
			' Issue Severity is the shared default caption for both the Guid and its description.
			Return XperiosLanguage.GetLanguageString("IssueSeverityDsc", "Issue Severity")
		End Get 
	End Property
	Public ReadOnly Property IssueSeverityDsc_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueSeverityDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' Browse hides an empty or null severity description; the editing and
							' filtering modes keep it visible.
							If IssueSeverityDsc = "" Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueSeverityDsc_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueSeverityDsc")
			' The fallback prompt is Enter IssueSeverityDsc.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueSeverityDsc"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueStatus value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssue", "IssueStatus", MaxLength:=1)>
	Public Property IssueStatus As String
		Get
			' Design mode returns literal text for IssueStatus.
			If Bootstrapper.IsDesignMode Then Return "(IssueStatus Value)"
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueStatus
		End Get
		Set(value As String)
			' A Nothing status is refused outright, keeping whatever string the model already
			' holds.
			If value Is Nothing Then Exit Property
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As String
			OriginalValue = OurModel.IssueStatus

			Dim ChangesMade As Boolean
			' The attribute names MaxLength:=1, but the setter itself does not check the length of
			' the status text.
			ChangesMade = ChangePropertyValue(Of String)(OurModel.IssueStatus, value, "IssueStatus")
			If ChangesMade Then
				' Only IssueStatus is announced; IssueStatus_Visible is recomputed when it is next
				' read.
				RaisePropertyChanged("IssueStatus")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueStatus", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueStatus_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueStatus", Value) Then Return Value
			' The caption defaults to Issue Status.
			Return XperiosLanguage.GetLanguageString("IssueStatus", "Issue Status")
		End Get 
	End Property
	Public ReadOnly Property IssueStatus_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueStatus")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' Browse hides the status field while the status is empty or null.
							If IssueStatus = "" Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueStatus_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueStatus")
			' The fallback prompt is Enter IssueStatus.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueStatus"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueSummary value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssue", "IssueSummary", MaxLength:=100)>
	Public Property IssueSummary As String
		Get
			' Design mode returns literal text for the summary.
			If Bootstrapper.IsDesignMode Then Return "(IssueSummary Value)"
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueSummary
		End Get
		Set(value As String)
			' A null summary is ignored before the model is fetched.
			If value Is Nothing Then Exit Property
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As String
			OriginalValue = OurModel.IssueSummary

			Dim ChangesMade As Boolean
			' MaxLength:=100 is only declared on the attribute; the summary passes to
			' ChangePropertyValue unchanged.
			ChangesMade = ChangePropertyValue(Of String)(OurModel.IssueSummary, value, "IssueSummary")
			If ChangesMade Then
				RaisePropertyChanged("IssueSummary")
			End If
			' The model is marked modified whether or not the summary changed.
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueSummary", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueSummary_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueSummary", Value) Then Return Value
			' The caption defaults to Issue Summary.
			Return XperiosLanguage.GetLanguageString("IssueSummary", "Issue Summary")
		End Get 
	End Property
	Public ReadOnly Property IssueSummary_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueSummary")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' Browse mode hides an empty or null summary and shows any other text.
							If IssueSummary = "" Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueSummary_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueSummary")
			' The fallback prompt is Enter IssueSummary.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueSummary"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueTeam value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssue", "IssueTeam")>
	Public Property IssueTeam As Guid?
		Get
			' IssueTeam is a nullable Guid like IssueClassification, so it can report no team,
			' which drives its checkbox and Browse visibility.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			' A model with no team yields Nothing, a null Guid?.
			If Not OurModel.IssueTeam.HasValue Then Return Nothing
			Return OurModel.IssueTeam
		End Get
		Set(value As Guid?)
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As Guid?
			OriginalValue = OurModel.IssueTeam

			Dim ChangesMade As Boolean
			' ChangePropertyValue compares nullable Guids, so clearing the team to Nothing and
			' assigning a Guid are handled by the same call.
			ChangesMade = ChangePropertyValue(Of Guid?)(OurModel.IssueTeam, value, "IssueTeam")
			If ChangesMade Then
				RaisePropertyChanged("IssueTeam")
				' IssueTeam_Visible is re-announced because Browse visibility depends on whether a
				' team Guid is present.
				RaisePropertyChanged("IssueTeam_Visible")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueTeam", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueTeam_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueTeam", Value) Then Return Value
			' The caption defaults to Issue Team, shared with IssueTeamDsc_Label.
			Return XperiosLanguage.GetLanguageString("IssueTeam", "Issue Team")
		End Get 
	End Property

	''' <summary>
	''' CheckBox Property, Magic Checkbox Field
	''' </summary>
	Public Property IssueTeam_IsChecked As Boolean
		Get
			' The checkbox reads True exactly when a team Guid is present.
			Return IssueTeam.HasValue
		End Get
		Set(value As Boolean)
			Dim OriginalValue As Boolean
			' The earlier HasValue state is kept for PropertyModified before the assignment below.
			OriginalValue = IssueTeam.HasValue
			Select Case value
				Case True
					IssueTeam = Nothing
				Case False
					IssueTeam = Nothing
			End Select
			' The checkbox and visibility notifications are raised on every assignment to this
			' property.
			RaisePropertyChanged("IssueTeam_IsChecked")
			RaisePropertyChanged("IssueTeam_Visible")

			PropertyModified("IssueTeam_IsChecked", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueTeam_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueTeam")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' A missing team hides the field in Browse mode; the other modes show
							' it.
							If Not IssueTeam.HasValue Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueTeam_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueTeam")
			' The fallback prompt is Enter IssueTeam.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueTeam"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the IssueTeamDsc value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssueTeam", "IssueTeamDsc", MaxLength:=30)>
	Public Property IssueTeamDsc As String
		Get
			' Design mode returns literal text for the team description.
			If Bootstrapper.IsDesignMode Then Return "(IssueTeamDsc Value)"
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.IssueTeamDsc
		End Get
		Set(value As String)
			' Null input is ignored, so the team description can be blanked only with an empty
			' string.
			If value Is Nothing Then Exit Property
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As String
			OriginalValue = OurModel.IssueTeamDsc

			Dim ChangesMade As Boolean
			' The attribute's MaxLength:=30 is not applied here.
			ChangesMade = ChangePropertyValue(Of String)(OurModel.IssueTeamDsc, value, "IssueTeamDsc")
			If ChangesMade Then
				RaisePropertyChanged("IssueTeamDsc")
				' IssueTeamDsc_Visible is refreshed because an empty description hides it in
				' Browse mode.
				RaisePropertyChanged("IssueTeamDsc_Visible")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("IssueTeamDsc", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property IssueTeamDsc_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("IssueTeamDsc", Value) Then Return Value
			' Issue Team is the default caption for both the Guid and its description, so an
			' override is needed to tell them apart.
			Return XperiosLanguage.GetLanguageString("IssueTeamDsc", "Issue Team")
		End Get 
	End Property
	Public ReadOnly Property IssueTeamDsc_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("IssueTeamDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' Browse hides an empty or null team description; other modes always
							' show it.
							If IssueTeamDsc = "" Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IssueTeamDsc_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("IssueTeamDsc")
			' The fallback prompt is Enter IssueTeamDsc.
			If Value = Nothing Or Value = "" Then Value = "Enter IssueTeamDsc"
			Return Value
		End Get
	End Property

	''' <summary>
	''' The last-update date is rendered like the other dates: a user format first, otherwise
	''' dd-MMM-yy in the current UI culture, so the time of the update is not shown.
	''' </summary>
	Public ReadOnly Property LastUpdateDateTime_Formatted As String
		Get
			Dim Value As String = ""
			If UserGetFormattedValue("LastUpdateDateTime", Value) Then Return Value
			Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastUpdateDateTime)
		End Get
	End Property
	''' <summary>
	''' Sets the LastUpdateDateTime value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssue", "LastUpdateDateTime")>
	Public Property LastUpdateDateTime As Date
		Get
			' Design mode returns a CDate-parsed Date without reading the model.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			' With no model, Date's default value is returned, which hides the field in Browse
			' mode.
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.LastUpdateDateTime
		End Get
		Set(value As Date)
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As Date
			OriginalValue = OurModel.LastUpdateDateTime

			Dim ChangesMade As Boolean
			' Any difference in the timestamp, including the time part, is treated as a change by
			' ChangePropertyValue.
			ChangesMade = ChangePropertyValue(Of Date)(OurModel.LastUpdateDateTime, value, "LastUpdateDateTime")
			If ChangesMade Then
				RaisePropertyChanged("LastUpdateDateTime")
				' LastUpdateDateTime_Formatted is re-announced with the value since it is derived
				' from it.
				RaisePropertyChanged("LastUpdateDateTime_Formatted")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("LastUpdateDateTime", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property LastUpdateDateTime_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("LastUpdateDateTime", Value) Then Return Value
			' The caption defaults to Last Update Date Time.
			Return XperiosLanguage.GetLanguageString("LastUpdateDateTime", "Last Update Date Time")
		End Get 
	End Property
	Public ReadOnly Property LastUpdateDateTime_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("LastUpdateDateTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' In Browse mode, the default Date value hides the field; any other
							' timestamp shows it.
							If LastUpdateDateTime = Nothing Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property LastUpdateDateTime_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("LastUpdateDateTime")
			' The fallback prompt is Enter LastUpdateDateTime.
			If Value = Nothing Or Value = "" Then Value = "Enter LastUpdateDateTime"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Sets the RaisedByName value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssueEvent", "RaisedByName", MaxLength:=50)>
	Public Property RaisedByName As String
		Get
			' Design mode returns literal text for the raiser's name.
			If Bootstrapper.IsDesignMode Then Return "(RaisedByName Value)"
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			Return OurModel.RaisedByName
		End Get
		Set(value As String)
			' A Nothing name is ignored before the model is consulted.
			If value Is Nothing Then Exit Property
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As String
			OriginalValue = OurModel.RaisedByName

			Dim ChangesMade As Boolean
			' MaxLength:=50 is declared on the attribute; this setter stores the name without
			' checking its length.
			ChangesMade = ChangePropertyValue(Of String)(OurModel.RaisedByName, value, "RaisedByName")
			If ChangesMade Then
				RaisePropertyChanged("RaisedByName")
			End If
			' The model is flagged as modified even if the name was unchanged.
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			PropertyModified("RaisedByName", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property RaisedByName_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("RaisedByName", Value) Then Return Value
			' The caption defaults to Raised By Name.
			Return XperiosLanguage.GetLanguageString("RaisedByName", "Raised By Name")
		End Get 
	End Property
	Public ReadOnly Property RaisedByName_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("RaisedByName")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' Browse hides the name while it is empty or null.
							If RaisedByName = "" Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property RaisedByName_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("RaisedByName")
			' The fallback prompt is Enter RaisedByName.
			If Value = Nothing Or Value = "" Then Value = "Enter RaisedByName"
			Return Value
		End Get
	End Property

	''' <summary>
	''' Unlike the other _Formatted properties, this one has a nullable source.
	''' </summary>
	Public ReadOnly Property ResolvedDate_Formatted As String
		Get
			Dim Value As String = ""
			If UserGetFormattedValue("ResolvedDate", Value) Then Return Value
			' When no resolved date is present, Value is returned unformatted, starting out empty,
			' so String.Format never receives a null date.
			If ResolvedDate.HasValue = False Then Return Value
			Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResolvedDate)
		End Get
	End Property
	''' <summary>
	''' Sets the ResolvedDate value.
	''' Sets the Modified flag.
	''' Notifies that the Property value has changed.
	''' </summary>
	<VSEditor("tblIssue", "ResolvedDate")>
	Public Property ResolvedDate As Date?
		Get
			' Design mode returns a CDate-parsed Date, so the designer shows the field as
			' resolved.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Return Nothing
			' A model with no resolved date gives Nothing, a null Date?, which both _IsChecked and
			' _Visible read as unresolved.
			If Not OurModel.ResolvedDate.HasValue Then Return Nothing
			Return OurModel.ResolvedDate
		End Get
		Set(value As Date?)
			Dim OurModel As IssueEvent_SelectIssueEventsByIssueModel
			OurModel = Me.ItemModel
			If OurModel Is Nothing Then Exit Property
			Dim OriginalValue As Date?
			OriginalValue = OurModel.ResolvedDate

			Dim ChangesMade As Boolean
			' ChangePropertyValue compares Date? values, so setting a date, clearing it, or moving
			' it to another day each count as changes.
			ChangesMade = ChangePropertyValue(Of Date?)(OurModel.ResolvedDate, value, "ResolvedDate")
			If ChangesMade Then
				RaisePropertyChanged("ResolvedDate")
				RaisePropertyChanged("ResolvedDate_Formatted")
				' Three names are announced because ResolvedDate_Formatted and
				' ResolvedDate_Visible are both derived from this value and have no setters of
				' their own.
				RaisePropertyChanged("ResolvedDate_Visible")
			End If
			OurModel.MarkAsModified()

			'add parent the model to the parent collection list of modified
			If Attached Then ParentCollection.Modified = True

			Modified = True
			' PropertyModified gets the previous Date?, which is Nothing when the issue had not
			' been resolved.
			PropertyModified("ResolvedDate", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property ResolvedDate_Label As String
		Get
			Dim Value As String = ""
			If UserGetLabelDsc("ResolvedDate", Value) Then Return Value
			' The caption defaults to Resolved Date.
			Return XperiosLanguage.GetLanguageString("ResolvedDate", "Resolved Date")
		End Get 
	End Property

	''' <summary>
	''' CheckBox Property, Magic Checkbox Field
	''' </summary>
	Public Property ResolvedDate_IsChecked As Boolean
		Get
			' The checkbox shows True whenever a resolved date is present.
			Return ResolvedDate.HasValue
		End Get
		Set(value As Boolean)
			Dim OriginalValue As Boolean
			' The previous checked state is recorded for PropertyModified before the date is
			' changed.
			OriginalValue = ResolvedDate.HasValue
			Select Case value
				Case True
					' Ticking the box stamps today's date, with the time cut off by .Date, through
					' the ResolvedDate setter, so the model, the collection and this view model
					' are all flagged as modified. Unticking clears the date to Nothing.
					ResolvedDate = DateTime.Now.Date
				Case False
					ResolvedDate = Nothing
			End Select
			' The checkbox and visibility notifications are raised here, on top of those the
			' ResolvedDate setter already raised for the value itself.
			RaisePropertyChanged("ResolvedDate_IsChecked")
			RaisePropertyChanged("ResolvedDate_Visible")

			PropertyModified("ResolvedDate_IsChecked", OriginalValue, True)
		End Set
	End Property
	Public ReadOnly Property ResolvedDate_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ResolvedDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserForceToVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.XMLandUser
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							' An unresolved issue hides the date in Browse mode; Edit, Filter and
							' other modes show the field so a date can be entered.
							If Not ResolvedDate.HasValue Then Return False
							Return True
						Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
						Case TortenixCoreEnums.ViewModeEnum.Filter : Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ResolvedDate_ToolTip As String
		Get
			Dim Value As String
			Value = UserDefinedToolTip("ResolvedDate")
			' The fallback prompt is Enter ResolvedDate.
			If Value = Nothing Or Value = "" Then Value = "Enter ResolvedDate"
			Return Value
		End Get
	End Property

	''' <summary>
	''' The Updateable View Model that contains this List or Grid
	''' </summary>
	Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
		Get
			' This returns Nothing when the item has no ParentCollection; otherwise the collection
			' supplies the updateable view model that contains the list.
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentUpdateableViewModel
		End Get
	End Property

	''' <summary>
	''' The View Model that owns this collection (some other class implements
	''' this class as its collection class)
	''' </summary>
	Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
		Get
			' Like ParentUpdateableViewModel, this returns Nothing without a ParentCollection and
			' otherwise defers to the collection for the owning container view model.
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property

End Class
