' Exposes the term-6 invoice line's calculation description with its label and visibility;
' visibility reads the description, so both depend on the loaded invoice line.
Option Explicit On
Option Strict On

Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models

Namespace Global.Tortenix.Xperios.ViewModels

	Partial Public Class HireViewModel
	Inherits PupilActivityViewModel





	<VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
	Public ReadOnly Property Term6InvoiceLineID_CalculationDsc As String
		Get
			' Design time gets a fixed placeholder instead of loaded data.
			If Bootstrapper.IsDesignMode Then Return "(CalculationDsc Value)"

			Dim loadedVM = Term6InvoiceLineID_DLInvoiceLineLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.CalculationDsc
		End Get
	End Property

	Public ReadOnly Property Term6InvoiceLineID_CalculationDsc_Label As String
		Get
			Dim lblDsc As String = ""
			' A user-supplied label wins; the language lookup is only the fallback.
			If UserGetLabelDsc("Term6InvoiceLineID_CalculationDsc", lblDsc) = False Then
				' The language key is CalculationDsc, but the default text is "Calculation".
				lblDsc = GalsaniaLanguage.GetLanguageString("CalculationDsc", "Calculation")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property Term6InvoiceLineID_CalculationDsc_Visible As Boolean
		Get
			' An explicit user hide or show overrides the view-mode rule.
			Select Case UserCodeCheckVisibility("Term6InvoiceLineID_CalculationDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						' VB's = treats Nothing as "", so simple view also hides the field when no
						' invoice line is loaded.
						If Term6InvoiceLineID_CalculationDsc = "" Then Return False
					End If

					Return True
			End Select

			' Reached only for enum values that no case handles.
			Return False
		End Get
	End Property





















































	End Class

End Namespace
