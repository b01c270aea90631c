#Region "Imports"

Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

#End Region

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

#Region "Prperties (SubsidyTransLine)"

#Region "MultiDiscountValue"
    ''' <summary>
    ''' This uses the same rule as MultiDiscount below but under its own key,
    ''' "SubsidyTransLineID_MultiDiscountValue". An override set for one key does not affect the
    ''' other.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_MultiDiscountValue_Visible() As Boolean
        Get
            ' Visibility is decided in a fixed order. An explicit user Hide or Show wins outright,
            ' so Show displays the field even when the value is zero while browsing. Only
            ' Notspecified falls through to the built-in rule.
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside browsing mode the field is always shown, whether or not it holds
                    ' zero.
                    If ViewMode = XperiosViewModeEnum.BrowsingMode Then
                        ' Decimal equality ignores scale, so 0.00 equals 0 and is hidden as well.
                        If SubsidyTransLineID_MultiDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "MultiDiscount"
    Public ReadOnly Property SubsidyTransLineID_MultiDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.BrowsingMode Then
                        If SubsidyTransLineID_MultiDiscount = 0 Then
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
    ''' The attribute ties this property to the MultiDiscount column of tblDLInvoiceLine by string,
    ''' so a column rename must be mirrored here by hand.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property SubsidyTransLineID_MultiDiscount As Decimal
        Get
            ' Design mode returns 1 without reading the lookup. The designer therefore shows one
            ' currency unit, and the field passes the non-zero test while browsing.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup is read once into a local, so the null test and the field read use the
            ' same object.
            Dim invoiceLine = SubsidyTransLineID_DLInvoiceLineLK
            ' As with the other Decimal fields, a missing line yields 0, which callers cannot tell
            ' apart from a stored zero.
            If invoiceLine Is Nothing Then Return Nothing
            Return invoiceLine.MultiDiscount
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_MultiDiscount_Formatted() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetFormattedValue("SubsidyTransLineID_MultiDiscount", function_ret) Then
                ' "{0:c}" formats with the current culture's currency symbol, grouping and
                ' decimals. For example, 1234.5 gives "£1,234.50" under en-GB and "$1,234.50"
                ' under en-US.
                function_ret = String.Format("{0:c}", SubsidyTransLineID_MultiDiscount)
            End If
            Return function_ret
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_MultiDiscount_Label() As String
        Get
            Dim function_ret As String
            function_ret = ""
            ' A user label replaces the translated text. The language key is the bare column name,
            ' not the SubsidyTransLineID_ prefixed key used for the user override, so the two are
            ' looked up under different names.
            If Not UserGetLabelDsc("SubsidyTransLineID_MultiDiscount", function_ret) Then
                function_ret = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return function_ret
        End Get
    End Property
#End Region

#Region "Discount"
    Public ReadOnly Property SubsidyTransLineID_Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.BrowsingMode Then
                        ' A zero discount, including one from a missing line, is hidden while
                        ' browsing.
                        If SubsidyTransLineID_Discount = 0 Then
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

    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property SubsidyTransLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim invoiceLine = SubsidyTransLineID_DLInvoiceLineLK
            ' Nothing in a Decimal property returns 0. A missing invoice line therefore reads as a
            ' zero discount, and the Visible property then hides it while browsing, exactly as it
            ' would a stored zero.
            If invoiceLine Is Nothing Then Return Nothing
            Return invoiceLine.Discount
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Discount_Formatted() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetFormattedValue("SubsidyTransLineID_Discount", function_ret) Then
                ' Currency formatting rounds only the display to the culture's currency digits, so
                ' 10.125 shows as "£10.13" under en-GB. The property value keeps full precision.
                function_ret = String.Format("{0:c}", SubsidyTransLineID_Discount)
            End If
            Return function_ret
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Discount_Label() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_Discount", function_ret) Then
                function_ret = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return function_ret
        End Get
    End Property
#End Region

#Region "DeliveryCharge"
    Public ReadOnly Property SubsidyTransLineID_DeliveryCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.BrowsingMode Then
                        ' A zero delivery charge, including one from a missing line, is hidden
                        ' while browsing unless a user override shows it.
                        If SubsidyTransLineID_DeliveryCharge = 0 Then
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

    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property SubsidyTransLineID_DeliveryCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim invoiceLine = SubsidyTransLineID_DLInvoiceLineLK
            ' A missing line yields 0, so the delivery charge formats as a zero amount.
            If invoiceLine Is Nothing Then Return Nothing
            Return invoiceLine.DeliveryCharge
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_DeliveryCharge_Formatted() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetFormattedValue("SubsidyTransLineID_DeliveryCharge", function_ret) Then
                function_ret = String.Format("{0:c}", SubsidyTransLineID_DeliveryCharge)
            End If
            Return function_ret
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_DeliveryCharge_Label() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_DeliveryCharge", function_ret) Then
                function_ret = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return function_ret
        End Get
    End Property
#End Region

