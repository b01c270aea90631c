' Exposes read-only projections of a linked invoice row and a linked discount code row on an
' audition applicant, each field offered as a raw value, often a formatted text, a label and a
' visibility flag. Invoice fields read through InvoiceTransID_DLInvoiceLK, while discount code
' fields read through DiscountCodeID_DiscountCodeLK, which resolves and caches the matching lookup
' row by DiscountCodeID. Every Formatted, Label and Visible getter first offers the decision to a
' user hook (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) and falls back to
' its own built-in rule only when the hook declines or answers VisibleLogic. In design mode each
' value getter returns a fixed placeholder before any lookup is read.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.Bootstrapper
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

#Region " Fields & Properties - InvoiceTransID "

    ' from tblDLInvoice.PaidValue
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue() As Decimal
        Get
            ' A placeholder 1 is returned in design mode before the invoice lookup is touched, so
            ' the designer never depends on a linked invoice being present.
            If isDesignMode Then Return 1
            Dim _result As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            ' With no linked invoice the amount is 0, which cannot be told apart from an invoice
            ' whose PaidValue really is 0; both make the View-mode rule in
            ' InvoiceTransID_PaidValue_Visible hide the field.
            If (_result Is Nothing) Then Return 0
            Return _result.PaidValue
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted() As String
        Get
            Dim _result As String = ""
            ' UserGetFormattedValue gets the first chance to fill _result; only when it returns
            ' False is the built-in currency format applied.
            If Not UserGetFormattedValue("InvoiceTransID_PaidValue", _result) Then
                ' The c format follows the current culture's currency pattern, so 12.5 under a
                ' two-decimal culture shows as 12.50 with that culture's symbol, and an unlinked
                ' invoice shows the currency form of 0.
                _result = $"{InvoiceTransID_PaidValue:c}"
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Label() As String
        Get
            Dim _result As String = ""
            ' When the label hook declines, EnsembleViewModel.GetTextString is asked with the
            ' column key and a readable caption, the same two-step pattern every _Label property
            ' in this class follows.
            If Not UserGetLabelDsc("InvoiceTransID_PaidValue", _result) Then
                _result = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Visible() As Boolean
        Get
            ' The hook's answer wins outright for VisibleFalse and VisibleTrue; VisibleLogic
            ' defers to the ViewMode rule below, and any other enum value hides the field. Every
            ' _Visible property here repeats this three-way shape.
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case CheckVisibilityEnum.VisibleFalse : Return False
                Case CheckVisibilityEnum.VisibleTrue : Return True
                Case CheckVisibilityEnum.VisibleLogic
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Only ViewModeEnum.View hides an empty value, and here empty means 0;
                            ' in any other mode the field is shown even when the amount is 0 or no
                            ' invoice is linked.
                            If (InvoiceTransID_PaidValue = 0) Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ' ViewModel from tblDLInvoice.Status
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status() As String
        Get
            ' The placeholder D is one of the codes InvoiceTransID_Status_Formatted recognises, so
            ' design mode shows Disputed.
            If isDesignMode Then Return "D"
            Dim _result As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            ' Nothing, not an empty string, marks an unlinked invoice; the Formatted and Visible
            ' properties below both handle it.
            If (_result Is Nothing) Then Return Nothing
            Return _result.Status
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Formatted() As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_Status", _result) Then
                Dim _value As String = InvoiceTransID_Status
                ' Nothing is handled before the Select Case so an unlinked invoice formats as
                ' empty text.
                If _value Is Nothing Then
                    _result = ""
                Else
                    ' Unrecognised codes format as empty text, yet InvoiceTransID_Status_Visible
                    ' still shows the field in View mode because the raw code is not empty; for
                    ' example a status of X gives Formatted "" and Visible True.
                    Select Case _value
                        Case "D" : _result = "Disputed"
                        Case "N" : _result = "Normal"
                        Case "R" : _result = "Review"
                        Case Else : _result = ""
                    End Select
                End If
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Status", _result) Then
                _result = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case CheckVisibilityEnum.VisibleFalse : Return False
                Case CheckVisibilityEnum.VisibleTrue : Return True
                Case CheckVisibilityEnum.VisibleLogic
                    Select Case ViewMode
                        ' In Visual Basic a string compared with "" by = also matches Nothing, so
                        ' both an unlinked invoice and an empty status hide the field in View
                        ' mode.
                        Case ViewModeEnum.View : If InvoiceTransID_Status = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ' ViewModel from tblDLInvoice.OrderNo
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo() As String
        Get
            If isDesignMode Then Return "(OrderNo Value)"
            Dim _result As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            ' Nothing here for an unlinked invoice hides the field in View mode through the same
            ' Nothing-equals-empty string comparison used in InvoiceTransID_OrderNo_Visible.
            If (_result Is Nothing) Then Return Nothing
            Return _result.OrderNo
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_OrderNo", _result) Then
                _result = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case CheckVisibilityEnum.VisibleFalse : Return False
                Case CheckVisibilityEnum.VisibleTrue : Return True
                Case CheckVisibilityEnum.VisibleLogic
                    Select Case ViewMode
                        Case ViewModeEnum.View : If InvoiceTransID_OrderNo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ' ViewModel from tblDLInvoice.InvoiceHeading
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading() As String
        Get
            If isDesignMode Then Return "(InvoiceHeading Value)"
            Dim _result As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If (_result Is Nothing) Then Return Nothing
            ' Reads straight from the linked invoice row with no formatting step; the heading is
            ' shown as stored.
            Return _result.InvoiceHeading
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceHeading", _result) Then
                _result = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case CheckVisibilityEnum.VisibleFalse : Return False
                Case CheckVisibilityEnum.VisibleTrue : Return True
                Case CheckVisibilityEnum.VisibleLogic
                    Select Case ViewMode
                        ' An empty or missing heading is hidden only in View mode; other modes
                        ' always show it.
                        Case ViewModeEnum.View : If InvoiceTransID_InvoiceHeading = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ' ViewModel from tblDLInvoice.AcademicYear
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear() As System.Guid?
        Get
            ' Design mode returns a parsed GUID wrapped in the nullable, so HasValue is True and
            ' the field counts as filled.
            If isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim _result As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            ' Returning Nothing from a Guid? getter yields a nullable with no value, which is what
            ' InvoiceTransID_AcademicYear_Visible tests with HasValue.
            If (_result Is Nothing) Then Return Nothing
            Return _result.AcademicYear
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYear_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_AcademicYear", _result) Then
                _result = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case CheckVisibilityEnum.VisibleFalse : Return False
                Case CheckVisibilityEnum.VisibleTrue : Return True
                Case CheckVisibilityEnum.VisibleLogic
                    Select Case ViewMode
                        ' A nullable GUID has no empty-string form, so emptiness is judged by
                        ' HasValue; an unlinked invoice and an invoice with no academic year both
                        ' hide the field in View mode.
                        Case ViewModeEnum.View : If Not InvoiceTransID_AcademicYear.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ' ViewModel from tblDLInvoice.InvoiceType
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType() As System.Byte?
        Get
            ' The placeholder 1 maps to Pupil Charge in InvoiceTransID_InvoiceType_Formatted.
            If isDesignMode Then Return 1
            Dim _result As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            ' Nothing becomes a Byte? with no value rather than 0.
            If (_result Is Nothing) Then Return Nothing
            Return _result.InvoiceType
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted() As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_InvoiceType", _result) Then
                ' Each Case compares the nullable Byte with a constant; when the type has no value
                ' the comparison is not True, so control reaches Case Else and the text is empty.
                ' For example 12 gives Event, while 14 or an unlinked invoice gives empty text.
                Select Case InvoiceTransID_InvoiceType
                    Case 1 : _result = "Pupil Charge"
                    Case 11 : _result = "Audition"
                    Case 12 : _result = "Event"
                    Case 13 : _result = "Study"
                    Case 15 : _result = "Exams Sessions"
                    Case 2 : _result = "Group Membership"
                    Case 3 : _result = "Hire Charge"
                    Case Else : _result = ""
                End Select
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceType", _result) Then
                _result = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case CheckVisibilityEnum.VisibleFalse : Return False
                Case CheckVisibilityEnum.VisibleTrue : Return True
                Case CheckVisibilityEnum.VisibleLogic
                    Select Case ViewMode
                        ' Unlike the other invoice fields, the built-in rule never hides the
                        ' invoice type, even in View mode with no value; only the user hook can
                        ' hide it.
                        Case ViewModeEnum.View : Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region ' Fields & Properties - InvoiceTransID

