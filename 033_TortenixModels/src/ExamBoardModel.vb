' Holds one exam board with its grade and centre child lists. The constructor gives each new board
' a fresh Guid key and empty lists. AddExamBoardGrade and AddExamBoardCentre create children
' already linked to that key.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Runtime.Serialization

''' <summary>
''' Represents one exam board, along with all its grades
''' </summary>
Public Class ExamBoardModel
	Inherits Xperios.Core.RecordCardBaseModel

	<DataMember()> Public Property ExamBoard As Guid
	<DataMember()> Public Property ExamBoardName As String

	<DataMember()> Public Property ExamBoardGradeModels As List(Of ExamBoardGradeModel)
	<DataMember()> Public Property ExamBoardCentreModels As List(Of ExamBoardCentreModel)

	''' <summary>
	''' The board name doubles as the record description, so this stays empty until ExamBoardName is
	''' set.
	''' </summary>
	Public Overrides ReadOnly Property RecordTypeDsc As String
		Get
			Return Me.ExamBoardName
		End Get
	End Property

	Public Overrides ReadOnly Property RecordTypeTable As String
		Get
			Return "tblExamBoard"
		End Get
	End Property

	Public Overrides ReadOnly Property RecordUniqueID As System.Guid
		Get
			Return Me.ExamBoard
		End Get
	End Property

	Public Sub New()
		ExamBoard = Guid.NewGuid()
		ExamBoardName = ""
		Archive = False


		ExamBoardGradeModels = New List(Of ExamBoardGradeModel)
		ExamBoardCentreModels = New List(Of ExamBoardCentreModel)
	End Sub

	Public Function AddExamBoardGrade() As ExamBoardGradeModel
		Dim model As New ExamBoardGradeModel()
		' The board key is copied into the child, so changing ExamBoard later does not update
		' children that were already added.
		model.ExamBoard = Me.ExamBoard
		Me.ExamBoardGradeModels.Add(model)

		Return model
	End Function

	Public Function AddExamBoardCentre() As ExamBoardCentreModel
		Dim model As New ExamBoardCentreModel()
		model.ExamBoard = Me.ExamBoard
		Me.ExamBoardCentreModels.Add(model)

		Return model
	End Function

End Class
