' Supplies read-only display properties for the service type's invoice-from date and the VAT code
' reference, each read through a lookup that may be empty and replaced by a fixed placeholder in
' design mode. Each field has label and visibility companions, and the date also has a formatted
' one. Label and format first ask a user hook, then fall back to a language string or a date
' pattern. Visibility follows a user-code decision before defaulting by view mode.
#Region " Imports "

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

#End Region

Partial Public Class HireViewModel

#Region " Properties - Service Type "

	<VSEditor("tblServiceType", "InvoiceFrom")>
	Public ReadOnly Property ServiceType_InvoiceFrom() As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Return Me.ServiceType_ServiceTypeLK?.InvoiceFrom
		End Get
	End Property

	Public ReadOnly Property ServiceType_InvoiceFrom_Formatted() As String
		Get
			Dim value As String = ""
			' A user hook that returns True supplies the text and skips the default pattern.
			If Me.UserGetFormattedValue("ServiceType_InvoiceFrom", value) = True Then Return value

			If Me.ServiceType_InvoiceFrom Is Nothing Then
				Return ""
			Else
				' Uses the current UI culture, so the abbreviated month name follows the interface
				' language.
				Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ServiceType_InvoiceFrom)
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_InvoiceFrom_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("ServiceType_InvoiceFrom", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
		End Get
	End Property

	Public ReadOnly Property ServiceType_InvoiceFrom_Visible() As Boolean
		Get
			' An explicit Hide or Show from user code wins; any value outside the three listed
			' cases hides the field.
			Select Case MyBase.UserCodeCheckVisibility("ServiceType_InvoiceFrom")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case 0 ' EditForm
							' In view mode 0 an empty date is hidden; in every other mode the
							' field shows even when empty.
							Return If(Me.ServiceType_InvoiceFrom Is Nothing, False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property



#End Region

#Region " Properties - Subsidy "











































#End Region

#Region " Properties - VAT Code "








	<VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
	Public ReadOnly Property VATCode_VATCodeRef() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(VATCodeRef Value)"
			Return Me.VATCode_VATCodeLK?.VATCodeRef
		End Get
	End Property

	Public ReadOnly Property VATCode_VATCodeRef_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("VATCode_VATCodeRef", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
		End Get
	End Property

	Public ReadOnly Property VATCode_VATCodeRef_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("VATCode_VATCodeRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case 0 ' Editform
							' VB treats a Nothing string as equal to "", so a missing VAT code
							' lookup also hides the field in mode 0.
							Return If(Me.VATCode_VATCodeRef = "", False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property



#End Region


End Class
