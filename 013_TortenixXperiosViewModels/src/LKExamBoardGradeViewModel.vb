' Wraps one exam board grade lookup model for data binding. The model is kept in the base class's
' LKBaseModel slot, and the data properties read through it. Each data property returns a
' placeholder in design mode or when no model is set. Each field has a _Label property, which
' prefers a user-defined label and otherwise uses a language string, and a _Visible property,
' which is driven by the user visibility setting. EnsureItemLoadedAsync fills the model from the
' proxy on demand, and DisplayName falls back to the grade description.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKExamBoardGradeViewModel
	Inherits LKBaseViewModel
	Implements ILKExamBoardGradeViewModel

	''' <summary>
	''' Both accessors go through the base class's LKBaseModel, so that slot is the single storage
	''' for the wrapped model.
	''' </summary>
	Public Property LKExamBoardGradeModel As LKExamBoardGradeModel Implements ILKExamBoardGradeViewModel.LKExamBoardGradeModel
		Get
			Return LKBaseModel
		End Get
		Set(value As LKExamBoardGradeModel)
			LKBaseModel = value
			' Only this property name is raised, so bindings on derived properties such as
			' ExamBoardGradeDsc must refresh by other means.
			RaisePropertyChanged("LKExamBoardGradeModel")
		End Set
	End Property

	Public Overrides ReadOnly Property ID As System.Guid
		Get
			' Returns a fixed placeholder ID instead of dereferencing a missing model, for example
			' in the designer or before EnsureItemLoadedAsync has run.
			If Bootstrapper.IsDesignMode OrElse LKExamBoardGradeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return LKExamBoardGradeModel.ID
		End Get
	End Property

	Public ReadOnly Property ExamBoardGrade_Label As String
		Get
			Dim result As String = ""
			' Result is replaced by the language lookup only when UserGetLabelDsc returns False;
			' otherwise the value result holds after that call is returned.
			If UserGetLabelDsc("ExamBoardGrade", result) = False Then result = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
			Return result
		End Get
	End Property

	Public ReadOnly Property ExamBoardGrade_Visible As Boolean
		Get
			' Hide hides the field, Show and Notspecified show it, and any other enum value hides
			' it.
			Select Case UserCodeCheckVisibility("ExamBoardGrade")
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

	Public ReadOnly Property ExamBoardGradeDsc As String Implements ILKExamBoardGradeViewModel.ExamBoardGradeDsc
		Get
			If Bootstrapper.IsDesignMode OrElse LKExamBoardGradeModel Is Nothing Then Return "(ExamBoardGradeDsc Value)"
			Return LKExamBoardGradeModel.ExamBoardGradeDsc
		End Get
	End Property

	Public ReadOnly Property ExamBoardGradeDsc_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("ExamBoardGradeDsc", result) = False Then result = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
			Return result
		End Get
	End Property

	Public ReadOnly Property ExamBoardGradeDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamBoardGradeDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Unlike the other fields, an unspecified setting here depends on content: a
					' description of "" is hidden and "Grade A" is shown. In design mode the
					' placeholder text makes it visible.
					If ExamBoardGradeDsc = "" Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ExamBoard As Guid Implements ILKExamBoardGradeViewModel.ExamBoard
		Get
			If Bootstrapper.IsDesignMode OrElse LKExamBoardGradeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return LKExamBoardGradeModel.ExamBoard
		End Get
	End Property

	Public ReadOnly Property ExamBoard_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("ExamBoard", result) = False Then result = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
			Return result
		End Get
	End Property

	Public ReadOnly Property ExamBoard_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamBoard")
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

	Public Overrides ReadOnly Property Archive As Boolean
		Get
			' An item with no model counts as not archived, so the non-archive filter in the
			' collection keeps it.
			If Bootstrapper.IsDesignMode OrElse LKExamBoardGradeModel Is Nothing Then Return False
			Return LKExamBoardGradeModel.Archive
		End Get
	End Property

	Public ReadOnly Property Archive_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("Archive", result) = False Then result = XperiosLanguage.GetLanguageString("Archive", "Archive")
			Return result
		End Get
	End Property

	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Archive")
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

	Public Overrides ReadOnly Property DisplayName As String
		Get
			' The base display name wins when it is non-empty; for example, an empty base name
			' with description "Grade A" yields "Grade A".
			Dim result As String = GetDisplayName()
			If result = "" Then result = ExamBoardGradeDsc
			Return result
		End Get
	End Property

	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Core.ServerReplyContext)
		' An already loaded model short-circuits with a fresh reply, and the ID argument is
		' ignored, so repeated calls do not reach the proxy.
		If LKExamBoardGradeModel IsNot Nothing Then Return New ServerReplyContext
		Dim reply As ServerLKModelReplyContext(Of LKExamBoardGradeModel) = Await New ExamBoardGradeProxy().ExamBoardGradeLookupItemAsync(ID)
		' On failure the model stays Nothing and the proxy's reply is converted and returned, so
		' the caller sees the error.
		If reply.Success = False Then Return reply.ToServerReplyContext
		LKExamBoardGradeModel = reply.Model
		Return New ServerReplyContext
	End Function
End Class
