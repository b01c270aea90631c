' Presents one error-log record to the UI as read-only bindable values that each read a field of
' the wrapped LKErrorLogModel, which is held in the base class's LKBaseModel slot. Every field has
' a _Label property and a _Visible property. The label asks the user-customisation hook
' UserGetLabelDsc first and falls back to a language-string lookup with an English default. The
' visibility property turns the UserCodeCheckVisibility result into a Boolean. In design mode, or
' before a model is set, the value getters return placeholder text instead of reading the model.
' EnsureItemLoadedAsync fills the model through the proxy on first use, and Index finds this entry
' in its parent collection.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class LKErrorLogViewModel
	Inherits LKBaseViewModel
	Implements ILKErrorLogViewModel

#Region "Constructor"

	''' <summary>
	''' Does nothing, so the instance starts without a model; the LKErrorLogModel setter or
	''' EnsureItemLoadedAsync supplies one later.
	''' </summary>
	Public Sub New()
	End Sub

#End Region 'Constructor

#Region "Structural Properties"

	''' <summary>
	''' Typed view of the base class's LKBaseModel with no field of its own, so assigning either one
	''' changes what the other returns.
	''' </summary>
	Public Property LKErrorLogModel As LKErrorLogModel Implements ILKErrorLogViewModel.LKErrorLogModel
		Get
			Return LKBaseModel
		End Get
		Set(value As LKErrorLogModel)
			LKBaseModel = value
			' Passes only this property's name, so the setter itself names none of the dependent
			' properties such as Message, DisplayName or the _Visible flags.
			RaisePropertyChanged("LKErrorLogModel")
		End Set
	End Property

	Public Overrides ReadOnly Property ID As Guid
		Get
			' Returns a fixed Guid rather than reading the model in design mode or when no model
			' is set, so callers get a value without a null check.
			Return If(Bootstrapper.IsDesignMode OrElse LKErrorLogModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKErrorLogModel.ID)
		End Get
	End Property

#End Region 'Structural Properties

#Region "Navigation Properties"

#End Region 'Navigation Properties

#Region "Shadow Properties"

#Region "ErrorLog"

	''' <summary>
	''' Has no matching value property, so its key is the literal "ErrorLog" rather than a NameOf
	''' expression.
	''' </summary>
	Public ReadOnly Property ErrorLog_Label As String
		Get
			Dim label As String = ""
			' A False result means the user hook supplied no label, and the language lookup then
			' gives the text, with "Error Log" as its default.
			If UserGetLabelDsc("ErrorLog", label) = False Then
				label = XperiosLanguage.GetLanguageString("ErrorLog", "Error Log")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ErrorLog_Visible As Boolean
		Get
			' Hide gives False, while Show and Notspecified both give True; no emptiness test is
			' made because there is no value to test. Any other enum value gives False.
			Select Case UserCodeCheckVisibility("ErrorLog")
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

#End Region 'ErrorLog

#Region "ErrorLogDsc"

	Public ReadOnly Property ErrorLogDsc As String Implements ILKErrorLogViewModel.ErrorLogDsc
		Get
			' In design mode this shows "(ErrorLogDsc Value)", so designers see a non-empty field
			' and the Notspecified visibility rule keeps it visible.
			Return If(Bootstrapper.IsDesignMode OrElse LKErrorLogModel Is Nothing, "(ErrorLogDsc Value)", LKErrorLogModel.ErrorLogDsc)
		End Get
	End Property

	Public ReadOnly Property ErrorLogDsc_Label As String
		Get
			Dim label As String = ""
			' NameOf ties the lookup key to the property name, so renaming the property also
			' changes the key that user labels and language strings are stored under.
			If UserGetLabelDsc(NameOf(ErrorLogDsc), label) = False Then
				label = XperiosLanguage.GetLanguageString(NameOf(ErrorLogDsc), "Error Log")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ErrorLogDsc_Visible As Boolean
		Get
			' Only Show forces display; Notspecified defers to the content, and Hide or any other
			' value hides the field.
			Select Case UserCodeCheckVisibility(NameOf(ErrorLogDsc))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' In VB a string equals "" when it is Nothing as well as when it is empty, so
					' a missing value also hides the field.
					If ErrorLogDsc = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region 'ErrorLogDsc

#Region "Message"

	Public ReadOnly Property Message As String Implements ILKErrorLogViewModel.Message
		Get
			' Reads straight through to the model with no conversion, so a Nothing message stays
			' Nothing here.
			Return If(Bootstrapper.IsDesignMode OrElse LKErrorLogModel Is Nothing, "(Message Value)", LKErrorLogModel.Message)
		End Get
	End Property

	Public ReadOnly Property Message_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(Message), label) = False Then
				label = XperiosLanguage.GetLanguageString(NameOf(Message), "Message")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Message_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Message))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Same content rule as the other text fields: unspecified visibility shows
					' Message only when it has text.
					If Message = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region 'Message

