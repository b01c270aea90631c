' Carries an optional Guid of an existing pupil.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Core

Public Class Contact_SelectFirstMatchingPupilModel
	Inherits ListBaseModel

#Region "Public Properties"

	<Runtime.Serialization.DataMember()>
	Public Property ExistingPupil() As Guid?

#End Region

#Region "Constructor"

	Public Sub New()

		' It stays Nothing, with HasValue False, until a value is assigned.
		_ExistingPupil = Nothing

	End Sub

#End Region


End Class
