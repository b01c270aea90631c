' Exposes read-only display properties on the group-member view model for fields of two related
' records: a discount code reached through DiscountCodeID_DiscountCodeLK and an invoice line
' reached through Term1InvoiceLineID_DLInvoiceLineLK. Each field uses the same set of getters: a
' value getter that reads the lookup object, a _Label getter that asks the UserGetLabelDsc hook
' before falling back to XperiosLanguage, a _Formatted getter for decimals that asks
' UserGetFormattedValue before falling back to String.Format, and a _Visible getter driven by
' UserCodeCheckVisibility. The _Visible and _Formatted getters call the matching value getter,
' which reads the lookup property again on each access, so nothing is cached and a changed lookup
' shows on the next read. When Bootstrapper.IsDesignMode is set, value getters return fixed
' literals without touching any lookup. When a lookup is Nothing, values fall back to Nothing, 0
' or 0D, which the Browse-mode visibility rules then treat as empty.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class GroupMemberViewModel

#Region "Dependency Properties"

    'Indicating the visibility setting for the DiscountCodeID_ExamSession property.
    Public ReadOnly Property DiscountCodeID_ExamSession_Visible As Boolean
        Get
            ' The UserCodeCheckVisibility hook is consulted first. An explicit Hide or Show answer
            ' decides the result outright, and only Notspecified falls through to the view-mode
            ' rule below.
            Select Case UserCodeCheckVisibility("DiscountCodeID_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Browse mode an empty field is hidden so read-only screens skip blank
                    ' entries. For example, DiscountCodeID_ExamSession with no value gives False
                    ' in Browse but True in any other view mode, where the user may need to enter
                    ' it.
                    If Me.ViewMode = enumViewMode.Browse Then
                        If Not Me.DiscountCodeID_ExamSession.HasValue Then Return False
                        Return True
                    Else
                        Return True

                    End If

                ' Any enum value other than the three handled ones hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Reads EventID from the discount-code lookup, and the VSEditor attribute pairs this property
    ''' with the tblDiscountCode table and its EventID column. The value is recomputed on every
    ''' read, so it follows DiscountCodeID_DiscountCodeLK whenever that lookup changes.
    ''' </summary>
    <VSEditor("tblDiscountCode", "EventID")>
    Public ReadOnly Property DiscountCodeID_EventID As Guid?
        Get
            ' In the designer the lookup is never consulted and a fixed Guid literal is returned,
            ' so design-time bindings get a value without any data access.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
                ' If no discount code is looked up, the result is Nothing, which
                ' DiscountCodeID_EventID_Visible treats as empty in Browse mode.
                If lookup Is Nothing Then
                    Return Nothing
                Else
                    Return lookup.EventID
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the UserGetLabelDsc hook when the hook reports success. Otherwise the
    ''' language table is asked for key "EventID", with "Event ID" as the default text.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_EventID_Label As String
        Get
            Dim label As String = ""
            ' The hook's Boolean result chooses the path. On True, label is returned as the hook
            ' left it and the language lookup is skipped entirely.
            If Not UserGetLabelDsc("DiscountCodeID_EventID", label) Then
                label = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified in Browse mode, this hides the field when DiscountCodeID_EventID has no
    ''' value, and that includes the case where no discount code is looked up at all.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        If Not Me.DiscountCodeID_EventID.HasValue Then Return False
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
    ''' Label for the discount code's Archive field, with "Archive" as both the language key and the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_Archive", label) Then
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified both view-mode branches return True, so no emptiness test is made. The
    ''' field shows unless the hook answers Hide or returns an unhandled value.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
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
    ''' TransID of the linked invoice line, read through Term1InvoiceLineID_DLInvoiceLineLK on each
    ''' access. The attribute pairs it with tblDLInvoiceLine.TransID, and the property type is a
    ''' non-nullable Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term1InvoiceLineID_TransID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    ' Because the return type is a non-nullable Guid, Nothing here converts to
                    ' Guid's default value rather than a null, so callers have no HasValue to
                    ' test.
                    Return Nothing
                Else
                    Return lookup.TransID
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for TransID, with language key "TransID" and default text "Trans ID" used when the
    ''' hook supplies nothing.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_TransID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_TransID", label) Then
                label = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified this field is shown in every view mode, so even when no invoice line is
    ''' linked, TransID stays visible in Browse mode.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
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
    ''' TransLineNo of the linked invoice line. Design mode returns 1, and a missing lookup returns
    ''' 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    ' 0 doubles as the "no invoice line" result.
                    ' Term1InvoiceLineID_TransLineNo_Visible relies on it, so a line whose real
                    ' TransLineNo is 0 is hidden in Browse mode too.
                    Return 0
                Else
                    Return lookup.TransLineNo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for TransLineNo, with language key "TransLineNo" and default text "Trans Line No".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_TransLineNo", label) Then
                label = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        ' Example: in Browse mode with no invoice line, the value is 0 and this
                        ' returns False. The same state in any other view mode falls to the Else
                        ' branch and returns True.
                        If Me.Term1InvoiceLineID_TransLineNo = 0 Then Return False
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
    ''' VATCode of the linked invoice line, as a non-nullable Guid. With no lookup, Nothing converts
    ''' to Guid's default value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term1InvoiceLineID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return Nothing
                Else
                    Return lookup.VATCode
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for VATCode. The language key and the default text are both the unspaced "VATCode".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATCode_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_VATCode", label) Then
                label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Like TransID, VATCode is shown in every view mode under Notspecified, and its value is never
    ''' inspected.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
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
    ''' VATRate of the linked invoice line. Design mode returns 1D, and a missing lookup returns 0D.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term1InvoiceLineID_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return 0D
                Else
                    Return lookup.VATRate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The UserGetFormattedValue hook gets the first chance to format the rate. The fallback "{0}"
    ''' uses general decimal formatting for the current culture with no currency symbol, so 17.5
    ''' becomes "17.5" under en-US and "17,5" under de-DE.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATRate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_VATRate", formatted) Then
                formatted = String.Format("{0}", Me.Term1InvoiceLineID_VATRate)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Label for VATRate. The language key and the default text are both "VATRate".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATRate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_VATRate", label) Then
                label = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        ' A zero rate is hidden in Browse mode, so a genuine 0% line and a missing
                        ' invoice line both produce False here.
                        If Me.Term1InvoiceLineID_VATRate = 0D Then Return False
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
    ''' Cost of the linked invoice line. Design mode returns 1D, and a missing lookup returns 0D.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term1InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return 0D
                Else
                    Return lookup.Cost
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook-first formatting for Cost. The fallback "{0:c}" applies the current culture's currency
    ''' format, so 12.5 becomes "$12.50" under en-US.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Cost_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Cost", formatted) Then
                formatted = String.Format("{0:c}", Me.Term1InvoiceLineID_Cost)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Label for Cost, with "Cost" as both the language key and the default text.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Cost_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Cost", label) Then
                label = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        ' In Browse mode a zero cost is hidden. Cost 0D with ViewMode Browse gives
                        ' False, while Cost 25D gives True.
                        If Me.Term1InvoiceLineID_Cost = 0D Then Return False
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
    ''' Subsidy of the linked invoice line, as a nullable Guid. It is Nothing both when the line has
    ''' no subsidy and when no line is linked.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term1InvoiceLineID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return Nothing
                Else
                    Return lookup.Subsidy
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for Subsidy, with "Subsidy" as both the language key and the default text.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Subsidy", label) Then
                label = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        ' The HasValue test covers both empty cases above, so in Browse mode the
                        ' field hides whether the subsidy is unset or the invoice line is missing.
                        If Not Me.Term1InvoiceLineID_Subsidy.HasValue Then Return False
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
    ''' SubsidyAmt of the linked invoice line. Design mode returns 1D, and a missing lookup returns
    ''' 0D.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return 0D
                Else
                    Return lookup.SubsidyAmt
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook-first formatting for SubsidyAmt, falling back to the current culture's currency format
    ''' through "{0:c}".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_SubsidyAmt", formatted) Then
                formatted = String.Format("{0:c}", Me.Term1InvoiceLineID_SubsidyAmt)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Label for SubsidyAmt, with language key "SubsidyAmt" and default text "Subsidy Amt".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SubsidyAmt", label) Then
                label = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        ' The amount is tested on its own, so a set Subsidy with a 0D amount shows
                        ' the Subsidy field but hides this one in Browse mode.
                        If Me.Term1InvoiceLineID_SubsidyAmt = 0D Then Return False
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
    ''' SubsidyTransLineID of the linked invoice line, as a nullable Guid, with Nothing when no line
    ''' is linked.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return Nothing
                Else
                    Return lookup.SubsidyTransLineID
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for SubsidyTransLineID, with default text "Subsidy Trans Line ID" when neither the
    ''' hook nor the language table gives one.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SubsidyTransLineID", label) Then
                label = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        ' In Browse mode this hides when SubsidyTransLineID has no value, and in
                        ' other view modes it shows regardless.
                        If Not Me.Term1InvoiceLineID_SubsidyTransLineID.HasValue Then Return False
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
    ''' Bursary1 of the linked invoice line, as a nullable Guid. It reads the lookup afresh on each
    ''' call, like every value getter here.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return Nothing
                Else
                    Return lookup.Bursary1
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for Bursary1, with language key "Bursary1" and default text "Bursary 1".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary1", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        ' Bursary1 hides in Browse mode only when it has no value. Its amount's
                        ' visibility is decided separately by
                        ' Term1InvoiceLineID_Bursary1Amt_Visible.
                        If Not Me.Term1InvoiceLineID_Bursary1.HasValue Then Return False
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
    ''' Bursary2 of the linked invoice line, as a nullable Guid, following the same lookup and
    ''' design-mode rules as Bursary1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return Nothing
                Else
                    Return lookup.Bursary2
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for Bursary2, with language key "Bursary2" and default text "Bursary 2".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary2", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        ' In Browse mode this hides when Bursary2 has no value, which includes the
                        ' case of a missing invoice line.
                        If Not Me.Term1InvoiceLineID_Bursary2.HasValue Then Return False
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
    ''' Bursary1Amt of the linked invoice line. Design mode returns 1D, and a missing lookup returns
    ''' 0D.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return 0D
                Else
                    Return lookup.Bursary1Amt
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook-first formatting for Bursary1Amt. Without a hook result, "{0:c}" formats it as currency
    ''' for the current culture.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Bursary1Amt", formatted) Then
                formatted = String.Format("{0:c}", Me.Term1InvoiceLineID_Bursary1Amt)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Label for Bursary1Amt, with language key "Bursary1Amt" and default text "Bursary 1 Amt".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary1Amt", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        ' Example: Browse mode with Bursary1Amt 0D gives False, and the same
                        ' amount in a non-Browse view mode gives True.
                        If Me.Term1InvoiceLineID_Bursary1Amt = 0D Then Return False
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
    ''' Bursary2Amt of the linked invoice line. Design mode returns 1D, and a missing lookup returns
    ''' 0D.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return 0D
                Else
                    Return lookup.Bursary2Amt
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook-first formatting for Bursary2Amt, falling back to the current culture's currency
    ''' format.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Bursary2Amt", formatted) Then
                formatted = String.Format("{0:c}", Me.Term1InvoiceLineID_Bursary2Amt)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Label for Bursary2Amt, with language key "Bursary2Amt" and default text "Bursary 2 Amt".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary2Amt", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        ' In Browse mode a zero Bursary2Amt is hidden, and that also covers a
                        ' missing invoice line, since the value getter then yields 0D.
                        If Me.Term1InvoiceLineID_Bursary2Amt = 0D Then Return False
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
    ''' Remission of the linked invoice line, as a nullable Guid, with Nothing when no line is
    ''' linked.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term1InvoiceLineID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return Nothing
                Else
                    Return lookup.Remission
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for Remission, with "Remission" as both the language key and the default text.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Remission_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Remission", label) Then
                label = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        ' In Browse mode this hides when Remission has no value, and in other view
                        ' modes it shows so the field can be filled in.
                        If Not Me.Term1InvoiceLineID_Remission.HasValue Then Return False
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
    ''' RemissionAmt of the linked invoice line. Design mode returns 1D, and a missing lookup
    ''' returns 0D.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return 0D
                Else
                    Return lookup.RemissionAmt
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook-first formatting for RemissionAmt, falling back to "{0:c}" currency formatting for the
    ''' current culture.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_RemissionAmt", formatted) Then
                formatted = String.Format("{0:c}", Me.Term1InvoiceLineID_RemissionAmt)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Label for RemissionAmt, with language key "RemissionAmt" and default text "Remission Amt".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_RemissionAmt", label) Then
                label = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        ' The zero test compares against 0D exactly, so any non-zero amount,
                        ' negative ones included, keeps the field visible in Browse mode.
                        If Me.Term1InvoiceLineID_RemissionAmt = 0D Then Return False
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
    ''' DiscountCodeID stored on the linked invoice line, as a nullable Guid. This is read from the
    ''' invoice-line lookup, not from DiscountCodeID_DiscountCodeLK.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return Nothing
                Else
                    Return lookup.DiscountCodeID
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the invoice line's DiscountCodeID, with default text "Discount Code ID".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeID", label) Then
                label = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.Browse Then
                        ' In Browse mode this hides when the invoice line carries no discount code
                        ' or when no invoice line is linked.
                        If Not Me.Term1InvoiceLineID_DiscountCodeID.HasValue Then Return False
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
    ''' DiscountCodeAmt of the linked invoice line. Design mode returns 1D, and a missing lookup
    ''' returns 0D.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    Return 0D
                Else
                    Return lookup.DiscountCodeAmt
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook-first formatting for DiscountCodeAmt. The fallback "{0:c}" turns 12.5 into "$12.50"
    ''' under en-US.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_DiscountCodeAmt", formatted) Then
                formatted = String.Format("{0:c}", Me.Term1InvoiceLineID_DiscountCodeAmt)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Label for DiscountCodeAmt, with language key "DiscountCodeAmt" and default text "Discount
    ''' Code Amt".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeAmt", label) Then
                label = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return label
        End Get
    End Property

#End Region

End Class