#Region "StaceTrace"

	Public ReadOnly Property StaceTrace As String Implements ILKErrorLogViewModel.StaceTrace
		Get
			' The StaceTrace spelling is shared with the model and the interface, so the NameOf
			' keys below are also "StaceTrace".
			Return If(Bootstrapper.IsDesignMode OrElse LKErrorLogModel Is Nothing, "(StaceTrace Value)", LKErrorLogModel.StaceTrace)
		End Get
	End Property

	Public ReadOnly Property StaceTrace_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(StaceTrace), label) = False Then
				' The fallback text "Stace Trace" keeps the property's spelling.
				label = XperiosLanguage.GetLanguageString(NameOf(StaceTrace), "Stace Trace")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property StaceTrace_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(StaceTrace))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A Nothing or empty trace hides the field unless Show is given explicitly.
					If StaceTrace = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region 'StaceTrace

#Region "MethodName"

	Public ReadOnly Property MethodName As String Implements ILKErrorLogViewModel.MethodName
		Get
			' Placeholder in design mode, otherwise the model's value unchanged.
			Return If(Bootstrapper.IsDesignMode OrElse LKErrorLogModel Is Nothing, "(MethodName Value)", LKErrorLogModel.MethodName)
		End Get
	End Property

	Public ReadOnly Property MethodName_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(MethodName), label) = False Then
				label = XperiosLanguage.GetLanguageString(NameOf(MethodName), "Method Name")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property MethodName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(MethodName))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified when MethodName is Nothing or empty.
					If MethodName = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region 'MethodName

#Region "AdditionalInformation"

	Public ReadOnly Property AdditionalInformation As String Implements ILKErrorLogViewModel.AdditionalInformation
		Get
			' Placeholder in design mode, otherwise the model's value unchanged.
			Return If(Bootstrapper.IsDesignMode OrElse LKErrorLogModel Is Nothing, "(AdditionalInformation Value)", LKErrorLogModel.AdditionalInformation)
		End Get
	End Property

	Public ReadOnly Property AdditionalInformation_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(AdditionalInformation), label) = False Then
				label = XperiosLanguage.GetLanguageString(NameOf(AdditionalInformation), "Additional Information")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property AdditionalInformation_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(AdditionalInformation))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified when AdditionalInformation is Nothing or empty.
					If AdditionalInformation = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region 'AdditionalInformation

#Region "DateTimeStamp"

	Public ReadOnly Property DateTimeStamp As Date Implements ILKErrorLogViewModel.DateTimeStamp
		Get
			' The placeholder date is built from a string by CDate rather than read from the
			' model.
			Return If(Bootstrapper.IsDesignMode OrElse LKErrorLogModel Is Nothing, CDate("01-Jan-2000"), LKErrorLogModel.DateTimeStamp)
		End Get
	End Property

	Public ReadOnly Property DateTimeStamp_Formatted As String
		Get
			Dim fmtstring = ""
			' A user-supplied format wins; only when the hook returns False is the built-in
			' pattern applied.
			If UserGetFormattedValue(NameOf(DateTimeStamp), fmtstring) = False Then
				' Formats with the UI culture, not the formatting culture, giving a two-digit day,
				' the abbreviated month name and a two-digit year; the time of day is dropped.
				fmtstring = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", DateTimeStamp)
			End If
			Return fmtstring
		End Get
	End Property

	Public ReadOnly Property DateTimeStamp_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(DateTimeStamp), label) = False Then
				label = XperiosLanguage.GetLanguageString(NameOf(DateTimeStamp), "Date Time Stamp")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property DateTimeStamp_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(DateTimeStamp))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' DateTime.MinValue is the default of an unset Date, so a stamp the model
					' never filled is hidden while the design-mode placeholder stays visible.
					If DateTimeStamp = DateTime.MinValue Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region 'DateTimeStamp

