' Presents one note-of-interest record to bound UI, reading every field from the model held in the
' inherited LKBaseModel slot. Each field follows the same pattern: a value getter returns a
' placeholder in the designer or when no model is held, a _Label getter prefers a user-defined
' label over a language-table default, and a _Visible getter turns the user visibility setting
' into a Boolean. Date and XML fields also get a _Formatted getter, which prefers a user-supplied
' value over a built-in format. EnsureItemLoadedAsync fills the model from the server through
' NoteOfInterestProxy. Until it succeeds, every field returns its placeholder.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKNoteOfInterestViewModel
	Inherits LKBaseViewModel
	Implements ILKNoteOfInterestViewModel

#Region "Construction"

#End Region

#Region "Model"

	''' <summary>
	''' The model is stored in the base class's LKBaseModel, so ID, DateOfInterest and the other
	''' field getters all read through this property. The setter raises change notification only
	''' under this property's own name, not under any of the derived field, label or visibility
	''' names.
	''' </summary>
	Public Property LKNoteOfInterestModel As LKNoteOfInterestModel Implements ILKNoteOfInterestViewModel.LKNoteOfInterestModel
		Get
			Return Me.LKBaseModel
		End Get
		Set(value As LKNoteOfInterestModel)
			Me.LKBaseModel = value
			Me.RaisePropertyChanged("LKNoteOfInterestModel")
		End Set
	End Property

	''' <summary>
	''' Returns a parsed placeholder Guid in the designer or when no model is held; otherwise it
	''' returns the model's own ID.
	''' </summary>
	Public Overrides ReadOnly Property [ID] As Guid
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKNoteOfInterestModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKNoteOfInterestModel.ID
			End If
		End Get
	End Property

#End Region

#Region "Simple Properties"

#Region "NoteOfInterest"

	Public ReadOnly Property NoteOfInterest_Label As String
		Get
			Dim Result As String = ""
			' UserGetLabelDsc returns True when it has written a user-defined label into Result by
			' reference. Only when it returns False is the language string looked up, using the
			' field name as the key and the English text as the fallback.
			If Me.UserGetLabelDsc("NoteOfInterest", Result) = False Then
				Result = XperiosLanguage.GetLanguageString("NoteOfInterest", "Note Of Interest")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property NoteOfInterest_Visible As Boolean
		Get
			Dim Result As Boolean = False
			' Hide gives False, while Show and Notspecified both give True. Any other enum value
			' falls to Case Else and hides the field.
			Select Case Me.UserCodeCheckVisibility("NoteOfInterest")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Result = True
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

#End Region

#Region "NoteOfInterestArea"

	Public ReadOnly Property NoteOfInterestArea As Guid Implements ILKNoteOfInterestViewModel.NoteOfInterestArea
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKNoteOfInterestModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKNoteOfInterestModel.NoteOfInterestArea
			End If
		End Get
	End Property

	Public ReadOnly Property NoteOfInterestArea_Label As String
		Get
			Dim Result As String = ""
			If Me.UserGetLabelDsc("NoteOfInterestArea", Result) = False Then
				Result = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property NoteOfInterestArea_Visible As Boolean
		Get
			Dim Result As Boolean = False
			Select Case Me.UserCodeCheckVisibility("NoteOfInterestArea")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Result = True
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

#End Region

#Region "DateOfInterest"

	Public ReadOnly Property DateOfInterest As DateTime Implements ILKNoteOfInterestViewModel.DateOfInterest
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKNoteOfInterestModel Is Nothing Then
				' The string literal is converted to DateTime by Visual Basic's implicit
				' conversion, so the designer and the no-model case show a sample date instead of
				' an empty one.
				Return "01-Jan-2000"
			Else
				Return Me.LKNoteOfInterestModel.DateOfInterest
			End If
		End Get
	End Property

	Public ReadOnly Property DateOfInterest_Formatted As String
		Get
			Dim Result As String = ""
			' A user-supplied formatted value wins. Otherwise the date is written as two-digit
			' day, abbreviated month name and two-digit year in the current UI culture, so the
			' month name follows the user's language.
			If Me.UserGetFormattedValue("DateOfInterest", Result) = False Then
				Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateOfInterest)
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property DateOfInterest_Label As String
		Get
			Dim Result As String = ""
			If Me.UserGetLabelDsc("DateOfInterest", Result) = False Then
				Result = XperiosLanguage.GetLanguageString("DateOfInterest", "Date Of Interest")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property DateOfInterest_Visible As Boolean
		Get
			Dim Result As Boolean = False
			Select Case Me.UserCodeCheckVisibility("DateOfInterest")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Under Notspecified, a DateOfInterest equal to DateTime.MinValue, the default
					' for an unassigned DateTime, is treated as unset and hidden. Any other value,
					' including the design-time sample, is shown.
					If Me.DateOfInterest = DateTime.MinValue Then
						Result = False
					Else
						Result = True
					End If
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

