' Exposes read-only fields of a linked invoice line record on DLInvoiceLineViewModel, and pairs
' each field with the label, display text and visibility flag a form needs for it. Each value
' getter first checks Bootstrapper.IsDesignMode and returns a fixed sample. Otherwise it asks
' SubsidyTransLineID_DLInvoiceLineLK for the lookup object, reads the matching member, and uses a
' fallback when the lookup yields Nothing. The Label, Formatted and Visible getters each pass
' their element name to a User hook first, and apply the built-in rule only when the hook does not
' supply a result. Several Visible getters read their value getter, so a visibility check runs the
' lookup again.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel

#Region "INTELLISENSE_START"
#Region "Tortenix.Xperios.Shared.ViewModels.DLInvoiceLineViewModel, Tortenix.Xperios.CoreServer"
#Region "Element List (enum)"
#Region "SubsidyTransLineID_MultiDiscountType (MultiDiscountType)"
    ''' <summary>
    ''' Turns the visibility setting returned for this element name into a Boolean. AlwaysHide and
    ''' AlwaysShow are absolute. Under ShowIfValue the field is hidden only in AbstractView, and
    ''' only when the value compares equal to an empty string. Every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_MultiDiscountType_Visible() As Boolean
        Get
            ' Left unassigned here because every branch of the Select below assigns it before the
            ' Return.
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    ' The value is read only under ShowIfValue in AbstractView, so in other modes
                    ' this getter does not reach the value property at all.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AbstractView Then
                        If SubsidyTransLineID_MultiDiscountType = "" Then
                            blnResponse = False
                        Else
                            blnResponse = True
                        End If
                    Else
                        blnResponse = True
                    End If
                Case Else
                    ' Any setting not named above, including values added to the enum later, falls
                    ' here and hides the field rather than showing it.
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#Region "Element SubsidyTransLineID_MultiDiscountValue (float)"
    ''' <summary>
    ''' VSEditor ties this property to the MultiDiscountValue column of tblDLInvoiceLine. In design
    ''' mode it returns 1, so a designer sees a non-zero sample that passes the ShowIfValue test. At
    ''' run time a missing lookup returns 0, which the Visible getter below treats as no value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property SubsidyTransLineID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' The lookup method is called afresh on every read of this property, with no
                ' caching here. Reading Formatted and Visible together therefore triggers more
                ' than one lookup call.
                Dim objOBJECTLK As LKDLInvoiceLineViewModel = Me.SubsidyTransLineID_DLInvoiceLineLK()
                If objOBJECTLK Is Nothing Then
                    Return 0
                Else
                    Return objOBJECTLK.MultiDiscountValue
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_MultiDiscountValue_Formatted As String
        Get
            Dim strResponse As String = ""
            ' When the hook returns True, strResponse is returned as the hook left it, even if
            ' that is empty. The default format is applied only when the hook returns False.
            If Not UserGetFormattedValue("SubsidyTransLineID_MultiDiscountValue", strResponse) Then
                ' The plain {0} placeholder uses the current culture with no fixed decimals. A
                ' Single of 2.5 shows as 2.5 in an English culture and as 2,5 where a comma is the
                ' decimal separator.
                strResponse = String.Format("{0}", SubsidyTransLineID_MultiDiscountValue)
            End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_MultiDiscountValue_Label As String
        Get
            Dim strResponse As String = ""
                ' The label comes from the user hook when it returns True. Otherwise the language
                ' lookup is given the bare column name as the key and an English caption as the
                ' second argument.
                If Not UserGetLabelDsc("SubsidyTransLineID_MultiDiscountValue", strResponse) Then
                    strResponse = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
                End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_MultiDiscountValue_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AbstractView Then
                        ' This compares a Single exactly with 0. Any non-zero value, however small
                        ' (for example 0.0001), counts as present and keeps the field visible in
                        ' AbstractView.
                        If SubsidyTransLineID_MultiDiscountValue = 0 Then
                            blnResponse = False
                        Else
                            blnResponse = True
                        End If
                    Else
                        blnResponse = True
                    End If
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element SubsidyTransLineID_MultiDiscount (decimal)"
    ''' <summary>
    ''' Same pattern as MultiDiscountValue, but typed Decimal and bound to the MultiDiscount column.
    ''' Design mode yields 1, and a missing lookup yields 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property SubsidyTransLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim objOBJECTLK As LKDLInvoiceLineViewModel = Me.SubsidyTransLineID_DLInvoiceLineLK()
                If objOBJECTLK Is Nothing Then
                    Return 0
                Else
                    Return objOBJECTLK.MultiDiscount
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_MultiDiscount_Formatted As String
        Get
            Dim strResponse As String = ""
            If Not UserGetFormattedValue("SubsidyTransLineID_MultiDiscount", strResponse) Then
                ' The {0:c} specifier formats the Decimal as currency for the current culture. For
                ' example, 12.5 becomes £12.50 under en-GB and $12.50 under en-US, with the symbol
                ' and decimals chosen by the culture.
                strResponse = String.Format("{0:c}", SubsidyTransLineID_MultiDiscount)
            End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_MultiDiscount_Label As String
        Get
            Dim strResponse As String = ""
                If Not UserGetLabelDsc("SubsidyTransLineID_MultiDiscount", strResponse) Then
                    strResponse = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
                End If
            Return strResponse
        End Get
    End Property
    ''' <summary>
    ''' Uses the same view-mode rule as the other amount fields. In AbstractView a zero
    ''' MultiDiscount, including the 0 returned when the lookup is missing, hides the field.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_MultiDiscount_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AbstractView Then
                        If SubsidyTransLineID_MultiDiscount = 0 Then
                            blnResponse = False
                        Else
                            blnResponse = True
                        End If
                    Else
                        blnResponse = True
                    End If
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element SubsidyTransLineID_Discount (decimal)"
    ''' <summary>
    ''' Bound to the Discount column. It returns 1 in design mode, and 0 when the lookup object is
    ''' missing, so a missing record and a real zero discount look the same to callers.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property SubsidyTransLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim objOBJECTLK As LKDLInvoiceLineViewModel = Me.SubsidyTransLineID_DLInvoiceLineLK()
                If objOBJECTLK Is Nothing Then
                    Return 0
                Else
                    Return objOBJECTLK.Discount
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Discount_Formatted As String
        Get
            Dim strResponse As String = ""
            If Not UserGetFormattedValue("SubsidyTransLineID_Discount", strResponse) Then
                ' Uses currency formatting like the other Decimal amounts. A Discount of 3 under
                ' en-GB shows as £3.00, because the c specifier pads to the culture's currency
                ' decimals.
                strResponse = String.Format("{0:c}", SubsidyTransLineID_Discount)
            End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Discount_Label As String
        Get
            Dim strResponse As String = ""
                If Not UserGetLabelDsc("SubsidyTransLineID_Discount", strResponse) Then
                    strResponse = XperiosLanguage.GetLanguageString("Discount", "Discount")
                End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Discount_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AbstractView Then
                        ' A missing lookup returns 0 from the value getter. In AbstractView it is
                        ' therefore hidden exactly like a recorded discount of zero.
                        If SubsidyTransLineID_Discount = 0 Then
                            blnResponse = False
                        Else
                            blnResponse = True
                        End If
                    Else
                        blnResponse = True
                    End If
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element SubsidyTransLineID_GoodsValue (decimal)"
    ''' <summary>
    ''' Bound to the GoodsValue column. It uses the same design-mode sample of 1 and the same
    ''' fallback of 0 as the other Decimal fields.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property SubsidyTransLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim objOBJECTLK As LKDLInvoiceLineViewModel = Me.SubsidyTransLineID_DLInvoiceLineLK()
                If objOBJECTLK Is Nothing Then
                    Return 0
                Else
                    Return objOBJECTLK.GoodsValue
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_GoodsValue_Formatted As String
        Get
            Dim strResponse As String = ""
            If Not UserGetFormattedValue("SubsidyTransLineID_GoodsValue", strResponse) Then
                ' Formatted as currency when the hook does not supply text. A GoodsValue of 100
                ' under en-US shows as $100.00.
                strResponse = String.Format("{0:c}", SubsidyTransLineID_GoodsValue)
            End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_GoodsValue_Label As String
        Get
            Dim strResponse As String = ""
                If Not UserGetLabelDsc("SubsidyTransLineID_GoodsValue", strResponse) Then
                    strResponse = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
                End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_GoodsValue_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AbstractView Then
                        ' Hides the field in AbstractView only when GoodsValue is exactly zero.
                        ' Negative amounts are non-zero and stay visible.
                        If SubsidyTransLineID_GoodsValue = 0 Then
                            blnResponse = False
                        Else
                            blnResponse = True
                        End If
                    Else
                        blnResponse = True
                    End If
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element SubsidyTransLineID_VATValue (decimal)"
    ''' <summary>
    ''' Bound to the VATValue column. It has the same 1 and 0 fallbacks as the other amounts, so a
    ''' design-time sample always reads as non-zero.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property SubsidyTransLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim objOBJECTLK As LKDLInvoiceLineViewModel = Me.SubsidyTransLineID_DLInvoiceLineLK()
                If objOBJECTLK Is Nothing Then
                    Return 0
                Else
                    Return objOBJECTLK.VATValue
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_VATValue_Formatted As String
        Get
            Dim strResponse As String = ""
            If Not UserGetFormattedValue("SubsidyTransLineID_VATValue", strResponse) Then
                ' Currency formatting for the current culture applies when the hook returns False.
                ' A VATValue of 20 shows as £20.00 under en-GB.
                strResponse = String.Format("{0:c}", SubsidyTransLineID_VATValue)
            End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_VATValue_Label As String
        Get
            Dim strResponse As String = ""
                If Not UserGetLabelDsc("SubsidyTransLineID_VATValue", strResponse) Then
                    ' Here the key and the English caption passed to the language lookup are the
                    ' same text, unlike the spaced captions given for the other fields.
                    strResponse = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
                End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_VATValue_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AbstractView Then
                        ' The AbstractView zero test again reads the value getter, so this
                        ' visibility check performs its own lookup call.
                        If SubsidyTransLineID_VATValue = 0 Then
                            blnResponse = False
                        Else
                            blnResponse = True
                        End If
                    Else
                        blnResponse = True
                    End If
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element SubsidyTransLineID_Narrative (string)"
    ''' <summary>
    ''' MaxLength 255 is passed only to the VSEditor attribute; this getter does not trim or check
    ''' length. A missing lookup gives Nothing rather than an empty string, while design mode gives
    ''' a fixed sample text.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property SubsidyTransLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Narrative Value)"
            Else
                Dim objOBJECTLK As LKDLInvoiceLineViewModel = Me.SubsidyTransLineID_DLInvoiceLineLK()
                If objOBJECTLK Is Nothing Then
                    Return Nothing
                Else
                    Return objOBJECTLK.Narrative
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Narrative has no Formatted property here. Display code uses the raw value, and only the
    ''' label goes through the hook and the language lookup.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_Narrative_Label As String
        Get
            Dim strResponse As String = ""
                If Not UserGetLabelDsc("SubsidyTransLineID_Narrative", strResponse) Then
                    strResponse = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
                End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Narrative_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AbstractView Then
                        ' In VB, = on strings treats Nothing as equal to an empty string. A
                        ' missing lookup (Nothing) and an empty narrative therefore both hide the
                        ' field in AbstractView.
                        If SubsidyTransLineID_Narrative = "" Then
                            blnResponse = False
                        Else
                            blnResponse = True
                        End If
                    Else
                        blnResponse = True
                    End If
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element SubsidyTransLineID_LedgerCode (Guid)"
    ''' <summary>
    ''' Guid is a value type and cannot be Nothing. A missing lookup parses the same literal that
    ''' design mode parses, so callers get the same Guid in both cases and cannot tell them apart by
    ''' value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property SubsidyTransLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objOBJECTLK As LKDLInvoiceLineViewModel = Me.SubsidyTransLineID_DLInvoiceLineLK()
                If objOBJECTLK Is Nothing Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return objOBJECTLK.LedgerCode
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_LedgerCode_Label As String
        Get
            Dim strResponse As String = ""
                If Not UserGetLabelDsc("SubsidyTransLineID_LedgerCode", strResponse) Then
                    strResponse = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
                End If
            Return strResponse
        End Get
    End Property
    ''' <summary>
    ''' Under ShowIfValue both inner branches set True, so this field shows whatever the view mode
    ''' or value. Only AlwaysHide, or a setting not listed, hides it.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_LedgerCode_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    ' No value test is made, so the lookup is not called when this flag is
                    ' computed.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AbstractView Then
                        blnResponse = True
                    Else
                        blnResponse = True
                    End If
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element SubsidyTransLineID_ServiceType (Guid)"
    ''' <summary>
    ''' Bound to the ServiceType column. It uses the same parsed-literal fallback as LedgerCode for
    ''' both design mode and a missing lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property SubsidyTransLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objOBJECTLK As LKDLInvoiceLineViewModel = Me.SubsidyTransLineID_DLInvoiceLineLK()
                If objOBJECTLK Is Nothing Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return objOBJECTLK.ServiceType
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_ServiceType_Label As String
        Get
            Dim strResponse As String = ""
                If Not UserGetLabelDsc("SubsidyTransLineID_ServiceType", strResponse) Then
                    strResponse = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
                End If
            Return strResponse
        End Get
    End Property
    ''' <summary>
    ''' Behaves like the LedgerCode visibility: ShowIfValue never hides this field, and only the
    ''' hook's answer can hide it.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_ServiceType_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AbstractView Then
                        blnResponse = True
                    Else
                        blnResponse = True
                    End If
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#End Region
#Region "Enumerators"

#End Region
#End Region
#End Region
#Region "Element List (Standard)"
#Region "SubsidyTransLineID_SourceType ()"
#Region "Element SubsidyTransLineID_SourceType (byte)"
    ''' <summary>
    ''' Design mode returns 0, which the Formatted getter below maps to Manual. A missing lookup
    ''' also returns 0, so it too displays as Manual.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property SubsidyTransLineID_SourceType As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 0
            Else
                Dim objOBJECTLK As LKDLInvoiceLineViewModel = Me.SubsidyTransLineID_DLInvoiceLineLK()
                If objOBJECTLK Is Nothing Then
                    Return 0
                Else
                    Return objOBJECTLK.SourceType
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the stored Byte code into a fixed English caption when the hook does not supply text.
    ''' These captions do not pass through XperiosLanguage, unlike the Label getters.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_Formatted As String
        Get
            Dim strResponse As String = ""
            If Not UserGetFormattedValue("SubsidyTransLineID_SourceType", strResponse) Then
                ' The mapped codes are 0 to 6 and 11, 12, 13, 15, 16, 17, 18 and 19. Codes 7 to
                ' 10, 14, and anything above 19 fall to Case Else and show as an empty string. For
                ' example, 13 gives Study Charge, while 14 gives nothing. The order of the cases
                ' does not matter, because each one matches a single distinct code.
                Select Case SubsidyTransLineID_SourceType
                    Case 0
                        strResponse = "Manual"
                    Case 1
                        strResponse = "Tuition Charge"
                    Case 11
                        strResponse = "Audition"
                    Case 12
                        strResponse = "Event Charge"
                    Case 13
                        strResponse = "Study Charge"
                    Case 15
                        strResponse = "Exam Session Charge"
                    Case 16
                        strResponse = "Group Membership Extra"
                    Case 17
                        strResponse = "Event Extra"
                    Case 18
                        strResponse = "Exam Session Accompanist"
                    Case 19
                        strResponse = "Delivery Charge"
                    Case 2
                        strResponse = "Group Membership"
                    Case 3
                        strResponse = "Hire Charge"
                    Case 4
                        strResponse = "School Contract"
                    Case 5
                        strResponse = "Tuition Subsidy"
                    Case 6
                        strResponse = "Hire Subsidy"
                    Case Else
                        strResponse = ""
                End Select
            End If
            Return strResponse
        End Get

    End Property
    Public ReadOnly Property SubsidyTransLineID_SourceType_Label As String
        Get
            Dim strResponse As String = ""
                If Not UserGetLabelDsc("SubsidyTransLineID_SourceType", strResponse) Then
                    strResponse = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
                End If
            Return strResponse
        End Get
    End Property
    ''' <summary>
    ''' The SourceType field itself is always shown under ShowIfValue, since 0 is a valid code
    ''' (Manual) and not an absent value.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AbstractView Then
                        blnResponse = True
                    Else
                        blnResponse = True
                    End If
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element I (Manual)"
    ''' <summary>
    ''' The per-option getters ask the hook under the field name plus an option suffix; here the
    ''' option is Manual, code 0 in the Formatted mapping. None of them reads SourceType, so
    ''' ShowIfValue shows the option unconditionally.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_Manual_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element All (TuitionCharge)"
    ''' <summary>
    ''' Visibility of the TuitionCharge option, code 1. It follows the same rule as Manual, keyed by
    ''' its own suffixed element name.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_TuitionCharge_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element K (Audition)"
    ''' <summary>
    ''' Visibility of the Audition option, code 11. ShowIfValue shows it without looking at any
    ''' stored value.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_Audition_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element L (EventCharge)"
    ''' <summary>
    ''' Visibility of the EventCharge option, code 12. It follows the same hook-then-default rule as
    ''' the other option getters.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_EventCharge_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element M (StudyCharge)"
    ''' <summary>
    ''' Visibility of the StudyCharge option, code 13. Only AlwaysHide, or a setting not listed,
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_StudyCharge_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element O (ExamSessionCharge)"
    ''' <summary>
    ''' Visibility of the ExamSessionCharge option, code 15. It follows the same rule as the other
    ''' options.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_ExamSessionCharge_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element P (GroupMembershipExtra)"
    ''' <summary>
    ''' Visibility of the GroupMembershipExtra option, code 16. It follows the same rule as the
    ''' other options.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_GroupMembershipExtra_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element Q (EventExtra)"
    ''' <summary>
    ''' Visibility of the EventExtra option, code 17. It follows the same rule as the other options.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_EventExtra_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element R (ExamSessionAccompanist)"
    ''' <summary>
    ''' Visibility of the ExamSessionAccompanist option, code 18. It follows the same rule as the
    ''' other options.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_ExamSessionAccompanist_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element S (DeliveryCharge)"
    ''' <summary>
    ''' Visibility of the DeliveryCharge option, code 19, the highest code the Formatted mapping
    ''' recognises.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_DeliveryCharge_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element B (GroupMembership)"
    ''' <summary>
    ''' Visibility of the GroupMembership option, code 2. It follows the same rule as the other
    ''' options.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_GroupMembership_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element C (HireCharge)"
    ''' <summary>
    ''' Visibility of the HireCharge option, code 3. It follows the same rule as the other options.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_HireCharge_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element D (SchoolContract)"
    ''' <summary>
    ''' Visibility of the SchoolContract option, code 4. It follows the same rule as the other
    ''' options.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_SchoolContract_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element E (TuitionSubsidy)"
    ''' <summary>
    ''' Visibility of the TuitionSubsidy option, code 5. It follows the same rule as the other
    ''' options.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_TuitionSubsidy_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#Region "Element F (HireSubsidy)"
    ''' <summary>
    ''' Visibility of the HireSubsidy option, code 6. It follows the same rule as the other options.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_HireSubsidy_Visible() As Boolean
        Get
            Dim blnResponse As Boolean
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    blnResponse = False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    blnResponse = True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfValue
                    blnResponse = True
                Case Else
                    blnResponse = False
            End Select
            Return blnResponse
        End Get
    End Property
#End Region
#End Region
#Region "Element SubsidyTransLineID_SourceID (Guid?)"
    ''' <summary>
    ''' A nullable Guid. A missing lookup yields Nothing (HasValue False), unlike LedgerCode and
    ''' ServiceType, which always hold a value. Design mode yields a parsed Guid with HasValue True.
    ''' Callers must check HasValue before reading Value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property SubsidyTransLineID_SourceID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objOBJECTLK As LKDLInvoiceLineViewModel = Me.SubsidyTransLineID_DLInvoiceLineLK()
                If objOBJECTLK Is Nothing Then
                    Return Nothing
                Else
                    Return objOBJECTLK.SourceID
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' SourceID has only a label getter here. Its text comes from the hook when that returns True,
    ''' or otherwise from the language lookup with the key SourceID.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceID_Label As String
        Get
            Dim strResponse As String = ""
                If Not UserGetLabelDsc("SubsidyTransLineID_SourceID", strResponse) Then
                    strResponse = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
                End If
            Return strResponse
        End Get
    End Property
#End Region
#End Region
#End Region

End Class