#Region "ZendevioID"

	Public ReadOnly Property ZendevioID As Guid? Implements ILKErrorLogViewModel.ZendevioID
		Get
			' Outside design mode and with a model present, the model's nullable value is passed
			' through, and Nothing stays Nothing. The design-mode value is a non-Nothing Guid, so
			' the field shows there.
			Return If(Bootstrapper.IsDesignMode OrElse LKErrorLogModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(LKErrorLogModel Is Nothing, Nothing, If(LKErrorLogModel.ZendevioID IsNot Nothing, LKErrorLogModel.ZendevioID, Nothing)))
		End Get
	End Property

	Public ReadOnly Property ZendevioID_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ZendevioID), label) = False Then
				label = XperiosLanguage.GetLanguageString(NameOf(ZendevioID), "Zendevio ID")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ZendevioID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ZendevioID))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' The Nullable Guid is tested against Nothing rather than an empty string.
					If ZendevioID Is Nothing Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region 'ZendevioID

#Region "Archive"

	Public Overrides ReadOnly Property Archive As Boolean
		Get
			' Overrides the base Archive flag and reports False when there is no model.
			Return If(Bootstrapper.IsDesignMode OrElse LKErrorLogModel Is Nothing, False, LKErrorLogModel.Archive)
		End Get
	End Property


	Public ReadOnly Property Archive_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(Archive), label) = False Then
				label = XperiosLanguage.GetLanguageString(NameOf(Archive), "Archive")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Archive))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A Boolean has no empty state, so unspecified visibility always shows
					' Archive, even when it is False.
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region 'Archive

#Region "FirstName"

	Public ReadOnly Property FirstName As String Implements ILKErrorLogViewModel.FirstName
		Get
			' Placeholder in design mode, otherwise the model's value unchanged.
			Return If(Bootstrapper.IsDesignMode OrElse LKErrorLogModel Is Nothing, "(FirstName Value)", LKErrorLogModel.FirstName)
		End Get
	End Property

	Public ReadOnly Property FirstName_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(FirstName), label) = False Then
				label = XperiosLanguage.GetLanguageString(NameOf(FirstName), "First Name")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(FirstName))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified when FirstName is Nothing or empty.
					If FirstName = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region 'FirstName

#Region "LastName"

	Public ReadOnly Property LastName As String Implements ILKErrorLogViewModel.LastName
		Get
			' Placeholder in design mode, otherwise the model's value unchanged.
			Return If(Bootstrapper.IsDesignMode OrElse LKErrorLogModel Is Nothing, "(LastName Value)", LKErrorLogModel.LastName)
		End Get
	End Property

	Public ReadOnly Property LastName_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(LastName), label) = False Then
				label = XperiosLanguage.GetLanguageString(NameOf(LastName), "Last Name")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(LastName))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified when LastName is Nothing or empty.
					If LastName = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region 'LastName
#End Region 'Shadow Properties

#Region "Methods"

#Region "Public"

	Public Overrides ReadOnly Property DisplayName As String
		Get
			' The base GetDisplayName result takes priority; its Nothing or empty result falls
			' through to ErrorLogDsc, which is "(ErrorLogDsc Value)" in design mode.
			Dim result = GetDisplayName()
			If result = "" Then
				result = ErrorLogDsc
			End If
			Return result
		End Get
	End Property

#End Region 'Public

#End Region 'Methods

#Region "UserFullName"

	Public ReadOnly Property UserFullName As String
		Get
			' VB's & treats Nothing as empty, so missing names give a lone space, and design mode
			' gives "(FirstName Value) (LastName Value)".
			Return FirstName & " " & LastName
		End Get
	End Property

#End Region 'UserFullName
#Region "Lookup Helper Methods"

	''' <summary>
	''' Loads only when no model is set; if one is already present, the ID argument is ignored even
	''' when it differs from the current record.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		If Me.LKErrorLogModel Is Nothing Then
			' Creates a new proxy for each load; nothing is cached between calls.
			Dim work As New ErrorLogProxy()
			Dim result = Await work.ErrorLogLookupItemAsync(ID)
			' On failure the model stays Nothing and the proxy's reply is converted and returned,
			' so a later call will try the lookup again.
			If result.Success = False Then
				Return result.ToServerReplyContext()
			End If
			' Assigning through the property raises its change notification for bound views.
			Me.LKErrorLogModel = result.Model
		End If
		' Both the already-loaded path and a successful lookup end here with a newly constructed
		' reply.
		Return New ServerReplyContext
	End Function

#End Region 'Lookup Helper Methods
	''' <summary>
	''' The entry's position in its collection's list, or -1 when it stands in none.
	''' </summary>
	Public ReadOnly Property Index As Integer
		Get
			' TryCast yields Nothing when there is no parent or the parent is another collection
			' type, so both cases fall to -1 on the next line.
			Dim Parent = TryCast(ParentCollection, LKErrorLogViewModelCollection)
			If Parent Is Nothing OrElse Parent.VMLK Is Nothing Then Return -1
			Return Parent.VMLK.IndexOf(Me)
		End Get
	End Property

End Class
