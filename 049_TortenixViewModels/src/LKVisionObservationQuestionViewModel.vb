' Exposes one vision observation question record to a view as read-only properties, pairing each
' field with a localized caption and a visibility flag. Every value getter reads through the
' LKVisionObservationQuestionModel property. It returns fixed sample values instead when
' Bootstrapper.isDesignMode is set or when no model has been loaded yet. Captions come from
' UserGetLabelDsc with a Language.GetLanguageString fallback, and visibility comes from
' UserCodeCheckVisibility, both keyed by the same field name string. GetItem fills the model from
' VisionObservationQuestionProxy, so it must complete successfully before the getters return real
' data.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Inherits LKBaseViewModel for the overridden ID, Archive, AbbrvDsc and DisplayName members and
''' for the label, visibility and display-name helpers called below. No constructor is declared, so
''' the model starts as Nothing until GetItem or a caller sets it.
''' </summary>
Public Class LKVisionObservationQuestionViewModel
	Inherits LKBaseViewModel
	Implements ILKVisionObservationQuestionViewModel

#Region "Properties"
	''' <summary>
	''' The single source of all field values. It can be set from outside as well as by GetItem, and
	''' every getter below tolerates it being Nothing.
	''' </summary>
	Public Property LKVisionObservationQuestionModel As LKVisionObservationQuestionModel Implements ILKVisionObservationQuestionViewModel.LKVisionObservationQuestionModel

	Public Overrides ReadOnly Property ID As Guid
		Get
			' Design mode is checked first, so a designer sees the constant GUID even if a model
			' were assigned. Otherwise a missing model gives the same constant rather than a null
			' reference error.
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return LKVisionObservationQuestionModel.ID
		End Get
	End Property

	''' <summary>
	''' Caption for the record as a whole rather than for one field; it has a label and visibility
	''' pair but no matching value property.
	''' </summary>
	Public ReadOnly Property VisionObservationQuestion_Label As String
		Get
			Dim strLabel As String = ""
			' The label lookup is tried first, and when it returns True, whatever it left in
			' strLabel is returned unchanged. Only a False result falls back to the language
			' string keyed by the field name with the given default text. Every _Label property
			' below repeats this pattern, differing only in key and default.
			If UserGetLabelDsc("VisionObservationQuestion", strLabel) = False Then
				strLabel = Language.GetLanguageString("VisionObservationQuestion", "Vision Observation Question")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property VisionObservationQuestion_Visible As Boolean
		Get
			' Maps the configured visibility to a Boolean: Hide gives False and Show gives True.
			' This entry has no text to test, so ShowIfNotEmpty is treated exactly like Show. Any
			' other result falls out of the Select and returns False, so an unrecognized setting
			' hides the field.
			Select Case UserCodeCheckVisibility("VisionObservationQuestion")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property VisionObservationQuestionDsc As String Implements ILKVisionObservationQuestionViewModel.VisionObservationQuestionDsc
		Get
			' Returns fixed sample text in design mode or with no model. DisplayName falls back to
			' this value, so the sample also appears there in the designer.
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return "(VisionObservationQuestionDsc Value)"
			Return LKVisionObservationQuestionModel.VisionObservationQuestionDsc
		End Get
	End Property

	''' <summary>
	''' The default text here matches the one used by VisionObservationQuestion_Label, so both
	''' captions read alike unless one key is configured differently.
	''' </summary>
	Public ReadOnly Property VisionObservationQuestionDsc_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("VisionObservationQuestionDsc", strLabel) = False Then
				strLabel = Language.GetLanguageString("VisionObservationQuestionDsc", "Vision Observation Question")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property VisionObservationQuestionDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionObservationQuestionDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					' Only string fields test emptiness under ShowIfNotEmpty. VB string equality
					' treats Nothing as equal to "", so a description that is Nothing or "" hides
					' the field. In design mode the non-empty sample text keeps it shown.
					If (VisionObservationQuestionDsc = "") Then
						Return False
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property VisionObservationQuestionNo As Byte Implements ILKVisionObservationQuestionViewModel.VisionObservationQuestionNo
		Get
			' The question number is a Byte, ranging 0 to 255; design mode and a missing model
			' both give 1.
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return 1
			Return LKVisionObservationQuestionModel.VisionObservationQuestionNo
		End Get
	End Property

	Public ReadOnly Property VisionObservationQuestionNo_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("VisionObservationQuestionNo", strLabel) = False Then
				strLabel = Language.GetLanguageString("VisionObservationQuestionNo", "Vision Observation Question No")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Numeric fields have no empty state here, so ShowIfNotEmpty shows the number even when it is
	''' 0.
	''' </summary>
	Public ReadOnly Property VisionObservationQuestionNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionObservationQuestionNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property VisionObservationCategory As Guid Implements ILKVisionObservationQuestionViewModel.VisionObservationCategory
		Get
			' Returns the same constant GUID as ID in design mode or when no model is loaded. The
			' category is only passed through here and never resolved to another record.
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return LKVisionObservationQuestionModel.VisionObservationCategory
		End Get
	End Property

	Public ReadOnly Property VisionObservationCategory_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("VisionObservationCategory", strLabel) = False Then
				strLabel = Language.GetLanguageString("VisionObservationCategory", "Vision Observation Category")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' A Guid is never treated as empty, so ShowIfNotEmpty shows the category whatever its value.
	''' </summary>
	Public ReadOnly Property VisionObservationCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionObservationCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property QuestionExplanation As String Implements ILKVisionObservationQuestionViewModel.QuestionExplanation
		Get
			' Sample text in design mode or without a model; otherwise the explanation text is
			' passed through from the model as is.
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return "(QuestionExplanation Value)"
			Return LKVisionObservationQuestionModel.QuestionExplanation
		End Get
	End Property

	Public ReadOnly Property QuestionExplanation_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("QuestionExplanation", strLabel) = False Then
				strLabel = Language.GetLanguageString("QuestionExplanation", "Question Explanation")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property QuestionExplanation_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("QuestionExplanation")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					' Same emptiness rule as the description: Nothing or "" hides the explanation
					' when the setting is ShowIfNotEmpty.
					If (QuestionExplanation = "") Then
						Return False
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Answer1 through Answer8 share one shape: sample text such as "(Answer1 Value)" without a
	''' model or in design mode, and the model's answer text otherwise. The visibility key, label
	''' key and model member all carry the same number, so adding or renumbering an answer means
	''' changing all three in step.
	''' </summary>
	Public ReadOnly Property Answer1 As String Implements ILKVisionObservationQuestionViewModel.Answer1
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return "(Answer1 Value)"
			Return LKVisionObservationQuestionModel.Answer1
		End Get
	End Property

	Public ReadOnly Property Answer1_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer1", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer1", "Answer 1")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					' An unused answer slot left as Nothing or "" is hidden under ShowIfNotEmpty.
					' For example, if only Answer1 to Answer4 are filled, Answer5_Visible through
					' Answer8_Visible return False under that setting, while Show would still
					' display the empty slots.
					If (Answer1 = "") Then
						Return False
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Identical to Answer1 apart from the number in the sample text and model member.
	''' </summary>
	Public ReadOnly Property Answer2 As String Implements ILKVisionObservationQuestionViewModel.Answer2
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return "(Answer2 Value)"
			Return LKVisionObservationQuestionModel.Answer2
		End Get
	End Property

	Public ReadOnly Property Answer2_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer2", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer2", "Answer 2")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					If (Answer2 = "") Then
						Return False
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Answer3 As String Implements ILKVisionObservationQuestionViewModel.Answer3
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return "(Answer3 Value)"
			Return LKVisionObservationQuestionModel.Answer3
		End Get
	End Property

	Public ReadOnly Property Answer3_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer3", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer3", "Answer 3")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer3")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					If (Answer3 = "") Then
						Return False
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Answer4 As String Implements ILKVisionObservationQuestionViewModel.Answer4
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return "(Answer4 Value)"
			Return LKVisionObservationQuestionModel.Answer4
		End Get
	End Property

	Public ReadOnly Property Answer4_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer4", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer4", "Answer 4")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer4")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					If (Answer4 = "") Then
						Return False
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Answer5 As String Implements ILKVisionObservationQuestionViewModel.Answer5
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return "(Answer5 Value)"
			Return LKVisionObservationQuestionModel.Answer5
		End Get
	End Property

	Public ReadOnly Property Answer5_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer5", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer5", "Answer 5")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer5")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					If (Answer5 = "") Then
						Return False
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Answer6 As String Implements ILKVisionObservationQuestionViewModel.Answer6
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return "(Answer6 Value)"
			Return LKVisionObservationQuestionModel.Answer6
		End Get
	End Property

	Public ReadOnly Property Answer6_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer6", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer6", "Answer 6")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer6")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					If (Answer6 = "") Then
						Return False
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Answer7 As String Implements ILKVisionObservationQuestionViewModel.Answer7
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return "(Answer7 Value)"
			Return LKVisionObservationQuestionModel.Answer7
		End Get
	End Property

	Public ReadOnly Property Answer7_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer7", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer7", "Answer 7")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer7_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer7")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					If (Answer7 = "") Then
						Return False
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' The answers are separate numbered properties rather than a list, so a view binds each one by
	''' name.
	''' </summary>
	Public ReadOnly Property Answer8 As String Implements ILKVisionObservationQuestionViewModel.Answer8
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return "(Answer8 Value)"
			Return LKVisionObservationQuestionModel.Answer8
		End Get
	End Property

	Public ReadOnly Property Answer8_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer8", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer8", "Answer 8")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer8_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer8")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					If (Answer8 = "") Then
						Return False
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Each AnswerNPoints pairs with AnswerN by number. Design mode and a missing model give 1 for
	''' every slot, so a designer shows 1 point on all eight answers.
	''' </summary>
	Public ReadOnly Property Answer1Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer1Points
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return 1
			Return LKVisionObservationQuestionModel.Answer1Points
		End Get
	End Property

	Public ReadOnly Property Answer1Points_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer1Points", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer1Points", "Answer 1Points")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer1Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer1Points")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					' Unlike the answer text, the points ignore emptiness. Under ShowIfNotEmpty, a
					' slot whose answer is hidden still shows its points; for example,
					' Answer5Points stays visible while Answer5 is "" and hidden.
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Answer2Points to Answer8Points repeat Answer1Points exactly, changing only the number in the
	''' key, label default and model member.
	''' </summary>
	Public ReadOnly Property Answer2Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer2Points
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return 1
			Return LKVisionObservationQuestionModel.Answer2Points
		End Get
	End Property

	Public ReadOnly Property Answer2Points_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer2Points", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer2Points", "Answer 2Points")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer2Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer2Points")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Answer3Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer3Points
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return 1
			Return LKVisionObservationQuestionModel.Answer3Points
		End Get
	End Property

	Public ReadOnly Property Answer3Points_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer3Points", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer3Points", "Answer 3Points")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer3Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer3Points")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Answer4Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer4Points
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return 1
			Return LKVisionObservationQuestionModel.Answer4Points
		End Get
	End Property

	Public ReadOnly Property Answer4Points_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer4Points", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer4Points", "Answer 4Points")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer4Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer4Points")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Answer5Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer5Points
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return 1
			Return LKVisionObservationQuestionModel.Answer5Points
		End Get
	End Property

	Public ReadOnly Property Answer5Points_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer5Points", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer5Points", "Answer 5Points")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer5Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer5Points")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Answer6Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer6Points
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return 1
			Return LKVisionObservationQuestionModel.Answer6Points
		End Get
	End Property

	Public ReadOnly Property Answer6Points_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer6Points", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer6Points", "Answer 6Points")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer6Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer6Points")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Answer7Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer7Points
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return 1
			Return LKVisionObservationQuestionModel.Answer7Points
		End Get
	End Property

	Public ReadOnly Property Answer7Points_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer7Points", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer7Points", "Answer 7Points")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Answer7Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer7Points")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Answer8Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer8Points
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return 1
			Return LKVisionObservationQuestionModel.Answer8Points
		End Get
	End Property

	Public ReadOnly Property Answer8Points_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Answer8Points", strLabel) = False Then
				strLabel = Language.GetLanguageString("Answer8Points", "Answer 8Points")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' The last points slot; the same Byte range of 0 to 255 applies to all eight.
	''' </summary>
	Public ReadOnly Property Answer8Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer8Points")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Overrides the base Archive flag. Design mode and a missing model both report False, so an
	''' unloaded view model counts as not archived.
	''' </summary>
	Public Overrides ReadOnly Property Archive As Boolean
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionModel Is Nothing Then Return False
			Return LKVisionObservationQuestionModel.Archive
		End Get
	End Property

	Public ReadOnly Property Archive_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Archive", strLabel) = False Then
				strLabel = Language.GetLanguageString("Archive", "Archive")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Archive is a Boolean, so ShowIfNotEmpty is treated like Show here, as for the numeric
	''' fields.
	''' </summary>
	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmpty
					Return True
			End Select
			Return False
		End Get
	End Property

	Public Overrides ReadOnly Property AbbrvDsc As String
		Get
			' GetAbbrv is consulted first, and only when it returns "" is an abbreviation derived
			' from DisplayName, which itself may fall back to the description. So with neither an
			' abbreviation nor a display name configured, the abbreviation is computed from
			' VisionObservationQuestionDsc.
			Dim strDsc As String = GetAbbrv()
			If strDsc = "" Then strDsc = Tortenix.Core.CoreFunctions.GetAbbreviation(DisplayName)
			Return strDsc
		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName As String
		Get
			' A configured display name wins, and an empty one falls back to the description. In
			' design mode or with no model, this yields the description's sample text.
			Dim strDsc As String = GetDisplayName()
			If strDsc = "" Then strDsc = VisionObservationQuestionDsc
			Return strDsc
		End Get
	End Property
#End Region

#Region "Constructors"

#End Region

#Region "Methods"
	''' <summary>
	''' Loads the record for the given ID into this view model. The parameter ID shadows the ID
	''' property inside the method, so the lookup uses the argument, not the current model's ID.
	''' </summary>
	Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
		' A new proxy is created on each call, and nothing from it is kept after the method
		' returns.
		Dim mctVisionObservationQuestion As New VisionObservationQuestionProxy
		' The second argument is passed as False. The reply carries a Success flag and, on
		' success, the model.
		Dim srvReply = Await mctVisionObservationQuestion.VisionObservationQuestionLookupItemAsync(ID, False)
		' On failure the reply is converted and returned before any assignment. The previously
		' held model, possibly Nothing, stays in place, so the getters keep returning its values
		' or the sample values.
		If srvReply.Success = False Then Return srvReply.ToServerReplyContext
		' Replacing the model is all that updates the view values, since every getter reads it on
		' each access.
		Me.LKVisionObservationQuestionModel = srvReply.Model
		' Success is reported as a newly constructed ServerReplyContext rather than a conversion
		' of the proxy reply.
		Return New Tortenix.Xperios.Core.ServerReplyContext
	End Function

#End Region

End Class
