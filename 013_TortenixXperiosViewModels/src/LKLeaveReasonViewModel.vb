' Presents one leave-reason record to a view as read-only values, and pairs each value with a
' display label and a visibility flag. The record itself sits in the inherited LKBaseModel slot.
' EnsureItemLoadedAsync fetches it once through LeaveReasonProxy and stores it with the
' LKLeaveReasonModel setter. Each value getter returns a placeholder in design mode or while no
' record is loaded. Labels try a user-defined text first and otherwise fall back to a localized
' string with an English default. Visibility maps the user's setting for the field name onto a
' Boolean.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#Region "LeaveReasonViewModel"
Public Class LKLeaveReasonViewModel
	Inherits LKBaseViewModel
	Implements ILKLeaveReasonViewModel

	Public Sub New()

	End Sub

	''' <summary>
	''' Storage is the inherited LKBaseModel, so this property and any base-class code that reads
	''' LKBaseModel share one instance. The getter narrows that instance to LKLeaveReasonModel.
	''' </summary>
	Public Property LKLeaveReasonModel As LKLeaveReasonModel Implements ILKLeaveReasonViewModel.LKLeaveReasonModel
		Get
			Return LKBaseModel
		End Get
		Set(value As LKLeaveReasonModel)
			LKBaseModel = value
			' This setter raises only this property's name. The derived getters below read through
			' to whichever record is current at the moment they are asked.
			RaisePropertyChanged("LKLeaveReasonModel")
		End Set
	End Property

       Public Overrides ReadOnly Property ID As Guid
           Get
               ' Callers get Guid.Empty both inside a designer and before any record has been
               ' loaded.
               If (IsDesignMode OrElse LKLeaveReasonModel Is Nothing) Then Return Guid.Empty
               Return LKLeaveReasonModel.ID
           End Get
       End Property


       Public ReadOnly Property LeaveReason_Label As String
		Get
			Dim retval As String = ""
			' If the user-level lookup succeeds, retval is returned as it stands after the call.
			' Otherwise the language key supplies the text, and the literal is used as its
			' default.
			If UserGetLabelDsc("LeaveReason", retval) = False Then
				retval = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
			End If
			Return retval
		End Get
	End Property

	Public ReadOnly Property LeaveReason_Visible As Boolean
		Get
			' Hide gives False, and Show or Notspecified gives True, so a field with no user rule
			' is shown. Any other enum value hides the field.
			Select Case UserCodeCheckVisibility("LeaveReason")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

       Public ReadOnly Property LeaveReasonDsc As String Implements ILKLeaveReasonViewModel.LeaveReasonDsc
           Get
               ' The bracketed placeholder gives a designer visible sample text. It is also
               ' returned when no record is loaded, so callers cannot tell it apart from real
               ' data.
               If (IsDesignMode OrElse LKLeaveReasonModel Is Nothing) Then Return "(LeaveReasonDsc Value)"
               Return LKLeaveReasonModel.LeaveReasonDsc
           End Get
       End Property

	Public ReadOnly Property LeaveReasonDsc_Label As String
		Get
			Dim retval As String = ""
			If UserGetLabelDsc("LeaveReasonDsc", retval) = False Then
				' This uses its own language key "LeaveReasonDsc" but the same English default as
				' LeaveReason_Label, so both labels read "Leave Reason" unless a translation
				' differs.
				retval = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
			End If
			Return retval
		End Get
	End Property

	Public ReadOnly Property LeaveReasonDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeaveReasonDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				' Only this field looks at its own value when no rule is set. For example, a
				' loaded record whose description is "" gives False. VB string equality also
				' treats Nothing as "", so a Nothing description hides the field too. With no
				' record loaded, the placeholder text is not empty, so the field stays visible.
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If LeaveReasonDsc = "" Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property

       Public ReadOnly Property ApplyToTuition As Boolean Implements ILKLeaveReasonViewModel.ApplyToTuition
           Get
               ' The False fallback looks the same as a record whose flag is really False, so test
               ' for a loaded record before relying on it.
               If (IsDesignMode OrElse LKLeaveReasonModel Is Nothing) Then Return False
               Return LKLeaveReasonModel.ApplyToTuition
           End Get
       End Property

       Public ReadOnly Property ApplyToTuition_Label As String
		Get
			Dim retval As String = ""
			If UserGetLabelDsc("ApplyToTuition", retval) = False Then
				retval = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
			End If
			Return retval
		End Get
	End Property

	Public ReadOnly Property ApplyToTuition_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplyToTuition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

       Public ReadOnly Property ApplyToGroupMemberships As Boolean Implements ILKLeaveReasonViewModel.ApplyToGroupMemberships
           Get
               ' Same fallback as the other ApplyTo flags: no record, or design mode, reads as
               ' False.
               If (IsDesignMode OrElse LKLeaveReasonModel Is Nothing) Then Return False
               Return LKLeaveReasonModel.ApplyToGroupMemberships
           End Get
       End Property

       Public ReadOnly Property ApplyToGroupMemberships_Label As String
		Get
			Dim retval As String = ""
			If UserGetLabelDsc("ApplyToGroupMemberships", retval) = False Then
				retval = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
			End If
			Return retval
		End Get
	End Property

	Public ReadOnly Property ApplyToGroupMemberships_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplyToGroupMemberships")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

       Public ReadOnly Property ApplyToHires As Boolean Implements ILKLeaveReasonViewModel.ApplyToHires
           Get
               ' Reads straight through to the current record. Nothing is cached, so a newly
               ' assigned record is reflected on the next read.
               If (IsDesignMode OrElse LKLeaveReasonModel Is Nothing) Then Return False
               Return LKLeaveReasonModel.ApplyToHires
           End Get
       End Property

       Public ReadOnly Property ApplyToHires_Label As String
		Get
			Dim retval As String = ""
			If UserGetLabelDsc("ApplyToHires", retval) = False Then
				retval = XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
			End If
			Return retval
		End Get
	End Property

	Public ReadOnly Property ApplyToHires_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplyToHires")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property


       Public ReadOnly Property ApplyToEvents As Boolean Implements ILKLeaveReasonViewModel.ApplyToEvents
           Get
               ' Returns False before loading, like the other ApplyTo getters.
               If (IsDesignMode OrElse LKLeaveReasonModel Is Nothing) Then Return False
               Return LKLeaveReasonModel.ApplyToEvents
           End Get
       End Property

       Public ReadOnly Property ApplyToEvents_Label As String
		Get
			Dim retval As String = ""
			If UserGetLabelDsc("ApplyToEvents", retval) = False Then
				retval = XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
			End If
			Return retval
		End Get
	End Property

	Public ReadOnly Property ApplyToEvents_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplyToEvents")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

       Public ReadOnly Property ApplyToAuditions As Boolean Implements ILKLeaveReasonViewModel.ApplyToAuditions
           Get
               ' The value comes from the loaded record. Design mode and a missing record both
               ' give False.
               If (IsDesignMode OrElse LKLeaveReasonModel Is Nothing) Then Return False
               Return LKLeaveReasonModel.ApplyToAuditions
           End Get
       End Property

       Public ReadOnly Property ApplyToAuditions_Label As String
		Get
			Dim retval As String = ""
			If UserGetLabelDsc("ApplyToAuditions", retval) = False Then
				retval = XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
			End If
			Return retval
		End Get
	End Property

	Public ReadOnly Property ApplyToAuditions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplyToAuditions")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

       Public ReadOnly Property ApplyToExams As Boolean Implements ILKLeaveReasonViewModel.ApplyToExams
           Get
               ' The same read-through-with-False-fallback pattern as the other flags.
               If (IsDesignMode OrElse LKLeaveReasonModel Is Nothing) Then Return False
               Return LKLeaveReasonModel.ApplyToExams
           End Get
       End Property

       Public ReadOnly Property ApplyToExams_Label As String
		Get
			Dim retval As String = ""
			If UserGetLabelDsc("ApplyToExams", retval) = False Then
				retval = XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
			End If
			Return retval
		End Get
	End Property

	Public ReadOnly Property ApplyToExams_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplyToExams")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

       Public ReadOnly Property ApplyToStudies As Boolean Implements ILKLeaveReasonViewModel.ApplyToStudies
           Get
               ' The last of the ApplyTo flags, and it follows the same pattern: design mode or no
               ' record gives False.
               If (IsDesignMode OrElse LKLeaveReasonModel Is Nothing) Then Return False
               Return LKLeaveReasonModel.ApplyToStudies
           End Get
       End Property

       Public ReadOnly Property ApplyToStudies_Label As String
		Get
			Dim retval As String = ""
			If UserGetLabelDsc("ApplyToStudies", retval) = False Then
				retval = XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
			End If
			Return retval
		End Get
	End Property

	Public ReadOnly Property ApplyToStudies_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplyToStudies")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Overrides the base Archive so that base-class code sees the record's flag. Design mode and a
	''' missing record both read as not archived.
	''' </summary>
	Public Overrides ReadOnly Property Archive As Boolean
		Get
			If (IsDesignMode OrElse LKLeaveReasonModel Is Nothing) Then Return False
			Return LKLeaveReasonModel.Archive
		End Get
	End Property

	Public ReadOnly Property Archive_Label As String
		Get
			Dim retval As String = ""
			If UserGetLabelDsc("Archive", retval) = False Then
				retval = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return retval
		End Get
	End Property

	Public ReadOnly Property Archive_Visible As Boolean
		Get
			' Archive follows the default rule: with no user setting it is visible.
			Select Case UserCodeCheckVisibility("Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName As String
		Get
			' A non-empty result from the base GetDisplayName wins. Only an empty one (or Nothing,
			' which VB compares equal to "") falls back to the description.
			Dim retval As String = GetDisplayName()
			' With no record loaded, this fallback yields the "(LeaveReasonDsc Value)" placeholder
			' rather than an empty name.
			If retval = "" Then retval = LeaveReasonDsc
			Return retval
		End Get
	End Property

	''' <summary>
	''' Loads the record for ID only when none is held yet. An already-set record short-circuits the
	''' call whatever ID is passed, and it is not compared with or replaced by the requested one.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		If LKLeaveReasonModel IsNot Nothing Then Return New ServerReplyContext
		Dim lp As New LeaveReasonProxy
		' The proxy call is the only server round trip here. Its context carries both the outcome
		' and the fetched model.
		Dim mdlctx = Await lp.LeaveReasonLookupItemAsync(ID)
		' On failure the proxy's reply is converted and handed back. The record stays Nothing, so
		' a later call will try the lookup again.
		If mdlctx.Success = False Then Return mdlctx.ToServerReplyContext()
		' Assigning through the property stores the record in LKBaseModel and raises the change
		' notification, so bound views re-read LKLeaveReasonModel.
		LKLeaveReasonModel = mdlctx.Model
		' Success and the already-loaded short-circuit both return a new, default
		' ServerReplyContext, so callers cannot tell them apart from the reply.
		Return New ServerReplyContext
	End Function

End Class

#End Region