#Region "UnitCharge"
    Public ReadOnly Property SubsidyTransLineID_UnitCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_UnitCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.BrowsingMode Then
                        ' A zero unit charge is hidden while browsing. Other view modes always
                        ' show it.
                        If SubsidyTransLineID_UnitCharge = 0 Then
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

    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property SubsidyTransLineID_UnitCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim invoiceLine = SubsidyTransLineID_DLInvoiceLineLK
            ' A missing line yields 0, so the unit charge formats as a zero amount.
            If invoiceLine Is Nothing Then Return Nothing
            Return invoiceLine.UnitCharge
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_UnitCharge_Formatted() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetFormattedValue("SubsidyTransLineID_UnitCharge", function_ret) Then
                function_ret = String.Format("{0:c}", SubsidyTransLineID_UnitCharge)
            End If
            Return function_ret
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_UnitCharge_Label() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_UnitCharge", function_ret) Then
                function_ret = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            End If
            Return function_ret
        End Get
    End Property
#End Region

#Region "GoodsValue"
    Public ReadOnly Property SubsidyTransLineID_GoodsValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.BrowsingMode Then
                        ' A zero goods value is hidden while browsing. A Show override still
                        ' displays it.
                        If SubsidyTransLineID_GoodsValue = 0 Then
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

    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property SubsidyTransLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim invoiceLine = SubsidyTransLineID_DLInvoiceLineLK
            ' A missing line yields 0, so the goods value formats as a zero amount.
            If invoiceLine Is Nothing Then Return Nothing
            Return invoiceLine.GoodsValue
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_GoodsValue_Formatted() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetFormattedValue("SubsidyTransLineID_GoodsValue", function_ret) Then
                function_ret = String.Format("{0:c}", SubsidyTransLineID_GoodsValue)
            End If
            Return function_ret
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_GoodsValue_Label() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_GoodsValue", function_ret) Then
                function_ret = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return function_ret
        End Get
    End Property
#End Region

#Region "VATValue"
    Public ReadOnly Property SubsidyTransLineID_VATValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.BrowsingMode Then
                        ' A zero VAT value is hidden while browsing. A missing line also reads as
                        ' 0 and is hidden the same way.
                        If SubsidyTransLineID_VATValue = 0 Then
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

    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property SubsidyTransLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim invoiceLine = SubsidyTransLineID_DLInvoiceLineLK
            ' A missing line yields 0, so the VAT value formats as a zero amount.
            If invoiceLine Is Nothing Then Return Nothing
            Return invoiceLine.VATValue
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_VATValue_Formatted() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetFormattedValue("SubsidyTransLineID_VATValue", function_ret) Then
                ' The user override is looked up under the prefixed key. The currency fallback is
                ' used only when UserGetFormattedValue returns False.
                function_ret = String.Format("{0:c}", SubsidyTransLineID_VATValue)
            End If
            Return function_ret
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_VATValue_Label() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_VATValue", function_ret) Then
                function_ret = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return function_ret
        End Get
    End Property
#End Region

#Region "Narrative"
    Public ReadOnly Property SubsidyTransLineID_Narrative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.BrowsingMode Then
                        ' VB's = on strings counts Nothing as "", so this one test covers a
                        ' missing line, a null narrative and an empty one. Text made only of
                        ' spaces is not equal to "" and stays visible.
                        If SubsidyTransLineID_Narrative = "" Then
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
    ''' MaxLength:=255 is declared only on the attribute. The getter itself neither trims nor checks
    ''' the length.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property SubsidyTransLineID_Narrative As String
        Get
            ' Design mode returns fixed non-empty text, so the narrative passes the empty check
            ' and is visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            Dim invoiceLine = SubsidyTransLineID_DLInvoiceLineLK
            ' A missing line gives a null string. VB string equality treats Nothing and "" as
            ' equal, so the browsing check in the Visible property hides a missing line and an
            ' empty narrative alike.
            If invoiceLine Is Nothing Then Return Nothing
            Return invoiceLine.Narrative
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Narrative_Label() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_Narrative", function_ret) Then
                function_ret = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return function_ret
        End Get
    End Property
#End Region

#Region "LedgerCode"
    Public ReadOnly Property SubsidyTransLineID_LedgerCode_Visible() As Boolean
        Get
            ' LedgerCode has no browsing-mode empty check, so it is shown unless a user override
            ' hides it.
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_LedgerCode")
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

    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property SubsidyTransLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim invoiceLine = SubsidyTransLineID_DLInvoiceLineLK
            ' Guid is not nullable, so Nothing here returns the Guid default value, not a null. A
            ' caller cannot tell a missing line from a line that holds that default.
            If invoiceLine Is Nothing Then Return Nothing
            Return invoiceLine.LedgerCode
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_LedgerCode_Label() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_LedgerCode", function_ret) Then
                function_ret = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return function_ret
        End Get
    End Property
#End Region

