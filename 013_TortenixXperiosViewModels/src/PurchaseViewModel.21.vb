' Exposes read-only, display-ready fields of the invoice line reached through
' Term6InvoiceLineID_DLInvoiceLineLK as flat properties on the purchase view model, for the editor
' to bind to. Each value property reads one column of that lookup, or returns a fixed value when
' Bootstrapper.IsDesignMode is set. Companion properties give its text (_Formatted), caption
' (_Label) and visibility (_Visible). Each companion first asks a user hook keyed by the
' property's own name (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) and uses
' built-in behaviour only when the hook declines or leaves the choice open. The companions read
' the value property again, so every call reflects the lookup's current state.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel

#Region "Derived From DLInvoiceLineLK"
    ''' <summary>
    ''' The VSEditor attribute ties this property to the ActivityRate column of tblDLInvoiceLine.
    ''' The result is a nullable Guid, so when the lookup is Nothing the null-conditional read
    ''' passes Nothing through rather than failing. In design mode a fixed GUID is returned and the
    ''' lookup is never touched.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")> Public ReadOnly Property Term6InvoiceLineID_ActivityRate As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), Term6InvoiceLineID_DLInvoiceLineLK?.ActivityRate)
        End Get
    End Property
    ''' <summary>
    ''' Reads the Discount column through the lookup. In design mode it returns 1, so the zero test
    ''' in Term6InvoiceLineID_Discount_Visible does not hide the field when it is evaluated against
    ''' that value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")> Public ReadOnly Property Term6InvoiceLineID_Discount As Decimal
        Get
            Return If(Bootstrapper.IsDesignMode, decimal.One, Term6InvoiceLineID_DLInvoiceLineLK?.Discount)
        End Get
    End Property
    ''' <summary>
    ''' Gives the Discount as display text. A user hook may supply the text; otherwise it uses the
    ''' current culture's currency format.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Discount_Formatted As String
        Get
            Dim TextVal As String = ""
            ' When UserGetFormattedValue returns True, whatever TextVal holds after the call is
            ' returned as is. On False it becomes a currency string, so with an en-US culture a
            ' Discount of 12.5 shows as "$12.50".
            If UserGetFormattedValue("Term6InvoiceLineID_Discount", TextVal) = False Then TextVal = String.Format("{0:c}", Term6InvoiceLineID_Discount)
            Return TextVal
        End Get
    End Property
    ''' <summary>
    ''' Gives the caption for the Discount field. A user hook can override it; otherwise the text
    ''' comes from XperiosLanguage under the key "Discount", with "Discount" as the default text.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Discount_Label As String
        Get
            Dim Caption As String = ""
            ' A False result from UserGetLabelDsc means no user caption, so the language lookup
            ' supplies one. A True result returns whatever the hook left in Caption.
            If UserGetLabelDsc("Term6InvoiceLineID_Discount", Caption) = False Then Caption = XperiosLanguage.GetLanguageString("Discount", "Discount")
            Return Caption
        End Get
    End Property
    ''' <summary>
    ''' Resolves Discount visibility in three tiers. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins outright. Notspecified falls to the built-in rule, and any
    ''' other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Discount")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only in viewing mode is a zero Discount hidden. In any other ViewMode the
                    ' field stays visible even at zero. Example: viewing a line with Discount 0
                    ' returns False, while the same line in another mode returns True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewing Then
                        If Term6InvoiceLineID_Discount = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                ' Every result other than Hide, Show or Notspecified hides the field, so a new
                ' enum member defaults to hidden until it is handled here.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the DeliveryCharge column through the lookup. Design mode returns 1, as the other
    ''' amount properties do.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")> Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge As Decimal
        Get
            Return If(Bootstrapper.IsDesignMode, decimal.One, Term6InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge)
        End Get
    End Property
    ''' <summary>
    ''' Currency text for DeliveryCharge, unless UserGetFormattedValue supplies its own. With an
    ''' en-US culture, 4 becomes "$4.00".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim TextVal As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_DeliveryCharge", TextVal) = False Then TextVal = String.Format("{0:c}", Term6InvoiceLineID_DeliveryCharge)
            Return TextVal
        End Get
    End Property
    ''' <summary>
    ''' Caption for DeliveryCharge. The language key "DeliveryCharge" falls back to the spaced text
    ''' "Delivery Charge".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_DeliveryCharge", Caption) = False Then Caption = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            Return Caption
        End Get
    End Property
    ''' <summary>
    ''' Same three-tier rule as Discount: user Hide or Show first, then a zero DeliveryCharge is
    ''' hidden only in viewing mode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DeliveryCharge")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewing Then
                        ' The comparison reads Term6InvoiceLineID_DeliveryCharge again, so it sees
                        ' the design-mode value of 1 or the lookup's current column.
                        If Term6InvoiceLineID_DeliveryCharge = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the GoodsValue column through the lookup. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")> Public ReadOnly Property Term6InvoiceLineID_GoodsValue As Decimal
        Get
            Return If(Bootstrapper.IsDesignMode, decimal.One, Term6InvoiceLineID_DLInvoiceLineLK?.GoodsValue)
        End Get
    End Property
    ''' <summary>
    ''' Currency text for GoodsValue, unless UserGetFormattedValue supplies its own. With an en-US
    ''' culture, 100 becomes "$100.00".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim TextVal As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_GoodsValue", TextVal) = False Then TextVal = String.Format("{0:c}", Term6InvoiceLineID_GoodsValue)
            Return TextVal
        End Get
    End Property
    ''' <summary>
    ''' Caption for GoodsValue, from key "GoodsValue" with default "Goods Value".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_GoodsValue", Caption) = False Then Caption = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            Return Caption
        End Get
    End Property
    ''' <summary>
    ''' GoodsValue follows the same rule: user override first, then hidden only when viewing with a
    ''' value of exactly 0.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_GoodsValue")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewing Then
                        If Term6InvoiceLineID_GoodsValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the LedgerCode column as a non-nullable Guid, with a fixed GUID in design mode. No
    ''' _Formatted companion exists for it, so any display text must come from elsewhere.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")> Public ReadOnly Property Term6InvoiceLineID_LedgerCode As Guid
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), Term6InvoiceLineID_DLInvoiceLineLK?.LedgerCode)
        End Get
    End Property
    ''' <summary>
    ''' Caption for LedgerCode, from key "LedgerCode" with default "Ledger Code".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_LedgerCode_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_LedgerCode", Caption) = False Then Caption = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return Caption
        End Get
    End Property
    ''' <summary>
    ''' LedgerCode visibility depends only on the user hook. The Select on ViewMode has no cases, so
    ''' Notspecified always gives True whatever the value or mode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_LedgerCode")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the MultiDiscount column through the lookup. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")> Public ReadOnly Property Term6InvoiceLineID_MultiDiscount As Decimal
        Get
            Return If(Bootstrapper.IsDesignMode, decimal.One, Term6InvoiceLineID_DLInvoiceLineLK?.MultiDiscount)
        End Get
    End Property
    ''' <summary>
    ''' Currency text for MultiDiscount, unless the user hook supplies its own. The "c" format is
    ''' used even though the name suggests a discount, so 2.5 shows as "$2.50" under en-US.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim TextVal As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_MultiDiscount", TextVal) = False Then TextVal = String.Format("{0:c}", Term6InvoiceLineID_MultiDiscount)
            Return TextVal
        End Get
    End Property
    ''' <summary>
    ''' Caption for MultiDiscount, from key "MultiDiscount" with default "Multi Discount".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_MultiDiscount", Caption) = False Then Caption = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return Caption
        End Get
    End Property
    ''' <summary>
    ''' Zero MultiDiscount is hidden only in viewing mode. A user Hide or Show overrides this either
    ''' way.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscount")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewing Then
                        If Term6InvoiceLineID_MultiDiscount = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the Narrative column. The attribute declares a maximum length of 1000 for the editor.
    ''' In design mode a literal sample string is returned, so the designer shows text instead of an
    ''' empty field.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)> Public ReadOnly Property Term6InvoiceLineID_Narrative As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Narrative Value)", Term6InvoiceLineID_DLInvoiceLineLK?.Narrative)
        End Get
    End Property
    ''' <summary>
    ''' Caption for Narrative, from key "Narrative" with the same default text.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Narrative_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Narrative", Caption) = False Then Caption = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            Return Caption
        End Get
    End Property
    ''' <summary>
    ''' Narrative visibility applies the viewing-mode rule to an empty string instead of a zero
    ''' amount.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Narrative")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewing Then
                        ' VB's = on strings treats Nothing as equal to "". So a missing lookup, a
                        ' Nothing column and an empty narrative all hide the field when viewing.
                        If Term6InvoiceLineID_Narrative = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the ServiceType column as a non-nullable Guid, with a fixed GUID in design mode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")> Public ReadOnly Property Term6InvoiceLineID_ServiceType As Guid
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), Term6InvoiceLineID_DLInvoiceLineLK?.ServiceType)
        End Get
    End Property
    ''' <summary>
    ''' Caption for ServiceType, from key "ServiceType" with default "Service Type".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_ServiceType_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_ServiceType", Caption) = False Then Caption = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return Caption
        End Get
    End Property
    ''' <summary>
    ''' As with LedgerCode, only the user hook can hide ServiceType. The empty Select on ViewMode
    ''' leaves Notspecified returning True.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_ServiceType")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the SiblingDiscount column through the lookup. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")> Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount As Decimal
        Get
            Return If(Bootstrapper.IsDesignMode, decimal.One, Term6InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount)
        End Get
    End Property
    ''' <summary>
    ''' Currency text for SiblingDiscount, unless UserGetFormattedValue supplies its own. With an
    ''' en-US culture, 10 becomes "$10.00".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim TextVal As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscount", TextVal) = False Then TextVal = String.Format("{0:c}", Term6InvoiceLineID_SiblingDiscount)
            Return TextVal
        End Get
    End Property
    ''' <summary>
    ''' Caption for SiblingDiscount, from key "SiblingDiscount" with default "Sibling Discount".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscount", Caption) = False Then Caption = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            Return Caption
        End Get
    End Property
    ''' <summary>
    ''' SiblingDiscount is hidden in viewing mode when it is 0, unless the user hook says Show.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscount")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewing Then
                        If Term6InvoiceLineID_SiblingDiscount = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads SourceID as a nullable Guid, so a missing lookup or empty column yields Nothing. In
    ''' design mode a fixed GUID is returned.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")> Public ReadOnly Property Term6InvoiceLineID_SourceID As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), Term6InvoiceLineID_DLInvoiceLineLK?.SourceID)
        End Get
    End Property
    ''' <summary>
    ''' Caption for SourceID, from key "SourceID" with default "Source ID".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceID_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_SourceID", Caption) = False Then Caption = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            Return Caption
        End Get
    End Property
    ''' <summary>
    ''' SourceID uses a null test rather than a zero test for its viewing-mode rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceID")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewing Then
                        ' Only Nothing hides the field here. Any non-null Guid, including the
                        ' fixed design-mode one, keeps it visible.
                        If Term6InvoiceLineID_SourceID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the SourceType column as a Byte. Its value is matched against
    ''' TortenixCoreEnums.InvoiceSource members in Term6InvoiceLineID_SourceType_Formatted. Design
    ''' mode returns 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")> Public ReadOnly Property Term6InvoiceLineID_SourceType As Byte
        Get
            Return If(Bootstrapper.IsDesignMode, &H0, Term6InvoiceLineID_DLInvoiceLineLK?.SourceType)
        End Get
    End Property
    ''' <summary>
    ''' Turns the SourceType byte into a readable name, unless UserGetFormattedValue supplies the
    ''' text itself.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Formatted As String
        Get
            Dim TextVal As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_SourceType", TextVal) = False Then
                ' Each InvoiceSource member maps to a fixed English phrase. These are not passed
                ' through XperiosLanguage, unlike the captions. Example: a byte equal to
                ' InvoiceSource.HireCharge yields "Hire Charge".
                Select Case Term6InvoiceLineID_SourceType
                    Case TortenixCoreEnums.InvoiceSource.Manual
                        TextVal = "Manual"
                    Case TortenixCoreEnums.InvoiceSource.TuitionCharge
                        TextVal = "Tuition Charge"
                    Case TortenixCoreEnums.InvoiceSource.Audition
                        TextVal = "Audition"
                    Case TortenixCoreEnums.InvoiceSource.EventCharge
                        TextVal = "Event Charge"
                    Case TortenixCoreEnums.InvoiceSource.StudyCharge
                        TextVal = "Study Charge"
                    Case TortenixCoreEnums.InvoiceSource.ExamSessionCharge
                        TextVal = "Exam Session Charge"
                    Case TortenixCoreEnums.InvoiceSource.GroupMembershipExtra
                        TextVal = "Group Membership Extra"
                    Case TortenixCoreEnums.InvoiceSource.EventExtra
                        TextVal = "Event Extra"
                    Case TortenixCoreEnums.InvoiceSource.ExamSessionAccompanist
                        TextVal = "Exam Session Accompanist"
                    Case TortenixCoreEnums.InvoiceSource.DeliveryCharge
                        TextVal = "Delivery Charge"
                    Case TortenixCoreEnums.InvoiceSource.GroupMembership
                        TextVal = "Group Membership"
                    Case TortenixCoreEnums.InvoiceSource.ExamCertificateCost
                        TextVal = "Exam Certificate Cost"
                    Case TortenixCoreEnums.InvoiceSource.ResourcePurchase
                        TextVal = "Resource Purchase"
                    Case TortenixCoreEnums.InvoiceSource.HireCharge
                        TextVal = "Hire Charge"
                    Case TortenixCoreEnums.InvoiceSource.SchoolContract
                        TextVal = "School Contract"
                    Case TortenixCoreEnums.InvoiceSource.TuitionSubsidy
                        TextVal = "Tuition Subsidy"
                    Case TortenixCoreEnums.InvoiceSource.HireSubsidy
                        TextVal = "Hire Subsidy"
                    ' A byte matching no listed member gives an empty string, so the display shows
                    ' nothing rather than a raw number.
                    Case Else
                        TextVal = ""
                End Select
            End If
            Return TextVal
        End Get
    End Property
    ''' <summary>
    ''' Caption for SourceType, from key "SourceType" with default "Source Type".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_SourceType", Caption) = False Then Caption = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            Return Caption
        End Get
    End Property
    ''' <summary>
    ''' SourceType has no value-based hiding. The Select on ViewMode is empty, so Notspecified gives
    ''' True.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for the Manual source type, keyed
    ''' "Term6InvoiceLineID_SourceType_Manual". Only the user hook can hide it. Notspecified gives
    ''' True with no check on value or ViewMode, and unknown hook results give False.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Manual")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the TuitionCharge option under its own hook key. It follows the same option
    ''' rule as Manual.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionCharge")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Audition option. Only an explicit Hide, or an unrecognised hook result,
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Audition")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the EventCharge option, keyed "Term6InvoiceLineID_SourceType_EventCharge".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventCharge")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the StudyCharge option. Notspecified shows it unconditionally.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_StudyCharge")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the ExamSessionCharge option under its own hook key.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionCharge")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the GroupMembershipExtra option. It is independent of the GroupMembership
    ''' option below, because each has a separate hook key.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembershipExtra")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the EventExtra option. It is independent of EventCharge.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventExtra")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the ExamSessionAccompanist option under its own hook key.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the DeliveryCharge source option. It is keyed separately from
    ''' Term6InvoiceLineID_DeliveryCharge_Visible, which governs the amount field.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_DeliveryCharge")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the GroupMembership option. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembership")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the ExamCertificateCost option under its own hook key.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamCertificateCost")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the ResourcePurchase option. Only the user hook can hide it.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ResourcePurchase")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the HireCharge option. It is independent of the HireSubsidy option.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireCharge")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the SchoolContract option under its own hook key.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_SchoolContract")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the TuitionSubsidy option. It is independent of TuitionCharge.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionSubsidy")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the HireSubsidy option. The rule matches every other SourceType option.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireSubsidy")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the VATValue column through the lookup. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")> Public ReadOnly Property Term6InvoiceLineID_VATValue As Decimal
        Get
            Return If(Bootstrapper.IsDesignMode, decimal.One, Term6InvoiceLineID_DLInvoiceLineLK?.VATValue)
        End Get
    End Property
    ''' <summary>
    ''' Currency text for VATValue, unless the user hook supplies its own. With an en-US culture, 20
    ''' becomes "$20.00".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATValue_Formatted As String
        Get
            Dim TextVal As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_VATValue", TextVal) = False Then TextVal = String.Format("{0:c}", Term6InvoiceLineID_VATValue)
            Return TextVal
        End Get
    End Property
    ''' <summary>
    ''' Caption for VATValue. Here the default text for key "VATValue" is the unspaced "VATValue",
    ''' so it appears that way when no translation or user caption exists.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATValue_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_VATValue", Caption) = False Then Caption = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Return Caption
        End Get
    End Property
    ''' <summary>
    ''' VATValue is hidden in viewing mode when it is 0, unless UserCodeCheckVisibility returns
    ''' Show. Any unrecognised hook result hides it.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATValue")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewing Then
                        If Term6InvoiceLineID_VATValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
End Class
