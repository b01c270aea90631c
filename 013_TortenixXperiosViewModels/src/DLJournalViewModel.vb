' Adds the selected academic year's description and its label, both taken from
' AcademicYear_AcademicYearLK.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLJournalViewModel
		<VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
		Public ReadOnly Property AcademicYear_AcademicYearDsc As String
			Get
				If IsDesignMode Then Return "(AcademicYearDsc Value)"
				' The null-conditional access yields Nothing when no academic year is selected.
				Return AcademicYear_AcademicYearLK?.AcademicYearDsc
			End Get
		End Property

		Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
			Get
				Dim LabelStr As String = ""
				If UserGetLabelDsc(NameOf(AcademicYear_AcademicYearDsc), LabelStr) = False Then
					Return XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
				Else
					Return LabelStr
				End If
			End Get
		End Property
	End Class
