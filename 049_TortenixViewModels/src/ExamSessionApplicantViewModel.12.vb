' Exposes read-only columns from two joined lookup records, an invoice and a discount code, on the
' exam session applicant view model. Each column comes with companion Label, Visible and sometimes
' Formatted properties that grid or card bindings can read. Label and Formatted first call a user
' hook (UserGetLabelDsc or UserGetFormattedValue). Only when the hook returns False does the
' built-in fallback run. Visible asks UserCodeCheckVisibility first, and its Default answer hides
' empty values only in Results view. Discount code values all read through
' DiscountCodeID_DiscountCodeLK, which finds and caches the matching lookup record.
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.DataProxy.TortenixCoreEnums
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel.DataAnnotations
Imports Zendevio
Imports Zendevio.Core
Imports Zendevio.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports PagedList
Imports System.ComponentModel
Imports Zendevio.ViewModels

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "JoinedQuery Formats"

	#Region "InvoiceTransID"

		Public ReadOnly Property InvoiceTransID_Status_Formatted() As String
			Get
				Dim msgStr As String = ""
				' When the hook returns True, msgStr is returned as the hook left it and the code
				' table below is skipped.
				If UserGetFormattedValue("InvoiceTransID_Status", msgStr) = False Then
					' Maps the single-letter status code to display text. For example, "R" gives
					' "Review". Any other code, including Nothing, falls to Case Else and yields
					' an empty string.
					Select Case InvoiceTransID_Status
						Case "D"
							msgStr = "Disputed"
						Case "N"
							msgStr = "Normal"
						Case "R"
							msgStr = "Review"
						Case Else
							msgStr = ""
					End Select
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property InvoiceTransID_Status_Label() As String
			Get
				Dim msgStr As String = ""
				If UserGetLabelDsc("InvoiceTransID_Status", msgStr) = False Then
					' Fallback label, used only when no user label description was supplied for
					' this column.
					msgStr = EnsembleViewModel.GetTextString("Status", "Status")
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property InvoiceTransID_Status_Visible() As Boolean
			Get
				' Every Visible property follows the same rule. Hide and Show are final. Default
				' shows the column in non-Results views, and in Results view shows it only when it
				' has a value. Any other enum value hides it. For example, in Results view with an
				' empty status the user gets False.
				Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
					Case CheckVisibilityEnum.Hide
						Return False
					Case CheckVisibilityEnum.Show
						Return True
					Case CheckVisibilityEnum.Default
						If ViewMode = ViewModeEnum.Results Then
							' In VB a Nothing string compares equal to "", so a missing status is
							' hidden here just like a blank one.
							If InvoiceTransID_Status = "" Then Return False
							Return True
						Else
							Return True
						End If
					Case Else
						Return False
				End Select
			End Get
		End Property

	<VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
	Public ReadOnly Property InvoiceTransID_OrderNo() As String
			Get
				' Design mode returns placeholder text, so layouts render without a loaded
				' invoice.
				If Bootstrapper.isDesignMode Then Return "(OrderNo Value)"
				' The null-conditional returns Nothing when no invoice lookup is loaded, so the
				' Results check below then hides the column.
				Return InvoiceTransID_DLInvoiceLK?.OrderNo
			End Get
		End Property

		Public ReadOnly Property InvoiceTransID_OrderNo_Label() As String
			Get
				Dim msgStr As String = ""
				If UserGetLabelDsc("InvoiceTransID_OrderNo", msgStr) = False Then
					msgStr = EnsembleViewModel.GetTextString("OrderNo", "Order No")
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property InvoiceTransID_OrderNo_Visible() As Boolean
			Get
				Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
					Case CheckVisibilityEnum.Hide
						Return False
					Case CheckVisibilityEnum.Show
						Return True
					Case CheckVisibilityEnum.Default
						If ViewMode = ViewModeEnum.Results Then
							' Covers both an empty order number and a missing invoice lookup,
							' because Nothing equals "" for strings.
							If InvoiceTransID_OrderNo = "" Then Return False
							Return True
						Else
							Return True
						End If
					Case Else
						Return False
				End Select
			End Get
		End Property

	<VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
	Public ReadOnly Property InvoiceTransID_InvoiceHeading() As String
			Get
				If Bootstrapper.isDesignMode Then Return "(InvoiceHeading Value)"
				Return InvoiceTransID_DLInvoiceLK?.InvoiceHeading
			End Get
		End Property

		Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label() As String
			Get
				Dim msgStr As String = ""
				If UserGetLabelDsc("InvoiceTransID_InvoiceHeading", msgStr) = False Then
					msgStr = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible() As Boolean
			Get
				Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
					Case CheckVisibilityEnum.Hide
						Return False
					Case CheckVisibilityEnum.Show
						Return True
					Case CheckVisibilityEnum.Default
						If ViewMode = ViewModeEnum.Results Then
							If InvoiceTransID_InvoiceHeading = "" Then Return False
							Return True
						Else
							Return True
						End If
					Case Else
						Return False
				End Select
			End Get
		End Property

	<VSEditor("tblDLInvoice", "AcademicYear")>
	Public ReadOnly Property InvoiceTransID_AcademicYear() As Guid?
			Get
				' Design mode supplies a non-null Guid, so the Is Nothing test in the Visible
				' property keeps the column shown.
				If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return InvoiceTransID_DLInvoiceLK?.AcademicYear
			End Get
		End Property

		Public ReadOnly Property InvoiceTransID_AcademicYear_Label() As String
			Get
				Dim msgStr As String = ""
				If UserGetLabelDsc("InvoiceTransID_AcademicYear", msgStr) = False Then
					msgStr = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property InvoiceTransID_AcademicYear_Visible() As Boolean
			Get
				Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
					Case CheckVisibilityEnum.Hide
						Return False
					Case CheckVisibilityEnum.Show
						Return True
					Case CheckVisibilityEnum.Default
						If ViewMode = ViewModeEnum.Results Then
							' Guid? has no empty-string form, so only a missing value (Nothing)
							' hides the column in Results view.
							If InvoiceTransID_AcademicYear Is Nothing Then Return False
							Return True
						Else
							Return True
						End If
					Case Else
						Return False
				End Select
			End Get
		End Property

	<VSEditor("tblDLInvoice", "InvoiceType")>
	Public ReadOnly Property InvoiceTransID_InvoiceType() As Byte?
			Get
				' Design mode returns 1, which the Formatted property below shows as "Pupil
				' Charge".
				If Bootstrapper.isDesignMode Then Return 1
				Return InvoiceTransID_DLInvoiceLK?.InvoiceType
			End Get
		End Property

		Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted() As String
			Get
				Dim msgStr As String = ""
				If UserGetFormattedValue("InvoiceTransID_InvoiceType", msgStr) = False Then
					' Maps the numeric invoice type to text. For example, 15 gives "Exams
					' Sessions" and 2 gives "Group Membership". A Nothing value matches no Case,
					' because the comparison yields Nothing, so it ends in Case Else with an empty
					' string, as do unlisted numbers.
					Select Case InvoiceTransID_InvoiceType
						Case 1
							msgStr = "Pupil Charge"
						Case 11
							msgStr = "Audition"
						Case 12
							msgStr = "Event"
						Case 13
							msgStr = "Study"
						Case 15
							msgStr = "Exams Sessions"
						Case 2
							msgStr = "Group Membership"
						Case 3
							msgStr = "Hire Charge"
						Case Else
							msgStr = ""
					End Select
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property InvoiceTransID_InvoiceType_Label() As String
			Get
				Dim msgStr As String = ""
				If UserGetLabelDsc("InvoiceTransID_InvoiceType", msgStr) = False Then
					msgStr = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property InvoiceTransID_InvoiceType_Visible() As Boolean
			Get
				Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
					Case CheckVisibilityEnum.Hide
						Return False
					Case CheckVisibilityEnum.Show
						Return True
					Case CheckVisibilityEnum.Default
						' Unlike the other columns, both branches return True, so under Default
						' the invoice type stays visible in Results view even when it has no
						' value.
						If ViewMode = ViewModeEnum.Results Then
							Return True
						Else
							Return True
						End If
					Case Else
						Return False
				End Select
			End Get
		End Property
	#End Region


	#Region "DiscountCodeID"

		''' <summary>
		''' Resolves the discount code lookup record for DiscountCodeID. It returns Nothing when the
		''' ID has no value or no lookup list is available. Otherwise it returns the cached record,
		''' or the first record in the list whose ID matches.
		''' </summary>
		Public Overloads Property DiscountCodeID_DiscountCodeLK() As LKDiscountCodeViewModel
			Get
				If Me.DiscountCodeID.HasValue Then
					' When the parent collection belongs to a DiscountCodeViewModel record card,
					' that card's own lookup model is returned directly, bypassing both the list
					' search and the cache.
					If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(DiscountCodeViewModel) Then
						' The data has an expanded lookup record card and we can just assume the lookup record in the LK moddle is correct
						Return DirectCast(DirectCast(ParentCollection.ParentRecordCardViewModel, DiscountCodeViewModel).LKDiscountCodeViewModel, LKDiscountCodeViewModel)
					End If
					' The records are protected but we also want this to work in design mode
					If ParentCollection IsNot Nothing AndAlso ParentCollection.DiscountCodeLK Is Nothing Then
						' With a parent collection, only the collection's DiscountCodeLK list is
						' searched, so a missing list means there is nothing to resolve.
						Return Nothing
					End If
					' Without a parent collection, this record's own DiscountCodeLK list is used
					' instead.
					If ParentCollection Is Nothing AndAlso DiscountCodeLK Is Nothing Then
						Return Nothing
					End If

					' The cache is reused only while its ID still equals DiscountCodeID. For
					' example, if the ID changes from code A to code B, the cached A record no
					' longer matches, so the list is scanned again.
					If m_DiscountCodeID_DiscountCodeLK Is Nothing OrElse m_DiscountCodeID_DiscountCodeLK.ID <> Me.DiscountCodeID Then
						' Cleared before the scan, so when no record matches the getter returns
						' Nothing rather than the record for the previous ID.
						m_DiscountCodeID_DiscountCodeLK = Nothing
						If ParentCollection IsNot Nothing Then
							' Linear search; the first record with a matching ID wins.
							For Each rec In ParentCollection.DiscountCodeLK
								If rec.ID = Me.DiscountCodeID Then
									m_DiscountCodeID_DiscountCodeLK = rec
									Exit For
								End If
							Next
						Else
							For Each rec In DiscountCodeLK
								If rec.ID = Me.DiscountCodeID Then
									m_DiscountCodeID_DiscountCodeLK = rec
									Exit For
								End If
							Next
						End If
					End If

					' Can be Nothing when the ID is not in the list.
					Return m_DiscountCodeID_DiscountCodeLK
				End If
				Return Nothing
			End Get
			Set(value As LKDiscountCodeViewModel)
				' Stores the record in the cache. Assigning Nothing clears the cache but leaves
				' DiscountCodeID unchanged.
				m_DiscountCodeID_DiscountCodeLK = value
				' When DiscountCodeID has no value, the inequality yields Nothing. The
				' non-short-circuit Or with Not HasValue still makes the condition True, so the ID
				' is copied from the record.
				If m_DiscountCodeID_DiscountCodeLK IsNot Nothing AndAlso (Me.DiscountCodeID <> m_DiscountCodeID_DiscountCodeLK.ID Or Not DiscountCodeID.HasValue) Then
					DiscountCodeID = m_DiscountCodeID_DiscountCodeLK.ID
					' An attached record flags its parent collection as modified, while a detached
					' record flags itself.
					If Me.Attached Then
						ParentCollection.Modified = True
					Else
						Me.Modified = True
					End If
				End If
			End Set
		End Property

		Public ReadOnly Property DiscountCodeID_DisplayName() As String
			Get
				If Bootstrapper.isDesignMode Then Return "(DisplayName)"
				' DisplayName comes from the resolved lookup, or is Nothing when none is found.
				Return DiscountCodeID_DiscountCodeLK?.DisplayName
			End Get
		End Property

	<VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
	Public ReadOnly Property DiscountCodeID_DiscountCode() As String
			Get
				If Bootstrapper.isDesignMode Then Return "(DiscountCode Value)"
				' Every discount code column below reads through DiscountCodeID_DiscountCodeLK, so
				' each access can trigger the lookup resolution above when the cache does not
				' match.
				Return DiscountCodeID_DiscountCodeLK?.DiscountCode
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_DiscountCode_Label() As String
			Get
				Dim msgStr As String = ""
				If UserGetLabelDsc("DiscountCodeID_DiscountCode", msgStr) = False Then
					msgStr = EnsembleViewModel.GetTextString("DiscountCode", "Discount Code")
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_DiscountCode_Visible() As Boolean
			Get
				Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
					Case CheckVisibilityEnum.Hide
						Return False
					Case CheckVisibilityEnum.Show
						Return True
					Case CheckVisibilityEnum.Default
						If ViewMode = ViewModeEnum.Results Then
							' An unresolved discount code gives Nothing, which equals "" here, so
							' the column is hidden in Results view.
							If DiscountCodeID_DiscountCode = "" Then Return False
							Return True
						Else
							Return True
						End If
					Case Else
						Return False
				End Select
			End Get
		End Property

	<VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
	Public ReadOnly Property DiscountCodeID_DiscountCodeDsc() As String
			Get
				If Bootstrapper.isDesignMode Then Return "(DiscountCodeDsc Value)"
				Return DiscountCodeID_DiscountCodeLK?.DiscountCodeDsc
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label() As String
			Get
				Dim msgStr As String = ""
				If UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", msgStr) = False Then
					msgStr = EnsembleViewModel.GetTextString("DiscountCodeDsc", "Discount Code")
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible() As Boolean
			Get
				Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
					Case CheckVisibilityEnum.Hide
						Return False
					Case CheckVisibilityEnum.Show
						Return True
					Case CheckVisibilityEnum.Default
						If ViewMode = ViewModeEnum.Results Then
							If DiscountCodeID_DiscountCodeDsc = "" Then Return False
							Return True
						Else
							Return True
						End If
					Case Else
						Return False
				End Select
			End Get
		End Property

	<VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
	Public ReadOnly Property DiscountCodeID_DiscountCodeType() As String
			Get
				' Design mode returns "P", so the Formatted property shows "Percentage".
				If Bootstrapper.isDesignMode Then Return "P"
				Return DiscountCodeID_DiscountCodeLK?.DiscountCodeType
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted() As String
			Get
				Dim msgStr As String = ""
				If UserGetFormattedValue("DiscountCodeID_DiscountCodeType", msgStr) = False Then
					' Maps the one-character type to text: "P" gives "Percentage" and "V" gives
					' "Value". Anything else, including Nothing, gives an empty string.
					Select Case DiscountCodeID_DiscountCodeType
						Case "P"
							msgStr = "Percentage"
						Case "V"
							msgStr = "Value"
						Case Else
							msgStr = ""
					End Select
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label() As String
			Get
				Dim msgStr As String = ""
				If UserGetLabelDsc("DiscountCodeID_DiscountCodeType", msgStr) = False Then
					msgStr = EnsembleViewModel.GetTextString("DiscountCodeType", "Discount Code Type")
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible() As Boolean
			Get
				Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
					Case CheckVisibilityEnum.Hide
						Return False
					Case CheckVisibilityEnum.Show
						Return True
					Case CheckVisibilityEnum.Default
						If ViewMode = ViewModeEnum.Results Then
							If DiscountCodeID_DiscountCodeType = "" Then Return False
							Return True
						Else
							Return True
						End If
					Case Else
						Return False
				End Select
			End Get
		End Property

	<VSEditor("tblDiscountCode", "DiscountCodeValue")>
	Public ReadOnly Property DiscountCodeID_DiscountCodeValue() As Decimal
			Get
				If Bootstrapper.isDesignMode Then Return 1
				' If coalesces a missing lookup to 0D, so this property never returns Nothing.
				Return If(DiscountCodeID_DiscountCodeLK?.DiscountCodeValue, 0D)
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted() As String
			Get
				Dim msgStr As String = ""
				If UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", msgStr) = False Then
					' Formats with the current culture's currency pattern. For example, 12.5 is
					' shown with that culture's currency symbol and decimal places.
					msgStr = String.Format("{0:c}", DiscountCodeID_DiscountCodeValue)
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label() As String
			Get
				Dim msgStr As String = ""
				If UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", msgStr) = False Then
					msgStr = EnsembleViewModel.GetTextString("DiscountCodeValue", "Discount Code Value")
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible() As Boolean
			Get
				Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
					Case CheckVisibilityEnum.Hide
						Return False
					Case CheckVisibilityEnum.Show
						Return True
					Case CheckVisibilityEnum.Default
						If ViewMode = ViewModeEnum.Results Then
							' For a Decimal, comparing with Nothing means comparing with 0. A zero
							' value and a missing lookup, which was coalesced to 0 above, both
							' hide the column in Results view.
							If DiscountCodeID_DiscountCodeValue = Nothing Then Return False
							Return True
						Else
							Return True
						End If
					Case Else
						Return False
				End Select
			End Get
		End Property

	<VSEditor("tblDiscountCode", "NoOfUses")>
	Public ReadOnly Property DiscountCodeID_NoOfUses() As Integer
			Get
				If Bootstrapper.isDesignMode Then Return 1
				' A missing lookup is coalesced to 0 rather than Nothing.
				Return If(DiscountCodeID_DiscountCodeLK?.NoOfUses, 0)
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_NoOfUses_Label() As String
			Get
				Dim msgStr As String = ""
				If UserGetLabelDsc("DiscountCodeID_NoOfUses", msgStr) = False Then
					msgStr = EnsembleViewModel.GetTextString("NoOfUses", "No Of Uses")
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_NoOfUses_Visible() As Boolean
			Get
				Select Case UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
					Case CheckVisibilityEnum.Hide
						Return False
					Case CheckVisibilityEnum.Show
						Return True
					Case CheckVisibilityEnum.Default
						If ViewMode = ViewModeEnum.Results Then
							' Integer compared with Nothing is a comparison with 0, so a count of
							' zero is hidden in Results view the same way a missing lookup is.
							If DiscountCodeID_NoOfUses = Nothing Then Return False
							Return True
						Else
							Return True
						End If
					Case Else
						Return False
				End Select
			End Get
		End Property

	<VSEditor("tblDiscountCode", "NoUsed")>
	Public ReadOnly Property DiscountCodeID_NoUsed() As Integer
			Get
				If Bootstrapper.isDesignMode Then Return 1
				' Coalesced to 0 when no discount code lookup is resolved.
				Return If(DiscountCodeID_DiscountCodeLK?.NoUsed, 0)
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_NoUsed_Label() As String
			Get
				Dim msgStr As String = ""
				If UserGetLabelDsc("DiscountCodeID_NoUsed", msgStr) = False Then
					msgStr = EnsembleViewModel.GetTextString("NoUsed", "No Used")
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_NoUsed_Visible() As Boolean
			Get
				Select Case UserCodeCheckVisibility("DiscountCodeID_NoUsed")
					Case CheckVisibilityEnum.Hide
						Return False
					Case CheckVisibilityEnum.Show
						Return True
					Case CheckVisibilityEnum.Default
						If ViewMode = ViewModeEnum.Results Then
							' Zero uses, or no lookup, hides the column in Results view.
							If DiscountCodeID_NoUsed = Nothing Then Return False
							Return True
						Else
							Return True
						End If
					Case Else
						Return False
				End Select
			End Get
		End Property

	<VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
	Public ReadOnly Property DiscountCodeID_Email() As String
			Get
				If Bootstrapper.isDesignMode Then Return "(Email Value)"
				Return DiscountCodeID_DiscountCodeLK?.Email
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_Email_Label() As String
			Get
				Dim msgStr As String = ""
				If UserGetLabelDsc("DiscountCodeID_Email", msgStr) = False Then
					msgStr = EnsembleViewModel.GetTextString("Email", "Email")
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_Email_Visible() As Boolean
			Get
				Select Case UserCodeCheckVisibility("DiscountCodeID_Email")
					Case CheckVisibilityEnum.Hide
						Return False
					Case CheckVisibilityEnum.Show
						Return True
					Case CheckVisibilityEnum.Default
						If ViewMode = ViewModeEnum.Results Then
							' A blank or missing email hides the column in Results view.
							If DiscountCodeID_Email = "" Then Return False
							Return True
						Else
							Return True
						End If
					Case Else
						Return False
				End Select
			End Get
		End Property

	<VSEditor("tblDiscountCode", "ServiceType")>
	Public ReadOnly Property DiscountCodeID_ServiceType() As Guid?
			Get
				If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
				' Nothing when no discount code lookup is resolved, or when the record holds no
				' service type.
				Return DiscountCodeID_DiscountCodeLK?.ServiceType
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_ServiceType_Label() As String
			Get
				Dim msgStr As String = ""
				If UserGetLabelDsc("DiscountCodeID_ServiceType", msgStr) = False Then
					msgStr = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
				End If
				Return msgStr
			End Get
		End Property

		Public ReadOnly Property DiscountCodeID_ServiceType_Visible() As Boolean
			Get
				Select Case UserCodeCheckVisibility("DiscountCodeID_ServiceType")
					Case CheckVisibilityEnum.Hide
						Return False
					Case CheckVisibilityEnum.Show
						Return True
					Case CheckVisibilityEnum.Default
						If ViewMode = ViewModeEnum.Results Then
							' Only a missing Guid hides the column in Results view, because Guid?
							' has no empty-string form.
							If DiscountCodeID_ServiceType Is Nothing Then Return False
							Return True
						Else
							Return True
						End If
					Case Else
						Return False
				End Select
			End Get
		End Property
	#End Region

#End Region

End Class