#End Region

#Region "ContactID"

	Public ReadOnly Property ContactID As Guid Implements ILKNoteOfInterestViewModel.ContactID
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKNoteOfInterestModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKNoteOfInterestModel.ContactID
			End If
		End Get
	End Property

	Public ReadOnly Property ContactID_Label As String
		Get
			Dim Result As String = ""
			If Me.UserGetLabelDsc("ContactID", Result) = False Then
				Result = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ContactID_Visible As Boolean
		Get
			Dim Result As Boolean = False
			Select Case Me.UserCodeCheckVisibility("ContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Result = True
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

#End Region

#Region "TortenixFormXML"

	Public ReadOnly Property TortenixFormXML As String Implements ILKNoteOfInterestViewModel.TortenixFormXML
		Get
			' Unlike the other fields, the placeholder here is text rather than a date or Guid, so
			' TortenixFormXML_Formatted passes it to FormatXMLContent like real content.
			If Bootstrapper.IsDesignMode OrElse Me.LKNoteOfInterestModel Is Nothing Then
				' Sample text for the designer and for the no-model case. It is non-empty, so
				' TortenixFormXML_Visible is True under Notspecified.
				Return "(TortenixFormXML Value)"
			Else
				Return Me.LKNoteOfInterestModel.TortenixFormXML
			End If
		End Get
	End Property

	Public ReadOnly Property TortenixFormXML_Formatted As String
		Get
			Dim Result As String = ""
			If Me.UserGetFormattedValue("TortenixFormXML", Result) = False Then
				' With no user-formatted value, the raw XML text is passed to
				' CoreFunctions.FormatXMLContent for display.
				Result = CoreFunctions.FormatXMLContent(Me.TortenixFormXML)
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property TortenixFormXML_Label As String
		Get
			Dim Result As String = ""
			If Me.UserGetLabelDsc("TortenixFormXML", Result) = False Then
				Result = XperiosLanguage.GetLanguageString("TortenixFormXML", "Tortenix Form XML")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property TortenixFormXML_Visible As Boolean
		Get
			Dim Result As Boolean = False
			Select Case Me.UserCodeCheckVisibility("TortenixFormXML")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Visual Basic's string equality treats Nothing as equal to "", so both a
					' missing and an empty XML value are hidden under Notspecified.
					If Me.TortenixFormXML = "" Then
						Result = False
					Else
						Result = True
					End If
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

#End Region

#Region "LastAcknowledged"

	Public ReadOnly Property LastAcknowledged As DateTime? Implements ILKNoteOfInterestViewModel.LastAcknowledged
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKNoteOfInterestModel Is Nothing Then
				' The sample date is wrapped in the nullable return type, so in the designer
				' HasValue is True. As a result LastAcknowledged_Formatted shows a date and
				' LastAcknowledged_Visible is True under Notspecified.
				Return "01-Jan-2000"
			Else
				If Me.LKNoteOfInterestModel IsNot Nothing Then
					' A model value with no date falls through to Return Nothing, so an unset
					' acknowledgement stays null rather than becoming a default DateTime.
					If Me.LKNoteOfInterestModel.LastAcknowledged.HasValue Then Return Me.LKNoteOfInterestModel.LastAcknowledged
				End If
				Return Nothing
			End If
		End Get
	End Property

	Public ReadOnly Property LastAcknowledged_Formatted As String
		Get
			Dim Result As String = ""
			If Me.UserGetFormattedValue("LastAcknowledged", Result) = False Then
				' Boxing a nullable that has a value boxes the underlying DateTime, so the
				' dd-MMM-yy specifier applies. When there is no value, Result keeps its empty
				' string.
				If Me.LastAcknowledged.HasValue Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LastAcknowledged)
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property LastAcknowledged_Label As String
		Get
			Dim Result As String = ""
			If Me.UserGetLabelDsc("LastAcknowledged", Result) = False Then
				Result = XperiosLanguage.GetLanguageString("LastAcknowledged", "Last Acknowledged")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property LastAcknowledged_Visible As Boolean
		Get
			Dim Result As Boolean = False
			Select Case Me.UserCodeCheckVisibility("LastAcknowledged")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Under Notspecified, visibility follows HasValue alone: a null date hides the
					' field, any date shows it.
					If Me.LastAcknowledged.HasValue = False Then
						Result = False
					Else
						Result = True
					End If
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

