' Links one exam board to one subject by their Guid keys, with a new key for each instance.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Runtime.Serialization

Public Class ExamBoardSubjectModel
	Inherits Xperios.Core.ListBaseModel

	<DataMember()> Public Property ExamBoardSubject As System.Guid
	<DataMember()> Public Property ExamBoard As System.Guid
	<DataMember()> Public Property Subject As System.Guid

	Public Sub New()
		ExamBoardSubject = System.Guid.NewGuid()
		' Both links start as Guid.Empty until a caller sets them.
		ExamBoard = System.Guid.Empty
		Subject = System.Guid.Empty
	End Sub

End Class
