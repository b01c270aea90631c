' Surfaces read-only values on the applicant view model, taken from three related lookup view
' models: an invoice, an exam board centre and an exam session. Each value comes with a display
' label, a visibility flag and, for dates, a formatted string. Value getters fetch the matching
' lookup property on every read and return one of its fields, or Nothing when the lookup is empty;
' in design mode they return a fixed value without touching the lookup. Label and visibility
' getters first ask the user hooks UserGetLabelDsc and UserCodeCheckVisibility, and fall back to
' built-in defaults only when those hooks decline. Because the visibility and formatting getters
' call the value getters, they follow the lookups' current state rather than any stored copy.
Imports System.Threading
Imports Tortenix.Xperios.Core


Partial Public Class ExamSessionApplicantViewModel
    
    #Region "Code Generated Fields - Do NOT Modify"
    #End Region
    
    #Region "Code Generated Properties - Do NOT Modify"
    
    ''' <summary>
    ''' Hide gives false, while Show and Notspecified give true. Any other enum value reaches Case
    ''' Else and gives false. ViewMode plays no part in these invoice-type flags. The key passed to
    ''' UserCodeCheckVisibility is the property name without its _Visible suffix, a convention every
    ''' flag in this class follows.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_AuditionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return true
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return true
                Case Else
                    Return false
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Follows the same rule as the AuditionInvoice flag, keyed by the EventInvoice stem.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return true
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return true
                Case Else
                    Return false
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Follows the same rule as the AuditionInvoice flag, keyed by the StudyInvoice stem.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return true
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return true
                Case Else
                    Return false
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Follows the same rule as the AuditionInvoice flag, keyed by the ExamSessionInvoice stem.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return true
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return true
                Case Else
                    Return false
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Follows the same rule as the AuditionInvoice flag, keyed by the ResourcePurchase stem.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ResourcePurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return true
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return true
                Case Else
                    Return false
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Follows the same rule as the AuditionInvoice flag, keyed by the TermlyInvoice stem.
    ''' Notspecified means visible here even in View mode.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return true
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return true
                Case Else
                    Return false
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Reads PaymentSchedule from the invoice lookup as a nullable Guid. The VSEditor attribute
    ''' ties the property to the tblDLInvoice column of that name for the editor.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaymentSchedule")>  _
    Public ReadOnly Property InvoiceTransID_PaymentSchedule As Nullable(Of Guid)
        Get
            ' In design mode this returns before InvoiceTransID_DLInvoiceLK is read, so the
            ' designer needs no loaded invoice.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim nonDefaultLookup as LKDLInvoiceViewModel
            nonDefaultLookup = InvoiceTransID_DLInvoiceLK
            ' With no invoice lookup, Nothing becomes a Nullable whose HasValue is false. For
            ' plain Guid or DateTime properties later in this class, the same Return Nothing gives
            ' the type's default value instead.
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.PaymentSchedule
        End Get
    End Property
    
Public ReadOnly Property InvoiceTransID_PaymentSchedule_Label As String
get
Dim mLabel As String = ""
' UserGetLabelDsc fills mLabel by reference and returns true when it supplies a label. On false,
' the language lookup is used with the bare column name as key and an English default as fallback
' text, rather than the prefixed property name.
If(UserGetLabelDsc("InvoiceTransID_PaymentSchedule", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
End If

' Reached only when the override answered true, so whatever it put in mLabel is returned as is,
' even an empty string.
Return mLabel
End Get
End Property

Public ReadOnly Property InvoiceTransID_PaymentSchedule_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("InvoiceTransID_PaymentSchedule")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		' Only View mode hides an empty value. With no invoice lookup the getter yields no value,
		' so HasValue is false and the flag is false. In Update or Filter mode, or when a schedule
		' is present, the flag is true.
		if (ViewMode = DataViewModes.View) Then 
			' Member access binds tighter than Not, so this negates HasValue itself, not the
			' nullable value.
			if(Not(InvoiceTransID_PaymentSchedule).HasValue) then
				return false
			Else
				return true
			End if
		End If
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' A plain Guid cannot hold Nothing, so a missing invoice lookup reads the same as a lookup
    ''' whose CreatedBy holds the default Guid.
    ''' </summary>
    <VSEditor("tblDLInvoice", "CreatedBy")>  _
    Public ReadOnly Property InvoiceTransID_CreatedBy As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim nonDefaultLookup as LKDLInvoiceViewModel
            nonDefaultLookup = InvoiceTransID_DLInvoiceLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.CreatedBy
        End Get
    End Property
    
Public ReadOnly Property InvoiceTransID_CreatedBy_Label As String
get
Dim mLabel As String = ""
' Uses the fallback key CreatedBy with default text Created By when no user label is supplied.
If(UserGetLabelDsc("InvoiceTransID_CreatedBy", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property InvoiceTransID_CreatedBy_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("InvoiceTransID_CreatedBy")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		' Every branch of this ViewMode Select is empty. Notspecified therefore reaches Return
		' true in View, Update, Filter and any other mode, and CreatedBy is not hidden for being
		' empty.
		Select Case ViewMode 
			Case DataViewModes.View
			Case DataViewModes.Update
			Case DataViewModes.Filter
		End Select
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' Reads the Tags string from the invoice lookup, with MaxLength 4000 declared on the editor
    ''' attribute. A missing lookup returns Nothing, not an empty string.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>  _
    Public ReadOnly Property InvoiceTransID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If
            Dim nonDefaultLookup as LKDLInvoiceViewModel
            nonDefaultLookup = InvoiceTransID_DLInvoiceLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.Tags
        End Get
    End Property
    