#Region " Fields & Properties - DiscountCodeID_DiscountCodeLK "

    ''' <summary>
    ''' Cache of the lookup row last matched to DiscountCodeID; it is reused while its ID still
    ''' equals DiscountCodeID and is re-resolved otherwise.
    ''' </summary>
    Private m_DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
    ''' <summary>
    ''' Resolves the discount code lookup row for this applicant and lets callers link one; all
    ''' DiscountCodeID_ value getters read through it.
    ''' </summary>
    Public Property DiscountCodeID_DiscountCodeLK() As LKDiscountCodeViewModel
        Get
            ' Without a DiscountCodeID the result is Nothing and the cache is neither read nor
            ' cleared.
            If DiscountCodeID.HasValue Then
                ' When the parent record card is exactly a DiscountCodeViewModel (GetType Is, so a
                ' derived type does not match), that card's own lookup row is returned directly
                ' without comparing its ID to DiscountCodeID.
                If ParentCollection IsNot Nothing AndAlso
                        ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
                        ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(DiscountCodeViewModel) Then
                    Return DirectCast(ParentCollection.ParentRecordCardViewModel, DiscountCodeViewModel).LKDiscountCodeViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso
                    ParentCollection.DiscountCodeLK Is Nothing Then
                    Return Nothing ' parent collection lookup values not loaded, presume not linked yet.
                ElseIf ParentCollection Is Nothing AndAlso
                        DiscountCodeLK Is Nothing Then
                    Return Nothing ' parent collection lookup values not loaded, presume not linked yet.
                Else
                    ' The cached row is searched for again only when the cache is empty or holds a
                    ' different ID; DiscountCodeID has a value at this point, so the <> comparison
                    ' is well defined.
                    If m_DiscountCodeID_DiscountCodeLK Is Nothing OrElse
                            m_DiscountCodeID_DiscountCodeLK.ID <> DiscountCodeID Then
                        ' The cache is cleared first so that, if no row matches, Nothing is
                        ' returned rather than a stale row for an older ID.
                        m_DiscountCodeID_DiscountCodeLK = Nothing
                        ' The parent collection's shared lookup list takes priority; the
                        ' applicant's own DiscountCodeLK list is used only when there is no parent
                        ' collection.
                        If ParentCollection IsNot Nothing Then
                            ' Linear scan that keeps the first row whose ID matches; if none
                            ' matches, the cache stays Nothing and every later read repeats the
                            ' scan.
                            For Each _parentViewModel As LKDiscountCodeViewModel In ParentCollection.DiscountCodeLK
                                If _parentViewModel.ID = DiscountCodeID Then
                                    m_DiscountCodeID_DiscountCodeLK = _parentViewModel
                                    Exit For
                                End If
                            Next
                        Else
                            ' Same first-match scan over the applicant's own lookup list, reached
                            ' only when ParentCollection is Nothing and that list is loaded.
                            For Each _parentViewModel As LKDiscountCodeViewModel In DiscountCodeLK
                                If _parentViewModel.ID = DiscountCodeID Then
                                    m_DiscountCodeID_DiscountCodeLK = _parentViewModel
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_DiscountCodeID_DiscountCodeLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKDiscountCodeViewModel)
            ' The assigned row is cached as given. Assigning Nothing clears the cache but leaves
            ' DiscountCodeID unchanged, so the next read searches again by the old ID.
            m_DiscountCodeID_DiscountCodeLK = value
            ' When DiscountCodeID has no value the <> comparison gives no True result, so the
            ' explicit HasValue test is what makes linking a first code update the ID;
            ' re-assigning a row with the same ID changes nothing and sets no modified flag.
            If m_DiscountCodeID_DiscountCodeLK IsNot Nothing AndAlso
                       (DiscountCodeID <> m_DiscountCodeID_DiscountCodeLK.ID OrElse
                       Not DiscountCodeID.HasValue) Then
                Me.DiscountCodeID = m_DiscountCodeID_DiscountCodeLK.ID
                ' An attached applicant flags its ParentCollection as modified instead of itself;
                ' a detached one sets its own Modified.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property DiscountCodeID_DisplayName() As String
        Get
            If isDesignMode Then Return "(DisplayName)"
            ' Reads through DiscountCodeID_DiscountCodeLK, so it is Nothing whenever the lookup
            ' cannot be resolved, including when lookup lists are not yet loaded.
            Dim _result As LKDiscountCodeViewModel = DiscountCodeID_DiscountCodeLK
            If (_result Is Nothing) Then Return Nothing
            Return _result.DisplayName
        End Get
    End Property

    ' ViewModel from tblDiscountCode.DiscountCode
    <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
    Public ReadOnly Property DiscountCodeID_DiscountCode() As String
        Get
            If isDesignMode Then Return "(DiscountCode Value)"
            ' Like every DiscountCodeID_ value getter, this goes through the resolving property,
            ' so each read may trigger the cache check and, on a miss, a scan.
            Dim _result As LKDiscountCodeViewModel = DiscountCodeID_DiscountCodeLK
            If (_result Is Nothing) Then Return Nothing
            Return _result.DiscountCode
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCode_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_DiscountCode", _result) Then
                _result = EnsembleViewModel.GetTextString("DiscountCode", "Discount Code")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
                Case CheckVisibilityEnum.VisibleFalse : Return False
                Case CheckVisibilityEnum.VisibleTrue : Return True
                Case CheckVisibilityEnum.VisibleLogic
                    Select Case ViewMode
                        ' A missing code (Nothing) and an empty code both hide the field in View
                        ' mode because of Visual Basic's Nothing-equals-empty string comparison.
                        Case ViewModeEnum.View : If DiscountCodeID_DiscountCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ' ViewModel from tblDiscountCode.DiscountCodeDsc
    <VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc() As String
        Get
            If isDesignMode Then Return "(DiscountCodeDsc Value)"
            Dim _result As LKDiscountCodeViewModel = DiscountCodeID_DiscountCodeLK
            ' Nothing for an unresolved discount code hides the description in View mode through
            ' the same string comparison.
            If (_result Is Nothing) Then Return Nothing
            Return _result.DiscountCodeDsc
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", _result) Then
                _result = EnsembleViewModel.GetTextString("DiscountCodeDsc", "Discount Code")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
                Case CheckVisibilityEnum.VisibleFalse : Return False
                Case CheckVisibilityEnum.VisibleTrue : Return True
                Case CheckVisibilityEnum.VisibleLogic
                    Select Case ViewMode
                        Case ViewModeEnum.View : If DiscountCodeID_DiscountCodeDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ' ViewModel from tblDiscountCode.DiscountCodeType
    <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType() As String
        Get
            ' The placeholder P is one of the two codes DiscountCodeID_DiscountCodeType_Formatted
            ' recognises, so design mode shows Percentage.
            If isDesignMode Then Return "P"
            Dim _result As LKDiscountCodeViewModel = DiscountCodeID_DiscountCodeLK
            If (_result Is Nothing) Then Return Nothing
            Return _result.DiscountCodeType
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted() As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("DiscountCodeID_DiscountCodeType", _result) Then
                Dim _value As String = DiscountCodeID_DiscountCodeType
                If _value Is Nothing Then
                    _result = ""
                Else
                    ' Only P and V have text; any other code formats as empty, yet the field stays
                    ' visible in View mode because the raw code is not empty.
                    Select Case _value
                        Case "P" : _result = "Percentage"
                        Case "V" : _result = "Value"
                        Case Else : _result = ""
                    End Select
                End If
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_DiscountCodeType", _result) Then
                _result = EnsembleViewModel.GetTextString("DiscountCodeType", "Discount Code Type")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
                Case CheckVisibilityEnum.VisibleFalse : Return False
                Case CheckVisibilityEnum.VisibleTrue : Return True
                Case CheckVisibilityEnum.VisibleLogic
                    Select Case ViewMode
                        Case ViewModeEnum.View : If DiscountCodeID_DiscountCodeType = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ' ViewModel from tblDiscountCode.DiscountCodeValue
    <VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue() As Decimal
        Get
            If isDesignMode Then Return 1
            Dim _result As LKDiscountCodeViewModel = DiscountCodeID_DiscountCodeLK
            ' 0 stands in for an unresolved discount code, so it cannot be told apart from a code
            ' whose value is really 0.
            If (_result Is Nothing) Then Return 0
            Return _result.DiscountCodeValue
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted() As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", _result) Then
                ' The currency format is applied without reading DiscountCodeID_DiscountCodeType,
                ' so a code of type P with value 10 is shown in the same currency form as a type V
                ' code of 10.
                _result = $"{DiscountCodeID_DiscountCodeValue:c}"
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", _result) Then
                _result = EnsembleViewModel.GetTextString("DiscountCodeValue", "Discount Code Value")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
                Case CheckVisibilityEnum.VisibleFalse : Return False
                Case CheckVisibilityEnum.VisibleTrue : Return True
                Case CheckVisibilityEnum.VisibleLogic
                    Select Case ViewMode
                        ' A zero value, which includes an unresolved code, hides the field in View
                        ' mode only.
                        Case ViewModeEnum.View : If DiscountCodeID_DiscountCodeValue = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ' ViewModel from tblDiscountCode.NoOfUses
    <VSEditor("tblDiscountCode", "NoOfUses")>
    Public ReadOnly Property DiscountCodeID_NoOfUses() As System.Int32
        Get
            If isDesignMode Then Return 1
            Dim _result As LKDiscountCodeViewModel = DiscountCodeID_DiscountCodeLK
            ' Unresolved discount codes read as 0 uses, which the View-mode rule in
            ' DiscountCodeID_NoOfUses_Visible then hides.
            If (_result Is Nothing) Then Return 0
            Return _result.NoOfUses
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoOfUses_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_NoOfUses", _result) Then
                _result = EnsembleViewModel.GetTextString("NoOfUses", "No Of Uses")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoOfUses_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
                Case CheckVisibilityEnum.VisibleFalse : Return False
                Case CheckVisibilityEnum.VisibleTrue : Return True
                Case CheckVisibilityEnum.VisibleLogic
                    Select Case ViewMode
                        ' Zero permitted uses and an unresolved code look the same here and are
                        ' both hidden in View mode.
                        Case ViewModeEnum.View : If DiscountCodeID_NoOfUses = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ' ViewModel from tblDiscountCode.NoUsed
    <VSEditor("tblDiscountCode", "NoUsed")>
    Public ReadOnly Property DiscountCodeID_NoUsed() As System.Int32
        Get
            If isDesignMode Then Return 1
            Dim _result As LKDiscountCodeViewModel = DiscountCodeID_DiscountCodeLK
            ' Unresolved discount codes read as 0 here, the same value a code that has never been
            ' used would give.
            If (_result Is Nothing) Then Return 0
            Return _result.NoUsed
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoUsed_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_NoUsed", _result) Then
                _result = EnsembleViewModel.GetTextString("NoUsed", "No Used")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoUsed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoUsed")
                Case CheckVisibilityEnum.VisibleFalse : Return False
                Case CheckVisibilityEnum.VisibleTrue : Return True
                Case CheckVisibilityEnum.VisibleLogic
                    Select Case ViewMode
                        ' A count of 0, whether real or from an unresolved code, hides the field
                        ' in View mode; other modes show it.
                        Case ViewModeEnum.View : If DiscountCodeID_NoUsed = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ' ViewModel from tblDiscountCode.Email
    <VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
    Public ReadOnly Property DiscountCodeID_Email() As String
        Get
            If isDesignMode Then Return "(Email Value)"
            Dim _result As LKDiscountCodeViewModel = DiscountCodeID_DiscountCodeLK
            ' Nothing for an unresolved code; DiscountCodeID_Email_Visible treats it the same as
            ' an empty address.
            If (_result Is Nothing) Then Return Nothing
            Return _result.Email
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Email_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_Email", _result) Then
                _result = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Email")
                Case CheckVisibilityEnum.VisibleFalse : Return False
                Case CheckVisibilityEnum.VisibleTrue : Return True
                Case CheckVisibilityEnum.VisibleLogic
                    Select Case ViewMode
                        ' Empty or missing addresses are hidden only in View mode; in every other
                        ' mode the field is shown.
                        Case ViewModeEnum.View : If DiscountCodeID_Email = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region ' Fields & Properties - DiscountCodeID_DiscountCodeLK

End Class
