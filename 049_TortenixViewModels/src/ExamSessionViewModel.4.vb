' Exposes lookup lists and the fields of the selected service type for an exam session record view
' model. Each Available...LK property filters its backing list to entries whose Archive is False,
' building a new list on every read. ServiceType_ServiceTypeLK resolves ServiceType to an entry of
' ServiceTypeLK and caches it in m_ServiceType_ServiceTypeLK. Every ServiceType_ field reads
' through that entry, so when no entry matches they yield Nothing, False or 0. Each field has a
' _Label property that tries UserGetLabelDsc before EnsembleViewModel.GetTextString, and a
' _Visible property driven by UserCodeCheckVisibility and ViewMode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class ExamSessionViewModel
  Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.ExamSessionModel)

#Region "Lookup Lists"

  ''' <summary>
  ''' Gets the list of active Ledger Codes
  ''' </summary>
  Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Get
      ' Filters on every read, giving a new list in source order that holds only entries whose
      ' Archive is False, so adding to the result does not change LedgerCodeLK. An empty source
      ' gives an empty list, but an unset source gives Nothing, so a binding must handle both.
      If LedgerCodeLK IsNot Nothing Then
        Return LedgerCodeLK.Where(Function(l) Not l.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets the list of available Exam Boards
  ''' </summary>
  Public Property ExamBoardLK As List(Of LKExamBoardViewModel)

  ''' <summary>
  ''' Gets the list of active Exam Boards
  ''' </summary>
  Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
    Get
      ' Applies the same filter to ExamBoardLK: with entries A (Archive False) and B (Archive
      ' True), the result holds only A.
      If ExamBoardLK IsNot Nothing Then
        Return ExamBoardLK.Where(Function(l) Not l.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets the list of available VAT Codes
  ''' </summary>
  Public Property VATCodeLK As List(Of LKVATCodeViewModel)

  ''' <summary>
  ''' Gets the list of active VAT Codes
  ''' </summary>
  Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
    Get
      ' Rebuilt from VATCodeLK on each read, so a change to an entry's Archive flag shows on the
      ' next read without any refresh call.
      If VATCodeLK IsNot Nothing Then
        Return VATCodeLK.Where(Function(l) Not l.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets the list of available Tortenix Application Forms
  ''' </summary>
  Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)

  ''' <summary>
  ''' Gets the list of active Tortenix Application Forms
  ''' </summary>
  Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      ' Same rule as the ledger codes: active entries only, a new list per read, and Nothing when
      ' TortenixFormLK is not set.
      If TortenixFormLK IsNot Nothing Then
        Return TortenixFormLK.Where(Function(l) Not l.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets the list of available Discount Codes
  ''' </summary>
  Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)

  ''' <summary>
  ''' Gets the list of active Discount Codes
  ''' </summary>
  Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Get
      ' Nothing when DiscountCodeLK is unset, otherwise a fresh list of the entries that are not
      ' archived.
      If DiscountCodeLK IsNot Nothing Then
        Return DiscountCodeLK.Where(Function(l) Not l.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets the list of available Leave Reasons
  ''' </summary>
  Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)

  ''' <summary>
  ''' Gets the list of active Leave Reasons
  ''' </summary>
  Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Get
      ' Same filter for LeaveReasonLK; because the list is rebuilt each time, two reads return
      ' different list instances with the same entries.
      If LeaveReasonLK IsNot Nothing Then
        Return LeaveReasonLK.Where(Function(l) Not l.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

#End Region

#Region "Service Type"

  ''' <summary>
  ''' Maps this record's ServiceType to its lookup entry and keeps the match in
  ''' m_ServiceType_ServiceTypeLK, so repeated reads skip the scan while the cached ID still equals
  ''' ServiceType.
  ''' </summary>
  Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Get
      ' With no ServiceTypeLK loaded, the getter returns Nothing and leaves the cached field
      ' untouched, so every ServiceType_ field below reads as Nothing, False or 0.
      If ServiceTypeLK Is Nothing Then
        Return Nothing
      Else
        ' Search again only when nothing is cached or the cached ID no longer equals ServiceType.
        ' If no entry matches, the field is left as Nothing.
        If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
          ' Clearing before the scan means a failed search drops the stale entry. Since a Nothing
          ' cache fails the test above, every later read scans again until some entry matches
          ' ServiceType.
          m_ServiceType_ServiceTypeLK = Nothing
          ' Linear scan in list order, where Exit For keeps the first entry whose ID equals
          ' ServiceType. Example: ServiceType 5 with entries whose IDs are 3, 5 and 5 picks the
          ' second entry, never the third.
          For Each serviceTypeItem As LKServiceTypeViewModel In ServiceTypeLK
            If serviceTypeItem.ID = ServiceType Then
              m_ServiceType_ServiceTypeLK = serviceTypeItem
              Exit For
            End If
          Next
        End If
        Return m_ServiceType_ServiceTypeLK
      End If
    End Get
    Set(value As LKServiceTypeViewModel)
      ' The value is stored even when it is Nothing. That clears the cache but leaves ServiceType
      ' unchanged, so the next get searches ServiceTypeLK again and can return the entry for the
      ' old ServiceType.
      m_ServiceType_ServiceTypeLK = value
      ' Only a non-Nothing entry with a different ID writes ServiceType and sets Modified, so
      ' choosing the entry that already matches leaves Modified as it was.
      If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
        ServiceType = m_ServiceType_ServiceTypeLK.ID
        Modified = True
      End If
    End Set
  End Property

  Public ReadOnly Property ServiceType_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' The null-conditional gives Nothing when no entry resolves. In design mode the getter
        ' returns fixed text and never reads the lookup.
        Return ServiceType_ServiceTypeLK?.DisplayName
      End If
    End Get
  End Property

  <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
  Public ReadOnly Property ServiceType_ServiceTypeDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ServiceTypeDsc Value)"
      Else
        ' Nothing when ServiceType_ServiceTypeLK is Nothing. The visibility test below relies on
        ' how VB compares that Nothing with an empty string.
        Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
    Get
      Dim labelText As String = ""
      ' UserGetLabelDsc is tried first with the full property name. Only when it returns False
      ' does EnsembleViewModel.GetTextString supply the label, called with the bare column name
      ' and the English text as its second argument. Every _Label property below follows this
      ' pattern.
      If Not UserGetLabelDsc("ServiceType_ServiceTypeDsc", labelText) Then labelText = EnsembleViewModel.GetTextString("ServiceTypeDsc", "Service Type")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
    Get
      ' Hidden and Visible force the result. UseDefault hides the field only in View mode when it
      ' is empty. Any other enum value hides it.
      Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then
            ' VB's = operator treats a Nothing string as equal to "", so in View mode an
            ' unresolved service type hides the field just as an empty description does.
            If ServiceType_ServiceTypeDsc = "" Then Return False
            Return True
          End If
          ' Outside View mode the field is shown whatever its value.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "ServiceTypeCategory")>
  Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        ' If turns a missing entry into 0. No Case in ServiceType_ServiceTypeCategory_Formatted
        ' matches 0, so the formatted text is empty.
        Return If(ServiceType_ServiceTypeLK?.ServiceTypeCategory, CByte(0))
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
    Get
      Dim formattedText As String = ""
      ' The built-in mapping runs only when UserGetFormattedValue returns False. Select Case
      ' matches exact values, so listing 10 after 1 does not affect the result: category 7 gives
      ' Exams Sessions, and 0 or 11 gives an empty string.
      If Not UserGetFormattedValue("ServiceType_ServiceTypeCategory", formattedText) Then
        Select Case ServiceType_ServiceTypeCategory
          Case 1
            formattedText = "Centre Direct Tuition"
          Case 10
            formattedText = "Indirect Tuition"
          Case 2
            formattedText = "Event"
          Case 3
            formattedText = "School Direct Tuition"
          Case 4
            formattedText = "Group Membership"
          Case 5
            formattedText = "Audition"
          Case 6
            formattedText = "Hire"
          Case 7
            formattedText = "Exams Sessions"
          Case 8
            formattedText = "Pupil 1 to 1 Tuition"
          Case 9
            formattedText = "Study"
          Case Else
            formattedText = ""
        End Select
      End If
      Return formattedText
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ServiceType_ServiceTypeCategory", labelText) Then labelText = EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          ' Both UseDefault branches return True, so the category shows in every view mode unless
          ' user code hides it. Unlike the text fields, a category of 0 is not hidden.
          If ViewMode = ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "Department")>
  Public ReadOnly Property ServiceType_Department As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Nullable result that is Nothing when no service type entry resolves.
        Return ServiceType_ServiceTypeLK?.Department
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_Department_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ServiceType_Department", labelText) Then labelText = EnsembleViewModel.GetTextString("Department", "Department")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_Department_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_Department")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then
            ' Nullable fields test HasValue instead of comparing with "". In View mode the field
            ' therefore hides when ServiceType_Department is Nothing, which includes the case
            ' where no entry resolves.
            If Not ServiceType_Department.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=255)>
  Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TermsAndConditionsURL Value)"
      Else
        ' Returns the entry's text as stored, without checking it against the MaxLength given on
        ' the attribute.
        Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", labelText) Then labelText = EnsembleViewModel.GetTextString("TermsAndConditionsURL", "Terms And Conditions URL")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then
            ' Under VB string equality, both Nothing and "" hide the field in View mode. A value
            ' of only spaces is not equal to "" and stays visible.
            If ServiceType_TermsAndConditionsURL = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
  Public ReadOnly Property ServiceType_TermsAndConditions As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TermsAndConditions Value)"
      Else
        ' Nothing when no entry resolves. The visibility rule below then hides the field in View
        ' mode.
        Return ServiceType_ServiceTypeLK?.TermsAndConditions
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ServiceType_TermsAndConditions", labelText) Then labelText = EnsembleViewModel.GetTextString("TermsAndConditions", "Terms And Conditions")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then
            ' Same empty test as the other text fields, so long terms held in the entry show in
            ' every mode, while a missing entry hides the field only when viewing.
            If ServiceType_TermsAndConditions = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
  Public ReadOnly Property ServiceType_FromEmail As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FromEmail Value)"
      Else
        ' Read from the resolved entry each time, so a new ServiceType shows its own sender
        ' address on the next read.
        Return ServiceType_ServiceTypeLK?.FromEmail
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_FromEmail_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ServiceType_FromEmail", labelText) Then labelText = EnsembleViewModel.GetTextString("FromEmail", "From Email")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then
            ' Hides the sender address in View mode when it is Nothing or empty, and shows it
            ' otherwise.
            If ServiceType_FromEmail = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
  Public ReadOnly Property ServiceType_ReplyEmail As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ReplyEmail Value)"
      Else
        ' Passes through the entry's value, or Nothing when ServiceType_ServiceTypeLK is Nothing.
        Return ServiceType_ServiceTypeLK?.ReplyEmail
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_ReplyEmail_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ServiceType_ReplyEmail", labelText) Then labelText = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then
            ' In View mode, an entry with no reply address hides this field. In any other mode the
            ' field is shown.
            If ServiceType_ReplyEmail = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
  Public ReadOnly Property ServiceType_EnquiryTelNo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EnquiryTelNo Value)"
      Else
        ' Returns the stored text with no format check against the MaxLength of 30 on the
        ' attribute.
        Return ServiceType_ServiceTypeLK?.EnquiryTelNo
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", labelText) Then labelText = EnsembleViewModel.GetTextString("EnquiryTelNo", "Enquiry Tel No")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then
            ' Same rule as the other text fields: hidden only in View mode when the value compares
            ' equal to "".
            If ServiceType_EnquiryTelNo = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "OfferDiscountCodes")>
  Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A missing entry reads as False instead of Nothing because If supplies the default for
        ' the nullable produced by ?.
        Return If(ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", labelText) Then labelText = EnsembleViewModel.GetTextString("OfferDiscountCodes", "Offer Discount Codes")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          ' UseDefault returns True in both view modes, so a False flag is still shown when
          ' viewing.
          If ViewMode = ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "OfferBursary")>
  Public ReadOnly Property ServiceType_OfferBursary As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' Falls back to False when no entry resolves, so this reads the same as an entry whose
        ' flag is False.
        Return If(ServiceType_ServiceTypeLK?.OfferBursary, False)
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_OfferBursary_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ServiceType_OfferBursary", labelText) Then labelText = EnsembleViewModel.GetTextString("OfferBursary", "Offer Bursary")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_OfferBursary_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_OfferBursary")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          ' As with the other Boolean fields, only UserCodeCheckVisibility returning Hidden, or a
          ' value outside the enum, hides this one.
          If ViewMode = ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "Require2ndContact")>
  Public ReadOnly Property ServiceType_Require2ndContact As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' False both for a missing entry and for an entry that does not set the flag.
        Return If(ServiceType_ServiceTypeLK?.Require2ndContact, False)
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_Require2ndContact_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ServiceType_Require2ndContact", labelText) Then labelText = EnsembleViewModel.GetTextString("Require2ndContact", "Require 2nd Contact")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_Require2ndContact_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_Require2ndContact")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          ' Shown in every view mode under UseDefault, whatever the flag's value.
          If ViewMode = ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "EmailTemplateApplicationSuccess")>
  Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode returns a Guid? that has a value, so the HasValue test in the matching
        ' _Visible property passes there.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Nothing when no entry resolves, which the visibility rule below hides in View mode.
        Return ServiceType_ServiceTypeLK?.EmailTemplateApplicationSuccess
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationSuccess", labelText) Then labelText = EnsembleViewModel.GetTextString("EmailTemplateApplicationSuccess", "Email Template Application Success")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationSuccess")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then
            ' HasValue is the emptiness test for this nullable field: an entry with no template
            ' set hides it in View mode.
            If Not ServiceType_EmailTemplateApplicationSuccess.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "EmailTemplateWelcomeMessage")>
  Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Read straight from the resolved entry, so a change to ServiceType changes this value on
        ' the next read.
        Return ServiceType_ServiceTypeLK?.EmailTemplateWelcomeMessage
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ServiceType_EmailTemplateWelcomeMessage", labelText) Then labelText = EnsembleViewModel.GetTextString("EmailTemplateWelcomeMessage", "Email Template Welcome Message")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWelcomeMessage")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then
            ' Hidden in View mode when the entry has no template, or when no entry resolves.
            If Not ServiceType_EmailTemplateWelcomeMessage.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "EmailTemplateWithdrawalProcessed")>
  Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Returns the entry's template reference, or Nothing when ServiceType_ServiceTypeLK is
        ' Nothing.
        Return ServiceType_ServiceTypeLK?.EmailTemplateWithdrawalProcessed
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ServiceType_EmailTemplateWithdrawalProcessed", labelText) Then labelText = EnsembleViewModel.GetTextString("EmailTemplateWithdrawalProcessed", "Email Template Withdrawal Processed")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWithdrawalProcessed")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.View Then
            ' Same HasValue rule as the other template fields. Outside View mode the field shows
            ' even without a value.
            If Not ServiceType_EmailTemplateWithdrawalProcessed.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

End Class
