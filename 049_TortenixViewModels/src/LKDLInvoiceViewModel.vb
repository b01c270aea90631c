' A read-only view model that exposes one invoice record, held in LKDLInvoiceModel, to a user
' interface as a value, a label, a visibility flag and sometimes a formatted string for each
' field. Value accessors read straight from the model, but return fixed placeholder values in
' design mode or before a model has been loaded. Labels, formatting and visibility are first
' offered to the base class hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility; the built-in text is used only when a hook does not supply one. GetItem
' loads the model, and it must be awaited before the accessors show real data.
Imports System.Threading.Tasks
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Public Class LKDLInvoiceViewModel
		Inherits LKBaseViewModel
		Implements ILKDLInvoiceViewModel

		''' <summary>
		''' The only data source for every accessor below. It is set by GetItem or by any caller.
		''' Being an auto-property, assigning it raises no change notification by itself, so bound
		''' labels and values do not refresh on their own.
		''' </summary>
		Public Property LKDLInvoiceModel As LKDLInvoiceModel Implements ILKDLInvoiceViewModel.LKDLInvoiceModel

		''' <summary>
		''' Returns the same placeholder Guid in design mode and when no model is loaded, so an
		''' unloaded view model cannot be told apart by ID from one whose record carries that value.
		''' </summary>
		Public Overrides ReadOnly Property ID As Global.System.Guid
			Get
				If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				If LKDLInvoiceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return Me.LKDLInvoiceModel.ID
			End Get
		End Property

#Region " Properties Model Accessors "

		''' <summary>
		''' Label pattern used by every _Label property: UserGetLabelDsc may fill labelDsc through
		''' its ByRef argument and return True. Otherwise the text is looked up under the field's
		''' key, with the English default as the fallback.
		''' </summary>
		Public ReadOnly Property TransID_Label As String
			Get
				Dim labelDsc As String = ""
				If UserGetLabelDsc("TransID", labelDsc) = False Then labelDsc = EnsembleViewModel.GetTextString("TransID", "Trans ID")
				Return labelDsc
			End Get
		End Property

		''' <summary>
		''' Visibility pattern used by every _Visible property: Hidden and any value not listed hide
		''' the field. For this field and a few others, ShowIfNotEmptyAndNotZero behaves exactly
		''' like Show because no emptiness test is applied.
		''' </summary>
		Public ReadOnly Property TransID_Visible As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("TransID")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmptyAndNotZero
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' With no model loaded this returns 1, not 0. An unloaded view model therefore still
		''' passes the non-zero test in TransNo_Visible.
		''' </summary>
		Public ReadOnly Property [TransNo] As Global.System.Int32 Implements ILKDLInvoiceViewModel.TransNo
			Get
				If Bootstrapper.isDesignMode Then Return 1
				If LKDLInvoiceModel Is Nothing Then Return 1
				Return If(Me.LKDLInvoiceModel Is Nothing, 0, Me.LKDLInvoiceModel.TransNo)
			End Get
		End Property

		Public ReadOnly Property TransNo_Label As String
			Get
				Dim labelDsc As String = ""
				If UserGetLabelDsc("TransNo", labelDsc) = False Then labelDsc = EnsembleViewModel.GetTextString("TransNo", "Trans No")
				Return labelDsc
			End Get
		End Property

		Public ReadOnly Property TransNo_Visible As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("TransNo")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmptyAndNotZero
						' Only a loaded record with TransNo 0 is hidden here. The unloaded
						' placeholder of 1 shows.
						If Me.TransNo = 0 Then
							Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' Design mode and a missing model both return the fixed placeholder date, so visibility
		''' and formatting behave as if a date were present.
		''' </summary>
		Public ReadOnly Property [TransDate] As Global.System.DateTime Implements ILKDLInvoiceViewModel.TransDate
			Get
				If Bootstrapper.isDesignMode Then Return New Date(2000, 1, 1)
				If LKDLInvoiceModel Is Nothing Then Return New Date(2000, 1, 1)
				Return If(Me.LKDLInvoiceModel Is Nothing, Nothing, Me.LKDLInvoiceModel.TransDate)
			End Get
		End Property

		Public ReadOnly Property TransDate_Formatted As String
			Get
				Dim Dsc As String = ""
				' The fallback format gives a two-digit day, an abbreviated month name and a
				' two-digit year. The month name comes from the current UI culture, not the
				' formatting culture used for the currency fields.
				If UserGetFormattedValue("TransDate", Dsc) = False Then Dsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransDate)
				Return Dsc
			End Get
		End Property

		Public ReadOnly Property TransDate_Label As String
			Get
				Dim labelDsc As String = ""
				If UserGetLabelDsc("TransDate", labelDsc) = False Then labelDsc = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
				Return labelDsc
			End Get
		End Property

		Public ReadOnly Property TransDate_Visible As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("TransDate")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmptyAndNotZero
						' Comparing a DateTime with Nothing tests against DateTime's default
						' value, so only a model date left at that default is hidden.
						If Me.TransDate = Nothing Then
							Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' Debtor is a non-nullable Guid, so it has no HasValue test; an unloaded model yields the
		''' placeholder Guid.
		''' </summary>
		Public ReadOnly Property [Debtor] As Global.System.Guid Implements ILKDLInvoiceViewModel.Debtor
			Get
				If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				If LKDLInvoiceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return Me.LKDLInvoiceModel.Debtor
			End Get
		End Property

		Public ReadOnly Property Debtor_Label As String
			Get
				Dim labelDsc As String = ""
				If UserGetLabelDsc("Debtor", labelDsc) = False Then labelDsc = EnsembleViewModel.GetTextString("Debtor", "Debtor")
				Return labelDsc
			End Get
		End Property

		Public ReadOnly Property Debtor_Visible As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("Debtor")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					' No empty-Guid test is made, so a Debtor equal to the placeholder Guid is
					' still shown under this option.
					Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmptyAndNotZero
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' TransValue falls back to 1 when no model is loaded, which keeps TransValue_Visible true
		''' for an unloaded view model.
		''' </summary>
		Public ReadOnly Property [TransValue] As Global.System.Decimal Implements ILKDLInvoiceViewModel.TransValue
			Get
				If Bootstrapper.isDesignMode Then Return 1
				If LKDLInvoiceModel Is Nothing Then Return 1
				Return If(Me.LKDLInvoiceModel Is Nothing, 0, Me.LKDLInvoiceModel.TransValue)
			End Get
		End Property

		Public ReadOnly Property TransValue_Formatted As String
			Get
				Dim Dsc As String = ""
				' "{0:c}" formats with the current thread's CurrentCulture. For example, 12.5
				' becomes "£12.50" under an en-GB culture, with the symbol and separators
				' following that culture.
				If UserGetFormattedValue("TransValue", Dsc) = False Then Dsc = String.Format("{0:c}", Me.TransValue)
				Return Dsc
			End Get
		End Property

		Public ReadOnly Property TransValue_Label As String
			Get
				Dim labelDsc As String = ""
				If UserGetLabelDsc("TransValue", labelDsc) = False Then labelDsc = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
				Return labelDsc
			End Get
		End Property

		Public ReadOnly Property TransValue_Visible As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("TransValue")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmptyAndNotZero
						' Decimal equality ignores scale, so a stored 0.00 counts as zero and
						' hides the field.
						If Me.TransValue = 0 Then
							Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' PaidValue follows the same placeholder and zero rules as TransValue.
		''' </summary>
		Public ReadOnly Property [PaidValue] As Global.System.Decimal Implements ILKDLInvoiceViewModel.PaidValue
			Get
				If Bootstrapper.isDesignMode Then Return 1
				If LKDLInvoiceModel Is Nothing Then Return 1
				Return If(Me.LKDLInvoiceModel Is Nothing, 0, Me.LKDLInvoiceModel.PaidValue)
			End Get
		End Property

		Public ReadOnly Property PaidValue_Formatted As String
			Get
				Dim Dsc As String = ""
				If UserGetFormattedValue("PaidValue", Dsc) = False Then Dsc = String.Format("{0:c}", Me.PaidValue)
				Return Dsc
			End Get
		End Property

		Public ReadOnly Property PaidValue_Label As String
			Get
				Dim labelDsc As String = ""
				If UserGetLabelDsc("PaidValue", labelDsc) = False Then labelDsc = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
				Return labelDsc
			End Get
		End Property

		Public ReadOnly Property PaidValue_Visible As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("PaidValue")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmptyAndNotZero
						If Me.PaidValue = 0 Then
							Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' Status is a one-letter code. The unloaded placeholder "D" makes an empty view model read
		''' as Disputed in Status_Formatted.
		''' </summary>
		Public ReadOnly Property [Status] As Global.System.String Implements ILKDLInvoiceViewModel.Status
			Get
				If Bootstrapper.isDesignMode Then Return "D"
				If LKDLInvoiceModel Is Nothing Then Return "D"
				Return If(Me.LKDLInvoiceModel Is Nothing, "", Me.LKDLInvoiceModel.Status)
			End Get
		End Property

		''' <summary>
		''' Maps the code to display text: "D" to Disputed, "N" to Normal, "R" to Review. Nothing
		''' and any other code give an empty string unless the UserGetFormattedValue hook supplies
		''' text first.
		''' </summary>
		Public ReadOnly Property Status_Formatted As String
			Get
				Dim Dsc As String = ""
				If UserGetFormattedValue("Status", Dsc) = False Then
					If Me.Status Is Nothing Then
						Dsc = ""
					Else
						Select Case Me.Status
							Case "D"
								Dsc = "Disputed"
							Case "N"
								Dsc = "Normal"
							Case "R"
								Dsc = "Review"
							Case Else
								Dsc = ""
						End Select
					End If
				End If
				Return Dsc
			End Get
		End Property

		Public ReadOnly Property Status_Label As String
			Get
				Dim labelDsc As String = ""
				If UserGetLabelDsc("Status", labelDsc) = False Then labelDsc = EnsembleViewModel.GetTextString("Status", "Status")
				Return labelDsc
			End Get
		End Property

		Public ReadOnly Property Status_Visible As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("Status")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmptyAndNotZero
						' VB string equality treats Nothing as equal to "", so both a null and an
						' empty Status hide the field.
						If Me.Status = "" Then
							Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' Placeholder text is returned when there is no model. A loaded model's OrderNo is passed
		''' through unchanged, including Nothing.
		''' </summary>
		Public ReadOnly Property [OrderNo] As Global.System.String Implements ILKDLInvoiceViewModel.OrderNo
			Get
				If Bootstrapper.isDesignMode Then Return "(OrderNo Value)"
				If LKDLInvoiceModel Is Nothing Then Return "(OrderNo Value)"
				Return If(Me.LKDLInvoiceModel Is Nothing, "(OrderNo N/A)", Me.LKDLInvoiceModel.OrderNo)
			End Get
		End Property

		Public ReadOnly Property OrderNo_Label As String
			Get
				Dim labelDsc As String = ""
				If UserGetLabelDsc("OrderNo", labelDsc) = False Then labelDsc = EnsembleViewModel.GetTextString("OrderNo", "Order No")
				Return labelDsc
			End Get
		End Property

		Public ReadOnly Property OrderNo_Visible As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("OrderNo")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmptyAndNotZero
						' As with Status, a Nothing OrderNo compares equal to "" and is hidden.
						If Me.OrderNo = "" Then
							Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property [InvoiceHeading] As Global.System.String Implements ILKDLInvoiceViewModel.InvoiceHeading
			Get
				If Bootstrapper.isDesignMode Then Return "(InvoiceHeading Value)"
				If LKDLInvoiceModel Is Nothing Then Return "(InvoiceHeading Value)"
				Return If(Me.LKDLInvoiceModel Is Nothing, "(InvoiceHeading N/A)", Me.LKDLInvoiceModel.InvoiceHeading)
			End Get
		End Property

		Public ReadOnly Property InvoiceHeading_Label As String
			Get
				Dim labelDsc As String = ""
				If UserGetLabelDsc("InvoiceHeading", labelDsc) = False Then labelDsc = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
				Return labelDsc
			End Get
		End Property

		Public ReadOnly Property InvoiceHeading_Visible As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("InvoiceHeading")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmptyAndNotZero
						If Me.InvoiceHeading = "" Then
							Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' Nullable result. Design mode and a missing model return a placeholder Guid that has a
		''' value, while a loaded model without an academic year returns Nothing.
		''' </summary>
		Public ReadOnly Property [AcademicYear] As Global.System.Nullable(Of Global.System.Guid) Implements ILKDLInvoiceViewModel.AcademicYear
			Get
				If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				If LKDLInvoiceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				If Me.LKDLInvoiceModel.AcademicYear.HasValue = True Then
					Return Me.LKDLInvoiceModel.AcademicYear
				End If
				Return Nothing
			End Get
		End Property

		Public ReadOnly Property AcademicYear_Label As String
			Get
				Dim labelDsc As String = ""
				If UserGetLabelDsc("AcademicYear", labelDsc) = False Then labelDsc = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
				Return labelDsc
			End Get
		End Property

		Public ReadOnly Property AcademicYear_Visible As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("AcademicYear")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmptyAndNotZero
						' Only the absence of a value hides the field. A present Guid of any
						' value, including the placeholder, is shown.
						If Me.AcademicYear.HasValue = False Then
							Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' The model's InvoiceType is nullable. GetValueOrDefault turns a null into 0, which
		''' InvoiceType_Formatted renders as an empty string.
		''' </summary>
		Public ReadOnly Property [InvoiceType] As Global.System.Byte Implements ILKDLInvoiceViewModel.InvoiceType
			Get
				If Bootstrapper.isDesignMode Then Return 1
				If LKDLInvoiceModel Is Nothing Then Return 1
				Return Me.LKDLInvoiceModel.InvoiceType.GetValueOrDefault()
			End Get
		End Property

		Public ReadOnly Property InvoiceType_Formatted As String
			Get
				Dim Dsc As String = ""
				If UserGetFormattedValue("InvoiceType", Dsc) = False Then
					' The Case order has no effect; each code matches once. Codes 0, 4 to 10, 14
					' and anything above 15 fall through to an empty string.
					Select Case Me.InvoiceType
						Case 1
							Dsc = "Pupil Charge"
						Case 11
							Dsc = "Audition"
						Case 12
							Dsc = "Event"
						Case 13
							Dsc = "Study"
						Case 15
							Dsc = "Exams Sessions"
						Case 2
							Dsc = "Group Membership"
						Case 3
							Dsc = "Hire Charge"
						Case Else
							Dsc = ""
					End Select
				End If
				Return Dsc
			End Get
		End Property

		Public ReadOnly Property InvoiceType_Label As String
			Get
				Dim labelDsc As String = ""
				If UserGetLabelDsc("InvoiceType", labelDsc) = False Then labelDsc = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
				Return labelDsc
			End Get
		End Property

		Public ReadOnly Property InvoiceType_Visible As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("InvoiceType")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotEmptyAndNotZero
						' Not tested for zero, so a record whose InvoiceType was null, and so
						' reads as 0, is still shown with a blank formatted value.
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' Prefers the abbreviation from GetAbbrv. When that is empty, one is derived from
		''' DisplayName, so changes to GetDisplayName also change this fallback.
		''' </summary>
		Public Overrides ReadOnly Property AbbrvDsc As String
			Get
				Dim Dsc As String = GetAbbrv()
				If Dsc = "" Then Dsc = Tortenix.Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
				Return Dsc
			End Get
		End Property

		Public Overrides ReadOnly Property DisplayName As String
			Get
				Dim Dsc As String = GetDisplayName()
				Return Dsc
			End Get
		End Property

#End Region

#Region " Member functions "

		''' <summary>
		''' Shadows hides the base member of the same name, so a caller holding this object through
		''' a base-class reference reaches the base version, not this one. A new proxy is created on
		''' each call and the lookup is awaited. Only a successful reply replaces LKDLInvoiceModel.
		''' </summary>
		Public Shadows Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

			Dim proxy = New DataProxy.DLInvoiceProxy
			Dim r = Await proxy.DLInvoiceLookupItemAsync(ID, False)
			' On failure the reply is converted and returned, and whatever model was loaded before
			' stays in place.
			If r.Success = False Then Return r.ToServerReplyContext
			Me.LKDLInvoiceModel = r.Model
			' A freshly constructed ServerReplyContext is the success result. None of the lookup
			' reply's other details are passed back to the caller.
			Return New ServerReplyContext

		End Function

#End Region

	End Class