#End Region

#Region "NextAcknowledgmentDue"

	Public ReadOnly Property NextAcknowledgmentDue As DateTime? Implements ILKNoteOfInterestViewModel.NextAcknowledgmentDue
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKNoteOfInterestModel Is Nothing Then
				' Same placeholder and null handling as LastAcknowledged: a sample date in the
				' designer or with no model, otherwise the model's value or Nothing.
				Return "01-Jan-2000"
			Else
				If Me.LKNoteOfInterestModel IsNot Nothing Then
					If Me.LKNoteOfInterestModel.NextAcknowledgmentDue.HasValue Then Return Me.LKNoteOfInterestModel.NextAcknowledgmentDue
				End If
				Return Nothing
			End If
		End Get
	End Property

	Public ReadOnly Property NextAcknowledgmentDue_Formatted As String
		Get
			Dim Result As String = ""
			If Me.UserGetFormattedValue("NextAcknowledgmentDue", Result) = False Then
				' Empty when no due date is set. Otherwise formatted the same way as the other
				' dates.
				If Me.NextAcknowledgmentDue.HasValue Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.NextAcknowledgmentDue)
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property NextAcknowledgmentDue_Label As String
		Get
			Dim Result As String = ""
			If Me.UserGetLabelDsc("NextAcknowledgmentDue", Result) = False Then
				Result = XperiosLanguage.GetLanguageString("NextAcknowledgmentDue", "Next Acknowledgment Due")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property NextAcknowledgmentDue_Visible As Boolean
		Get
			Dim Result As Boolean = False
			Select Case Me.UserCodeCheckVisibility("NextAcknowledgmentDue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Under Notspecified, a missing due date hides the field.
					If Me.NextAcknowledgmentDue.HasValue = False Then
						Result = False
					Else
						Result = True
					End If
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

#End Region

#Region "Closed"

	Public ReadOnly Property Closed As DateTime? Implements ILKNoteOfInterestViewModel.Closed
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKNoteOfInterestModel Is Nothing Then
				' Follows the LastAcknowledged pattern: a sample date when there is no model,
				' otherwise the model's nullable date passed through.
				Return "01-Jan-2000"
			Else
				If Me.LKNoteOfInterestModel IsNot Nothing Then
					If Me.LKNoteOfInterestModel.Closed.HasValue Then Return Me.LKNoteOfInterestModel.Closed
				End If
				Return Nothing
			End If
		End Get
	End Property

	Public ReadOnly Property Closed_Formatted As String
		Get
			Dim Result As String = ""
			If Me.UserGetFormattedValue("Closed", Result) = False Then
				' An open record, with no Closed date, formats as an empty string.
				If Me.Closed.HasValue Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Closed)
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property Closed_Label As String
		Get
			Dim Result As String = ""
			If Me.UserGetLabelDsc("Closed", Result) = False Then
				Result = XperiosLanguage.GetLanguageString("Closed", "Closed")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property Closed_Visible As Boolean
		Get
			Dim Result As Boolean = False
			Select Case Me.UserCodeCheckVisibility("Closed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Under Notspecified, the Closed field appears only once a closing date
					' exists.
					If Me.Closed.HasValue = False Then
						Result = False
					Else
						Result = True
					End If
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

#End Region

#End Region

#Region "Composite Properties"

	Public Overrides ReadOnly Property DisplayName As String
		Get
			' Computed by GetDisplayName on every read, with no caching in this class.
			Return GetDisplayName()
		End Get
	End Property

#End Region

#Region "Common Functions"

	''' <summary>
	''' Loads the record only when no model is held. If one is already present, the ID argument is
	''' ignored and no server call is made, even if the held model has a different ID. Repeated
	''' calls after a success therefore cost nothing.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		If Me.LKNoteOfInterestModel Is Nothing Then
			Dim Reply As ServerLKModelReplyContext(Of LKNoteOfInterestModel) = Await New NoteOfInterestProxy().NoteOfInterestLookupItemAsync(ID)
			' On failure the method returns the converted server reply before assigning anything,
			' so the model stays Nothing and the field getters keep returning placeholders.
			If Not Reply.Success Then Return Reply.ToServerReplyContext()
			' Assigning through the property, not through LKBaseModel directly, raises the
			' LKNoteOfInterestModel change notification, so bindings on the model refresh once it
			' arrives.
			Me.LKNoteOfInterestModel = Reply.Model
		End If
		' Both the already-loaded path and the successful-load path end here with a newly
		' constructed ServerReplyContext.
		Return New ServerReplyContext
	End Function

#End Region


End Class
