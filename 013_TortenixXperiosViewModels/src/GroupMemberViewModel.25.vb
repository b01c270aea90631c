' Exposes the fields of one looked-up invoice line to the view as read-only properties. Each field
' has a value, a localized label, sometimes a formatted string, and a visibility flag. Every value
' getter reads through Term5InvoiceLineID_DLInvoiceLineLK with a null-conditional access, and
' returns a fixed placeholder when Bootstrapper.IsDesignMode is set so designers see content
' without data. Label and format getters first let UserGetLabelDsc or UserGetFormattedValue fill
' the ByRef text and fall back to built-in text only when those return False. Visibility getters
' ask UserCodeCheckVisibility with the property name minus its _Visible suffix; only a
' Notspecified answer reaches the built-in rule.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel


#Region "Invoice Line ID Items"

    ''' <summary>
    ''' Visibility of the discount value. Hide and Show from UserCodeCheckVisibility are final and
    ''' ignore the value itself. Notspecified falls through to the default rule below. Any enum
    ''' value other than the three named cases lands in Case Else and hides the field.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Record view mode looks at the value. In every other view mode the field
                    ' is shown even when its value is zero.
                    If ViewMode = BaseTableViewModel.ViewModeEnum.Record Then
                        ' The default rule hides a zero amount in Record mode. A discount of 0
                        ' returns False, while 0.01 or a negative amount returns True.
                        If Term5InvoiceLineID_Discount = 0 Then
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
    ''' The attribute names the source table and column behind this value, with the same table used
    ''' for every value property here. The matching _Formatted, _Label and _Visible properties reuse
    ''' the property name as their lookup key.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge As Decimal
        Get
            ' The design-mode placeholder is 1 rather than 0, so
            ' Term5InvoiceLineID_DeliveryCharge_Visible still shows the field in Record mode while
            ' designing.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The null-conditional access means no exception is raised here when the invoice line
            ' lookup object itself is Nothing. The result then depends on how the empty nullable
            ' converts to the Decimal return type.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
        End Get
    End Property
    ''' <summary>
    ''' Display text for the delivery charge. This property has no setter and is computed on every
    ''' read from the current value.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim sTemp As String = ""
            ' UserGetFormattedValue receives sTemp ByRef and can write replacement text into it.
            ' Returning True keeps that text and skips the default formatting entirely.
            If Not UserGetFormattedValue("Term5InvoiceLineID_DeliveryCharge", sTemp) Then
                ' The "c" format uses the current culture's currency symbol and decimal places.
                ' Under a culture with two decimals, a value of 12.5 shows as the symbol followed
                ' by 12.50.
                sTemp = String.Format("{0:c}", Term5InvoiceLineID_DeliveryCharge)
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Caption for the delivery charge field, built with the same override-then-fallback pattern as
    ''' every other label in this class.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim sTemp As String = ""
            ' A True return from UserGetLabelDsc means sTemp already holds the caption. The
            ' language lookup is then skipped.
            If Not UserGetLabelDsc("Term5InvoiceLineID_DeliveryCharge", sTemp) Then
                ' GetLanguageString receives a resource key and the English text to use as its
                ' default. The key here drops the Term5InvoiceLineID_ prefix, so it is shared with
                ' any other field using the same key.
                sTemp = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Same decision order as the discount visibility: user override first, then, under
    ''' Notspecified, a zero test that applies only in Record view mode.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = BaseTableViewModel.ViewModeEnum.Record Then
                        ' Reads the value property, not the lookup object directly. In design mode
                        ' the placeholder 1 is compared, so the field stays visible.
                        If Term5InvoiceLineID_DeliveryCharge = 0 Then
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
    ''' Goods value of the invoice line, read from the GoodsValue column of the lookup record.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue As Decimal
        Get
            ' Design mode returns 1 so the formatted and visible properties have a non-zero sample
            ' to work with.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property
    ''' <summary>
    ''' Currency text for the goods value. An override from UserGetFormattedValue takes precedence
    ''' over the "c" format.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim sTemp As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_GoodsValue", sTemp) Then
                sTemp = String.Format("{0:c}", Term5InvoiceLineID_GoodsValue)
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Caption for the goods value, looked up under the key "GoodsValue" with "Goods Value" as the
    ''' fallback text.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_GoodsValue", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' In Record mode a goods value of exactly 0 hides the field. Any non-zero amount, including a
    ''' negative one, shows it.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = BaseTableViewModel.ViewModeEnum.Record Then
                        If Term5InvoiceLineID_GoodsValue = 0 Then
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
    ''' VAT amount of the invoice line, mapped to the VATValue column.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term5InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property
    ''' <summary>
    ''' The VAT amount is formatted the same way as the other money fields. For example, 2.5 becomes
    ''' the culture's currency form with two decimals.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_VATValue_Formatted As String
        Get
            Dim sTemp As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_VATValue", sTemp) Then
                sTemp = String.Format("{0:c}", Term5InvoiceLineID_VATValue)
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Caption for the VAT amount. Its fallback text is the literal string "VATValue".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_VATValue_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_VATValue", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' The zero-hides-in-Record rule also applies to the VAT amount, so a line carrying no VAT
    ''' hides this field by default.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = BaseTableViewModel.ViewModeEnum.Record Then
                        If Term5InvoiceLineID_VATValue = 0 Then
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
    ''' Free-text narrative with a declared maximum length of 1000 characters, passed as the
    ''' attribute's MaxLength argument.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term5InvoiceLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample text is non-empty, so
                ' Term5InvoiceLineID_Narrative_Visible shows the field while designing.
                Return "(Narrative Value)"
            End If
            ' Returns Nothing when the lookup object is Nothing, since a String needs no
            ' conversion.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property

    ''' <summary>
    ''' Caption for the narrative. The resource key and the fallback text are both "Narrative".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Narrative_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Narrative", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the narrative. Unlike the money fields, the Notspecified rule here tests for
    ''' empty text rather than zero.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = BaseTableViewModel.ViewModeEnum.Record Then
                        ' In Visual Basic, comparing a Nothing string with "" using = yields True.
                        ' A missing lookup record or a null narrative therefore hides the field in
                        ' Record mode, just as an empty string does.
                        If Term5InvoiceLineID_Narrative = "" Then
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
    ''' The ledger code is held as a Guid. Because it is not nullable, there is no "no value" state
    ''' to test for visibility.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term5InvoiceLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder is produced by parsing a fixed Guid string.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.LedgerCode
        End Get
    End Property

    ''' <summary>
    ''' Caption for the ledger code, with "Ledger Code" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_LedgerCode_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_LedgerCode", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified both view-mode branches return True, so this field is shown unless
    ''' UserCodeCheckVisibility explicitly hides it or returns an unlisted value.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = BaseTableViewModel.ViewModeEnum.Record Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Service type, also stored as a non-nullable Guid taken from the lookup record.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term5InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Caption for the service type, under the key "ServiceType".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_ServiceType_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_ServiceType", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Follows the same always-show default as the ledger code. No value test is made in either
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = BaseTableViewModel.ViewModeEnum.Record Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The source type is a Byte code. Term5InvoiceLineID_SourceType_Formatted turns it into
    ''' display text.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term5InvoiceLineID_SourceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns code 0, which the formatted property shows as "Manual".
                Return 0
            End If
            ' The Byte return type receives the lookup record's SourceType through the
            ' null-conditional access.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.SourceType
        End Get
    End Property
    ''' <summary>
    ''' Maps the source type code to a description unless UserGetFormattedValue supplies one. The
    ''' mapped strings are returned as written here and do not pass through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Formatted As String
        Get
            Dim sTemp As String = ""
            ' When the override succeeds, sTemp is returned after the Select block is skipped.
            ' Otherwise each Case returns directly and sTemp is never used.
            If Not UserGetFormattedValue("Term5InvoiceLineID_SourceType", sTemp) Then
                ' Select Case matches by value, so the out-of-order listing of the cases does not
                ' matter. For example, code 19 yields "Delivery Charge" and code 2 yields "Group
                ' Membership".
                Select Case Term5InvoiceLineID_SourceType
                    Case 0
                        Return "Manual"
                    Case 1
                        Return "Tuition Charge"
                    Case 11
                        Return "Audition"
                    Case 12
                        Return "Event Charge"
                    Case 13
                        Return "Study Charge"
                    Case 15
                        Return "Exam Session Charge"
                    Case 16
                        Return "Group Membership Extra"
                    Case 17
                        Return "Event Extra"
                    Case 18
                        Return "Exam Session Accompanist"
                    Case 19
                        Return "Delivery Charge"
                    Case 2
                        Return "Group Membership"
                    Case 20
                        Return "Exam Certificate Cost"
                    Case 21
                        Return "Resource Purchase"
                    Case 3
                        Return "Hire Charge"
                    Case 4
                        Return "School Contract"
                    Case 5
                        Return "Tuition Subsidy"
                    Case 6
                        Return "Hire Subsidy"
                    ' Codes without a listed case, such as 7 through 10 or 14, produce an empty
                    ' string rather than an error.
                    Case Else
                        Return ""
                End Select
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Caption for the source type, under the key "SourceType".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SourceType", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' The source type field defaults to visible in every view mode. Only an explicit Hide, or an
    ''' unlisted enum value, removes it.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = BaseTableViewModel.ViewModeEnum.Record Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for one choice of the source type, keyed as the field key plus the option name.
    ''' There is no view-mode or value test, so Notspecified always shows the option. The remaining
    ''' _Visible properties in this group follow the same pattern, one for each description in the
    ''' formatted mapping.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_Manual")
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
    ''' Same override check, keyed with the "_TuitionCharge" suffix. This option matches code 1 in
    ''' the formatted mapping.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_TuitionCharge")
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
    ''' Option visibility for the audition description, which the formatted mapping shows for code
    ''' 11.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_Audition")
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
    ''' Option visibility for the event charge description, which is code 12.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_EventCharge")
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
    ''' Option visibility for the study charge description, which is code 13.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_StudyCharge")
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
    ''' Option visibility for the exam session charge description, which is code 15.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamSessionCharge")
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
    ''' Option visibility for the group membership extra description, which is code 16.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_GroupMembershipExtra")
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
    ''' Option visibility for the event extra description, which is code 17.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_EventExtra")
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
    ''' Option visibility for the exam session accompanist description, which is code 18.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamSessionAccompanist")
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
    ''' This key differs from the Term5InvoiceLineID_DeliveryCharge key by its "SourceType_"
    ''' segment, so the two can be overridden independently.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_DeliveryCharge")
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
    ''' Option visibility for the group membership description, which is code 2.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_GroupMembership")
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
    ''' Option visibility for the exam certificate cost description, which is code 20.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamCertificateCost")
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
    ''' Option visibility for the resource purchase description, which is code 21.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ResourcePurchase")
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
    ''' Option visibility for the hire charge description, which is code 3.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_HireCharge")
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
    ''' Option visibility for the school contract description, which is code 4.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_SchoolContract")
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
    ''' Option visibility for the tuition subsidy description, which is code 5.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_TuitionSubsidy")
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
    ''' Option visibility for the hire subsidy description, which is code 6. This is the last of the
    ''' per-option flags.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_HireSubsidy")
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
    ''' Nullable Guid, so Nothing can mean either that the record has no source or that the lookup
    ''' object is missing. Both cases hide the field under the Record-mode rule.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term5InvoiceLineID_SourceID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode value is non-null, so the field stays visible while designing.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.SourceID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the source ID, under the key "SourceID".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceID_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SourceID", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = BaseTableViewModel.ViewModeEnum.Record Then
                        ' For a Guid? field, the emptiness test is Is Nothing rather than a
                        ' comparison with zero or with "".
                        If Term5InvoiceLineID_SourceID Is Nothing Then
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
    ''' Activity rate, a nullable Guid read the same way as the source ID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term5InvoiceLineID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.ActivityRate
        End Get
    End Property

    ''' <summary>
    ''' Caption for the activity rate, with "Activity Rate" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_ActivityRate_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_ActivityRate", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' In Record mode the field is hidden when the activity rate is Nothing, either because the
    ''' record has none or because the lookup is missing. It is shown otherwise.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = BaseTableViewModel.ViewModeEnum.Record Then
                        If Term5InvoiceLineID_ActivityRate Is Nothing Then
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
    ''' Pupil ID, a nullable Guid taken from the lookup record.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term5InvoiceLineID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.PupilID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the pupil ID, with "Pupil ID" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_PupilID_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_PupilID", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' In Record mode the field is hidden when no pupil ID is present. In other view modes it is
    ''' always shown under Notspecified.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = BaseTableViewModel.ViewModeEnum.Record Then
                        If Term5InvoiceLineID_PupilID Is Nothing Then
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
    ''' Reference text with a declared maximum length of 100 characters.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term5InvoiceLineID_Reference As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Reference Value)"
            End If
            ' Yields Nothing when the lookup object is Nothing. The visibility check below treats
            ' that as empty.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Reference
        End Get
    End Property

    ''' <summary>
    ''' Caption for the reference, where the key and the fallback text are identical.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Reference_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Reference", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' The reference uses the same empty-string rule as the narrative. A Nothing or "" value hides
    ''' it in Record mode.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Reference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = BaseTableViewModel.ViewModeEnum.Record Then
                        If Term5InvoiceLineID_Reference = "" Then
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
    ''' Calculation description, the longest text field here, with MaxLength set to 10000.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term5InvoiceLineID_CalculationDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CalculationDsc Value)"
            End If
            ' Passes the lookup's CalculationDsc through unchanged, or Nothing when the lookup
            ' object is absent.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.CalculationDsc
        End Get
    End Property

    ''' <summary>
    ''' Caption for the calculation description. It is stored under the key "CalculationDsc" with
    ''' the shorter fallback text "Calculation".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_CalculationDsc_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_CalculationDsc", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            End If
            Return sTemp
        End Get
    End Property

#End Region

End Class