#Region "ServiceType"
    Public ReadOnly Property SubsidyTransLineID_ServiceType_Visible() As Boolean
        Get
            ' ServiceType has no empty check either. Without an override it shows in every view
            ' mode.
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_ServiceType")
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

    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property SubsidyTransLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim invoiceLine = SubsidyTransLineID_DLInvoiceLineLK
            ' Same as LedgerCode: Nothing becomes the Guid default value, not a null.
            If invoiceLine Is Nothing Then Return Nothing
            Return invoiceLine.ServiceType
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_ServiceType_Label() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_ServiceType", function_ret) Then
                function_ret = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return function_ret
        End Get
    End Property
#End Region

#Region "SourceType"
    Public ReadOnly Property SubsidyTransLineID_SourceType_Visible() As Boolean
        Get
            ' There is no browsing-mode empty check here. 0 is a named code ("Manual"), so hiding
            ' zero would hide manual lines.
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType")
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

    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property SubsidyTransLineID_SourceType As Byte
        Get
            ' Design mode also lands on code 0, so the designer preview formats this field as
            ' "Manual".
            If Bootstrapper.IsDesignMode Then Return 0
            Dim invoiceLine = SubsidyTransLineID_DLInvoiceLineLK
            ' Byte is a value type, so Nothing comes back as 0 here. The formatted property then
            ' shows a missing invoice line as "Manual", the same as a real manual line.
            If invoiceLine Is Nothing Then Return Nothing
            Return invoiceLine.SourceType
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_SourceType_Formatted() As String
        Get
            Dim function_ret As String
            function_ret = ""
            ' A user-supplied format replaces the built-in names entirely. The table below is used
            ' only when UserGetFormattedValue returns False.
            If Not UserGetFormattedValue("SubsidyTransLineID_SourceType", function_ret) Then

                ' Case order does not matter, because every code is a distinct Byte. Codes with no
                ' case, such as 7 to 10, 14, or anything above 21, format as an empty string.
                Select Case SubsidyTransLineID_SourceType
                    Case 0
                        function_ret = "Manual"
                    Case 1
                        function_ret = "Tuition Charge"
                    Case 11
                        function_ret = "Audition"
                    Case 12
                        function_ret = "Event Charge"
                    Case 13
                        function_ret = "Study Charge"
                    Case 15
                        function_ret = "Exam Session Charge"
                    Case 16
                        function_ret = "Group Membership Extra"
                    Case 17
                        function_ret = "Event Extra"
                    Case 18
                        function_ret = "Exam Session Accompanist"
                    Case 19
                        function_ret = "Delivery Charge"
                    Case 2
                        function_ret = "Group Membership"
                    Case 20
                        function_ret = "Exam Certificate Cost"
                    Case 21
                        function_ret = "Resource Purchase"
                    Case 3
                        function_ret = "Hire Charge"
                    Case 4
                        function_ret = "School Contract"
                    Case 5
                        function_ret = "Tuition Subsidy"
                    Case 6
                        function_ret = "Hire Subsidy"
                    Case Else
                        function_ret = ""
                End Select
            End If
            Return function_ret
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_SourceType_Label() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_SourceType", function_ret) Then
                function_ret = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return function_ret
        End Get
    End Property

    ''' <summary>
    ''' Each source-type option has its own visibility key, checked independently of
    ''' SubsidyTransLineID_SourceType_Visible. With no override every option is shown. The key is a
    ''' plain string, so renaming the property does not rename the key.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_Manual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_Manual")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_TuitionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_TuitionCharge")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_Audition")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_EventCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_EventCharge")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_StudyCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_StudyCharge")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_ExamSessionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_ExamSessionCharge")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_GroupMembershipExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_GroupMembershipExtra")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_EventExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_EventExtra")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_ExamSessionAccompanist_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_ExamSessionAccompanist")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_DeliveryCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_DeliveryCharge")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_GroupMembership_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_GroupMembership")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_ExamCertificateCost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_ExamCertificateCost")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_ResourcePurchase_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_ResourcePurchase")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_HireCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_HireCharge")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_SchoolContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_SchoolContract")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_TuitionSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_TuitionSubsidy")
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
    Public ReadOnly Property SubsidyTransLineID_SourceType_HireSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_HireSubsidy")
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
#End Region

#Region "SourceID"
    Public ReadOnly Property SubsidyTransLineID_SourceID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.BrowsingMode Then
                        ' Only a null hides the field while browsing. Any non-null Guid is shown.
                        If Not SubsidyTransLineID_SourceID.HasValue Then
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

    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property SubsidyTransLineID_SourceID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim invoiceLine = SubsidyTransLineID_DLInvoiceLineLK
            ' SourceID is Guid?, so Nothing stays a real null here. The Visible property relies on
            ' HasValue being False for a missing line.
            If invoiceLine Is Nothing Then Return Nothing
            Return invoiceLine.SourceID
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_SourceID_Label() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_SourceID", function_ret) Then
                function_ret = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return function_ret
        End Get
    End Property
#End Region

#End Region

End Class