Public ReadOnly Property InvoiceTransID_Tags_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("InvoiceTransID_Tags", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("Tags", "Tags")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property InvoiceTransID_Tags_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("InvoiceTransID_Tags")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		if (ViewMode = DataViewModes.View) Then 
			' VB string equality treats Nothing as equal to "". So both a missing invoice lookup
			' and a blank Tags value hide the field in View mode.
			if(InvoiceTransID_Tags = "") then
				return false
			Else
				return true
			End if
		End If
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' Reads a nullable date from the invoice lookup. In design mode the date literal string is
    ''' converted with CType, so the designer shows a fixed date.
    ''' </summary>
    <VSEditor("tblDLInvoice", "ExportedDate")>  _
    Public ReadOnly Property InvoiceTransID_ExportedDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType("01-Jan-2000",Date)
            End If
            Dim nonDefaultLookup as LKDLInvoiceViewModel
            nonDefaultLookup = InvoiceTransID_DLInvoiceLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.ExportedDate
        End Get
    End Property
    
Public ReadOnly Property InvoiceTransID_ExportedDate_Formatted As String
Get
Dim mFormatted As String = ""
' UserGetFormattedValue gets first say and fills mFormatted by reference. When it returns false,
' the built-in format applies.
If(UserGetFormattedValue("InvoiceTransID_ExportedDate", mFormatted) = false) Then
	' Formats only a present date, so a missing lookup or an unexported invoice leaves the result
	' as "". For example, the design-mode value formatted under an English UI culture gives
	' "01-Jan-00".
	If InvoiceTransID_ExportedDate.HasValue then
		' The pattern gives a two-digit day, an abbreviated month name and a two-digit year. The
		' month name comes from CurrentUICulture, so it follows the user's display language rather
		' than CurrentCulture.
		mFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture,"{0:dd-MMM-yy}", InvoiceTransID_ExportedDate)
	End If
End If
Return mFormatted
End Get
End Property

Public ReadOnly Property InvoiceTransID_ExportedDate_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("InvoiceTransID_ExportedDate", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("ExportedDate", "Exported Date")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property InvoiceTransID_ExportedDate_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("InvoiceTransID_ExportedDate")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		if (ViewMode = DataViewModes.View) Then 
			' In View mode a missing export date hides the field. Elsewhere it stays visible, with
			' "" as its formatted text.
			if(Not(InvoiceTransID_ExportedDate).HasValue) then
				return false
			Else
				return true
			End if
		End If
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' Reads the centre description, MaxLength 100, from the ExamCentre lookup rather than the
    ''' invoice lookup. Nothing is returned when that lookup is empty.
    ''' </summary>
    <VSEditor("tblExamBoardCentre", "ExamBoardCentreDsc", MaxLength:=100)>  _
    Public ReadOnly Property ExamCentre_ExamBoardCentreDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamBoardCentreDsc Value)"
            End If
            Dim nonDefaultLookup as LKExamBoardCentreViewModel
            nonDefaultLookup = ExamCentre_ExamBoardCentreLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.ExamBoardCentreDsc
        End Get
    End Property
    
