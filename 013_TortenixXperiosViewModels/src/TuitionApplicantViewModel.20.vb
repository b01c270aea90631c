' Flattens two looked-up records onto the applicant view model as read-only, bindable properties:
' an invoice line read through Term1InvoiceLineID_DLInvoiceLineLK, and a gender record read
' through Gender_GenderLK. Each field has up to three companions. The value getter returns a
' placeholder in design mode, falls back to Nothing, 0 or False when the lookup is absent, and
' otherwise reads the lookup. The _Label getter tries the UserGetLabelDsc hook before the language
' table. The _Visible getter obeys a UserCodeCheckVisibility override first and applies a default
' only when none is given. Nothing is cached here, so every read re-evaluates the lookup property.
Imports Tortenix.Xperios.Core

Partial Public Class TuitionApplicantViewModel

  ''' <summary>
  ''' The attribute ties this property to the Narrative column of tblDLInvoiceLine with a
  ''' 1000-character limit. The getter never writes back, so edits must go through the lookup's
  ''' owner.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
  Public ReadOnly Property Term1InvoiceLineID_Narrative As String
    Get
      ' The design-mode test comes before the lookup read, so the lookup property is never
      ' evaluated at design time and the designer sees fixed text instead.
      If Bootstrapper.IsDesignMode Then
        Return "(Narrative Value)"
      End If
      ' The lookup is read once into a local, so the Nothing test and the member read below use
      ' the same instance rather than evaluating the lookup property twice.
      Dim lookup As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
      ' With no linked invoice line the result is Nothing. The _Visible property below treats that
      ' the same as an empty string.
      If lookup Is Nothing Then
        Return Nothing
      End If
      Return lookup.Narrative
    End Get
  End Property

  ''' <summary>
  ''' labelText starts empty. If the UserGetLabelDsc hook returns True, the label is whatever that
  ''' call left in labelText, and it is empty if the call supplied nothing.
  ''' </summary>
  Public ReadOnly Property Term1InvoiceLineID_Narrative_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Term1InvoiceLineID_Narrative", labelText) Then
        ' The first argument is the language key, here the column name. The second is the text
        ' used when the language table has no entry for that key.
        labelText = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
      End If
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' An explicit Hide or Show from UserCodeCheckVisibility always wins. Only Notspecified falls
  ''' through to the default rule, and that rule hides an empty narrative when ViewMode is 0.
  ''' </summary>
  Public ReadOnly Property Term1InvoiceLineID_Narrative_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Narrative")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' VB string equality treats Nothing as equal to "", so a missing lookup also hides the
          ' field. For example, with no invoice line and ViewMode 0 the result is False. With
          ' ViewMode 1 it is True.
          If ViewMode = 0 Then
            If Term1InvoiceLineID_Narrative = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        ' Any enum value other than the three handled ones hides the field rather than showing it.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' LedgerCode is a non-nullable Guid, so unlike the nullable fields further down there is no
  ''' HasValue state for callers to test.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "LedgerCode")>
  Public ReadOnly Property Term1InvoiceLineID_LedgerCode As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim lookup As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
      If lookup Is Nothing Then
        ' In a Guid property, Return Nothing yields the default Guid value rather than a null
        ' reference, so this getter never returns null.
        Return Nothing
      End If
      Return lookup.LedgerCode
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Label As String
    Get
      Dim labelText As String = ""
      ' This follows the same hook-then-language order as the narrative label, with key LedgerCode
      ' and default text "Ledger Code".
      If Not UserGetLabelDsc("Term1InvoiceLineID_LedgerCode", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
      End If
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Unlike Narrative, Notspecified shows the field whatever ViewMode is. The value is never tested
  ''' here.
  ''' </summary>
  Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_LedgerCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' ServiceType has the same shape as LedgerCode: a non-nullable Guid read from the invoice-line
  ''' lookup, with the default Guid returned when the lookup is missing.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "ServiceType")>
  Public ReadOnly Property Term1InvoiceLineID_ServiceType As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim lookup As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
      If lookup Is Nothing Then
        Return Nothing
      End If
      Return lookup.ServiceType
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_ServiceType_Label As String
    Get
      Dim labelText As String = ""
      ' Uses key ServiceType, with "Service Type" as the text when the language table has no
      ' entry.
      If Not UserGetLabelDsc("Term1InvoiceLineID_ServiceType", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_ServiceType_Visible As Boolean
    Get
      ' Only an explicit Hide, or an unexpected enum value, hides this field. Notspecified shows
      ' it in every ViewMode.
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' SourceType is a Byte code. Design mode and a missing lookup both return 0, which the
  ''' _Formatted property below renders as "Manual".
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "SourceType")>
  Public ReadOnly Property Term1InvoiceLineID_SourceType As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 0
      End If
      Dim lookup As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
      If lookup Is Nothing Then
        Return 0
      End If
      Return lookup.SourceType
    End Get
  End Property

  ''' <summary>
  ''' A custom formatter gets the first chance through UserGetFormattedValue. Only when it returns
  ''' False is the built-in code-to-caption table used.
  ''' </summary>
  Public ReadOnly Property Term1InvoiceLineID_SourceType_Formatted As String
    Get
      Dim formattedText As String = ""
      If Not UserGetFormattedValue("Term1InvoiceLineID_SourceType", formattedText) Then
        ' Select Case matches by value, so the out-of-order listing (2 after 19, 20 after 2) does
        ' not affect the result. For example, code 15 gives "Exam Session Charge" and code 2 gives
        ' "Group Membership".
        Select Case Term1InvoiceLineID_SourceType
          Case 0
            formattedText = "Manual"
          Case 1
            formattedText = "Tuition Charge"
          Case 11
            formattedText = "Audition"
          Case 12
            formattedText = "Event Charge"
          Case 13
            formattedText = "Study Charge"
          Case 15
            formattedText = "Exam Session Charge"
          Case 16
            formattedText = "Group Membership Extra"
          Case 17
            formattedText = "Event Extra"
          Case 18
            formattedText = "Exam Session Accompanist"
          Case 19
            formattedText = "Delivery Charge"
          Case 2
            formattedText = "Group Membership"
          Case 20
            formattedText = "Exam Certificate Cost"
          Case 21
            formattedText = "Resource Purchase"
          Case 3
            formattedText = "Hire Charge"
          Case 4
            formattedText = "School Contract"
          Case 5
            formattedText = "Tuition Subsidy"
          Case 6
            formattedText = "Hire Subsidy"
          ' Codes without a caption, such as 7 to 10, 14 and anything above 21, produce an empty
          ' string rather than the number.
          Case Else
            formattedText = ""
        End Select
      End If
      Return formattedText
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceType_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Term1InvoiceLineID_SourceType", labelText) Then
        ' The label uses key SourceType and default text "Source Type". It labels the field as a
        ' whole, not any single option.
        labelText = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceType_Visible As Boolean
    Get
      ' The field as a whole shows unless the override hides it. Its value is never consulted, so
      ' code 0 still shows.
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Each per-option visibility property below reads an override keyed by the field name plus an
  ''' option suffix. None of them looks at the current SourceType value or at ViewMode, and
  ''' Notspecified always means show.
  ''' </summary>
  Public ReadOnly Property Term1InvoiceLineID_SourceType_Manual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Manual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This option key follows the same override rule, so hiding one option leaves the other option
  ''' properties unaffected.
  ''' </summary>
  Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceType_Audition_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Audition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceType_EventCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_StudyCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Exam session charge option: Hide and any unexpected enum value give False, while Show and
  ''' Notspecified give True.
  ''' </summary>
  Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembershipExtra")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceType_EventExtra_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventExtra")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Accompanist option: visibility comes only from the override keyed
  ''' Term1InvoiceLineID_SourceType_ExamSessionAccompanist.
  ''' </summary>
  Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionAccompanist")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_DeliveryCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembership")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Certificate cost option: same four-way rule, independent of the field-level SourceType
  ''' visibility above.
  ''' </summary>
  Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamCertificateCost")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ResourcePurchase")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceType_HireCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' School contract option: an override that hides the whole SourceType field does not change this
  ''' result, which depends on its own key only.
  ''' </summary>
  Public ReadOnly Property Term1InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_SchoolContract")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionSubsidy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Hire subsidy option: this is the last of the per-option properties, and it behaves the same as
  ''' the others.
  ''' </summary>
  Public ReadOnly Property Term1InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireSubsidy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' SourceID is a nullable Guid. Design mode returns a non-null placeholder, so the field reports
  ''' HasValue and stays visible in the designer.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "SourceID")>
  Public ReadOnly Property Term1InvoiceLineID_SourceID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim lookup As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
      If lookup Is Nothing Then
        ' Here Return Nothing gives a null Guid?, unlike the non-nullable LedgerCode and
        ' ServiceType getters, so HasValue becomes False.
        Return Nothing
      End If
      Return lookup.SourceID
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceID_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Term1InvoiceLineID_SourceID", labelText) Then
        ' The language key is SourceID, with default text "Source ID".
        labelText = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_SourceID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' For nullable Guids, emptiness means no value. With ViewMode 0 and no linked invoice
          ' line, HasValue is False and the field is hidden. With any other ViewMode it shows.
          If ViewMode = 0 Then
            If Not Term1InvoiceLineID_SourceID.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' ActivityRate is also nullable and follows the SourceID pattern: null when the lookup is
  ''' absent, otherwise whatever the lookup holds, which may itself be null.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "ActivityRate")>
  Public ReadOnly Property Term1InvoiceLineID_ActivityRate As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim lookup As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
      If lookup Is Nothing Then
        Return Nothing
      End If
      Return lookup.ActivityRate
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Term1InvoiceLineID_ActivityRate", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_ActivityRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = 0 Then
            ' The field hides when ViewMode is 0 and the rate is null, whether that null comes
            ' from a missing lookup or from the lookup's own value.
            If Not Term1InvoiceLineID_ActivityRate.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' PupilID uses the same nullable pattern. A missing invoice line and a line without a pupil both
  ''' produce null.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "PupilID")>
  Public ReadOnly Property Term1InvoiceLineID_PupilID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim lookup As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
      If lookup Is Nothing Then
        Return Nothing
      End If
      Return lookup.PupilID
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_PupilID_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Term1InvoiceLineID_PupilID", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_PupilID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = 0 Then
            ' With ViewMode 0 the field is hidden when there is no pupil ID. Otherwise
            ' Notspecified shows it.
            If Not Term1InvoiceLineID_PupilID.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Reference is text limited to 100 characters. In design mode it returns a fixed placeholder
  ''' rather than reading the lookup.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
  Public ReadOnly Property Term1InvoiceLineID_Reference As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Reference Value)"
      End If
      Dim lookup As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
      If lookup Is Nothing Then
        Return Nothing
      End If
      Return lookup.Reference
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_Reference_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Term1InvoiceLineID_Reference", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("Reference", "Reference")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_Reference_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Reference")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = 0 Then
            ' As with Narrative, both Nothing and "" count as empty here, so a missing lookup
            ' hides the field when ViewMode is 0.
            If Term1InvoiceLineID_Reference = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' CalculationDsc allows up to 10000 characters and comes from the same invoice-line lookup as
  ''' the fields above.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
  Public ReadOnly Property Term1InvoiceLineID_CalculationDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(CalculationDsc Value)"
      End If
      Dim lookup As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
      If lookup Is Nothing Then
        Return Nothing
      End If
      Return lookup.CalculationDsc
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_CalculationDsc_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Term1InvoiceLineID_CalculationDsc", labelText) Then
        ' The default text "Calculation" differs from the key CalculationDsc, so a translation
        ' must be stored under CalculationDsc to take effect.
        labelText = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Term1InvoiceLineID_CalculationDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID_CalculationDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = 0 Then
            ' An empty calculation text hides the field only when ViewMode is 0. Any other mode
            ' shows it even when the text is blank.
            If Term1InvoiceLineID_CalculationDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' From here on, fields read through Gender_GenderLK rather than the invoice-line lookup, so a
  ''' missing gender record blanks only these properties.
  ''' </summary>
  <VSEditor("tblGender", "GenderDsc", MaxLength:=30)>
  Public ReadOnly Property Gender_GenderDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(GenderDsc Value)"
      End If
      Dim lookup As LKGenderViewModel = Gender_GenderLK
      If lookup Is Nothing Then
        Return Nothing
      End If
      Return lookup.GenderDsc
    End Get
  End Property

  Public ReadOnly Property Gender_GenderDsc_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Gender_GenderDsc", labelText) Then
        ' The label uses key GenderDsc, and its default text "Gender" is not the same as the key.
        labelText = XperiosLanguage.GetLanguageString("GenderDsc", "Gender")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Gender_GenderDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Gender_GenderDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = 0 Then
            ' A missing gender lookup returns Nothing, which equals "" here, so the description is
            ' hidden when ViewMode is 0.
            If Gender_GenderDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' SelfIdentify is a Boolean. Design mode and a missing lookup both return False, so the result
  ''' alone cannot tell "no record" from "record with False".
  ''' </summary>
  <VSEditor("tblGender", "SelfIdentify")>
  Public ReadOnly Property Gender_SelfIdentify As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      End If
      Dim lookup As LKGenderViewModel = Gender_GenderLK
      If lookup Is Nothing Then
        Return False
      End If
      Return lookup.SelfIdentify
    End Get
  End Property

  Public ReadOnly Property Gender_SelfIdentify_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Gender_SelfIdentify", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("SelfIdentify", "Self Identify")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Gender_SelfIdentify_Visible As Boolean
    Get
      ' The empty-value rule does not apply here: a False value stays visible unless the override
      ' hides it.
      Select Case UserCodeCheckVisibility("Gender_SelfIdentify")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Pronoun is text limited to 50 characters. It is Nothing when no gender record is linked.
  ''' </summary>
  <VSEditor("tblGender", "Pronoun", MaxLength:=50)>
  Public ReadOnly Property Gender_Pronoun As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Pronoun Value)"
      End If
      Dim lookup As LKGenderViewModel = Gender_GenderLK
      If lookup Is Nothing Then
        Return Nothing
      End If
      Return lookup.Pronoun
    End Get
  End Property

  Public ReadOnly Property Gender_Pronoun_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Gender_Pronoun", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("Pronoun", "Pronoun")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Gender_Pronoun_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Gender_Pronoun")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = 0 Then
            ' When ViewMode is 0, the field is hidden if the pronoun is Nothing or an empty
            ' string. Any other ViewMode shows it.
            If Gender_Pronoun = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Archive has a label and a visibility property here but no value getter. The label uses key
  ''' Archive with default text "Archive".
  ''' </summary>
  Public ReadOnly Property Gender_Archive_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Gender_Archive", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Gender_Archive_Visible As Boolean
    Get
      ' Visibility depends only on the override: Notspecified shows it in every ViewMode, and only
      ' Hide or an unexpected enum value hides it.
      Select Case UserCodeCheckVisibility("Gender_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

End Class
