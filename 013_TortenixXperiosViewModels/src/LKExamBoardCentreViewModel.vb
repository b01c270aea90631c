' Wraps one exam board centre model for data binding, exposing its ID, description, exam board and
' archive flag, each with a label and a visibility flag. Every value getter returns a fixed
' placeholder in design mode or while no model is set, so bindings can be evaluated before
' EnsureItemLoadedAsync has fetched the model from ExamBoardCentreProxy. Labels come from the
' user's own label text when present, otherwise from XperiosLanguage. Visibility comes from the
' user's setting for the field name.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
''' <summary>
''' LKExamBoardCentre View Model Object 
''' </summary>
Public Class LKExamBoardCentreViewModel
	Inherits LKBaseViewModel
	Implements ILKExamBoardCentreViewModel

	''' <summary>
	''' The Getter/Setter for the LKExamBoardCentreModel object 
	''' </summary>
	Public Property LKExamBoardCentreModel As LKExamBoardCentreModel Implements ILKExamBoardCentreViewModel.LKExamBoardCentreModel
		Get
			' The model is held in the base class's LKBaseModel slot rather than in a field of
			' this class, so anything the base class does with LKBaseModel sees the same object.
			Return MyBase.LKBaseModel
		End Get
		Set(ByVal value As LKExamBoardCentreModel)
			MyBase.LKBaseModel = value
			' This setter itself raises only this property name.
			Me.RaisePropertyChanged("LKExamBoardCentreModel")
		End Set
	End Property
	Public Overrides ReadOnly Property ID As Guid
		Get
			' Design mode is checked first so designers never touch the model. A missing model
			' takes the same path, giving a fixed Guid instead of a null dereference.
			If Bootstrapper.IsDesignMode = True OrElse Me.LKExamBoardCentreModel Is Nothing Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKExamBoardCentreModel.ID
			End If

		End Get
	End Property

	''' <summary>
	''' The Getter/Setter for the LKExamBoardCentre_Label object 
	''' </summary>
	''' <returns>(String)</returns>
	Public ReadOnly Property ExamBoardCentre_Label As String
		Get
			Dim sLKLabel As String = ""

			' When UserGetLabelDsc returns True, the text it left in sLKLabel is used. Otherwise
			' XperiosLanguage is asked for the field key, with the English text as the second
			' argument. The other label getters follow the same pattern with their own key.
			If MyBase.UserGetLabelDsc("ExamBoardCentre", sLKLabel) = False Then
				sLKLabel = XperiosLanguage.GetLanguageString("ExamBoardCentre", "Exam Board Centre")
			End If

			Return sLKLabel
		End Get
	End Property

	''' <summary>
	''' The Getter/Setter for the LKExamBoardCentre_Visible object 
	''' </summary>
	''' <returns>(Boolean)</returns>
	Public ReadOnly Property ExamBoardCentre_Visible As Boolean
		Get
			' Hide maps to False, Show and Notspecified map to True, and any other enum value maps
			' to False. ExamBoard_Visible and Archive_Visible use the same mapping.
			Select Case MyBase.UserCodeCheckVisibility("ExamBoardCentre")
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
	''' The Getter/Setter for the LKExamBoardCentreDsc object 
	''' </summary>
	''' <returns>(String)</returns>
	Public ReadOnly Property ExamBoardCentreDsc As String Implements ILKExamBoardCentreViewModel.ExamBoardCentreDsc
		Get
			If Bootstrapper.IsDesignMode = True OrElse Me.LKExamBoardCentreModel Is Nothing Then
				' The placeholder text is non-empty, so in design mode ExamBoardCentreDsc_Visible
				' and DisplayName still have something to show.
				Return "(ExamBoardCentreDsc Value)"
			Else
				Return Me.LKExamBoardCentreModel.ExamBoardCentreDsc
			End If
		End Get
	End Property

	''' <summary>
	''' The Getter/Setter for the LKExamBoardCentreDsc_Label object 
	''' </summary>
	''' <returns>(String)</returns>
	Public ReadOnly Property ExamBoardCentreDsc_Label As String
		Get
			Dim sLKLabel As String = ""

			If MyBase.UserGetLabelDsc("ExamBoardCentreDsc", sLKLabel) = False Then
				sLKLabel = XperiosLanguage.GetLanguageString("ExamBoardCentreDsc", "Exam Board Centre")
			End If

			Return sLKLabel
		End Get
	End Property

	''' <summary>
	''' The Getter/Setter for the LKExamBoardCentreDsc_Visible object 
	''' </summary>
	''' <returns>(Boolean)</returns>
	Public ReadOnly Property ExamBoardCentreDsc_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ExamBoardCentreDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Unlike the other visibility getters, an unspecified setting hides this field
					' when the description is empty. With no model the placeholder text is
					' returned, so the field stays visible.
					If Me.ExamBoardCentreDsc = "" Then Return False

					Return True

				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' The Getter/Setter for the LKExamBoard object 
	''' </summary>
	''' <returns>(Guid)</returns>
	Public ReadOnly Property ExamBoard As Guid Implements ILKExamBoardCentreViewModel.ExamBoard
		Get
			If Bootstrapper.IsDesignMode = True OrElse Me.LKExamBoardCentreModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKExamBoardCentreModel.ExamBoard
			End If
		End Get
	End Property

	''' <summary>
	''' The Getter/Setter for the LKExamBoard_Label object 
	''' </summary>
	''' <returns>(String)</returns>
	Public ReadOnly Property ExamBoard_Label As String
		Get
			Dim sLKLabel As String = ""

			If MyBase.UserGetLabelDsc("ExamBoard", sLKLabel) = False Then
				sLKLabel = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
			End If

			Return sLKLabel
		End Get
	End Property

	''' <summary>
	''' The Getter/Setter for the LKExamBoard_Visible object 
	''' </summary>
	''' <returns>(Boolean)</returns>
	Public ReadOnly Property ExamBoard_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ExamBoard")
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
			If Bootstrapper.IsDesignMode = True OrElse Me.LKExamBoardCentreModel Is Nothing Then
				Return False
			Else
				Return Me.LKExamBoardCentreModel.Archive
			End If

		End Get
	End Property

	''' <summary>
	''' The Getter/Setter for the Archive_Label object 
	''' </summary>
	''' <returns>(String)</returns>
	Public ReadOnly Property Archive_Label As String
		Get
			Dim sLKLabel As String = ""

			If MyBase.UserGetLabelDsc("Archive", sLKLabel) = False Then
				sLKLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If

			Return sLKLabel
		End Get
	End Property

	''' <summary>
	''' The Getter/Setter for the Archive_Visible object 
	''' </summary>
	''' <returns>(Boolean)</returns>
	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Archive")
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
			'------------------------------------------------------------------
			' Can be overridden in a child object
			'------------------------------------------------------------------

			Dim sDisp As String = Me.GetDisplayName
			' VB string equality treats Nothing as equal to an empty string, so a null result from
			' GetDisplayName also falls back to the description.
			If sDisp = "" Then sDisp = Me.ExamBoardCentreDsc
			Return sDisp
		End Get
	End Property

	''' <summary>
	''' Ensures that the data package has been loaded 
	''' </summary>
	''' <param name="ID"></param>
	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		' The proxy is called only while no model is set. Once a model exists it is kept whatever
		' ID is passed, and a new default ServerReplyContext is returned.
		If Me.LKExamBoardCentreModel Is Nothing Then
			Dim oPrx As New ExamBoardCentreProxy
			Dim oRes = Await oPrx.ExamBoardCentreLookupItemAsync(ID)
			' On failure the model stays Nothing and the proxy's result is converted into a reply
			' context for the caller. On success, assigning through the property raises its change
			' notice.
			If oRes.Success = False Then
				Return oRes.ToServerReplyContext
			Else
				Me.LKExamBoardCentreModel = oRes.Model
			End If
		End If

		Return New ServerReplyContext
	End Function

End Class