Public ReadOnly Property ExamCentre_ExamBoardCentreDsc_Label As String
get
Dim mLabel As String = ""
' Uses the fallback key ExamBoardCentreDsc with the default text Exam Board Centre.
If(UserGetLabelDsc("ExamCentre_ExamBoardCentreDsc", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("ExamBoardCentreDsc", "Exam Board Centre")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property ExamCentre_ExamBoardCentreDsc_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ExamCentre_ExamBoardCentreDsc")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		if (ViewMode = DataViewModes.View) Then 
			' A missing centre lookup gives Nothing, which equals "" here, so View mode hides the
			' field as it would a blank description.
			if(ExamCentre_ExamBoardCentreDsc = "") then
				return false
			Else
				return true
			End if
		End If
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' A plain Guid from the centre lookup, so an empty lookup reads as the default Guid rather
    ''' than as no value.
    ''' </summary>
    <VSEditor("tblExamBoardCentre", "ExamBoard")>  _
    Public ReadOnly Property ExamCentre_ExamBoard As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim nonDefaultLookup as LKExamBoardCentreViewModel
            nonDefaultLookup = ExamCentre_ExamBoardCentreLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.ExamBoard
        End Get
    End Property
    
Public ReadOnly Property ExamCentre_ExamBoard_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("ExamCentre_ExamBoard", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property ExamCentre_ExamBoard_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ExamCentre_ExamBoard")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		' As with CreatedBy, this empty ViewMode Select leaves Notspecified at true in every mode.
		Select Case ViewMode 
			Case DataViewModes.View
			Case DataViewModes.Update
			Case DataViewModes.Filter
		End Select
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
''' <summary>
''' Only a label and a flag exist here for Archive; both resolve through the ExamCentre_Archive key.
''' </summary>
Public ReadOnly Property ExamCentre_Archive_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("ExamCentre_Archive", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("Archive", "Archive")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property ExamCentre_Archive_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ExamCentre_Archive")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		' The ViewMode branches are empty, so the flag is true unless user code answers Hide or an
		' unknown value.
		Select Case ViewMode 
			Case DataViewModes.View
			Case DataViewModes.Update
			Case DataViewModes.Filter
		End Select
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' Reads from the exam session lookup, ExamSession_ExamSessionLK, which is fetched again on
    ''' each read. Nothing is returned when no session is linked.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>  _
    Public ReadOnly Property ExamSession_ExamSessionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamSessionDsc Value)"
            End If
            Dim nonDefaultLookup as LKExamSessionViewModel
            nonDefaultLookup = ExamSession_ExamSessionLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.ExamSessionDsc
        End Get
    End Property
    
Public ReadOnly Property ExamSession_ExamSessionDsc_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("ExamSession_ExamSessionDsc", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property ExamSession_ExamSessionDsc_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ExamSession_ExamSessionDsc")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		if (ViewMode = DataViewModes.View) Then 
			' An absent session or a blank description, Nothing or "", hides this in View mode
			' only.
			if(ExamSession_ExamSessionDsc = "") then
				return false
			Else
				return true
			End if
		End If
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' The session code is limited to 30 characters by the editor attribute and returns Nothing
    ''' without a session.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionCode", MaxLength:=30)>  _
    Public ReadOnly Property ExamSession_ExamSessionCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamSessionCode Value)"
            End If
            Dim nonDefaultLookup as LKExamSessionViewModel
            nonDefaultLookup = ExamSession_ExamSessionLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.ExamSessionCode
        End Get
    End Property
    
Public ReadOnly Property ExamSession_ExamSessionCode_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("ExamSession_ExamSessionCode", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("ExamSessionCode", "Exam Session Code")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property ExamSession_ExamSessionCode_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ExamSession_ExamSessionCode")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		if (ViewMode = DataViewModes.View) Then 
			' Same emptiness test as the description, applied to the code string.
			if(ExamSession_ExamSessionCode = "") then
				return false
			Else
				return true
			End if
		End If
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' A plain Guid, so a missing session yields the default Guid.
    ''' </summary>
    <VSEditor("tblExamSession", "ServiceType")>  _
    Public ReadOnly Property ExamSession_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim nonDefaultLookup as LKExamSessionViewModel
            nonDefaultLookup = ExamSession_ExamSessionLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.ServiceType
        End Get
    End Property
    
Public ReadOnly Property ExamSession_ServiceType_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("ExamSession_ServiceType", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property ExamSession_ServiceType_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ExamSession_ServiceType")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		' Empty mode branches mean Notspecified always gives true for ServiceType.
		Select Case ViewMode 
			Case DataViewModes.View
			Case DataViewModes.Update
			Case DataViewModes.Filter
		End Select
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' DateTime is not nullable, so Return Nothing with no session yields Date.MinValue. The
    ''' _Visible flag tests for that value.
    ''' </summary>
    <VSEditor("tblExamSession", "StartDate")>  _
    Public ReadOnly Property ExamSession_StartDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType("01-Jan-2000",Date)
            End If
            Dim nonDefaultLookup as LKExamSessionViewModel
            nonDefaultLookup = ExamSession_ExamSessionLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.StartDate
        End Get
    End Property
    
Public ReadOnly Property ExamSession_StartDate_Formatted As String
Get
Dim mFormatted As String = ""
If(UserGetFormattedValue("ExamSession_StartDate", mFormatted) = false) Then
	' There is no HasValue guard here, so a missing session formats Date.MinValue. Under an
	' English UI culture that gives "01-Jan-01" instead of "".
	mFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture,"{0:dd-MMM-yy}", ExamSession_StartDate)
End If
Return mFormatted
End Get
End Property

Public ReadOnly Property ExamSession_StartDate_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("ExamSession_StartDate", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property ExamSession_StartDate_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ExamSession_StartDate")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		if (ViewMode = DataViewModes.View) Then 
			' Date.MinValue stands in for an empty start date. A missing session therefore hides
			' the field in View mode, while other modes still show it.
			if(ExamSession_StartDate = Date.MinValue) then
				return false
			Else
				return true
			End if
		End If
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' Mirrors StartDate: a plain DateTime that becomes Date.MinValue when the session lookup is
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblExamSession", "EndDate")>  _
    Public ReadOnly Property ExamSession_EndDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType("01-Jan-2000",Date)
            End If
            Dim nonDefaultLookup as LKExamSessionViewModel
            nonDefaultLookup = ExamSession_ExamSessionLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.EndDate
        End Get
    End Property
    
Public ReadOnly Property ExamSession_EndDate_Formatted As String
Get
Dim mFormatted As String = ""
If(UserGetFormattedValue("ExamSession_EndDate", mFormatted) = false) Then
	' Formats without a presence check, as StartDate does. The text depends on CurrentUICulture
	' unless UserGetFormattedValue supplies its own.
	mFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture,"{0:dd-MMM-yy}", ExamSession_EndDate)
End If
Return mFormatted
End Get
End Property

Public ReadOnly Property ExamSession_EndDate_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("ExamSession_EndDate", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("EndDate", "End Date")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property ExamSession_EndDate_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ExamSession_EndDate")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		if (ViewMode = DataViewModes.View) Then 
			' The MinValue comparison hides an absent end date in View mode only.
			if(ExamSession_EndDate = Date.MinValue) then
				return false
			Else
				return true
			End if
		End If
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' A plain Guid from the session lookup, with the same default-value result as ServiceType when
    ''' no session exists.
    ''' </summary>
    <VSEditor("tblExamSession", "AcademicYear")>  _
    Public ReadOnly Property ExamSession_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim nonDefaultLookup as LKExamSessionViewModel
            nonDefaultLookup = ExamSession_ExamSessionLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.AcademicYear
        End Get
    End Property
    
Public ReadOnly Property ExamSession_AcademicYear_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("ExamSession_AcademicYear", mLabel) = false) Then
	' Uses the fallback key AcademicYear with the default text Academic Year.
	Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property ExamSession_AcademicYear_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ExamSession_AcademicYear")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		' The empty branches keep AcademicYear visible in all modes when user code gives no
		' answer.
		Select Case ViewMode 
			Case DataViewModes.View
			Case DataViewModes.Update
			Case DataViewModes.Filter
		End Select
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' Long text, up to MaxLength 10000, that returns Nothing without a session.
    ''' </summary>
    <VSEditor("tblExamSession", "FullDsc", MaxLength:=10000)>  _
    Public ReadOnly Property ExamSession_FullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            End If
            Dim nonDefaultLookup as LKExamSessionViewModel
            nonDefaultLookup = ExamSession_ExamSessionLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.FullDsc
        End Get
    End Property
    
Public ReadOnly Property ExamSession_FullDsc_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("ExamSession_FullDsc", mLabel) = false) Then
	' The language key is FullDsc and its English fallback is just Full, so the label differs from
	' the property stem.
	Return XperiosLanguage.GetLanguageString("FullDsc", "Full")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property ExamSession_FullDsc_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ExamSession_FullDsc")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		if (ViewMode = DataViewModes.View) Then 
			' A missing session makes this Nothing, which compares equal to "" and hides the field
			' in View mode.
			if(ExamSession_FullDsc = "") then
				return false
			Else
				return true
			End if
		End If
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' Another long text field, MaxLength 10000, with the same design-mode and Nothing rules.
    ''' </summary>
    <VSEditor("tblExamSession", "Audience", MaxLength:=10000)>  _
    Public ReadOnly Property ExamSession_Audience As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            End If
            Dim nonDefaultLookup as LKExamSessionViewModel
            nonDefaultLookup = ExamSession_ExamSessionLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.Audience
        End Get
    End Property
    
Public ReadOnly Property ExamSession_Audience_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("ExamSession_Audience", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("Audience", "Audience")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property ExamSession_Audience_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ExamSession_Audience")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		if (ViewMode = DataViewModes.View) Then 
			' Blank or absent audience text hides the field only when ViewMode is View.
			if(ExamSession_Audience = "") then
				return false
			Else
				return true
			End if
		End If
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' A nullable Guid, so a missing session gives no value, unlike ServiceType. The visibility
    ''' test uses HasValue rather than a default-value comparison.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivitySection")>  _
    Public ReadOnly Property ExamSession_ActivitySection As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim nonDefaultLookup as LKExamSessionViewModel
            nonDefaultLookup = ExamSession_ExamSessionLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.ActivitySection
        End Get
    End Property
    
Public ReadOnly Property ExamSession_ActivitySection_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("ExamSession_ActivitySection", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property ExamSession_ActivitySection_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ExamSession_ActivitySection")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		if (ViewMode = DataViewModes.View) Then 
			' Not applies to HasValue, so a session without an ActivitySection, or no session at
			' all, hides this in View mode.
			if(Not(ExamSession_ActivitySection).HasValue) then
				return false
			Else
				return true
			End if
		End If
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' Same nullable pattern as ActivitySection, reading ActivityLevel from the session lookup.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivityLevel")>  _
    Public ReadOnly Property ExamSession_ActivityLevel As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim nonDefaultLookup as LKExamSessionViewModel
            nonDefaultLookup = ExamSession_ExamSessionLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.ActivityLevel
        End Get
    End Property
    
Public ReadOnly Property ExamSession_ActivityLevel_Label As String
get
Dim mLabel As String = ""
If(UserGetLabelDsc("ExamSession_ActivityLevel", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
End If

Return mLabel
End Get
End Property

Public ReadOnly Property ExamSession_ActivityLevel_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ExamSession_ActivityLevel")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		if (ViewMode = DataViewModes.View) Then 
			' In View mode the field shows only when ActivityLevel has a value; in Update and
			' Filter it always shows.
			if(Not(ExamSession_ActivityLevel).HasValue) then
				return false
			Else
				return true
			End if
		End If
		Return true
	Case Else
		Return false
End Select
End Get
End Property
    
    ''' <summary>
    ''' Long text from the session lookup, MaxLength 10000, returning Nothing when no session is
    ''' linked.
    ''' </summary>
    <VSEditor("tblExamSession", "MinimumRequirements", MaxLength:=10000)>  _
    Public ReadOnly Property ExamSession_MinimumRequirements As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            End If
            Dim nonDefaultLookup as LKExamSessionViewModel
            nonDefaultLookup = ExamSession_ExamSessionLK
            If nonDefaultLookup Is Nothing Then
                Return Nothing
            End If
            Return nonDefaultLookup.MinimumRequirements
        End Get
    End Property
    
Public ReadOnly Property ExamSession_MinimumRequirements_Label As String
get
Dim mLabel As String = ""
' Uses the fallback key MinimumRequirements with the default text Minimum Requirements, unless
' UserGetLabelDsc supplies a label first.
If(UserGetLabelDsc("ExamSession_MinimumRequirements", mLabel) = false) Then
	Return XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
End If

Return mLabel
End Get
End Property

    #End Region
    
End Class
